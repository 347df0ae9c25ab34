Partial Class frmAvis
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvis))
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.cmdEditerRTFAvisSituation = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cmdEditerRTFAvisAbsence = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.lblTitreNbOubliCarte1 = New Infragistics.Win.Misc.UltraLabel
        Me.updNbOubliCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cmdEditerRTFAvisOubliCarte = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.grpAvisEdition = New System.Windows.Forms.GroupBox
        Me.filterAvisOubliCarte = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterAvisAbsentsRepas = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterAvisSituation = New VELRELIA.ControlsActif.TS_Filtrer
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grpRepasEdition = New System.Windows.Forms.GroupBox
        Me.EditionUsage = New VELRELIA.ControlsLook.TS_ChkUsage
        Me.grdAvis = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpImprimer = New System.Windows.Forms.GroupBox
        Me.chkAbsRepasExclureForfaitModuleJourArgent = New System.Windows.Forms.CheckBox
        Me.chkAbsRepasInclureOpp = New System.Windows.Forms.CheckBox
        Me.grpOptionAbsentRepas = New System.Windows.Forms.GroupBox
        Me.cptJourAbsenceNonConsecutif = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.chkAbsRepasExclurePltStdCafeteria = New System.Windows.Forms.CheckBox
        Me.lblTitreAbsenceJourNonConsecutif2 = New Infragistics.Win.Misc.UltraLabel
        Me.grpOptionOubliCarte = New System.Windows.Forms.GroupBox
        Me.grpOptionSituation = New System.Windows.Forms.GroupBox
        Me.grdCompteSituation = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.pnlSelection = New System.Windows.Forms.Panel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updNbOubliCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAvisEdition.SuspendLayout()
        Me.grpRepasEdition.SuspendLayout()
        Me.grpImprimer.SuspendLayout()
        Me.grpOptionAbsentRepas.SuspendLayout()
        CType(Me.cptJourAbsenceNonConsecutif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptionOubliCarte.SuspendLayout()
        Me.grpOptionSituation.SuspendLayout()
        Me.pnlSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.pnlSelection)
        Me.pnlForm.Controls.Add(Me.grpImprimer)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.grdAvis)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdAvis, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.pnlSelection, 0)
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.tsPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(8, -1)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(164, 125)
        Me.grpPeriode.TabIndex = 25
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(5, 28)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(156, 87)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriode.TabIndex = 1
        '
        'cmdEditerRTFAvisSituation
        '
        Me.cmdEditerRTFAvisSituation.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFAvisSituation.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdEditerRTFAvisSituation.Location = New System.Drawing.Point(359, 15)
        Me.cmdEditerRTFAvisSituation.Name = "cmdEditerRTFAvisSituation"
        Me.cmdEditerRTFAvisSituation.SetText = "Editer"
        Me.cmdEditerRTFAvisSituation.Size = New System.Drawing.Size(29, 32)
        Me.cmdEditerRTFAvisSituation.TabIndex = 27
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(8, 19)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(254, 25)
        Me.cboImprimante.TabIndex = 28
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.ForeColor = System.Drawing.Color.Black
        Me.cmdImprimer.Location = New System.Drawing.Point(275, 12)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(92, 33)
        Me.cmdImprimer.TabIndex = 30
        '
        'optEdition
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance1.FontData.BoldAsString = "False"
        Me.optEdition.Appearance = Appearance1
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem4.DataValue = "AvisSituation"
        ValueListItem4.DisplayText = "Situation des comptes"
        ValueListItem5.DataValue = "AvisAbsentRepas"
        ValueListItem5.DisplayText = "Absences au Self"
        ValueListItem6.DataValue = "AvisOubliCarte"
        ValueListItem6.DisplayText = "Oublis de carte au Self"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optEdition.ItemSpacingVertical = 16
        Me.optEdition.Location = New System.Drawing.Point(15, 18)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(181, 89)
        Me.optEdition.TabIndex = 31
        '
        'cmdEditerRTFAvisAbsence
        '
        Me.cmdEditerRTFAvisAbsence.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFAvisAbsence.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdEditerRTFAvisAbsence.Location = New System.Drawing.Point(359, 46)
        Me.cmdEditerRTFAvisAbsence.Name = "cmdEditerRTFAvisAbsence"
        Me.cmdEditerRTFAvisAbsence.SetText = "Editer"
        Me.cmdEditerRTFAvisAbsence.Size = New System.Drawing.Size(29, 32)
        Me.cmdEditerRTFAvisAbsence.TabIndex = 35
        '
        'lblTitreNbOubliCarte1
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreNbOubliCarte1.Appearance = Appearance2
        Me.lblTitreNbOubliCarte1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbOubliCarte1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbOubliCarte1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNbOubliCarte1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbOubliCarte1.Location = New System.Drawing.Point(12, 51)
        Me.lblTitreNbOubliCarte1.Name = "lblTitreNbOubliCarte1"
        Me.lblTitreNbOubliCarte1.Size = New System.Drawing.Size(177, 22)
        Me.lblTitreNbOubliCarte1.TabIndex = 32
        Me.lblTitreNbOubliCarte1.Text = "Au moins                  oublis"
        '
        'updNbOubliCarte
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.updNbOubliCarte.Appearance = Appearance4
        Me.updNbOubliCarte.Location = New System.Drawing.Point(74, 51)
        Me.updNbOubliCarte.MaskInput = "nnn"
        Me.updNbOubliCarte.MaxValue = 999
        Me.updNbOubliCarte.MinValue = 1
        Me.updNbOubliCarte.Name = "updNbOubliCarte"
        Me.updNbOubliCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updNbOubliCarte.Size = New System.Drawing.Size(56, 22)
        Me.updNbOubliCarte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.updNbOubliCarte.TabIndex = 38
        Me.updNbOubliCarte.Value = 2
        '
        'cmdEditerRTFAvisOubliCarte
        '
        Me.cmdEditerRTFAvisOubliCarte.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFAvisOubliCarte.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdEditerRTFAvisOubliCarte.Location = New System.Drawing.Point(359, 77)
        Me.cmdEditerRTFAvisOubliCarte.Name = "cmdEditerRTFAvisOubliCarte"
        Me.cmdEditerRTFAvisOubliCarte.SetText = "Editer"
        Me.cmdEditerRTFAvisOubliCarte.Size = New System.Drawing.Size(29, 33)
        Me.cmdEditerRTFAvisOubliCarte.TabIndex = 37
        '
        'grpAvisEdition
        '
        Me.grpAvisEdition.Controls.Add(Me.cmdEditerRTFAvisSituation)
        Me.grpAvisEdition.Controls.Add(Me.cmdEditerRTFAvisAbsence)
        Me.grpAvisEdition.Controls.Add(Me.cmdEditerRTFAvisOubliCarte)
        Me.grpAvisEdition.Controls.Add(Me.filterAvisOubliCarte)
        Me.grpAvisEdition.Controls.Add(Me.filterAvisAbsentsRepas)
        Me.grpAvisEdition.Controls.Add(Me.optEdition)
        Me.grpAvisEdition.Controls.Add(Me.filterAvisSituation)
        Me.grpAvisEdition.Location = New System.Drawing.Point(322, -1)
        Me.grpAvisEdition.Name = "grpAvisEdition"
        Me.grpAvisEdition.Size = New System.Drawing.Size(403, 125)
        Me.grpAvisEdition.TabIndex = 39
        Me.grpAvisEdition.TabStop = False
        Me.grpAvisEdition.Text = "Editions"
        '
        'filterAvisOubliCarte
        '
        Me.filterAvisOubliCarte.Appli = VELRELIA.Global.Appli.gcoMode_FAMILLE
        Me.filterAvisOubliCarte.BackColor = System.Drawing.Color.Transparent
        Me.filterAvisOubliCarte.Checked = False
        Me.filterAvisOubliCarte.DateDebut = New Date(CType(0, Long))
        Me.filterAvisOubliCarte.DateFin = New Date(CType(0, Long))
        Me.filterAvisOubliCarte.Detail = True
        Me.filterAvisOubliCarte.Etab_Id = 0
        Me.filterAvisOubliCarte.FicheBloque = False
        Me.filterAvisOubliCarte.FicheCache = False
        Me.filterAvisOubliCarte.FicheSupprime = False
        Me.filterAvisOubliCarte.Fichier = Nothing
        Me.filterAvisOubliCarte.FiltreBorne = False
        Me.filterAvisOubliCarte.FiltreFicheBloque = False
        Me.filterAvisOubliCarte.FiltreFicheCache = False
        Me.filterAvisOubliCarte.FiltreFicheSupprime = False
        Me.filterAvisOubliCarte.FiltreHistorique = False
        Me.filterAvisOubliCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterAvisOubliCarte.Location = New System.Drawing.Point(207, 83)
        Me.filterAvisOubliCarte.Name = "filterAvisOubliCarte"
        Me.filterAvisOubliCarte.Size = New System.Drawing.Size(171, 25)
        Me.filterAvisOubliCarte.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterAvisOubliCarte.TabIndex = 36
        Me.filterAvisOubliCarte.WhereValue = ""
        '
        'filterAvisAbsentsRepas
        '
        Me.filterAvisAbsentsRepas.Appli = VELRELIA.Global.Appli.gcoMode_FAMILLE
        Me.filterAvisAbsentsRepas.BackColor = System.Drawing.Color.Transparent
        Me.filterAvisAbsentsRepas.Checked = False
        Me.filterAvisAbsentsRepas.DateDebut = New Date(CType(0, Long))
        Me.filterAvisAbsentsRepas.DateFin = New Date(CType(0, Long))
        Me.filterAvisAbsentsRepas.Detail = True
        Me.filterAvisAbsentsRepas.Etab_Id = 0
        Me.filterAvisAbsentsRepas.FicheBloque = False
        Me.filterAvisAbsentsRepas.FicheCache = False
        Me.filterAvisAbsentsRepas.FicheSupprime = False
        Me.filterAvisAbsentsRepas.Fichier = Nothing
        Me.filterAvisAbsentsRepas.FiltreBorne = False
        Me.filterAvisAbsentsRepas.FiltreFicheBloque = False
        Me.filterAvisAbsentsRepas.FiltreFicheCache = False
        Me.filterAvisAbsentsRepas.FiltreFicheSupprime = False
        Me.filterAvisAbsentsRepas.FiltreHistorique = False
        Me.filterAvisAbsentsRepas.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterAvisAbsentsRepas.Location = New System.Drawing.Point(207, 52)
        Me.filterAvisAbsentsRepas.Name = "filterAvisAbsentsRepas"
        Me.filterAvisAbsentsRepas.Size = New System.Drawing.Size(171, 25)
        Me.filterAvisAbsentsRepas.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterAvisAbsentsRepas.TabIndex = 34
        Me.filterAvisAbsentsRepas.WhereValue = ""
        '
        'filterAvisSituation
        '
        Me.filterAvisSituation.Appli = VELRELIA.Global.Appli.gcoMode_FAMILLE
        Me.filterAvisSituation.BackColor = System.Drawing.Color.Transparent
        Me.filterAvisSituation.Checked = False
        Me.filterAvisSituation.DateDebut = New Date(CType(0, Long))
        Me.filterAvisSituation.DateFin = New Date(CType(0, Long))
        Me.filterAvisSituation.Detail = True
        Me.filterAvisSituation.Etab_Id = 0
        Me.filterAvisSituation.FicheBloque = False
        Me.filterAvisSituation.FicheCache = False
        Me.filterAvisSituation.FicheSupprime = False
        Me.filterAvisSituation.Fichier = Nothing
        Me.filterAvisSituation.FiltreBorne = False
        Me.filterAvisSituation.FiltreFicheBloque = False
        Me.filterAvisSituation.FiltreFicheCache = False
        Me.filterAvisSituation.FiltreFicheSupprime = False
        Me.filterAvisSituation.FiltreHistorique = False
        Me.filterAvisSituation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterAvisSituation.Location = New System.Drawing.Point(207, 21)
        Me.filterAvisSituation.Name = "filterAvisSituation"
        Me.filterAvisSituation.Size = New System.Drawing.Size(171, 25)
        Me.filterAvisSituation.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterAvisSituation.TabIndex = 26
        Me.filterAvisSituation.WhereValue = ""
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(13, 17)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(476, 24)
        Me.lblTitre.TabIndex = 40
        Me.lblTitre.Text = "Editions de courriers à l'attention des familles"
        '
        'grpRepasEdition
        '
        Me.grpRepasEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpRepasEdition.Controls.Add(Me.EditionUsage)
        Me.grpRepasEdition.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpRepasEdition.Location = New System.Drawing.Point(184, -1)
        Me.grpRepasEdition.Name = "grpRepasEdition"
        Me.grpRepasEdition.Size = New System.Drawing.Size(127, 125)
        Me.grpRepasEdition.TabIndex = 41
        Me.grpRepasEdition.TabStop = False
        Me.grpRepasEdition.Text = "Repas"
        '
        'EditionUsage
        '
        Me.EditionUsage.BackColor = System.Drawing.Color.Transparent
        Me.EditionUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditionUsage.Interval = 5
        Me.EditionUsage.Location = New System.Drawing.Point(12, 19)
        Me.EditionUsage.Name = "EditionUsage"
        Me.EditionUsage.Size = New System.Drawing.Size(108, 96)
        Me.EditionUsage.TabIndex = 1
        Me.EditionUsage.Valeur = ""
        '
        'grdAvis
        '
        Me.grdAvis.ActiveCell = Nothing
        Me.grdAvis.ActiveRow = Nothing
        Me.grdAvis.AfficheAjoutPanier = False
        Me.grdAvis.AfficheAucuneDonnee = True
        Me.grdAvis.AfficheExpand = True
        Me.grdAvis.AfficheExportExcel = True
        Me.grdAvis.AfficheExportMail = False
        Me.grdAvis.AfficheImprimer = True
        Me.grdAvis.AfficheLigneActive = False
        Me.grdAvis.AfficheNbLigne = True
        Me.grdAvis.AfficheNbSelect = True
        Me.grdAvis.AfficheRecherche = True
        Me.grdAvis.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.grdAvis.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdAvis.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdAvis.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdAvis.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdAvis.ColonneSelect = Nothing
        Me.grdAvis.ColToSearch = Nothing
        Me.grdAvis.ColumnsSortedByValue = CType(resources.GetObject("grdAvis.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAvis.CreationFilter = Nothing
        Me.grdAvis.DataErrorCellAppearance = Appearance5
        Me.grdAvis.DataSource = Nothing
        Me.grdAvis.DefaultRowHeight = -1
        Me.grdAvis.ExpandDetail = False
        Me.grdAvis.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdAvis.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Bottom
        Me.grdAvis.LigneActive = 0
        Me.grdAvis.Location = New System.Drawing.Point(15, 200)
        Me.grdAvis.MarqueeText = ""
        Me.grdAvis.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdAvis.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Expand
        Me.grdAvis.Name = "grdAvis"
        Me.grdAvis.NbSelect = 0
        Me.grdAvis.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdAvis.RowSelectorWidth = 0
        Me.grdAvis.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdAvis.RowSpacingBefore = -1
        Me.grdAvis.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdAvis.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdAvis.Size = New System.Drawing.Size(978, 370)
        Me.grdAvis.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdAvis.TabIndex = 42
        Me.grdAvis.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.Default
        Me.grdAvis.ToolTipText = ""
        Me.grdAvis.UnSelectRow = True
        Me.grdAvis.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 193)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(77, 34)
        Me.cmdAppliquer.TabIndex = 43
        '
        'grpImprimer
        '
        Me.grpImprimer.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimer.Controls.Add(Me.cboImprimante)
        Me.grpImprimer.Controls.Add(Me.cmdImprimer)
        Me.grpImprimer.Location = New System.Drawing.Point(624, 8)
        Me.grpImprimer.Name = "grpImprimer"
        Me.grpImprimer.Size = New System.Drawing.Size(369, 55)
        Me.grpImprimer.TabIndex = 44
        Me.grpImprimer.TabStop = False
        Me.grpImprimer.Text = "Imprimer"
        '
        'chkAbsRepasExclureForfaitModuleJourArgent
        '
        Me.chkAbsRepasExclureForfaitModuleJourArgent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Location = New System.Drawing.Point(17, 37)
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Name = "chkAbsRepasExclureForfaitModuleJourArgent"
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Size = New System.Drawing.Size(201, 30)
        Me.chkAbsRepasExclureForfaitModuleJourArgent.TabIndex = 65
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Text = "Exclure les jours hors forfait des hôtes au forfait modulé"
        Me.ToolTip.SetToolTip(Me.chkAbsRepasExclureForfaitModuleJourArgent, resources.GetString("chkAbsRepasExclureForfaitModuleJourArgent.ToolTip"))
        Me.chkAbsRepasExclureForfaitModuleJourArgent.UseVisualStyleBackColor = True
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Visible = False
        '
        'chkAbsRepasInclureOpp
        '
        Me.chkAbsRepasInclureOpp.AutoSize = True
        Me.chkAbsRepasInclureOpp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAbsRepasInclureOpp.Location = New System.Drawing.Point(17, 18)
        Me.chkAbsRepasInclureOpp.Name = "chkAbsRepasInclureOpp"
        Me.chkAbsRepasInclureOpp.Size = New System.Drawing.Size(201, 17)
        Me.chkAbsRepasInclureOpp.TabIndex = 64
        Me.chkAbsRepasInclureOpp.Text = "Inclure les hôtes en opposition"
        Me.ToolTip.SetToolTip(Me.chkAbsRepasInclureOpp, "En cochant cette case, les élèves en opposition" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pourront être considéés comme " & _
                "absents." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "En la décochant, " & _
                "les élèves en opposition ne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sont pas comptabilisés parmi les absents.")
        Me.chkAbsRepasInclureOpp.UseVisualStyleBackColor = True
        '
        'grpOptionAbsentRepas
        '
        Me.grpOptionAbsentRepas.BackColor = System.Drawing.Color.Transparent
        Me.grpOptionAbsentRepas.Controls.Add(Me.cptJourAbsenceNonConsecutif)
        Me.grpOptionAbsentRepas.Controls.Add(Me.chkAbsRepasExclurePltStdCafeteria)
        Me.grpOptionAbsentRepas.Controls.Add(Me.lblTitreAbsenceJourNonConsecutif2)
        Me.grpOptionAbsentRepas.Controls.Add(Me.chkAbsRepasInclureOpp)
        Me.grpOptionAbsentRepas.Controls.Add(Me.chkAbsRepasExclureForfaitModuleJourArgent)
        Me.grpOptionAbsentRepas.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpOptionAbsentRepas.Location = New System.Drawing.Point(736, -1)
        Me.grpOptionAbsentRepas.Name = "grpOptionAbsentRepas"
        Me.grpOptionAbsentRepas.Size = New System.Drawing.Size(250, 125)
        Me.grpOptionAbsentRepas.TabIndex = 66
        Me.grpOptionAbsentRepas.TabStop = False
        Me.grpOptionAbsentRepas.Text = "Options sur les absences"
        Me.grpOptionAbsentRepas.Visible = False
        '
        'cptJourAbsenceNonConsecutif
        '
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptJourAbsenceNonConsecutif.Appearance = Appearance6
        Me.cptJourAbsenceNonConsecutif.Location = New System.Drawing.Point(78, 99)
        Me.cptJourAbsenceNonConsecutif.MaskInput = "nn"
        Me.cptJourAbsenceNonConsecutif.MaxValue = 99
        Me.cptJourAbsenceNonConsecutif.MinValue = 1
        Me.cptJourAbsenceNonConsecutif.Name = "cptJourAbsenceNonConsecutif"
        Me.cptJourAbsenceNonConsecutif.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptJourAbsenceNonConsecutif.Size = New System.Drawing.Size(47, 22)
        Me.cptJourAbsenceNonConsecutif.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.cptJourAbsenceNonConsecutif.TabIndex = 71
        Me.ToolTip.SetToolTip(Me.cptJourAbsenceNonConsecutif, "Absents au moins X jours (consécutifs ou non) :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "prend en compte uniquement l" & _
                "es jours où l'hôte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "est sensé venir manger.")
        Me.cptJourAbsenceNonConsecutif.Value = 2
        '
        'chkAbsRepasExclurePltStdCafeteria
        '
        Me.chkAbsRepasExclurePltStdCafeteria.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAbsRepasExclurePltStdCafeteria.Location = New System.Drawing.Point(17, 66)
        Me.chkAbsRepasExclurePltStdCafeteria.Name = "chkAbsRepasExclurePltStdCafeteria"
        Me.chkAbsRepasExclurePltStdCafeteria.Size = New System.Drawing.Size(212, 30)
        Me.chkAbsRepasExclurePltStdCafeteria.TabIndex = 70
        Me.chkAbsRepasExclurePltStdCafeteria.Text = "Exclure les passages Cafétéria avec plateau standard"
        Me.ToolTip.SetToolTip(Me.chkAbsRepasExclurePltStdCafeteria, resources.GetString("chkAbsRepasExclurePltStdCafeteria.ToolTip"))
        Me.chkAbsRepasExclurePltStdCafeteria.UseVisualStyleBackColor = True
        Me.chkAbsRepasExclurePltStdCafeteria.Visible = False
        '
        'lblTitreAbsenceJourNonConsecutif2
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreAbsenceJourNonConsecutif2.Appearance = Appearance7
        Me.lblTitreAbsenceJourNonConsecutif2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAbsenceJourNonConsecutif2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAbsenceJourNonConsecutif2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreAbsenceJourNonConsecutif2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAbsenceJourNonConsecutif2.Location = New System.Drawing.Point(17, 99)
        Me.lblTitreAbsenceJourNonConsecutif2.Name = "lblTitreAbsenceJourNonConsecutif2"
        Me.lblTitreAbsenceJourNonConsecutif2.Size = New System.Drawing.Size(212, 22)
        Me.lblTitreAbsenceJourNonConsecutif2.TabIndex = 70
        Me.lblTitreAbsenceJourNonConsecutif2.Text = "Au moins               repas"
        Me.ToolTip.SetToolTip(Me.lblTitreAbsenceJourNonConsecutif2, "Absents au moins X jours (consécutifs ou non) :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "prend en compte uniquement l" & _
                "es jours où l'hôte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "est sensé venir manger.")
        '
        'grpOptionOubliCarte
        '
        Me.grpOptionOubliCarte.BackColor = System.Drawing.Color.Transparent
        Me.grpOptionOubliCarte.Controls.Add(Me.updNbOubliCarte)
        Me.grpOptionOubliCarte.Controls.Add(Me.lblTitreNbOubliCarte1)
        Me.grpOptionOubliCarte.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpOptionOubliCarte.Location = New System.Drawing.Point(736, -1)
        Me.grpOptionOubliCarte.Name = "grpOptionOubliCarte"
        Me.grpOptionOubliCarte.Size = New System.Drawing.Size(250, 125)
        Me.grpOptionOubliCarte.TabIndex = 67
        Me.grpOptionOubliCarte.TabStop = False
        Me.grpOptionOubliCarte.Text = "Options sur les oublis de carte"
        Me.grpOptionOubliCarte.Visible = False
        '
        'grpOptionSituation
        '
        Me.grpOptionSituation.BackColor = System.Drawing.Color.Transparent
        Me.grpOptionSituation.Controls.Add(Me.grdCompteSituation)
        Me.grpOptionSituation.Location = New System.Drawing.Point(736, -1)
        Me.grpOptionSituation.Name = "grpOptionSituation"
        Me.grpOptionSituation.Size = New System.Drawing.Size(250, 125)
        Me.grpOptionSituation.TabIndex = 68
        Me.grpOptionSituation.TabStop = False
        Me.grpOptionSituation.Text = "Options sur la situation des comptes"
        Me.grpOptionSituation.Visible = False
        '
        'grdCompteSituation
        '
        Me.grdCompteSituation.AfficheAjoutPanier = False
        Me.grdCompteSituation.AfficheExpand = False
        Me.grdCompteSituation.AfficheExportExcel = False
        Me.grdCompteSituation.AfficheNbLigne = True
        Me.grdCompteSituation.AfficheNbSelect = True
        Me.grdCompteSituation.AfficheRecherche = False
        Me.grdCompteSituation.Appli = VELRELIA.Global.Appli.gcoMode_ETABLISSEMENT
        Me.grdCompteSituation.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompteSituation.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompteSituation.CheckBoxOnColumnHeaderGrid = False
        Me.grdCompteSituation.DataSource = Nothing
        Me.grdCompteSituation.Etab = 0
        Me.grdCompteSituation.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.FontData.Name = "Tahoma"
        Appearance3.FontData.SizeInPoints = 8.0!
        Appearance3.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance3.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdCompteSituation.HeaderAppearance = Appearance3
        Me.grdCompteSituation.HeaderFontData = Appearance3.FontData
        Me.grdCompteSituation.Location = New System.Drawing.Point(6, 15)
        Me.grdCompteSituation.MarqueeText = ""
        Me.grdCompteSituation.Name = "grdCompteSituation"
        Me.grdCompteSituation.Size = New System.Drawing.Size(238, 108)
        Me.grdCompteSituation.TabIndex = 3
        Me.grdCompteSituation.TextGrid = ""
        Me.grdCompteSituation.Valeur = ""
        Me.grdCompteSituation.ValeurArray = CType(resources.GetObject("grdCompteSituation.ValeurArray"), System.Collections.ArrayList)
        '
        'pnlSelection
        '
        Me.pnlSelection.Controls.Add(Me.grpRepasEdition)
        Me.pnlSelection.Controls.Add(Me.grpAvisEdition)
        Me.pnlSelection.Controls.Add(Me.grpPeriode)
        Me.pnlSelection.Controls.Add(Me.grpOptionAbsentRepas)
        Me.pnlSelection.Controls.Add(Me.grpOptionSituation)
        Me.pnlSelection.Controls.Add(Me.grpOptionOubliCarte)
        Me.pnlSelection.Location = New System.Drawing.Point(7, 69)
        Me.pnlSelection.Name = "pnlSelection"
        Me.pnlSelection.Size = New System.Drawing.Size(993, 128)
        Me.pnlSelection.TabIndex = 69
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 15000
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.ReshowDelay = 100
        '
        'frmAvis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 610)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmAvis"
        Me.Text = "Courriers aux familles ..."
        Me.pnlForm.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updNbOubliCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAvisEdition.ResumeLayout(False)
        Me.grpRepasEdition.ResumeLayout(False)
        Me.grpImprimer.ResumeLayout(False)
        Me.grpOptionAbsentRepas.ResumeLayout(False)
        Me.grpOptionAbsentRepas.PerformLayout()
        CType(Me.cptJourAbsenceNonConsecutif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptionOubliCarte.ResumeLayout(False)
        Me.grpOptionOubliCarte.PerformLayout()
        Me.grpOptionSituation.ResumeLayout(False)
        Me.pnlSelection.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
