' Event handlers for the options pages of the main form: data paths and sync mode, PIC card
' detection, and self-service terminal settings. Detection opens the COM port through a
' DriverPIC.frmTransPIC form stored in fTransPic, reads back the cards it found, and fills
' GridPic. GridPic's buttons then clear it, restore it from ConfigEVROTEC or drop the rows not
' detected. The terminal handlers keep related controls in step, and some handlers set values that
' raise other handlers here. Each grid's Tag records whether it is expanded, and a flag field
' stops the simulation grid handler from running inside itself.
#Region " Imports "

Imports VELRELIA
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.DataClass
Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.Global.Constants
Imports VELRELIA.Global.Variables
Imports VELRELIA.Validation.Validation

#End Region

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

#Region " Evènements form Options (Cheminements) "

	''' <summary>
	''' The dialog starts at the current path; only OK overwrites the text, so Cancel keeps the
	''' previous value.
	''' </summary>
	Private Sub txtGen_CheminReseau_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtGen_CheminReseau.EditorButtonClick
		Dim fSelectPath As New FolderBrowserDialog
		fSelectPath.SelectedPath = txtGen_CheminReseau.Text
		If fSelectPath.ShowDialog = DialogResult.OK Then _
	   txtGen_CheminReseau.Text = fSelectPath.SelectedPath
	End Sub

	''' <summary>
	''' Local mode enables only the local group and shows the server config panel instead of the
	''' warning. It also resets sync mode to its first item, which can raise
	''' optGen_ModeSynchro_ValueChanged.
	''' </summary>
	Private Sub optGen_CheminLocal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGen_CheminLocal.CheckedChanged
		grpCheminLocal.Enabled = optGen_CheminLocal.Checked
		grpCheminReseau.Enabled = Not grpCheminLocal.Enabled
		If optGen_CheminLocal.Checked Then optGen_ModeSynchro.CheckedIndex = 0
        lblKSK_AplonWarningPasServeur.Visible = Not optGen_CheminLocal.Checked
        pnlKSK_AplonConfigServeur.Visible = optGen_CheminLocal.Checked
    End Sub

	''' <summary>
	''' This handler only swaps the two groups; sync mode and the server panel are set only by
	''' optGen_CheminLocal_CheckedChanged.
	''' </summary>
	Private Sub optGen_CheminReseau_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGen_CheminReseau.CheckedChanged
		grpCheminReseau.Enabled = optGen_CheminReseau.Checked
		grpCheminLocal.Enabled = Not grpCheminReseau.Enabled
	End Sub

	''' <summary>
	''' The sync group and refresh period are enabled only while the selected value is the string
	''' "1".
	''' </summary>
	Private Sub optGen_ModeSynchro_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGen_ModeSynchro.ValueChanged
		grpGen_Synchro.Enabled = (optGen_ModeSynchro.Value = "1")
		numGen_PeriodeRefresh.Enabled = (optGen_ModeSynchro.Value = "1")
	End Sub

#End Region

#Region " Evèments Form Options (Driver PIC) "

	''' <summary>
	''' After clearing, restore is enabled so the saved layout can be reloaded from ConfigEVROTEC.
	''' </summary>
	Private Sub cmdPic_SuppGridPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPic_SuppGridPic.Click
		GridPic.ClearAll()
		cmdPic_RestaurConfig.Enabled = True
	End Sub

	''' <summary>
	''' Detection outcomes are checked in order: error "-0", error "-9", an empty card table, then
	''' each card found. Every outcome re-enables the buttons and closes the port.
	''' </summary>
	Private Sub cmdPic_Detecter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPic_Detecter.Click
		' A blank port shows a warning and returns before any control or the config is changed.
		If cboPortComDetect.Text.Trim = "" Then
			MessageBox.Show("Veuillez indiquer un numéro de port pour la détection.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If
		Cursor.Current = Curseur(Curseurs.Attente)
		Dim bErreur As Boolean = False

		' These four buttons stay disabled during detection and are re-enabled afterwards whatever
		' the outcome.
		cmdPic_Detecter.Enabled = False
		cmdPic_SuppGridPic.Enabled = False
		cmdPic_SuppInconnue.Enabled = False
		cmdPic_RestaurConfig.Enabled = False


		'Initialisation avant détection ...
		lblLastDetect.Text = "Initialisation des communications ..."
		pnlDetection.Height = 25
		pnlDetection.Visible = True
		GridPic.Visible = False

		lblLastDetect.Text = "Détection en cours ..."
		' The repaint is forced because the handler holds the UI thread until detection ends, so
		' the label would not update otherwise.
		Refresh()
		' The without-reader choice is saved to the config before the driver form is created; the
		' "-0" branch below reports that mode.
		ConfigEVROTEC.Value("bSelfSansLecteur") = chkSelf_SansLecteur.Checked

		' The port number comes from the combo's Value, not its text.
		fTransPic = New DriverPIC.frmTransPIC(CInt(cboPortComDetect.Value))
		Dim CartePic As DriverPIC.CartePIC
		Dim CartesPic As Hashtable
		Dim TypePic As GridPIC.GridPic.TypePeriph
		CartesPic = fTransPic.CartesPIC
		If fTransPic.LastErrorAutoConf = "-0" Then
			'Mode fonctionnement sans lecteur
			lblLastDetect.Text = "Détection impossible :"
			lblLastDetect.Text &= vbNewLine & "Vous avez choisi de fonctionner sans lecteur."
			lblLastDetect.Text &= vbNewLine & "Pour détecter à nouveau décocher la case "" fonctionnement sans lecteur."""
			bErreur = True
		ElseIf fTransPic.LastErrorAutoConf = "-9" Then
			lblLastDetect.Text = "PORT  COM  NON  VALIDE OU OCCUPÉ (COM " & fTransPic.PortCom & ")"
			lblLastDetect.Text &= vbNewLine & "Causes possibles : "
			lblLastDetect.Text &= vbNewLine & "Le port RS232 est occupé par une autre application."
			lblLastDetect.Text &= vbNewLine & "Le numéro du port RS232 n'est pas correct."
			lblLastDetect.Text &= vbNewLine & "Le port RS232 ne fonctionne pas."
			bErreur = True
		ElseIf CartesPic.Count = 0 Then
			lblLastDetect.Text = "AUCUNE  CARTE  DÉTECTÉE  SUR  COM " & fTransPic.PortCom
			lblLastDetect.Text &= vbNewLine & "Vérifiez si les lecteurs sont allumés."
			lblLastDetect.Text &= vbNewLine & "Vérifiez la connexion au port série du PC."
			lblLastDetect.Text &= vbNewLine & "Essayez sur un autre port COM."
			bErreur = True
		Else
			' The whole Type column is first coloured coral, and each card found is recoloured
			' GreenYellow on its own row, so coral marks rows this pass did not find.
			GridPic.CellBackColor(GridPic.ColKey.Type, Color.Coral)
			GridPic.ClearOnDetect()
			lblLastDetect.Text = ""
			For Each CartePic In CartesPic.Values
				' Each address is appended to the label, with multi-line addresses indented six
				' spaces; addresses 1 and 3 give "1. 3. ".
				lblLastDetect.Text &= Replace(CartePic.Adresse, vbNewLine, vbNewLine & "      ") & ". "
				' Address 79 replaces the label with the CIB message and sets the error flag. The
				' loop continues, so cards 5, 79 and 12 leave the message followed by "12. ".
				If CartePic.Adresse = 79 Then
					lblLastDetect.Text = "Une interface CIB a été détectée sur COM " & fTransPic.PortCom & " mais n'est pas en marche." & vbNewLine & "Veuillez l'allumer."
					GridPic.CellBackColor(GridPic.ColKey.Type, Color.Yellow)
					bErreur = True
				ElseIf CartePic.Adresse >= 70 AndAlso CartePic.Adresse <= 77 Then
					'Debranchage interface CIB, ce n'est pas grave
				Else
					' Addresses 70–77 are listed in the label but never added to the grid. Other
					' cards are typed by letter, and any unknown letter falls back to CBRS232, the
					' same as "R".
					Select Case CartePic.TypeLetter
						Case "B"
							TypePic = GridPic.TypePeriph.BLUETOOTH
						Case "R"
							TypePic = GridPic.TypePeriph.CBRS232
						Case "T"
							TypePic = GridPic.TypePeriph.CBTTL
						Case "A"
							TypePic = GridPic.TypePeriph.CBAFF
						Case "O"
							TypePic = GridPic.TypePeriph.CBTOT
						Case "P"
							TypePic = GridPic.TypePeriph.CBDEPIL
						Case Else
							TypePic = GridPic.TypePeriph.CBRS232
					End Select
					' The card is added to the grid with its program and version, then marked as
					' found.
					GridPic.OnDetect(CartePic.Adresse, TypePic, CartePic.Programme, CartePic.Version)
					GridPic.CellBackColor(CartePic.Adresse, GridPic.ColKey.Type, Color.GreenYellow)
				End If
			Next
		End If

		cmdPic_Detecter.Enabled = True
		cmdPic_SuppGridPic.Enabled = True
		cmdPic_SuppInconnue.Enabled = True
		cmdPic_RestaurConfig.Enabled = True

		'Message de fin de detection ...
		If bErreur Then
			' On error the panel grows to 80 to fit the multi-line message and the grid stays
			' hidden until cmdFermerMessage_Click. On success the panel stays one line high and
			' the grid is shown.
			pnlDetection.Height = 80
			lblLastDetect.ForeColor = Color.Red
			cmdFermerMessage.Visible = True
		Else
			pnlDetection.Height = 25
			cmdFermerMessage.Visible = False
			lblLastDetect.ForeColor = Color.Green
			lblLastDetect.Text = "Dernière détection : " & lblLastDetect.Text
			GridPic.Visible = True
		End If
		pnlDetection.Visible = True

		' The port and driver form are closed in every outcome, including errors.
		fTransPic.FermerPort()
		fTransPic.Close()

		'A la fermeture du form fTransPic, tout est vérifié ....
		Cursor.Current = Curseur(Curseurs.Defaut)
	End Sub

	''' <summary>
	''' Hides the message panel and shows the grid again after a failed detection.
	''' </summary>
	Private Sub cmdFermerMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermerMessage.Click
		pnlDetection.Visible = False
		GridPic.Visible = True
	End Sub

	''' <summary>
	''' Reloads the grid from ConfigEVROTEC and disables removing undetected rows.
	''' </summary>
	Private Sub cmdPic_RestaurConfigPIC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPic_RestaurConfig.Click
		cmdPic_SuppInconnue.Enabled = False
		GridPic.RestaureFromXml(ConfigEVROTEC)
	End Sub

	''' <summary>
	''' Removes the rows this detection did not find; restore is enabled so the saved layout can be
	''' brought back.
	''' </summary>
	Private Sub cmdPic_SuppInconnue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPic_SuppInconnue.Click
		GridPic.ClearRowsNoDetect()
		cmdPic_RestaurConfig.Enabled = True
	End Sub

	''' <summary>
	''' Shows the form held in fTransPic, which detection also assigns.
	''' </summary>
	Private Sub imgPIC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgPIC.Click
		'Accès direct au programmateur de carte PIC
		fTransPic.Show()
	End Sub

#End Region

#Region " Evèments Form Options (Borne Self) "

	''' <summary>
	''' Registers or unregisters Self.exe at Windows startup; this runs on every change of the box,
	''' including changes made by code.
	''' </summary>
	Private Sub chkSelf_AutoStart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelf_AutoStart.CheckedChanged
		If chkSelf_AutoStart.Checked Then
			StartUpAppliWithWindows(AppDir & "\Self.exe", ShortCut.StartUpAll)
		Else
			StartUpAppliWithWindows(AppDir & "\Self.exe", ShortCut.NOT_StartUp)
		End If
	End Sub

	''' <summary>
	''' Tray mode forces the PC sleep value to 0; unchecking the box leaves the value as it is.
	''' </summary>
	Private Sub chkSelf_SysTray_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelf_SysTray.CheckedChanged
		If chkSelf_SysTray.Checked Then
			numSelf_VeillePC.Value = 0
		End If
	End Sub

	Private Sub chkSelf_ModePointage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelf_ModePointage.CheckedChanged
		ModeControl(chkSelf_ModePointage)
	End Sub

	''' <summary>
	''' The terminal number and second COM port are usable only with an RS232 reader;
	''' DisabledGridPIC then refreshes the PIC grid state.
	''' </summary>
	Private Sub chkSelf_LecteurRS232_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelf_LecteurRS232.CheckedChanged
		txtSelf_BorneRS232.Enabled = chkSelf_LecteurRS232.Checked
		cboPortComSelfBis.Enabled = chkSelf_LecteurRS232.Checked
		DisabledGridPIC()
	End Sub

	''' <summary>
	''' The single RS232 terminal number is copied into both B1 and B2, which raises
	''' numSelf_B1_B2_ValueChanged.
	''' </summary>
	Private Sub txtSelf_BorneRS232_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSelf_BorneRS232.ValueChanged
		numSelf_B1.Value = txtSelf_BorneRS232.Value
		numSelf_B2.Value = txtSelf_BorneRS232.Value
	End Sub

	Private Sub impSelf_Model_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles impSelf_Model.ValueChanged
		cboSelf_PortComImprimante.Enabled = (impSelf_Model.ValueImprimante <> 0)
	End Sub

	''' <summary>
	''' Examples: B1=0,B2=0 gives "Pas d'affichage"; B1=0,B2=3 gives "Borne 3"; B1=2 with B2=2 or 0
	''' gives "Borne 2". B1=2,B2=4 gives dashes and shows both terminal labels.
	''' </summary>
	Private Sub numSelf_B1_B2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numSelf_B1.ValueChanged, numSelf_B2.ValueChanged
		lblSelf_B1.Visible = False
		lblSelf_B2.Visible = False

		lblSelf_B1.Text = "Borne " & numSelf_B1.Value
		lblSelf_B2.Text = "Borne " & numSelf_B2.Value

		If numSelf_B2.Value = 0 And numSelf_B1.Value = 0 Then
			lblSelf_B0.Text = "Pas d'affichage"
		ElseIf numSelf_B1.Value = 0 Then
			lblSelf_B0.Text = "Borne " & numSelf_B2.Value
		ElseIf numSelf_B2.Value = numSelf_B1.Value Or numSelf_B2.Value = 0 Then
			lblSelf_B0.Text = "Borne " & numSelf_B1.Value
		Else
			lblSelf_B0.Text = "-------------"
			lblSelf_B1.Visible = True
			lblSelf_B2.Visible = True
		End If

		Dim info As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
		' The forcing terminal is whichever number is non-zero, or the smaller of the two.
		' B1=4,B2=2 gives "2", and the tooltip says the other key serves terminal 4.
		If numSelf_B1.Value = 0 Then
			txtSelf_BorneForcage.Text = numSelf_B2.Value : info.ToolTipText = ""
		ElseIf numSelf_B2.Value = 0 Then
			txtSelf_BorneForcage.Text = numSelf_B1.Value : info.ToolTipText = ""
		Else
			txtSelf_BorneForcage.Text = Math.Min(numSelf_B1.Value, numSelf_B2.Value)
			info.ToolTipText = IIf(numSelf_B1.Value = numSelf_B2.Value, "", "L'autre touche de forçage sera utilisée pour la borne " & Math.Max(numSelf_B1.Value, numSelf_B2.Value))
		End If
		' Both at zero would give "0", so the forcing terminal becomes 1 with no tooltip; both
		' statements after Then are conditional.
		If txtSelf_BorneForcage.Text = "0" Then txtSelf_BorneForcage.Text = "1" : info.ToolTipText = ""
		' The same tooltip is set on the forcing title and the option.
		UltraToolTipManager.SetUltraToolTip(lblTitreSelf_Forcage, info)
		UltraToolTipManager.SetUltraToolTip(optSelf_Forcage, info)
    End Sub

	Private Sub grdSelf_xx_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSelf_FileAttente.AfterCellUpdate
		' Null cells in the queue grid are stored as empty strings.
		If IsDBNull(e.Cell.Value) Then e.Cell.Value = ""
	End Sub

	''' <summary>
	''' Shared by both grids: entering edit selects the whole cell text, using late-bound calls on
	''' sender.
	''' </summary>
	Private Sub grdSelf_xx_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelf_FileAttente.AfterEnterEditMode, grdSelf_InhibePlage.AfterEnterEditMode
		sender.ActiveCell.SelStart = 0
		sender.ActiveCell.SelLength = sender.ActiveCell.Text.Length
	End Sub

	Private Sub grdSelf_InhibePlage_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSelf_InhibePlage.AfterCellUpdate
		' Null cells in the inhibit grid become "00:00".
		If IsDBNull(e.Cell.Value) Then e.Cell.Value = "00:00"
	End Sub

	Private Sub grdSelf_InhibePlage_BeforeCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles grdSelf_InhibePlage.BeforeCellUpdate
		' Any value that is not a date is rejected, except in the num_borne column; And evaluates
		' both sides.
		e.Cancel = (Not IsDate(e.NewValue) And Not e.Cell.Column.Key.ToLower = "num_borne")
	End Sub

	Private Sub grdSelf_InhibePlage_Error(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ErrorEventArgs) Handles grdSelf_InhibePlage.Error
		' Grid errors are cancelled and the text is reselected so the user can type over it.
		e.Cancel = True
		grdSelf_InhibePlage.ActiveCell.SelStart = 0
		grdSelf_InhibePlage.ActiveCell.SelLength = grdSelf_InhibePlage.ActiveCell.Text.Length
	End Sub

	Private Sub cmdSelfFileAttente_AutreRepas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelfFileAttente_AutreRepas.Click
		' Tag holds the toggle state: Nothing means collapsed. Expanding shows the four meal
		' groups at width 630 and sets Tag to "Vu"; collapsing goes back to width 190. Captions
		' come from rmLibelle keyed by the form name.
		With grdSelf_FileAttente.DisplayLayout.Bands(0)
			If grdSelf_FileAttente.Tag = Nothing Then
				.Groups("grpPdj").Hidden = False
				.Groups("grpCol").Hidden = False
				.Groups("grpGout").Hidden = False
				.Groups("grpDin").Hidden = False
				grdSelf_FileAttente.Width = 630
				grdSelf_FileAttente.Tag = "Vu"
				cmdSelfFileAttente_AutreRepas.Text = "<< " & rmLibelle.GetString(Me.Name & ".dej")
			Else
				grdSelf_FileAttente.Width = 190
				grdSelf_FileAttente.Tag = Nothing
				cmdSelfFileAttente_AutreRepas.Text = rmLibelle.GetString(Me.Name & ".autre_repas") & " >>"
				.Groups("grpPdj").Hidden = True
				.Groups("grpCol").Hidden = True
				.Groups("grpGout").Hidden = True
				.Groups("grpDin").Hidden = True
			End If
		End With

    End Sub

    Private Sub cmdSelfInhibePlage_AutreRepas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelfInhibePlage_AutreRepas.Click
		' Same toggle as the queue grid, using columns instead of groups and widths 453 and 133.
		With grdSelf_InhibePlage.DisplayLayout.Bands(0)
			If grdSelf_InhibePlage.Tag = Nothing Then
				.Columns("Pdj").Hidden = False
				.Columns("Col").Hidden = False
				.Columns("Gout").Hidden = False
				.Columns("Din").Hidden = False
				grdSelf_InhibePlage.Width = 453
				grdSelf_InhibePlage.Tag = "Vu"
				cmdSelfInhibePlage_AutreRepas.Text = "<< " & rmLibelle.GetString(Me.Name & ".dej")

			Else
				grdSelf_InhibePlage.Width = 133
				grdSelf_InhibePlage.Tag = Nothing
				cmdSelfInhibePlage_AutreRepas.Text = rmLibelle.GetString(Me.Name & ".autre_repas") & " >>"
				.Columns("Pdj").Hidden = True
				.Columns("Col").Hidden = True
				.Columns("Gout").Hidden = True
				.Columns("Din").Hidden = True
			End If
		End With
    End Sub

    Private Sub chkSelf_SuppPassageBorne_CheckedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelf_SuppPassageBorne.CheckedValueChanged
		' Applies the same ModeControl handling as the clock-in mode box.
		ModeControl(chkSelf_SuppPassageBorne)
	End Sub

	Private Sub grdSelf_SimulationBorne_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSelf_SimulationBorne.CellChange
		' The flag stops re-entry, because writing cells below raises CellChange again. UpdateData
		' commits the pending edit before values are read.
		If bGrdSelf_SimulationBorne_CellChange_EnCours Then Exit Sub
		bGrdSelf_SimulationBorne_CellChange_EnCours = True

		grdSelf_SimulationBorne.UpdateData()
		' BornesSimulees_Num is a bitmask; column i+1 is terminal i's checkbox, set with
		' IsBitTrue(mask, i). Only terminals up to numSelf_NbBornesSimulables are handled. Each
		' header caption is also saved as sLibBorneSimulee_NN.
		If e.Cell.Column.Key = "BornesSimulees_Num" Then
			Dim i As Integer
			For i = 1 To NB_BORNES_MAX
				If i <= numSelf_NbBornesSimulables.Value Then
					SaveValue("sLibBorneSimulee_" & String.Format("{0:00}", i), CType(grdSelf_SimulationBorne.DisplayLayout.Bands(0).Columns(i + 1).Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption)

					' Source de données
					e.Cell.Row.Cells(i + 1).Value = IsBitTrue(e.Cell.Value, i)
				End If
			Next
		ElseIf e.Cell.Column.Key.StartsWith("BorneSimulee_") Then
			' The terminal number is taken from the column key suffix, and a non-numeric suffix is
			' ignored. A terminal numbered at or below the row's Num_Borne is forced unchecked.
			Dim sNumBorne As String = e.Cell.Column.Key.Substring("BorneSimulee_".Length)
			If IsNumeric(sNumBorne) Then
				Dim iNumBorne As Integer = CType(sNumBorne, Integer)
				Dim bCase As Boolean = e.Cell.Value
				If iNumBorne <= e.Cell.Row.Cells("Num_Borne").Value Then
					e.Cell.Value = False
					bCase = False
				End If
				' Checking terminal n ORs 2^(n-1) into the mask. Unchecking ANDs with 32767 minus
				' that bit, which keeps 15 bits: mask 6, uncheck terminal 2 gives 6 And 32765 = 4.
				If bCase Then
					e.Cell.Row.Cells("BornesSimulees_Num").Value = e.Cell.Row.Cells("BornesSimulees_Num").Value Or (2 ^ (iNumBorne - 1))
				Else
					e.Cell.Row.Cells("BornesSimulees_Num").Value = e.Cell.Row.Cells("BornesSimulees_Num").Value And (32767 - (2 ^ (iNumBorne - 1)))
				End If
			End If
		End If

		' The cell changes are committed before the re-entry flag is released.
		grdSelf_SimulationBorne.UpdateData()
		bGrdSelf_SimulationBorne_CellChange_EnCours = False
	End Sub

	Private Sub cmdSelf_SimulationBorne_Refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelf_SimulationBorne_Refresh.Click
		' The error indicator is cleared first; any exception from the refresh is caught and
		' discarded, so it stays cleared.
		ErrProvider.SetError(cmdSelf_SimulationBorne_Refresh, "")
		Try
			ActualiserListeSimulationBorne()
		Catch ex As Exception
		End Try
    End Sub

#End Region

#End Region

End Class
