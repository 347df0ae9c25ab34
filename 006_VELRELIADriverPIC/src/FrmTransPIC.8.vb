' Builds the text of an arrival ticket titled "BILLET DE RETARD" and sends it to the printer
' registered under the Retard application key. Two configuration flags decide whether a teacher
' copy, a student copy, or both are built. Each copy is a series of lines formatted by the
' printer's PreparerLigne and ends with a paper-cut command. All copies are joined into one string
' and sent in a single ImprimerTicket call. That call goes either through the kiosk serial-port
' overload or through the overload that takes an address and a printer.
#Region "Imports"

Imports VELRELIA.Depileur
Imports VELRELIA.Ressources
Imports VELRELIA.Config
Imports VELRELIA.Conversion

#End Region

Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

#Region "Impression"

#Region "Ticket"

    ''' <summary>
    ''' Ticket values are read from champs using ChampsUtilsTicket keys. adr is only passed on in
    ''' the non-kiosk branch; the kiosk serial-port branch ignores it.
    ''' </summary>
    Public Sub ImprimerTicketRetard(ByVal adr As Integer, ByVal champs As Hashtable)
        ' Returns silently, printing nothing, when no printers are registered or none is assigned
        ' to the Retard key.
        If Printers.Count = 0 Then Exit Sub
        If Printers([Global].Appli.Retard) Is Nothing Then Exit Sub
        Dim res As New System.Text.StringBuilder
        Dim bRTDTicketProf, bRTDTicketEleve As Boolean
        ' Both flags default to True when the keys are missing. If both are False, res stays empty
        ' and ImprimerTicket is still called with an empty string.
        bRTDTicketProf = [Global].Variables.ConfigEVROTEC.Value("bRTDTicketProf", True)
        bRTDTicketEleve = [Global].Variables.ConfigEVROTEC.Value("bRTDTicketEleve", True)
        Dim str As String

        If bRTDTicketProf = True Then
            'Ligne 1
            str = champs.Item(ChampsUtilsTicket.Etablissement)
            ' The printer's Init sequence is prepended only here, at the start of the teacher
            ' copy. When the teacher copy is disabled, the student copy starts without it.
            res.Append(CType(Printers([Global].Appli.Retard), Printer).Init & _
                    Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Ligne 2
            str = ""
            ' Lines built from an empty string act as vertical spacers between blocks.
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Ligne 3
            str = "BILLET DE RETARD"
            ' The title is the only line printed in double size, and it is printed in red.
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Rouge))
            'Ligne 4
            str = ""
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))

            'Message profeseur
            str = champs.Item(ChampsUtilsTicket.MsgProfeseur)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge))
            'Date & Heure
            str = "Heure d'arrivée: " & champs.Item(ChampsUtilsTicket.Heure) & "  " & champs.Item(ChampsUtilsTicket.Jour)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Motif
            If champs.ContainsKey(ChampsUtilsTicket.RetardMotifLib) AndAlso _
               champs.Item(ChampsUtilsTicket.RetardMotifLib).ToString.Length > 0 Then
                str = "Motif : " & champs.Item(ChampsUtilsTicket.RetardMotifLib)
                res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            End If

            'Ligne 1
            str = ""
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))

            'Nom Prenom
            str = champs.Item(ChampsUtilsTicket.Nom) & " " & champs.Item(ChampsUtilsTicket.Prenom)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge))
            'Classe
            str = champs.Item(ChampsUtilsTicket.Division)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Carte 1 Carte 2
            str = "Carte " & champs.Item(ChampsUtilsTicket.Carte1) & "    " & champs.Item(ChampsUtilsTicket.Carte2)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Ligne Vide
            If TypeOf Printers([Global].Appli.Retard) Is TG2460 AndAlso CType(Printers([Global].Appli.Retard), TG2460).Extension = "H" Then
                If bRTDTicketEleve Then res.Append(Printers([Global].Appli.Retard).PreparerLigne(" ", Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            End If
            str = ""
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))

            'Coupure
            If bRTDTicketEleve Then
                res.Append(Printers([Global].Appli.Retard).PreparerCoupure(Printer.CoupurePapier.Partiel))
            Else
                res.Append(Printers([Global].Appli.Retard).PreparerCoupure(Printer.CoupurePapier.Total))
            End If

        End If

        If bRTDTicketEleve = True Then
            'Ligne 1
            str = champs.Item(ChampsUtilsTicket.Etablissement)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Ligne 2
            str = ""
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Ligne 3
            str = "BILLET  DE  RETARD"
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Rouge))
            'Ligne 4
            str = ""
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))

            'Message élève
            str = champs.Item(ChampsUtilsTicket.MsgEleve)
            ' The student copy prints the MsgEleve value where the teacher copy printed
            ' MsgProfeseur. The remaining fields are the same.
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge))
            'Date & Heure
            str = "Heure d'arrivée : " & champs.Item(ChampsUtilsTicket.Heure) & "  " & champs.Item(ChampsUtilsTicket.Jour)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Motif
            If champs.ContainsKey(ChampsUtilsTicket.RetardMotifLib) AndAlso _
               champs.Item(ChampsUtilsTicket.RetardMotifLib).ToString.Length > 0 Then
                str = "Motif : " & champs.Item(ChampsUtilsTicket.RetardMotifLib)
                res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            End If
            'Ligne 1
            str = ""
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Nom Prenom
            str = champs.Item(ChampsUtilsTicket.Nom) & " " & champs.Item(ChampsUtilsTicket.Prenom)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge))
            'Classe
            str = champs.Item(ChampsUtilsTicket.Division)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            'Carte 1 Carte 2
            str = "Carte " & champs.Item(ChampsUtilsTicket.Carte1) & "    " & champs.Item(ChampsUtilsTicket.Carte2)
            res.Append(Printers([Global].Appli.Retard).PreparerLigne(str, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))

            'Coupure
            res.Append(Printers([Global].Appli.Retard).PreparerCoupure(Printer.CoupurePapier.Total))
        End If

            ' The serial-port path is taken only when the container is the Kiosk and
            ' iKSKImpPortCom is greater than 0. With the default of 0, the addressed printer path
            ' is used.
            If _AppliConteneur = [Global].Appli.Kiosk AndAlso [Global].Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
                ' This overload receives only the assembled text, without adr or the printer
                ' object.
                ImprimerTicket(res.ToString)
            Else
                ' The entry from Printers is cast to Printer so that the addressed overload can
                ' send the text to that printer at adr.
                ImprimerTicket(adr, CType(Printers([Global].Appli.Retard), Printer), _
                            res.ToString)
            End If

    End Sub

#End Region

#End Region

End Class
