' Handles the card labels of the label form: it checks the card number range, builds the division
' heading, opens the print preview and sets the preview's translated strings. It also limits the
' column and row inputs to the sheet's capacity, loads and saves the field layout, and draws a
' live preview of the card. The layout tab is filled from cfgEtiquette and then redrawn by
' ApercuCarte, and SaveMiseEnPageCarte writes the edited state back into that same configuration
' object. ImprimeEtiquette and MaxColLine both call InitCarte first and then use the printer
' selection or Imprime.Carte, so that call has to come first.
#Region "Imports"
Imports VELRELIA.Data
Imports VELRELIA.Global
Imports System.Drawing.Printing
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
#End Region

Partial Public Class frmEtiquette
	Inherits FormTS

#Region "Methode Privée"

#Region "Methode de Controle du KeyPress"

	''' <summary>
	''' The range is checked only when the "DeLaCarte" option is chosen, compared without case; e.g.
	''' bounds 12 and 5 return False and select the first bound for retyping, equal bounds pass, and
	''' any other option returns True.
	''' </summary>
	Private Function IsSaisieValideCarte() As Boolean
		If optEditionCarte.Value.ToString.ToLower = "DeLaCarte".ToLower Then
			If txtBorne1Carte.Value > txtBorne2Carte.Value Then
				txtBorne1Carte.SelectAll()
				Return False
			End If
		End If
		Return True
	End Function

#End Region

#Region "Methode de récupération de la liste des divisions"

	''' <summary>
	''' Builds "label: a, b" from the division codes and skips empty entries and any entry whose
	''' text already appears in the string built so far; e.g. {"3A", "", "3A", "4B"} gives label +
	''' "s: 3A, 4B". An empty or all-empty list returns String.Empty.
	''' </summary>
	Private Function GetListDivision(ByVal lstDiv As ArrayList) As String
		Dim strDivision As String = String.Empty
		For Each sdiv As String In lstDiv
			If sdiv <> String.Empty Then
				' The match is a substring search on the whole result, including the label prefix,
				' not a comparison of separate entries.
				If strDivision.IndexOf(sdiv) = -1 Then
					' The first accepted entry gets the label prefix, and every later one gets the
					' ", " separator instead.
					If strDivision <> String.Empty Then
						strDivision += ", "
					Else
						' The label is read from the card field resources keyed by the numeric
						' value of Division_Divcod; the plural "s: " depends on lstDiv.Count,
						' which also counts the empty and repeated entries that were skipped.
						strDivision = rmChampsEtiquetteCarte.GetObject(CInt(ChampsEtiquetteCarte.Division_Divcod).ToString) & IIf(lstDiv.Count > 1, "s: ", ": ")
					End If
					strDivision += sdiv
				End If
			End If
		Next
		Return strDivision
	End Function

#End Region

#Region "Mehode d'impresion"

	''' <summary>
	''' The chosen printer is copied onto the print document before the document is given to the
	''' preview, so the preview lays out pages for that printer; the dialog is modal and opens
	''' maximized.
	''' </summary>
	Private Sub ImprimeEtiquette()
		InitCarte()
		ptdEtiquette.PrinterSettings.PrinterName = SelectPrinterCarte.PrinterName
		ppdEtiquette.Document = ptdEtiquette
		ppdEtiquette.WindowState = FormWindowState.Maximized
		ppdEtiquette.ShowDialog()
	End Sub

#End Region

#Region "Mehode de traduction"

	''' <summary>
	''' Replaces the English strings of the Infragistics print preview with translations; each
	''' string is read from the resource set under the same key the customizer uses.
	''' </summary>
	Private Sub SetRessource()
		' The resource base name is resolved in the assembly that contains the
		' Ressources.Ressources type.
		Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.PrintPreviewDialog", GetType(Ressources.Ressources).Assembly)
		With Infragistics.Win.Printing.Resources.Customizer
			.SetCustomizedString("PrintPreview_Tool_File", rm.GetString("PrintPreview_Tool_File"))
			.SetCustomizedString("PrintPreview_Tool_View", rm.GetString("PrintPreview_Tool_View"))
			.SetCustomizedString("PrintPreview_Tool_Tools", rm.GetString("PrintPreview_Tool_Tools"))
			.SetCustomizedString("PrintPreview_Tool_ClosePreview", rm.GetString("PrintPreview_Tool_ClosePreview"))
			.SetCustomizedString("PrintPreview_Tool_Continuous", rm.GetString("PrintPreview_Tool_Continuous"))
			.SetCustomizedString("PrintPreview_Tool_Dynamic_Zoom_Tool", rm.GetString("PrintPreview_Tool_Dynamic_Zoom_Tool"))
			.SetCustomizedString("PrintPreview_Tool_Exit", rm.GetString("PrintPreview_Tool_Exit"))
			.SetCustomizedString("PrintPreview_Tool_First_Page", rm.GetString("PrintPreview_Tool_First_Page"))
			.SetCustomizedString("PrintPreview_Tool_Go_To", rm.GetString("PrintPreview_Tool_Go_To"))
			.SetCustomizedString("PrintPreview_Tool_Hand_Tool", rm.GetString("PrintPreview_Tool_Hand_Tool"))
			.SetCustomizedString("PrintPreview_Tool_Last_Page", rm.GetString("PrintPreview_Tool_Last_Page"))
			.SetCustomizedString("PrintPreview_Tool_Margin_Width", rm.GetString("PrintPreview_Tool_Margin_Width"))
			.SetCustomizedString("PrintPreview_Tool_Next_Page", rm.GetString("PrintPreview_Tool_Next_Page"))
			.SetCustomizedString("PrintPreview_Tool_Next_View", rm.GetString("PrintPreview_Tool_Next_View"))
			.SetCustomizedString("PrintPreview_Tool_Page_Layout", rm.GetString("PrintPreview_Tool_Page_Layout"))
			.SetCustomizedString("PrintPreview_Tool_Page_Setup", rm.GetString("PrintPreview_Tool_Page_Setup"))
			.SetCustomizedString("PrintPreview_Tool_Previous_Page", rm.GetString("PrintPreview_Tool_Previous_Page"))
			.SetCustomizedString("PrintPreview_Tool_Previous_View", rm.GetString("PrintPreview_Tool_Previous_View"))
			.SetCustomizedString("PrintPreview_Tool_Print", rm.GetString("PrintPreview_Tool_Print"))
			.SetCustomizedString("PrintPreview_Tool_Snapshot_Tool", rm.GetString("PrintPreview_Tool_Snapshot_Tool"))
			.SetCustomizedString("PrintPreview_Tool_Thumbnails", rm.GetString("PrintPreview_Tool_Thumbnails"))
			.SetCustomizedString("PrintPreview_Tool_Whole_Page", rm.GetString("PrintPreview_Tool_Whole_Page"))
			.SetCustomizedString("PrintPreview_Tool_Zoom_In", rm.GetString("PrintPreview_Tool_Zoom_In"))
			.SetCustomizedString("PrintPreview_Tool_Zoom_In_Tool", rm.GetString("PrintPreview_Tool_Zoom_In_Tool"))
			.SetCustomizedString("PrintPreview_Tool_Zoom_Out", rm.GetString("PrintPreview_Tool_Zoom_Out"))
			.SetCustomizedString("PrintPreview_Tool_Zoom_Out_Tool", rm.GetString("PrintPreview_Tool_Zoom_Out_Tool"))
			.SetCustomizedString("PrintPreview_ToolCategory_Tools", rm.GetString("PrintPreview_ToolCategory_Tools"))
			.SetCustomizedString("PrintPreview_ToolCategory_View", rm.GetString("PrintPreview_ToolCategory_View"))
			.SetCustomizedString("PrintPreview_ToolTip_Zoom", rm.GetString("PrintPreview_ToolTip_Zoom"))
			.SetCustomizedString("PrintPreview_ToolTip_ClosePreview", rm.GetString("PrintPreview_ToolTip_ClosePreview"))
			.SetCustomizedString("PrintPreview_Tool_Page_Width", rm.GetString("PrintPreview_Tool_Page_Width"))
			.SetCustomizedString("PrintPreview_Tool_Current_Page", rm.GetString("PrintPreview_Tool_Current_Page"))
			.SetCustomizedString("StatusBar_Hand_Instructions", rm.GetString("StatusBar_Hand_Instructions"))
			.SetCustomizedString("StatusBar_Page_X_OF_X", rm.GetString("StatusBar_Page_X_OF_X"))
			.SetCustomizedString("PrintPreview_DialogCaption", rm.GetString("PrintPreview_DialogCaption"))
		End With
	End Sub

#End Region

#Region "Methode de correction de la saisie"

	''' <summary>
	''' Lowers the column and row inputs to the number of labels across (QuantiteH) and down
	''' (QuantiteV) that the current sheet holds, then makes those numbers the input limits. E.g.
	''' with a 3 by 8 sheet, a column value of 5 becomes 3. The values are lowered before MaxValue
	''' is set.
	''' </summary>
	Private Sub MaxColLine()
		InitCarte()
		' If reading the sheet fails, the inputs keep their previous values and limits.
		Try
			If txtColonneCarte.Value > Imprime.Carte.QuantiteH Then
				txtColonneCarte.Value = Imprime.Carte.QuantiteH
			End If
			If txtLigneCarte.Value > Imprime.Carte.QuantiteV Then
				txtLigneCarte.Value = Imprime.Carte.QuantiteV
			End If
			txtColonneCarte.MaxValue = Imprime.Carte.QuantiteH
			txtLigneCarte.MaxValue = Imprime.Carte.QuantiteV
		Catch
			'Si l'ets ne récupere pas les caracteristiques de l'imprimante (cas des PDF nt ou rien)
		End Try
	End Sub

#End Region

#Region "Mehode de mise en page le la carte TS"

	''' <summary>
	''' Fills the available and selected field lists and the font and photo settings from
	''' cfgEtiquette, then redraws the preview.
	''' </summary>
	Private Sub ChargeTabPageMiseEnPageCarte()
		' Remise à zero des données
		lstChampsDispoCarte.DataSource = Nothing
		' Both data sources are set to Nothing before Items.Clear, because a WinForms list cannot
		' clear its Items while it is data bound.
		lstChampsSelectCarte.DataSource = Nothing
		lstChampsDispoCarte.Items.Clear()
		lstChampsSelectCarte.Items.Clear()
		' DisplayMember and ValueMember are set before DataSource, so the new items show Libelle
		' and use Code as their value.
		lstChampsDispoCarte.DisplayMember = "Libelle"
		lstChampsDispoCarte.ValueMember = "Code"
		' The available list comes from a new lstChampsCarte, while the selected list comes from
		' the saved configuration list.
		lstChampsDispoCarte.DataSource = SetListeChamps(New lstChampsCarte, rmChampsEtiquetteCarte)
		lstChampsSelectCarte.DisplayMember = "Libelle"
		lstChampsSelectCarte.ValueMember = "Code"
		lstChampsSelectCarte.DataSource = SetListeChamps(cfgEtiquette.ListeChampsCarte, rmChampsEtiquetteCarte)

		' Hauteur de la police
		txtTaillePoliceCarte.Value = cfgEtiquette.PoliceCarte

		' taille de la photo
		chkConserverProportion.Checked = cfgEtiquette.ConserverProportionPhoto
		' The saved photo size is copied into the width and height inputs.
		txtLargeurPhoto.Value = cfgEtiquette.TaillePhoto.Width
		txtHauteurPhoto.Value = cfgEtiquette.TaillePhoto.Height
		' Removing each handler before adding it keeps exactly one subscription, however many
		' times this tab is loaded. Both size inputs share the height handler.
		RemoveHandler txtHauteurPhoto.ValueChanged, AddressOf txtHauteurPhoto_ValueChanged
		RemoveHandler txtLargeurPhoto.ValueChanged, AddressOf txtHauteurPhoto_ValueChanged
		RemoveHandler chkConserverProportion.CheckedChanged, AddressOf chkConserverProportion_CheckedChanged
		AddHandler txtHauteurPhoto.ValueChanged, AddressOf txtHauteurPhoto_ValueChanged
		AddHandler txtLargeurPhoto.ValueChanged, AddressOf txtHauteurPhoto_ValueChanged
		AddHandler chkConserverProportion.CheckedChanged, AddressOf chkConserverProportion_CheckedChanged

		' Apercus des controles
		ApercuCarte()
	End Sub

	''' <summary>
	''' Turns all the layout editing controls on or off together.
	''' </summary>
	Private Sub ModeControlMiseEnPage(ByVal Saisie As Boolean)
		lstChampsDispoCarte.Enabled = Saisie
		lstChampsSelectCarte.Enabled = Saisie
		cmdAjouterChampsCarte.Enabled = Saisie
		cmdRetirerChampsCarte.Enabled = Saisie
		cmdRemonterChamp.Enabled = Saisie
		cmdDescendreChamp.Enabled = Saisie
		txtTaillePoliceCarte.Enabled = Saisie
		txtLogoEtab.Enabled = Saisie
		txtImpressionCarteLargeurCodeBarre.Enabled = Saisie
		txtImpressionCarteHauteurCodeBarre.Enabled = Saisie
		pnlTaillePhoto.Enabled = Saisie
	End Sub

	''' <summary>
	''' Writes the layout into the configuration section of the selected tab, then saves it. All
	''' three tabs share the same font input and selected field list, so the tab key decides which
	''' settings receive them.
	''' </summary>
	Private Sub SaveMiseEnPageCarte()
		Dim leChamp As [Global].Item
		Dim lstChamps As ArrayList = Nothing
		Select Case tabEtiquette.SelectedTab.Key
			Case "Carte"
				lstChamps = cfgEtiquette.ListeChampsCarte
				cfgEtiquette.PoliceCarte = txtTaillePoliceCarte.Value
				' The photo size is stored as whole numbers from the two inputs.
				cfgEtiquette.TaillePhoto = New Size(CType(txtLargeurPhoto.Value, Integer), CType(txtHauteurPhoto.Value, Integer))
				cfgEtiquette.ConserverProportionPhoto = chkConserverProportion.Checked
			Case "Adresse"
				lstChamps = cfgEtiquette.ListeChampsAdresse
				cfgEtiquette.PoliceAdresse = txtTaillePoliceCarte.Value
			Case "ImpressionCarte"
				lstChamps = cfgEtiquette.ListeChampsImpressionCarte
				cfgEtiquette.PoliceImpressionCarte = txtTaillePoliceCarte.Value
				cfgEtiquette.LogoEtabImpressionCarte = CType(txtLogoEtab.Value, String)
				' Barcode sizes are stored ten times the typed value; e.g. a width of 2.5 is saved
				' as 25.
				cfgEtiquette.LargeurCodeBarreImpressionCarte = txtImpressionCarteLargeurCodeBarre.Value * 10
				cfgEtiquette.HauteurCodeBarreImpressionCarte = txtImpressionCarteHauteurCodeBarre.Value * 10
		End Select
		' The configuration list is cleared and refilled in place, so its new order is the display
		' order of the selected list.
		lstChamps.Clear()
		For Each leChamp In lstChampsSelectCarte.Items
			lstChamps.Add(leChamp.Code)
		Next
		' Save runs only after the field list has been rebuilt, so the stored file holds the new
		' order.
		cfgEtiquette.Save()
	End Sub

	''' <summary>
	''' Hides every preview control, then shows the controls of the selected fields in list order,
	''' one 15-pixel row each. Fields with a caption use a 65-wide caption label at x 4 and a
	''' 115-wide value label at x 69, while name, first name and memo fields use one 180-wide label.
	''' </summary>
	Private Sub ApercuCarte()
		Dim p As Control
		For Each p In pnlApercuCarte.Controls
			p.Visible = False
		Next
		Dim colonneCarte As Integer = 1
		For indexCarte As Integer = 0 To lstChampsSelectCarte.Items.Count - 1
			Dim decY As Integer = 4
			' Row y is 4 + (row - 1) * 15; e.g. for Nom, Photo, Prenom, Nom is at y 4 and Prenom
			' at y 19.
			Dim cY As Integer = 4 + (colonneCarte - 1) * 15
			Select Case CType(lstChampsSelectCarte.Items(indexCarte).Code, ChampsEtiquetteCarte)
				Case ChampsEtiquetteCarte.Hote_Elenom
					With lblApercuNomCarte
						.Size = New Size(15 * 12, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Hote_Elepre
					With lblApercuPrenomCarte
						.Size = New Size(15 * 12, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Division_Divcod
					With lblApercuDivisionCarte
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuDivisionCarte2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Hote_Carte
					With lblApercuCarteCarte
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuCarteCarte2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Hote_Carte2
					With lblApercuCarte2Carte
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuCarte2Carte2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Hote_Mode
					With lblApercuModeCarte
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuModeCarte2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Regime_Lib
					With lblApercuQualiteCarte
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuQualiteCarte2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Hote_Naissance
					With lblApercuNeCarte
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuNeCarte2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.HoteMemo_Memo1
					With lblApercuMemo1Carte
						.Size = New Size(15 * 12, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.HoteMemo_Memo2
					With lblApercuMemo2Carte
						.Size = New Size(15 * 12, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.HoteInfos_Identifiant
					With lblApercuIdentifiantCarte
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuIdentifiantCarte2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.HoteInfos_Annexe
					With lblApercuAutreInfoCarte
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuAutreInfoCarte2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.HoteInfos_Elenoet
					With lblApercuElenoet
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuElenoet2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.AnneeScolaire
					With lblApercuAnneeScolaire
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuAnneeScolaire2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.PetitDejeuner
					With lblApercuPetitDejeuner
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuPetitDejeuner2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Dejeuner
					With lblApercuDejeuner
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuDejeuner2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				Case ChampsEtiquetteCarte.Diner
					With lblApercuDiner
						.Size = New Size(65, 15)
						.Location = New Point(decY, cY)
						.Visible = True
					End With
					With lblApercuDiner2
						.Size = New Size(115, 15)
						.Location = New Point(decY + 65, cY)
						.Visible = True
					End With
				' The photo label keeps its designer size and position and takes no row.
				Case ChampsEtiquetteCarte.Hote_Photo
					lblApercuPhotoCarte.Visible = True
			End Select
			' Only fields other than the photo move the next field down one row.
			If lstChampsSelectCarte.Items(indexCarte).Code <> ChampsEtiquetteCarte.Hote_Photo Then
				colonneCarte += 1
			End If
			' The photo size panel is shown only while the photo field is selected.
			pnlTaillePhoto.Visible = lblApercuPhotoCarte.Visible
		Next
	End Sub

#End Region

#Region "Mehode de configuration des carte scolaire"

	''' <summary>
	''' The saved format is put into the option before InitConfigurationCarte runs.
	''' </summary>
	Private Sub ChargeTabPageConfigurationCarte()
		optFormatCarte.Value = cfgEtiquette.FormatCarte
		InitConfigurationCarte()
	End Sub

	''' <summary>
	''' The test button is always the opposite of the editing controls, so the card test is
	''' available only when editing is off.
	''' </summary>
	Private Sub ModeControlConfiguration(ByVal Saisie As Boolean)
		optFormatCarte.Enabled = Saisie
		txtEspaceHCarte.Enabled = Saisie
		txtEspaceVCarte.Enabled = Saisie
		txtHauteurCarte.Enabled = Saisie
		txtLargeurCarte.Enabled = Saisie
		txtMargeHCarte.Enabled = Saisie
		txtMargeVCarte.Enabled = Saisie
		txtQuantiteHCarte.Enabled = Saisie
		txtQuantiteVCarte.Enabled = Saisie
		cmdDefautCarteTS.Enabled = Saisie
		cmdTesterCarte.Enabled = Not Saisie
	End Sub

#End Region

#End Region

End Class
