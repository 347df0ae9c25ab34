' Builds four cafeteria report tickets as printer-ready text: passage counts grouped by service or
' by user, an article consumption summary with a VAT breakdown, a list of cash receipts, and a
' cost-price report. Each function reads a Hashtable keyed by ChampsUtilsTicket values and takes
' the cafeteria Printer. It appends that printer's Init sequence, then the header from
' EnteteTicketCafet, then body lines built with PreparerLigne, and finally calls FinTicketCafet
' before returning the builder's text. The functions share no fields, so each call stands alone;
' integer amounts are formatted for display by AmountToDecimal.
Imports System.Drawing.Printing
Imports System.Text
Imports VELRELIA.Conversion

Imports velrelia.global

Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form


#Region "PassagesCafet"

    ''' <summary>
    ''' Prints one block per group with tariff counts, Elecom counts and a subtotal, then a grand
    ''' total. The group totals and the grand total count only the Elecom rows. The dataset must
    ''' hold a Service or User table listing the groups, plus Tarif and Elecom tables that carry the
    ''' same grouping column.
    ''' </summary>
    Private Function ImprimerPassagesCafet(ByVal Champs As Hashtable) As String

        Dim Ligne As String
        Dim TicketCafet As New System.Text.StringBuilder
        Dim MyPrinter As Printer
        Dim Monnaie As String
        Dim ParService As Boolean
        Dim RsCafet As DataSet
        Dim n As Integer
        Dim cMax As Integer
        Dim Cpt As Integer
        Dim Service As Integer
        Dim CptParService As Integer
        Dim GrandTotal As Integer
        Dim TarifRows() As DataRow
        Dim ElecomRows() As DataRow
        Dim iRow As DataRow

        ' Init is appended first so the printer's start sequence comes before the header and every
        ' later line.
        MyPrinter = Printers(Appli.Cafeteria)


        TicketCafet.Append(MyPrinter.Init)
        Ligne = EnteteTicketCafet(Champs, "NOMBRE DE PASSAGES", Champs(ChampsUtilsTicket.Usage), Champs(ChampsUtilsTicket.Date), _
        "Caisse " & Champs(ChampsUtilsTicket.BornePassage) & " - Relevé " & Champs(ChampsUtilsTicket.NumeroReleve))

        TicketCafet.Append(Ligne)


        ' The grouping mode is chosen only by whether the by-service key is present; otherwise the
        ' by-user dataset is read, with no check that it exists.
        If Champs.ContainsKey(ChampsUtilsTicket.PassagesCafetParService) Then
            RsCafet = Champs(ChampsUtilsTicket.PassagesCafetParService)
            ParService = True
        Else
            RsCafet = Champs(ChampsUtilsTicket.PassagesCafetParUser)
            ParService = False
        End If

        If ParService Then

            ' Tarif
            For Cpt = 0 To RsCafet.Tables("Service").Rows.Count - 1
                ' A null service has to be matched with "Is Null" in Select, because an equality
                ' filter never matches null values; these rows are printed as an unclosed service.
                If (IsDBNull(RsCafet.Tables("Service").Rows(Cpt).Item("JournalResto_Cft_Service"))) Then
                    TarifRows = RsCafet.Tables("Tarif").Select("JournalResto_Cft_Service Is Null")
                    ElecomRows = RsCafet.Tables("Elecom").Select("JournalResto_Cft_Service Is Null")
                    Ligne = "Service Non cloturé"
                    Service = -1
                Else

                    Service = CType(RsCafet.Tables("Service").Rows(Cpt).Item("JournalResto_Cft_Service"), Integer)
                    ' Service is an Integer, so it goes into the filter expression without
                    ' quoting, unlike the user name further down.
                    TarifRows = RsCafet.Tables("Tarif").Select("JournalResto_Cft_Service = " & Service)
                    ElecomRows = RsCafet.Tables("Elecom").Select("JournalResto_Cft_Service = " & Service)


                    Ligne = "Service " & Service.ToString

                End If

                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                For Each iRow In TarifRows

                    If (IsDBNull(iRow.Item("Journal_Num_Tarif"))) Then
                        Ligne = " Sans Tarif"
                        ' Dots pad the label and count to exactly 20 characters. For example, "
                        ' Tarif 3" (8 chars) with count "12" gives 20-10 = 10 dots: " Tarif
                        ' 3..........12". If label and count together exceed 20 characters, StrDup
                        ' receives a negative count and throws.
                        Ligne = Ligne & StrDup(20 - (iRow.Item("Nb_Tarif").ToString.Trim & Ligne).Length, ".")
                        Ligne = Ligne & iRow.Item("Nb_Tarif").ToString.Trim
                    Else
                        Ligne = " Tarif " & iRow.Item("Journal_Num_Tarif").ToString.Trim
                        Ligne = Ligne & StrDup(20 - (iRow.Item("Nb_Tarif").ToString.Trim & Ligne).Length, ".")
                        Ligne = Ligne & iRow.Item("Nb_Tarif").ToString.Trim
                    End If


                    TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                Next

                Ligne = ""
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                ' Elecom
                For Each iRow In ElecomRows
                    ' An "s" is added whenever the count is not zero, so a count of 1 is also
                    ' pluralised; the same 20-character padding rule applies below.
                    Ligne = " " & iRow.Item("Hote_Elecom").ToString.Trim & IIf(iRow.Item("Nb_Elecom") = 0, "", "s")
                    Ligne = Ligne & StrDup(20 - (iRow.Item("Nb_Elecom").ToString.Trim & Ligne).Length, ".")
                    Ligne = Ligne & iRow.Item("Nb_Elecom").ToString.Trim
                    TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                    ' Only Elecom counts feed the group total; the tariff counts above are printed
                    ' but never summed.
                    CptParService += iRow.Item("Nb_Elecom")
                Next

                Ligne = " " & StrDup(20, "-")
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                Ligne = " Total"
                Ligne = Ligne & StrDup(20 - (CptParService.ToString & Ligne).Length, ".")
                Ligne = Ligne & CptParService.ToString
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                Ligne = ""
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                Ligne = ""
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                ' The subtotal is added to the grand total and then reset, so the next group
                ' starts from zero instead of carrying the previous counts.
                GrandTotal += CptParService
                CptParService = 0

            Next
        Else
            Dim User As String

            ' Tarif

            For Cpt = 0 To RsCafet.Tables("User").Rows.Count - 1

                ' The user value is text, so ToTxtBDD formats it for the Select filter before it
                ' is compared in the Tarif and Elecom tables.
                User = RsCafet.Tables("User").Rows(Cpt).Item("Journal_User")
                TarifRows = RsCafet.Tables("Tarif").Select("Journal_User = " & VELRELIA.Conversion.Convert.ToTxtBDD(User))
                ElecomRows = RsCafet.Tables("Elecom").Select("Journal_User = " & VELRELIA.Conversion.Convert.ToTxtBDD(User))
                Ligne = "Utilisateur '" & User.ToString & "'"

                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                For Each iRow In TarifRows

                    If (IsDBNull(iRow.Item("Journal_Num_Tarif"))) Then
                        Ligne = " Sans Tarif"
                        Ligne = Ligne & StrDup(20 - (iRow.Item("Nb_Tarif").ToString.Trim & Ligne).Length, ".")
                        Ligne = Ligne & iRow.Item("Nb_Tarif").ToString.Trim
                    Else
                        Ligne = " Tarif " & iRow.Item("Journal_Num_Tarif").ToString.Trim
                        Ligne = Ligne & StrDup(20 - (iRow.Item("Nb_Tarif").ToString.Trim & Ligne).Length, ".")
                        Ligne = Ligne & iRow.Item("Nb_Tarif").ToString.Trim
                    End If

                    TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                Next

                Ligne = ""
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                ' Elecom
                For Each iRow In ElecomRows
                    Ligne = " " & iRow.Item("Hote_Elecom").ToString.Trim & IIf(iRow.Item("Nb_Elecom") = 0, "", "s")
                    Ligne = Ligne & StrDup(20 - (iRow.Item("Nb_Elecom").ToString.Trim & Ligne).Length, ".")
                    Ligne = Ligne & iRow.Item("Nb_Elecom").ToString.Trim
                    TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                    CptParService += iRow.Item("Nb_Elecom")
                Next

                Ligne = " " & StrDup(20, "-")
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                Ligne = " Total"
                Ligne = Ligne & StrDup(20 - (CptParService.ToString & Ligne).Length, ".")
                Ligne = Ligne & CptParService.ToString
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                Ligne = ""
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                Ligne = ""
                TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                GrandTotal += CptParService
                CptParService = 0

            Next
        End If


        Ligne = ""
        TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        Ligne = "Total général"
        ' "Total général" uses 13 of the 20 characters, so the total can have at most 7 digits
        ' before StrDup gets a negative count.
        Ligne = Ligne & StrDup(20 - (GrandTotal.ToString & Ligne).Length, ".")
        Ligne = Ligne & GrandTotal.ToString
        TicketCafet.Append(MyPrinter.PreparerLigne(Ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))


        ' FinTicketCafet gets the same builder before ToString, so whatever it adds ends up in the
        ' returned ticket.
        FinTicketCafet(TicketCafet, MyPrinter)

        Return TicketCafet.ToString

    End Function

#End Region


#Region "SyntheseCafet"

    ''' <summary>
    ''' Prints one bold line per article, followed by its tariff detail lines, and then the TTC
    ''' total. When ImprimeTva is set it also prints the VAT contained in each rate's subtotal. Ht
    ''' holds the running grand total, while TotalLigne holds the subtotal for the current VAT rate
    ''' until that rate changes.
    ''' </summary>
    Private Function ImprimerSyntheseCafet(ByVal Champs As Hashtable) As String

        Dim RsCafet As System.Data.DataSet
        Dim RowArt As System.Data.DataRow
        Dim ligne As String

        Dim TicketSynth As New System.Text.StringBuilder
        Dim MyPrinter As Printer

        Dim Ht As Integer
        Dim Montant As Integer
        Dim montantTVA As Integer
        Dim TvaTaux As Integer
        Dim TvaTauxRow As Integer
        Dim IndexRow As Integer
        Dim TotalLigne As Integer
        Dim TotalMontant As Integer
        Dim TotalParTva As Hashtable
        Dim myRows() As DataRow
        Dim myRowIndex As Integer
        Dim Arti As String

        MyPrinter = Printers(Appli.Cafeteria)

        TicketSynth.Append(MyPrinter.Init)
        ligne = EnteteTicketCafet(Champs, "CONSOMMATIONS", Champs(ChampsUtilsTicket.Date), Champs(ChampsUtilsTicket.Usage), _
        "Caisse " & Champs(ChampsUtilsTicket.BornePassage) & " - Relevé " & Champs(ChampsUtilsTicket.NumeroReleve))

        TicketSynth.Append(ligne)

        ' Each cell is written as text|width|alignment| and the whole line is printed with
        ' Justifier; header cells leave the alignment empty, and the column widths here add up to
        ' 39.
        ligne = "Article|23||"
        ligne = ligne & "Nombre|8||"
        ligne = ligne & "Montant|8||"

        TicketSynth.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

        Ht = 0
        TotalLigne = 0
        TotalParTva = New Hashtable
        RsCafet = Champs(ChampsUtilsTicket.ArticleCafet)


        For IndexRow = 0 To RsCafet.Tables("Article").Rows.Count - 1
            RowArt = RsCafet.Tables("Article").Rows(IndexRow)
            ' A null amount or rate becomes 0 here, so such rows still count toward Ht and the
            ' subtotals.
            Montant = SiDbNull(RowArt("Montant"), VELRELIA.Conversion.Convert.RetourDbNull.Zero)
            TvaTauxRow = SiDbNull(RowArt("Tva_Taux"), VELRELIA.Conversion.Convert.RetourDbNull.Zero)

            ' Rows are expected to arrive sorted by rate. When the rate changes, the subtotal so
            ' far is stored under the previous rate. Example: rate 550 with amounts 300 and 200,
            ' then rate 1960 with 1000. On the third row 500 is stored under 550 and TotalLigne
            ' restarts, ending at 1000 for 1960. Nothing is flushed while Ht is still 0, and no
            ' flush happens if the new rate is already a key.
            If Ht > 0 Then
                If TvaTaux <> TvaTauxRow Then
                    If Not TotalParTva.Contains(TvaTauxRow) Then
                        TotalParTva.Add(TvaTaux, TotalLigne)
                        TotalLigne = 0
                    End If
                End If
            End If

            Ht = (Ht + Montant)
            TotalLigne = (TotalLigne + Montant)

            ' Detail cells use widths 23, 5, 9 and 2 with alignment codes 0 or 1; the trailing "-"
            ' cell fills the last 2 columns.
            ligne = RowArt("Article_Lib").ToString.Trim & "|23|" & 0 & "|"
            ligne = ligne & RowArt("Nb_Article").ToString.Trim & "|5|" & 1 & "|"
            ligne = ligne & AmountToDecimal(Montant) & "|9|" & 1 & "|"
            ligne = ligne & "-|2|" & 1

            TicketSynth.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

            ' Detail des tarifs
            myRows = RsCafet.Tables("Tarif").Select("Article_Lib = " & VELRELIA.Conversion.Convert.ToTxtBDD(RowArt("Article_Lib")))
            For myRowIndex = 0 To myRows.Length - 1
                Montant = SiDbNull(myRows(myRowIndex)("Montant"))
                ligne = "   Tarif " & myRows(myRowIndex)("Journal_Num_Tarif").ToString.Trim & "|23|" & 0 & "|"
                ligne = ligne & myRows(myRowIndex)("Nb_Article").ToString.Trim & "|5|" & 1 & "|"
                ligne = ligne & AmountToDecimal(Montant) & "|9|" & 1 & "|"

                TicketSynth.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))
            Next


            ' The row's rate is kept for comparison with the next row. After the loop it also
            ' identifies the last group, which is added below.
            TvaTaux = TvaTauxRow

        Next

        ligne = ""
        TicketSynth.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ligne = "Total TTC : " & AmountToDecimal(Ht)
        TicketSynth.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Droite))

        ' The final group is added to TotalParTva only when VAT printing is requested. The
        ' ContainsKey test prevents a duplicate-key error if that rate was already stored.
        If Champs(ChampsUtilsTicket.ImprimeTva) Then

            If Not TotalParTva.ContainsKey(TvaTaux) Then
                TotalParTva.Add(TvaTaux, TotalLigne)
            End If

            ligne = ""
            TicketSynth.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            For Each n As Integer In TotalParTva.Keys
                ' Rates are in hundredths of a percent, so n/10000 is the fraction. For example,
                ' rate 550 with subtotal 1055 gives 1055/1.055 = 1000 excluding VAT, and 1055-1000
                ' = 55 of VAT. The net figure is converted to Integer before the subtraction.
                montantTVA = (TotalParTva.Item(n) / (1 + (n / 10000)))
                montantTVA = (TotalParTva.Item(n) - montantTVA)
                ligne = "Dont TVA " & AmountToDecimal(n) & " % = " & AmountToDecimal(montantTVA)
                TicketSynth.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            Next
        End If

        FinTicketCafet(TicketSynth, MyPrinter)

        Return TicketSynth.ToString

    End Function

#End Region

#Region "SyntheseEncaissCafet"

    ''' <summary>
    ''' Lists every receipt with its time, or its date and time, and its amount. The rows come from
    ''' the first table of the ArticleCafet dataset; the function then prints the summed total with
    ''' the currency name.
    ''' </summary>
    Private Function ImprimerSyntheseEncaissCafet(ByVal Champs As Hashtable) As String

        Dim RsCafet As System.Data.DataTable
        Dim RowArt As System.Data.DataRow
        Dim ligne As String

        Dim TicketEncais As New System.Text.StringBuilder
        Dim MyPrinter As Printer

        Dim Montant As Integer
        Dim totalMontant As Integer
        Dim DateEncaiss As Date
        Dim IndexRow As Integer
        Dim DateCourte As Boolean

        MyPrinter = Printers(Appli.Cafeteria)
        TicketEncais.Append(MyPrinter.Init)

        ' This header passes an empty string in the usage position, so no usage text is given for
        ' this report.
        ligne = EnteteTicketCafet(Champs, "ENCAISSEMENTS", Champs(ChampsUtilsTicket.Date), "", _
        "Caisse " & Champs(ChampsUtilsTicket.BornePassage) & " - Relevé " & Champs(ChampsUtilsTicket.NumeroReleve))

        TicketEncais.Append(ligne)
        ligne = "Date/Heure|Montant"
        TicketEncais.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))


        ' Contenu - records - de la requete :
        RsCafet = CType(Champs(ChampsUtilsTicket.ArticleCafet), System.Data.DataSet).Tables(0)

        ' A Date field without "au" is treated as a single day, so only times are printed. A range
        ' such as "x au y" adds the short date in front of each time.
        DateCourte = Not (Champs(ChampsUtilsTicket.Date).ToString.IndexOf("au") <> -1)

        For IndexRow = 0 To RsCafet.Rows.Count - 1
            RowArt = RsCafet.Rows(IndexRow)
            Montant = SiDbNull(RowArt("Mnt"), VELRELIA.Conversion.Convert.RetourDbNull.Zero)
            ' DateEncaiss must not be null, because converting DBNull to Date with CType throws; a
            ' null Mnt, by contrast, becomes 0.
            DateEncaiss = CType(RowArt("DateEncaiss"), Date)

            totalMontant = (totalMontant + Montant)

            If DateCourte Then
                ligne = DateEncaiss.ToShortTimeString & "|" & AmountToDecimal(Montant)
            Else
                ligne = DateEncaiss.ToShortDateString & " " & DateEncaiss.ToShortTimeString & "|" & AmountToDecimal(Montant)
            End If

            TicketEncais.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

        Next

        ligne = ""
        TicketEncais.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ligne = "Total"
        TicketEncais.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        ' The currency name gets an "s" only when the total is above zero.
        ligne = "encaissé : " & AmountToDecimal(totalMontant) & " " & Champs(ChampsUtilsTicket.Monnaie) & IIf(totalMontant > 0, "s", "")
        TicketEncais.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Droite))


        FinTicketCafet(TicketEncais, MyPrinter)

        Return TicketEncais.ToString

    End Function

#End Region

#Region "CoutDeRevientCafet"

    ''' <summary>
    ''' Prints the article, quantity, amount sold and cost price for each row, then the total cost
    ''' and the total sold. Unlike the receipts report, ArticleCafet must hold a DataTable here
    ''' rather than a DataSet, or the CType cast fails.
    ''' </summary>
    Private Function ImprimerCoutDeRevientCafet(ByVal Champs As Hashtable) As String

        Dim RsCafet As System.Data.DataTable
        Dim RowArt As System.Data.DataRow
        Dim ligne As String

        Dim TicketCout As New System.Text.StringBuilder
        Dim MyPrinter As Printer

        Dim CoutDeRevientTotal As Integer
        Dim MontantTotal As Integer
        Dim IndexRow As Integer

        MyPrinter = Printers(Appli.Cafeteria)
        TicketCout.Append(MyPrinter.Init)

        ligne = EnteteTicketCafet(Champs, "COUT DE REVIENT", Champs(ChampsUtilsTicket.Date), Champs(ChampsUtilsTicket.Usage), _
        "Caisse " & Champs(ChampsUtilsTicket.BornePassage) & " - Relevé " & Champs(ChampsUtilsTicket.NumeroReleve))

        TicketCout.Append(ligne)

        ' Header widths are 14, 8, 12 and 4, while the detail rows below use 14, 5, 10 and 9. Both
        ' layouts are laid out by PreparerLigne in Justifier mode.
        ligne = "Article|14||"
        ligne = ligne & "Nombre|8||"
        ligne = ligne & "Montant|12||"
        ligne = ligne & "Coût|4||"
        TicketCout.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

        CoutDeRevientTotal = 0
        MontantTotal = 0

        ' Contenu - records - de la requete :
        RsCafet = CType(Champs(ChampsUtilsTicket.ArticleCafet), DataTable)
        For IndexRow = 0 To RsCafet.Rows.Count - 1
            RowArt = RsCafet.Rows(IndexRow)

            ' Both totals go through ToInt, whereas the displayed cells pass the raw column values
            ' straight to AmountToDecimal.
            CoutDeRevientTotal = CoutDeRevientTotal + ToInt(RowArt("Prix_Revient"))
            MontantTotal = MontantTotal + ToInt(RowArt("Montant"))

            ligne = RowArt("Article_Lib").ToString.Trim & "|14|" & 0 & "|"
            ligne = ligne & RowArt("Nb_Article").ToString.Trim & "|5|" & 1 & "|"
            ' Amount and cost cells take their alignment from the Printer.Alignement.Droite value
            ' rather than from a numeric literal as in the other cells.
            ligne = ligne & AmountToDecimal(RowArt("Montant")) & "|10|" & Printer.Alignement.Droite & "|"
            ligne = ligne & AmountToDecimal(RowArt("Prix_Revient")) & "|9|" & Printer.Alignement.Droite & "|"

            TicketCout.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))
        Next

        ligne = ""
        TicketCout.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ' Here the currency name is always followed by "s", whatever the total.
        ligne = "Coût de revient total (" & Champs(ChampsUtilsTicket.Monnaie) & "s) = " & AmountToDecimal(CoutDeRevientTotal)
        TicketCout.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
        ligne = "Total vendu (" & Champs(ChampsUtilsTicket.Monnaie) & "s) = " & AmountToDecimal(MontantTotal)
        TicketCout.Append(MyPrinter.PreparerLigne(ligne, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))


        FinTicketCafet(TicketCout, MyPrinter)

        Return TicketCout.ToString

    End Function


#End Region


End Class
