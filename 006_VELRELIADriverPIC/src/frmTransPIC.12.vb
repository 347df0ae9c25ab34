' Builds a withdrawal-request receipt and prints it on the printer registered for the cash-desk
' application. ImprimerTicketPrelev formats each text line through that printer's PreparerLigne,
' joins the lines after the printer's Init sequence, ends with a full paper cut, and hands the
' buffer to one of two ImprimerTicket overloads. Which overload is used depends on the host
' application and an EVROTEC setting. Nothing prints unless Printers holds an entry for
' Appli_Caisse.
Imports VELRELIA.Global
Imports VELRELIA.Display.VisualBasic
Imports VELRELIA.Config
Imports VELRELIA.Port
Imports VELRELIA.Conversion.VisualBasic
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.Depileur
Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

#Region "Transfo / Edition"
    ''' <summary>
    ''' champs is read by ChampsUtilsTicket keys and its values go straight into the text, so a
    ''' missing key shows as blank text in that line; adr is used only by the printer-specific
    ''' overload.
    ''' </summary>
    Public Sub ImprimerTicketPrelev(ByVal adr As Integer, ByVal champs As Collections.Hashtable)
        ' With an empty Printers collection the method returns silently and no receipt is
        ' produced.
        If Me.Printers.Count <> 0 Then
            'On imprime le ticket seulement sur la caisse de la loge
            If Me.Printers([Global].Appli.Appli_Caisse) Is Nothing Then Exit Sub
            Dim tmp As String
            ' Holds 21 slots but only 0 to 11 are filled; the rest stay Nothing and add nothing
            ' when concatenated.
            Dim tti(20) As String
            Dim ttiajout As String = ""
            ' Init is prepended only once, to the first, empty line, so it reaches the printer
            ' before any text.
            tti(0) = CType(Me.Printers([Global].Appli.Appli_Caisse), Printer).Init & Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ttiajout = Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString
            ' The date and time are the only line printed at double size.
            tti(1) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir)
            ttiajout = champs(ChampsUtilsTicket.Etablissement)
            tti(2) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ttiajout = ""
            tti(3) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ttiajout = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)
            ' The holder's name is the only line printed in red.
            tti(4) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge)
            ttiajout = champs(ChampsUtilsTicket.Division)
            tti(5) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ttiajout = "Demande de prélèvement. Montant : " & champs(ChampsUtilsTicket.MontantTotal) & " " & champs(ChampsUtilsTicket.Monnaie)
            tti(6) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ttiajout = ""
            tti(7) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ttiajout = "Votre demande à bien été enregistrée."
            tti(8) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ttiajout = "Votre compte sera crédité après"
            tti(9) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ttiajout = "validation par l'Intendance."
            tti(10) = Me.Printers([Global].Appli.Appli_Caisse).PreparerLigne(ttiajout, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir)
            ' The cut must stay in the last filled slot so the paper is cut after the whole
            ' message.
            tti(11) = Me.Printers([Global].Appli.Appli_Caisse).PreparerCoupure(Printer.CoupurePapier.Total)
            tmp = Nothing
            For i As Integer = 0 To 20
                tmp &= tti(i)
            Next
            ' iKSKImpPortCom defaults to 0 when absent. For example, under EVROTEC a value of 3
            ' uses the single-argument overload, while 0 or another host sends the buffer to adr
            ' through the cash-desk printer.
            If Me._AppliConteneur = Appli.EVROTEC AndAlso [Global].Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then 'la caisses automatique du petit déj ne gère pas son imprimante : c'est le logiciel caisse qui l'imprime
                ImprimerTicket(tmp)
            Else
                ImprimerTicket(adr, CType(Me.Printers([Global].Appli.Appli_Caisse), Printer), tmp)
            End If
        End If
    End Sub
#End Region

End Class
