Imports Constantes = VELRELIA.TSCompta.Constantes
Imports Microsoft.Win32


Partial Public Class frmBE
    Inherits VELRELIA.Forms.FormTS

    ' ---------------------------------------
    ' Initialise les composants du Formulaire
    ' ---------------------------------------

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBE))
        Dim valueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ultraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Calcul la date du premier encaissement non validé", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TabAdd As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEleCom = New System.Windows.Forms.GroupBox()
        Me.chkCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.selEleCom = New VELRELIA.ControlsLook.TS_SelectChkOpt()
        Me.chkRegrouperElecom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.grdEncaiss = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpPeriodeEdition = New System.Windows.Forms.GroupBox()
        Me.tsPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode()
        Me.grpImprimer = New System.Windows.Forms.GroupBox()
        Me.cmdEditionDefinitive = New VELRELIA.ControlsLook.TS_Bouton()
        Me.cmdEditerRTFVisa = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.triEncaiss = New VELRELIA.ControlsLook.TS_ComboTri()
        Me.cmdImprimer = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitreTri = New System.Windows.Forms.Label()
        Me.SelectPrinter = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.lblDateAncienEncaiss = New System.Windows.Forms.Label()
        Me.lblTitreDateAncienEncaiss = New System.Windows.Forms.LinkLabel()
        Me.lblTitreEdition = New System.Windows.Forms.Label()
        Me.grpSelectionEdition = New System.Windows.Forms.GroupBox()
        Me.spnNumBe = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.grdModePaiement = New VELRELIA.ControlsLook.TS_SelectGrid()
        Me.lblTitreNumBe = New System.Windows.Forms.Label()
        Me.txtTitre = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreCompte4 = New System.Windows.Forms.Label()
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreTitre = New System.Windows.Forms.Label()
        Me.dtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTitreDate = New System.Windows.Forms.Label()
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.BoutonsHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.grdEncaissHisto = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdDuplicata = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitreHistorique = New System.Windows.Forms.Label()
        Me.grdBE = New VELRELIA.ControlsLook.TS_Grid()
        Me.tabBE = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpEleCom.SuspendLayout()
        Me.grpPeriodeEdition.SuspendLayout()
        Me.grpImprimer.SuspendLayout()
        Me.grpSelectionEdition.SuspendLayout()
        CType(Me.txtTitre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageHistorique.SuspendLayout()
        CType(Me.tabBE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBE.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabBE)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabBE, 0)
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.grpEleCom)
        Me.tabPageEdition.Controls.Add(Me.cmdAppliquer)
        Me.tabPageEdition.Controls.Add(Me.grdEncaiss)
        Me.tabPageEdition.Controls.Add(Me.grpPeriodeEdition)
        Me.tabPageEdition.Controls.Add(Me.grpImprimer)
        Me.tabPageEdition.Controls.Add(Me.lblDateAncienEncaiss)
        Me.tabPageEdition.Controls.Add(Me.lblTitreDateAncienEncaiss)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Controls.Add(Me.grpSelectionEdition)
        Me.tabPageEdition.Controls.Add(Me.cboEtab)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(1002, 543)
        '
        'grpEleCom
        '
        Me.grpEleCom.Controls.Add(Me.chkCJ)
        Me.grpEleCom.Controls.Add(Me.selEleCom)
        Me.grpEleCom.Controls.Add(Me.chkRegrouperElecom)
        Me.grpEleCom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpEleCom.Location = New System.Drawing.Point(9, 126)
        Me.grpEleCom.Name = "grpEleCom"
        Me.grpEleCom.Size = New System.Drawing.Size(177, 88)
        Me.grpEleCom.TabIndex = 3
        Me.grpEleCom.TabStop = False
        Me.grpEleCom.Text = "Hôtes"
        '
        'chkCJ
        '
        Me.chkCJ.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chkCJ.Location = New System.Drawing.Point(10, 72)
        Me.chkCJ.Name = "chkCJ"
        Me.chkCJ.Size = New System.Drawing.Size(120, 14)
        Me.chkCJ.TabIndex = 6
        Me.chkCJ.Text = "Cartes jetables"
        '
        'selEleCom
        '
        Me.selEleCom.AllUnChecked = False
        Me.selEleCom.BackColor = System.Drawing.Color.Transparent
        Me.selEleCom.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.selEleCom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.selEleCom.Location = New System.Drawing.Point(5, 16)
        Me.selEleCom.Name = "selEleCom"
        Me.selEleCom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.selEleCom.Size = New System.Drawing.Size(96, 57)
        Me.selEleCom.SpaceVertical = 5
        Me.selEleCom.StyleControl = VELRELIA.ControlsLook.TS_SelectChkOpt.Style.Classique
        Me.selEleCom.TabIndex = 1
        Me.selEleCom.TypeSelection = VELRELIA.ControlsLook.TS_SelectChkOpt.Selection.Multiple
        Me.selEleCom.Valeur = "0, 1"
        Me.selEleCom.ValeurDisabled = ""
        '
        'chkRegrouperElecom
        '
        Appearance1.FontData.Name = "Verdana"
        Appearance1.FontData.SizeInPoints = 8.25!
        Me.chkRegrouperElecom.Appearance = Appearance1
        Me.chkRegrouperElecom.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chkRegrouperElecom.Location = New System.Drawing.Point(117, 17)
        Me.chkRegrouperElecom.Name = "chkRegrouperElecom"
        Me.chkRegrouperElecom.Size = New System.Drawing.Size(58, 66)
        Me.chkRegrouperElecom.TabIndex = 7
        Me.chkRegrouperElecom.Text = "Sur le même BE ?"
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(8, 217)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(77, 35)
        Me.cmdAppliquer.TabIndex = 5
        '
        'grdEncaiss
        '
        Me.grdEncaiss.ActiveCell = Nothing
        Me.grdEncaiss.ActiveRow = Nothing
        Me.grdEncaiss.AfficheAjoutPanier = False
        Me.grdEncaiss.AfficheAucuneDonnee = True
        Me.grdEncaiss.AfficheExpand = False
        Me.grdEncaiss.AfficheExportExcel = True
        Me.grdEncaiss.AfficheExportMail = False
        Me.grdEncaiss.AfficheImprimer = True
        Me.grdEncaiss.AfficheLigneActive = False
        Me.grdEncaiss.AfficheNbLigne = True
        Me.grdEncaiss.AfficheNbSelect = False
        Me.grdEncaiss.AfficheRecherche = True
        Me.grdEncaiss.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdEncaiss.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdEncaiss.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEncaiss.BackColor = System.Drawing.SystemColors.Control
        Me.grdEncaiss.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdEncaiss.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdEncaiss.ColonneSelect = Nothing
        Me.grdEncaiss.ColToSearch = Nothing
        Me.grdEncaiss.ColumnsSortedByValue = CType(resources.GetObject("grdEncaiss.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEncaiss.CreationFilter = Nothing
        Me.grdEncaiss.DataErrorCellAppearance = Appearance2
        Me.grdEncaiss.DataSource = Nothing
        Me.grdEncaiss.DefaultRowHeight = -1
        Me.grdEncaiss.ExpandDetail = True
        Me.grdEncaiss.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdEncaiss.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEncaiss.LigneActive = 0
        Me.grdEncaiss.Location = New System.Drawing.Point(9, 224)
        Me.grdEncaiss.MarqueeText = ""
        Me.grdEncaiss.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdEncaiss.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdEncaiss.Name = "grdEncaiss"
        Me.grdEncaiss.NbSelect = 0
        Me.grdEncaiss.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEncaiss.RowSelectorWidth = 0
        Me.grdEncaiss.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdEncaiss.RowSpacingBefore = -1
        Me.grdEncaiss.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEncaiss.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEncaiss.Size = New System.Drawing.Size(991, 309)
        Me.grdEncaiss.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEncaiss.TabIndex = 6
        Me.grdEncaiss.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEncaiss.ToolTipText = ""
        Me.grdEncaiss.UnSelectRow = True
        Me.grdEncaiss.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpPeriodeEdition
        '
        Me.grpPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeEdition.Controls.Add(Me.tsPeriodeEdition)
        Me.grpPeriodeEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeEdition.Location = New System.Drawing.Point(9, 41)
        Me.grpPeriodeEdition.Name = "grpPeriodeEdition"
        Me.grpPeriodeEdition.Size = New System.Drawing.Size(177, 85)
        Me.grpPeriodeEdition.TabIndex = 2
        Me.grpPeriodeEdition.TabStop = False
        Me.grpPeriodeEdition.Text = "Période"
        '
        'tsPeriodeEdition
        '
        Me.tsPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeEdition.HeureVisible = False
        Me.tsPeriodeEdition.Location = New System.Drawing.Point(20, 10)
        Me.tsPeriodeEdition.MonthPeriode = False
        Me.tsPeriodeEdition.Name = "tsPeriodeEdition"
        Me.tsPeriodeEdition.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Verticale
        Me.tsPeriodeEdition.TabIndex = 160
        '
        'grpImprimer
        '
        Me.grpImprimer.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimer.Controls.Add(Me.cmdEditionDefinitive)
        Me.grpImprimer.Controls.Add(Me.cmdEditerRTFVisa)
        Me.grpImprimer.Controls.Add(Me.triEncaiss)
        Me.grpImprimer.Controls.Add(Me.cmdImprimer)
        Me.grpImprimer.Controls.Add(Me.lblTitreTri)
        Me.grpImprimer.Controls.Add(Me.SelectPrinter)
        Me.grpImprimer.Location = New System.Drawing.Point(754, 41)
        Me.grpImprimer.Name = "grpImprimer"
        Me.grpImprimer.Size = New System.Drawing.Size(237, 173)
        Me.grpImprimer.TabIndex = 7
        Me.grpImprimer.TabStop = False
        Me.grpImprimer.Text = "Imprimer"
        '
        'cmdEditionDefinitive
        '
        Appearance3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance3.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdEditionDefinitive.Appearance = Appearance3
        Me.cmdEditionDefinitive.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionDefinitive.Enabled = False
        Me.cmdEditionDefinitive.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdEditionDefinitive.Location = New System.Drawing.Point(139, 80)
        Me.cmdEditionDefinitive.Name = "cmdEditionDefinitive"
        Me.cmdEditionDefinitive.Size = New System.Drawing.Size(80, 40)
        Me.cmdEditionDefinitive.TabIndex = 7
        Me.cmdEditionDefinitive.Text = "Edition définitive"
        '
        'cmdEditerRTFVisa
        '
        Me.cmdEditerRTFVisa.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFVisa.ForeColor = System.Drawing.Color.Black
        Me.cmdEditerRTFVisa.Location = New System.Drawing.Point(18, 124)
        Me.cmdEditerRTFVisa.Name = "cmdEditerRTFVisa"
        Me.cmdEditerRTFVisa.SetText = "Modifier le visa"
        Me.cmdEditerRTFVisa.Size = New System.Drawing.Size(85, 40)
        Me.cmdEditerRTFVisa.TabIndex = 6
        Me.cmdEditerRTFVisa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEditerRTFVisa.UseAnchor = True
        '
        'triEncaiss
        '
        Me.triEncaiss.BackColor = System.Drawing.Color.WhiteSmoke
        Me.triEncaiss.DataValue = Nothing
        Me.triEncaiss.DisplayText = ""
        Me.triEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triEncaiss.Location = New System.Drawing.Point(39, 19)
        Me.triEncaiss.Name = "triEncaiss"
        Me.triEncaiss.Ordre = VELRELIA.Global.OrdreTri.Croissant
        Me.triEncaiss.Size = New System.Drawing.Size(180, 24)
        Me.triEncaiss.TabIndex = 5
        Me.triEncaiss.ValueList = valueList1
        '
        'cmdImprimer
        '
        Appearance4.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Me.cmdImprimer.Appearance = Appearance4
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(18, 85)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(85, 35)
        Me.cmdImprimer.TabIndex = 2
        Me.cmdImprimer.Text = "Imprimer Brouillard"
        '
        'lblTitreTri
        '
        Me.lblTitreTri.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreTri.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTri.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTri.Location = New System.Drawing.Point(15, 22)
        Me.lblTitreTri.Name = "lblTitreTri"
        Me.lblTitreTri.Size = New System.Drawing.Size(53, 18)
        Me.lblTitreTri.TabIndex = 0
        Me.lblTitreTri.Text = "Tri"
        '
        'SelectPrinter
        '
        Me.SelectPrinter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SelectPrinter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectPrinter.Location = New System.Drawing.Point(18, 55)
        Me.SelectPrinter.Name = "SelectPrinter"
        Me.SelectPrinter.PrinterName = ""
        Me.SelectPrinter.PrinterSelectedIsDefault = False
        Me.SelectPrinter.Size = New System.Drawing.Size(201, 23)
        Me.SelectPrinter.TabIndex = 1
        '
        'lblDateAncienEncaiss
        '
        Me.lblDateAncienEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.lblDateAncienEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateAncienEncaiss.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDateAncienEncaiss.Location = New System.Drawing.Point(920, 18)
        Me.lblDateAncienEncaiss.Name = "lblDateAncienEncaiss"
        Me.lblDateAncienEncaiss.Size = New System.Drawing.Size(76, 16)
        Me.lblDateAncienEncaiss.TabIndex = 0
        Me.lblDateAncienEncaiss.Text = "??????"
        '
        'lblTitreDateAncienEncaiss
        '
        Me.lblTitreDateAncienEncaiss.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreDateAncienEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDateAncienEncaiss.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateAncienEncaiss.Location = New System.Drawing.Point(658, 18)
        Me.lblTitreDateAncienEncaiss.Name = "lblTitreDateAncienEncaiss"
        Me.lblTitreDateAncienEncaiss.Size = New System.Drawing.Size(263, 16)
        Me.lblTitreDateAncienEncaiss.TabIndex = 0
        Me.lblTitreDateAncienEncaiss.TabStop = True
        Me.lblTitreDateAncienEncaiss.Text = "Premier encaissement non validé :"
        Me.lblTitreDateAncienEncaiss.TextAlign = System.Drawing.ContentAlignment.TopRight
        ultraToolTipInfo1.ToolTipText = "Calcul la date du premier encaissement non validé"
        Me.ToolTip.SetUltraToolTip(Me.lblTitreDateAncienEncaiss, ultraToolTipInfo1)
        '
        'lblTitreEdition
        '
        Me.lblTitreEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(285, 24)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Bordereau d'encaissements"
        '
        'grpSelectionEdition
        '
        Me.grpSelectionEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectionEdition.Controls.Add(Me.spnNumBe)
        Me.grpSelectionEdition.Controls.Add(Me.grdModePaiement)
        Me.grpSelectionEdition.Controls.Add(Me.lblTitreNumBe)
        Me.grpSelectionEdition.Controls.Add(Me.txtTitre)
        Me.grpSelectionEdition.Controls.Add(Me.lblTitreCompte4)
        Me.grpSelectionEdition.Controls.Add(Me.cboCompte)
        Me.grpSelectionEdition.Controls.Add(Me.lblTitreTitre)
        Me.grpSelectionEdition.Controls.Add(Me.dtDate)
        Me.grpSelectionEdition.Controls.Add(Me.lblTitreDate)
        Me.grpSelectionEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelectionEdition.Location = New System.Drawing.Point(198, 41)
        Me.grpSelectionEdition.Name = "grpSelectionEdition"
        Me.grpSelectionEdition.Size = New System.Drawing.Size(541, 173)
        Me.grpSelectionEdition.TabIndex = 4
        Me.grpSelectionEdition.TabStop = False
        Me.grpSelectionEdition.Text = "Paramètres"
        '
        'spnNumBe
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.FontData.Name = "Verdana"
        Appearance5.FontData.SizeInPoints = 10.0!
        Appearance5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance5.TextHAlignAsString = "Right"
        Me.spnNumBe.Appearance = Appearance5
        Me.spnNumBe.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.spnNumBe.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.UnsignedShort
        Me.spnNumBe.InputMask = "nnnnnnn"
        Me.spnNumBe.Location = New System.Drawing.Point(343, 98)
        Me.spnNumBe.MaxValue = "9999999"
        Me.spnNumBe.MinValue = "1"
        Me.spnNumBe.Name = "spnNumBe"
        Me.spnNumBe.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnNumBe.Size = New System.Drawing.Size(180, 24)
        Me.spnNumBe.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnLeft
        Me.spnNumBe.TabIndex = 5
        Me.spnNumBe.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.spnNumBe.Text = "9999999"
        '
        'grdModePaiement
        '
        Me.grdModePaiement.AfficheAjoutPanier = False
        Me.grdModePaiement.AfficheExpand = False
        Me.grdModePaiement.AfficheExportExcel = False
        Me.grdModePaiement.AfficheNbLigne = False
        Me.grdModePaiement.AfficheNbSelect = False
        Me.grdModePaiement.AfficheRecherche = False
        Me.grdModePaiement.Appli = VELRELIA.Global.Appli.TSCompta
        Me.grdModePaiement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModePaiement.BackColor = System.Drawing.Color.Transparent
        Me.grdModePaiement.CheckBoxOnColumnHeaderGrid = False
        Me.grdModePaiement.DataSource = Nothing
        Me.grdModePaiement.Etab = 0
        Me.grdModePaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.FontData.Name = "Tahoma"
        Appearance8.FontData.SizeInPoints = 8.0!
        Appearance8.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance8.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdModePaiement.HeaderAppearance = Appearance8
        Me.grdModePaiement.HeaderFontData = Appearance8.FontData
        Me.grdModePaiement.Location = New System.Drawing.Point(16, 19)
        Me.grdModePaiement.MarqueeText = ""
        Me.grdModePaiement.Name = "grdModePaiement"
        Me.grdModePaiement.Size = New System.Drawing.Size(230, 145)
        Me.grdModePaiement.TabIndex = 1
        Me.grdModePaiement.TextGrid = "Modes de règlement"
        Me.grdModePaiement.Valeur = ""
        Me.grdModePaiement.ValeurArray = CType(resources.GetObject("grdModePaiement.ValeurArray"), System.Collections.ArrayList)
        '
        'lblTitreNumBe
        '
        Me.lblTitreNumBe.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreNumBe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreNumBe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNumBe.Location = New System.Drawing.Point(286, 103)
        Me.lblTitreNumBe.Name = "lblTitreNumBe"
        Me.lblTitreNumBe.Size = New System.Drawing.Size(53, 18)
        Me.lblTitreNumBe.TabIndex = 0
        Me.lblTitreNumBe.Text = "Numéro"
        '
        'txtTitre
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled2 = System.Drawing.Color.White
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTitre.Appearance = Appearance6
        Me.txtTitre.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtTitre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtTitre.Location = New System.Drawing.Point(343, 56)
        Me.txtTitre.MaxLength = 50
        Me.txtTitre.Name = "txtTitre"
        Me.txtTitre.Size = New System.Drawing.Size(180, 22)
        Me.txtTitre.TabIndex = 3
        '
        'lblTitreCompte4
        '
        Me.lblTitreCompte4.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCompte4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompte4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte4.Location = New System.Drawing.Point(286, 26)
        Me.lblTitreCompte4.Name = "lblTitreCompte4"
        Me.lblTitreCompte4.Size = New System.Drawing.Size(55, 16)
        Me.lblTitreCompte4.TabIndex = 0
        Me.lblTitreCompte4.Text = "Compte"
        '
        'cboCompte
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCompte.Appearance = Appearance7
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(343, 22)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(180, 23)
        Me.cboCompte.TabIndex = 2
        '
        'lblTitreTitre
        '
        Me.lblTitreTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreTitre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTitre.Location = New System.Drawing.Point(286, 59)
        Me.lblTitreTitre.Name = "lblTitreTitre"
        Me.lblTitreTitre.Size = New System.Drawing.Size(55, 16)
        Me.lblTitreTitre.TabIndex = 0
        Me.lblTitreTitre.Text = "Titre BE"
        '
        'dtDate
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDate.Appearance = Appearance9
        Me.dtDate.Location = New System.Drawing.Point(343, 77)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(180, 22)
        Me.dtDate.TabIndex = 4
        '
        'lblTitreDate
        '
        Me.lblTitreDate.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDate.Location = New System.Drawing.Point(286, 81)
        Me.lblTitreDate.Name = "lblTitreDate"
        Me.lblTitreDate.Size = New System.Drawing.Size(58, 14)
        Me.lblTitreDate.TabIndex = 0
        Me.lblTitreDate.Text = "Date BE"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(301, 12)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(298, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdEncaissHisto)
        Me.tabPageHistorique.Controls.Add(Me.cmdDuplicata)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdBE)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1002, 543)
        '
        'BoutonsHistorique
        '
        Me.BoutonsHistorique.Ajout = False
        Me.BoutonsHistorique.AjoutEnabled = True
        Me.BoutonsHistorique.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHistorique.Cancel = False
        Me.BoutonsHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsHistorique.Location = New System.Drawing.Point(672, 84)
        Me.BoutonsHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.BoutonsHistorique.Modification = False
        Me.BoutonsHistorique.ModificationEnabled = True
        Me.BoutonsHistorique.Name = "BoutonsHistorique"
        Me.BoutonsHistorique.Size = New System.Drawing.Size(78, 34)
        Me.BoutonsHistorique.Suppression = True
        Me.BoutonsHistorique.SuppressionEnabled = True
        Me.BoutonsHistorique.TabIndex = 5
        Me.BoutonsHistorique.TextAjouter = "Ajouter"
        Me.BoutonsHistorique.TextAnnuler = "Annuler"
        Me.BoutonsHistorique.TextModifier = "Modifier"
        Me.BoutonsHistorique.TextSupprimer = "Supprimer"
        '
        'grdEncaissHisto
        '
        Me.grdEncaissHisto.ActiveCell = Nothing
        Me.grdEncaissHisto.ActiveRow = Nothing
        Me.grdEncaissHisto.AfficheAjoutPanier = False
        Me.grdEncaissHisto.AfficheAucuneDonnee = False
        Me.grdEncaissHisto.AfficheExpand = False
        Me.grdEncaissHisto.AfficheExportExcel = True
        Me.grdEncaissHisto.AfficheExportMail = False
        Me.grdEncaissHisto.AfficheImprimer = False
        Me.grdEncaissHisto.AfficheLigneActive = False
        Me.grdEncaissHisto.AfficheNbLigne = True
        Me.grdEncaissHisto.AfficheNbSelect = False
        Me.grdEncaissHisto.AfficheRecherche = True
        Me.grdEncaissHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdEncaissHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdEncaissHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEncaissHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdEncaissHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdEncaissHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdEncaissHisto.ColonneSelect = Nothing
        Me.grdEncaissHisto.ColToSearch = Nothing
        Me.grdEncaissHisto.ColumnsSortedByValue = CType(resources.GetObject("grdEncaissHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEncaissHisto.CreationFilter = Nothing
        Me.grdEncaissHisto.DataErrorCellAppearance = Appearance10
        Me.grdEncaissHisto.DataSource = Nothing
        Me.grdEncaissHisto.DefaultRowHeight = -1
        Me.grdEncaissHisto.ExpandDetail = True
        Me.grdEncaissHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdEncaissHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdEncaissHisto.LigneActive = 0
        Me.grdEncaissHisto.Location = New System.Drawing.Point(10, 240)
        Me.grdEncaissHisto.MarqueeText = ""
        Me.grdEncaissHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdEncaissHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdEncaissHisto.Name = "grdEncaissHisto"
        Me.grdEncaissHisto.NbSelect = 0
        Me.grdEncaissHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEncaissHisto.RowSelectorWidth = 0
        Me.grdEncaissHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdEncaissHisto.RowSpacingBefore = -1
        Me.grdEncaissHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEncaissHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEncaissHisto.Size = New System.Drawing.Size(946, 296)
        Me.grdEncaissHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEncaissHisto.TabIndex = 4
        Me.grdEncaissHisto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEncaissHisto.Text = "Contenu du bordereau d'encaissements"
        Me.grdEncaissHisto.ToolTipText = ""
        Me.grdEncaissHisto.UnSelectRow = True
        Me.grdEncaissHisto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdDuplicata
        '
        Appearance11.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdDuplicata.Appearance = Appearance11
        Me.cmdDuplicata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDuplicata.Location = New System.Drawing.Point(672, 50)
        Me.cmdDuplicata.Name = "cmdDuplicata"
        Me.cmdDuplicata.Size = New System.Drawing.Size(78, 28)
        Me.cmdDuplicata.TabIndex = 2
        Me.cmdDuplicata.Text = "Duplicata"
        '
        'lblTitreHistorique
        '
        Me.lblTitreHistorique.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHistorique.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHistorique.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHistorique.Name = "lblTitreHistorique"
        Me.lblTitreHistorique.Size = New System.Drawing.Size(634, 26)
        Me.lblTitreHistorique.TabIndex = 0
        Me.lblTitreHistorique.Text = "Historique des bordereaux d'encaissements (Editions définitives)"
        '
        'grdBE
        '
        Me.grdBE.ActiveCell = Nothing
        Me.grdBE.ActiveRow = Nothing
        Me.grdBE.AfficheAjoutPanier = False
        Me.grdBE.AfficheAucuneDonnee = False
        Me.grdBE.AfficheExpand = False
        Me.grdBE.AfficheExportExcel = False
        Me.grdBE.AfficheExportMail = False
        Me.grdBE.AfficheImprimer = False
        Me.grdBE.AfficheLigneActive = False
        Me.grdBE.AfficheNbLigne = True
        Me.grdBE.AfficheNbSelect = False
        Me.grdBE.AfficheRecherche = True
        Me.grdBE.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdBE.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdBE.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdBE.BackColor = System.Drawing.SystemColors.Control
        Me.grdBE.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdBE.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdBE.ColonneSelect = Nothing
        Me.grdBE.ColToSearch = Nothing
        Me.grdBE.ColumnsSortedByValue = CType(resources.GetObject("grdBE.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBE.CreationFilter = Nothing
        Me.grdBE.DataErrorCellAppearance = Appearance12
        Me.grdBE.DataSource = Nothing
        Me.grdBE.DefaultRowHeight = -1
        Me.grdBE.ExpandDetail = True
        Me.grdBE.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdBE.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdBE.LigneActive = 0
        Me.grdBE.Location = New System.Drawing.Point(10, 50)
        Me.grdBE.MarqueeText = ""
        Me.grdBE.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdBE.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdBE.Name = "grdBE"
        Me.grdBE.NbSelect = 0
        Me.grdBE.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBE.RowSelectorWidth = 0
        Me.grdBE.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdBE.RowSpacingBefore = -1
        Me.grdBE.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBE.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBE.Size = New System.Drawing.Size(650, 177)
        Me.grdBE.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBE.TabIndex = 1
        Me.grdBE.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBE.Text = "Bordereaux d'encaissements validés"
        Me.grdBE.ToolTipText = ""
        Me.grdBE.UnSelectRow = True
        Me.grdBE.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabBE
        '
        Appearance13.FontData.BoldAsString = "True"
        Me.tabBE.ActiveTabAppearance = Appearance13
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabBE.Appearance = Appearance15
        Me.tabBE.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabBE.ClientAreaAppearance = Appearance16
        Me.tabBE.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabBE.Controls.Add(Me.tabPageHistorique)
        Me.tabBE.Controls.Add(Me.tabPageEdition)
        Me.tabBE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBE.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabBE.Location = New System.Drawing.Point(0, 0)
        Me.tabBE.MinTabWidth = 130
        Me.tabBE.Name = "tabBE"
        Appearance14.BackColor = System.Drawing.Color.White
        Appearance14.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance14.FontData.BoldAsString = "True"
        Appearance14.FontData.Name = "Trebuchet MS"
        Appearance14.FontData.SizeInPoints = 10.0!
        Me.tabBE.SelectedTabAppearance = Appearance14
        Me.tabBE.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabBE.Size = New System.Drawing.Size(1006, 579)
        Me.tabBE.TabIndex = 1
        TabAdd.Key = "Edition"
        TabAdd.TabPage = Me.tabPageEdition
        TabAdd.Text = "Edition"
        UltraTab1.Key = "Historique"
        UltraTab1.TabPage = Me.tabPageHistorique
        UltraTab1.Text = "Historique"
        Me.tabBE.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {TabAdd, UltraTab1})
        Me.tabBE.TabSize = New System.Drawing.Size(0, 30)
        Me.tabBE.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 543)
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'frmBE
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1014, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmBE"
        Me.RefreshAuto = False
        Me.Text = "Bordereau d'encaissements"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpEleCom.ResumeLayout(False)
        Me.grpPeriodeEdition.ResumeLayout(False)
        Me.grpImprimer.ResumeLayout(False)
        Me.grpSelectionEdition.ResumeLayout(False)
        Me.grpSelectionEdition.PerformLayout()
        CType(Me.txtTitre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageHistorique.ResumeLayout(False)
        CType(Me.tabBE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBE.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
