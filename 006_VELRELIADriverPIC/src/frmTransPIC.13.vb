' Builds receipt text for the printer stored under Appli.Kiosk from a Hashtable of fields, sends
' it, and runs printer tests. Each receipt starts with the printer's Init sequence, adds one
' PreparerLigne result per line, ends with a PreparerCoupure full cut, and forms a single string.
' Both receipts and ImprimerTest use the same routing: when the config value iKSKImpPortCom is
' above 0 (and, for the receipts, _AppliConteneur is Kiosk), the call takes a path with no printer
' address. Otherwise the text goes to the addressed ImprimerTicket overload, or the test runs once
' per card address.
Imports VELRELIA.[Global].Variables
Imports System.Drawing.Printing
Imports VELRELIA.Port
Imports VELRELIA.Depileur
Imports VELRELIA.Config
Imports VELRELIA.Ressources

Partial Public Class frmTransPIC
    Inherits Form


#Region " Déclarations "

#Region " Déclarations PiC "

#End Region

#Region " Déclarations imprimantes TiCket"
    '************************************************************************************
    ' Déclarations imprimantes TiCket
    '************************************************************************************
    '************************************************************************************
    '************************************************************************************
#End Region

#Region " Déclaration Variable applicative "

#End Region

#End Region

#Region " Méthodes privées "
    '************************************************************************************
    '************************************************************************************
    ' IMPRIMER TICKET 
    '************************************************************************************
    Public Sub ImprimerTicketCB(ByVal adr As Integer, ByVal champs As Hashtable)
        ' Both receipts print only through the printer stored under Appli.Kiosk. With no
        ' printers, or no entry under that key, the call returns silently and nothing is printed.
        If Printers.Count = 0 Then Exit Sub
        If Printers.Item([Global].Appli.Kiosk) Is Nothing Then Exit Sub

        ' nbLignes is the next free slot in sText. sText(20) has 21 slots, 0 to 20. This receipt
        ' fills 18 of them (0 to 17), so adding more than three lines would index past the array
        ' and throw.
        Dim nbLignes As Integer = 0
        Dim sText(20) As String
        Dim TStr As String = Nothing
        Dim sTextImp As String = ""

        ' Slot 0 holds the Init sequence followed by an empty prepared line. It has no two-space
        ' prefix, unlike most later slots.
        sText(nbLignes) = CType(Printers([Global].Appli.Kiosk), Printer).Init() & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1

#Region "Titre"
        '-----Titre
        sTextImp = champs(ChampsUtilsTicketCB.Titre)
        ' The title is prepared with FontTaille.Espace and, like slot 0, gets no leading spaces.
        sText(nbLignes) = Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Espace, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region


#Region "Date et Heure"
        '-----Date et Heure
        sTextImp = champs(ChampsUtilsTicketCB.DateHeure)
        ' From here on, most slots put two spaces ahead of the prepared line. Those spaces come
        ' before any control codes that PreparerLigne adds.
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Espace"
        sTextImp = ""
        ' An empty text still goes through PreparerLigne, so it yields a blank line rather than
        ' nothing.
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Enseigne Ligne 1"
        '-----Enseigne Ligne 1
        sTextImp = champs(ChampsUtilsTicketCB.EnseigneL1)
        ' Both shop-sign lines use double size. The text comes from the matching champs keys as
        ' stored.
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Enseigne Ligne 2"
        '-----Enseigne Ligne 2
        sTextImp = champs(ChampsUtilsTicketCB.EnseigneL2)
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Type de terminal"
        '-----Type de terminal
        sTextImp = "Transaction CB sur Kiosk LORBEVO"
        ' This terminal line is fixed text and does not depend on champs.
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Numéro de contrat"
        '-----Numéro de contrat
        sTextImp = champs(ChampsUtilsTicketCB.NumContrat)
        ' The contract number is the only line printed in red on this receipt.
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge)
        nbLignes += 1
#End Region

#Region "N° carte bleue"
        '-----N° carte bleue
        sTextImp = champs(ChampsUtilsTicketCB.NumCarteCB)
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Cryptogramme"
        '-----Cryptogramme
        sTextImp = champs(ChampsUtilsTicketCB.Cryptogramme)
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "N° de la transaction"
        '-----N° de la transaction
        sTextImp = champs(ChampsUtilsTicketCB.NumTransaction)
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Espace"
        sTextImp = ""
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Montant débité"
        '-----Montant débité
        sTextImp = "MONTANT : " & champs(ChampsUtilsTicketCB.Montant)
        ' The amount gets a label and double size. For example, a Montant value of "12,50" prints
        ' as "MONTANT : 12,50".
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "SOUS TOTAL"
        '-----SOUS TOTAL
        sTextImp = "DEBIT"
        ' A fixed "DEBIT" line follows the amount.
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Espace"
        sTextImp = ""
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Carte Prélevée"
        '-----Référence carte prélevée
        sTextImp = "TICKET CLIENT A CONSERVER   " & champs(ChampsUtilsTicketCB.CarteTS)
        ' The card reference follows the fixed wording after three spaces. If the CarteTS key is
        ' absent, the Hashtable returns Nothing and only the fixed wording prints.
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        nbLignes += 1
#End Region

#Region "Message Fin"
        '-----Message Fin
        sTextImp = "Merci et à bientôt"
        sText(nbLignes) = "  " & Printers([Global].Appli.Kiosk).PreparerLigne(sTextImp, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        nbLignes += 1
#End Region

#Region "Coupure Papier "
        ' Slot 17 holds the full paper cut, so the cut comes after every text line once the slots
        ' are joined.
        sText(nbLignes) = Printers([Global].Appli.Kiosk).PreparerCoupure(Printer.CoupurePapier.Total)
        ' The loop reuses nbLignes as its index and joins all 21 slots in order. Slots 18 to 20
        ' are still Nothing and add no characters, because string concatenation treats Nothing as
        ' empty.
        nbLignes = 0
        For nbLignes = 0 To 20
            TStr += sText(nbLignes)
        Next
#End Region

        ' ConfigEVROTEC.Value returns 0 when the key is missing, so by default the addressed
        ' overload is used. On the port path, adr and the printer object are not passed.
        If _AppliConteneur = [Global].Appli.Kiosk Then
            If ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
                ImprimerTicket(TStr)
            Else
                ImprimerTicket(adr, Printers.Item([Global].Appli.Kiosk), TStr)
            End If
        Else
            ImprimerTicket(adr, Printers.Item([Global].Appli.Kiosk), TStr)
        End If
    End Sub

    '************************************************************************************
    '************************************************************************************
    '************************************************************************************
    Public Sub ImprimeTicketCJNonDelivre(ByVal adr As Integer, ByVal champs As Hashtable)

        If Printers.Count = 0 Then Exit Sub
        If Printers.Item([Global].Appli.Kiosk) Is Nothing Then Exit Sub

        ' This receipt builds its text in a StringBuilder instead of a fixed array, so it has no
        ' line limit. It reads keys from ChampsUtilsTicket and passes an alignment to each line.
        Dim res As New Text.StringBuilder
        Dim pri As Printer

        pri = Printers.Item([Global].Appli.Kiosk)
        Dim sFont As String = ""

        '-----Init
        res.Append(pri.Init)

        '-----Espace
        sFont = ""
        res.Append(sFont)

        '-----Entete personalisée (un bon client siouplé )
        sFont = champs(ChampsUtilsTicket.EntetePerso)
        ' The custom header is the only bold line and is centred.
        res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))

        '-----Espace
        sFont = ""
        res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        '-----Pied personalisé
        sFont = champs(ChampsUtilsTicket.PiedPerso)
        ' The custom footer prints before the optional identity block and the date.
        res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        '-----Espace
        sFont = ""
        res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))


        ' The identity block prints only when the Nom key is present. Nothing else is checked, so
        ' a missing Prenom or Carte1 prints as empty text. For example, with Nom set to "X" and no
        ' Prenom, the name line is "X ".
        If champs(ChampsUtilsTicket.Nom) IsNot Nothing Then

            '-----Ligne de séparation
            sFont = StrDup(30, "-")
            ' A centred separator of 30 hyphens opens the identity block.
            res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))

            '-----Espace
            sFont = ""
            res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

            '-----Nom Siret
            sFont = champs(ChampsUtilsTicket.Etablissement)
            ' Every line in the identity block, including its closing blank line, is printed in
            ' red.
            res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge, Printer.Alignement.Gauche))

            '-----Nom Prénom
            sFont = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)
            res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge, Printer.Alignement.Gauche))

            '-----N°cartes
            sFont = "Carte N°" & champs(ChampsUtilsTicket.Carte1)
            res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge, Printer.Alignement.Gauche))


            '-----Hierarchie organisationnelle
            sFont = champs(ChampsUtilsTicket.Regime) & "  " & champs(ChampsUtilsTicket.Division)
            ' Regime and Division are joined with two spaces on one line.
            res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge, Printer.Alignement.Gauche))

            '-----Espace
            sFont = ""
            res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge, Printer.Alignement.Gauche))

        End If

        '-----Date et Heure
        sFont = "Le " & Date.Now.ToString("ddd dd/MM/yy HH:mm:ss")
        ' The date comes from the current clock, not from champs. The format gives an abbreviated
        ' day name, two-digit day, month and year, and 24-hour time, with the day name following
        ' the current culture.
        res.Append(pri.PreparerLigne(sFont, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))

        '-----Coupure
        res.Append(pri.PreparerCoupure(Printer.CoupurePapier.Total))

        ' Same routing as the card receipt. When the port setting is above 0, the printer pri is
        ' not passed on.
        If _AppliConteneur = [Global].Appli.Kiosk Then
            If ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
                ImprimerTicket(res.ToString)
            Else
                ImprimerTicket(adr, pri, res.ToString)
            End If
        Else
            ImprimerTicket(adr, pri, res.ToString)
        End If
    End Sub

#End Region

    '***************************************************************************
    '***************************************************************************
    Public Sub ImprimerTest()
        ' With the port setting above 0, a single test runs with address 1. Otherwise a test runs
        ' for each card in CartesPIC whose Type is Lecteur, using that card's Adresse. If no card
        ' matches, no test runs.
        If ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
            ImprimerTest(1)
        Else
            For Each PIC In CartesPIC.Values
                If PIC.Type = CartePIC.TypePIC.Lecteur Then
                    ImprimerTest(PIC.Adresse)
                End If
            Next
        End If
    End Sub
    '***************************************************************************
    '***************************************************************************


End Class
