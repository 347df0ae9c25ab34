' Builds printer command strings for a throwaway-card ticket and a self-service ticket, then sends
' them to a printer. Both methods take their content from a Hashtable keyed by ChampsUtilsTicket
' values; a missing key reads back as Nothing. Each method asks a Printer from the Printers
' collection for command fragments (reset, alignment, formatted lines, barcode, paper cut) and
' joins them in order into one string. The string then goes to ImprimerTicket. The text-only
' overload is used when _AppliConteneur matches a given value and a port setting in ConfigEVROTEC
' is above zero; otherwise the overload that takes the address and a printer is used.
Imports VELRELIA.Global.Variables
Imports System.Text
Imports VELRELIA.Connexion
Imports VELRELIA.Ressources
Imports VELRELIA.Outils.ConversionsString
Imports VELRELIA.Transaction

Partial Public Class frmTransPIC
    Inherits Global.System.Windows.Forms.Form

#Region "Impression Carte Jetable"

    ''' <summary>
    ''' Prints a ticket for a throwaway card: establishment, date, title, holder details when a name
    ''' is present, tariff, then a barcode of Carte1, ending with a full cut. adr is used only by
    ''' the address-based ImprimerTicket overload.
    ''' </summary>
    Public Sub ImprimerCarteJetable(ByVal adr As Integer, ByVal champs As Hashtable)
        Dim p As Printer
        Dim TicketBuilder As New Text.StringBuilder
        Dim header As String = ""


        ' The printer keyed by _AppliConteneur produces every formatting fragment below, so its
        ' command set decides the bytes sent.
        p = Printers(_AppliConteneur)

        'Header
        TicketBuilder.Append(p.Init())                    'Reset Imprimante
        TicketBuilder.Append(p.SetAlignement(VELRELIA.DriverPIC.Printer.Alignement.Centrer))

        ' For a TG2460 whose Extension is not "H", two line feeds are put ahead of the first
        ' printed line. That line is the establishment line, or the date line when there is no
        ' establishment.
        If TypeOf p Is TG2460 AndAlso CType(p, TG2460).Extension <> "H" Then
            header = vbLf & vbLf
        End If


        ' ContainsKey is checked first because a missing key would give Nothing; the empty-string
        ' test then skips a blank establishment.
        If champs.ContainsKey(ChampsUtilsTicket.Etablissement) AndAlso _
                champs(ChampsUtilsTicket.Etablissement) <> "" Then
            header = header & champs(ChampsUtilsTicket.Etablissement)
            TicketBuilder.Append(p.PreparerLigne(header, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            ' Clearing the buffer here stops the leading feeds and the establishment text from
            ' being printed again on the date line.
            header = ""
        End If

        ' Date and time use the short formats of the current culture and are printed in double
        ' size.
        header = header & Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString & vbLf

        TicketBuilder.Append(p.PreparerLigne(header, Printer.FontStyle.Normal, Printer.FontTaille.Double, _
                         Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ' The title is followed by a rule of 30 dashes on the next line.
        header = champs(ChampsUtilsTicket.Titre) & vbLf
        header = header & StrDup(30, "-")

        TicketBuilder.Append(p.PreparerLigne(header, Printer.FontStyle.Normal, Printer.FontTaille.Normal, _
                         Printer.FontCouleur.Noir, Printer.Alignement.Gauche))


        'Infos Titulaire
        If champs(ChampsUtilsTicket.Nom) <> "" Then
            ' The holder block appears only when Nom is not empty: the name in bold double size,
            ' then "Division - Regime" and another 30-dash rule.
            header = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)
            TicketBuilder.Append(p.PreparerLigne(header, Printer.FontStyle.Gras, Printer.FontTaille.Double, _
                 Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
            header = champs(ChampsUtilsTicket.Division) & " - " & champs(ChampsUtilsTicket.Regime) & vbLf
            header = header & StrDup(30, "-") & vbLf
            TicketBuilder.Append(p.PreparerLigne(header, Printer.FontStyle.Normal, Printer.FontTaille.Normal, _
                             Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        End If


        ' IIf evaluates both branches and returns Object, converted here to String. With Tarif
        ' "3.50" and Monnaie "EUR" the line reads "Valeur: 3.50 EUR"; with an empty Tarif, an
        ' empty line is still prepared below.
        Dim Tarif As String = IIf(champs((ChampsUtilsTicket.Tarif)) = "", "", "Valeur: " & champs(ChampsUtilsTicket.Tarif) & " " & champs(ChampsUtilsTicket.Monnaie))

        ' Preparer ligne du Tarif
        TicketBuilder.Append(p.PreparerLigne(Tarif, Printer.FontStyle.Normal, Printer.FontTaille.Normal, _
                         Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        ' Carte1 must be present, because ToString on Nothing throws.
        TicketBuilder.Append(p.CodeBarre(champs(ChampsUtilsTicket.Carte1).ToString))

        'Reset Alignement
        TicketBuilder.Append(p.SetAlignement(VELRELIA.DriverPIC.Printer.Alignement.Gauche))

        'Coupure papier 
        TicketBuilder.Append(p.PreparerCoupure(VELRELIA.DriverPIC.Printer.CoupurePapier.Total))

        ' The text-only overload is used only when _AppliConteneur is 20 and iKSKImpPortCom is
        ' above zero; otherwise the ticket goes to adr through the Kiosk printer entry.
        If _AppliConteneur = 20 AndAlso ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
            ImprimerTicket(TicketBuilder.ToString)
        Else
            ImprimerTicket(adr, Printers(VELRELIA.Global.Appli.Kiosk), TicketBuilder.ToString)
        End If
    End Sub
#End Region

#Region "Impression Ticket self"
    ''' <summary>
    ''' Prints a self-service ticket made of an upper part and a stub. Configuration flags, chosen
    ''' by EleCom and Mode, decide which parts are printed; the flag from bSelfSuppPassageBorne
    ''' decides whether balance lines appear.
    ''' </summary>
    Public Sub ImprimerTicketSelf(ByVal adr As Integer, ByVal champs As Hashtable)
        Dim bImprimerTicket As Boolean
        Dim bImprimerSouche As Boolean
        Dim bImprimerCoupure As Boolean

        ' Returns without printing when no printers are registered or none is registered for Self.
        If Printers.Count = 0 Then Return

        If Printers(Global.VELRELIA.Global.Appli.Self) Is Nothing Then Return

        ' Slots 0 to 20 hold fragments in print order. Unfilled slots stay Nothing and add nothing
        ' when joined, so each part can be skipped independently.
        Dim TextTicket(20) As String
        Dim Champ As String
        Dim CompTicket As String

        'Recuperation des différentes variables booléennes
        bImprimerCoupure = Not ConfigEVROTEC.Value("bSelfSuppPassageBorne", False)  'Flag pour imprimer la partie coupe

        ' CInt(Nothing) is 0, so a missing EleCom follows case 0. Values outside 0 to 3 leave both
        ' flags False, so an empty string is still sent to the printer.
        Select Case CInt(champs(ChampsUtilsTicket.EleCom))
            Case 0 'Eleve Format Preformate ou Argent

                'Parametrage Format Preformate si le bit mode vaut 1
                If champs(ChampsUtilsTicket.Mode) = VELRELIA.Global.Mode.Forfait Then
                    'Flag pour imprimer le ticket
                    bImprimerTicket = ConfigEVROTEC.Value("bSelfTicketElvFor", False)
                    'Flag pour imprimer la souche
                    bImprimerSouche = ConfigEVROTEC.Value("bSelfSoucheElvFor", False)
                Else
                    'Flag pour imprimer le ticket
                    bImprimerTicket = ConfigEVROTEC.Value("bSelfTicketElvArg", False)
                    'Flag pour imprimer la souche
                    bImprimerSouche = ConfigEVROTEC.Value("bSelfSoucheElvArg", False)

                End If

            Case 1 'Com Gestion éleve ou argent

                'Flag pour imprimer le ticket
                bImprimerTicket = ConfigEVROTEC.Value("bSelfTicketCom", False)
                'Flag pour imprimer la souche
                bImprimerSouche = ConfigEVROTEC.Value("bSelfSoucheCom", False)


            Case 2 'Gestion Stagiaire
                bImprimerTicket = ConfigEVROTEC.Value("bSelfTicketStag", False)
                bImprimerSouche = ConfigEVROTEC.Value("bSelfSoucheStg", False)

            Case 3 'Carte jetable
                bImprimerTicket = ConfigEVROTEC.Value("bSelfTicketCJ", False)
                bImprimerSouche = ConfigEVROTEC.Value("bSelfSoucheCJ", False)

        End Select

        'impression ticket partie haut
        If bImprimerTicket Then

            'Partie haute du ticket (heure de vente et son N° du Ticket
            Champ = ""
            ' Slot 0 resets the printer and adds an empty line before the header.
            TextTicket(0) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).Init() & CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, _
                         Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)  'Reset Imprimante

            ' The sale date and time plus the reader serial number are printed in double size and
            ' red.
            Champ = Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString & "  " & champs(ChampsUtilsTicket.NumeroSerie)

            'Numero Serie Lecteur
            TextTicket(1) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, _
                         Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Rouge)

            ' CStr turns a missing establishment into an empty line rather than throwing.
            Champ = CStr(champs(ChampsUtilsTicket.Etablissement))
            'Etablissement
            TextTicket(2) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

            'Usage
            Champ = champs(ChampsUtilsTicket.Usage) & "  " & Date.Now.ToLongTimeString & "        BORNE " & champs(ChampsUtilsTicket.BornePassage)
            ' The usage line uses the long time format, including seconds, followed by the passage
            ' terminal number.
            TextTicket(3) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

            Champ = ""
            TextTicket(4) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

            'Nom et Prenom 
            Champ = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)
            TextTicket(5) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge)

            'Regime et Division
            Champ = champs(ChampsUtilsTicket.Regime) & "  " & champs(ChampsUtilsTicket.Division)
            TextTicket(6) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

            'Solde antecedant 
            If champs(ChampsUtilsTicket.Mode) <> VELRELIA.Global.Mode.Forfait Then

                ' Old and new balances are printed only outside Forfait mode and only when
                ' bSelfSuppPassageBorne is False. Otherwise slots 7 and 8 stay empty.
                If bImprimerCoupure Then
                    Champ = "Ancien Solde : " & champs(ChampsUtilsTicket.SoldeArgent)
                    TextTicket(7) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

                    'Solde Nouveau 
                    Champ = "Nouveau Solde : " & champs(ChampsUtilsTicket.NewSoldeArgent) & "     " & champs(ChampsUtilsTicket.NewSoldeRepas)
                    TextTicket(8) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
                End If

            Else
                'Forfait pour tp mulifonction
                Champ = vbCrLf
                ' In Forfait mode a blank line and "FORFAIT" take the balance slots.
                TextTicket(7) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

                Champ = "FORFAIT"
                TextTicket(8) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            End If

        End If

        'impression souche partie haut
        If bImprimerSouche Then
            ' A partial cut separates the upper part from the stub only when both are printed.
            If bImprimerTicket Then
                TextTicket(9) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerCoupure(VELRELIA.DriverPIC.Printer.CoupurePapier.Partiel)
            End If

            ' Date.Now is joined with its default ToString, which gives date and time in the
            ' current culture. The terminal number gets a "B" prefix.
            Champ = champs(ChampsUtilsTicket.Usage) & "  " & Date.Now & "    B" & champs(ChampsUtilsTicket.BornePassage)
            TextTicket(10) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, _
                             VELRELIA.DriverPIC.Printer.FontStyle.Normal, VELRELIA.DriverPIC.Printer.FontTaille.Espace, _
                             VELRELIA.DriverPIC.Printer.FontCouleur.Noir)

            Champ = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)
            TextTicket(11) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, VELRELIA.DriverPIC.Printer.FontStyle.Normal, VELRELIA.DriverPIC.Printer.FontTaille.Normal, VELRELIA.DriverPIC.Printer.FontCouleur.Noir)

            'Solde Nouveau 
            If champs(ChampsUtilsTicket.Mode) <> VELRELIA.Global.Mode.Forfait Then
                If bImprimerCoupure Then
                    Champ = "Nouveau Solde : " & champs(ChampsUtilsTicket.NewSoldeArgent) & "     " & champs(ChampsUtilsTicket.NewSoldeRepas)
                    ' The stub shows only the new balance, in red, under the same Forfait and
                    ' bImprimerCoupure rules as the upper part.
                    TextTicket(12) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, VELRELIA.DriverPIC.Printer.FontStyle.Normal, VELRELIA.DriverPIC.Printer.FontTaille.Normal, VELRELIA.DriverPIC.Printer.FontCouleur.Rouge)
                End If
            Else
                Champ = "FORFAIT"
                TextTicket(12) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerLigne(Champ, VELRELIA.DriverPIC.Printer.FontStyle.Normal, VELRELIA.DriverPIC.Printer.FontTaille.Normal, VELRELIA.DriverPIC.Printer.FontCouleur.Noir)
            End If

        End If

        ' The full cut is added only when at least one part has content.
        If bImprimerTicket OrElse bImprimerSouche Then
            'Coupure papier 
            TextTicket(13) = CType(Printers(VELRELIA.Global.Appli.Self), Printer).PreparerCoupure(VELRELIA.DriverPIC.Printer.CoupurePapier.Total)
        End If

        Dim i As Integer

        CompTicket = Nothing
        ' Slots are joined in index order; slots 14 to 20 are never filled by this method.
        For i = 0 To 20
            CompTicket = CompTicket & TextTicket(i)
        Next

        'Impression du ticket 
        If _AppliConteneur = 1 AndAlso ConfigEVROTEC.Value("iSelfImpPortCom", 0) > 0 Then
            ' Mirrors the throwaway-card routing, but with _AppliConteneur 1 and iSelfImpPortCom;
            ' otherwise the ticket goes to adr through the Self printer entry.
            ImprimerTicket(CompTicket)
        Else
            ImprimerTicket(adr, Printers(VELRELIA.Global.Appli.Self), CompTicket)
        End If
    End Sub
#End Region

End Class
