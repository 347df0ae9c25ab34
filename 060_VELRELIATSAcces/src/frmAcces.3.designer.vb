Partial Class frmAcces
    Inherits VELRELIA.Forms.FormTS

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcces))
        Dim Appearance196 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance198 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance230 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance240 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imprime la liste des Lecteurs.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblTitreGrilleRecap12.Location = New System.Drawing.Point(312, 1)
        Me.lblTitreGrilleRecap12.Name = "lblTitreGrilleRecap12"
        Me.lblTitreGrilleRecap12.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleRecap12.TabIndex = 0
        Me.lblTitreGrilleRecap12.Text = "12h |"
        Appearance2.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap14.Appearance = Appearance2
        Me.lblTitreGrilleRecap14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap14.Location = New System.Drawing.Point(356, 1)
        Me.lblTitreGrilleRecap14.Name = "lblTitreGrilleRecap14"
        Me.lblTitreGrilleRecap14.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleRecap14.TabIndex = 0
        Me.lblTitreGrilleRecap14.Text = "14h |"
        Appearance3.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap16.Appearance = Appearance3
        Me.lblTitreGrilleRecap16.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap16.Location = New System.Drawing.Point(399, 1)
        Me.lblTitreGrilleRecap16.Name = "lblTitreGrilleRecap16"
        Me.lblTitreGrilleRecap16.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleRecap16.TabIndex = 0
        Me.lblTitreGrilleRecap16.Text = "16h |"
        Appearance4.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap18.Appearance = Appearance4
        Me.lblTitreGrilleRecap18.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap18.Location = New System.Drawing.Point(443, 1)
        Me.lblTitreGrilleRecap18.Name = "lblTitreGrilleRecap18"
        Me.lblTitreGrilleRecap18.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleRecap18.TabIndex = 0
        Me.lblTitreGrilleRecap18.Text = "18h |"
        Appearance7.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap20.Appearance = Appearance7
        Me.lblTitreGrilleRecap20.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap20.Location = New System.Drawing.Point(487, 1)
        Me.lblTitreGrilleRecap20.Name = "lblTitreGrilleRecap20"
        Me.lblTitreGrilleRecap20.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleRecap20.TabIndex = 0
        Me.lblTitreGrilleRecap20.Text = "20h |"
        Appearance17.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap22.Appearance = Appearance17
        Me.lblTitreGrilleRecap22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap22.Location = New System.Drawing.Point(530, 1)
        Me.lblTitreGrilleRecap22.Name = "lblTitreGrilleRecap22"
        Me.lblTitreGrilleRecap22.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleRecap22.TabIndex = 0
        Me.lblTitreGrilleRecap22.Text = "22h |"
        Appearance19.ForeColor = System.Drawing.Color.Blue
        Appearance19.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap24.Appearance = Appearance19
        Me.lblTitreGrilleRecap24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrilleRecap24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap24.Location = New System.Drawing.Point(571, 1)
        Me.lblTitreGrilleRecap24.Name = "lblTitreGrilleRecap24"
        Me.lblTitreGrilleRecap24.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrilleRecap24.TabIndex = 0
        Me.lblTitreGrilleRecap24.Text = "24h |"
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(13, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(588, 19)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Cette liste tient compte des droits individuels des personnes et de leurs droits " & _
            "via leurs groupes "
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance22.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance22.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLecteurRecap.Appearance = Appearance22
        Me.cboLecteurRecap.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLecteurRecap.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLecteurRecap.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboLecteurRecap.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboLecteurRecap.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLecteurRecap.Location = New System.Drawing.Point(426, 12)
        Me.cboLecteurRecap.Name = "cboLecteurRecap"
        Me.cboLecteurRecap.Size = New System.Drawing.Size(250, 23)
        Me.cboLecteurRecap.TabIndex = 1
        Me.grdRecap.ActiveCell = Nothing
        Me.grdRecap.ActiveRow = Nothing
        Me.grdRecap.AfficheAjoutPanier = False
        Me.grdRecap.AfficheAucuneDonnee = False
        Me.grdRecap.AfficheExpand = False
        Me.grdRecap.AfficheExportExcel = False
        Me.grdRecap.AfficheExportMail = False
        Me.grdRecap.AfficheImprimer = True
        Me.grdRecap.AfficheLigneActive = False
        Me.grdRecap.AfficheNbLigne = True
        Me.grdRecap.AfficheNbSelect = False
        Me.grdRecap.AfficheRecherche = False
        Me.grdRecap.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRecap.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRecap.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRecap.BackColor = System.Drawing.SystemColors.Control
        Me.grdRecap.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRecap.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRecap.ColonneSelect = Nothing
        Me.grdRecap.ColToSearch = Nothing
        Me.grdRecap.ColumnsSortedByValue = CType(resources.GetObject("grdRecap.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRecap.CreationFilter = Nothing
        Me.grdRecap.DataErrorCellAppearance = Appearance20
        Me.grdRecap.DataSource = Nothing
        Me.grdRecap.DefaultRowHeight = -1
        Me.grdRecap.ExpandDetail = True
        Me.grdRecap.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdRecap.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRecap.LigneActive = 0
        Me.grdRecap.Location = New System.Drawing.Point(12, 60)
        Me.grdRecap.MarqueeText = ""
        Me.grdRecap.ModeEdit = VELRELIA.ControlsLook.ModeEdit.RowEdit
        Me.grdRecap.ModeExpand = VELRELIA.ControlsLook.ModeExpand.All
        Me.grdRecap.Name = "grdRecap"
        Me.grdRecap.NbSelect = 0
        Me.grdRecap.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRecap.RowSelectorWidth = 0
        Me.grdRecap.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRecap.RowSpacingBefore = -1
        Me.grdRecap.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRecap.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRecap.Size = New System.Drawing.Size(784, 470)
        Me.grdRecap.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRecap.TabIndex = 2
        Me.grdRecap.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRecap.ToolTipText = ""
        Me.grdRecap.UnSelectRow = True
        Me.grdRecap.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreRecap.Appearance = Appearance1
        Me.lblTitreRecap.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRecap.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreRecap.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRecap.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreRecap.Name = "lblTitreRecap"
        Me.lblTitreRecap.Size = New System.Drawing.Size(477, 27)
        Me.lblTitreRecap.TabIndex = 0
        Me.lblTitreRecap.Text = "Liste des personnes autorisées au lecteur"
        Me.tabPageLecteur.Controls.Add(Me.lblInfoAccesLibre)
        Me.tabPageLecteur.Controls.Add(Me.chkActiveAntiTimeBack)
        Me.tabPageLecteur.Controls.Add(Me.grpAntiTimeBack)
        Me.tabPageLecteur.Controls.Add(Me.cmdConfigWeb)
        Me.tabPageLecteur.Controls.Add(Me.tabLecteur)
        Me.tabPageLecteur.Controls.Add(Me.grpPhoto)
        Me.tabPageLecteur.Controls.Add(Me.BoutonsLecteur)
        Me.tabPageLecteur.Controls.Add(Me.grdLecteur)
        Me.tabPageLecteur.Controls.Add(Me.cmdLecteurImprimer)
        Me.tabPageLecteur.Controls.Add(Me.lblTitreLecteur)
        Me.tabPageLecteur.Location = New System.Drawing.Point(2, 34)
        Me.tabPageLecteur.Name = "tabPageLecteur"
        Me.tabPageLecteur.Size = New System.Drawing.Size(988, 543)
        '
        'chkActiveAntiTimeBack
        '
        Me.chkActiveAntiTimeBack.AutoSize = True
        Me.chkActiveAntiTimeBack.Enabled = False
        Me.chkActiveAntiTimeBack.Location = New System.Drawing.Point(833, 281)
        Me.chkActiveAntiTimeBack.Name = "chkActiveAntiTimeBack"
        Me.chkActiveAntiTimeBack.Size = New System.Drawing.Size(148, 17)
        Me.chkActiveAntiTimeBack.TabIndex = 6
        Me.chkActiveAntiTimeBack.Text = "Activer AntiTimeBack"
        Me.chkActiveAntiTimeBack.UseVisualStyleBackColor = True
        '
        'grpAntiTimeBack
        '
        Me.grpAntiTimeBack.Controls.Add(Me.numTempsAntiTimeBack)
        Me.grpAntiTimeBack.Controls.Add(Me.Label4)
        Me.grpAntiTimeBack.Enabled = False
        Me.grpAntiTimeBack.Location = New System.Drawing.Point(827, 281)
        Me.grpAntiTimeBack.Name = "grpAntiTimeBack"
        Me.grpAntiTimeBack.Size = New System.Drawing.Size(156, 66)
        Me.grpAntiTimeBack.TabIndex = 9
        Me.grpAntiTimeBack.TabStop = False
        '
        'numTempsAntiTimeBack
        '
        Me.numTempsAntiTimeBack.Location = New System.Drawing.Point(52, 35)
        Me.numTempsAntiTimeBack.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numTempsAntiTimeBack.Name = "numTempsAntiTimeBack"
        Me.numTempsAntiTimeBack.Size = New System.Drawing.Size(57, 21)
        Me.numTempsAntiTimeBack.TabIndex = 7
        Me.numTempsAntiTimeBack.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Temps                sec."
        '
        'cmdConfigWeb
        '
        Me.cmdConfigWeb.Image = CType(resources.GetObject("cmdConfigWeb.Image"), System.Drawing.Image)
        Me.cmdConfigWeb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConfigWeb.Location = New System.Drawing.Point(837, 228)
        Me.cmdConfigWeb.Name = "cmdConfigWeb"
        Me.cmdConfigWeb.Size = New System.Drawing.Size(128, 46)
        Me.cmdConfigWeb.TabIndex = 5
        Me.cmdConfigWeb.Text = "Accéder à la " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "config. Web  "
        Me.cmdConfigWeb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfigWeb.UseVisualStyleBackColor = True
        Me.cmdConfigWeb.Visible = False
        '
        'tabLecteur
        '
        Appearance196.BackColor = System.Drawing.Color.PaleTurquoise
        Appearance196.BackColor2 = System.Drawing.Color.LightSeaGreen
        Appearance196.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop37
        Me.tabLecteur.Appearance = Appearance196
        Me.tabLecteur.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance198.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance198.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabLecteur.ClientAreaAppearance = Appearance198
        Me.tabLecteur.Controls.Add(Me.tabUsageOnglet)
        Me.tabLecteur.Controls.Add(Me.tabPageGrille)
        Me.tabLecteur.Controls.Add(Me.tabPagePouss)
        Me.tabLecteur.Controls.Add(Me.tabPageTimer)
        Me.tabLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabLecteur.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-6)
        Me.tabLecteur.Location = New System.Drawing.Point(40, 78)
        Me.tabLecteur.MinTabWidth = 180
        Me.tabLecteur.Name = "tabLecteur"
        Me.tabLecteur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabLecteur.ScrollButtons = Infragistics.Win.UltraWinTabs.TabScrollButtons.[Default]
        Appearance230.BackColor = System.Drawing.Color.Yellow
        Appearance230.FontData.BoldAsString = "True"
        Me.tabLecteur.SelectedTabAppearance = Appearance230
        Me.tabLecteur.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.cmdGrilleLecteurImprimer, Me.cmdLecteurReprise, Me.cmdLecteurAucun, Me.cmdLecteurTout})
        Me.tabLecteur.SharedControlsPage = Me.tabUsageOnglet
        Me.tabLecteur.Size = New System.Drawing.Size(640, 319)
        Me.tabLecteur.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005Toolbox
        Appearance201.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.tabLecteur.TabHeaderAreaAppearance = Appearance201
        Me.tabLecteur.TabIndex = 3
        UltraTab5.Key = "Grille"
        UltraTab5.TabPage = Me.tabPageGrille
        UltraTab5.Text = "Grille d'activité"
        UltraTab2.Key = "Pouss"
        UltraTab2.TabPage = Me.tabPagePouss
        UltraTab2.Text = "Bouton poussoir"
        UltraTab6.Key = "Timer"
        UltraTab6.TabPage = Me.tabPageTimer
        UltraTab6.Text = "Contrôle annexe"
        Me.tabLecteur.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab5, UltraTab2, UltraTab6})
        Me.tabLecteur.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabLecteur.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'tabUsageOnglet
        '
        Me.tabUsageOnglet.Controls.Add(Me.cmdGrilleLecteurImprimer)
        Me.tabUsageOnglet.Controls.Add(Me.cmdLecteurReprise)
        Me.tabUsageOnglet.Controls.Add(Me.cmdLecteurAucun)
        Me.tabUsageOnglet.Controls.Add(Me.cmdLecteurTout)
        Me.tabUsageOnglet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabUsageOnglet.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabUsageOnglet.Name = "tabUsageOnglet"
        Me.tabUsageOnglet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabUsageOnglet.Size = New System.Drawing.Size(636, 296)
        '
        'cmdGrilleLecteurImprimer
        '
        Me.cmdGrilleLecteurImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrilleLecteurImprimer.Location = New System.Drawing.Point(554, 44)
        Me.cmdGrilleLecteurImprimer.Name = "cmdGrilleLecteurImprimer"
        Me.cmdGrilleLecteurImprimer.Size = New System.Drawing.Size(79, 32)
        Me.cmdGrilleLecteurImprimer.TabIndex = 4
        '
        'cmdLecteurReprise
        '
        Appearance240.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdLecteurReprise.Appearance = Appearance240
        Me.cmdLecteurReprise.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdLecteurReprise.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdLecteurReprise.Location = New System.Drawing.Point(5, 49)
        Me.cmdLecteurReprise.Name = "cmdLecteurReprise"
        Me.cmdLecteurReprise.Size = New System.Drawing.Size(180, 28)
        Me.cmdLecteurReprise.TabIndex = 1
        Me.cmdLecteurReprise.Text = "Reprendre une grille existante"
        '
        'cmdLecteurAucun
        '
        Appearance39.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdLecteurAucun.Appearance = Appearance39
        Me.cmdLecteurAucun.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdLecteurAucun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdLecteurAucun.Location = New System.Drawing.Point(191, 49)
        Me.cmdLecteurAucun.Name = "cmdLecteurAucun"
        Me.cmdLecteurAucun.Size = New System.Drawing.Size(65, 28)
        Me.cmdLecteurAucun.TabIndex = 2
        Me.cmdLecteurAucun.Text = "Aucun"
        '
        'cmdLecteurTout
        '
        Appearance133.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.cmdLecteurTout.Appearance = Appearance133
        Me.cmdLecteurTout.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdLecteurTout.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdLecteurTout.Location = New System.Drawing.Point(262, 49)
        Me.cmdLecteurTout.Name = "cmdLecteurTout"
        Me.cmdLecteurTout.Size = New System.Drawing.Size(65, 28)
        Me.cmdLecteurTout.TabIndex = 131
        Me.cmdLecteurTout.Text = "Tout"
        '
        'grpPhoto
        '
        Me.grpPhoto.BackColor = System.Drawing.Color.Transparent
        Me.grpPhoto.Controls.Add(Me.pctApercu)
        Me.grpPhoto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPhoto.Location = New System.Drawing.Point(827, 358)
        Me.grpPhoto.Name = "grpPhoto"
        Me.grpPhoto.Size = New System.Drawing.Size(156, 174)
        Me.grpPhoto.TabIndex = 0
        Me.grpPhoto.TabStop = False
        Me.grpPhoto.Text = "Photo du lecteur"
        '
        'pctApercu
        '
        Me.pctApercu.BackColor = System.Drawing.Color.Transparent
        Me.pctApercu.Image = CType(resources.GetObject("pctApercu.Image"), System.Drawing.Image)
        Me.pctApercu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pctApercu.Location = New System.Drawing.Point(12, 34)
        Me.pctApercu.Name = "pctApercu"
        Me.pctApercu.Size = New System.Drawing.Size(120, 125)
        Me.pctApercu.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pctApercu.TabIndex = 126
        Me.pctApercu.TabStop = False
        '
        'BoutonsLecteur
        '
        Me.BoutonsLecteur.Ajout = True
        Me.BoutonsLecteur.AjoutEnabled = True
        Me.BoutonsLecteur.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsLecteur.Cancel = False
        Me.BoutonsLecteur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsLecteur.Location = New System.Drawing.Point(837, 52)
        Me.BoutonsLecteur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.RowEdit
        Me.BoutonsLecteur.Modification = True
        Me.BoutonsLecteur.ModificationEnabled = True
        Me.BoutonsLecteur.Name = "BoutonsLecteur"
        Me.BoutonsLecteur.Size = New System.Drawing.Size(78, 98)
        Me.BoutonsLecteur.Suppression = True
        Me.BoutonsLecteur.SuppressionEnabled = True
        Me.BoutonsLecteur.TabIndex = 2
        Me.BoutonsLecteur.TextAjouter = "Ajouter"
        Me.BoutonsLecteur.TextAnnuler = "Annuler"
        Me.BoutonsLecteur.TextModifier = "Modifier"
        Me.BoutonsLecteur.TextSupprimer = "Supprimer"
        '
        'grdLecteur
        '
        Me.grdLecteur.ActiveCell = Nothing
        Me.grdLecteur.ActiveRow = Nothing
        Me.grdLecteur.AfficheAjoutPanier = False
        Me.grdLecteur.AfficheAucuneDonnee = False
        Me.grdLecteur.AfficheExpand = False
        Me.grdLecteur.AfficheExportExcel = False
        Me.grdLecteur.AfficheExportMail = False
        Me.grdLecteur.AfficheImprimer = False
        Me.grdLecteur.AfficheLigneActive = False
        Me.grdLecteur.AfficheNbLigne = True
        Me.grdLecteur.AfficheNbSelect = False
        Me.grdLecteur.AfficheRecherche = False
        Me.grdLecteur.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdLecteur.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdLecteur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdLecteur.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdLecteur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdLecteur.ColonneSelect = Nothing
        Me.grdLecteur.ColToSearch = Nothing
        Me.grdLecteur.ColumnsSortedByValue = CType(resources.GetObject("grdLecteur.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdLecteur.CreationFilter = Nothing
        Me.grdLecteur.DataErrorCellAppearance = Appearance24
        Me.grdLecteur.DataSource = Nothing
        Me.grdLecteur.DefaultRowHeight = -1
        Me.grdLecteur.ExpandDetail = True
        Me.grdLecteur.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdLecteur.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdLecteur.LigneActive = 0
        Me.grdLecteur.Location = New System.Drawing.Point(12, 60)
        Me.grdLecteur.MarqueeText = ""
        Me.grdLecteur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.RowEdit
        Me.grdLecteur.ModeExpand = VELRELIA.ControlsLook.ModeExpand.All
        Me.grdLecteur.Name = "grdLecteur"
        Me.grdLecteur.NbSelect = 0
        Me.grdLecteur.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdLecteur.RowSelectorWidth = 0
        Me.grdLecteur.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdLecteur.RowSpacingBefore = -1
        Me.grdLecteur.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdLecteur.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdLecteur.Size = New System.Drawing.Size(809, 470)
        Me.grdLecteur.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdLecteur.TabIndex = 1
        Me.grdLecteur.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdLecteur.ToolTipText = ""
        Me.grdLecteur.UnSelectRow = True
        Me.grdLecteur.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdLecteurImprimer
        '
        Me.cmdLecteurImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdLecteurImprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdLecteurImprimer.Location = New System.Drawing.Point(837, 172)
        Me.cmdLecteurImprimer.Name = "cmdLecteurImprimer"
        Me.cmdLecteurImprimer.Size = New System.Drawing.Size(78, 34)
        Me.cmdLecteurImprimer.TabIndex = 4
        UltraToolTipInfo2.ToolTipText = "Imprime la liste des Lecteurs."
        Me.ToolTip.SetUltraToolTip(Me.cmdLecteurImprimer, UltraToolTipInfo2)
        '
        'lblTitreLecteur
        '
        Appearance23.BackColor = System.Drawing.Color.Transparent
        Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreLecteur.Appearance = Appearance23
        Me.lblTitreLecteur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLecteur.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLecteur.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreLecteur.Name = "lblTitreLecteur"
        Me.lblTitreLecteur.Size = New System.Drawing.Size(359, 27)
        Me.lblTitreLecteur.TabIndex = 0
        Me.lblTitreLecteur.Text = "Configuration des lecteurs d'accès"
        Me.tabPageAutorisation.Controls.Add(Me.pnlGrilleHote1)
        Me.tabPageAutorisation.Controls.Add(Me.Label3)
        Me.tabPageAutorisation.Controls.Add(Me.BoutonsAutorisationHote)
        Me.tabPageAutorisation.Controls.Add(Me.cboAutorisationLecteur)
        Me.tabPageAutorisation.Controls.Add(Me.grdAutorisationHote)
        Me.tabPageAutorisation.Controls.Add(Me.lblTitreAutorisation)
        Me.tabPageAutorisation.Controls.Add(Me.cmdAutorisationImprimer)
        Me.tabPageAutorisation.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAutorisation.Name = "tabPageAutorisation"
        Me.tabPageAutorisation.Size = New System.Drawing.Size(988, 543)
        '
        'pnlGrilleHote1
        '
        Me.pnlGrilleHote1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrilleHote1.Controls.Add(Me.cmdAutorisationReprise)
        Me.pnlGrilleHote1.Controls.Add(Me.cmdAutorisationAucun)
        Me.pnlGrilleHote1.Controls.Add(Me.cmdAutorisationTout)
        Me.pnlGrilleHote1.Controls.Add(Me.pnlGrilleHote2)
        Me.pnlGrilleHote1.Location = New System.Drawing.Point(25, 82)
        Me.pnlGrilleHote1.Name = "pnlGrilleHote1"
        Me.pnlGrilleHote1.Size = New System.Drawing.Size(650, 260)
        Me.pnlGrilleHote1.TabIndex = 14
        '
        'cmdAutorisationReprise
        '
        Appearance72.Image = CType(resources.GetObject("Appearance78.Image"), Object)
        Me.cmdAutorisationReprise.Appearance = Appearance72
        Me.cmdAutorisationReprise.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdAutorisationReprise.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAutorisationReprise.Location = New System.Drawing.Point(5, 7)
        Me.cmdAutorisationReprise.Name = "cmdAutorisationReprise"
        Me.cmdAutorisationReprise.Size = New System.Drawing.Size(180, 28)
        Me.cmdAutorisationReprise.TabIndex = 132
        Me.cmdAutorisationReprise.Text = "Reprendre une grille existante"
        '
        'cmdAutorisationAucun
        '
        Appearance78.Image = CType(resources.GetObject("Appearance79.Image"), Object)
        Me.cmdAutorisationAucun.Appearance = Appearance78
        Me.cmdAutorisationAucun.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdAutorisationAucun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAutorisationAucun.Location = New System.Drawing.Point(191, 7)
        Me.cmdAutorisationAucun.Name = "cmdAutorisationAucun"
        Me.cmdAutorisationAucun.Size = New System.Drawing.Size(65, 28)
        Me.cmdAutorisationAucun.TabIndex = 133
        Me.cmdAutorisationAucun.Text = "Aucun"
        '
        'cmdAutorisationTout
        '
        Appearance79.Image = CType(resources.GetObject("Appearance80.Image"), Object)
        Me.cmdAutorisationTout.Appearance = Appearance79
        Me.cmdAutorisationTout.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdAutorisationTout.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAutorisationTout.Location = New System.Drawing.Point(262, 7)
        Me.cmdAutorisationTout.Name = "cmdAutorisationTout"
        Me.cmdAutorisationTout.Size = New System.Drawing.Size(65, 28)
        Me.cmdAutorisationTout.TabIndex = 134
        Me.cmdAutorisationTout.Text = "Tout"
        '
        'pnlGrilleHote2
        '
        Me.pnlGrilleHote2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrilleHote2.Controls.Add(Me.GrilleHote)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHoteDim)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHoteSam)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHoteVen)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHoteJeu)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHoteMer)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHoteMar)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHoteLun)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote0)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote2)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote4)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote6)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote8)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote10)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote12)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote14)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote16)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote18)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote20)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote22)
        Me.pnlGrilleHote2.Controls.Add(Me.lblTitreGrilleHote24)
        Me.pnlGrilleHote2.Location = New System.Drawing.Point(5, 42)
        Me.pnlGrilleHote2.Name = "pnlGrilleHote2"
        Me.pnlGrilleHote2.Size = New System.Drawing.Size(621, 210)
        Me.pnlGrilleHote2.TabIndex = 4
        '
        'GrilleHote
        '
        Me.GrilleHote.AllowDrop = True
        Me.GrilleHote.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GrilleHote.BackColor = System.Drawing.Color.Transparent
        Me.GrilleHote.BeginTime = "00:00"
        Me.GrilleHote.BoutonVisible = True
        Me.GrilleHote.Location = New System.Drawing.Point(62, 24)
        Me.GrilleHote.Name = "GrilleHote"
        Me.GrilleHote.NbJours = 7
        Me.GrilleHote.NbMinuteSection = 15
        Me.GrilleHote.NbSections = 96
        Me.GrilleHote.Regroupements = 4
        Me.GrilleHote.Size = New System.Drawing.Size(550, 174)
        Me.GrilleHote.SpaceGroup = 2
        Me.GrilleHote.SpaceJour = 2
        Me.GrilleHote.TabIndex = 1
        Me.GrilleHote.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.GrilleHote.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitreGrilleHoteDim
        '
        Appearance80.ForeColor = System.Drawing.Color.Black
        Appearance80.TextHAlignAsString = "Left"
        Appearance80.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleHoteDim.Appearance = Appearance80
        Me.lblTitreGrilleHoteDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleHoteDim.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleHoteDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleHoteDim.Location = New System.Drawing.Point(8, 174)
        Me.lblTitreGrilleHoteDim.Name = "lblTitreGrilleHoteDim"
        Me.lblTitreGrilleHoteDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleHoteDim.TabIndex = 0
        Me.lblTitreGrilleHoteDim.Text = "Dimanche"
        '
        'lblTitreGrilleHoteSam
        '
        Appearance82.ForeColor = System.Drawing.Color.Black
        Appearance82.TextHAlignAsString = "Left"
        Appearance82.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleHoteSam.Appearance = Appearance82
        Me.lblTitreGrilleHoteSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleHoteSam.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleHoteSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleHoteSam.Location = New System.Drawing.Point(8, 149)
        Me.lblTitreGrilleHoteSam.Name = "lblTitreGrilleHoteSam"
        Me.lblTitreGrilleHoteSam.Size = New System.Drawing.Size(44, 18)
        Me.lblTitreGrilleHoteSam.TabIndex = 0
        Me.lblTitreGrilleHoteSam.Text = "Samedi"
        '
        'lblTitreGrilleHoteVen
        '
        Appearance81.ForeColor = System.Drawing.Color.Black
        Appearance81.TextHAlignAsString = "Left"
        Appearance81.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleHoteVen.Appearance = Appearance81
        Me.lblTitreGrilleHoteVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleHoteVen.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleHoteVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleHoteVen.Location = New System.Drawing.Point(8, 124)
        Me.lblTitreGrilleHoteVen.Name = "lblTitreGrilleHoteVen"
        Me.lblTitreGrilleHoteVen.Size = New System.Drawing.Size(52, 18)
        Me.lblTitreGrilleHoteVen.TabIndex = 0
        Me.lblTitreGrilleHoteVen.Text = "Vendredi"
        '
        'lblTitreGrilleHoteJeu
        '
        Appearance91.ForeColor = System.Drawing.Color.Black
        Appearance91.TextHAlignAsString = "Left"
        Appearance91.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleHoteJeu.Appearance = Appearance91
        Me.lblTitreGrilleHoteJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleHoteJeu.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleHoteJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleHoteJeu.Location = New System.Drawing.Point(8, 99)
        Me.lblTitreGrilleHoteJeu.Name = "lblTitreGrilleHoteJeu"
        Me.lblTitreGrilleHoteJeu.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleHoteJeu.TabIndex = 0
        Me.lblTitreGrilleHoteJeu.Text = "Jeudi"
        '
        'lblTitreGrilleHoteMer
        '
        Appearance77.ForeColor = System.Drawing.Color.Black
        Appearance77.TextHAlignAsString = "Left"
        Appearance77.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleHoteMer.Appearance = Appearance77
        Me.lblTitreGrilleHoteMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleHoteMer.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleHoteMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleHoteMer.Location = New System.Drawing.Point(8, 74)
        Me.lblTitreGrilleHoteMer.Name = "lblTitreGrilleHoteMer"
        Me.lblTitreGrilleHoteMer.Size = New System.Drawing.Size(49, 18)
        Me.lblTitreGrilleHoteMer.TabIndex = 0
        Me.lblTitreGrilleHoteMer.Text = "Mercredi"
        '
        'lblTitreGrilleHoteMar
        '
        Appearance75.ForeColor = System.Drawing.Color.Black
        Appearance75.TextHAlignAsString = "Left"
        Appearance75.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleHoteMar.Appearance = Appearance75
        Me.lblTitreGrilleHoteMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleHoteMar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleHoteMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleHoteMar.Location = New System.Drawing.Point(8, 49)
        Me.lblTitreGrilleHoteMar.Name = "lblTitreGrilleHoteMar"
        Me.lblTitreGrilleHoteMar.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleHoteMar.TabIndex = 0
        Me.lblTitreGrilleHoteMar.Text = "Mardi"
        '
        'lblTitreGrilleHoteLun
        '
        Appearance74.ForeColor = System.Drawing.Color.Black
        Appearance74.TextHAlignAsString = "Left"
        Appearance74.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleHoteLun.Appearance = Appearance74
        Me.lblTitreGrilleHoteLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleHoteLun.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleHoteLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleHoteLun.Location = New System.Drawing.Point(8, 24)
        Me.lblTitreGrilleHoteLun.Name = "lblTitreGrilleHoteLun"
        Me.lblTitreGrilleHoteLun.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleHoteLun.TabIndex = 0
        Me.lblTitreGrilleHoteLun.Text = "Lundi"
        '
        'lblTitreGrilleHote0
        '
        Appearance96.ForeColor = System.Drawing.Color.Blue
        Appearance96.TextHAlignAsString = "Center"
        Me.lblTitreGrilleHote0.Appearance = Appearance96
        Me.lblTitreGrilleHote0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrilleHote0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleHote0.Location = New System.Drawing.Point(50, 1)
        Me.lblTitreGrilleHote0.Name = "lblTitreGrilleHote0"
        Me.lblTitreGrilleHote0.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrilleHote0.TabIndex = 0
        Me.lblTitreGrilleHote0.Text = "0h |"
    End Sub

End Class
