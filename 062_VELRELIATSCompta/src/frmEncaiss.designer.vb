Imports VELRELIA.ControlsLook

Partial Class frmEncaiss
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEncaiss))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraChart_ChartType_LineFill1 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim Series3 As Infragistics.UltraChart.Resources.Appearance.NumericSeries = New Infragistics.UltraChart.Resources.Appearance.NumericSeries
        Dim NumericDataPoint1 As Infragistics.UltraChart.Resources.Appearance.NumericDataPoint = New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint
        Dim NumericDataPoint2 As Infragistics.UltraChart.Resources.Appearance.NumericDataPoint = New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint
        Dim PaintElement2 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim PaintElement3 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim UltraChart_Effects1 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect
        Dim UltraChart_PieChart_ChartAppearance2 As Infragistics.UltraChart.Resources.Appearance.View3DAppearance = New Infragistics.UltraChart.Resources.Appearance.View3DAppearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Transférer une somme d'un compte à un autre," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ou d'un individu à un autre.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imprimer un reçu pour la vente sélectionnée.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("ENTER     : Ajouter ou Valider un encaissement" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CTRL + A : Annuler l'enca" & _
                "issement en cours" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SUPPR     : Supprime l'encaissement sélectionné", Infragistics.Win.ToolTipImage.Default, "Raccourcis clavier", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2D1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageSimple = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton
        Me.cmdGestionImpaye = New TS_Bouton
        Me.cmdEditerRTFRecu = New TS_BoutonEditer
        Me.ctrlEncaissement = New TS_Encaissement
        Me.grpSeparateur = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmdTransferer = New Infragistics.Win.Misc.UltraButton
        Me.IdentiteHote = New VELRELIA.ControlsActif.TS_IdentiteHote
        Me.cmdImprimer = New TS_BoutonPrint
        Me.BoutonsEncaissSimple = New TS_BoutonsEditDetail
        Me.lblTitreSimple = New System.Windows.Forms.Label
        Me.grdEncaissSimple = New TS_Grid
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpProvenance = New Infragistics.Win.Misc.UltraExpandableGroupBox
        Me.UltraExpandableGroupBoxPanel3 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
        Me.grdProvenance = New TS_SelectGrid
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grpHistoAffichage = New System.Windows.Forms.GroupBox
        Me.optHistoAffichage = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.txtTotalCredit = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalCredit = New Infragistics.Win.Misc.UltraLabel
        Me.grpImprimerHisto = New System.Windows.Forms.GroupBox
        Me.triHistoEncaiss = New TS_ComboTri
        Me.cmdImprimerHisto = New TS_BoutonPrint
        Me.cboImprimanteHisto = New TS_SelectPrinter
        Me.grpEleCom = New System.Windows.Forms.GroupBox
        Me.chkCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.selEleCom = New TS_SelectChkOpt
        Me.cboEtabEncaissHisto = New TS_ComboEtab
        Me.cmdAppliquer = New TS_BoutonAppliquer
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New TS_Periode
        Me.grpSelectionEdition = New System.Windows.Forms.GroupBox
        Me.grdCompte = New TS_SelectGrid
        Me.grdModePaiement = New TS_SelectGrid
        Me.grdEncaissHisto = New TS_Grid
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.BoutonsEncaissHisto = New TS_BoutonsEditDetail
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteInfo = New System.Windows.Forms.Label
        Me.cmdAppliquerStat = New TS_BoutonAppliquer
        Me.cboEtabEncaissStat = New TS_ComboEtab
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAucuneDonneeStat = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dtPeriodeStat = New TS_Periode
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdImprimerStat = New TS_BoutonPrint
        Me.cboImprimanteStat = New TS_SelectPrinter
        Me.grdModePaiementStat = New TS_SelectGrid
        Me.chartStat = New Infragistics.Win.UltraWinChart.UltraChart
        Me.tabPageImpaye = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdImpayeRepresenter = New TS_Bouton
        Me.cmdImpayeAcquitter = New TS_Bouton
        Me.cmdImpayePurger = New TS_Bouton
        Me.grpImpayeOptions = New System.Windows.Forms.GroupBox
        Me.chkImpayeAfficherNonAcquittes = New System.Windows.Forms.CheckBox
        Me.chkImpayeAfficherAcquittes = New System.Windows.Forms.CheckBox
        Me.grdImpaye = New TS_Grid
        Me.cboEtabImpaye = New TS_ComboEtab
        Me.lblTitreImpaye = New System.Windows.Forms.Label
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.DataSet1 = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.tabEncaiss = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageSimple.SuspendLayout()
        CType(Me.grpSeparateur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageHistorique.SuspendLayout()
        CType(Me.grpProvenance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProvenance.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel3.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        Me.grpHistoAffichage.SuspendLayout()
        CType(Me.optHistoAffichage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimerHisto.SuspendLayout()
        Me.grpEleCom.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.grpSelectionEdition.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.chartStat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageImpaye.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.grpImpayeOptions.SuspendLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabEncaiss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEncaiss.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabEncaiss)
        Me.pnlForm.Size = New System.Drawing.Size(1015, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabEncaiss, 0)
        '
        'tabPageSimple
        '
        Me.tabPageSimple.Controls.Add(Me.cmdOk)
        Me.tabPageSimple.Controls.Add(Me.cmdGestionImpaye)
        Me.tabPageSimple.Controls.Add(Me.cmdEditerRTFRecu)
        Me.tabPageSimple.Controls.Add(Me.ctrlEncaissement)
        Me.tabPageSimple.Controls.Add(Me.grpSeparateur)
        Me.tabPageSimple.Controls.Add(Me.cmdTransferer)
        Me.tabPageSimple.Controls.Add(Me.IdentiteHote)
        Me.tabPageSimple.Controls.Add(Me.cmdImprimer)
        Me.tabPageSimple.Controls.Add(Me.BoutonsEncaissSimple)
        Me.tabPageSimple.Controls.Add(Me.lblTitreSimple)
        Me.tabPageSimple.Controls.Add(Me.grdEncaissSimple)
        Me.tabPageSimple.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSimple.Name = "tabPageSimple"
        Me.tabPageSimple.Size = New System.Drawing.Size(1011, 543)
        '
        'cmdOk
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdOk.Appearance = Appearance3
        Me.cmdOk.ImageSize = New System.Drawing.Size(10, 10)
        Me.cmdOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOk.Location = New System.Drawing.Point(927, 318)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 31)
        Me.cmdOk.TabIndex = 188
        Me.cmdOk.Text = "Valider"
        Me.cmdOk.Visible = False
        '
        'cmdGestionImpaye
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdGestionImpaye.Appearance = Appearance4
        Me.cmdGestionImpaye.BackColor = System.Drawing.Color.Transparent
        Me.cmdGestionImpaye.Enabled = False
        Me.cmdGestionImpaye.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdGestionImpaye.Location = New System.Drawing.Point(927, 133)
        Me.cmdGestionImpaye.Name = "cmdGestionImpaye"
        Me.cmdGestionImpaye.Size = New System.Drawing.Size(78, 41)
        Me.cmdGestionImpaye.TabIndex = 186
        Me.cmdGestionImpaye.Text = "Marquer Impayé"
        '
        'cmdEditerRTFRecu
        '
        Me.cmdEditerRTFRecu.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFRecu.Location = New System.Drawing.Point(927, 249)
        Me.cmdEditerRTFRecu.Name = "cmdEditerRTFRecu"
        Me.cmdEditerRTFRecu.SetText = "Editer"
        Me.cmdEditerRTFRecu.Size = New System.Drawing.Size(78, 33)
        Me.cmdEditerRTFRecu.TabIndex = 9
        '
        'ctrlEncaissement
        '
        Me.ctrlEncaissement.BackColor = System.Drawing.Color.Transparent
        Me.ctrlEncaissement.CautionId = -1
        Me.ctrlEncaissement.CompteId = -1
        Me.ctrlEncaissement.CptAffect_Application = CType(10, VELRELIA.Global.CompteAffecte)
        Me.ctrlEncaissement.Etab_Id = 0
        Me.ctrlEncaissement.HoteElecom = CType(0, VELRELIA.Global.TypeHote)
        Me.ctrlEncaissement.HoteId = -1
        Me.ctrlEncaissement.HoteNomPrenom = ""
        Me.ctrlEncaissement.Interval = 35
        Me.ctrlEncaissement.JetId = -1
        Me.ctrlEncaissement.JournalId = 0
        Me.ctrlEncaissement.JournalPiece = 0
        Me.ctrlEncaissement.Location = New System.Drawing.Point(15, 315)
        Me.ctrlEncaissement.Mnt_Credit = 0
        Me.ctrlEncaissement.ModeEdit = CType(0, VELRELIA.ControlsLook.ModeEdit)
        Me.ctrlEncaissement.Name = "ctrlEncaissement"
        Me.ctrlEncaissement.RemplirChequeVisible = True
        Me.ctrlEncaissement.Size = New System.Drawing.Size(990, 232)
        Me.ctrlEncaissement.Style = TS_Encaissement.Disposition.Horizontal
        Me.ctrlEncaissement.TabIndex = 6
        Me.ctrlEncaissement.TypeEncaissement = CType(0, VELRELIA.Global.Journal.TypeEncaiss)
        '
        'grpSeparateur
        '
        Me.grpSeparateur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.Color.LightCyan
        Appearance5.BackColor2 = System.Drawing.Color.DimGray
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grpSeparateur.Appearance = Appearance5
        Me.grpSeparateur.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.grpSeparateur.Location = New System.Drawing.Point(1, 295)
        Me.grpSeparateur.Name = "grpSeparateur"
        Me.grpSeparateur.Size = New System.Drawing.Size(1009, 5)
        Me.grpSeparateur.TabIndex = 0
        '
        'cmdTransferer
        '
        Appearance15.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdTransferer.Appearance = Appearance15
        Me.cmdTransferer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTransferer.Location = New System.Drawing.Point(927, 180)
        Me.cmdTransferer.Name = "cmdTransferer"
        Me.cmdTransferer.Size = New System.Drawing.Size(78, 34)
        Me.cmdTransferer.TabIndex = 4
        Me.cmdTransferer.Text = "Transfert Solde"
        UltraToolTipInfo60.ToolTipText = "Transférer une somme d'un compte à un autre," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ou d'un individu à un autre."
        Me.ToolTip.SetUltraToolTip(Me.cmdTransferer, UltraToolTipInfo60)
        '
        'IdentiteHote
        '
        Me.IdentiteHote.Hote_Id = -1
        Me.IdentiteHote.Location = New System.Drawing.Point(15, 42)
        Me.IdentiteHote.Name = "IdentiteHote"
        Me.IdentiteHote.Size = New System.Drawing.Size(272, 240)
        Me.IdentiteHote.TabIndex = 1
        Me.IdentiteHote.Titre = "Hôte"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(927, 215)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 32)
        Me.cmdImprimer.TabIndex = 5
        UltraToolTipInfo70.ToolTipText = "Imprimer un reçu pour la vente sélectionnée."
        Me.ToolTip.SetUltraToolTip(Me.cmdImprimer, UltraToolTipInfo70)
        '
        'BoutonsEncaissSimple
        '
        Me.BoutonsEncaissSimple.Ajout = True
        Me.BoutonsEncaissSimple.AjoutEnabled = True
        Me.BoutonsEncaissSimple.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsEncaissSimple.Cancel = False
        Me.BoutonsEncaissSimple.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsEncaissSimple.Location = New System.Drawing.Point(927, 32)
        Me.BoutonsEncaissSimple.ModeEdit = CType(0, VELRELIA.ControlsLook.ModeEdit)
        Me.BoutonsEncaissSimple.Modification = True
        Me.BoutonsEncaissSimple.ModificationEnabled = True
        Me.BoutonsEncaissSimple.Name = "BoutonsEncaissSimple"
        Me.BoutonsEncaissSimple.Size = New System.Drawing.Size(78, 116)
        Me.BoutonsEncaissSimple.Suppression = True
        Me.BoutonsEncaissSimple.SuppressionEnabled = True
        Me.BoutonsEncaissSimple.TabIndex = 3
        Me.BoutonsEncaissSimple.TextAjouter = "Ajouter"
        Me.BoutonsEncaissSimple.TextAnnuler = "Annuler"
        Me.BoutonsEncaissSimple.TextModifier = "Modifier"
        Me.BoutonsEncaissSimple.TextSupprimer = "Supprimer"
        UltraToolTipInfo63.ToolTipText = "ENTER     : Ajouter ou Valider un encaissement" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CTRL + A : Annuler l'enca" & _
            "issement en cours" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SUPPR     : Supprime l'encaissement sélectionné"
        UltraToolTipInfo63.ToolTipTextStyle = CType(1, Infragistics.Win.ToolTipTextStyle)
        UltraToolTipInfo63.ToolTipTitle = "Raccourcis clavier"
        Me.ToolTip.SetUltraToolTip(Me.BoutonsEncaissSimple, UltraToolTipInfo63)
        '
        'lblTitreSimple
        '
        Me.lblTitreSimple.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreSimple.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreSimple.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSimple.Location = New System.Drawing.Point(9, 9)
        Me.lblTitreSimple.Name = "lblTitreSimple"
        Me.lblTitreSimple.Size = New System.Drawing.Size(188, 24)
        Me.lblTitreSimple.TabIndex = 0
        Me.lblTitreSimple.Text = "Encaissements"
        '
        'grdEncaissSimple
        '
        Me.grdEncaissSimple.ActiveCell = Nothing
        Me.grdEncaissSimple.ActiveRow = Nothing
        Me.grdEncaissSimple.AfficheAjoutPanier = False
        Me.grdEncaissSimple.AfficheAucuneDonnee = False
        Me.grdEncaissSimple.AfficheExpand = False
        Me.grdEncaissSimple.AfficheExportExcel = False
        Me.grdEncaissSimple.AfficheExportMail = False
        Me.grdEncaissSimple.AfficheImprimer = True
        Me.grdEncaissSimple.AfficheLigneActive = False
        Me.grdEncaissSimple.AfficheNbLigne = True
        Me.grdEncaissSimple.AfficheNbSelect = False
        Me.grdEncaissSimple.AfficheRecherche = False
        Me.grdEncaissSimple.AllowColSizing = CType(0, Infragistics.Win.UltraWinGrid.AllowColSizing)
        Me.grdEncaissSimple.AllowRowLayoutCellSizing = CType(0, Infragistics.Win.UltraWinGrid.RowLayoutSizing)
        Me.grdEncaissSimple.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEncaissSimple.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEncaissSimple.CellClickAction = CType(0, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.grdEncaissSimple.ColonneSelect = Nothing
        Me.grdEncaissSimple.ColToSearch = Nothing
        Me.grdEncaissSimple.ColumnsSortedByValue = CType(resources.GetObject("grdEncaissSimple.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEncaissSimple.CreationFilter = Nothing
        Me.grdEncaissSimple.DataErrorCellAppearance = Appearance6
        Me.grdEncaissSimple.DataSource = Nothing
        Me.grdEncaissSimple.DefaultRowHeight = -1
        Me.grdEncaissSimple.ExpandDetail = True
        Me.grdEncaissSimple.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEncaissSimple.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEncaissSimple.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEncaissSimple.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grdEncaissSimple.LigneActive = 0
        Me.grdEncaissSimple.Location = New System.Drawing.Point(293, 39)
        Me.grdEncaissSimple.MarqueeText = ""
        Me.grdEncaissSimple.ModeEdit = CType(0, VELRELIA.ControlsLook.ModeEdit)
        Me.grdEncaissSimple.ModeExpand = CType(0, VELRELIA.ControlsLook.ModeExpand)
        Me.grdEncaissSimple.Name = "grdEncaissSimple"
        Me.grdEncaissSimple.NbSelect = 0
        Me.grdEncaissSimple.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEncaissSimple.RowSelectorWidth = 0
        Me.grdEncaissSimple.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEncaissSimple.RowSpacingBefore = -1
        Me.grdEncaissSimple.Scrollbars = CType(4, Infragistics.Win.UltraWinGrid.Scrollbars)
        Me.grdEncaissSimple.SelectTypeRow = CType(2, Infragistics.Win.UltraWinGrid.SelectType)
        Me.grdEncaissSimple.Size = New System.Drawing.Size(628, 243)
        Me.grdEncaissSimple.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEncaissSimple.TabIndex = 2
        Me.grdEncaissSimple.TabNavigation = CType(0, Infragistics.Win.UltraWinGrid.TabNavigation)
        Me.grdEncaissSimple.Text = "Encaissements  modifiables"
        Me.grdEncaissSimple.ToolTipText = ""
        Me.grdEncaissSimple.UnSelectRow = True
        Me.grdEncaissSimple.UpdateMode = CType(4, Infragistics.Win.UltraWinGrid.UpdateMode)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.grpProvenance)
        Me.tabPageHistorique.Controls.Add(Me.grpSelection)
        Me.tabPageHistorique.Controls.Add(Me.grpHistoAffichage)
        Me.tabPageHistorique.Controls.Add(Me.txtTotalCredit)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreTotalCredit)
        Me.tabPageHistorique.Controls.Add(Me.grpImprimerHisto)
        Me.tabPageHistorique.Controls.Add(Me.grpEleCom)
        Me.tabPageHistorique.Controls.Add(Me.cboEtabEncaissHisto)
        Me.tabPageHistorique.Controls.Add(Me.cmdAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.grpPeriode)
        Me.tabPageHistorique.Controls.Add(Me.grpSelectionEdition)
        Me.tabPageHistorique.Controls.Add(Me.grdEncaissHisto)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsEncaissHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1011, 543)
        '
        'grpProvenance
        '
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpProvenance.Appearance = Appearance9
        Me.grpProvenance.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpProvenance.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Appearance53.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpProvenance.ContentAreaAppearance = Appearance53
        Me.grpProvenance.Controls.Add(Me.UltraExpandableGroupBoxPanel3)
        Me.grpProvenance.Expanded = False
        Me.grpProvenance.ExpandedSize = New System.Drawing.Size(274, 206)
        Appearance7.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpProvenance.HeaderAppearance = Appearance7
        Me.grpProvenance.Location = New System.Drawing.Point(721, 12)
        Me.grpProvenance.Name = "grpProvenance"
        Me.grpProvenance.Size = New System.Drawing.Size(274, 21)
        Me.grpProvenance.TabIndex = 13
        Me.grpProvenance.Text = "Provenance"
        '
        'UltraExpandableGroupBoxPanel3
        '
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.grdProvenance)
        Me.UltraExpandableGroupBoxPanel3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExpandableGroupBoxPanel3.Name = "UltraExpandableGroupBoxPanel3"
        Me.UltraExpandableGroupBoxPanel3.Size = New System.Drawing.Size(270, 185)
        Me.UltraExpandableGroupBoxPanel3.TabIndex = 0
        Me.UltraExpandableGroupBoxPanel3.Visible = False
        '
        'grdProvenance
        '
        Me.grdProvenance.AfficheAjoutPanier = False
        Me.grdProvenance.AfficheExpand = False
        Me.grdProvenance.AfficheExportExcel = False
        Me.grdProvenance.AfficheNbLigne = True
        Me.grdProvenance.AfficheNbSelect = True
        Me.grdProvenance.AfficheRecherche = False
        Me.grdProvenance.Appli = CType(1, VELRELIA.Global.Appli)
        Me.grdProvenance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdProvenance.BackColor = System.Drawing.Color.Transparent
        Me.grdProvenance.CheckBoxOnColumnHeaderGrid = False
        Me.grdProvenance.DataSource = Nothing
        Me.grdProvenance.Etab = 0
        Me.grdProvenance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.FontData.Name = "Tahoma"
        Appearance2.FontData.SizeInPoints = 8.0!
        Appearance2.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance2.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdProvenance.HeaderAppearance = Appearance2
        Me.grdProvenance.HeaderFontData = Appearance2.FontData
        Me.grdProvenance.Location = New System.Drawing.Point(8, 21)
        Me.grdProvenance.MarqueeText = ""
        Me.grdProvenance.Name = "grdProvenance"
        Me.grdProvenance.Size = New System.Drawing.Size(255, 161)
        Me.grdProvenance.TabIndex = 0
        Me.grdProvenance.TextGrid = ""
        Me.grdProvenance.Valeur = ""
        Me.grdProvenance.ValeurArray = CType(resources.GetObject("grdProvenance.ValeurArray"), System.Collections.ArrayList)
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelection.Location = New System.Drawing.Point(128, 127)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(92, 91)
        Me.grpSelection.TabIndex = 4
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.DateDebut = New Date(CType(0, Long))
        Me.filterHote.DateFin = New Date(CType(0, Long))
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreBorne = False
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.FiltreHistorique = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(8, 21)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(76, 52)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterHote.TabIndex = 0
        Me.filterHote.WhereValue = ""
        '
        'grpHistoAffichage
        '
        Me.grpHistoAffichage.BackColor = System.Drawing.Color.Transparent
        Me.grpHistoAffichage.Controls.Add(Me.optHistoAffichage)
        Me.grpHistoAffichage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHistoAffichage.Location = New System.Drawing.Point(721, 129)
        Me.grpHistoAffichage.Name = "grpHistoAffichage"
        Me.grpHistoAffichage.Size = New System.Drawing.Size(274, 49)
        Me.grpHistoAffichage.TabIndex = 7
        Me.grpHistoAffichage.TabStop = False
        Me.grpHistoAffichage.Text = "Méthode d'affichage des encaissements"
        '
        'optHistoAffichage
        '
        Me.optHistoAffichage.BackColor = System.Drawing.Color.Transparent
        Me.optHistoAffichage.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optHistoAffichage.CheckedIndex = 0
        ValueListItem1.DataValue = "ParCredit"
        ValueListItem1.DisplayText = "1 ligne par crédit"
        ValueListItem2.DataValue = "ParDebit"
        ValueListItem2.DisplayText = "1 ligne par débit"
        Me.optHistoAffichage.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optHistoAffichage.ItemSpacingHorizontal = 15
        Me.optHistoAffichage.ItemSpacingVertical = 17
        Me.optHistoAffichage.Location = New System.Drawing.Point(10, 14)
        Me.optHistoAffichage.Name = "optHistoAffichage"
        Me.optHistoAffichage.Size = New System.Drawing.Size(263, 28)
        Me.optHistoAffichage.TabIndex = 0
        Me.optHistoAffichage.Text = "1 ligne par crédit"
        Me.optHistoAffichage.TextIndentation = 5
        '
        'txtTotalCredit
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance8.TextHAlignAsString = "Right"
        Me.txtTotalCredit.Appearance = Appearance8
        Me.txtTotalCredit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalCredit.Enabled = False
        Me.txtTotalCredit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtTotalCredit.Location = New System.Drawing.Point(810, 190)
        Me.txtTotalCredit.Name = "txtTotalCredit"
        Me.txtTotalCredit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalCredit.TabIndex = 9
        Me.txtTotalCredit.Text = "0"
        '
        'lblTitreTotalCredit
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreTotalCredit.Appearance = Appearance10
        Me.lblTitreTotalCredit.AutoSize = True
        Me.lblTitreTotalCredit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalCredit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreTotalCredit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalCredit.Location = New System.Drawing.Point(727, 194)
        Me.lblTitreTotalCredit.Name = "lblTitreTotalCredit"
        Me.lblTitreTotalCredit.Size = New System.Drawing.Size(77, 15)
        Me.lblTitreTotalCredit.TabIndex = 8
        Me.lblTitreTotalCredit.Text = "Total crédit"
        '
        'grpImprimerHisto
        '
        Me.grpImprimerHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimerHisto.Controls.Add(Me.triHistoEncaiss)
        Me.grpImprimerHisto.Controls.Add(Me.cmdImprimerHisto)
        Me.grpImprimerHisto.Controls.Add(Me.cboImprimanteHisto)
        Me.grpImprimerHisto.Location = New System.Drawing.Point(721, 36)
        Me.grpImprimerHisto.Name = "grpImprimerHisto"
        Me.grpImprimerHisto.Size = New System.Drawing.Size(274, 88)
        Me.grpImprimerHisto.TabIndex = 6
        Me.grpImprimerHisto.TabStop = False
        Me.grpImprimerHisto.Text = "Imprimer"
        '
        'triHistoEncaiss
        '
        Me.triHistoEncaiss.BackColor = System.Drawing.SystemColors.Control
        Me.triHistoEncaiss.DataValue = Nothing
        Me.triHistoEncaiss.DisplayText = ""
        Me.triHistoEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triHistoEncaiss.Location = New System.Drawing.Point(6, 52)
        Me.triHistoEncaiss.Name = "triHistoEncaiss"
        Me.triHistoEncaiss.Ordre = CType(0, VELRELIA.Global.OrdreTri)
        Me.triHistoEncaiss.Size = New System.Drawing.Size(170, 24)
        Me.triHistoEncaiss.TabIndex = 4
        Me.triHistoEncaiss.ValueList = ValueList1
        '
        'cmdImprimerHisto
        '
        Me.cmdImprimerHisto.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerHisto.Enabled = False
        Me.cmdImprimerHisto.Location = New System.Drawing.Point(190, 45)
        Me.cmdImprimerHisto.Name = "cmdImprimerHisto"
        Me.cmdImprimerHisto.Size = New System.Drawing.Size(78, 44)
        Me.cmdImprimerHisto.TabIndex = 1
        '
        'cboImprimanteHisto
        '
        Me.cboImprimanteHisto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimanteHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimanteHisto.Location = New System.Drawing.Point(6, 19)
        Me.cboImprimanteHisto.Name = "cboImprimanteHisto"
        Me.cboImprimanteHisto.PrinterName = ""
        Me.cboImprimanteHisto.PrinterSelectedIsDefault = False
        Me.cboImprimanteHisto.Size = New System.Drawing.Size(262, 23)
        Me.cboImprimanteHisto.TabIndex = 0
        '
        'grpEleCom
        '
        Me.grpEleCom.Controls.Add(Me.chkCJ)
        Me.grpEleCom.Controls.Add(Me.selEleCom)
        Me.grpEleCom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpEleCom.Location = New System.Drawing.Point(12, 127)
        Me.grpEleCom.Name = "grpEleCom"
        Me.grpEleCom.Size = New System.Drawing.Size(110, 91)
        Me.grpEleCom.TabIndex = 3
        Me.grpEleCom.TabStop = False
        Me.grpEleCom.Text = "Hôtes"
        '
        'chkCJ
        '
        Me.chkCJ.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chkCJ.Location = New System.Drawing.Point(11, 72)
        Me.chkCJ.Name = "chkCJ"
        Me.chkCJ.Size = New System.Drawing.Size(95, 14)
        Me.chkCJ.TabIndex = 1
        Me.chkCJ.Text = "Cartes jetables"
        '
        'selEleCom
        '
        Me.selEleCom.AllUnChecked = False
        Me.selEleCom.BackColor = System.Drawing.Color.Transparent
        Me.selEleCom.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.selEleCom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.selEleCom.Location = New System.Drawing.Point(6, 15)
        Me.selEleCom.Name = "selEleCom"
        Me.selEleCom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.selEleCom.Size = New System.Drawing.Size(92, 57)
        Me.selEleCom.SpaceVertical = 5
        Me.selEleCom.StyleControl = VELRELIA.ControlsLook.TS_SelectChkOpt.Style.Vertical
        Me.selEleCom.TabIndex = 0
        Me.selEleCom.TypeSelection = VELRELIA.ControlsLook.TS_SelectChkOpt.Selection.chkMulti
        Me.selEleCom.Valeur = "0, 1"
        Me.selEleCom.ValeurDisabled = ""
        '
        'cboEtabEncaissHisto
        '
        Me.cboEtabEncaissHisto.ActiveRow = Nothing
        Me.cboEtabEncaissHisto.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabEncaissHisto.ConfigCommune = False
        Me.cboEtabEncaissHisto.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabEncaissHisto.Location = New System.Drawing.Point(307, 10)
        Me.cboEtabEncaissHisto.Name = "cboEtabEncaissHisto"
        Me.cboEtabEncaissHisto.SelectedRow = Nothing
        Me.cboEtabEncaissHisto.Size = New System.Drawing.Size(297, 23)
        Me.cboEtabEncaissHisto.TabIndex = 1
        Me.cboEtabEncaissHisto.ToujoursVisible = False
        Me.cboEtabEncaissHisto.Value = Nothing
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(10, 216)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(77, 35)
        Me.cmdAppliquer.TabIndex = 11
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.tsPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(12, 36)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(208, 88)
        Me.grpPeriode.TabIndex = 2
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(20, 10)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(153, 97)
        Me.tsPeriode.Style = TS_Periode.Disposition.Vertical
        Me.tsPeriode.TabIndex = 0
        '
        'grpSelectionEdition
        '
        Me.grpSelectionEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectionEdition.Controls.Add(Me.grdCompte)
        Me.grpSelectionEdition.Controls.Add(Me.grdModePaiement)
        Me.grpSelectionEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelectionEdition.Location = New System.Drawing.Point(226, 36)
        Me.grpSelectionEdition.Name = "grpSelectionEdition"
        Me.grpSelectionEdition.Size = New System.Drawing.Size(489, 182)
        Me.grpSelectionEdition.TabIndex = 5
        Me.grpSelectionEdition.TabStop = False
        Me.grpSelectionEdition.Text = "Paramètres"
        '
        'grdCompte
        '
        Me.grdCompte.AfficheAjoutPanier = False
        Me.grdCompte.AfficheExpand = False
        Me.grdCompte.AfficheExportExcel = False
        Me.grdCompte.AfficheNbLigne = True
        Me.grdCompte.AfficheNbSelect = True
        Me.grdCompte.AfficheRecherche = False
        Me.grdCompte.Appli = CType(1, VELRELIA.Global.Appli)
        Me.grdCompte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCompte.BackColor = System.Drawing.SystemColors.Control
        Me.grdCompte.CheckBoxOnColumnHeaderGrid = False
        Me.grdCompte.DataSource = Nothing
        Me.grdCompte.Etab = 0
        Me.grdCompte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.FontData.Name = "Tahoma"
        Appearance1.FontData.SizeInPoints = 8.0!
        Appearance1.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance1.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdCompte.HeaderAppearance = Appearance1
        Me.grdCompte.HeaderFontData = Appearance1.FontData
        Me.grdCompte.Location = New System.Drawing.Point(243, 16)
        Me.grdCompte.MarqueeText = ""
        Me.grdCompte.Name = "grdCompte"
        Me.grdCompte.Size = New System.Drawing.Size(237, 160)
        Me.grdCompte.TabIndex = 1
        Me.grdCompte.TextGrid = "Comptes crédités"
        Me.grdCompte.Valeur = ""
        Me.grdCompte.ValeurArray = CType(resources.GetObject("grdCompte.ValeurArray"), System.Collections.ArrayList)
        '
        'grdModePaiement
        '
        Me.grdModePaiement.AfficheAjoutPanier = False
        Me.grdModePaiement.AfficheExpand = False
        Me.grdModePaiement.AfficheExportExcel = False
        Me.grdModePaiement.AfficheNbLigne = True
        Me.grdModePaiement.AfficheNbSelect = True
        Me.grdModePaiement.AfficheRecherche = False
        Me.grdModePaiement.Appli = CType(1, VELRELIA.Global.Appli)
        Me.grdModePaiement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModePaiement.BackColor = System.Drawing.Color.Transparent
        Me.grdModePaiement.CheckBoxOnColumnHeaderGrid = False
        Me.grdModePaiement.DataSource = Nothing
        Me.grdModePaiement.Etab = 0
        Me.grdModePaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance16.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.FontData.Name = "Tahoma"
        Appearance16.FontData.SizeInPoints = 8.0!
        Appearance16.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance16.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdModePaiement.HeaderAppearance = Appearance16
        Me.grdModePaiement.HeaderFontData = Appearance16.FontData
        Me.grdModePaiement.Location = New System.Drawing.Point(10, 16)
        Me.grdModePaiement.MarqueeText = ""
        Me.grdModePaiement.Name = "grdModePaiement"
        Me.grdModePaiement.Size = New System.Drawing.Size(221, 160)
        Me.grdModePaiement.TabIndex = 0
        Me.grdModePaiement.TextGrid = "Modes de paiement"
        Me.grdModePaiement.Valeur = ""
        Me.grdModePaiement.ValeurArray = CType(resources.GetObject("grdModePaiement.ValeurArray"), System.Collections.ArrayList)
        '
        'grdEncaissHisto
        '
        Me.grdEncaissHisto.ActiveCell = Nothing
        Me.grdEncaissHisto.ActiveRow = Nothing
        Me.grdEncaissHisto.AfficheAjoutPanier = False
        Me.grdEncaissHisto.AfficheAucuneDonnee = True
        Me.grdEncaissHisto.AfficheExpand = False
        Me.grdEncaissHisto.AfficheExportExcel = True
        Me.grdEncaissHisto.AfficheExportMail = False
        Me.grdEncaissHisto.AfficheImprimer = True
        Me.grdEncaissHisto.AfficheLigneActive = False
        Me.grdEncaissHisto.AfficheNbLigne = True
        Me.grdEncaissHisto.AfficheNbSelect = False
        Me.grdEncaissHisto.AfficheRecherche = True
        Me.grdEncaissHisto.AllowColSizing = CType(0, Infragistics.Win.UltraWinGrid.AllowColSizing)
        Me.grdEncaissHisto.AllowRowLayoutCellSizing = CType(0, Infragistics.Win.UltraWinGrid.RowLayoutSizing)
        Me.grdEncaissHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEncaissHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEncaissHisto.CellClickAction = CType(0, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.grdEncaissHisto.ColonneSelect = Nothing
        Me.grdEncaissHisto.ColToSearch = Nothing
        Me.grdEncaissHisto.ColumnsSortedByValue = CType(resources.GetObject("grdEncaissHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEncaissHisto.CreationFilter = Nothing
        Me.grdEncaissHisto.DataErrorCellAppearance = Appearance13
        Me.grdEncaissHisto.DataSource = Nothing
        Me.grdEncaissHisto.DefaultRowHeight = -1
        Me.grdEncaissHisto.ExpandDetail = True
        Me.grdEncaissHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEncaissHisto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEncaissHisto.LigneActive = 0
        Me.grdEncaissHisto.Location = New System.Drawing.Point(11, 223)
        Me.grdEncaissHisto.MarqueeText = ""
        Me.grdEncaissHisto.ModeEdit = CType(0, VELRELIA.ControlsLook.ModeEdit)
        Me.grdEncaissHisto.ModeExpand = CType(0, VELRELIA.ControlsLook.ModeExpand)
        Me.grdEncaissHisto.Name = "grdEncaissHisto"
        Me.grdEncaissHisto.NbSelect = 0
        Me.grdEncaissHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEncaissHisto.RowSelectorWidth = 0
        Me.grdEncaissHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEncaissHisto.RowSpacingBefore = -1
        Me.grdEncaissHisto.Scrollbars = CType(4, Infragistics.Win.UltraWinGrid.Scrollbars)
        Me.grdEncaissHisto.SelectTypeRow = CType(4, Infragistics.Win.UltraWinGrid.SelectType)
        Me.grdEncaissHisto.Size = New System.Drawing.Size(984, 317)
        Me.grdEncaissHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEncaissHisto.TabIndex = 12
        Me.grdEncaissHisto.TabNavigation = CType(0, Infragistics.Win.UltraWinGrid.TabNavigation)
        Me.grdEncaissHisto.ToolTipText = ""
        Me.grdEncaissHisto.UnSelectRow = True
        Me.grdEncaissHisto.UpdateMode = CType(4, Infragistics.Win.UltraWinGrid.UpdateMode)
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(8, 9)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(323, 24)
        Me.lblTitreHisto.TabIndex = 0
        Me.lblTitreHisto.Text = "Historique des encaissements"
        '
        'BoutonsEncaissHisto
        '
        Me.BoutonsEncaissHisto.Ajout = False
        Me.BoutonsEncaissHisto.AjoutEnabled = True
        Me.BoutonsEncaissHisto.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsEncaissHisto.Cancel = False
        Me.BoutonsEncaissHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsEncaissHisto.Location = New System.Drawing.Point(917, 181)
        Me.BoutonsEncaissHisto.ModeEdit = CType(0, VELRELIA.ControlsLook.ModeEdit)
        Me.BoutonsEncaissHisto.Modification = False
        Me.BoutonsEncaissHisto.ModificationEnabled = True
        Me.BoutonsEncaissHisto.Name = "BoutonsEncaissHisto"
        Me.BoutonsEncaissHisto.Size = New System.Drawing.Size(78, 104)
        Me.BoutonsEncaissHisto.Suppression = True
        Me.BoutonsEncaissHisto.SuppressionEnabled = True
        Me.BoutonsEncaissHisto.TabIndex = 10
        Me.BoutonsEncaissHisto.TextAjouter = "Ajouter"
        Me.BoutonsEncaissHisto.TextAnnuler = "Annuler"
        Me.BoutonsEncaissHisto.TextModifier = "Modifier"
        Me.BoutonsEncaissHisto.TextSupprimer = "Supprimer"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPictureBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTexteInfo)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdAppliquerStat)
        Me.UltraTabPageControl1.Controls.Add(Me.cboEtabEncaissStat)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblAucuneDonneeStat)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.grdModePaiementStat)
        Me.UltraTabPageControl1.Controls.Add(Me.chartStat)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 34)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1011, 543)
        '
        'UltraPictureBox2
        '
        Appearance23.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance23
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(626, 158)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 180
        '
        'lblTexteInfo
        '
        Me.lblTexteInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblTexteInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexteInfo.Location = New System.Drawing.Point(656, 157)
        Me.lblTexteInfo.Name = "lblTexteInfo"
        Me.lblTexteInfo.Size = New System.Drawing.Size(297, 43)
        Me.lblTexteInfo.TabIndex = 179
        Me.lblTexteInfo.Text = "Pour pivoter le graphique, maintenir la touche ALT + bouton gauche de la souris." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour zoomer, ALT + roulette de la souris."
        '
        'cmdAppliquerStat
        '
        Me.cmdAppliquerStat.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerStat.Location = New System.Drawing.Point(21, 163)
        Me.cmdAppliquerStat.Name = "cmdAppliquerStat"
        Me.cmdAppliquerStat.SetText = "Visualiser"
        Me.cmdAppliquerStat.Size = New System.Drawing.Size(77, 33)
        Me.cmdAppliquerStat.TabIndex = 169
        '
        'cboEtabEncaissStat
        '
        Me.cboEtabEncaissStat.ActiveRow = Nothing
        Me.cboEtabEncaissStat.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabEncaissStat.ConfigCommune = False
        Me.cboEtabEncaissStat.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabEncaissStat.Location = New System.Drawing.Point(308, 10)
        Me.cboEtabEncaissStat.Name = "cboEtabEncaissStat"
        Me.cboEtabEncaissStat.SelectedRow = Nothing
        Me.cboEtabEncaissStat.Size = New System.Drawing.Size(297, 23)
        Me.cboEtabEncaissStat.TabIndex = 168
        Me.cboEtabEncaissStat.ToujoursVisible = False
        Me.cboEtabEncaissStat.Value = Nothing
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(323, 24)
        Me.Label1.TabIndex = 167
        Me.Label1.Text = "Historique des encaissements"
        '
        'lblAucuneDonneeStat
        '
        Me.lblAucuneDonneeStat.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lblAucuneDonneeStat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAucuneDonneeStat.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAucuneDonneeStat.ForeColor = System.Drawing.Color.White
        Me.lblAucuneDonneeStat.Location = New System.Drawing.Point(21, 210)
        Me.lblAucuneDonneeStat.Name = "lblAucuneDonneeStat"
        Me.lblAucuneDonneeStat.Size = New System.Drawing.Size(966, 30)
        Me.lblAucuneDonneeStat.TabIndex = 162
        Me.lblAucuneDonneeStat.Text = "Aucune données"
        Me.lblAucuneDonneeStat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.dtPeriodeStat)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(21, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(215, 114)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Période"
        '
        'dtPeriodeStat
        '
        Me.dtPeriodeStat.BackColor = System.Drawing.Color.Transparent
        Me.dtPeriodeStat.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtPeriodeStat.HeureVisible = False
        Me.dtPeriodeStat.Location = New System.Drawing.Point(47, 15)
        Me.dtPeriodeStat.MonthPeriode = False
        Me.dtPeriodeStat.Name = "dtPeriodeStat"
        Me.dtPeriodeStat.Size = New System.Drawing.Size(153, 97)
        Me.dtPeriodeStat.Style = TS_Periode.Disposition.Vertical
        Me.dtPeriodeStat.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cmdImprimerStat)
        Me.GroupBox2.Controls.Add(Me.cboImprimanteStat)
        Me.GroupBox2.Location = New System.Drawing.Point(626, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(327, 106)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Imprimer"
        '
        'cmdImprimerStat
        '
        Me.cmdImprimerStat.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerStat.Enabled = False
        Me.cmdImprimerStat.Location = New System.Drawing.Point(230, 59)
        Me.cmdImprimerStat.Name = "cmdImprimerStat"
        Me.cmdImprimerStat.Size = New System.Drawing.Size(78, 44)
        Me.cmdImprimerStat.TabIndex = 11
        '
        'cboImprimanteStat
        '
        Me.cboImprimanteStat.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimanteStat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimanteStat.Location = New System.Drawing.Point(17, 30)
        Me.cboImprimanteStat.Name = "cboImprimanteStat"
        Me.cboImprimanteStat.PrinterName = ""
        Me.cboImprimanteStat.PrinterSelectedIsDefault = False
        Me.cboImprimanteStat.Size = New System.Drawing.Size(291, 23)
        Me.cboImprimanteStat.TabIndex = 1
        '
        'grdModePaiementStat
        '
        Me.grdModePaiementStat.AfficheAjoutPanier = False
        Me.grdModePaiementStat.AfficheExpand = False
        Me.grdModePaiementStat.AfficheExportExcel = False
        Me.grdModePaiementStat.AfficheNbLigne = True
        Me.grdModePaiementStat.AfficheNbSelect = True
        Me.grdModePaiementStat.AfficheRecherche = False
        Me.grdModePaiementStat.Appli = CType(1, VELRELIA.Global.Appli)
        Me.grdModePaiementStat.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModePaiementStat.BackColor = System.Drawing.Color.Transparent
        Me.grdModePaiementStat.CheckBoxOnColumnHeaderGrid = False
        Me.grdModePaiementStat.DataSource = Nothing
        Me.grdModePaiementStat.Etab = 0
        Me.grdModePaiementStat.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance45.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance45.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance45.FontData.Name = "Tahoma"
        Appearance45.FontData.SizeInPoints = 8.0!
        Appearance45.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance45.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdModePaiementStat.HeaderAppearance = Appearance45
        Me.grdModePaiementStat.HeaderFontData = Appearance45.FontData
        Me.grdModePaiementStat.Location = New System.Drawing.Point(269, 47)
        Me.grdModePaiementStat.MarqueeText = ""
        Me.grdModePaiementStat.Name = "grdModePaiementStat"
        Me.grdModePaiementStat.Size = New System.Drawing.Size(336, 149)
        Me.grdModePaiementStat.TabIndex = 11
        Me.grdModePaiementStat.TextGrid = "Modes de paiement"
        Me.grdModePaiementStat.Valeur = ""
        Me.grdModePaiementStat.ValeurArray = CType(resources.GetObject("grdModePaiementStat.ValeurArray"), System.Collections.ArrayList)
        '
        'chartStat
        '
        Me.chartStat.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        UltraChart_ChartType_LineFill1.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        UltraChart_ChartType_LineFill1.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.chartStat.Axis.PE = UltraChart_ChartType_LineFill1
        Me.chartStat.Axis.X.Extent = 10
        Me.chartStat.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.chartStat.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.chartStat.Axis.X.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.X.Labels.Orientation = CType(0, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.chartStat.Axis.X.Labels.SeriesLabels.FormatString = ""
        Me.chartStat.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.X.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.X.Labels.SeriesLabels.Orientation = CType(0, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X.LineThickness = 1
        Me.chartStat.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.X.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.X.MajorGridLines.Visible = True
        Me.chartStat.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.X.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.X.MinorGridLines.Visible = False
        Me.chartStat.Axis.X.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.chartStat.Axis.X.Visible = True
        Me.chartStat.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.chartStat.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.chartStat.Axis.X2.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.X2.Labels.Orientation = CType(0, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.chartStat.Axis.X2.Labels.SeriesLabels.FormatString = ""
        Me.chartStat.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.X2.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.X2.Labels.SeriesLabels.Orientation = CType(0, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X2.Labels.Visible = False
        Me.chartStat.Axis.X2.LineThickness = 1
        Me.chartStat.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.X2.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.X2.MajorGridLines.Visible = True
        Me.chartStat.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.X2.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.X2.MinorGridLines.Visible = False
        Me.chartStat.Axis.X2.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.chartStat.Axis.X2.Visible = False
        Me.chartStat.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.chartStat.Axis.Y.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.Y.Labels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.Y.Labels.SeriesLabels.FormatString = ""
        Me.chartStat.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.Y.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.Y.Labels.SeriesLabels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Y.LineThickness = 1
        Me.chartStat.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.Y.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.Y.MajorGridLines.Visible = True
        Me.chartStat.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.Y.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.Y.MinorGridLines.Visible = False
        Me.chartStat.Axis.Y.RangeMax = 100
        Me.chartStat.Axis.Y.TickmarkInterval = 10
        Me.chartStat.Axis.Y.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.chartStat.Axis.Y.Visible = True
        Me.chartStat.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.chartStat.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.chartStat.Axis.Y2.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.Y2.Labels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.FormatString = ""
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Y2.Labels.Visible = False
        Me.chartStat.Axis.Y2.LineThickness = 1
        Me.chartStat.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.Y2.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.Y2.MajorGridLines.Visible = True
        Me.chartStat.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.Y2.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.Y2.MinorGridLines.Visible = False
        Me.chartStat.Axis.Y2.TickmarkInterval = 20
        Me.chartStat.Axis.Y2.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.chartStat.Axis.Y2.Visible = False
        Me.chartStat.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.chartStat.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.Z.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.chartStat.Axis.Z.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.Z.Labels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.chartStat.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.Z.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.Z.Labels.SeriesLabels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Z.LineThickness = 1
        Me.chartStat.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.Z.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.Z.MajorGridLines.Visible = True
        Me.chartStat.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.Z.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.Z.MinorGridLines.Visible = False
        Me.chartStat.Axis.Z.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.chartStat.Axis.Z.Visible = True
        Me.chartStat.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.chartStat.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Z2.Labels.ItemFormatString = ""
        Me.chartStat.Axis.Z2.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.Z2.Labels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Z2.LineThickness = 1
        Me.chartStat.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.Z2.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.Z2.MajorGridLines.Visible = True
        Me.chartStat.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.Z2.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.chartStat.Axis.Z2.MinorGridLines.Visible = False
        Me.chartStat.Axis.Z2.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.chartStat.Axis.Z2.Visible = True
        Me.chartStat.ChartType = CType(38, Infragistics.UltraChart.Shared.Styles.ChartType)
        Me.chartStat.ColorModel.AlphaLevel = CType(255, Byte)
        Me.chartStat.ColorModel.ModelStyle = CType(4, Infragistics.UltraChart.Shared.Styles.ColorModels)
        Series3.Key = "series1"
        Series3.Label = "1/06/09"
        NumericDataPoint1.Label = "Chèque"
        PaintElement2.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        NumericDataPoint1.PE = PaintElement2
        NumericDataPoint1.Value = 10
        NumericDataPoint2.Label = "Espèce"
        PaintElement3.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        NumericDataPoint2.PE = PaintElement3
        NumericDataPoint2.Value = 5
        Series3.Points.AddRange(New Infragistics.UltraChart.Resources.Appearance.NumericDataPoint() {NumericDataPoint1, NumericDataPoint2})
        Me.chartStat.CompositeChart.Series.AddRange(New Infragistics.UltraChart.Data.Series.ISeries() {Series3})
        Me.chartStat.Data.ZeroAligned = True
        Me.chartStat.Effects.Effects.Add(UltraChart_Effects1)
        Me.chartStat.Location = New System.Drawing.Point(21, 210)
        Me.chartStat.Name = "chartStat"
        Me.chartStat.Size = New System.Drawing.Size(966, 327)
        Me.chartStat.TabIndex = 177
        Me.chartStat.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.chartStat.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        UltraChart_PieChart_ChartAppearance2.Scale = 30
        UltraChart_PieChart_ChartAppearance2.XRotation = 135
        UltraChart_PieChart_ChartAppearance2.YRotation = 30
        Me.chartStat.Transform3D = UltraChart_PieChart_ChartAppearance2
        Me.chartStat.Visible = False
        '
        'tabPageImpaye
        '
        Me.tabPageImpaye.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageImpaye.Controls.Add(Me.UltraGroupBox1)
        Me.tabPageImpaye.Controls.Add(Me.cmdImpayeRepresenter)
        Me.tabPageImpaye.Controls.Add(Me.cmdImpayeAcquitter)
        Me.tabPageImpaye.Controls.Add(Me.cmdImpayePurger)
        Me.tabPageImpaye.Controls.Add(Me.grpImpayeOptions)
        Me.tabPageImpaye.Controls.Add(Me.grdImpaye)
        Me.tabPageImpaye.Controls.Add(Me.cboEtabImpaye)
        Me.tabPageImpaye.Controls.Add(Me.lblTitreImpaye)
        Me.tabPageImpaye.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageImpaye.Name = "tabPageImpaye"
        Me.tabPageImpaye.Size = New System.Drawing.Size(1011, 543)
        '
        'UltraPictureBox1
        '
        Appearance20.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance20
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(571, 5)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 191
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(560, 16)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(435, 97)
        Me.UltraGroupBox1.TabIndex = 190
        '
        'Label3
        '
        Me.Label3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(96, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(330, 80)
        Me.Label3.TabIndex = 192
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 80)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Purger :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Acquitter :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "Représenter :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdImpayeRepresenter
        '
        Appearance19.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        Me.cmdImpayeRepresenter.Appearance = Appearance19
        Me.cmdImpayeRepresenter.BackColor = System.Drawing.Color.Transparent
        Me.cmdImpayeRepresenter.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdImpayeRepresenter.Location = New System.Drawing.Point(460, 72)
        Me.cmdImpayeRepresenter.Name = "cmdImpayeRepresenter"
        Me.cmdImpayeRepresenter.Size = New System.Drawing.Size(94, 41)
        Me.cmdImpayeRepresenter.TabIndex = 189
        Me.cmdImpayeRepresenter.Text = "Représenter"
        '
        'cmdImpayeAcquitter
        '
        Appearance17.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        Me.cmdImpayeAcquitter.Appearance = Appearance17
        Me.cmdImpayeAcquitter.BackColor = System.Drawing.Color.Transparent
        Me.cmdImpayeAcquitter.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdImpayeAcquitter.Location = New System.Drawing.Point(360, 73)
        Me.cmdImpayeAcquitter.Name = "cmdImpayeAcquitter"
        Me.cmdImpayeAcquitter.Size = New System.Drawing.Size(94, 41)
        Me.cmdImpayeAcquitter.TabIndex = 188
        Me.cmdImpayeAcquitter.Text = "Acquitter"
        '
        'cmdImpayePurger
        '
        Appearance24.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        Me.cmdImpayePurger.Appearance = Appearance24
        Me.cmdImpayePurger.BackColor = System.Drawing.Color.Transparent
        Me.cmdImpayePurger.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdImpayePurger.Location = New System.Drawing.Point(260, 73)
        Me.cmdImpayePurger.Name = "cmdImpayePurger"
        Me.cmdImpayePurger.Size = New System.Drawing.Size(94, 41)
        Me.cmdImpayePurger.TabIndex = 187
        Me.cmdImpayePurger.Text = "Purger"
        '
        'grpImpayeOptions
        '
        Me.grpImpayeOptions.Controls.Add(Me.chkImpayeAfficherNonAcquittes)
        Me.grpImpayeOptions.Controls.Add(Me.chkImpayeAfficherAcquittes)
        Me.grpImpayeOptions.Location = New System.Drawing.Point(11, 41)
        Me.grpImpayeOptions.Name = "grpImpayeOptions"
        Me.grpImpayeOptions.Size = New System.Drawing.Size(243, 72)
        Me.grpImpayeOptions.TabIndex = 14
        Me.grpImpayeOptions.TabStop = False
        Me.grpImpayeOptions.Text = "Options d'affichage"
        '
        'chkImpayeAfficherNonAcquittes
        '
        Me.chkImpayeAfficherNonAcquittes.AutoSize = True
        Me.chkImpayeAfficherNonAcquittes.Checked = True
        Me.chkImpayeAfficherNonAcquittes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImpayeAfficherNonAcquittes.Location = New System.Drawing.Point(16, 45)
        Me.chkImpayeAfficherNonAcquittes.Name = "chkImpayeAfficherNonAcquittes"
        Me.chkImpayeAfficherNonAcquittes.Size = New System.Drawing.Size(222, 17)
        Me.chkImpayeAfficherNonAcquittes.TabIndex = 1
        Me.chkImpayeAfficherNonAcquittes.Text = "Afficher les impayés non acquittés"
        Me.chkImpayeAfficherNonAcquittes.UseVisualStyleBackColor = True
        '
        'chkImpayeAfficherAcquittes
        '
        Me.chkImpayeAfficherAcquittes.AutoSize = True
        Me.chkImpayeAfficherAcquittes.Checked = True
        Me.chkImpayeAfficherAcquittes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImpayeAfficherAcquittes.Location = New System.Drawing.Point(16, 22)
        Me.chkImpayeAfficherAcquittes.Name = "chkImpayeAfficherAcquittes"
        Me.chkImpayeAfficherAcquittes.Size = New System.Drawing.Size(197, 17)
        Me.chkImpayeAfficherAcquittes.TabIndex = 0
        Me.chkImpayeAfficherAcquittes.Text = "Afficher les impayés acquittés"
        Me.chkImpayeAfficherAcquittes.UseVisualStyleBackColor = True
        '
        'grdImpaye
        '
        Me.grdImpaye.ActiveCell = Nothing
        Me.grdImpaye.ActiveRow = Nothing
        Me.grdImpaye.AfficheAjoutPanier = False
        Me.grdImpaye.AfficheAucuneDonnee = True
        Me.grdImpaye.AfficheExpand = False
        Me.grdImpaye.AfficheExportExcel = True
        Me.grdImpaye.AfficheExportMail = False
        Me.grdImpaye.AfficheImprimer = True
        Me.grdImpaye.AfficheLigneActive = False
        Me.grdImpaye.AfficheNbLigne = True
        Me.grdImpaye.AfficheNbSelect = False
        Me.grdImpaye.AfficheRecherche = True
        Me.grdImpaye.AllowColSizing = CType(0, Infragistics.Win.UltraWinGrid.AllowColSizing)
        Me.grdImpaye.AllowRowLayoutCellSizing = CType(0, Infragistics.Win.UltraWinGrid.RowLayoutSizing)
        Me.grdImpaye.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdImpaye.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdImpaye.CellClickAction = CType(0, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.grdImpaye.ColonneSelect = Nothing
        Me.grdImpaye.ColToSearch = Nothing
        Me.grdImpaye.ColumnsSortedByValue = CType(resources.GetObject("grdImpaye.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdImpaye.CreationFilter = Nothing
        Me.grdImpaye.DataErrorCellAppearance = Appearance22
        Me.grdImpaye.DataSource = Nothing
        Me.grdImpaye.DefaultRowHeight = -1
        Me.grdImpaye.ExpandDetail = True
        Me.grdImpaye.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdImpaye.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdImpaye.LigneActive = 0
        Me.grdImpaye.Location = New System.Drawing.Point(11, 122)
        Me.grdImpaye.MarqueeText = ""
        Me.grdImpaye.ModeEdit = CType(0, VELRELIA.ControlsLook.ModeEdit)
        Me.grdImpaye.ModeExpand = CType(0, VELRELIA.ControlsLook.ModeExpand)
        Me.grdImpaye.Name = "grdImpaye"
        Me.grdImpaye.NbSelect = 0
        Me.grdImpaye.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdImpaye.RowSelectorWidth = 0
        Me.grdImpaye.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdImpaye.RowSpacingBefore = -1
        Me.grdImpaye.Scrollbars = CType(4, Infragistics.Win.UltraWinGrid.Scrollbars)
        Me.grdImpaye.SelectTypeRow = CType(2, Infragistics.Win.UltraWinGrid.SelectType)
        Me.grdImpaye.Size = New System.Drawing.Size(984, 412)
        Me.grdImpaye.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdImpaye.TabIndex = 13
        Me.grdImpaye.TabNavigation = CType(0, Infragistics.Win.UltraWinGrid.TabNavigation)
        Me.grdImpaye.ToolTipText = ""
        Me.grdImpaye.UnSelectRow = True
        Me.grdImpaye.UpdateMode = CType(4, Infragistics.Win.UltraWinGrid.UpdateMode)
        '
        'cboEtabImpaye
        '
        Me.cboEtabImpaye.ActiveRow = Nothing
        Me.cboEtabImpaye.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabImpaye.ConfigCommune = False
        Me.cboEtabImpaye.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabImpaye.Location = New System.Drawing.Point(260, 10)
        Me.cboEtabImpaye.Name = "cboEtabImpaye"
        Me.cboEtabImpaye.SelectedRow = Nothing
        Me.cboEtabImpaye.Size = New System.Drawing.Size(294, 23)
        Me.cboEtabImpaye.TabIndex = 3
        Me.cboEtabImpaye.ToujoursVisible = False
        Me.cboEtabImpaye.Value = Nothing
        '
        'lblTitreImpaye
        '
        Me.lblTitreImpaye.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreImpaye.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreImpaye.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreImpaye.Location = New System.Drawing.Point(8, 9)
        Me.lblTitreImpaye.Name = "lblTitreImpaye"
        Me.lblTitreImpaye.Size = New System.Drawing.Size(271, 24)
        Me.lblTitreImpaye.TabIndex = 2
        Me.lblTitreImpaye.Text = "Historique des impayés"
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3})
        Me.DataTable1.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        Me.DataColumn2.DataType = GetType(Integer)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column3"
        Me.DataColumn3.DataType = GetType(Date)
        '
        'tabEncaiss
        '
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabEncaiss.Appearance = Appearance26
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabEncaiss.ClientAreaAppearance = Appearance33
        Me.tabEncaiss.Controls.Add(Me.tabPageSimple)
        Me.tabEncaiss.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabEncaiss.Controls.Add(Me.tabPageHistorique)
        Me.tabEncaiss.Controls.Add(Me.UltraTabPageControl1)
        Me.tabEncaiss.Controls.Add(Me.tabPageImpaye)
        Me.tabEncaiss.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabEncaiss.Location = New System.Drawing.Point(0, 0)
        Me.tabEncaiss.MinTabWidth = 120
        Me.tabEncaiss.Name = "tabEncaiss"
        Appearance2D1.BackColor = System.Drawing.Color.White
        Appearance2D1.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance2D1.FontData.BoldAsString = "True"
        Appearance2D1.FontData.Name = "Trebuchet MS"
        Appearance2D1.FontData.SizeInPoints = 10.0!
        Me.tabEncaiss.SelectedTabAppearance = Appearance2D1
        Me.tabEncaiss.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabEncaiss.Size = New System.Drawing.Size(1015, 579)
        Me.tabEncaiss.TabIndex = 1
        UltraTab2.Key = "Simple"
        UltraTab2.TabPage = Me.tabPageSimple
        UltraTab2.Text = "Encaissements"
        UltraTab3.Key = "Historique"
        UltraTab3.TabPage = Me.tabPageHistorique
        UltraTab3.Text = "Historique"
        UltraTab4.Key = "Stat"
        UltraTab4.TabPage = Me.UltraTabPageControl1
        UltraTab4.Text = "Statistiques"
        UltraTab5.Key = "Impaye"
        UltraTab5.TabPage = Me.tabPageImpaye
        UltraTab5.Text = "Gestion des impayés"
        Me.tabEncaiss.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.tabEncaiss.TabSize = New System.Drawing.Size(0, 30)
        Me.tabEncaiss.ViewStyle = CType(1, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1011, 543)
        '
        'frmEncaiss
        '
        Me.ClientSize = New System.Drawing.Size(1023, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmEncaiss"
        Me.RefreshAuto = False
        Me.Text = "Encaissements"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageSimple.ResumeLayout(False)
        CType(Me.grpSeparateur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageHistorique.ResumeLayout(False)
        Me.tabPageHistorique.PerformLayout()
        CType(Me.grpProvenance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProvenance.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.ResumeLayout(False)
        Me.grpSelection.ResumeLayout(False)
        Me.grpHistoAffichage.ResumeLayout(False)
        CType(Me.optHistoAffichage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalCredit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimerHisto.ResumeLayout(False)
        Me.grpEleCom.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        Me.grpSelectionEdition.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.chartStat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageImpaye.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.grpImpayeOptions.ResumeLayout(False)
        Me.grpImpayeOptions.PerformLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabEncaiss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEncaiss.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
