' Builds text tickets for the printer objects stored in the form's Printers collection and sends
' them with the ImprimerTicket overloads. Each routine first checks that at least one printer
' exists and that one is stored under the relevant application key. It then concatenates, in
' order, the printer's Init sequence, lines formatted by PreparerLigne and a paper cut from
' PreparerCoupure into one string. The access ticket always goes to the terminal at adr. The
' receipt and café invoice choose between the adr overload and the single-argument overload from a
' port number read from configuration for the container application.
#Region "Imports"

Imports VELRELIA.Port
Imports VELRELIA.IO
Imports System.Drawing.Printing
Imports VELRELIA.Config
Imports VELRELIA.Global
Imports VELRELIA.Conversion

#End Region

Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

#Region "Déclarations"

#End Region

#Region "Fonctions"

#Region "Fonctions publiques"

    ''' <summary>
    ''' Impression du ticket d'accès
    ''' </summary>
    ''' <param name="adr">Adresse de la borne destinaire</param>
    ''' <param name="champs">liste des champs du ticket
    ''' Clé         : Nom du champ
    ''' Objet       : Valeur à imprimer
    ''' </param>
    Public Sub ImprimerTicketAcces(ByVal adr As Integer, ByVal champs As Hashtable)

        ' An address of zero returns before any printer lookup, so no access ticket is produced
        ' without a destination terminal.
        If adr = 0 Then
            Exit Sub
        End If

        'vérif si imprimante présente
        If Printers.Count = 0 Then
            'pas d'imprimante
            Exit Sub
        End If

        'vérif si objet imprimante stocké
        If Printers.Item(Appli.Acces) Is Nothing Then
            ' The printer is looked up by the fixed Appli.Acces key; the Count test above already
            ' returns when no printer is registered at all.
            Exit Sub
        End If

        ' Declares 21 slots (0 to 20) but only 0 to 11 are filled. The rest stay Nothing, and the
        ' & operator in the final loop treats them as empty strings.
        Dim lignes(20) As String
        Dim contenu As String = ""

        ' Slot 0 puts the printer's Init sequence ahead of an empty formatted line, so
        ' initialisation reaches the printer before any text.
        lignes(0) = DirectCast(printers(Appli.Acces), Printer).Init & _
                    printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        ' Date and time use the short formats of the current culture, followed by two spaces and
        ' the serial number. A missing Hashtable key yields Nothing, which & turns into an empty
        ' string.
        contenu = Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString & "  " & champs.Item(ChampsUtilsTicket.NumeroSerie)
        lignes(1) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        ' The establishment value is passed as is, without ToString, so a missing key leaves
        ' contenu as Nothing when it reaches PreparerLigne.
        contenu = champs.Item(ChampsUtilsTicket.Etablissement)
        lignes(2) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        contenu = ""
        lignes(3) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        ' Name and first name share one line printed in red. If both are absent the line holds a
        ' single space.
        contenu = champs.Item(ChampsUtilsTicket.Nom) & " " & champs.Item(ChampsUtilsTicket.Prenom)
        lignes(4) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge)

        ' Four spaces separate the two card values on the same line.
        contenu = "Carte " & champs.Item(ChampsUtilsTicket.Carte1) & "    " & champs.Item(ChampsUtilsTicket.Carte2)
        lignes(5) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        contenu = champs.Item(ChampsUtilsTicket.Regime) & " " & champs.Item(ChampsUtilsTicket.Division)
        lignes(6) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        contenu = ""
        lignes(7) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        ' Unlike the lines above, ToString is called on the value here and on the next line. A
        ' missing LibelleBorne or NumeroTicket key therefore raises NullReferenceException instead
        ' of printing a blank.
        contenu = champs.Item(ChampsUtilsTicket.LibelleBorne).ToString
        lignes(8) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        contenu = "TICKET N° " & champs.Item(ChampsUtilsTicket.NumeroTicket).ToString
        ' The ticket number is the only red double-size line, and the blank line after it is also
        ' double size.
        lignes(9) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Rouge)

        contenu = ""
        lignes(10) = printers(Appli.Acces).PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir)

        ' Slot 11, the full paper cut, is the last filled slot, so the cut follows all text.
        lignes(11) = printers(Appli.Acces).PreparerCoupure(Printer.CoupurePapier.Total)

        'regroupement des lignes à imprimer
        Dim ligneFinal As String = Nothing
        ' Appends every slot in index order, which fixes the print order; the empty slots 12 to 20
        ' add nothing.
        For i As Integer = 0 To 20
            ligneFinal &= lignes(i)
        Next

        ' Sent with adr and the access printer object, with no choice of port as in the receipt
        ' routines.
        ImprimerTicket(adr, DirectCast(printers(Appli.Acces), Printer), ligneFinal)

    End Sub

    ''' <summary>
    ''' Impression du ticket de photocopie
    ''' </summary>
    ''' <param name="adr">Adresse de la borne destinaire</param>
    ''' <param name="champs">liste des champs du ticket
    ''' Clé         : Nom du champ
    ''' Objet       : Valeur à imprimer
    ''' </param>
    Public Sub ImprimerTicketPhotocop(ByVal adr As Integer, ByVal champs As Hashtable)

        ' Same zero-address guard as the access ticket.
        If adr = 0 Then
            Exit Sub
        End If

        'vérif si imprimante présente
        If Printers.Count = 0 Then
            'pas d'imprimante
            Exit Sub
        End If

        'vérif si objet imprimante stocké
        If Printers.Item(Appli.Photocop) Is Nothing Then
            ' The photocopy printer is looked up by the Appli.Photocop key.
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Impression du recu
    ''' </summary>
    ''' <param name="adr">Adresse de la borne destinaire</param>
    ''' <param name="champs">liste des champs du ticket
    ''' Clé         : Nom du champ
    ''' Objet       : Valeur à imprimer
    ''' </param>
    Public Sub ImprimerTicketRecu(ByVal adr As Integer, ByVal champs As Hashtable)

        ' Stays 0 when _AppliConteneur is neither Cafeteria nor Kiosk, which sends the receipt
        ' down the terminal path with adr. This routine has no zero-address check.
        Dim portImpression As Integer

        'vérif si imprimante présente
        If Printers.Count = 0 Then
            'pas d'imprimante
            Exit Sub
        End If

        'vérif si objet imprimante stocké
        If Printers(_AppliConteneur) Is Nothing Then
            ' The printer is keyed by _AppliConteneur, not by a fixed application value.
            Exit Sub
        End If

        'Ticket FC
        Dim infoEncaiss As Journal.DetailEncaiss = CType(champs(ChampsUtilsTicket.InfoEncaiss), Journal.DetailEncaiss)

        ' Collects the control sequences and formatted lines in print order. The With block lets
        ' every call below reach the same Printer object.
        Dim ticket As New System.Text.StringBuilder
        With CType(Printers(_AppliConteneur), Printer)

            'initialisation imprimante
            ticket.Append(.Init)

            'le reçut de somme...
            Dim contenu As String = CStr(champs(ChampsUtilsTicket.Titre))
            ' Every receipt line is left-aligned, normal size and black.
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            ' For example, MontantTotal "12,50" and Monnaie "EUR" give "la somme de 12,50 EUR".
            contenu = "la somme de " & champs(ChampsUtilsTicket.MontantTotal) & " " & champs(ChampsUtilsTicket.Monnaie)
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            'le moyen de paiement
            contenu = "par " & infoEncaiss.MoyPaiement_Lib
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))


            'la cible (nom prénom)

            'Test si les deux champs sont null
            Dim test As String = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)

            ' When name and first name are both missing or empty, test is " ". Trim reduces it to
            ' "", so the "pour" line is skipped. If only one is set, the line is printed with a
            ' stray space.
            If test.Trim <> "" Then
                contenu = ("pour " & champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom))
                ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            End If

            contenu = ""
            ' Together with the next appended line, leaves two blank lines before the date.
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            'date
            contenu = ""
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            ' Prints the abbreviated day name from the current culture, two-digit day/month/year,
            ' and a 24-hour time with seconds.
            contenu = "Le " & Date.Now.ToString("ddd dd/MM/yy HH:mm:ss")
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))


            'coupe papier
            ticket.Append(.PreparerCoupure(Printer.CoupurePapier.Total))

            'lancement de l'impression
            Select Case _AppliConteneur
                Case Appli.Cafeteria
                    ' Configuration value read with 0 as the default, so a missing key selects the
                    ' terminal path.
                    portImpression = Variables.ConfigEVROTEC.Value("iCFTImpPortCom", 0)
                Case Appli.Kiosk
                    portImpression = Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0)
            End Select

            ' Only 0 sends the ticket to the terminal at adr with the container's printer. Both -1
            ' and any other value use the single-argument overload.
            Select Case portImpression
                Case -1
                    ImprimerTicket(ticket.ToString)
                Case 0
                    'envoi au PIC
                    ImprimerTicket(adr, CType(Printers(_AppliConteneur), Printer), ticket.ToString)
                Case Else
                    ImprimerTicket(ticket.ToString)
            End Select


        End With

    End Sub

    ''' <summary>
    ''' Impression du ticket de Facturation du Cafet Jeune
    ''' </summary>
    ''' <param name="adr">Adresse de la borne destinaire</param>
    ''' <param name="champs">liste des champs du ticket
    ''' Clé         : Nom du champ
    ''' Objet       : Valeur à imprimer
    ''' </param>
    Public Sub ImprimerTicketFactureCJ(ByVal adr As Integer, ByVal champs As Hashtable)

        ' Defaults to 0, as in ImprimerTicketRecu, for any other container application.
        Dim portImpression As Integer

        'vérif si imprimante présente
        If Printers.Count = 0 Then
            'pas d'imprimante
            Exit Sub
        End If

        'vérif si objet imprimante stocké
        If Printers(_AppliConteneur) Is Nothing Then
            ' Same container-keyed lookup as the receipt; no zero-address check is made.
            Exit Sub
        End If

        'Ticket FC
        Dim infoEncaiss As Journal.DetailEncaiss = CType(champs(ChampsUtilsTicket.InfoEncaiss), Journal.DetailEncaiss)

        Dim ticket As New System.Text.StringBuilder
        With CType(Printers(_AppliConteneur), Printer)

            'initialisation imprimante
            ticket.Append(.Init)

            'le nom de l'établissement
            Dim contenu As String = CStr(champs(ChampsUtilsTicket.Etablissement))
            ' Splits on both LF and CR and drops empty entries, so a CRLF line break does not
            ' produce blank lines. For example, "A" CR LF "B" gives two centered lines, "A" and
            ' "B".
            Dim etablissement As String() = contenu.Split(New Char() {ControlChars.Lf, ControlChars.Cr}, StringSplitOptions.RemoveEmptyEntries)
            For Each comp As String In etablissement
                ticket.Append(.PreparerLigne(comp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
            Next

            'le titre
            contenu = CStr(champs(ChampsUtilsTicket.Titre))
            ' The title comes after the establishment block, left-aligned.
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            'detail des achats
            contenu = ""
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            ' Nested Hashtable whose keys UsageLib, NbRepas and PrixRepas are read just below.
            Dim articleCafet As Hashtable = CType(champs(ChampsUtilsTicket.ArticleCafet), Hashtable)
            ' With UsageLib "Repas", NbRepas 2, PrixRepas "3,50" and total "7,00", the line
            ' becomes "Repas" plus ten spaces, then "2 x 3,50||7,00". The "||" marker goes to
            ' PreparerLigne with Justifier alignment, the same pairing used on the total line.
            contenu = articleCafet("UsageLib") & Space(10)      'usage
            contenu &= articleCafet("NbRepas") & " x " & articleCafet("PrixRepas") & "||"
            contenu &= champs(ChampsUtilsTicket.MontantTotal)

            ticket.Append(.PreparerLigne(CStr(contenu), Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

            contenu = StrDup(15, "-")
            ' Fifteen dashes, right-aligned, separate the detail line from the total.
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Droite))

            'le total
            contenu = "TOTAL (" & champs(ChampsUtilsTicket.Monnaie) & ")" & "||" & champs(ChampsUtilsTicket.MontantTotal)
            ' The total uses the same "||" layout, in double size, e.g. "TOTAL (EUR)||7,00".
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir, Printer.Alignement.Justifier))

            contenu = ""
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            'le moyen de paiement
            contenu = "payé par " & infoEncaiss.MoyPaiement_Lib
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            contenu = ""
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            'Test si les deux champs sont null
            Dim test As String = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)


            ' Same blank-name test as the receipt. When it passes, a centered 20-dash rule is
            ' followed by separate Nom, Prénom and Division lines.
            If test.Trim <> "" Then
                contenu = StrDup(20, "-")
                ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
                contenu = "Nom : " & champs(ChampsUtilsTicket.Nom)
                ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                contenu = "Prénom : " & champs(ChampsUtilsTicket.Prenom)
                ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
                contenu = "Division : " & champs(ChampsUtilsTicket.Division)
                ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            End If

            'date
            contenu = ""
            ' A blank line before the date, then the timestamp in the receipt's format.
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            contenu = "Le " & Date.Now.ToString("ddd dd/MM/yy HH:mm:ss")
            ticket.Append(.PreparerLigne(contenu, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            'coupe papier
            ticket.Append(.PreparerCoupure(Printer.CoupurePapier.Total))

            'lancement de l'impression
            Select Case _AppliConteneur
                ' Same per-application port keys as the receipt, with the same default of 0.
                Case Appli.Cafeteria
                    portImpression = Variables.ConfigEVROTEC.Value("iCFTImpPortCom", 0)
                Case Appli.Kiosk
                    portImpression = Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0)
            End Select

            ' As in the receipt, only a port value of 0 sends the invoice to the terminal at adr.
            Select Case portImpression
                Case -1
                    ImprimerTicket(ticket.ToString)
                Case 0
                    'envoi au PIC
                    ImprimerTicket(adr, CType(Printers(_AppliConteneur), Printer), ticket.ToString)
                Case Else
                    ImprimerTicket(ticket.ToString)
            End Select

        End With

    End Sub

#End Region

#Region "Fonctions privées"

#End Region

#End Region


End Class
