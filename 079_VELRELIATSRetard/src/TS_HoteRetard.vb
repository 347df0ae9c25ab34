' Shows and edits the RTD_Retard records of one host (Hote_Id) inside a two-tab control, and lets
' the user choose that host's RTD_Config entry in TSF_HoteProfil with a drawn preview of the
' ticket. The Historique tab fills grdRetard from the database for the period in dtRetardHisto,
' and BoutonsRetard drives insert, modify, delete and validate, each save ending in a reload
' through SelectListeRetard. The Configuration tab fills cboConfig, reads the host's profile and
' info, and repaints pctApercuTicket whenever the chosen row changes. Tabs load lazily:
' ChargeRetard sets the selected tab's Tag to True and loads it, SelectedTabChanged loads only
' tabs whose Tag is not True, and ResetTab clears every Tag. The container must set Etab_Id and
' Hote_Id before loading, and listens to ModeSaisieChanged to learn when editing starts (True) or
' ends (False).
Imports VELRELIA.Global

Partial Public Class TS_HoteRetard

	Private _Etab_Id As Integer
	''' <summary>
	''' Host whose records and profile are loaded; dtRetardHisto_ValueChanged treats -1 as "no host"
	''' and skips the query.
	''' </summary>
	Private _Hote_Id As Integer
	Private _DateDebutAnneeSco As Date
	Private _Hote_Fiche_Bloque As Boolean
	''' <summary>
	''' Message box texts; several keys carry placeholders such as [NBRETARD] or [NBHOTES] that are
	''' replaced before display.
	''' </summary>
	Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSRetard", GetType(Ressources.Ressources).Assembly)
	''' <summary>
	''' Column captions, looked up as "TS_HoteRetard." plus the column key for both the grid and the
	''' combo.
	''' </summary>
	Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSRetard", GetType(Ressources.Ressources).Assembly)
	Private rmGeneral As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TS", GetType(Ressources.Ressources).Assembly)
	''' <summary>
	''' Primary key of the host's TSF_HoteProfil row, set by SelectProfil and used in UpdateConfig's
	''' WHERE; it keeps its previous value (0 at first) when the host has no profile row.
	''' </summary>
	Private HoteProfil_Id As Integer
	''' <summary>
	''' Single host row with name, card, division, regime and establishment, filled by InitHoteInfo;
	''' while it is Nothing or empty, ApercuTicket hides the preview.
	''' </summary>
	Private dtHote As DataTable
	''' <summary>
	''' Replaced in ChargeTabPageHistorique by the shared lists from Liste, then bound to the motif
	''' columns in ModifGridRetard.
	''' </summary>
	Private ListRetardMotif_Code As New Infragistics.Win.ValueList
	Private ListRetardMotif_Lib As New Infragistics.Win.ValueList
	''' <summary>
	''' Raised with True when an insert or modify starts on either tab, and with False after
	''' validate or cancel.
	''' </summary>
	Public Event ModeSaisieChanged(ByVal Saisie As Boolean)

#Region " Propriétés "

	Public Property Etab_Id() As Integer
		Get
			Return Me._Etab_Id
		End Get
		Set(ByVal Value As Integer)
			Me._Etab_Id = Value
		End Set
	End Property

	Public Property Hote_Id() As Integer
		Get
			Return Me._Hote_Id
		End Get
		Set(ByVal Value As Integer)
			Me._Hote_Id = Value
		End Set
	End Property

	Public Property DateDebutAnneeSco() As Date
		Get
			Return Me._DateDebutAnneeSco
		End Get
		Set(ByVal Value As Date)
			Me._DateDebutAnneeSco = Value
		End Set
	End Property

	Public Property Hote_Fiche_Bloque() As Boolean
		Get
			Return Me._Hote_Fiche_Bloque
		End Get
		Set(ByVal Value As Boolean)
			Me._Hote_Fiche_Bloque = Value
		End Set
	End Property

#End Region

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Private Sub TS_HoteRetard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Runs only at run time; the tab handler is attached here rather than with Handles, so tab
		' selections made before Load do not trigger a load.
		If Not Me.DesignMode Then
			Me.dtRetardHisto.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Defaut)
			AddHandler tabRetard.SelectedTabChanged, AddressOf tabRetard_SelectedTabChanged
		End If
	End Sub

	Private Sub tabRetard_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabRetard.PerformingAction
		' Cancels the keyboard actions that reorder tabs, so the tab order set in the designer
		' stays fixed.
		If e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.Move_Tab_Left Or _
					e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.Move_Tab_Right Or _
					e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.Move_Tab_First Or _
					e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.Move_Tab_Last Then
			e.Cancel = True
		End If
	End Sub

	Private Sub tabRetard_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
		' Tag serves as a "loaded" flag: Nothing (never loaded) or False (cleared by ResetTab)
		' means load now, and True keeps the current content untouched.
		If tabRetard.SelectedTab.Tag Is Nothing OrElse Not tabRetard.SelectedTab.Tag Then
			ChargeRetard()
		End If
	End Sub

#Region " Onglet Historique Retard "

	Private Sub optRetardAcquitte_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		' Attached only by ChargeTabPageHistorique after its first query; rerunning the query
		' applies or removes the "not acquitted" filter.
		SelectListeRetard()
	End Sub

	Private Sub grdRetard_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRetard.CellChange
		'Gestion des valeurs de la liste
		If e.Cell.Column.Key.ToUpper = "RetardMotif_Code".ToUpper Then
			grdRetard.UpdateData()
			If Not e.Cell.Value Is Nothing Then
				e.Cell.Row.Cells("RetardMotif_Lib").Value = e.Cell.Value
			End If
		End If
		If e.Cell.Column.Key.ToUpper = "RetardMotif_Lib".ToUpper Then
			grdRetard.UpdateData()
			If Not e.Cell.Value Is Nothing Then
				e.Cell.Row.Cells("RetardMotif_Code").Value = e.Cell.Value
			End If
		End If
	End Sub

#Region " Boutons Autonomes Retard "

	Private Sub BoutonsRetard_AjouterClick() Handles BoutonsRetard.AjouterClick
		' Starts an insertion by appending one row with default values; InsertRetard later reads
		' the last grid row, so this new row must stay at the end until it is saved.
		grdRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Insertion

		RaiseEvent ModeSaisieChanged(True)

		Dim OneRow As Infragistics.Win.UltraWinGrid.UltraGridRow = grdRetard.Bands(0).AddNew
		' Stored as text in the format dd/MM/yy HH:mm, which matches the input mask set on this
		' column in ModifGridRetard.
		OneRow.Cells("Retard_Date_Heure").Value = Date.Now.ToString("dd/MM/yy HH:mm")
		OneRow.Cells("Retard_Manuel").Value = True
		' New rows are always manual, so the check image is shown at once instead of waiting for
		' ModifGridRetard on the next reload.
		grdRetard.InsertCellImage(OneRow.Cells("Chk_Retard_Manuel"), VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
		grdRetard.Rows(grdRetard.Rows.Count - 1).Cells("Retard_Sms").Value = False

		'Position du focus sur le champ Retard_Date_Heure
		grdRetard.CellFocus(grdRetard.Rows.Count - 1, "Retard_Date_Heure")

	End Sub

	Private Sub BoutonsRetard_ModifierClick() Handles BoutonsRetard.ModifierClick
		' Only switches mode; UpdateRetard later saves every row whose DataChanged flag is set.
		grdRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification

		RaiseEvent ModeSaisieChanged(True)

	End Sub

	Private Sub BoutonsRetard_SupprimerClick() Handles BoutonsRetard.SupprimerClick
		Dim msg As String

		' With one row selected the prompt ends with that row's date and time; with several,
		' [NBRETARD] is replaced by the count, e.g. 3 rows give "3".
		If grdRetard.Selected.Rows.Count > 0 Then
			If grdRetard.Selected.Rows.Count = 1 Then
				msg = rmMessage.GetString("TS_HoteRetard.MsgBoxSuppr1Retard")
				msg &= grdRetard.Selected.Rows(0).Cells("Retard_Date_Heure").Text & " ?"
			Else
				msg = rmMessage.GetString("TS_HoteRetard.MsgBoxSupprNRetard").Replace("[NBRETARD]", grdRetard.Selected.Rows.Count.ToString)
			End If
			If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
				DeleteRetard()
			End If
		Else
			MessageBox.Show(rmMessage.GetString("TS_HoteRetard.MsgBoxSelectRetard"), Application.ProductName, MessageBoxButtons.OK)
		End If
	End Sub

	Private Sub BoutonsRetard_ValiderClick() Handles BoutonsRetard.ValiderClick
		' Dispatches on the button bar's ModeEdit, which must match the action started by Ajouter
		' or Modifier.
		If IsSaisieValideRetard() Then
			If Me.BoutonsRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Insertion Then
				InsertRetard()
			ElseIf Me.BoutonsRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modification Then
				UpdateRetard()
			End If
			grdRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation

			RaiseEvent ModeSaisieChanged(False)

		Else
			' Reports the validation failure to the button bar by setting its Cancel flag.
			Me.BoutonsRetard.Cancel = True
		End If
	End Sub

	Private Sub BoutonsRetard_AnnulerClick() Handles BoutonsRetard.AnnulerClick
		grdRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation

		RaiseEvent ModeSaisieChanged(False)

		' Refilling the grid from the database drops the unsaved new row or any unsaved edits.
		SelectListeRetard()
	End Sub

#End Region

	Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
		' frmImpression returns the user's choice: Centrale sends the ticket to the central PC,
		' Immediate prints the report locally, and any other value does nothing. Both editions
		' print the grid's active row.
		If Me.grdRetard.Selected.Rows.Count > 0 Then
			Dim FrmImpression As New Forms.frmImpression
			FrmImpression.ShowDialog()
			Select Case FrmImpression.TypeEdition
				Case Forms.frmImpression.Edition.Centrale : EditionRetardCentrale()
				Case Forms.frmImpression.Edition.Immediate : EditionRetardImprimante()
			End Select
		Else
			MessageBox.Show(rmMessage.GetString("TS_HoteRetard.MsgBoxSelectRetard"), Application.ProductName, MessageBoxButtons.OK)
		End If
	End Sub

	Private Sub cmdAvisRetard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAvisRetard.Click
		' Opens the notice form modally for the current host and establishment.
		Dim frmRetardAvis As New frmAvisRetard
		frmRetardAvis.Hote_Id = Me._Hote_Id
		frmRetardAvis.Etab_Id = Me._Etab_Id
		frmRetardAvis.ShowDialog()
	End Sub

	Private Sub dtRetardHisto_ValueChanged() Handles dtRetardHisto.ValueChanged
		' A period change reloads the list unless no host has been set (-1).
		If Me._Hote_Id <> -1 Then SelectListeRetard()
	End Sub

#End Region

#Region " Onglet Configuration Retard "

	''' <summary>
	''' Copies the chosen configuration to other hosts: a screenshot of the combo and its title goes
	''' into the confirmation form, and the host selector returns the chosen ids as a
	''' comma-separated string in Valeur. All profiles are updated in one statement inside a
	''' transaction, and the connection is closed only after a successful commit.
	''' </summary>
	Private Sub lnkPropagerProfil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPropagerProfil.Click
		Dim frmHoteSel As Forms.frmHoteSelect
		Dim frmProp As Forms.frmPropager
		Dim RectCalque As Rectangle

		frmHoteSel = New Forms.frmHoteSelect
		frmProp = New Forms.frmPropager

		RectCalque = cboConfig.RectangleToScreen(cboConfig.ClientRectangle)
		' Rectangle.Union gives the smallest screen rectangle that holds both the combo and the
		' title label.
		RectCalque = Rectangle.Union(RectCalque, lblTitreConfig.RectangleToScreen(lblTitreConfig.ClientRectangle))

		frmProp.CaptureScreen(RectCalque)

		frmHoteSel.FiltreFicheBloque = False
		frmHoteSel.FiltreFicheCache = False
		frmHoteSel.FiltreFicheSupprime = False
		frmHoteSel.Etab_Id = Me._Etab_Id
		If frmHoteSel.ShowDialog() = DialogResult.OK Then
			If frmHoteSel.Valeur.Trim <> "" Then
				' The host count is the number of comma-separated items, e.g. Valeur "12,15,20"
				' gives 3.
				frmProp.Message = rmMessage.GetString("TS_HoteRetard.MsgBoxPropagerProfil").Replace("[NBHOTES]", frmHoteSel.Valeur.Split(",").Length.ToString)
				If frmProp.ShowDialog = DialogResult.Yes Then
					Dim sSQL As String
					Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
					If Not BDD.Open Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
					If Not BDD.BeginTransaction(False) Then
						MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Else
						sSQL = "UPDATE TSF_HoteProfil "
						sSQL &= "SET "
						sSQL &= "Config_Id = " & cboConfig.Value & " "
						' Valeur is inserted as a literal id list into the IN clause.
						sSQL &= "WHERE Hote_Id IN (" & frmHoteSel.Valeur & ") "
						If Not BDD.ExecuteUpdate(sSQL, False) Then
							MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
						ElseIf Not BDD.CommitTransaction(False) Then
							MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
						Else
							MessageBox.Show(rmGeneral.GetString("MsgBoxOperationTermine"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

							If Not BDD.Close() Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
						End If
					End If
					Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
				End If
			End If
		End If
		frmHoteSel.Dispose()
		frmHoteSel = Nothing
	End Sub

#Region " Boutons Autonomes Configuration "

	Private Sub BoutonsRetardConfiguration_ModifierClick() Handles BoutonsRetardConfiguration.ModifierClick
		' Only signals the container; the chosen Config_Id is written on Valider.
		RaiseEvent ModeSaisieChanged(True)
	End Sub

	Private Sub BoutonsRetardConfiguration_ValiderClick() Handles BoutonsRetardConfiguration.ValiderClick
		UpdateConfig()
		RaiseEvent ModeSaisieChanged(False)
	End Sub

	Private Sub BoutonsRetardConfiguration_AnnulerClick() Handles BoutonsRetardConfiguration.AnnulerClick
		RaiseEvent ModeSaisieChanged(False)
		' Cancel reloads the selected tab, which puts the stored Config_Id back into the combo.
		ChargeRetard()
	End Sub

#End Region

	Private Sub tabProfilRetard_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabPageProfilRetard.MouseDown
		' A mouse-down on the page inside the combo's bounds flashes the configuration buttons.
		If cboConfig.Bounds.Contains(e.Location) Then
			BoutonsRetardConfiguration.Flash()
		End If
	End Sub

	Private Sub pctApercuTicket_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pctApercuTicket.Paint
		ApercuTicket(e.Graphics)
	End Sub

	Private Sub cboConfig_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConfig.AfterCloseUp
		' The active combo row has just changed, so the preview is redrawn at once on a new
		' Graphics object instead of waiting for a Paint.
		ApercuTicket(Me.pctApercuTicket.CreateGraphics)
	End Sub

#End Region

	Private Sub ChargeTabPageHistorique()
		' Sets rights, resets modes and fetches the motif lists before the query, because
		' ModifGridRetard binds those lists. The acquitted option handler is detached during the
		' load so that setting up does not run a second query.
		Autorisation.AccesTab(Droit.RetardHisto, Me.tabRetard.Tabs("Historique"))

		BoutonsRetard.AccesBoutons(Droit.RetardHisto)

		RemoveHandler optRetardAcquitte.ValueChanged, AddressOf optRetardAcquitte_ValueChanged

		Me.BoutonsRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
		Me.grdRetard.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation

		ListRetardMotif_Code = Liste.ListeRetardMotif_Code
		ListRetardMotif_Lib = Liste.ListeRetardMotif_Lib

		SelectListeRetard()

		AddHandler optRetardAcquitte.ValueChanged, AddressOf optRetardAcquitte_ValueChanged
	End Sub

	''' <summary>
	''' Deletes the RTD_Retard record whose id is in the first selected grid row, as a single
	''' statement with no explicit transaction, then reloads the list on success.
	''' </summary>
	Private Sub DeleteRetard()
		Dim sSQL As String

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		sSQL = "DELETE "
		sSQL &= "FROM RTD_Retard "
		sSQL &= "WHERE Retard_Id = " & Me.grdRetard.Selected.Rows(0).Cells("Retard_Id").Text & " "
		If Not BDD.ExecuteDelete(sSQL) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			SelectListeRetard()
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Sends the active row's ticket to the central PC. Both sRetardPcCentral (non-blank) and
	''' iRetardPic (not -1) must be configured, and the defaults make a missing key fail this check.
	''' An InfosRetard with an empty Error_Message means the record loaded.
	''' </summary>
	Private Sub EditionRetardCentrale()
		Dim strPcCentral As String
		Dim strPicLettreMail As Integer

		strPcCentral = ConfigTS.Value("sRetardPcCentral", "")
		strPicLettreMail = ConfigTS.Value("iRetardPic", -1)
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
		If strPcCentral.Trim.Equals(String.Empty) Or strPicLettreMail = -1 Then
			' Resource keys are built from the control's Name, so they depend on the name the
			' control is given at run time.
			MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxConfigKo"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			Dim Pc As New Centrale(strPcCentral)
			Dim LettreMail As New Retard.InfosRetard(Me.grdRetard.ActiveRow.Cells("Retard_Id").Value)
			If LettreMail.Error_Message = "" Then
				If Not Pc.RetardImprimerTicket(strPicLettreMail, LettreMail) Then
					MessageBox.Show((Pc.ErrorMessage), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Else
					MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxImpressionTicketOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			Else
				MessageBox.Show(LettreMail.Error_Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Prints the active record locally: it queries the record with its host and profile
	''' configuration, writes the result with its schema to an XML file named after iEdition in
	''' EditionDir, and opens the report form for that edition. Any file left from a previous print
	''' is deleted first.
	''' </summary>
	Private Sub EditionRetardImprimante()
		Dim sSQL As String
		Dim DsDonnees As DataSet = Nothing
		Dim iEdition As Integer
		Dim sNomFichierEdition As String
		Dim f As Crystal.frmCrystal

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		sSQL = "SELECT RTD_Retard.*, TSF_Hote.Etab_Id, Config_Message_Prof, Config_Message_Tut"
		sSQL &= " FROM RTD_Retard "
		sSQL &= "   INNER JOIN	TSF_Hote ON RTD_Retard.Hote_Id = TSF_Hote.Hote_Id "
		' LEFT JOINs keep the record when the host has no profile or configuration, and the config
		' messages are then null.
		sSQL &= "   LEFT JOIN TSF_HoteProfil ON RTD_Retard.Hote_Id = TSF_HoteProfil.Hote_Id "
		sSQL &= "   LEFT JOIN RTD_Config ON TSF_HoteProfil.Config_Id = RTD_Config.Config_Id"
		sSQL &= " WHERE Retard_Id = " & Me.grdRetard.ActiveRow.Cells("Retard_Id").Value
		' Limits the query to authorised establishments, so a record outside them returns no row
		' and leads to the "no data" message.
		sSQL &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
		If Not BDD.ExecuteSelect(sSQL, "Retard", DsDonnees) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			sNomFichierEdition = Variables.EditionDir & "\"
			' The same number names the XML file and selects the report in PrintEtat.
			iEdition = 5411
			sNomFichierEdition &= iEdition.ToString & ".xml"

			If DsDonnees Is Nothing OrElse DsDonnees.Tables(0).Rows.Count = 0 Then
				MessageBox.Show(rmMessage.GetString("frmRetard.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Else
				Try
					If System.IO.File.Exists(sNomFichierEdition) Then System.IO.File.Delete(sNomFichierEdition)
					DsDonnees.WriteXml(sNomFichierEdition, XmlWriteMode.WriteSchema)

					Dim iEtab_Id As Integer
					Dim iHote_Id As Integer

					f = New Crystal.frmCrystal
					iEtab_Id = CInt(DsDonnees.Tables("Retard").Rows(0).Item("Etab_Id"))
					iHote_Id = DsDonnees.Tables("Retard").Rows(0).Item("Hote_Id")
					f.PrintEtat(iEdition, iEtab_Id, "RETARD", VELRELIA.Global.Data.GetHoteInfos(iHote_Id))
					f.ShowDialog()
					f.Dispose()
				Catch ex As Exception
					MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				End Try
			End If
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Saves the last grid row as a new record in one transaction: it opens the connection, begins
	''' the transaction, takes the next id from NextId('RTD_Retard') (first cell of the result),
	''' calls Retard.SavePassage with the row's values and the serial number, then commits and
	''' closes. After that it reloads the list and offers printing.
	''' </summary>
	Private Sub InsertRetard()
		Dim DsDonnees As New DataSet
		Dim iRetard_Id As Integer
		Dim OneRow As Infragistics.Win.UltraWinGrid.UltraGridRow
		Dim FrmImpression As Forms.frmImpression

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		If Not BDD.Open Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		ElseIf Not BDD.BeginTransaction(False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		ElseIf Not BDD.ExecuteStoredProcedure("SELECT NextId('RTD_Retard')", DsDonnees, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			iRetard_Id = DsDonnees.Tables(0).Rows(0).Item(0)

			OneRow = grdRetard.Rows(grdRetard.Rows.Count - 1)
			With OneRow
				' Blank acquitted, letter and motif cells are passed as empty text, while Manuel
				' and Sms go through CBool.
				Retard.SavePassage(iRetard_Id, Me._Hote_Id, .Cells("Retard_Date_Heure").Value, CBool(.Cells("Retard_Manuel").Value), .Cells("Retard_Acquitte").Text, _
							.Cells("Retard_Lettre").Text, CBool(.Cells("Retard_Sms").Value), .Cells("RetardMotif_Code").Text, .Cells("RetardMotif_Lib").Text, False, _
							Utils.GetNumSerie().ToString)
			End With
			If Not BDD.CommitTransaction(False) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			ElseIf Not BDD.Close Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Else
				' Widens the period so the new record shows after the reload; only one bound can
				' move, e.g. a range of 01/09 to 30/09 with a record dated 05/10 sets DateFin to
				' 05/10.
				If CDate(OneRow.Cells("Retard_Date_Heure").Value) < Me.dtRetardHisto.DateDebut Then
					Me.dtRetardHisto.DateDebut = CDate(OneRow.Cells("Retard_Date_Heure").Value)
				ElseIf CDate(OneRow.Cells("Retard_Date_Heure").Value) > Me.dtRetardHisto.DateFin Then
					Me.dtRetardHisto.DateFin = CDate(OneRow.Cells("Retard_Date_Heure").Value)
				End If
				SelectListeRetard()

				FrmImpression = New Forms.frmImpression
				FrmImpression.ShowDialog()
				Select Case FrmImpression.TypeEdition
					Case Forms.frmImpression.Edition.Centrale : EditionRetardCentrale()
					Case Forms.frmImpression.Edition.Immediate : EditionRetardImprimante()
				End Select
			End If
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Returns True for every input, so Valider always goes on to save.
	''' </summary>
	Private Function IsSaisieValideRetard() As Boolean
		IsSaisieValideRetard = True
	End Function

	''' <summary>
	''' Rebuilt after every fill: captions come from resources, technical columns are hidden, and a
	''' manual-flag image column is added. Date columns get masked editors, and the motif columns
	''' are bound to their value lists.
	''' </summary>
	Private Sub ModifGridRetard()
		With grdRetard.Bands(0)
			Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

			'Mise en forme du résultat
			For Each col In .Columns
				col.Header.Caption = rmLibelle.GetString("TS_HoteRetard." & col.Key)
			Next col

			.Columns("Retard_Id").Hidden = True
			.Columns("Retard_Sms").Hidden = True
			.Columns("Retard_Manuel").Hidden = True
			.Columns("RetardMotif_Code").Hidden = True
			' Removes the image column left by the previous fill, so the Add below does not meet a
			' column with the same key.
			.Columns.ClearUnbound()

			'Modifications apportées spécifiquement.
			.Columns.Add("Chk_Retard_Manuel", rmLibelle.GetString("TS_HoteRetard.retard_manuel"))
			.Columns("Chk_Retard_Manuel").DataType = GetType(Byte())
			.Columns("Chk_Retard_Manuel").Width = 50
			.Columns("Chk_Retard_Manuel").Editor = New Infragistics.Win.EmbeddableImageRenderer
			.Columns("Chk_Retard_Manuel").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
			.Columns("Chk_Retard_Manuel").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
			.Columns("Chk_Retard_Manuel").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle

			Dim OneRow As Infragistics.Win.UltraWinGrid.UltraGridRow
			' Manual rows get the check image; other rows get DBNull, so they stay blank.
			For Each OneRow In grdRetard.Rows
				If CBool(OneRow.Cells("Retard_Manuel").Value) Then
					grdRetard.InsertCellImage(OneRow.Cells("Chk_Retard_Manuel"), VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
				Else
					OneRow.Cells("Chk_Retard_Manuel").Value = DBNull.Value
				End If
			Next OneRow

			' One settings object with data type Date and mask dd/mm/yy hh:mm is shared, but each
			' date column gets its own DateTimeEditor built on it.
			Dim Editor As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings = Nothing
			Dim EmbeddedEditor As Infragistics.Win.EmbeddableEditorBase = Nothing
			Editor = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
			Editor.DataType = GetType(Date)
			Editor.MaskInput = "dd/mm/yy hh:mm"

			.Columns("Retard_Date_Heure").Editor = _
								New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(Editor))
			.Columns("Retard_Date_Heure").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
			' IncludeLiterals keeps the slashes, space and colon in both the stored and the
			' displayed value.
			.Columns("Retard_Date_Heure").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
			.Columns("Retard_Date_Heure").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

			.Columns("Retard_Acquitte").Editor = _
								New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(Editor))
			.Columns("Retard_Acquitte").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
			.Columns("Retard_Acquitte").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
			.Columns("Retard_Acquitte").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

			.Columns("Retard_Lettre").Editor = _
								New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(Editor))
			.Columns("Retard_Lettre").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
			.Columns("Retard_Lettre").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
			.Columns("Retard_Lettre").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

			.Columns("RetardMotif_Code").ValueList = ListRetardMotif_Code
			' DropDownValidate limits entries to values in the bound list; the code column stays
			' bound even though it is hidden, so CellChange can fill it.
			.Columns("RetardMotif_Code").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
			.Columns("RetardMotif_Code").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

			.Columns("RetardMotif_Lib").ValueList = ListRetardMotif_Lib
			.Columns("RetardMotif_Lib").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
			.Columns("RetardMotif_Lib").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

			.Columns("Retard_Date_Heure").Width = 100
			.Columns("Retard_Acquitte").Width = 100
			.Columns("Retard_Lettre").Width = 100
			.Columns("RetardMotif_Lib").Width = 100

			grdRetard.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
			grdRetard.UpdateData()
		End With
	End Sub

	''' <summary>
	''' Reloads the grid for the current host and period, then enables Modify and Delete only when
	''' there are rows.
	''' </summary>
	Private Sub SelectListeRetard()
		Dim sSQL As String

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		sSQL = "SELECT Retard_Id, Retard_Date_Heure, Retard_Manuel, Retard_Acquitte, Retard_Lettre, Retard_Sms, RetardMotif_Code, RetardMotif_Lib"
		sSQL &= " FROM RTD_Retard"
		sSQL &= " WHERE Hote_Id = " & Me._Hote_Id
		' The bounds are day-based and the end day is inclusive: DateDebut 01/09 and DateFin 30/09
		' give >= 01/09 and < 01/10, so a record at 30/09 17:45 is kept.
		sSQL &= " AND Retard_Date_Heure >= " & Conversion.Convert.ToDateBDD(Me.dtRetardHisto.DateDebut.ToShortDateString)
		sSQL &= " AND Retard_Date_Heure < " & Conversion.Convert.ToDateBDD(Me.dtRetardHisto.DateFin.AddDays(1).ToShortDateString) & " "
		' The option value "1" keeps only records with no acquitted date.
		If Me.optRetardAcquitte.Value = "1" Then sSQL &= " AND Retard_Acquitte IS Null "
		sSQL &= " ORDER BY Retard_Date_Heure "

		' BeginUpdate and EndUpdate stop the grid from repainting while it is refilled and its
		' layout is rebuilt.
		grdRetard.BeginUpdate()
		grdRetard.RempliGrid(sSQL, True, False, False, False)
		ModifGridRetard()
		grdRetard.EndUpdate()

		If grdRetard.Rows.Count = 0 Then
			BoutonsRetard.Modification = False
			BoutonsRetard.Suppression = False
		Else
			BoutonsRetard.Modification = True
			BoutonsRetard.Suppression = True
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Writes one UPDATE per row with DataChanged inside a single transaction, then commits, closes
	''' the connection and reloads. On the first failed UPDATE the loop stops and the commit is
	''' skipped.
	''' </summary>
	Private Sub UpdateRetard()
		Dim sSQL As String
		Dim OneRow As Infragistics.Win.UltraWinGrid.UltraGridRow
		Dim bOk As Boolean = True

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		If Not BDD.Open Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
		If Not BDD.BeginTransaction(False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			For Each OneRow In grdRetard.Rows
				If OneRow.DataChanged Then
					sSQL = "UPDATE RTD_Retard "
					sSQL &= "SET "
					sSQL &= "Retard_Date_Heure = " & Conversion.Convert.ToDateBDD(CStr(OneRow.Cells("Retard_Date_Heure").Value)) & ", "
					sSQL &= "Retard_Manuel = " & OneRow.Cells("Retard_Manuel").Value & ", "
					' A blank cell is written as SQL Null; dates go through ToDateBDD from the
					' cell value's string, and texts go through ToTxtBDD.
					If OneRow.Cells("Retard_Acquitte").Text <> "" Then
						sSQL &= "Retard_Acquitte = " & Conversion.Convert.ToDateBDD(CStr(OneRow.Cells("Retard_Acquitte").Value)) & ", "
					Else
						sSQL &= "Retard_Acquitte = Null, "
					End If
					If OneRow.Cells("Retard_Lettre").Text <> "" Then
						sSQL &= "Retard_Lettre = " & Conversion.Convert.ToDateBDD(CStr(OneRow.Cells("Retard_Lettre").Value)) & ", "
					Else
						sSQL &= "Retard_Lettre = Null, "
					End If
					sSQL &= "Retard_Sms = " & OneRow.Cells("Retard_Sms").Value & ", "
					If OneRow.Cells("RetardMotif_Code").Text <> "" Then
						sSQL &= "RetardMotif_Code = " & Conversion.Convert.ToTxtBDD(OneRow.Cells("RetardMotif_Code").Text) & ", "
					Else
						sSQL &= "RetardMotif_Code = Null, "
					End If
					If OneRow.Cells("RetardMotif_Lib").Text <> "" Then
						sSQL &= "RetardMotif_Lib = " & Conversion.Convert.ToTxtBDD(OneRow.Cells("RetardMotif_Lib").Text) & " "
					Else
						sSQL &= "RetardMotif_Lib = Null "
					End If
					sSQL &= "WHERE Retard_Id = " & OneRow.Cells("Retard_Id").Text & " "
					If Not BDD.ExecuteUpdate(sSQL, False) Then
						MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
						bOk = False
						Exit For
					End If
				End If
			Next OneRow

			If bOk Then
				If Not BDD.CommitTransaction(False) Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Else
					If Not BDD.Close Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub

					SelectListeRetard()
				End If
			End If
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	Private Sub ChargeTabPageConfiguration()
		' The combo is filled before SelectProfil, so setting cboConfig.Value to the stored
		' Config_Id can match a loaded row.
		Autorisation.AccesTab(Droit.RetardConfiguration, Me.tabRetard.Tabs("Configuration"))

		BoutonsRetardConfiguration.AccesBoutons(Droit.RetardConfiguration)
		lnkPropagerProfil.AccesBoutons(Droit.RetardConfiguration)

		SelectComboConfig()
		SelectProfil()
	End Sub

	''' <summary>
	''' Loads the single host row used by the ticket preview; the LEFT JOINs keep the host when its
	''' division, regime or establishment is missing.
	''' </summary>
	Private Sub InitHoteInfo()
		Dim sSQL As String
		Dim DsDonnees As DataSet

		sSQL = "SELECT Hote_Elenom, Hote_Elepre, Hote_Carte, Etab_Nom, Division_Divcod, Regime_Lib "
		sSQL &= " FROM TSF_Hote "
		sSQL &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
		sSQL &= " LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
		sSQL &= " LEFT JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id"
		sSQL &= " WHERE Hote_Id = " & Me._Hote_Id
		DsDonnees = New DataSet
		If Not BDD.ExecuteSelect(sSQL, "Hote", DsDonnees) Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

		dtHote = DsDonnees.Tables(0)
	End Sub

	''' <summary>
	''' Reads the host's profile. When no row exists, HoteProfil_Id and the combo keep their
	''' previous values. InitHoteInfo must run before ApercuTicket, which draws from dtHote.
	''' </summary>
	Private Sub SelectProfil()
		Dim sSQL As String
		Dim DsDonnees As DataSet
		Dim R As DataRow

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		sSQL = "SELECT HoteProfil_Id, Config_Id "
		sSQL &= "FROM TSF_HoteProfil "
		sSQL &= "WHERE Hote_Id = " & Me._Hote_Id & " "

		DsDonnees = New DataSet
		If Not BDD.ExecuteSelect(sSQL, "Liste", DsDonnees) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			If DsDonnees.Tables(0).Rows.Count <> 0 Then
				R = DsDonnees.Tables(0).Rows(0)
				Me.HoteProfil_Id = R("HoteProfil_Id")
				Me.cboConfig.Value = R("Config_Id")
			End If

			InitHoteInfo()
			ApercuTicket(pctApercuTicket.CreateGraphics)
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Writes the combo's Config_Id to the profile row found by SelectProfil, as a single statement
	''' without an explicit transaction.
	''' </summary>
	Public Sub UpdateConfig()
		Dim sSQL As String

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		sSQL = "UPDATE TSF_HoteProfil "
		sSQL &= "SET "
		sSQL &= "Config_Id = " & Me.cboConfig.Value & " "
		sSQL &= "WHERE HoteProfil_Id = " & Me.HoteProfil_Id & " "

		If Not BDD.ExecuteUpdate(sSQL) Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Loads every RTD_Config row into the combo, ordered by id, then formats it.
	''' </summary>
	Public Sub SelectComboConfig()
		Dim sSQL As String
		Dim DsDonnees As New DataSet()

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		sSQL = "SELECT * "
		sSQL &= "FROM RTD_Config "
		sSQL &= "ORDER BY RTD_Config.Config_Id "

		If Not BDD.ExecuteSelect(sSQL, "Config", DsDonnees) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			' Clearing DataSource first drops the previous binding before the new table is
			' attached.
			Me.cboConfig.DataSource = Nothing
			Me.cboConfig.DataSource = DsDonnees.Tables("Config")

			ModifComboConfig()
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Formats the combo: ids and SMS text are hidden, the message columns are as wide as the combo
	''' and multi-line with free row sizing so long texts wrap, the value is Config_Id and the
	''' display text is Config_Message_Prof, and free text is not allowed.
	''' </summary>
	Private Sub ModifComboConfig()
		With cboConfig.DisplayLayout.Bands(0)
			Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

			'Mise en forme du résultat
			For Each col In .Columns
				col.Header.Caption = rmLibelle.GetString("TS_HoteRetard." & col.Key)
			Next col

			.Columns("Config_Id").Hidden = True
			.Columns("Config_Message_Sms").Hidden = True
			.Columns("Config_Message_Tut").Width = Me.cboConfig.Width
			.Columns("Config_Message_Prof").Width = Me.cboConfig.Width
			.Columns("Config_Message_Tut").CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
			.Columns("Config_Message_Prof").CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
			Me.cboConfig.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree

			Me.cboConfig.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
			Me.cboConfig.ValueMember = "Config_Id"
			Me.cboConfig.DisplayMember = "Config_Message_Prof"

		End With
	End Sub

	''' <summary>
	''' Draws the ticket preview line by line at x = 10. hauteur grows by each measured line height,
	''' rounded to whole pixels because it is an Integer, and measuring "nothing" adds a blank line.
	''' A second copy is drawn below a separator only when Config_Message_Tut is not blank. At the
	''' end the picture box height is set to fit.
	''' </summary>
	Private Sub ApercuTicket(ByVal e As Graphics)
		Dim f As Font = New Font("Tahoma", 6.5, FontStyle.Regular)
		Dim fBold As Font = New Font("Tahoma", 6.5, FontStyle.Bold)
		Dim fontLigne As Font = f
		Dim Line As String
		Dim hauteur As Integer = 10

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		' Draws only when the host info is loaded with at least one row and the combo has an
		' active row; otherwise the preview is cleared and hidden.
		If Not dtHote Is Nothing AndAlso Not Me.cboConfig.ActiveRow Is Nothing AndAlso dtHote.Rows.Count > 0 Then

			'Clear and colour pctticket
			e.Clear(Color.White)

			Me.pctApercuTicket.Visible = True

			'Titre Etablissement
			Line = dtHote.Rows(0).Item("Etab_Nom")
			fontLigne = f
			e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
			hauteur += e.MeasureString(Line, fontLigne).Height

			Line = "BILLET DE RETARD"
			fontLigne = fBold
			e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
			hauteur += e.MeasureString(Line, fontLigne).Height

			hauteur += e.MeasureString("nothing", fontLigne).Height

			Line = Me.cboConfig.ActiveRow.Cells("Config_Message_Prof").Text
			fontLigne = f
			' Long messages are cut to 35 characters plus "...etc", e.g. a 50-character message
			' shows as 41 characters.
			If Line.Length > 35 Then Line = Line.Substring(0, 35) & "...etc"
			e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
			hauteur += e.MeasureString(Line, fontLigne).Height

			Line = "Heure d'arrivée : " & Now.ToString("HH:mm dd/MM/yy")
			fontLigne = f
			e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
			hauteur += e.MeasureString(Line, fontLigne).Height

			Line = "Motif : Maladie"
			fontLigne = f
			e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
			hauteur += e.MeasureString(Line, fontLigne).Height

			hauteur += e.MeasureString("nothing", fontLigne).Height

			'Nom/Prénom Date arrivée 1
			Line = dtHote.Rows(0).Item("Hote_Elenom") & " " & dtHote.Rows(0).Item("Hote_Elepre")
			fontLigne = f
			e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
			hauteur += e.MeasureString(Line, fontLigne).Height

			'Régime/Classe_1
			Line = dtHote.Rows(0).Item("Regime_Lib") & New String(" "c, 10) & dtHote.Rows(0).Item("Division_Divcod")
			fontLigne = f
			e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
			hauteur += e.MeasureString(Line, fontLigne).Height

			'Titulaire carte(s)
			Line = "Carte(s) " & dtHote.Rows(0).Item("Hote_Carte")
			fontLigne = f
			e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
			hauteur += e.MeasureString(Line, fontLigne).Height

			If Not Me.cboConfig.ActiveRow.Cells("Config_Message_Tut").Text.Trim.Equals(String.Empty) Then

				'Séparateur
				hauteur += e.MeasureString("nothing", fontLigne).Height
				e.DrawLine(Pens.Black, 10, hauteur, Me.pctApercuTicket.Width - 10, hauteur)

				'Titre Etablissement
				hauteur += e.MeasureString(Line, fontLigne).Height
				Line = dtHote.Rows(0).Item("Etab_Nom")
				fontLigne = f
				e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
				hauteur += e.MeasureString(Line, fontLigne).Height

				Line = "BILLET DE RETARD"
				fontLigne = fBold
				e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
				hauteur += e.MeasureString(Line, fontLigne).Height

				hauteur += e.MeasureString("nothing", fontLigne).Height

				Line = Me.cboConfig.ActiveRow.Cells("Config_Message_Tut").Text
				fontLigne = f
				If Line.Length > 35 Then Line = Line.Substring(0, 35) & "...etc"
				e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
				hauteur += e.MeasureString(Line, fontLigne).Height

				Line = "Heure d'arrivée : " & Now.ToString("HH:mm dd/MM/yy")
				fontLigne = f
				e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
				hauteur += e.MeasureString(Line, fontLigne).Height

				Line = "Motif : Maladie"
				fontLigne = f
				e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
				hauteur += e.MeasureString(Line, fontLigne).Height

				hauteur += e.MeasureString("nothing", fontLigne).Height

				'Nom/Prénom Date arrivée 1
				Line = dtHote.Rows(0).Item("Hote_Elenom") & " " & dtHote.Rows(0).Item("Hote_Elepre")
				fontLigne = f
				e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
				hauteur += e.MeasureString(Line, fontLigne).Height

				'Régime/Classe_1
				Line = dtHote.Rows(0).Item("Regime_Lib") & New String(" "c, 10) & dtHote.Rows(0).Item("Division_Divcod")
				fontLigne = f
				e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
				hauteur += e.MeasureString(Line, fontLigne).Height

				'Titulaire carte(s)
				Line = "Carte(s) " & dtHote.Rows(0).Item("Hote_Carte")
				fontLigne = f
				e.DrawString(Line, fontLigne, Brushes.Black, 10, hauteur)
				hauteur += e.MeasureString(Line, fontLigne).Height

			End If
		Else
			' The Graphics passed in is not used here; a new one clears the box before hiding it.
			Me.pctApercuTicket.CreateGraphics.Clear(Color.White)
			Me.pctApercuTicket.Visible = False
		End If

		' Adds a 10-pixel bottom margin; when nothing was drawn, hauteur is still 10, so the
		' height becomes 20.
		pctApercuTicket.Height = hauteur + 10

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

#Region " Méthodes Globales "

	Public Sub ChargeRetard()
		' The tab is marked as loaded before loading, so a later SelectedTabChanged for the same
		' tab does not load it again.
		Me.tabRetard.SelectedTab.Tag = True
		Select Case Me.tabRetard.SelectedTab.Key
			Case "Historique" : ChargeTabPageHistorique()
			Case "Configuration" : ChargeTabPageConfiguration()
		End Select
		ValideControlRetard(False)
	End Sub

	''' <summary>
	''' Clears the "loaded" flag on every tab, so each one reloads the next time it is selected. The
	''' tab that is already selected does not raise SelectedTabChanged, so the container must call
	''' ChargeRetard for it.
	''' </summary>
	Public Sub ResetTab()
		Dim oneTab As Infragistics.Win.UltraWinTabControl.UltraTab
		For Each oneTab In Me.tabRetard.Tabs
			oneTab.Tag = False
		Next
	End Sub

#End Region

End Class
