Partial Public Class frmEtab
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEtab))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem27 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem29 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem30 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem31 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem32 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem33 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem34 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem35 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem41 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem42 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem43 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem44 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem45 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem46 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem47 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem48 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem49 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem50 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem51 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem52 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem53 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem54 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        '
        'cboEtabConfig_Codage
        '
        ValueListItem1.DataValue = "A"
        ValueListItem1.DisplayText = "A"
        ValueListItem2.DataValue = "B"
        ValueListItem2.DisplayText = "B"
        ValueListItem3.DataValue = "C"
        ValueListItem3.DisplayText = "C"
        ValueListItem4.DataValue = "D"
        ValueListItem4.DisplayText = "D"
        ValueListItem5.DataValue = "E"
        ValueListItem5.DisplayText = "E"
        ValueListItem6.DataValue = "F"
        ValueListItem6.DisplayText = "F"
        ValueListItem7.DataValue = "G"
        ValueListItem7.DisplayText = "G"
        ValueListItem8.DataValue = "P"
        ValueListItem8.DisplayText = "P"
        ValueListItem9.DataValue = "Q"
        ValueListItem9.DisplayText = "Q"
        ValueListItem10.DataValue = "R"
        ValueListItem10.DisplayText = "R"
        ValueListItem11.DataValue = "K"
        ValueListItem11.DisplayText = "K"
        ValueListItem12.DataValue = "V"
        ValueListItem12.DisplayText = "V"
        ValueListItem13.DataValue = "W"
        ValueListItem13.DisplayText = "W"
        ValueListItem14.DataValue = "Z"
        ValueListItem14.DisplayText = "Z"
        Me.cboEtabConfig_Codage.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14})
        Me.cboEtabConfig_Codage.Location = New System.Drawing.Point(187, 20)
        Me.cboEtabConfig_Codage.MaxDropDownItems = 15
        Me.cboEtabConfig_Codage.MaxLength = 1
        Me.cboEtabConfig_Codage.Name = "cboEtabConfig_Codage"
        Me.cboEtabConfig_Codage.Size = New System.Drawing.Size(70, 22)
        Me.cboEtabConfig_Codage.TabIndex = 3
        '
        'grdCarteMulti
        '
        Me.grdCarteMulti.ActiveCell = Nothing
        Me.grdCarteMulti.ActiveRow = Nothing
        Me.grdCarteMulti.AfficheAjoutPanier = False
        Me.grdCarteMulti.AfficheAucuneDonnee = False
        Me.grdCarteMulti.AfficheExpand = False
        Me.grdCarteMulti.AfficheExportExcel = False
        Me.grdCarteMulti.AfficheExportMail = False
        Me.grdCarteMulti.AfficheImprimer = False
        Me.grdCarteMulti.AfficheLigneActive = False
        Me.grdCarteMulti.AfficheNbLigne = False
        Me.grdCarteMulti.AfficheNbSelect = False
        Me.grdCarteMulti.AfficheRecherche = False
        Me.grdCarteMulti.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCarteMulti.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCarteMulti.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdCarteMulti.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCarteMulti.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCarteMulti.ColonneSelect = Nothing
        Me.grdCarteMulti.ColToSearch = Nothing
        Me.grdCarteMulti.ColumnsSortedByValue = CType(resources.GetObject("grdCarteMulti.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCarteMulti.CreationFilter = Nothing
        Me.grdCarteMulti.DataErrorCellAppearance = Appearance26
        Me.grdCarteMulti.DataSource = Nothing
        Me.grdCarteMulti.DefaultRowHeight = -1
        Me.grdCarteMulti.ExpandDetail = True
        Me.grdCarteMulti.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCarteMulti.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCarteMulti.LigneActive = 0
        Me.grdCarteMulti.Location = New System.Drawing.Point(21, 66)
        Me.grdCarteMulti.MarqueeText = ""
        Me.grdCarteMulti.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdCarteMulti.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansZoomLigne
        Me.grdCarteMulti.Name = "grdCarteMulti"
        Me.grdCarteMulti.NbSelect = 0
        Me.grdCarteMulti.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCarteMulti.RowSelectorWidth = 0
        Me.grdCarteMulti.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCarteMulti.RowSpacingBefore = -1
        Me.grdCarteMulti.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCarteMulti.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCarteMulti.Size = New System.Drawing.Size(222, 100)
        Me.grdCarteMulti.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCarteMulti.TabIndex = 4
        Me.grdCarteMulti.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCarteMulti.ToolTipText = ""
        Me.grdCarteMulti.UnSelectRow = True
        Me.grdCarteMulti.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsCarteMulti
        '
        Me.BoutonsCarteMulti.Ajout = True
        Me.BoutonsCarteMulti.AjoutEnabled = True
        Me.BoutonsCarteMulti.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCarteMulti.Cancel = False
        Me.BoutonsCarteMulti.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCarteMulti.ForeColor = System.Drawing.Color.Black
        Me.BoutonsCarteMulti.Location = New System.Drawing.Point(257, 66)
        Me.BoutonsCarteMulti.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsCarteMulti.Modification = True
        Me.BoutonsCarteMulti.ModificationEnabled = True
        Me.BoutonsCarteMulti.Name = "BoutonsCarteMulti"
        Me.BoutonsCarteMulti.Size = New System.Drawing.Size(83, 95)
        Me.BoutonsCarteMulti.Suppression = True
        Me.BoutonsCarteMulti.SuppressionEnabled = True
        Me.BoutonsCarteMulti.TabIndex = 5
        Me.BoutonsCarteMulti.TextAjouter = "Ajouter"
        Me.BoutonsCarteMulti.TextAnnuler = "Annuler"
        Me.BoutonsCarteMulti.TextModifier = "Modifier"
        Me.BoutonsCarteMulti.TextSupprimer = "Supprimer"
        '
        'lblTitreEtabConfig_Nb_Jours_Archive
        '
        Appearance34.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreEtabConfig_Nb_Jours_Archive.Appearance = Appearance34
        Me.lblTitreEtabConfig_Nb_Jours_Archive.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtabConfig_Nb_Jours_Archive.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtabConfig_Nb_Jours_Archive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreEtabConfig_Nb_Jours_Archive.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabConfig_Nb_Jours_Archive.Location = New System.Drawing.Point(480, 24)
        Me.lblTitreEtabConfig_Nb_Jours_Archive.Name = "lblTitreEtabConfig_Nb_Jours_Archive"
        Me.lblTitreEtabConfig_Nb_Jours_Archive.Size = New System.Drawing.Size(119, 40)
        Me.lblTitreEtabConfig_Nb_Jours_Archive.TabIndex = 0
        Me.lblTitreEtabConfig_Nb_Jours_Archive.Text = "Nombre de jours d'archivages des données"
        Me.lblTitreEtabConfig_Nb_Jours_Archive.Visible = False
        '
        'lblTitrePorteOuverte
        '
        Appearance35.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitrePorteOuverte.Appearance = Appearance35
        Me.lblTitrePorteOuverte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePorteOuverte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePorteOuverte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitrePorteOuverte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePorteOuverte.Location = New System.Drawing.Point(480, 85)
        Me.lblTitrePorteOuverte.Name = "lblTitrePorteOuverte"
        Me.lblTitrePorteOuverte.Size = New System.Drawing.Size(138, 18)
        Me.lblTitrePorteOuverte.TabIndex = 0
        Me.lblTitrePorteOuverte.Text = "Sur porte non-fermée"
        Me.lblTitrePorteOuverte.Visible = False
        '
        'grpAcces
        '
        Me.grpAcces.Controls.Add(Me.chkEtabConfig_Save_Tentative)
        Me.grpAcces.Controls.Add(Me.chkEtabConfig_Look_Vacances)
        Me.grpAcces.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAcces.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpAcces.Location = New System.Drawing.Point(12, 209)
        Me.grpAcces.Name = "grpAcces"
        Me.grpAcces.Size = New System.Drawing.Size(610, 139)
        Me.grpAcces.TabIndex = 3
        '
        'chkEtabConfig_Save_Tentative
        '
        Appearance39.FontData.BoldAsString = "False"
        Appearance39.FontData.ItalicAsString = "False"
        Appearance39.FontData.Name = "Verdana"
        Appearance39.ForeColor = System.Drawing.Color.Black
        Appearance39.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfig_Save_Tentative.Appearance = Appearance39
        Me.chkEtabConfig_Save_Tentative.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfig_Save_Tentative.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfig_Save_Tentative.Location = New System.Drawing.Point(13, 26)
        Me.chkEtabConfig_Save_Tentative.Name = "chkEtabConfig_Save_Tentative"
        Me.chkEtabConfig_Save_Tentative.Size = New System.Drawing.Size(453, 16)
        Me.chkEtabConfig_Save_Tentative.TabIndex = 1
        Me.chkEtabConfig_Save_Tentative.Text = "Enregistrer les tentatives de passage (Accès, Réservation, Photocopie)"
        Me.ToolTip.SetToolTip(Me.chkEtabConfig_Save_Tentative, "Enregistre les tentatives de passage pour les modules " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Accès, Réservation et Photocopie.")
        '
        'chkEtabConfig_Look_Vacances
        '
        Appearance40.FontData.Name = "Verdana"
        Appearance40.ForeColor = System.Drawing.Color.Black
        Appearance40.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfig_Look_Vacances.Appearance = Appearance40
        Me.chkEtabConfig_Look_Vacances.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfig_Look_Vacances.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfig_Look_Vacances.Location = New System.Drawing.Point(13, 48)
        Me.chkEtabConfig_Look_Vacances.Name = "chkEtabConfig_Look_Vacances"
        Me.chkEtabConfig_Look_Vacances.Size = New System.Drawing.Size(433, 16)
        Me.chkEtabConfig_Look_Vacances.TabIndex = 5
        Me.chkEtabConfig_Look_Vacances.Text = "Tenir compte des vacances scolaires (Accès, Kiosk, Réservation, Self)"
        Me.ToolTip.SetToolTip(Me.chkEtabConfig_Look_Vacances, "Si les vacances scolaires sont renseignées, cochez cette option " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pour en tenir compte" & _
                " pour les modules Accès, Kiosk, Réservation ou Self.")
        '
        'grpJOuvres
        '
        Me.grpJOuvres.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpJOuvres.Controls.Add(Me.chkEtabConfigJOuvresDim)
        Me.grpJOuvres.Controls.Add(Me.chkEtabConfigJOuvresSam)
        Me.grpJOuvres.Controls.Add(Me.chkEtabConfigJOuvresVen)
        Me.grpJOuvres.Controls.Add(Me.chkEtabConfigJOuvresJeu)
        Me.grpJOuvres.Controls.Add(Me.chkEtabConfigJOuvresMer)
        Me.grpJOuvres.Controls.Add(Me.chkEtabConfigJOuvresMar)
        Me.grpJOuvres.Controls.Add(Me.chkEtabConfigJOuvresLun)
        Me.grpJOuvres.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpJOuvres.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpJOuvres.Location = New System.Drawing.Point(12, 9)
        Me.grpJOuvres.Name = "grpJOuvres"
        Me.grpJOuvres.Size = New System.Drawing.Size(103, 176)
        Me.grpJOuvres.TabIndex = 1
        '
        'chkEtabConfigJOuvresDim
        '
        Appearance41.FontData.BoldAsString = "False"
        Appearance41.FontData.Name = "Verdana"
        Appearance41.ForeColor = System.Drawing.Color.Black
        Appearance41.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfigJOuvresDim.Appearance = Appearance41
        Me.chkEtabConfigJOuvresDim.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresDim.Location = New System.Drawing.Point(12, 138)
        Me.chkEtabConfigJOuvresDim.Name = "chkEtabConfigJOuvresDim"
        Me.chkEtabConfigJOuvresDim.Size = New System.Drawing.Size(83, 16)
        Me.chkEtabConfigJOuvresDim.TabIndex = 7
        Me.chkEtabConfigJOuvresDim.Text = "Dimanche"
        '
        'chkEtabConfigJOuvresSam
        '
        Appearance47.FontData.BoldAsString = "False"
        Appearance47.FontData.Name = "Verdana"
        Appearance47.ForeColor = System.Drawing.Color.Black
        Appearance47.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfigJOuvresSam.Appearance = Appearance47
        Me.chkEtabConfigJOuvresSam.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresSam.Location = New System.Drawing.Point(12, 119)
        Me.chkEtabConfigJOuvresSam.Name = "chkEtabConfigJOuvresSam"
        Me.chkEtabConfigJOuvresSam.Size = New System.Drawing.Size(83, 16)
        Me.chkEtabConfigJOuvresSam.TabIndex = 6
        Me.chkEtabConfigJOuvresSam.Text = "Samedi"
        '
        'chkEtabConfigJOuvresVen
        '
        Appearance48.FontData.BoldAsString = "False"
        Appearance48.FontData.Name = "Verdana"
        Appearance48.ForeColor = System.Drawing.Color.Black
        Appearance48.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfigJOuvresVen.Appearance = Appearance48
        Me.chkEtabConfigJOuvresVen.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresVen.Location = New System.Drawing.Point(12, 100)
        Me.chkEtabConfigJOuvresVen.Name = "chkEtabConfigJOuvresVen"
        Me.chkEtabConfigJOuvresVen.Size = New System.Drawing.Size(83, 16)
        Me.chkEtabConfigJOuvresVen.TabIndex = 5
        Me.chkEtabConfigJOuvresVen.Text = "Vendredi"
        '
        'chkEtabConfigJOuvresJeu
        '
        Appearance49.FontData.BoldAsString = "False"
        Appearance49.FontData.Name = "Verdana"
        Appearance49.ForeColor = System.Drawing.Color.Black
        Appearance49.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfigJOuvresJeu.Appearance = Appearance49
        Me.chkEtabConfigJOuvresJeu.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresJeu.Location = New System.Drawing.Point(12, 81)
        Me.chkEtabConfigJOuvresJeu.Name = "chkEtabConfigJOuvresJeu"
        Me.chkEtabConfigJOuvresJeu.Size = New System.Drawing.Size(83, 16)
        Me.chkEtabConfigJOuvresJeu.TabIndex = 4
        Me.chkEtabConfigJOuvresJeu.Text = "Jeudi"
        '
        'chkEtabConfigJOuvresMer
        '
        Appearance50.FontData.BoldAsString = "False"
        Appearance50.FontData.Name = "Verdana"
        Appearance50.ForeColor = System.Drawing.Color.Black
        Appearance50.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfigJOuvresMer.Appearance = Appearance50
        Me.chkEtabConfigJOuvresMer.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresMer.Location = New System.Drawing.Point(12, 62)
        Me.chkEtabConfigJOuvresMer.Name = "chkEtabConfigJOuvresMer"
        Me.chkEtabConfigJOuvresMer.Size = New System.Drawing.Size(83, 16)
        Me.chkEtabConfigJOuvresMer.TabIndex = 3
        Me.chkEtabConfigJOuvresMer.Text = "Mercredi"
        '
        'chkEtabConfigJOuvresMar
        '
        Appearance51.FontData.BoldAsString = "False"
        Appearance51.FontData.Name = "Verdana"
        Appearance51.ForeColor = System.Drawing.Color.Black
        Appearance51.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfigJOuvresMar.Appearance = Appearance51
        Me.chkEtabConfigJOuvresMar.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresMar.Location = New System.Drawing.Point(12, 43)
        Me.chkEtabConfigJOuvresMar.Name = "chkEtabConfigJOuvresMar"
        Me.chkEtabConfigJOuvresMar.Size = New System.Drawing.Size(83, 16)
        Me.chkEtabConfigJOuvresMar.TabIndex = 2
        Me.chkEtabConfigJOuvresMar.Text = "Mardi"
        '
        'chkEtabConfigJOuvresLun
        '
        Appearance52.FontData.BoldAsString = "False"
        Appearance52.FontData.Name = "Verdana"
        Appearance52.ForeColor = System.Drawing.Color.Black
        Appearance52.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfigJOuvresLun.Appearance = Appearance52
        Me.chkEtabConfigJOuvresLun.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfigJOuvresLun.Location = New System.Drawing.Point(12, 24)
        Me.chkEtabConfigJOuvresLun.Name = "chkEtabConfigJOuvresLun"
        Me.chkEtabConfigJOuvresLun.Size = New System.Drawing.Size(83, 16)
        Me.chkEtabConfigJOuvresLun.TabIndex = 1
        Me.chkEtabConfigJOuvresLun.Text = "Lundi"
        '
        'tabPageBancaire
        '
        Me.tabPageBancaire.Controls.Add(Me.UltraLabel3)
        Me.tabPageBancaire.Controls.Add(Me.grpIdentiteBancaireSepa)
        Me.tabPageBancaire.Controls.Add(Me.pnlIdentiteBancaire)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreNumNne)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreBdfRemet)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreBdfGuichet)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreNumTresor)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreLibTresor)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreNomRemet)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreOrdonat)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreComptable)
        Me.tabPageBancaire.Controls.Add(Me.lblTitreBancaire)
        Me.tabPageBancaire.Controls.Add(Me.imgBanque)
        Me.tabPageBancaire.Controls.Add(Me.UltraLabel1)
        Me.tabPageBancaire.Location = New System.Drawing.Point(2, 24)
        Me.tabPageBancaire.Name = "tabPageBancaire"
        Me.tabPageBancaire.Size = New System.Drawing.Size(665, 479)
        '
        'grpIdentiteBancaireSepa
        '
        Me.grpIdentiteBancaireSepa.Controls.Add(Me.UltraLabel10)
        Me.grpIdentiteBancaireSepa.Controls.Add(Me.grpIdentiteBancaireEtabTeneurCompte)
        Me.grpIdentiteBancaireSepa.Controls.Add(Me.UltraLabel6)
        Me.grpIdentiteBancaireSepa.Controls.Add(Me.pnlIdentiteBancaireSepa)
        Me.grpIdentiteBancaireSepa.Controls.Add(Me.lblTitreIban)
        Me.grpIdentiteBancaireSepa.Controls.Add(Me.lblTitreBic)
        Me.grpIdentiteBancaireSepa.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grpIdentiteBancaireSepa.Location = New System.Drawing.Point(164, 220)
        Me.grpIdentiteBancaireSepa.Name = "grpIdentiteBancaireSepa"
        Me.grpIdentiteBancaireSepa.Size = New System.Drawing.Size(492, 201)
        Me.grpIdentiteBancaireSepa.TabIndex = 11
        Me.grpIdentiteBancaireSepa.TabStop = False
        Me.grpIdentiteBancaireSepa.Text = "Partie propre au SEPA"
        '
        'UltraLabel10
        '
        Appearance57.ForeColor = System.Drawing.Color.Black
        Appearance57.ForeColorDisabled = System.Drawing.Color.Black
        Appearance57.TextHAlignAsString = "Left"
        Appearance57.TextVAlignAsString = "Middle"
        Me.UltraLabel10.Appearance = Appearance57
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel10.Location = New System.Drawing.Point(13, 83)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(204, 17)
        Me.UltraLabel10.TabIndex = 6
        Me.UltraLabel10.Text = "Type de compte de Remettant"
        Me.ToolTip.SetToolTip(Me.UltraLabel10, resources.GetString("UltraLabel10.ToolTip"))
        '
        'grpIdentiteBancaireEtabTeneurCompte
        '
        Me.grpIdentiteBancaireEtabTeneurCompte.Controls.Add(Me.UltraLabel7)
        Me.grpIdentiteBancaireEtabTeneurCompte.Controls.Add(Me.pnlIdentiteBancaireEtabTeneurCompte)
        Me.grpIdentiteBancaireEtabTeneurCompte.Controls.Add(Me.UltraLabel8)
        Me.grpIdentiteBancaireEtabTeneurCompte.Controls.Add(Me.UltraLabel9)
        Me.grpIdentiteBancaireEtabTeneurCompte.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grpIdentiteBancaireEtabTeneurCompte.Location = New System.Drawing.Point(6, 109)
        Me.grpIdentiteBancaireEtabTeneurCompte.Name = "grpIdentiteBancaireEtabTeneurCompte"
        Me.grpIdentiteBancaireEtabTeneurCompte.Size = New System.Drawing.Size(480, 85)
        Me.grpIdentiteBancaireEtabTeneurCompte.TabIndex = 4
        Me.grpIdentiteBancaireEtabTeneurCompte.TabStop = False
        Me.grpIdentiteBancaireEtabTeneurCompte.Text = "Etablissement teneur de compte"
        '
        'UltraLabel7
        '
        Appearance61.ForeColor = System.Drawing.Color.Black
        Appearance61.ForeColorDisabled = System.Drawing.Color.Black
        Appearance61.TextHAlignAsString = "Left"
        Appearance61.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance61
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel7.Location = New System.Drawing.Point(13, 19)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(204, 17)
        Me.UltraLabel7.TabIndex = 0
        Me.UltraLabel7.Text = "Intitulé"
        Me.ToolTip.SetToolTip(Me.UltraLabel7, resources.GetString("UltraLabel7.ToolTip"))
        '
        'pnlIdentiteBancaireEtabTeneurCompte
        '
        Me.pnlIdentiteBancaireEtabTeneurCompte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlIdentiteBancaireEtabTeneurCompte.Controls.Add(Me.cboEtabTeneurCompte)
        Me.pnlIdentiteBancaireEtabTeneurCompte.Controls.Add(Me.txtEtabTeneurCompteIban)
        Me.pnlIdentiteBancaireEtabTeneurCompte.Controls.Add(Me.txtEtabTeneurCompteCodique)
        Me.pnlIdentiteBancaireEtabTeneurCompte.Enabled = False
        Me.pnlIdentiteBancaireEtabTeneurCompte.Location = New System.Drawing.Point(217, 12)
        Me.pnlIdentiteBancaireEtabTeneurCompte.Name = "pnlIdentiteBancaireEtabTeneurCompte"
        Me.pnlIdentiteBancaireEtabTeneurCompte.Size = New System.Drawing.Size(248, 71)
        Me.pnlIdentiteBancaireEtabTeneurCompte.TabIndex = 1
        '
        'cboEtabTeneurCompte
        '
        Me.cboEtabTeneurCompte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Appearance64.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance64.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance64.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEtabTeneurCompte.Appearance = Appearance64
        Me.cboEtabTeneurCompte.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        ValueListItem41.DataValue = "A"
        ValueListItem41.DisplayText = "A"
        ValueListItem42.DataValue = "B"
        ValueListItem42.DisplayText = "B"
        ValueListItem43.DataValue = "C"
        ValueListItem43.DisplayText = "C"
        ValueListItem44.DataValue = "D"
        ValueListItem44.DisplayText = "D"
        ValueListItem45.DataValue = "E"
        ValueListItem45.DisplayText = "E"
        ValueListItem46.DataValue = "F"
        ValueListItem46.DisplayText = "F"
        ValueListItem47.DataValue = "G"
        ValueListItem47.DisplayText = "G"
        ValueListItem48.DataValue = "P"
        ValueListItem48.DisplayText = "P"
        ValueListItem49.DataValue = "Q"
        ValueListItem49.DisplayText = "Q"
        ValueListItem50.DataValue = "R"
        ValueListItem50.DisplayText = "R"
        ValueListItem51.DataValue = "K"
        ValueListItem51.DisplayText = "K"
        ValueListItem52.DataValue = "V"
        ValueListItem52.DisplayText = "V"
        ValueListItem53.DataValue = "W"
        ValueListItem53.DisplayText = "W"
        ValueListItem54.DataValue = "Z"
        ValueListItem54.DisplayText = "Z"
        Me.cboEtabTeneurCompte.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem41, ValueListItem42, ValueListItem43, ValueListItem44, ValueListItem45, ValueListItem46, ValueListItem47, ValueListItem48, ValueListItem49, ValueListItem50, ValueListItem51, ValueListItem52, ValueListItem53, ValueListItem54})
        Me.cboEtabTeneurCompte.Location = New System.Drawing.Point(3, 4)
        Me.cboEtabTeneurCompte.MaxDropDownItems = 15
        Me.cboEtabTeneurCompte.MaxLength = 1
        Me.cboEtabTeneurCompte.Name = "cboEtabTeneurCompte"
        Me.cboEtabTeneurCompte.Size = New System.Drawing.Size(239, 22)
        Me.cboEtabTeneurCompte.TabIndex = 0
        '
        'txtEtabTeneurCompteIban
        '
        Me.txtEtabTeneurCompteIban.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Appearance58.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance58.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Appearance58.ForeColorDisabled = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtEtabTeneurCompteIban.Appearance = Appearance58
        Me.txtEtabTeneurCompteIban.AutoSize = False
        Me.txtEtabTeneurCompteIban.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
        Me.txtEtabTeneurCompteIban.InputMask = "aaaa aaaa aaaa aaaa aaaa aaaa aaa"
        Me.txtEtabTeneurCompteIban.Location = New System.Drawing.Point(3, 25)
        Me.txtEtabTeneurCompteIban.Name = "txtEtabTeneurCompteIban"
        Me.txtEtabTeneurCompteIban.ReadOnly = True
        Me.txtEtabTeneurCompteIban.Size = New System.Drawing.Size(239, 22)
        Me.txtEtabTeneurCompteIban.TabIndex = 1
        Me.txtEtabTeneurCompteIban.Text = "      "
        '
        'txtEtabTeneurCompteCodique
        '
        Me.txtEtabTeneurCompteCodique.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance59.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Appearance59.ForeColorDisabled = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtEtabTeneurCompteCodique.Appearance = Appearance59
        Me.txtEtabTeneurCompteCodique.AutoSize = False
        Me.txtEtabTeneurCompteCodique.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
        Me.txtEtabTeneurCompteCodique.InputMask = "aaaaaaa"
        Me.txtEtabTeneurCompteCodique.Location = New System.Drawing.Point(3, 46)
        Me.txtEtabTeneurCompteCodique.Name = "txtEtabTeneurCompteCodique"
        Me.txtEtabTeneurCompteCodique.ReadOnly = True
        Me.txtEtabTeneurCompteCodique.Size = New System.Drawing.Size(239, 22)
        Me.txtEtabTeneurCompteCodique.TabIndex = 2
        '
        'UltraLabel8
        '
        Appearance60.ForeColor = System.Drawing.Color.Black
        Appearance60.ForeColorDisabled = System.Drawing.Color.Black
        Appearance60.TextHAlignAsString = "Left"
        Appearance60.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance60
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UltraLabel8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel8.Location = New System.Drawing.Point(13, 41)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(204, 17)
        Me.UltraLabel8.TabIndex = 2
        Me.UltraLabel8.Text = "I.B.A.N."
        Me.ToolTip.SetToolTip(Me.UltraLabel8, "Exemple : FR14 1007 1450 0000 0010 0049 467")
        '
        'UltraLabel9
        '
        Appearance65.ForeColor = System.Drawing.Color.Black
        Appearance65.ForeColorDisabled = System.Drawing.Color.Black
        Appearance65.TextHAlignAsString = "Left"
        Appearance65.TextVAlignAsString = "Middle"
        Me.UltraLabel9.Appearance = Appearance65
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel9.Location = New System.Drawing.Point(13, 62)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(204, 17)
        Me.UltraLabel9.TabIndex = 3
        Me.UltraLabel9.Text = "Codique"
        Me.ToolTip.SetToolTip(Me.UltraLabel9, "Exemple : 0690000")
        '
        'UltraLabel6
        '
        Appearance62.ForeColor = System.Drawing.Color.Black
        Appearance62.ForeColorDisabled = System.Drawing.Color.Black
        Appearance62.TextHAlignAsString = "Left"
        Appearance62.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance62
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(13, 62)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(204, 17)
        Me.UltraLabel6.TabIndex = 3
        Me.UltraLabel6.Text = "I.C.S. (Identifiant Créancier Sepa)"
        Me.ToolTip.SetToolTip(Me.UltraLabel6, resources.GetString("UltraLabel6.ToolTip"))
        '
        'pnlIdentiteBancaireSepa
        '
        Me.pnlIdentiteBancaireSepa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlIdentiteBancaireSepa.Controls.Add(Me.cboTypeCompte)
        Me.pnlIdentiteBancaireSepa.Controls.Add(Me.txtIcs)
        Me.pnlIdentiteBancaireSepa.Controls.Add(Me.txtIban)
        Me.pnlIdentiteBancaireSepa.Controls.Add(Me.txtBic)
        Me.pnlIdentiteBancaireSepa.Enabled = False
        Me.pnlIdentiteBancaireSepa.Location = New System.Drawing.Point(223, 12)
        Me.pnlIdentiteBancaireSepa.Name = "pnlIdentiteBancaireSepa"
        Me.pnlIdentiteBancaireSepa.Size = New System.Drawing.Size(248, 92)
        Me.pnlIdentiteBancaireSepa.TabIndex = 1
        '
        'cboTypeCompte
        '
        Me.cboTypeCompte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance55.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance55.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTypeCompte.Appearance = Appearance55
        Me.cboTypeCompte.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        ValueListItem27.DataValue = "A"
        ValueListItem27.DisplayText = "A"
        ValueListItem28.DataValue = "B"
        ValueListItem28.DisplayText = "B"
        ValueListItem29.DataValue = "C"
        ValueListItem29.DisplayText = "C"
        ValueListItem30.DataValue = "D"
        ValueListItem30.DisplayText = "D"
        ValueListItem31.DataValue = "E"
        ValueListItem31.DisplayText = "E"
        ValueListItem32.DataValue = "F"
        ValueListItem32.DisplayText = "F"
        ValueListItem33.DataValue = "G"
        ValueListItem33.DisplayText = "G"
        ValueListItem34.DataValue = "P"
        ValueListItem34.DisplayText = "P"
        ValueListItem35.DataValue = "Q"
        ValueListItem35.DisplayText = "Q"
        ValueListItem36.DataValue = "R"
        ValueListItem36.DisplayText = "R"
        ValueListItem37.DataValue = "K"
        ValueListItem37.DisplayText = "K"
        ValueListItem38.DataValue = "V"
        ValueListItem38.DisplayText = "V"
        ValueListItem39.DataValue = "W"
        ValueListItem39.DisplayText = "W"
        ValueListItem40.DataValue = "Z"
        ValueListItem40.DisplayText = "Z"
        Me.cboTypeCompte.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem27, ValueListItem28, ValueListItem29, ValueListItem30, ValueListItem31, ValueListItem32, ValueListItem33, ValueListItem34, ValueListItem35, ValueListItem36, ValueListItem37, ValueListItem38, ValueListItem39, ValueListItem40})
        Me.cboTypeCompte.Location = New System.Drawing.Point(3, 67)
        Me.cboTypeCompte.MaxDropDownItems = 15
        Me.cboTypeCompte.MaxLength = 1
        Me.cboTypeCompte.Name = "cboTypeCompte"
        Me.cboTypeCompte.Size = New System.Drawing.Size(239, 22)
        Me.cboTypeCompte.TabIndex = 6
        Me.ToolTip.SetToolTip(Me.cboTypeCompte, resources.GetString("cboTypeCompte.ToolTip"))
        '
        'txtIcs
        '
        Me.txtIcs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance53.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtIcs.Appearance = Appearance53
        Me.txtIcs.AutoSize = False
        Me.txtIcs.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
        Me.txtIcs.InputMask = "aaaa aaa aaaaaa"
        Me.txtIcs.Location = New System.Drawing.Point(3, 46)
        Me.txtIcs.Name = "txtIcs"
        Me.txtIcs.Size = New System.Drawing.Size(239, 22)
        Me.txtIcs.TabIndex = 2
        Me.txtIcs.Text = "FR72 ZZZ 123456"
        '
        'txtIban
        '
        Me.txtIban.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance54.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance54.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtIban.Appearance = Appearance54
        Me.txtIban.AutoSize = False
        Me.txtIban.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
        Me.txtIban.InputMask = "aaaa aaaa aaaa aaaa aaaa aaaa aaa"
        Me.txtIban.Location = New System.Drawing.Point(3, 4)
        Me.txtIban.Name = "txtIban"
        Me.txtIban.Size = New System.Drawing.Size(239, 22)
        Me.txtIban.TabIndex = 0
        Me.txtIban.Text = "FR14 1234 5123 4512 3456 7890 A12"
        '
        'txtBic
        '
        Me.txtBic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance56.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance56.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtBic.Appearance = Appearance56
        Me.txtBic.AutoSize = False
        Me.txtBic.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
        Me.txtBic.InputMask = "aaaa aa aa aaa"
        Me.txtBic.Location = New System.Drawing.Point(3, 25)
        Me.txtBic.Name = "txtBic"
        Me.txtBic.Size = New System.Drawing.Size(239, 22)
        Me.txtBic.TabIndex = 1
        Me.txtBic.Text = "CMCI FR PA DGE"
        '
        'lblTitreIban
        '
        Appearance63.ForeColor = System.Drawing.Color.Black
        Appearance63.ForeColorDisabled = System.Drawing.Color.Black
        Appearance63.TextHAlignAsString = "Left"
        Appearance63.TextVAlignAsString = "Middle"
        Me.lblTitreIban.Appearance = Appearance63
        Me.lblTitreIban.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIban.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreIban.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreIban.Location = New System.Drawing.Point(13, 20)
        Me.lblTitreIban.Name = "lblTitreIban"
        Me.lblTitreIban.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreIban.TabIndex = 0
        Me.lblTitreIban.Text = "I.B.A.N."
        Me.ToolTip.SetToolTip(Me.lblTitreIban, "IBAN de l'établissement scolaire." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Exemple : FR14 1007 1450 0000 0010 0049 " & _
                "467" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Obligatoire pour la génération du fichier Trésor)")
        '
        'lblTitreBic
        '
        Appearance66.ForeColor = System.Drawing.Color.Black
        Appearance66.ForeColorDisabled = System.Drawing.Color.Black
        Appearance66.TextHAlignAsString = "Left"
        Appearance66.TextVAlignAsString = "Middle"
        Me.lblTitreBic.Appearance = Appearance66
        Me.lblTitreBic.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBic.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBic.Location = New System.Drawing.Point(13, 41)
        Me.lblTitreBic.Name = "lblTitreBic"
        Me.lblTitreBic.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreBic.TabIndex = 2
        Me.lblTitreBic.Text = "B.I.C."
        Me.ToolTip.SetToolTip(Me.lblTitreBic, "BIC de l'établissement scolaire." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Exemple : CMCI FR PA DGE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "(Obligatoire pour la génération du fichier Trésor)")
        '
        'pnlIdentiteBancaire
        '
        Me.pnlIdentiteBancaire.BackColor = System.Drawing.Color.Transparent
        Me.pnlIdentiteBancaire.Controls.Add(Me.chkEncaissElretraCreancePlusAncienne)
        Me.pnlIdentiteBancaire.Controls.Add(Me.UltraLabel2)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtBdfGuichet)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtBdfRemet)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtNumNne)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtNumTresor)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtNomRemet)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtComptable)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtLibTresor)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtOrdonat)
        Me.pnlIdentiteBancaire.Controls.Add(Me.txtMaxPrelevement)
        Me.pnlIdentiteBancaire.Enabled = False
        Me.pnlIdentiteBancaire.Location = New System.Drawing.Point(387, 24)
        Me.pnlIdentiteBancaire.Name = "pnlIdentiteBancaire"
    End Sub

End Class
