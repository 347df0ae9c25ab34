#Region "Imports"

Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports VELRELIA.Forms
Imports VELRELIA.Data.Database
Imports VELRELIA.Data.StructureBase
Imports VELRELIA.Data.BaseReplication
Imports VELRELIA.TSJet.Data.BaseJet
Imports VELRELIA.TSCompta.Data.BaseCompta
Imports VELRELIA.Conversion.Outils
Imports VELRELIA.VisualStyle.Config
Imports VELRELIA.VisualStyle.Graphisme
Imports LibToolBoxTS = VELRELIA.Environnement.Toolbox
Imports Iocomp.Instrumentation.Professional
Imports VELRELIA.ControlsLook
Imports TabStrip = Infragistics.Win.UltraWinTabs
Imports TabWindows = Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Environnement

#End Region

Partial Public Class frmJet
    Inherits VELRELIA.Forms.FormTS


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJet))
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ImageSet1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vendre cette carte ou une série de cartes.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()

        Me.pnlVenteCarteActive.Controls.Add(Me.grdCarte)
        Me.pnlVenteCarteActive.Controls.Add(Me.cboAppliCarteActive)
        Me.pnlVenteCarteActive.Controls.Add(Me.UltraLabel11)
        Me.pnlVenteCarteActive.Controls.Add(Me.lblInfoSupOuVente)
        Me.pnlVenteCarteActive.Location = New System.Drawing.Point(18, 41)
        Me.pnlVenteCarteActive.Name = "pnlVenteCarteActive"
        Me.pnlVenteCarteActive.Size = New System.Drawing.Size(387, 470)
        Me.pnlVenteCarteActive.Title.Visible = False
        Me.pnlVenteCarteActive.Visible = False
        Me.pnlVenteCarteActive.LoadingEnd()
        '
        'grdCarte
        '
        Me.grdCarte.ActiveCell = Nothing
        Me.grdCarte.ActiveRow = Nothing
        Me.grdCarte.AfficheAjoutPanier = False
        Me.grdCarte.AfficheAucuneDonnee = False
        Me.grdCarte.AfficheExpand = False
        Me.grdCarte.AfficheExportExcel = False
        Me.grdCarte.AfficheExportMail = False
        Me.grdCarte.AfficheImprimer = False
        Me.grdCarte.AfficheLigneActive = False
        Me.grdCarte.AfficheNbLigne = True
        Me.grdCarte.AfficheNbSelect = False
        Me.grdCarte.AfficheRecherche = False
        Me.grdCarte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCarte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCarte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCarte.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdCarte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCarte.ColonneSelect = Nothing
        Me.grdCarte.ColToSearch = Nothing
        Me.grdCarte.ColumnsSortedByValue = CType(resources.GetObject("grdCarte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCarte.CreationFilter = Nothing
        Me.grdCarte.DataErrorCellAppearance = Appearance11
        Me.grdCarte.DataSource = Nothing
        Me.grdCarte.DefaultRowHeight = -1
        Me.grdCarte.ExpandDetail = True
        Me.grdCarte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCarte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCarte.LigneActive = 0
        Me.grdCarte.Location = New System.Drawing.Point(18, 58)
        Me.grdCarte.MarqueeText = ""
        Me.grdCarte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdCarte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.TypeNormal
        Me.grdCarte.Name = "grdCarte"
        Me.grdCarte.NbSelect = 0
        Me.grdCarte.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCarte.RowSelectorWidth = 0
        Me.grdCarte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCarte.RowSpacingBefore = -1
        Me.grdCarte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCarte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdCarte.Size = New System.Drawing.Size(351, 401)
        Me.grdCarte.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCarte.TabIndex = 2
        Me.grdCarte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCarte.ToolTipText = ""
        Me.grdCarte.UnSelectRow = True
        Me.grdCarte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboAppliCarteActive
        '
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance18.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppliCarteActive.Appearance = Appearance18
        Me.cboAppliCarteActive.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboAppliCarteActive.Location = New System.Drawing.Point(90, 28)
        Me.cboAppliCarteActive.Name = "cboAppliCarteActive"
        Me.cboAppliCarteActive.Size = New System.Drawing.Size(141, 22)
        Me.cboAppliCarteActive.TabIndex = 1
        '
        'UltraLabel11
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance5
        Me.UltraLabel11.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel11.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel11.Location = New System.Drawing.Point(15, 28)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(86, 16)
        Me.UltraLabel11.TabIndex = 0
        Me.UltraLabel11.Text = "Application"
        '
        'lblInfoSupOuVente
        '
        Appearance6.ForeColor = System.Drawing.Color.Maroon
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblInfoSupOuVente.Appearance = Appearance6
        Me.lblInfoSupOuVente.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInfoSupOuVente.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoSupOuVente.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblInfoSupOuVente.Location = New System.Drawing.Point(18, 3)
        Me.lblInfoSupOuVente.Name = "lblInfoSupOuVente"
        Me.lblInfoSupOuVente.Size = New System.Drawing.Size(351, 23)
        Me.lblInfoSupOuVente.TabIndex = 121
        Me.lblInfoSupOuVente.Text = "Suppression..."
        '
        'pnlMsgAucunEnreg
        '
        Me.pnlMsgAucunEnreg.BackColor = System.Drawing.Color.Transparent
        Me.pnlMsgAucunEnreg.Controls.Add(Me.lblMsgAucunEnreg)
        Me.pnlMsgAucunEnreg.Controls.Add(Me.imgInfo)
        Me.pnlMsgAucunEnreg.Location = New System.Drawing.Point(533, 511)
        Me.pnlMsgAucunEnreg.Name = "pnlMsgAucunEnreg"
        Me.pnlMsgAucunEnreg.Size = New System.Drawing.Size(264, 36)
        Me.pnlMsgAucunEnreg.TabIndex = 137
        Me.pnlMsgAucunEnreg.Visible = False
        '
        'lblMsgAucunEnreg
        '
        Appearance12.ForeColor = System.Drawing.Color.Red
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblMsgAucunEnreg.Appearance = Appearance12
        Me.lblMsgAucunEnreg.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblMsgAucunEnreg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgAucunEnreg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblMsgAucunEnreg.Location = New System.Drawing.Point(46, 5)
        Me.lblMsgAucunEnreg.Name = "lblMsgAucunEnreg"
        Me.lblMsgAucunEnreg.Size = New System.Drawing.Size(194, 24)
        Me.lblMsgAucunEnreg.TabIndex = 0
        Me.lblMsgAucunEnreg.Text = "Aucune carte trouvée."
        '
        'imgInfo
        '
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(4, 5)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(41, 25)
        Me.imgInfo.TabIndex = 0
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.grpPeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHistoSupprimer)
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.grpHistoSelection)
        Me.tabPageHistorique.Controls.Add(Me.cboHistoEtab)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoCJ)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1002, 545)
        '
        'grpPeriodeHisto
        '
        Me.grpPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeHisto.Controls.Add(Me.tsPeriodeHisto)
        Me.grpPeriodeHisto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpPeriodeHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpPeriodeHisto.Location = New System.Drawing.Point(19, 61)
        Me.grpPeriodeHisto.Name = "grpPeriodeHisto"
        Me.grpPeriodeHisto.Size = New System.Drawing.Size(160, 95)
        Me.grpPeriodeHisto.TabIndex = 2
        Me.grpPeriodeHisto.TabStop = False
        Me.grpPeriodeHisto.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeHisto.HeureVisible = False
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(9, 17)
        Me.tsPeriodeHisto.MonthPeriode = False
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'BoutonsHistoSupprimer
        '
        Me.BoutonsHistoSupprimer.Ajout = False
        Me.BoutonsHistoSupprimer.AjoutEnabled = True
        Me.BoutonsHistoSupprimer.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHistoSupprimer.Cancel = False
        Me.BoutonsHistoSupprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHistoSupprimer.Location = New System.Drawing.Point(738, 179)
        Me.BoutonsHistoSupprimer.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.BoutonsHistoSupprimer.Modification = False
        Me.BoutonsHistoSupprimer.ModificationEnabled = True
        Me.BoutonsHistoSupprimer.Name = "BoutonsHistoSupprimer"
        Me.BoutonsHistoSupprimer.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsHistoSupprimer.Suppression = True
        Me.BoutonsHistoSupprimer.SuppressionEnabled = True
        Me.BoutonsHistoSupprimer.TabIndex = 7
        Me.BoutonsHistoSupprimer.TextAjouter = "Ajouter"
        Me.BoutonsHistoSupprimer.TextAnnuler = "Annuler"
        Me.BoutonsHistoSupprimer.TextModifier = "Modifier"
        Me.BoutonsHistoSupprimer.TextSupprimer = "Supprimer"
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(18, 179)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.SetText = "Visualiser"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdHistoAppliquer.TabIndex = 4
        '
        'grpHistoSelection
        '
        Me.grpHistoSelection.BackColor = System.Drawing.Color.Transparent
        Me.grpHistoSelection.Controls.Add(Me.chkHistoPhotocopie)
        Me.grpHistoSelection.Controls.Add(Me.chkHistoCafet)
        Me.grpHistoSelection.Controls.Add(Me.chkHistoSelf)
        Me.grpHistoSelection.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpHistoSelection.Location = New System.Drawing.Point(203, 61)
        Me.grpHistoSelection.Name = "grpHistoSelection"
        Me.grpHistoSelection.Size = New System.Drawing.Size(311, 95)
        Me.grpHistoSelection.TabIndex = 3
        Me.grpHistoSelection.TabStop = False
        Me.grpHistoSelection.Text = "Sélection"
        '
        'chkHistoPhotocopie
        '
        Appearance13.FontData.BoldAsString = "False"
        Appearance13.FontData.Name = "Verdana"
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHistoPhotocopie.Appearance = Appearance13
        Me.chkHistoPhotocopie.BackColor = System.Drawing.Color.Transparent
        Me.chkHistoPhotocopie.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHistoPhotocopie.Location = New System.Drawing.Point(19, 43)
        Me.chkHistoPhotocopie.Name = "chkHistoPhotocopie"
        Me.chkHistoPhotocopie.Size = New System.Drawing.Size(287, 17)
        Me.chkHistoPhotocopie.TabIndex = 2
        Me.chkHistoPhotocopie.Text = "Inclure les passages Photocopies"
        Me.chkHistoPhotocopie.Visible = False
        '
        'chkHistoCafet
        '
        Appearance14.FontData.BoldAsString = "False"
        Appearance14.FontData.Name = "Verdana"
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHistoCafet.Appearance = Appearance14
        Me.chkHistoCafet.BackColor = System.Drawing.Color.Transparent
        Me.chkHistoCafet.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHistoCafet.Location = New System.Drawing.Point(19, 26)
        Me.chkHistoCafet.Name = "chkHistoCafet"
        Me.chkHistoCafet.Size = New System.Drawing.Size(219, 16)
        Me.chkHistoCafet.TabIndex = 1
        Me.chkHistoCafet.Text = "Inclure les passages Cafétéria"
        Me.chkHistoCafet.Visible = False
        '
        'chkHistoSelf
        '
        Appearance15.FontData.BoldAsString = "False"
        Appearance15.FontData.Name = "Verdana"
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHistoSelf.Appearance = Appearance15
        Me.chkHistoSelf.BackColor = System.Drawing.Color.Transparent
        Me.chkHistoSelf.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHistoSelf.Checked = True
        Me.chkHistoSelf.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHistoSelf.Location = New System.Drawing.Point(19, 61)
        Me.chkHistoSelf.Name = "chkHistoSelf"
        Me.chkHistoSelf.Size = New System.Drawing.Size(228, 16)
        Me.chkHistoSelf.TabIndex = 3
        Me.chkHistoSelf.Text = "Inclure les passages Self"
        Me.chkHistoSelf.Visible = False
        '
        'cboHistoEtab
        '
        Me.cboHistoEtab.ActiveRow = Nothing
        Me.cboHistoEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoEtab.ConfigCommune = False
        Me.cboHistoEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoEtab.Location = New System.Drawing.Point(437, 10)
        Me.cboHistoEtab.Name = "cboHistoEtab"
        Me.cboHistoEtab.SelectedRow = Nothing
        Me.cboHistoEtab.Size = New System.Drawing.Size(275, 23)
        Me.cboHistoEtab.TabIndex = 1
        Me.cboHistoEtab.ToujoursVisible = False
        Me.cboHistoEtab.Value = Nothing
        '
        'grdHistoCJ
        '
        Me.grdHistoCJ.ActiveCell = Nothing
        Me.grdHistoCJ.ActiveRow = Nothing
        Me.grdHistoCJ.AfficheAjoutPanier = False
        Me.grdHistoCJ.AfficheAucuneDonnee = True
        Me.grdHistoCJ.AfficheExpand = True
        Me.grdHistoCJ.AfficheExportExcel = True
        Me.grdHistoCJ.AfficheExportMail = False
        Me.grdHistoCJ.AfficheImprimer = False
        Me.grdHistoCJ.AfficheLigneActive = False
        Me.grdHistoCJ.AfficheNbLigne = True
        Me.grdHistoCJ.AfficheNbSelect = False
        Me.grdHistoCJ.AfficheRecherche = True
        Me.grdHistoCJ.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoCJ.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHistoCJ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdHistoCJ.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoCJ.BackColor = System.Drawing.SystemColors.Control
        Me.grdHistoCJ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHistoCJ.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoCJ.ColonneSelect = Nothing
        Me.grdHistoCJ.ColToSearch = Nothing
        Me.grdHistoCJ.ColumnsSortedByValue = CType(resources.GetObject("grdHistoCJ.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoCJ.CreationFilter = Nothing
        Me.grdHistoCJ.DataErrorCellAppearance = Appearance19
        Me.grdHistoCJ.DataSource = Nothing
        Me.grdHistoCJ.DefaultRowHeight = -1
        Me.grdHistoCJ.ExpandDetail = True
        Me.grdHistoCJ.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoCJ.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoCJ.LigneActive = 0
        Me.grdHistoCJ.Location = New System.Drawing.Point(19, 186)
        Me.grdHistoCJ.MarqueeText = ""
        Me.grdHistoCJ.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdHistoCJ.ModeExpand = VELRELIA.ControlsLook.ModeExpand.TypeNormal
        Me.grdHistoCJ.Name = "grdHistoCJ"
        Me.grdHistoCJ.NbSelect = 0
        Me.grdHistoCJ.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoCJ.RowSelectorWidth = 0
        Me.grdHistoCJ.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoCJ.RowSpacingBefore = -1
        Me.grdHistoCJ.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoCJ.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHistoCJ.Size = New System.Drawing.Size(707, 349)
        Me.grdHistoCJ.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoCJ.TabIndex = 5
        Me.grdHistoCJ.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoCJ.ToolTipText = ""
        Me.grdHistoCJ.UnSelectRow = True
        Me.grdHistoCJ.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(421, 24)
        Me.lblTitreHisto.TabIndex = 0
        Me.lblTitreHisto.Text = "Historique des passages de cartes jetables"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.cmdEditionAppliquer)
        Me.tabPageEdition.Controls.Add(Me.cboEditionEtab)
        Me.tabPageEdition.Controls.Add(Me.chkEditionIgnoreDate)
        Me.tabPageEdition.Controls.Add(Me.grpPeriodeEdition)
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Controls.Add(Me.grdEditionCJ)
        Me.tabPageEdition.Controls.Add(Me.cmdImprimer)
        Me.tabPageEdition.Controls.Add(Me.lblTitre)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(1002, 545)
        '
        'cmdEditionAppliquer
        '
        Me.cmdEditionAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionAppliquer.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdEditionAppliquer.Location = New System.Drawing.Point(8, 186)
        Me.cmdEditionAppliquer.Name = "cmdEditionAppliquer"
        Me.cmdEditionAppliquer.SetText = "Visualiser"
        Me.cmdEditionAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdEditionAppliquer.TabIndex = 4
        '
        'cboEditionEtab
        '
        Me.cboEditionEtab.ActiveRow = Nothing
        Me.cboEditionEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEditionEtab.ConfigCommune = False
        Me.cboEditionEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEditionEtab.Location = New System.Drawing.Point(345, 10)
        Me.cboEditionEtab.Name = "cboEditionEtab"
        Me.cboEditionEtab.SelectedRow = Nothing
        Me.cboEditionEtab.Size = New System.Drawing.Size(276, 23)
        Me.cboEditionEtab.TabIndex = 1
        Me.cboEditionEtab.ToujoursVisible = False
        Me.cboEditionEtab.Value = Nothing
        '
        'chkEditionIgnoreDate
        '
        Appearance17.FontData.BoldAsString = "False"
        Appearance17.FontData.Name = "Verdana"
        Appearance17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(213, Byte), Integer))
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEditionIgnoreDate.Appearance = Appearance17
        Me.chkEditionIgnoreDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.chkEditionIgnoreDate.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.chkEditionIgnoreDate.Location = New System.Drawing.Point(658, 44)
        Me.chkEditionIgnoreDate.Name = "chkEditionIgnoreDate"
        Me.chkEditionIgnoreDate.Size = New System.Drawing.Size(122, 21)
        Me.chkEditionIgnoreDate.TabIndex = 3
        Me.chkEditionIgnoreDate.Text = "Ignorer les dates"
        '
        'grpPeriodeEdition
        '
        Me.grpPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeEdition.Controls.Add(Me.tsPeriodeEdition)
        Me.grpPeriodeEdition.Controls.Add(Me.lblInfoPeriode)
        Me.grpPeriodeEdition.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpPeriodeEdition.Location = New System.Drawing.Point(595, 48)
        Me.grpPeriodeEdition.Name = "grpPeriodeEdition"
        Me.grpPeriodeEdition.Size = New System.Drawing.Size(210, 135)
        Me.grpPeriodeEdition.TabIndex = 2
        Me.grpPeriodeEdition.TabStop = False
        Me.grpPeriodeEdition.Text = "Période"
        '
        'tsPeriodeEdition
        '
        Me.tsPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeEdition.HeureVisible = False
        Me.tsPeriodeEdition.Location = New System.Drawing.Point(34, 40)
        Me.tsPeriodeEdition.MonthPeriode = False
        Me.tsPeriodeEdition.Name = "tsPeriodeEdition"
        Me.tsPeriodeEdition.Size = New System.Drawing.Size(151, 75)
        Me.tsPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriodeEdition.TabIndex = 1
        '
        'lblInfoPeriode
        '
        Me.lblInfoPeriode.BackColor = System.Drawing.Color.Transparent
        Me.lblInfoPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoPeriode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblInfoPeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblInfoPeriode.Location = New System.Drawing.Point(6, 21)
        Me.lblInfoPeriode.Name = "lblInfoPeriode"
        Me.lblInfoPeriode.Size = New System.Drawing.Size(193, 16)
        Me.lblInfoPeriode.TabIndex = 48
        Me.lblInfoPeriode.Text = "Cartes jetables activées"
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.chkEditionNonVendu)
        Me.grpEdition.Controls.Add(Me.chkEditionNonConso)
        Me.grpEdition.Controls.Add(Me.imgAccoladeRecycle)
        Me.grpEdition.Controls.Add(Me.chkEditionVendu)
        Me.grpEdition.Controls.Add(Me.chkEditionConso)
        Me.grpEdition.Controls.Add(Me.chkEditionRecycle)
        Me.grpEdition.Controls.Add(Me.optEditionCJ)
        Me.grpEdition.Location = New System.Drawing.Point(14, 48)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(575, 135)
        Me.grpEdition.TabIndex = 3
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'chkEditionNonVendu
        '
        Appearance7.FontData.BoldAsString = "False"
        Appearance7.FontData.Name = "Verdana"
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEditionNonVendu.Appearance = Appearance7
        Me.chkEditionNonVendu.BackColor = System.Drawing.Color.Transparent
        Me.chkEditionNonVendu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEditionNonVendu.Enabled = False
        Me.chkEditionNonVendu.Location = New System.Drawing.Point(233, 62)
        Me.chkEditionNonVendu.Name = "chkEditionNonVendu"
        Me.chkEditionNonVendu.Size = New System.Drawing.Size(97, 16)
        Me.chkEditionNonVendu.TabIndex = 26
        Me.chkEditionNonVendu.Text = "non vendues"
        '
        'chkEditionNonConso
        '
        Appearance8.FontData.BoldAsString = "False"
        Appearance8.FontData.Name = "Verdana"
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEditionNonConso.Appearance = Appearance8
        Me.chkEditionNonConso.BackColor = System.Drawing.Color.Transparent
        Me.chkEditionNonConso.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEditionNonConso.Enabled = False
        Me.chkEditionNonConso.Location = New System.Drawing.Point(233, 42)
        Me.chkEditionNonConso.Name = "chkEditionNonConso"
        Me.chkEditionNonConso.Size = New System.Drawing.Size(123, 16)
        Me.chkEditionNonConso.TabIndex = 25
        Me.chkEditionNonConso.Text = "non consommées"
        '
        'imgAccoladeRecycle
        '
        Me.imgAccoladeRecycle.Image = CType(resources.GetObject("imgAccoladeRecycle.Image"), System.Drawing.Image)
        Me.imgAccoladeRecycle.Location = New System.Drawing.Point(356, 42)
        Me.imgAccoladeRecycle.Name = "imgAccoladeRecycle"
        Me.imgAccoladeRecycle.Size = New System.Drawing.Size(13, 84)
        Me.imgAccoladeRecycle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgAccoladeRecycle.TabIndex = 24
        Me.imgAccoladeRecycle.TabStop = False
        '
        'chkEditionVendu
        '
        Appearance9.FontData.BoldAsString = "False"
        Appearance9.FontData.Name = "Verdana"
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEditionVendu.Appearance = Appearance9
        Me.chkEditionVendu.BackColor = System.Drawing.Color.Transparent
        Me.chkEditionVendu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEditionVendu.Enabled = False
        Me.chkEditionVendu.Location = New System.Drawing.Point(130, 62)
        Me.chkEditionVendu.Name = "chkEditionVendu"
        Me.chkEditionVendu.Size = New System.Drawing.Size(97, 16)
        Me.chkEditionVendu.TabIndex = 2
        Me.chkEditionVendu.Text = "vendues"
        '
        'chkEditionConso
        '
        Appearance10.FontData.BoldAsString = "False"
        Appearance10.FontData.Name = "Verdana"
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEditionConso.Appearance = Appearance10
        Me.chkEditionConso.BackColor = System.Drawing.Color.Transparent
        Me.chkEditionConso.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEditionConso.Enabled = False
        Me.chkEditionConso.Location = New System.Drawing.Point(130, 42)
        Me.chkEditionConso.Name = "chkEditionConso"
        Me.chkEditionConso.Size = New System.Drawing.Size(97, 16)
        Me.chkEditionConso.TabIndex = 2
        Me.chkEditionConso.Text = "consommées"
        '
        'chkEditionRecycle
        '
        Appearance16.FontData.BoldAsString = "False"
        Appearance16.FontData.Name = "Verdana"
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEditionRecycle.Appearance = Appearance16
        Me.chkEditionRecycle.BackColor = System.Drawing.Color.Transparent
        Me.chkEditionRecycle.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEditionRecycle.Enabled = False
        Me.chkEditionRecycle.Location = New System.Drawing.Point(380, 78)
        Me.chkEditionRecycle.Name = "chkEditionRecycle"
        Me.chkEditionRecycle.Size = New System.Drawing.Size(189, 16)
        Me.chkEditionRecycle.TabIndex = 3
        Me.chkEditionRecycle.Text = "Inclure les cartes recyclées"
        '
        'optEditionCJ
        '
        Me.optEditionCJ.BackColor = System.Drawing.Color.Transparent
        Me.optEditionCJ.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEditionCJ.CheckedIndex = 0
        ValueListItem1.DataValue = CType("active", Object)
        ValueListItem1.DisplayText = "Activées seulement"
        ValueListItem2.DataValue = CType("vendu", Object)
        ValueListItem2.DisplayText = "Vendues "
        ValueListItem3.DataValue = CType("consomme", Object)
        ValueListItem3.DisplayText = "Consommées"
        ValueListItem4.DataValue = CType("brule", Object)
        ValueListItem4.DisplayText = "Brulées"
        ValueListItem5.DataValue = CType("tous", Object)
        ValueListItem5.DisplayText = "Toutes"
        Me.optEditionCJ.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optEditionCJ.ItemSpacingVertical = 6
        Me.optEditionCJ.Location = New System.Drawing.Point(18, 18)
        Me.optEditionCJ.Name = "optEditionCJ"
        Me.optEditionCJ.Size = New System.Drawing.Size(198, 108)
        Me.optEditionCJ.TabIndex = 1
        Me.optEditionCJ.Text = "Activées seulement"
        '
        'grdEditionCJ
        '
        Me.grdEditionCJ.ActiveCell = Nothing
        Me.grdEditionCJ.ActiveRow = Nothing
        Me.grdEditionCJ.AfficheAjoutPanier = False
        Me.grdEditionCJ.AfficheAucuneDonnee = True
        Me.grdEditionCJ.AfficheExpand = False
        Me.grdEditionCJ.AfficheExportExcel = True
        Me.grdEditionCJ.AfficheExportMail = False
        Me.grdEditionCJ.AfficheImprimer = False
        Me.grdEditionCJ.AfficheLigneActive = False
        Me.grdEditionCJ.AfficheNbLigne = True
        Me.grdEditionCJ.AfficheNbSelect = False
        Me.grdEditionCJ.AfficheRecherche = False
        Me.grdEditionCJ.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdEditionCJ.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdEditionCJ.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEditionCJ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEditionCJ.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdEditionCJ.ColonneSelect = Nothing
        Me.grdEditionCJ.ColToSearch = Nothing
        Me.grdEditionCJ.ColumnsSortedByValue = CType(resources.GetObject("grdEditionCJ.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEditionCJ.CreationFilter = Nothing
        Me.grdEditionCJ.DataErrorCellAppearance = Appearance20
        Me.grdEditionCJ.DataSource = Nothing
        Me.grdEditionCJ.DefaultRowHeight = -1
        Me.grdEditionCJ.ExpandDetail = True
        Me.grdEditionCJ.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdEditionCJ.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdEditionCJ.LigneActive = 0
        Me.grdEditionCJ.Location = New System.Drawing.Point(9, 193)
        Me.grdEditionCJ.MarqueeText = ""
        Me.grdEditionCJ.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdEditionCJ.ModeExpand = VELRELIA.ControlsLook.ModeExpand.TypeNormal
        Me.grdEditionCJ.Name = "grdEditionCJ"
        Me.grdEditionCJ.NbSelect = 0
        Me.grdEditionCJ.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEditionCJ.RowSelectorWidth = 0
        Me.grdEditionCJ.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdEditionCJ.RowSpacingBefore = -1
        Me.grdEditionCJ.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEditionCJ.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdEditionCJ.Size = New System.Drawing.Size(898, 341)
        Me.grdEditionCJ.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEditionCJ.TabIndex = 5
        Me.grdEditionCJ.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEditionCJ.ToolTipText = ""
        Me.grdEditionCJ.UnSelectRow = False
        Me.grdEditionCJ.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(913, 186)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimer.TabIndex = 6
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(353, 24)
        Me.lblTitre.TabIndex = 48
        Me.lblTitre.Text = "Editions liées aux cartes jetables"
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Controls.Add(Me.GroupBox1)
        Me.tabPageConfiguration.Controls.Add(Me.BoutonsJetDistrib)
        Me.tabPageConfiguration.Controls.Add(Me.grdJetDistrib)
        Me.tabPageConfiguration.Controls.Add(Me.cboConfigEtab)
        Me.tabPageConfiguration.Controls.Add(Me.UltraLabel1)
        Me.tabPageConfiguration.Controls.Add(Me.tabConfiguration)
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(1002, 545)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lblTexteInfo)
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(543, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(431, 432)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Recyclage"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdPurger)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblTitreBorne2)
        Me.GroupBox2.Controls.Add(Me.lblDefCarteAttribution1)
        Me.GroupBox2.Controls.Add(Me.txtBorne1)
        Me.GroupBox2.Controls.Add(Me.txtBorne2)
        Me.GroupBox2.Controls.Add(Me.lblDefCarteAttribution3)
        Me.GroupBox2.Controls.Add(Me.txtSerieAttribution)
        Me.GroupBox2.Controls.Add(Me.optCarteAttribution)
        Me.GroupBox2.Controls.Add(Me.lblDefCarteAttribution2)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 138)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(397, 227)
        Me.GroupBox2.TabIndex = 67
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sélection"
        '
        'cmdPurger
        '
        ImageSet1.Image = resources.GetObject("Appearance80.Image")
        Me.cmdPurger.Appearance = ImageSet1
        Me.cmdPurger.BackColor = System.Drawing.Color.Transparent
        Me.cmdPurger.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdPurger.Location = New System.Drawing.Point(313, 91)
        Me.cmdPurger.Name = "cmdPurger"
        Me.cmdPurger.Size = New System.Drawing.Size(78, 35)
        Me.cmdPurger.TabIndex = 134
        Me.cmdPurger.Text = "Recycler"
        UltraToolTipInfo1.ToolTipText = "Vendre cette carte ou une série de cartes."
        Me.ToolTip.SetUltraToolTip(Me.cmdPurger, UltraToolTipInfo1)
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(24, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 1)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "Label1"
        '
        'lblTitreBorne2
        '
        Appearance77.ForeColor = System.Drawing.Color.Black
        Appearance77.ForeColorDisabled = System.Drawing.Color.Black
        Appearance77.TextHAlignAsString = "Left"
        Appearance77.TextVAlignAsString = "Middle"
        Me.lblTitreBorne2.Appearance = Appearance77
        Me.lblTitreBorne2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBorne2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreBorne2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBorne2.Location = New System.Drawing.Point(182, 185)
        Me.lblTitreBorne2.Name = "lblTitreBorne2"
        Me.lblTitreBorne2.Size = New System.Drawing.Size(15, 16)
        Me.lblTitreBorne2.TabIndex = 13
        Me.lblTitreBorne2.Text = "à "
        '
        'lblDefCarteAttribution1
        '
        Appearance79.ForeColor = System.Drawing.Color.Black
        Appearance79.ForeColorDisabled = System.Drawing.Color.Black
        Appearance79.TextHAlignAsString = "Left"
        Appearance79.TextVAlignAsString = "Middle"
        Me.lblDefCarteAttribution1.Appearance = Appearance79
        Me.lblDefCarteAttribution1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDefCarteAttribution1.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefCarteAttribution1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDefCarteAttribution1.Location = New System.Drawing.Point(21, 33)
        Me.lblDefCarteAttribution1.Name = "lblDefCarteAttribution1"
        Me.lblDefCarteAttribution1.Size = New System.Drawing.Size(288, 16)
        Me.lblDefCarteAttribution1.TabIndex = 61
        Me.lblDefCarteAttribution1.Text = "Exemple  : de la carte 100 à 200 et de la carte 510 à 800 :"
        '
        'txtBorne1
        '
        Appearance81.FontData.Name = "Verdana"
        Me.txtBorne1.Appearance = Appearance81
        Me.txtBorne1.Enabled = False
        Me.txtBorne1.Location = New System.Drawing.Point(107, 182)
        Me.txtBorne1.MaskInput = "nnnnnn"
        Me.txtBorne1.MaxValue = 999999
        Me.txtBorne1.MinValue = 1
        Me.txtBorne1.Name = "txtBorne1"
        Me.txtBorne1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtBorne1.Size = New System.Drawing.Size(69, 22)
        Me.txtBorne1.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.txtBorne1.TabIndex = 65
        Me.txtBorne1.Value = 1
        '
        'txtBorne2
        '
        Appearance82.FontData.Name = "Verdana"
        Me.txtBorne2.Appearance = Appearance82
        Me.txtBorne2.Enabled = False
        Me.txtBorne2.Location = New System.Drawing.Point(203, 182)
        Me.txtBorne2.MaskInput = "nnnnnn"
        Me.txtBorne2.MaxValue = 999999
        Me.txtBorne2.MinValue = 1
        Me.txtBorne2.Name = "txtBorne2"
        Me.txtBorne2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtBorne2.Size = New System.Drawing.Size(69, 22)
        Me.txtBorne2.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.txtBorne2.TabIndex = 66
        Me.txtBorne2.Value = 1
        '
        'lblDefCarteAttribution3
        '
        Appearance83.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance83.ForeColor = System.Drawing.Color.Black
        Appearance83.ForeColorDisabled = System.Drawing.Color.Black
        Appearance83.TextHAlignAsString = "Left"
        Appearance83.TextVAlignAsString = "Middle"
        Me.lblDefCarteAttribution3.Appearance = Appearance83
        Me.lblDefCarteAttribution3.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDefCarteAttribution3.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefCarteAttribution3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDefCarteAttribution3.Location = New System.Drawing.Point(98, 48)
        Me.lblDefCarteAttribution3.Name = "lblDefCarteAttribution3"
    End Sub

End Class
