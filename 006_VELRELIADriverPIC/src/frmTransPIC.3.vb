' Builds printer command strings for the cafeteria printer. One is a sale receipt with item lines,
' a VAT breakdown, customer balances and detachable coupons; the other lists the day's articles
' grouped by family. Both read a Hashtable of ticket fields keyed by ChampsUtilsTicket, fetch the
' cafeteria Printer from Printers, start with its Init sequence and append lines produced by
' PreparerLigne to a StringBuilder. The caller receives the accumulated string rather than printed
' output. The receipt ends with a full paper cut, and the list hands its ending to FinTicketCafet.
#Region "Imports"
Imports System.Text
Imports VELRELIA.Data
Imports VELRELIA.Objects
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Fichier
Imports VELRELIA.Ressources
Imports VELRELIA.Config
Imports VELRELIA.Synchro
Imports VELRELIA.Sonde
Imports VELRELIA.IO
Imports VELRELIA.Message
Imports VELRELIA.Port
Imports VELRELIA.Depileur
Imports VELRELIA.CodeBarre
Imports VELRELIA.Maintenance
#End Region

Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

#Region "Déclarations"
#End Region

#Region "Methodes"

#Region "Ticket Tournante et Restaurant"
    ''' <summary>
    ''' Item rows are walked in VAT-rate order, and each non-discount row adds its line total to a
    ''' running subtotal that is saved in TauxTva whenever the rate changes. The VAT section then
    ''' takes the tax out of each rate's subtotal, and a second pass over the unsorted table prints
    ''' coupons for detachable articles.
    ''' </summary>
    Private Function ImprimeTicketRepasCafet(ByVal Champs As Collections.Hashtable) As String

        Dim CodeImprime As New StringBuilder()

        Dim Ln As String
        Dim Indice As Integer
        Dim PrixUnit As Integer
        Dim Prix As Integer
        Dim Avoir As Integer

        Dim Ctrl_TvaTaux As Integer
        Dim PrixAncienTva As Integer
        Dim Tva_Taux As Integer

        Dim dtArticles As DataTable
        Dim TauxTva As Collections.Hashtable
        Dim drsArticle() As DataRow
        Dim drArticle As DataRow

        Dim ImprimerTicketDu6AuJour As Boolean
        Dim ImprimeTitre As String = ""

        Dim Pr As Printer = CType(Printers(Appli.Cafet), Printer)
        CodeImprime.Append(Pr.Init) 'async

        ' RepriseTicket is tested first, so when both flags are set the replacement title wins
        ' over DUPLICATA.
        If CBool(Champs(ChampsUtilsTicket.RepriseTicket)) Then
            ImprimeTitre = "Annule et remplace le ticket précédent"
        ElseIf CBool(Champs(ChampsUtilsTicket.Duplicata)) Then
            ImprimeTitre = "DUPLICATA"
        End If

        Ln = EnteteTicketCafet(Champs, ImprimeTitre, "Caisse " & Champs(ChampsUtilsTicket.BornePassage) & "  -  Ticket " & Champs(ChampsUtilsTicket.NumeroTicket), "", "")
        CodeImprime.Append(Ln)

        'Ajout de la ligne de personnalisation du ticket
        Ln = CStr(Champs(ChampsUtilsTicket.EntetePerso))
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        'On saute une ligne
        Ln = ""
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        Indice = 0
        PrixUnit = 0
        Avoir = 0
        Ctrl_TvaTaux = 0
        PrixAncienTva = 0
        TauxTva = New Collections.Hashtable()

        'On récupère la liste des articles pour le détail du ticket
        dtArticles = CType(Champs(ChampsUtilsTicket.ArticleCafet), DataTable)
        ' Sorting by Tva_Taux keeps rows of one rate together, so a rate's subtotal is flushed
        ' only once. If the same rate came back after a change, TauxTva.Add would throw on the
        ' duplicate key.
        drsArticle = dtArticles.Select("", "Tva_Taux ASC, Remise ASC")

        For idrsArticle As Integer = 0 To drsArticle.Length - 1

            drArticle = drsArticle(idrsArticle)

            ' The rate is an integer in hundredths of a percent, as the division by 10000 below
            ' shows: 1960 stands for 19.60 %.
            Tva_Taux = CType(SiDbNull(drArticle("Tva_Taux")), Integer)

            'Détail TTC d'un article (ligne article)
            If CBool(drArticle("Remise")) Then
                ' Discount rows only print their label and amount. They add nothing to the VAT
                ' subtotals, leave Ctrl_TvaTaux and Indice unchanged and cannot set the coupon
                ' flag.
                Ln = drArticle("Article_Lib") & "||" & drArticle("Prix_Montant")
                CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier)) 'Asynchrone
            Else

                ' Indice > 0 keeps anything from being stored before the first counted row, and
                ' the stored subtotal belongs to the previous rate. For rates 550, 550, 1960, the
                ' third row stores the sum of the first two under 550 and restarts the sum.
                If Indice > 0 AndAlso Ctrl_TvaTaux <> Tva_Taux Then
                    TauxTva.Add(Ctrl_TvaTaux, PrixAncienTva)
                    PrixAncienTva = 0
                End If

                ' Line total in integer amount units, e.g. quantity 3 at a price converting to 120
                ' gives 360. A negative quantity gives a negative total that lowers the rate's
                ' subtotal.
                PrixUnit = CInt(drArticle("Nb_Article") * AmountToInteger(drArticle("Prix_Montant")))
                'Calcul du prix ancien
                PrixAncienTva += PrixUnit

                ' A quantity of 1 or -1 fits on one line with its price. Other quantities get a
                ' label line and then an indented "qty x price" line carrying the line total.
                If Math.Abs(drArticle("Nb_Article")) = 1 Then
                    Ln = drArticle("Article_Lib") & "||" & drArticle("Prix_Montant")
                    CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))
                Else
                    'Standard
                    Ln = drArticle("Article_Lib")
                    CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                    'Détail TTC d'un article (ligne quantité)
                    Ln = Space(4) & drArticle("Nb_Article") & " x " & drArticle("Prix_Montant") & "||" & AmountToDecimal(PrixUnit)
                    CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))
                End If

                ' Set once any counted row is detachable. It later enables the coupon section.
                If Not ImprimerTicketDu6AuJour AndAlso CBool(drArticle("Article_Detache")) Then
                    ImprimerTicketDu6AuJour = True
                End If

                ' Only non-discount rows advance the rate tracker, so a discount row between two
                ' rates never triggers a flush.
                Ctrl_TvaTaux = Tva_Taux
                Indice += 1
            End If

        Next idrsArticle


        'Total TTC du ticket
        Ln = ""
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ' The printed total comes from MontantTotal, not from summing the rows above.
        Ln = "Total TTC : " & Champs(ChampsUtilsTicket.MontantTotal)
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Droite))

        'Détails des TVA
        If CBool(Champs(ChampsUtilsTicket.ImprimeTva)) Then

            ' The loop never flushes the last rate group, so it is added here. With no counted
            ' rows at all, a rate of 0 with a subtotal of 0 is added, giving one zero VAT line.
            If Not TauxTva.ContainsKey(Ctrl_TvaTaux) Then
                TauxTva.Add(Ctrl_TvaTaux, PrixAncienTva)
            End If

            'Traitement de la TVA : 19,60 / 1.196
            Ln = ""
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            For Each idTvaTaux As Integer In TauxTva.Keys
                ' The tax is taken out of the tax-included subtotal. For example, 1196 at rate
                ' 1960 gives 1196 / 1.196 = 1000 before tax, so Avoir = 196. CInt rounds half to
                ' even. Hashtable keys come back in no guaranteed order, so the VAT lines may not
                ' follow rate order.
                Prix = CInt(TauxTva(idTvaTaux) / (1 + (idTvaTaux / 10000)))
                Avoir = CInt(TauxTva(idTvaTaux) - Prix)

                Ln = "Dont TVA " & AmountToDecimal(idTvaTaux) & " % = " & AmountToDecimal(Avoir)
                CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))
            Next
        End If

        'On saute une ligne
        Ln = ""
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        'Ajout d'un séparateur
        Ln = ""
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        Ln = StrDup(30, "-")
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))

        ' The customer block is printed only when Nom is not blank after trimming.
        If Not Champs(ChampsUtilsTicket.Nom).ToString.Trim.Equals(String.Empty) Then

            Ln = Champs(ChampsUtilsTicket.Nom) & " " & Champs(ChampsUtilsTicket.Prenom)
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge, Printer.Alignement.Gauche))

            Ln = Champs(ChampsUtilsTicket.Regime) & "  " & Champs(ChampsUtilsTicket.Division)
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            Ln = "Ancien Solde: " & Champs(ChampsUtilsTicket.SoldeArgent) & " (" & Champs(ChampsUtilsTicket.SoldePoints) & ")"
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            Ln = "Nouveau Solde: " & Champs(ChampsUtilsTicket.NewSoldeArgent) & " (" & Champs(ChampsUtilsTicket.NewSoldePoints) & ")"
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            ' SELF balances are added only outside public-sale mode. The old and new pairs are
            ' each checked for their own key, so one can print without the other.
            If Champs(ChampsUtilsTicket.Mode) <> Mode.Vente_Publique Then

                'Ajout du solde d'argent et du solde repas en mode SELF
                If Champs.ContainsKey(ChampsUtilsTicket.SoldeArgentSelf) Then

                    Ln = "Ancien Solde (SELF): " & Champs(ChampsUtilsTicket.SoldeArgentSelf) & " (" & Champs(ChampsUtilsTicket.SoldeRepasSelf) & ")"
                    CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                End If
                If Champs.ContainsKey(ChampsUtilsTicket.NewSoldeArgentSelf) Then

                    Ln = "Nouveau Solde (SELF): " & Champs(ChampsUtilsTicket.NewSoldeArgentSelf) & " (" & Champs(ChampsUtilsTicket.NewSoldeRepasSelf) & ")"
                    CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                End If

            End If

        End If

        ' A separator, a blank line and the custom footer are printed only when PiedPerso is
        ' non-empty.
        If Not Champs(ChampsUtilsTicket.PiedPerso).ToString.Equals(String.Empty) Then

            Ln = StrDup(30, "-")
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))

            'On saute une ligne
            Ln = ""
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            Ln = Champs(ChampsUtilsTicket.PiedPerso)
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        End If

        'On saute une ligne
        Ln = ""
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ' Stamped with the print time, using the current culture's day name.
        Ln = "Le " & Date.Now.ToString("ddd dd/MM/yy HH:mm:ss")
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        'Impression du 6 au jour
        If ImprimerTicketDu6AuJour AndAlso Not Champs(ChampsUtilsTicket.Duplicata) Then

            'On rebalaye pour gérer la situation 3 articles 6 au jour achetés
            'et deux articles 6 au jour déjà pris donc 1 seul à imprimer
            For Each dr As DataRow In dtArticles.Rows

                ' For each detachable row, rows with the same Article_Id and negative points count
                ' units already taken free, and the first match is subtracted from the quantity
                ' bought. For example, 3 bought minus a match of 2 leaves 1 coupon. A row with
                ' negative points can match itself, which gives zero.
                If CBool(dr("Article_Detache")) Then

                    'Il existe des objets articles 6 gratuits ?
                    drsArticle = dtArticles.Select("Article_Id = " & dr("Article_Id") & " AND Article_Nb_Points < 0")
                    If drsArticle.Length = 0 Then
                        Indice = CInt(dr("Nb_Article"))
                    Else
                        Indice = CInt(dr("Nb_Article") - drsArticle(0)("Nb_Article"))
                    End If

                    ' Each coupon starts with a partial cut so it can be torn off. It shows the
                    ' count and the uppercased label, then the time and ticket number to tie it to
                    ' this receipt.
                    If Indice > 0 Then

                        'On impose la coupure et on assure une avance suffisante pour arracher le ticket.
                        CodeImprime.Append(Pr.PreparerCoupure(Printer.CoupurePapier.Partiel))

                        Ln = "Bon pour "
                        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                        Ln = CStr(Indice) & " " & dr("Article_Lib").ToString.ToUpper
                        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                        'On saute une ligne
                        Ln = ""
                        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                        Ln = "Le " & Date.Now.ToString("ddd dd/MM/yy HH:mm:ss") & " - Ticket " & Champs(ChampsUtilsTicket.NumeroTicket)
                        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

                    End If

                End If

            Next dr

        End If

        'Coupure du papier à la fin du ticket
        CodeImprime.Append(Pr.PreparerCoupure(Printer.CoupurePapier.Total)) 'Asynchrone

        ' Returned after the final full cut. Nothing is sent to the printer here.
        Return CodeImprime.ToString
    End Function
#End Region

#Region "Imprime (Liste Article)"

    ''' <summary>
    ''' Prints a family heading each time Famille_Lib differs from the previous row's, so rows must
    ''' come grouped by family or a heading repeats. Because Lot starts empty, leading rows with an
    ''' empty family get no heading.
    ''' </summary>
    Private Function ImprimerListArticleCafet(ByVal Champs As Collections.Hashtable) As String

        Dim CodeImprime As New StringBuilder()

        Dim Pr As Printer = CType(Printers(Appli.Cafet), Printer)
        CodeImprime.Append(Pr.Init) 'async

        Dim Ln As String
        Dim Lot As String
        Dim Touche As String

        Ln = EnteteTicketCafet(Champs, "ARTICLES DU JOUR", "Caisse " & Champs(ChampsUtilsTicket.BornePassage), "", "")
        CodeImprime.Append(Ln)

        Ln = "Familles / "
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche)) 'Asynchrone

        Ln = "Articles|22||"
        Ln &= "Tch.|5||"
        Ln &= "Pts.|4||"
        CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

        Lot = ""
        Dim dtArticles As DataTable = CType(Champs(ChampsUtilsTicket.ArticleCafet), DataTable)

        For Each dr As DataRow In dtArticles.Rows

            Touche = dr("Article_Clavier").ToString.Trim
            ' A numeric key value is read as a character code, so "65" becomes "A". Non-numeric
            ' values print as they are.
            If Not Touche.Equals(String.Empty) AndAlso IsNumeric(Touche) Then
                Touche = Chr(CInt(Touche))
            End If

            If Not dr("Famille_Lib").ToString.Trim = Lot Then

                ' The leading newline puts a blank line before every family heading.
                Ln = ControlChars.NewLine
                Ln &= dr("Famille_Lib").ToString.Trim
                CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche)) 'Asynchrone

            End If

            Ln = dr("Article_Lib").ToString.Trim & "|23|" & CType(0, Integer) & "|"
            Ln &= Touche & "|3|" & CType(0, Integer) & "|"
            Ln &= dr("Article_Nb_Points").ToString.Trim & "|5|" & 1 & "|"
            CodeImprime.Append(Pr.PreparerLigne(Ln, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier)) 'Asynchrone

            ' Remembered so the next row can tell whether its family changed.
            Lot = dr("Famille_Lib").ToString.Trim

        Next


        ' The ending is appended to the same builder with the same printer.
        FinTicketCafet(CodeImprime, Pr)

        Return CodeImprime.ToString
    End Function

#End Region

#End Region


End Class
