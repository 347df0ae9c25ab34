' Builds and sends three kinds of printer tickets: a single reservation voucher, a recap of
' reserved meals read from a DataTable, and cafeteria tickets whose text comes from type-specific
' builders. Each method first checks that a printer is registered for its application. It then
' assembles one string: the printer's Init sequence, lines formatted by that printer's
' PreparerLigne, and a full paper cut from PreparerCoupure. A configuration value decides which
' ImprimerTicket overload sends the text: the one that takes only the text, or the one that also
' takes the port address and the Printer object.
#Region "Imports"

Imports System.Text
Imports VELRELIA.Global

#End Region

Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

    '''Imprime le ticket
    '''IdPoste
    '''Champs dans l'ordre
    '''ChampcUtilsTicket
    Public Sub ImprimerTicketReserv(ByVal adr As Integer, ByVal champs As Hashtable)

		' With no printers, or none registered under Appli.Reservation, the method returns
		' silently and prints nothing.
		If Printers.Count = 0 Then Exit Sub
		If Printers.Item(Appli.Reservation) Is Nothing Then Exit Sub

		Dim i As Integer
		' There are 21 fixed slots, but only slots 0 to 12 are ever filled. Slot 11 stays Nothing
		' unless a quantity is printed, and the concatenation loop treats Nothing as an empty
		' string.
		Dim Ligne(20) As String
		Dim [lib] As String = ""
        ' Slot 0 holds the printer initialisation sequence followed by one blank line.
        Ligne(0) = CType(Printers.Item(Appli.Reservation), Printer).Init + CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib])

        [lib] = System.DateTime.Now.ToShortDateString & " " & System.DateTime.Now.ToShortTimeString & "  " & champs(ChampsUtilsTicket.NumeroSerie) & "  Borne réserv : " & champs(ChampsUtilsTicket.BornePassage)
        Ligne(1) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib])

		[lib] = CType(champs(ChampsUtilsTicket.Etablissement), String)
        Ligne(2) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib])
		[lib] = ""
        Ligne(3) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib])
        [lib] = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)
        Ligne(4) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib], , , Printer.FontCouleur.Rouge)
		[lib] = "Carte N° : " & champs(ChampsUtilsTicket.Carte1) & "      " & champs(ChampsUtilsTicket.Carte2)
		Ligne(5) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib], Printer.FontStyle.Gras)
		[lib] = champs(ChampsUtilsTicket.Regime) & " " & champs(ChampsUtilsTicket.Division)
		Ligne(6) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib])
		[lib] = "Solde : " & champs(ChampsUtilsTicket.SoldeArgent) & "   soit " & champs(ChampsUtilsTicket.SoldeRepas) & " " & champs(ChampsUtilsTicket.UsageAbrev)
		Ligne(7) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib])
        [lib] = "BON POUR LE " & champs(ChampsUtilsTicket.Usage).ToString.ToUpper
        Ligne(8) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib], , Printer.FontTaille.Double, Printer.FontCouleur.Rouge)
        [lib] = "du " & champs(ChampsUtilsTicket.DateRepasReserve)
        Ligne(9) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib], , Printer.FontTaille.Double, Printer.FontCouleur.Rouge)
        [lib] = "Borne Self : " & champs(ChampsUtilsTicket.BorneAutoriseSelf)
        Ligne(10) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib], Printer.FontStyle.Gras, , Printer.FontCouleur.Rouge)
        ' IsNumeric guards the late-bound comparison on the Hashtable value. A count of 3 prints
        ' "*** Quantité : 3 ***", while 1, a blank value or a non-numeric value omits the line.
        If IsNumeric(champs(ChampsUtilsTicket.NbReservationsSelf)) AndAlso champs(ChampsUtilsTicket.NbReservationsSelf) > 1 Then
            [lib] = " *** Quantité : " & champs(ChampsUtilsTicket.NbReservationsSelf) & " ***"
            Ligne(11) = CType(Printers.Item(Appli.Reservation), Printer).PreparerLigne([lib], Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Rouge)
        End If
        ' The cut sits in slot 12 and every later slot is empty, so it is the last thing sent.
        Ligne(12) = CType(Printers.Item(Appli.Reservation), Printer).PreparerCoupure(Printer.CoupurePapier.Total)
        [lib] = Nothing
        ' Joins the slots in index order, so the line order on paper follows the array indices.
        For i = 0 To 20
            [lib] = ([lib] + Ligne(i))
        Next
        ' For the kiosk, a positive iKSKImpPortCom sends the ticket through the overload that
        ' takes no printer. Otherwise it goes to the printer registered for Appli.Reservation at
        ' adr.
        If _AppliConteneur = Appli.Kiosk AndAlso Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
            ImprimerTicket([lib])
        Else
            ImprimerTicket(adr, CType(Printers.Item(Appli.Reservation), Printer), [lib])
        End If

    End Sub

	''' <summary>
    ''' Impression du ticket de récapitulatif de réservation
	''' </summary>
	''' <param name="adr">Port com</param>
	''' <param name="champs">Données à imprimer</param>
	''' <remarks></remarks>
    Public Sub ImprimerTicketReservRecap(ByVal adr As Integer, ByVal champs As Hashtable)

		If Printers.Count = 0 Then Exit Sub
		If Printers.Item(Appli.Reservation) Is Nothing Then Exit Sub

		Dim sb As New StringBuilder
		Dim imprimante As Printer = CType(Printers.Item(Appli.Reservation), Printer)
        Dim dt As DataTable
        Dim defaillance As String
        Dim [lib], borne As String
        Dim enr As DataRow
        Dim tb As String()

        ' Same header as the single voucher, but the lines are appended straight into a
        ' StringBuilder instead of an array.
        sb.Append(imprimante.Init)
        [lib] = ""
        sb.Append(imprimante.PreparerLigne([lib]))
        [lib] = System.DateTime.Now.ToShortDateString & " " & System.DateTime.Now.ToShortTimeString & "  " & _
          champs(ChampsUtilsTicket.NumeroSerie) & "  Borne réserv : " & champs(ChampsUtilsTicket.BornePassage)
        sb.Append(imprimante.PreparerLigne([lib]))
        [lib] = CType(champs(ChampsUtilsTicket.Etablissement), String)
        sb.Append(imprimante.PreparerLigne([lib]))
        [lib] = ""
        sb.Append(imprimante.PreparerLigne([lib]))
        [lib] = champs(ChampsUtilsTicket.Nom) & " " & champs(ChampsUtilsTicket.Prenom)
        sb.Append(imprimante.PreparerLigne([lib], , , Printer.FontCouleur.Rouge))
        [lib] = champs(ChampsUtilsTicket.Regime) & " " & champs(ChampsUtilsTicket.Division)
        sb.Append(imprimante.PreparerLigne([lib]))
        ' When Mode is 1 the balance line is left out; any other value prints it.
        If CType(champs(ChampsUtilsTicket.Mode), Integer) <> 1 Then
            [lib] = "Solde : " & champs(ChampsUtilsTicket.SoldeArgent) & "   soit " & champs(ChampsUtilsTicket.SoldeRepas) & " " & champs(ChampsUtilsTicket.UsageAbrev)
            sb.Append(imprimante.PreparerLigne([lib]))
        End If

        ' The usage is upper-cased and pluralised: "Déjeuner" becomes "DÉJEUNERS RÉSERVÉS".
        [lib] = champs(ChampsUtilsTicket.Usage).ToString.ToUpper & "S RÉSERVÉS"
        sb.Append(imprimante.PreparerLigne([lib], , Printer.FontTaille.Double, Printer.FontCouleur.Rouge))

        [lib] = CType(champs(ChampsUtilsTicket.DateRepasReserve), String)
        sb.Append(imprimante.PreparerLigne([lib], , , Printer.FontCouleur.Rouge))

        [lib] = ""
        sb.Append(imprimante.PreparerLigne([lib]))

        ' The Date field must hold a DataTable with the columns Passage_Borne_Self,
        ' Passage_Reserv_Pour and NombreParJour, one row per reserved day.
        dt = CType(champs(ChampsUtilsTicket.Date), DataTable)

        If dt.Rows.Count = 0 Then
            [lib] = "Aucune réservation pour ces dates"
            sb.Append(imprimante.PreparerLigne([lib]))

        Else

            ' The header widths set the columns: "Date" plus 11 spaces is 15 characters, and
            ' "Borne Self" plus 4 spaces is 14. The row lines below pad to roughly these
            ' positions.
            tb = New String() {"Date", Space(11), "Borne Self", Space(4), "Repas Réservé"}
            [lib] = String.Concat(tb)
            sb.Append(imprimante.PreparerLigne([lib]))

            For Each enr In dt.Rows

                borne = Data.GetBorneSelf(enr.Item("Passage_Borne_Self"), "")

                ' A numeric terminal gets its Self label looked up, while a non-numeric value is
                ' centred as text in the else branch.
                If IsNumeric(borne) Then
                    defaillance = Variables.ListLibBorne.GetLibBorne(Appli.Self, borne, LibBorne.TypeAffichage.LibSeul)
                    If defaillance.Trim.Length > 0 Then
                        ' A label starting with "Borne" adds nothing, so only the number is
                        ' printed; any other label is shown as "number-label".
                        If defaillance.StartsWith("Borne") Then
                            defaillance = borne
                        Else
                            defaillance = borne + "-" + defaillance
                        End If
                        ' Text longer than 14 characters is cut to its first 13. This keeps
                        ' Space(19 - length) at 5 or more. For example, "3-Entrée Nord" (13
                        ' characters) is followed by 6 spaces and then the count.
                        If defaillance.Length > 14 Then defaillance = defaillance.Substring(0, 13)
                        [lib] = CDate(enr.Item("Passage_Reserv_Pour")).ToString("ddd dd/MM/yy") & Space(3) & defaillance & Space(19 - defaillance.Length) & enr.Item("NombreParJour")
                    Else
                        ' With an empty label, the number is placed at a fixed offset of 6 spaces
                        ' and followed by 15 spaces.
                        [lib] = CDate(enr.Item("Passage_Reserv_Pour")).ToString("ddd dd/MM/yy") & Space(6) & borne & Space(15) & enr.Item("NombreParJour")
                    End If
                Else
                    ' Centres the text around fixed offsets. For "Toutes" (6 characters) this
                    ' gives 3 spaces before and 13 after. For a 5-character value, CInt rounds 3.5
                    ' to 4 and 13.5 to 14.
                    [lib] = CDate(enr.Item("Passage_Reserv_Pour")).ToString("ddd dd/MM/yy") & Space(CInt(6 - borne.Length / 2)) & borne & Space(CInt(16 - borne.Length / 2)) & enr.Item("NombreParJour")
                End If

                sb.Append(imprimante.PreparerLigne([lib]))

            Next

        End If

        ' The cut is appended after every row or after the "no reservation" line, so it always
        ' ends the ticket.
        sb.Append(imprimante.PreparerCoupure(Printer.CoupurePapier.Total))

        If _AppliConteneur = Appli.Kiosk AndAlso Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0) > 0 Then
            ImprimerTicket(sb.ToString)
        Else
            ImprimerTicket(adr, imprimante, sb.ToString)
        End If

    End Sub


    ''' <summary>
    ''' Impression du ticket
    ''' </summary>
    ''' <param name="adr"></param>
    ''' <param name="Champs"></param>
    ''' <param name="Type"></param>
    ''' <remarks></remarks>
    Public Sub ImprimerTicketCafet(ByVal adr As Integer, ByVal Champs As Hashtable, ByVal Type As TypeTicketCafet)

        ' Returns without printing when there are no printers or no cafeteria printer.
        If Printers.Count = 0 Then Exit Sub
        ' Cafeteria tickets always look up the Poscaf printer, whatever Appli.Reservation is.
        If Printers.Item(Appli.Cafeteria) Is Nothing Then Exit Sub

        Dim s As String = ""

        ' Each ticket type delegates text building to its own method. A Type not listed here
        ' leaves s empty, and that empty string is still sent below.
        Select Case Type
            Case TypeTicketCafet.TicketRepas
                s = ImprimeTicketRepasCafet(Champs)
            Case TypeTicketCafet.ListArticle
                s = ImprimerListArticleCafet(Champs)
            Case TypeTicketCafet.Passage
                s = ImprimerPassagesCafet(Champs)
            Case TypeTicketCafet.Synthese
                s = ImprimerSyntheseCafet(Champs)
            Case TypeTicketCafet.CoutRevient
                s = ImprimerCoutDeRevientCafet(Champs)
            Case TypeTicketCafet.SyntheseEncaiss
                s = ImprimerSyntheseEncaissCafet(Champs)
        End Select

        ' A missing iCFTImpPortCom key counts as 0, which sends through the port address with the
        ' cafeteria Printer. A value of -1, or any other non-zero value, uses the overload that
        ' takes only the text.
        Select Case Variables.ConfigEVROTEC.Value("iCFTImpPortCom", 0)
            Case -1
                ImprimerTicket(s)
            Case 0
                ImprimerTicket(adr, CType(Printers.Item(Appli.Cafeteria), Printer), s)
            Case Else
                ImprimerTicket(s)
        End Select

    End Sub

End Class
