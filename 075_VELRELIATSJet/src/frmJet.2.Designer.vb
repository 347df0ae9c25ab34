Imports VELRELIA.ControlsLook
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Conversion.Conversion
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinTabControl


Partial Class frmJet
    Inherits VELRELIA.Forms.FormTS


    <DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJet))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Annule les ventes sélectionnées du Kiosk", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionne toutes les ventes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Valide la sélection des ventes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblDefCarteAttribution3.Size = New System.Drawing.Size(105, 18)
        Me.lblDefCarteAttribution3.TabIndex = 62
        Me.lblDefCarteAttribution3.Text = " 100-200; 510-800"
        Me.txtSerieAttribution.Enabled = False
        Me.txtSerieAttribution.Location = New System.Drawing.Point(107, 128)
        Me.txtSerieAttribution.MaxLength = 0
        Me.txtSerieAttribution.Multiline = True
        Me.txtSerieAttribution.Name = "txtSerieAttribution"
        Me.txtSerieAttribution.Size = New System.Drawing.Size(165, 38)
        Me.txtSerieAttribution.TabIndex = 64
        Me.optCarteAttribution.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCarteAttribution.CheckedIndex = 0
        Me.optCarteAttribution.ItemOrigin = New System.Drawing.Point(0, -10)
        ValueListItem1.DataValue = "toute"
        ValueListItem1.DisplayText = "Toutes les cartes vendues et consommées"
        ValueListItem2.DataValue = "serie"
        ValueListItem2.DisplayText = "Série"
        ValueListItem3.DataValue = "de_a"
        ValueListItem3.DisplayText = "de la carte"
        Me.optCarteAttribution.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optCarteAttribution.ItemSpacingVertical = 30
        Me.optCarteAttribution.Location = New System.Drawing.Point(21, 91)
        Me.optCarteAttribution.Name = "optCarteAttribution"
        Me.optCarteAttribution.Size = New System.Drawing.Size(293, 130)
        Me.optCarteAttribution.TabIndex = 63
        Me.optCarteAttribution.Text = "Toutes les cartes vendues et consommées"
        Appearance33.ForeColor = System.Drawing.Color.Black
        Appearance33.ForeColorDisabled = System.Drawing.Color.Black
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.TextVAlignAsString = "Middle"
        Me.lblDefCarteAttribution2.Appearance = Appearance33
        Me.lblDefCarteAttribution2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDefCarteAttribution2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefCarteAttribution2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDefCarteAttribution2.Location = New System.Drawing.Point(54, 48)
        Me.lblDefCarteAttribution2.Name = "lblDefCarteAttribution2"
        Me.lblDefCarteAttribution2.Size = New System.Drawing.Size(42, 16)
        Me.lblDefCarteAttribution2.TabIndex = 60
        Me.lblDefCarteAttribution2.Text = "Saisir :"
        Me.lblTexteInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblTexteInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexteInfo.Location = New System.Drawing.Point(43, 24)
        Me.lblTexteInfo.Name = "lblTexteInfo"
        Me.lblTexteInfo.Size = New System.Drawing.Size(379, 90)
        Me.lblTexteInfo.TabIndex = 58
        Me.lblTexteInfo.Text = resources.GetString("lblTexteInfo.Text")
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance34
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(14, 20)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 59
        Me.BoutonsJetDistrib.Ajout = True
        Me.BoutonsJetDistrib.AjoutEnabled = True
        Me.BoutonsJetDistrib.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsJetDistrib.Cancel = False
        Me.BoutonsJetDistrib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsJetDistrib.Location = New System.Drawing.Point(423, 80)
        Me.BoutonsJetDistrib.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Html
        Me.BoutonsJetDistrib.Modification = True
        Me.BoutonsJetDistrib.ModificationEnabled = True
        Me.BoutonsJetDistrib.Name = "BoutonsJetDistrib"
        Me.BoutonsJetDistrib.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsJetDistrib.Suppression = True
        Me.BoutonsJetDistrib.SuppressionEnabled = True
        Me.BoutonsJetDistrib.TabIndex = 2
        Me.BoutonsJetDistrib.TextAjouter = "Ajouter"
        Me.BoutonsJetDistrib.TextAnnuler = "Annuler"
        Me.BoutonsJetDistrib.TextModifier = "Modifier"
        Me.BoutonsJetDistrib.TextSupprimer = "Supprimer"
        Me.grdJetDistrib.ActiveCell = Nothing
        Me.grdJetDistrib.ActiveRow = Nothing
        Me.grdJetDistrib.AfficheAjoutPanier = False
        Me.grdJetDistrib.AfficheAucuneDonnee = False
        Me.grdJetDistrib.AfficheExpand = False
        Me.grdJetDistrib.AfficheExportExcel = False
        Me.grdJetDistrib.AfficheExportMail = False
        Me.grdJetDistrib.AfficheImprimer = False
        Me.grdJetDistrib.AfficheLigneActive = False
        Me.grdJetDistrib.AfficheNbLigne = True
        Me.grdJetDistrib.AfficheNbSelect = False
        Me.grdJetDistrib.AfficheRecherche = False
        Me.grdJetDistrib.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdJetDistrib.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdJetDistrib.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdJetDistrib.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdJetDistrib.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdJetDistrib.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdJetDistrib.ColonneSelect = Nothing
        Me.grdJetDistrib.ColToSearch = Nothing
        Me.grdJetDistrib.ColumnsSortedByValue = CType(resources.GetObject("grdJetDistrib.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdJetDistrib.CreationFilter = Nothing
        Me.grdJetDistrib.DataErrorCellAppearance = Appearance35
        Me.grdJetDistrib.DataSource = Nothing
        Me.grdJetDistrib.DefaultRowHeight = -1
        Me.grdJetDistrib.ExpandDetail = True
        Me.grdJetDistrib.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdJetDistrib.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdJetDistrib.LigneActive = 0
        Me.grdJetDistrib.Location = New System.Drawing.Point(10, 87)
        Me.grdJetDistrib.MarqueeText = ""
        Me.grdJetDistrib.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Html
        Me.grdJetDistrib.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Simple
        Me.grdJetDistrib.Name = "grdJetDistrib"
        Me.grdJetDistrib.NbSelect = 0
        Me.grdJetDistrib.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdJetDistrib.RowSelectorWidth = 0
        Me.grdJetDistrib.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdJetDistrib.RowSpacingBefore = -1
        Me.grdJetDistrib.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdJetDistrib.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdJetDistrib.Size = New System.Drawing.Size(393, 425)
        Me.grdJetDistrib.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdJetDistrib.TabIndex = 1
        Me.grdJetDistrib.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdJetDistrib.ToolTipText = ""
        Me.grdJetDistrib.UnSelectRow = True
        Me.grdJetDistrib.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.cboConfigEtab.ActiveRow = Nothing
        Me.cboConfigEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboConfigEtab.ConfigCommune = False
        Me.cboConfigEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboConfigEtab.Location = New System.Drawing.Point(345, 10)
        Me.cboConfigEtab.Name = "cboConfigEtab"
        Me.cboConfigEtab.SelectedRow = Nothing
        Me.cboConfigEtab.Size = New System.Drawing.Size(276, 23)
        Me.cboConfigEtab.TabIndex = 1
        Me.cboConfigEtab.ToujoursVisible = False
        Me.cboConfigEtab.Value = Nothing
        Me.cboConfigEtab.Visible = False
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(10, 10)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(343, 24)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Configuration des distributeurs"
        Me.tabConfiguration.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance36.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance36.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabConfiguration.ClientAreaAppearance = Appearance36
        Me.tabConfiguration.Controls.Add(Me.UltraTabSharedControlsPage5)
        Me.tabConfiguration.Controls.Add(Me.UltraTabPageControl1)
        Me.tabConfiguration.Location = New System.Drawing.Point(419, 309)
        Me.tabConfiguration.MinTabWidth = 96
        Me.tabConfiguration.Name = "tabConfiguration"
        Me.tabConfiguration.SharedControlsPage = Me.UltraTabSharedControlsPage5
        Me.tabConfiguration.Size = New System.Drawing.Size(103, 161)
        Me.tabConfiguration.TabIndex = 1
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Distributeurs"
        Me.tabConfiguration.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.tabConfiguration.Visible = False
        Me.UltraTabSharedControlsPage5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage5.Name = "UltraTabSharedControlsPage5"
        Me.UltraTabSharedControlsPage5.Size = New System.Drawing.Size(99, 135)
        Me.UltraTabPageControl2.Controls.Add(Me.Label16)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPictureBox1)
        Me.UltraTabPageControl2.Controls.Add(Me.cmdKioskPurge)
        Me.UltraTabPageControl2.Controls.Add(Me.cmdKioskSelectAll)
        Me.UltraTabPageControl2.Controls.Add(Me.cmdKioskVente)
        Me.UltraTabPageControl2.Controls.Add(Me.Label15)
        Me.UltraTabPageControl2.Controls.Add(Me.Label14)
        Me.UltraTabPageControl2.Controls.Add(Me.Label13)
        Me.UltraTabPageControl2.Controls.Add(Me.grdJetDispo)
        Me.UltraTabPageControl2.Controls.Add(Me.grdJetKiosk)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1002, 545)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(467, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(490, 43)
        Me.Label16.TabIndex = 136
        Me.Label16.Text = "Lorsque le Kiosk distribue des cartes déjà activées, elles sont vendues sans conna" & _
            "ître leurs numéros." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Il faut donc ici, associer les cartes non vendues avec celle du Kio" & _
            "sk." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance32
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(441, 7)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 32)
        Me.UltraPictureBox1.TabIndex = 137
        Appearance91.Image = CType(resources.GetObject("Appearance91.Image"), Object)
        Me.cmdKioskPurge.Appearance = Appearance91
        Me.cmdKioskPurge.BackColor = System.Drawing.Color.Transparent
        Me.cmdKioskPurge.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdKioskPurge.Location = New System.Drawing.Point(358, 452)
        Me.cmdKioskPurge.Name = "cmdKioskPurge"
        Me.cmdKioskPurge.Size = New System.Drawing.Size(93, 55)
        Me.cmdKioskPurge.TabIndex = 135
        Me.cmdKioskPurge.Text = "Supprimer les ventes Kiosk"
        UltraToolTipInfo9.ToolTipText = "Annule les ventes sélectionnées du Kiosk"
        Me.ToolTip.SetUltraToolTip(Me.cmdKioskPurge, UltraToolTipInfo9)
        Appearance90.Image = CType(resources.GetObject("Appearance92.Image"), Object)
        Me.cmdKioskSelectAll.Appearance = Appearance90
        Me.cmdKioskSelectAll.BackColor = System.Drawing.Color.Transparent
        Me.cmdKioskSelectAll.ImageSize = New System.Drawing.Size(13, 13)
        Me.cmdKioskSelectAll.Location = New System.Drawing.Point(358, 403)
        Me.cmdKioskSelectAll.Name = "cmdKioskSelectAll"
        Me.cmdKioskSelectAll.Size = New System.Drawing.Size(93, 42)
        Me.cmdKioskSelectAll.TabIndex = 134
        Me.cmdKioskSelectAll.Text = "Tout sélectionner"
        UltraToolTipInfo8.ToolTipText = "Sélectionne toutes les ventes"
        Me.ToolTip.SetUltraToolTip(Me.cmdKioskSelectAll, UltraToolTipInfo8)
        Appearance37.Image = CType(resources.GetObject("Appearance93.Image"), Object)
        Me.cmdKioskVente.Appearance = Appearance37
        Me.cmdKioskVente.BackColor = System.Drawing.Color.Transparent
        Me.cmdKioskVente.ImageSize = New System.Drawing.Size(13, 13)
        Me.cmdKioskVente.Location = New System.Drawing.Point(358, 73)
        Me.cmdKioskVente.Name = "cmdKioskVente"
        Me.cmdKioskVente.Size = New System.Drawing.Size(93, 42)
        Me.cmdKioskVente.TabIndex = 134
        Me.cmdKioskVente.Text = "Valider la vente"
        UltraToolTipInfo7.ToolTipText = "Valide la sélection des ventes"
        Me.ToolTip.SetUltraToolTip(Me.cmdKioskVente, UltraToolTipInfo7)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(24, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(386, 15)
        Me.Label15.TabIndex = 59
        Me.Label15.Text = "Liste des cartes jetables disponibles."
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(467, 60)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(386, 15)
        Me.Label14.TabIndex = 59
        Me.Label14.Text = "Liste des cartes jetables vendues au Kiosk."
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(24, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(314, 42)
        Me.Label13.TabIndex = 59
        Me.Label13.Text = "Elles doivent être activées au même tarif déjeuner que le Kiosk, pour l'application" & _
            " Self. "
        Me.grdJetDispo.ActiveCell = Nothing
        Me.grdJetDispo.ActiveRow = Nothing
        Me.grdJetDispo.AfficheAjoutPanier = False
        Me.grdJetDispo.AfficheAucuneDonnee = False
        Me.grdJetDispo.AfficheExpand = False
        Me.grdJetDispo.AfficheExportExcel = False
        Me.grdJetDispo.AfficheExportMail = False
        Me.grdJetDispo.AfficheImprimer = False
        Me.grdJetDispo.AfficheLigneActive = False
        Me.grdJetDispo.AfficheNbLigne = True
        Me.grdJetDispo.AfficheNbSelect = False
        Me.grdJetDispo.AfficheRecherche = False
        Me.grdJetDispo.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdJetDispo.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdJetDispo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdJetDispo.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdJetDispo.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdJetDispo.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdJetDispo.ColonneSelect = Nothing
        Me.grdJetDispo.ColToSearch = Nothing
        Me.grdJetDispo.ColumnsSortedByValue = CType(resources.GetObject("grdJetDispo.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdJetDispo.CreationFilter = Nothing
        Me.grdJetDispo.DataErrorCellAppearance = Appearance38
        Me.grdJetDispo.DataSource = Nothing
        Me.grdJetDispo.DefaultRowHeight = -1
        Me.grdJetDispo.ExpandDetail = True
        Me.grdJetDispo.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdJetDispo.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdJetDispo.LigneActive = 0
        Me.grdJetDispo.Location = New System.Drawing.Point(27, 80)
        Me.grdJetDispo.MarqueeText = ""
        Me.grdJetDispo.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Html
        Me.grdJetDispo.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Simple
        Me.grdJetDispo.Name = "grdJetDispo"
        Me.grdJetDispo.NbSelect = 0
        Me.grdJetDispo.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdJetDispo.RowSelectorWidth = 0
        Me.grdJetDispo.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdJetDispo.RowSpacingBefore = -1
        Me.grdJetDispo.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdJetDispo.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdJetDispo.Size = New System.Drawing.Size(311, 425)
        Me.grdJetDispo.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdJetDispo.TabIndex = 3
        Me.grdJetDispo.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdJetDispo.ToolTipText = ""
        Me.grdJetDispo.UnSelectRow = True
        Me.grdJetDispo.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.grdJetKiosk.ActiveCell = Nothing
        Me.grdJetKiosk.ActiveRow = Nothing
        Me.grdJetKiosk.AfficheAjoutPanier = False
        Me.grdJetKiosk.AfficheAucuneDonnee = False
        Me.grdJetKiosk.AfficheExpand = False
        Me.grdJetKiosk.AfficheExportExcel = False
        Me.grdJetKiosk.AfficheExportMail = False
        Me.grdJetKiosk.AfficheImprimer = False
        Me.grdJetKiosk.AfficheLigneActive = False
        Me.grdJetKiosk.AfficheNbLigne = True
        Me.grdJetKiosk.AfficheNbSelect = False
        Me.grdJetKiosk.AfficheRecherche = False
        Me.grdJetKiosk.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdJetKiosk.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdJetKiosk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdJetKiosk.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdJetKiosk.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdJetKiosk.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdJetKiosk.ColonneSelect = Nothing
        Me.grdJetKiosk.ColToSearch = Nothing
        Me.grdJetKiosk.ColumnsSortedByValue = CType(resources.GetObject("grdJetKiosk.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdJetKiosk.CreationFilter = Nothing
        Me.grdJetKiosk.DataErrorCellAppearance = Appearance54
        Me.grdJetKiosk.DataSource = Nothing
        Me.grdJetKiosk.DefaultRowHeight = -1
        Me.grdJetKiosk.ExpandDetail = True
        Me.grdJetKiosk.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdJetKiosk.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdJetKiosk.LigneActive = 0
        Me.grdJetKiosk.Location = New System.Drawing.Point(470, 80)
        Me.grdJetKiosk.MarqueeText = ""
        Me.grdJetKiosk.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Html
        Me.grdJetKiosk.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Simple
        Me.grdJetKiosk.Name = "grdJetKiosk"
        Me.grdJetKiosk.NbSelect = 0
        Me.grdJetKiosk.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdJetKiosk.RowSelectorWidth = 0
        Me.grdJetKiosk.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdJetKiosk.RowSpacingBefore = -1
        Me.grdJetKiosk.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdJetKiosk.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdJetKiosk.Size = New System.Drawing.Size(516, 425)
        Me.grdJetKiosk.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdJetKiosk.TabIndex = 2
        Me.grdJetKiosk.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdJetKiosk.ToolTipText = ""
        Me.grdJetKiosk.UnSelectRow = True
        Me.grdJetKiosk.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabJet.Appearance = Appearance1
        Me.tabJet.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance73.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance73.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.tabJet.ClientAreaAppearance = Appearance73
        Me.tabJet.Controls.Add(Me.tabPageFiche)
        Me.tabJet.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabJet.Controls.Add(Me.tabPageHistorique)
        Me.tabJet.Controls.Add(Me.tabPageEdition)
        Me.tabJet.Controls.Add(Me.tabPageConfiguration)
        Me.tabJet.Controls.Add(Me.UltraTabPageControl2)
        Me.tabJet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabJet.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabJet.Location = New System.Drawing.Point(0, 0)
        Me.tabJet.MinTabWidth = 120
        Me.tabJet.Name = "tabJet"
        Appearance72.BackColor = System.Drawing.Color.White
        Appearance72.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance72.FontData.BoldAsString = "True"
        Appearance72.FontData.Name = "Trebuchet MS"
        Appearance72.FontData.SizeInPoints = 10.0!
        Me.tabJet.SelectedTabAppearance = Appearance72
        Me.tabJet.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabJet.Size = New System.Drawing.Size(1006, 581)
        Me.tabJet.TabIndex = 1
        UltraTab2.Key = "Fiche"
        UltraTab2.TabPage = Me.tabPageFiche
        UltraTab2.Text = "Fiches"
        UltraTab3.Key = "Historique"
        UltraTab3.TabPage = Me.tabPageHistorique
        UltraTab3.Text = "Historique"
        UltraTab4.Key = "Edition"
        UltraTab4.TabPage = Me.tabPageEdition
        UltraTab4.Text = "Editions"
        UltraTab5.Key = "Configuration"
        UltraTab5.TabPage = Me.tabPageConfiguration
        UltraTab5.Text = "Distributeurs"
        UltraTab6.Key = "Kiosk"
        UltraTab6.TabPage = Me.UltraTabPageControl2
        UltraTab6.Text = "Vente Kiosk"
        Me.tabJet.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6})
        Me.tabJet.TabSize = New System.Drawing.Size(0, 30)
        Me.tabJet.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 545)
        Appearance93.ForeColor = System.Drawing.Color.Black
        Appearance93.ForeColorDisabled = System.Drawing.Color.Black
        Appearance93.TextHAlignAsString = "Left"
        Appearance93.TextVAlignAsString = "Middle"
        Me.lblEtab.Appearance = Appearance93
        Me.lblEtab.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblEtab.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEtab.Location = New System.Drawing.Point(15, 66)
        Me.lblEtab.Name = "lblEtab"
        Me.lblEtab.Size = New System.Drawing.Size(99, 16)
        Me.lblEtab.TabIndex = 121
        Me.lblEtab.Text = "Etablissement"
        Me.ToolTip.AutoPopDelay = 20000
        Me.ToolTip.ContainingControl = Me
        Me.UltraExpandableGroupBox2.Controls.Add(Me.UltraExpandableGroupBoxPanel3)
        Me.UltraExpandableGroupBox2.ExpandedSize = New System.Drawing.Size(0, 0)
        Me.UltraExpandableGroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.UltraExpandableGroupBox2.Name = "UltraExpandableGroupBox2"
        Me.UltraExpandableGroupBox2.Size = New System.Drawing.Size(200, 185)
        Me.UltraExpandableGroupBox2.TabIndex = 0
        Me.UltraExpandableGroupBoxPanel3.Location = New System.Drawing.Point(0, 0)
        Me.UltraExpandableGroupBoxPanel3.Name = "UltraExpandableGroupBoxPanel3"
        Me.UltraExpandableGroupBoxPanel3.Size = New System.Drawing.Size(200, 100)
        Me.UltraExpandableGroupBoxPanel3.TabIndex = 0
        Me.ClientSize = New System.Drawing.Size(1014, 610)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.KeyPreview = True
        Me.Name = "frmJet"
        Me.RefreshAuto = False
        Me.Text = "Cartes Jetables"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageFiche.ResumeLayout(False)
        Me.tabPageFiche.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.expHote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.expHote.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.PerformLayout()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUtilisateur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFicheCJ.ResumeLayout(False)
        Me.pnlActiveModif.ResumeLayout(False)
        Me.pnlActiveModif.PerformLayout()
        Me.pnlSupprimer.ResumeLayout(False)
        Me.pnlSupprimer.PerformLayout()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuantite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtLimiteValidite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDistributeur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTarifCJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFicheActivation.ResumeLayout(False)
        Me.pnlFicheActivation.PerformLayout()
        CType(Me.txtCarteFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCarteDebut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConsommation.ResumeLayout(False)
        Me.pnlConsommation.PerformLayout()
        CType(Me.txtVendu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPurge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBrule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSolde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.txtTotalCJRepasNonConsommes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVenteCarteActive.ResumeLayout(False)
        Me.pnlVenteCarteActive.PerformLayout()
        CType(Me.cboAppliCarteActive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMsgAucunEnreg.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpPeriodeHisto.ResumeLayout(False)
        Me.grpHistoSelection.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpPeriodeEdition.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        CType(Me.imgAccoladeRecycle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEditionCJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfiguration.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtBorne1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBorne2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerieAttribution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCarteAttribution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfiguration.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.tabJet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabJet.ResumeLayout(False)
        CType(Me.UltraExpandableGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExpandableGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
