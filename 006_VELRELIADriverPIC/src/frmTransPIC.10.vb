' Builds and prints short tickets on the printer stored in Printers under Appli.IKSK, and returns
' quietly when that printer is absent. Each method fills a 21-slot string array with segments made
' by the printer's PreparerLigne and PreparerCoupure, joins the slots in index order, and passes
' the result to one of two ImprimerTicket overloads. Field values are read from a Hashtable keyed
' by ChampsUtilsTicket members. Which overload is used depends on _AppliConteneur and the
' iKSKImpPortCom setting.
Option Explicit On 

Imports VELRELIA.Port
Imports VELRELIA.Port.Adaptator
Imports VELRELIA.Classes
Imports VELRELIA.Global
Imports VELRELIA.Config


Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Impression Tickets"
    ''' <summary>
    ''' Prints a consultation ticket with the date, establishment, holder name in red, division,
    ''' money balance and meal balance, then a full cut; adr is used only by the addressed printing
    ''' overload.
    ''' </summary>
    Sub ImprimerTicketConsult(ByVal adr As Integer, ByVal champs As Hashtable)
        Dim ligne As String
        Dim stock(20) As String
        Dim TicketAimprimer As String
        Dim i As Integer
        'SI AUCUNE IMPRIMANTE ON SORT
        If Printers.Count = 0 Then
            Exit Sub
        End If
        ' A non-empty collection can still lack an entry for the kiosk printer, so this second
        ' check is needed before the casts below.
        If Printers(Appli.IKSK) Is Nothing Then
            Exit Sub
        End If

        ligne = ""
        ' The printer's Init string goes in the first slot so initialisation is sent before any
        ' text; the empty line adds a blank line. Calls through Object are resolved at run time.
        stock(0) = CType(Printers(Appli.IKSK), Printer).Init & CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ' Only the date and time line uses double size.
        stock(1) = CType(Printers(Appli.IKSK), Object).PreparerLigne(Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir)
        ligne = CType((champs(ChampsUtilsTicket.Etablissement)), String)
        stock(2) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = ""
        stock(3) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ' A key missing from the Hashtable yields Nothing, which concatenates as an empty string,
        ' so missing names print as a single space rather than failing.
        ligne = CType((champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)), String)
        stock(4) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge)
        ligne = CType((champs(ChampsUtilsTicket.Division)), String)
        stock(5) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = CType((champs(ChampsUtilsTicket.SoldeArgent)), String)
        stock(6) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = CType((champs(ChampsUtilsTicket.SoldeRepas)), String)
        stock(7) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)

        ' The cut follows slot 7, so slots 9 to 20 stay Nothing.
        stock(8) = CType(Printers(Appli.IKSK), Object).PreparerCoupure(Printer.CoupurePapier.Total)

        TicketAimprimer = Nothing
        ' Unfilled slots are Nothing and add nothing to the joined string; here slots 0 to 8 give
        ' the ticket and slots 9 to 20 leave it unchanged.
        For i = 0 To 20
            TicketAimprimer += stock(i)
        Next

        ' Inside the kiosk container with iKSKImpPortCom above 0, the one-argument overload is
        ' used; when the setting is absent its default of 0 selects the addressed overload with
        ' adr and the printer.
        If Me._AppliConteneur = Appli.IKSK _
        AndAlso Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
            Me.ImprimerTicket(TicketAimprimer)
        Else
            Me.ImprimerTicket(adr, CType(Printers(Appli.IKSK), Printer), TicketAimprimer)
        End If

    End Sub

    ''' <summary>
    ''' Prints a deposit pre-entry slip: the same six header slots as the consultation ticket, then
    ''' a notice that it is not a receipt, the amount with its currency, the account usage text and
    ''' the verification message, followed by a full cut.
    ''' </summary>
    Sub ImprimerTicketDepot(ByVal adr As Integer, ByVal champs As Hashtable)
        Dim ligne As String
        Dim stock(20) As String
        Dim TicketAimprimer As String
        Dim i As Integer

        If Printers.Count = 0 Then
            Exit Sub
        End If
        If Printers(Appli.IKSK) Is Nothing Then
            Exit Sub
        End If

        ligne = ""
        stock(0) = CType(Printers(Appli.IKSK), Printer).Init & CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        stock(1) = CType(Printers(Appli.IKSK), Object).PreparerLigne(Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir)
        ligne = CType((champs(ChampsUtilsTicket.Etablissement)), String)
        stock(2) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = ""
        stock(3) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = CType((champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)), String)
        stock(4) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge)
        ligne = CType((champs(ChampsUtilsTicket.Division)), String)
        stock(5) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = ""
        stock(6) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = "*** CECI N'EST PAS UN RECU ***"
        stock(7) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = "Pré-saisie d'un dépôt de chèque."
        stock(8) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ' Amount and currency are joined as stored, with no number formatting applied here.
        ligne = "Montant : " & champs(ChampsUtilsTicket.MontantTotal) & " " & champs(ChampsUtilsTicket.Monnaie)
        stock(9) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = "Votre dépôt sera validé et votre"
        stock(10) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = "compte " & champs(ChampsUtilsTicket.Usage)
        stock(11) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = "crédité après vérification"
        stock(12) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
        ligne = "de votre chèque par l'Intendance."
        stock(13) = CType(Printers(Appli.IKSK), Object).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)


        ' The cut sits in slot 14, leaving slots 15 to 20 empty; the array bound of 20 caps a
        ' ticket at 21 segments, so longer tickets need a larger array.
        stock(14) = CType(Printers(Appli.IKSK), Object).PreparerCoupure(Printer.CoupurePapier.Total)

        TicketAimprimer = Nothing
        For i = 0 To 20
            TicketAimprimer += stock(i)
        Next

        ' Same routing as the consultation ticket: the kiosk container with the setting above 0
        ' takes the one-argument overload, every other case the addressed one.
        If Me._AppliConteneur = Appli.IKSK _
        AndAlso Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
            Me.ImprimerTicket(TicketAimprimer)
        Else
            Me.ImprimerTicket(adr, CType(Printers(Appli.IKSK), Printer), TicketAimprimer)
        End If

    End Sub

#End Region

End Class '### Class frmTransPIC - END
