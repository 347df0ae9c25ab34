<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmReaffect
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imprimer la liste des réaffectations filtrées.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReaffect))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Réaffecter une avance d'une créance à une autre," & vbCrLf & "ou d'un individu à un autre.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpHistoImprimer = New Infragistics.Win.Misc.UltraGroupBox
        Me.cboHistoImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdHistoImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdHistoTypeAvance = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.BoutonsHisto = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grpHistoPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.grpHistoDestination = New System.Windows.Forms.GroupBox
        Me.cboHistoBenefCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkHistoBenefCompte = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.filterHoteBenef = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkHistoBenefCreance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cboHistoBenefPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.grpHistoProvenance = New System.Windows.Forms.GroupBox
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cboHistoDonatPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.filterHoteDonat = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdHistoReaffect = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageSimple = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtTotalReaffect = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.lblTitreTotalReaffect = New Infragistics.Win.Misc.UltraLabel
        Me.imgEtape6 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpDonat = New Infragistics.Win.Misc.UltraGroupBox
        Me.grdCreanceDonat = New VELRELIA.ControlsLook.TS_Grid
        Me.IdentiteDonat = New VELRELIA.ControlsActif.TS_IdentiteHote
        Me.grpBenef = New Infragistics.Win.Misc.UltraGroupBox
        Me.optVersBenef = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grdCreanceBenef = New VELRELIA.ControlsLook.TS_Grid
        Me.cboCompteBenef = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.IdentiteBenef = New VELRELIA.ControlsActif.TS_IdentiteHote
        Me.grdAvanceReaffect = New VELRELIA.ControlsLook.TS_Grid
        Me.imgEtape4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdReaffecter = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreSimple = New System.Windows.Forms.Label
        Me.imgEtape5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.tabPageMultiple = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tabReaffect = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        CType(Me.grpHistoImprimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHistoImprimer.SuspendLayout()
        Me.grpHistoPeriode.SuspendLayout()
        Me.grpHistoDestination.SuspendLayout()
        CType(Me.cboHistoBenefCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHistoProvenance.SuspendLayout()
        Me.tabPageSimple.SuspendLayout()
        CType(Me.txtTotalReaffect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDonat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDonat.SuspendLayout()
        CType(Me.grpBenef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBenef.SuspendLayout()
        CType(Me.optVersBenef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCompteBenef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageMultiple.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabReaffect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReaffect.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabReaffect)
        Me.pnlForm.Size = New System.Drawing.Size(997, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabReaffect, 0)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.grpHistoImprimer)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoTypeAvance)
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHisto)
        Me.tabPageHistorique.Controls.Add(Me.grpHistoPeriode)
        Me.tabPageHistorique.Controls.Add(Me.grpHistoDestination)
        Me.tabPageHistorique.Controls.Add(Me.grpHistoProvenance)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoReaffect)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(2, 34)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(993, 543)
        '
        'grpHistoImprimer
        '
        Me.grpHistoImprimer.Controls.Add(Me.cboHistoImprimante)
        Me.grpHistoImprimer.Controls.Add(Me.cmdHistoImprimer)
        Me.grpHistoImprimer.Location = New System.Drawing.Point(629, 7)
        Me.grpHistoImprimer.Name = "grpHistoImprimer"
        Me.grpHistoImprimer.Size = New System.Drawing.Size(349, 53)
        Me.grpHistoImprimer.TabIndex = 36
        Me.grpHistoImprimer.Text = "Imprimante"
        '
        'cboHistoImprimante
        '
        Me.cboHistoImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboHistoImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHistoImprimante.Location = New System.Drawing.Point(8, 20)
        Me.cboHistoImprimante.Name = "cboHistoImprimante"
        Me.cboHistoImprimante.PrinterName = ""
        Me.cboHistoImprimante.PrinterSelectedIsDefault = False
        Me.cboHistoImprimante.Size = New System.Drawing.Size(239, 24)
        Me.cboHistoImprimante.TabIndex = 34
        '
        'cmdHistoImprimer
        '
        Me.cmdHistoImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoImprimer.Enabled = False
        Me.cmdHistoImprimer.Location = New System.Drawing.Point(261, 12)
        Me.cmdHistoImprimer.Name = "cmdHistoImprimer"
        Me.cmdHistoImprimer.Size = New System.Drawing.Size(78, 44)
        Me.cmdHistoImprimer.TabIndex = 24
        UltraToolTipInfo1.ToolTipText = "Imprimer la liste des réaffectations filtrées."
        Me.ToolTip.SetUltraToolTip(Me.cmdHistoImprimer, UltraToolTipInfo1)
        '
        'grdHistoTypeAvance
        '
        Me.grdHistoTypeAvance.AfficheAjoutPanier = False
        Me.grdHistoTypeAvance.AfficheExpand = False
        Me.grdHistoTypeAvance.AfficheExportExcel = False
        Me.grdHistoTypeAvance.AfficheNbLigne = True
        Me.grdHistoTypeAvance.AfficheNbSelect = True
        Me.grdHistoTypeAvance.AfficheRecherche = False
        Me.grdHistoTypeAvance.Appli = VELRELIA.Global.Appli.ELRETRA
        Me.grdHistoTypeAvance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoTypeAvance.BackColor = System.Drawing.SystemColors.Control
        Me.grdHistoTypeAvance.CheckBoxOnColumnHeaderGrid = False
        Me.grdHistoTypeAvance.DataSource = Nothing
        Me.grdHistoTypeAvance.Etab = 0
        Me.grdHistoTypeAvance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.FontData.Name = "Tahoma"
        Appearance1.FontData.SizeInPoints = 8.0!
        Appearance1.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance1.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdHistoTypeAvance.HeaderAppearance = Appearance1
        Me.grdHistoTypeAvance.HeaderFontData = Appearance1.FontData
        Me.grdHistoTypeAvance.Location = New System.Drawing.Point(176, 58)
        Me.grdHistoTypeAvance.MarqueeText = ""
        Me.grdHistoTypeAvance.Name = "grdHistoTypeAvance"
        Me.grdHistoTypeAvance.Size = New System.Drawing.Size(173, 126)
        Me.grdHistoTypeAvance.TabIndex = 27
        Me.grdHistoTypeAvance.TextGrid = ""
        Me.grdHistoTypeAvance.Valeur = ""
        Me.grdHistoTypeAvance.ValeurArray = CType(resources.GetObject("grdHistoTypeAvance.ValeurArray"), System.Collections.ArrayList)
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(10, 186)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.SetText = "Visualiser"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdHistoAppliquer.TabIndex = 26
        '
        'BoutonsHisto
        '
        Me.BoutonsHisto.Ajout = False
        Me.BoutonsHisto.AjoutEnabled = False
        Me.BoutonsHisto.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHisto.Cancel = False
        Me.BoutonsHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsHisto.Location = New System.Drawing.Point(890, 192)
        Me.BoutonsHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Update
        Me.BoutonsHisto.Modification = False
        Me.BoutonsHisto.ModificationEnabled = False
        Me.BoutonsHisto.Name = "BoutonsHisto"
        Me.BoutonsHisto.Size = New System.Drawing.Size(78, 104)
        Me.BoutonsHisto.Suppression = True
        Me.BoutonsHisto.SuppressionEnabled = True
        Me.BoutonsHisto.TabIndex = 25
        Me.BoutonsHisto.TextAjouter = "Ajouter"
        Me.BoutonsHisto.TextAnnuler = "Annuler"
        Me.BoutonsHisto.TextModifier = "Modifier"
        Me.BoutonsHisto.TextSupprimer = "Supprimer"
        '
        'grpHistoPeriode
        '
        Me.grpHistoPeriode.Controls.Add(Me.tsPeriodeHisto)
        Me.grpHistoPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHistoPeriode.Location = New System.Drawing.Point(12, 61)
        Me.grpHistoPeriode.Name = "grpHistoPeriode"
        Me.grpHistoPeriode.Size = New System.Drawing.Size(158, 123)
        Me.grpHistoPeriode.TabIndex = 23
        Me.grpHistoPeriode.TabStop = False
        Me.grpHistoPeriode.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeHisto.HeureVisible = False
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(6, 26)
        Me.tsPeriodeHisto.MonthPeriode = False
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(143, 82)
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'grpHistoDestination
        '
        Me.grpHistoDestination.Controls.Add(Me.cboHistoBenefCompte)
        Me.grpHistoDestination.Controls.Add(Me.chkHistoBenefCompte)
        Me.grpHistoDestination.Controls.Add(Me.filterHoteBenef)
        Me.grpHistoDestination.Controls.Add(Me.chkHistoBenefCreance)
        Me.grpHistoDestination.Controls.Add(Me.cboHistoBenefPeriode)
        Me.grpHistoDestination.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHistoDestination.Location = New System.Drawing.Point(574, 61)
        Me.grpHistoDestination.Name = "grpHistoDestination"
        Me.grpHistoDestination.Size = New System.Drawing.Size(303, 123)
        Me.grpHistoDestination.TabIndex = 22
        Me.grpHistoDestination.TabStop = False
        Me.grpHistoDestination.Text = "Destination de l'avance"
        '
        'cboHistoBenefCompte
        '
        Me.cboHistoBenefCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboHistoBenefCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboHistoBenefCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboHistoBenefCompte.Location = New System.Drawing.Point(102, 51)
        Me.cboHistoBenefCompte.Name = "cboHistoBenefCompte"
        Me.cboHistoBenefCompte.Size = New System.Drawing.Size(191, 23)
        Me.cboHistoBenefCompte.TabIndex = 29
        '
        'chkHistoBenefCompte
        '
        Me.chkHistoBenefCompte.Location = New System.Drawing.Point(11, 54)
        Me.chkHistoBenefCompte.Name = "chkHistoBenefCompte"
        Me.chkHistoBenefCompte.Size = New System.Drawing.Size(85, 20)
        Me.chkHistoBenefCompte.TabIndex = 28
        Me.chkHistoBenefCompte.Text = "LorbeVo"
        '
        'filterHoteBenef
        '
        Me.filterHoteBenef.Appli = VELRELIA.Global.Appli.Aucune
        Me.filterHoteBenef.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteBenef.Checked = False
        Me.filterHoteBenef.DateDebut = New Date(CType(0, Long))
        Me.filterHoteBenef.DateFin = New Date(CType(0, Long))
        Me.filterHoteBenef.Detail = True
        Me.filterHoteBenef.Etab_Id = 0
        Me.filterHoteBenef.FicheBloque = False
        Me.filterHoteBenef.FicheCache = False
        Me.filterHoteBenef.FicheSupprime = False
        Me.filterHoteBenef.Fichier = Nothing
        Me.filterHoteBenef.FiltreBorne = False
        Me.filterHoteBenef.FiltreFicheBloque = False
        Me.filterHoteBenef.FiltreFicheCache = False
        Me.filterHoteBenef.FiltreFicheSupprime = False
        Me.filterHoteBenef.FiltreHistorique = False
        Me.filterHoteBenef.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHoteBenef.Location = New System.Drawing.Point(74, 83)
        Me.filterHoteBenef.Name = "filterHoteBenef"
        Me.filterHoteBenef.Size = New System.Drawing.Size(154, 28)
        Me.filterHoteBenef.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHoteBenef.TabIndex = 25
        Me.filterHoteBenef.WhereValue = ""
        '
        'chkHistoBenefCreance
        '
        Me.chkHistoBenefCreance.Location = New System.Drawing.Point(11, 23)
        Me.chkHistoBenefCreance.Name = "chkHistoBenefCreance"
        Me.chkHistoBenefCreance.Size = New System.Drawing.Size(77, 20)
        Me.chkHistoBenefCreance.TabIndex = 27
        Me.chkHistoBenefCreance.Text = "Créance"
        '
        'cboHistoBenefPeriode
        '
        Me.cboHistoBenefPeriode.ActiveRow = Nothing
        Me.cboHistoBenefPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoBenefPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoBenefPeriode.Location = New System.Drawing.Point(102, 19)
        Me.cboHistoBenefPeriode.Name = "cboHistoBenefPeriode"
        Me.cboHistoBenefPeriode.SelectedRow = Nothing
        Me.cboHistoBenefPeriode.Size = New System.Drawing.Size(191, 23)
        Me.cboHistoBenefPeriode.TabIndex = 23
        UltraToolTipInfo2.ToolTipTitle = "Affiche les Hôtes de l'Établissement sélectionné."
        Me.ToolTip.SetUltraToolTip(Me.cboHistoBenefPeriode, UltraToolTipInfo2)
        Me.cboHistoBenefPeriode.Value = Nothing
        '
        'grpHistoProvenance
        '
        Me.grpHistoProvenance.Controls.Add(Me.UltraLabel1)
        Me.grpHistoProvenance.Controls.Add(Me.cboHistoDonatPeriode)
        Me.grpHistoProvenance.Controls.Add(Me.filterHoteDonat)
        Me.grpHistoProvenance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHistoProvenance.Location = New System.Drawing.Point(355, 61)
        Me.grpHistoProvenance.Name = "grpHistoProvenance"
        Me.grpHistoProvenance.Size = New System.Drawing.Size(213, 123)
        Me.grpHistoProvenance.TabIndex = 21
        Me.grpHistoProvenance.TabStop = False
        Me.grpHistoProvenance.Text = "Provenance de l'avance"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(11, 25)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(132, 15)
        Me.UltraLabel1.TabIndex = 26
        Me.UltraLabel1.Text = "Depuis la créance de :"
        '
        'cboHistoDonatPeriode
        '
        Me.cboHistoDonatPeriode.ActiveRow = Nothing
        Me.cboHistoDonatPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoDonatPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoDonatPeriode.Location = New System.Drawing.Point(11, 51)
        Me.cboHistoDonatPeriode.Name = "cboHistoDonatPeriode"
        Me.cboHistoDonatPeriode.SelectedRow = Nothing
        Me.cboHistoDonatPeriode.Size = New System.Drawing.Size(191, 23)
        Me.cboHistoDonatPeriode.TabIndex = 25
        UltraToolTipInfo3.ToolTipTitle = "Affiche les Hôtes de l'Établissement sélectionné."
        Me.ToolTip.SetUltraToolTip(Me.cboHistoDonatPeriode, UltraToolTipInfo3)
        Me.cboHistoDonatPeriode.Value = Nothing
        '
        'filterHoteDonat
        '
        Me.filterHoteDonat.Appli = VELRELIA.Global.Appli.Aucune
        Me.filterHoteDonat.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteDonat.Checked = False
        Me.filterHoteDonat.DateDebut = New Date(CType(0, Long))
        Me.filterHoteDonat.DateFin = New Date(CType(0, Long))
        Me.filterHoteDonat.Detail = True
        Me.filterHoteDonat.Etab_Id = 0
        Me.filterHoteDonat.FicheBloque = False
        Me.filterHoteDonat.FicheCache = False
        Me.filterHoteDonat.FicheSupprime = False
        Me.filterHoteDonat.Fichier = Nothing
        Me.filterHoteDonat.FiltreBorne = False
        Me.filterHoteDonat.FiltreFicheBloque = False
        Me.filterHoteDonat.FiltreFicheCache = False
        Me.filterHoteDonat.FiltreFicheSupprime = False
        Me.filterHoteDonat.FiltreHistorique = False
        Me.filterHoteDonat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHoteDonat.Location = New System.Drawing.Point(29, 83)
        Me.filterHoteDonat.Name = "filterHoteDonat"
        Me.filterHoteDonat.Size = New System.Drawing.Size(154, 28)
        Me.filterHoteDonat.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHoteDonat.TabIndex = 1
        Me.filterHoteDonat.WhereValue = ""
        '
        'grdHistoReaffect
        '
        Me.grdHistoReaffect.ActiveCell = Nothing
        Me.grdHistoReaffect.ActiveRow = Nothing
        Me.grdHistoReaffect.AfficheAjoutPanier = False
        Me.grdHistoReaffect.AfficheAucuneDonnee = True
        Me.grdHistoReaffect.AfficheExpand = True
        Me.grdHistoReaffect.AfficheExportExcel = True
        Me.grdHistoReaffect.AfficheExportMail = False
        Me.grdHistoReaffect.AfficheImprimer = False
        Me.grdHistoReaffect.AfficheLigneActive = False
        Me.grdHistoReaffect.AfficheNbLigne = True
        Me.grdHistoReaffect.AfficheNbSelect = False
        Me.grdHistoReaffect.AfficheRecherche = False
        Me.grdHistoReaffect.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoReaffect.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHistoReaffect.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoReaffect.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHistoReaffect.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoReaffect.ColonneSelect = Nothing
        Me.grdHistoReaffect.ColToSearch = Nothing
        Me.grdHistoReaffect.ColumnsSortedByValue = CType(resources.GetObject("grdHistoReaffect.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoReaffect.CreationFilter = Nothing
        Me.grdHistoReaffect.DataErrorCellAppearance = Appearance2
        Me.grdHistoReaffect.DataSource = Nothing
        Me.grdHistoReaffect.DefaultRowHeight = -1
        Me.grdHistoReaffect.ExpandDetail = False
        Me.grdHistoReaffect.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoReaffect.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoReaffect.LigneActive = 0
        Me.grdHistoReaffect.Location = New System.Drawing.Point(11, 193)
        Me.grdHistoReaffect.MarqueeText = ""
        Me.grdHistoReaffect.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Update
        Me.grdHistoReaffect.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHistoReaffect.Name = "grdHistoReaffect"
        Me.grdHistoReaffect.NbSelect = 0
        Me.grdHistoReaffect.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoReaffect.RowSelectorWidth = 0
        Me.grdHistoReaffect.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoReaffect.RowSpacingBefore = -1
        Me.grdHistoReaffect.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoReaffect.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHistoReaffect.Size = New System.Drawing.Size(866, 342)
        Me.grdHistoReaffect.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoReaffect.TabIndex = 2
        Me.grdHistoReaffect.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoReaffect.ToolTipText = ""
        Me.grdHistoReaffect.UnSelectRow = True
        Me.grdHistoReaffect.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(8, 9)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(296, 24)
        Me.lblTitreHisto.TabIndex = 0
        Me.lblTitreHisto.Text = "Historique des Réaffectations"
        '
        'tabPageSimple
        '
        Me.tabPageSimple.Controls.Add(Me.txtTotalReaffect)
        Me.tabPageSimple.Controls.Add(Me.lblTitreTotalReaffect)
        Me.tabPageSimple.Controls.Add(Me.imgEtape6)
        Me.tabPageSimple.Controls.Add(Me.grpDonat)
        Me.tabPageSimple.Controls.Add(Me.grpBenef)
        Me.tabPageSimple.Controls.Add(Me.grdAvanceReaffect)
        Me.tabPageSimple.Controls.Add(Me.imgEtape4)
        Me.tabPageSimple.Controls.Add(Me.imgEtape3)
        Me.tabPageSimple.Controls.Add(Me.imgEtape2)
        Me.tabPageSimple.Controls.Add(Me.imgEtape1)
        Me.tabPageSimple.Controls.Add(Me.cmdReaffecter)
        Me.tabPageSimple.Controls.Add(Me.lblTitreSimple)
        Me.tabPageSimple.Controls.Add(Me.imgEtape5)
        Me.tabPageSimple.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSimple.Name = "tabPageSimple"
        Me.tabPageSimple.Size = New System.Drawing.Size(993, 543)
        '
        'txtTotalReaffect
        '
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTotalReaffect.Appearance = Appearance3
        Me.txtTotalReaffect.Enabled = False
        Me.txtTotalReaffect.Location = New System.Drawing.Point(878, 300)
        Me.txtTotalReaffect.MaskInput = "{currency:6.2}"
        Me.txtTotalReaffect.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.txtTotalReaffect.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.txtTotalReaffect.Name = "txtTotalReaffect"
        Me.txtTotalReaffect.PromptChar = " "c
        Me.txtTotalReaffect.Size = New System.Drawing.Size(111, 22)
        Me.txtTotalReaffect.TabIndex = 39
        '
        'lblTitreTotalReaffect
        '
        Me.lblTitreTotalReaffect.AutoSize = True
        Me.lblTitreTotalReaffect.Location = New System.Drawing.Point(770, 304)
        Me.lblTitreTotalReaffect.Name = "lblTitreTotalReaffect"
        Me.lblTitreTotalReaffect.Size = New System.Drawing.Size(102, 15)
        Me.lblTitreTotalReaffect.TabIndex = 26
        Me.lblTitreTotalReaffect.Text = "Total à réaffecter"
        '
        'imgEtape6
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape6.Appearance = Appearance4
        Me.imgEtape6.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape6.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape6.Image = CType(resources.GetObject("imgEtape6.Image"), Object)
        Me.imgEtape6.Location = New System.Drawing.Point(837, 365)
        Me.imgEtape6.Name = "imgEtape6"
        Me.imgEtape6.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape6.TabIndex = 24
        '
        'grpDonat
        '
        Me.grpDonat.Controls.Add(Me.grdCreanceDonat)
        Me.grpDonat.Controls.Add(Me.IdentiteDonat)
        Me.grpDonat.Location = New System.Drawing.Point(34, 36)
        Me.grpDonat.Name = "grpDonat"
        Me.grpDonat.Size = New System.Drawing.Size(306, 501)
        Me.grpDonat.TabIndex = 23
        Me.grpDonat.Text = "Source de la réaffectation"
        '
        'grdCreanceDonat
        '
        Me.grdCreanceDonat.ActiveCell = Nothing
        Me.grdCreanceDonat.ActiveRow = Nothing
        Me.grdCreanceDonat.AfficheAjoutPanier = False
        Me.grdCreanceDonat.AfficheAucuneDonnee = False
        Me.grdCreanceDonat.AfficheExpand = False
        Me.grdCreanceDonat.AfficheExportExcel = False
        Me.grdCreanceDonat.AfficheExportMail = False
        Me.grdCreanceDonat.AfficheImprimer = False
        Me.grdCreanceDonat.AfficheLigneActive = False
        Me.grdCreanceDonat.AfficheNbLigne = False
        Me.grdCreanceDonat.AfficheNbSelect = False
        Me.grdCreanceDonat.AfficheRecherche = False
        Me.grdCreanceDonat.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCreanceDonat.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCreanceDonat.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCreanceDonat.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCreanceDonat.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCreanceDonat.ColonneSelect = Nothing
        Me.grdCreanceDonat.ColToSearch = Nothing
        Me.grdCreanceDonat.ColumnsSortedByValue = CType(resources.GetObject("grdCreanceDonat.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreanceDonat.CreationFilter = Nothing
        Me.grdCreanceDonat.DataErrorCellAppearance = Appearance5
        Me.grdCreanceDonat.DataSource = Nothing
        Me.grdCreanceDonat.DefaultRowHeight = -1
        Me.grdCreanceDonat.ExpandDetail = True
        Me.grdCreanceDonat.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCreanceDonat.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCreanceDonat.LigneActive = 0
        Me.grdCreanceDonat.Location = New System.Drawing.Point(16, 268)
        Me.grdCreanceDonat.MarqueeText = ""
        Me.grdCreanceDonat.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Update
        Me.grdCreanceDonat.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdCreanceDonat.Name = "grdCreanceDonat"
        Me.grdCreanceDonat.NbSelect = 0
        Me.grdCreanceDonat.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCreanceDonat.RowSelectorWidth = 0
        Me.grdCreanceDonat.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCreanceDonat.RowSpacingBefore = -1
        Me.grdCreanceDonat.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCreanceDonat.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCreanceDonat.Size = New System.Drawing.Size(270, 224)
        Me.grdCreanceDonat.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreanceDonat.TabIndex = 2
        Me.grdCreanceDonat.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreanceDonat.Text = "Créances avec avance de l'hôte donateur"
        Me.grdCreanceDonat.ToolTipText = ""
        Me.grdCreanceDonat.UnSelectRow = True
        Me.grdCreanceDonat.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'IdentiteDonat
        '
        Me.IdentiteDonat.Hote_Id = -1
        Me.IdentiteDonat.Location = New System.Drawing.Point(15, 22)
        Me.IdentiteDonat.Name = "IdentiteDonat"
        Me.IdentiteDonat.Size = New System.Drawing.Size(288, 240)
        Me.IdentiteDonat.TabIndex = 1
        Me.IdentiteDonat.Titre = "Hôte Donateur"
        '
        'grpBenef
        '
        Me.grpBenef.Controls.Add(Me.optVersBenef)
        Me.grpBenef.Controls.Add(Me.grdCreanceBenef)
        Me.grpBenef.Controls.Add(Me.cboCompteBenef)
        Me.grpBenef.Controls.Add(Me.IdentiteBenef)
        Me.grpBenef.Location = New System.Drawing.Point(378, 36)
        Me.grpBenef.Name = "grpBenef"
        Me.grpBenef.Size = New System.Drawing.Size(306, 501)
        Me.grpBenef.TabIndex = 22
        Me.grpBenef.Text = "Destination de la réaffectation"
        '
        'optVersBenef
        '
        Me.optVersBenef.BackColor = System.Drawing.Color.Transparent
        Me.optVersBenef.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optVersBenef.CheckedIndex = 1
        ValueListItem1.DataValue = "Compte"
        ValueListItem1.DisplayText = "Vers un compte"
        ValueListItem2.DataValue = "Creance"
        ValueListItem2.DisplayText = "Vers une créance"
        Me.optVersBenef.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optVersBenef.ItemSpacingHorizontal = 10
        Me.optVersBenef.ItemSpacingVertical = 10
        Me.optVersBenef.Location = New System.Drawing.Point(16, 268)
        Me.optVersBenef.Name = "optVersBenef"
        Me.optVersBenef.Size = New System.Drawing.Size(120, 47)
        Me.optVersBenef.TabIndex = 20
        Me.optVersBenef.Text = "Vers une créance"
        '
        'grdCreanceBenef
        '
        Me.grdCreanceBenef.ActiveCell = Nothing
        Me.grdCreanceBenef.ActiveRow = Nothing
        Me.grdCreanceBenef.AfficheAjoutPanier = False
        Me.grdCreanceBenef.AfficheAucuneDonnee = False
        Me.grdCreanceBenef.AfficheExpand = False
        Me.grdCreanceBenef.AfficheExportExcel = False
        Me.grdCreanceBenef.AfficheExportMail = False
        Me.grdCreanceBenef.AfficheImprimer = False
        Me.grdCreanceBenef.AfficheLigneActive = False
        Me.grdCreanceBenef.AfficheNbLigne = False
        Me.grdCreanceBenef.AfficheNbSelect = False
        Me.grdCreanceBenef.AfficheRecherche = False
        Me.grdCreanceBenef.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCreanceBenef.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCreanceBenef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCreanceBenef.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCreanceBenef.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCreanceBenef.ColonneSelect = Nothing
        Me.grdCreanceBenef.ColToSearch = Nothing
        Me.grdCreanceBenef.ColumnsSortedByValue = CType(resources.GetObject("grdCreanceBenef.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreanceBenef.CreationFilter = Nothing
        Me.grdCreanceBenef.DataErrorCellAppearance = Appearance6
        Me.grdCreanceBenef.DataSource = Nothing
        Me.grdCreanceBenef.DefaultRowHeight = -1
        Me.grdCreanceBenef.ExpandDetail = True
        Me.grdCreanceBenef.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCreanceBenef.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCreanceBenef.LigneActive = 0
        Me.grdCreanceBenef.Location = New System.Drawing.Point(16, 321)
        Me.grdCreanceBenef.MarqueeText = ""
        Me.grdCreanceBenef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Update
        Me.grdCreanceBenef.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdCreanceBenef.Name = "grdCreanceBenef"
        Me.grdCreanceBenef.NbSelect = 0
        Me.grdCreanceBenef.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCreanceBenef.RowSelectorWidth = 0
        Me.grdCreanceBenef.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCreanceBenef.RowSpacingBefore = -1
        Me.grdCreanceBenef.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCreanceBenef.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCreanceBenef.Size = New System.Drawing.Size(270, 171)
        Me.grdCreanceBenef.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreanceBenef.TabIndex = 17
        Me.grdCreanceBenef.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreanceBenef.Text = "Créances de l'hôte bénéficiaire"
        Me.grdCreanceBenef.ToolTipText = ""
        Me.grdCreanceBenef.UnSelectRow = True
        Me.grdCreanceBenef.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboCompteBenef
        '
        Me.cboCompteBenef.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompteBenef.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboCompteBenef.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompteBenef.Location = New System.Drawing.Point(137, 269)
        Me.cboCompteBenef.Name = "cboCompteBenef"
        Me.cboCompteBenef.Size = New System.Drawing.Size(148, 23)
        Me.cboCompteBenef.TabIndex = 18
        '
        'IdentiteBenef
        '
        Me.IdentiteBenef.Hote_Id = -1
        Me.IdentiteBenef.Location = New System.Drawing.Point(15, 22)
        Me.IdentiteBenef.Name = "IdentiteBenef"
        Me.IdentiteBenef.Size = New System.Drawing.Size(288, 240)
        Me.IdentiteBenef.TabIndex = 16
        Me.IdentiteBenef.Titre = "Hôte Bénéficiaire"
        '
        'grdAvanceReaffect
        '
        Me.grdAvanceReaffect.ActiveCell = Nothing
        Me.grdAvanceReaffect.ActiveRow = Nothing
        Me.grdAvanceReaffect.AfficheAjoutPanier = False
        Me.grdAvanceReaffect.AfficheAucuneDonnee = False
        Me.grdAvanceReaffect.AfficheExpand = False
        Me.grdAvanceReaffect.AfficheExportExcel = False
        Me.grdAvanceReaffect.AfficheExportMail = False
        Me.grdAvanceReaffect.AfficheImprimer = False
        Me.grdAvanceReaffect.AfficheLigneActive = False
        Me.grdAvanceReaffect.AfficheNbLigne = False
        Me.grdAvanceReaffect.AfficheNbSelect = False
        Me.grdAvanceReaffect.AfficheRecherche = False
        Me.grdAvanceReaffect.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdAvanceReaffect.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdAvanceReaffect.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdAvanceReaffect.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdAvanceReaffect.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdAvanceReaffect.ColonneSelect = Nothing
        Me.grdAvanceReaffect.ColToSearch = Nothing
        Me.grdAvanceReaffect.ColumnsSortedByValue = CType(resources.GetObject("grdAvanceReaffect.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAvanceReaffect.CreationFilter = Nothing
        Me.grdAvanceReaffect.DataErrorCellAppearance = Appearance7
        Me.grdAvanceReaffect.DataSource = Nothing
        Me.grdAvanceReaffect.DefaultRowHeight = -1
        Me.grdAvanceReaffect.ExpandDetail = True
        Me.grdAvanceReaffect.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdAvanceReaffect.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdAvanceReaffect.LigneActive = 0
        Me.grdAvanceReaffect.Location = New System.Drawing.Point(720, 58)
        Me.grdAvanceReaffect.MarqueeText = ""
        Me.grdAvanceReaffect.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Update
        Me.grdAvanceReaffect.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdAvanceReaffect.Name = "grdAvanceReaffect"
        Me.grdAvanceReaffect.NbSelect = 0
        Me.grdAvanceReaffect.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdAvanceReaffect.RowSelectorWidth = 0
        Me.grdAvanceReaffect.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdAvanceReaffect.RowSpacingBefore = -1
        Me.grdAvanceReaffect.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdAvanceReaffect.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdAvanceReaffect.Size = New System.Drawing.Size(269, 236)
        Me.grdAvanceReaffect.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdAvanceReaffect.TabIndex = 21
        Me.grdAvanceReaffect.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdAvanceReaffect.Text = "Montant à réaffecter par avance"
        Me.grdAvanceReaffect.ToolTipText = ""
        Me.grdAvanceReaffect.UnSelectRow = True
        Me.grdAvanceReaffect.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'imgEtape4
        '
        Me.imgEtape4.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape4.Image = CType(resources.GetObject("imgEtape4.Image"), Object)
        Me.imgEtape4.Location = New System.Drawing.Point(349, 304)
        Me.imgEtape4.Name = "imgEtape4"
        Me.imgEtape4.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape4.TabIndex = 15
        '
        'imgEtape3
        '
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(349, 58)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 14
        '
        'imgEtape2
        '
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(5, 304)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 13
        '
        'imgEtape1
        '
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(5, 58)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 7
        '
        'cmdReaffecter
        '
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdReaffecter.Appearance = Appearance8
        Me.cmdReaffecter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReaffecter.Location = New System.Drawing.Point(813, 407)
        Me.cmdReaffecter.Name = "cmdReaffecter"
        Me.cmdReaffecter.Size = New System.Drawing.Size(81, 30)
        Me.cmdReaffecter.TabIndex = 4
        Me.cmdReaffecter.Text = "Réaffecter"
        UltraToolTipInfo4.ToolTipText = "Réaffecter une avance d'une créance à une autre," & vbCrLf & "ou d'un individu à un autre."
        Me.ToolTip.SetUltraToolTip(Me.cmdReaffecter, UltraToolTipInfo4)
        '
        'lblTitreSimple
        '
        Me.lblTitreSimple.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreSimple.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreSimple.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSimple.Location = New System.Drawing.Point(33, 9)
        Me.lblTitreSimple.Name = "lblTitreSimple"
        Me.lblTitreSimple.Size = New System.Drawing.Size(311, 24)
        Me.lblTitreSimple.TabIndex = 0
        Me.lblTitreSimple.Text = "Réaffectation"
        '
        'imgEtape5
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape5.Appearance = Appearance9
        Me.imgEtape5.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape5.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape5.Image = CType(resources.GetObject("imgEtape5.Image"), Object)
        Me.imgEtape5.Location = New System.Drawing.Point(691, 58)
        Me.imgEtape5.Name = "imgEtape5"
        Me.imgEtape5.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape5.TabIndex = 25
        '
        'tabPageMultiple
        '
        Me.tabPageMultiple.Controls.Add(Me.UltraLabel2)
        Me.tabPageMultiple.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageMultiple.Name = "tabPageMultiple"
        Me.tabPageMultiple.Size = New System.Drawing.Size(993, 543)
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(250, 145)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(371, 91)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "A FAIRE" & vbCrLf & vbCrLf & "Non pas de 1 Créance vers n Créances/ComptesTS" & vbCrLf & vbCrLf & "Mais plutot plein de Réaffect simples en une fois"
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'tabReaffect
        '
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabReaffect.Appearance = Appearance10
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabReaffect.ClientAreaAppearance = Appearance11
        Me.tabReaffect.Controls.Add(Me.tabPageSimple)
        Me.tabReaffect.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabReaffect.Controls.Add(Me.tabPageHistorique)
        Me.tabReaffect.Controls.Add(Me.tabPageMultiple)
        Me.tabReaffect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabReaffect.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabReaffect.Location = New System.Drawing.Point(0, 0)
        Me.tabReaffect.MinTabWidth = 180
        Me.tabReaffect.Name = "tabReaffect"
        Appearance12.BackColor = System.Drawing.Color.White
        Appearance12.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance12.FontData.BoldAsString = "True"
        Appearance12.FontData.Name = "Trebuchet MS"
        Appearance12.FontData.SizeInPoints = 10.0!
        Me.tabReaffect.SelectedTabAppearance = Appearance12
        Me.tabReaffect.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabReaffect.Size = New System.Drawing.Size(997, 579)
        Me.tabReaffect.TabIndex = 1
        UltraTab1.Key = "Historique"
        UltraTab1.TabPage = Me.tabPageHistorique
        UltraTab1.Text = "Historique"
        UltraTab2.Key = "Simple"
        UltraTab2.TabPage = Me.tabPageSimple
        UltraTab2.Text = "Réaffectation"
        UltraTab3.Key = "Multiple"
        UltraTab3.TabPage = Me.tabPageMultiple
        UltraTab3.Text = "Réaffectations multiples"
        UltraTab3.Visible = False
        Me.tabReaffect.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabReaffect.TabSize = New System.Drawing.Size(0, 30)
        Me.tabReaffect.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(993, 543)
        '
        'frmReaffect
        '
        Me.ClientSize = New System.Drawing.Size(1005, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmReaffect"
        Me.RefreshAuto = False
        Me.Text = "Reaffectations"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        CType(Me.grpHistoImprimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHistoImprimer.ResumeLayout(False)
        Me.grpHistoPeriode.ResumeLayout(False)
        Me.grpHistoDestination.ResumeLayout(False)
        Me.grpHistoDestination.PerformLayout()
        CType(Me.cboHistoBenefCompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHistoProvenance.ResumeLayout(False)
        Me.grpHistoProvenance.PerformLayout()
        Me.tabPageSimple.ResumeLayout(False)
        Me.tabPageSimple.PerformLayout()
        CType(Me.txtTotalReaffect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDonat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDonat.ResumeLayout(False)
        CType(Me.grpBenef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBenef.ResumeLayout(False)
        Me.grpBenef.PerformLayout()
        CType(Me.optVersBenef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCompteBenef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageMultiple.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabReaffect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReaffect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents tabReaffect As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents tabPageSimple As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreSimple As System.Windows.Forms.Label
    Friend WithEvents grdHistoReaffect As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents IdentiteDonat As VELRELIA.ControlsActif.TS_IdentiteHote
    Friend WithEvents cmdReaffecter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents imgEtape4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpHistoDestination As System.Windows.Forms.GroupBox
    Friend WithEvents grpHistoProvenance As System.Windows.Forms.GroupBox
    Friend WithEvents filterHoteDonat As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cboHistoBenefPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents grpHistoPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents BoutonsHisto As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdHistoImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents tabPageMultiple As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IdentiteBenef As VELRELIA.ControlsActif.TS_IdentiteHote
    Friend WithEvents cboCompteBenef As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grdCreanceBenef As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdAvanceReaffect As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents optVersBenef As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpDonat As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grdCreanceDonat As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpBenef As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents imgEtape5 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape6 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdHistoAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents lblTitreTotalReaffect As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalReaffect As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cboHistoDonatPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents filterHoteBenef As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents chkHistoBenefCompte As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHistoBenefCreance As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboHistoBenefCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdHistoTypeAvance As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cboHistoImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents grpHistoImprimer As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
End Class
