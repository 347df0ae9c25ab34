<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEspaceNum
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("En cochant cette case, les encaissements faits sur le Web pour" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "payer les forfaits seront impactés sur la créance la plus ancienne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "non soldée et non au contentieux.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEspaceNum))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
    Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
    Me.lblInfoSynchro = New System.Windows.Forms.Label
    Me.lblInfoReserv = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.BoutonsPlanification = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Me.lnkConfigInternet = New System.Windows.Forms.LinkLabel
    Me.cmdTestConnexionService = New Infragistics.Win.Misc.UltraButton
    Me.grdPlanificateur = New VELRELIA.ControlsLook.TS_Grid
    Me.grdConfig = New VELRELIA.ControlsLook.TS_Grid
    Me.Label3 = New System.Windows.Forms.Label
    Me.pnlInfoQuota = New System.Windows.Forms.Panel
    Me.lnkConfigGlobal = New System.Windows.Forms.LinkLabel
    Me.lblInfoQuota = New System.Windows.Forms.Label
    Me.lblTitreUtilisateur = New System.Windows.Forms.Label
    Me.tabPagePaiement = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Me.grpPaiementOptions = New System.Windows.Forms.GroupBox
    Me.chkEncaissElretraCreancePlusAncienne = New System.Windows.Forms.CheckBox
    Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
    Me.Label42 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.grdPaiement = New VELRELIA.ControlsLook.TS_Grid
    Me.tabPageReserv = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Me.grdConfigReserv = New VELRELIA.ControlsLook.TS_Grid
    Me.Label2 = New System.Windows.Forms.Label
    Me.tabEspaceNum = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
    Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Me.BoutonsEspaceNum = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
    Me.pnlForm.SuspendLayout()
    Me.tabPageConfig.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.FlowLayoutPanel1.SuspendLayout()
    Me.pnlInfoQuota.SuspendLayout()
    Me.tabPagePaiement.SuspendLayout()
    Me.grpPaiementOptions.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.tabPageReserv.SuspendLayout()
    CType(Me.tabEspaceNum, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabEspaceNum.SuspendLayout()
    Me.SuspendLayout()
    '
    'pnlForm
    '
    Me.pnlForm.Controls.Add(Me.tabEspaceNum)
    Me.pnlForm.Controls.Add(Me.BoutonsEspaceNum)
    Me.pnlForm.Size = New System.Drawing.Size(734, 506)
    Me.pnlForm.Controls.SetChildIndex(Me.BoutonsEspaceNum, 0)
    Me.pnlForm.Controls.SetChildIndex(Me.tabEspaceNum, 0)
    '
    'tabPageConfig
    '
    Me.tabPageConfig.Controls.Add(Me.GroupBox2)
    Me.tabPageConfig.Controls.Add(Me.BoutonsPlanification)
    Me.tabPageConfig.Controls.Add(Me.lnkConfigInternet)
    Me.tabPageConfig.Controls.Add(Me.cmdTestConnexionService)
    Me.tabPageConfig.Controls.Add(Me.grdPlanificateur)
    Me.tabPageConfig.Controls.Add(Me.grdConfig)
    Me.tabPageConfig.Controls.Add(Me.Label3)
    Me.tabPageConfig.Controls.Add(Me.pnlInfoQuota)
    Me.tabPageConfig.Controls.Add(Me.lblTitreUtilisateur)
    Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
    Me.tabPageConfig.Name = "tabPageConfig"
    Me.tabPageConfig.Size = New System.Drawing.Size(622, 470)
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.UltraPictureBox1)
    Me.GroupBox2.Controls.Add(Me.FlowLayoutPanel1)
    Me.GroupBox2.Location = New System.Drawing.Point(307, 295)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(294, 157)
    Me.GroupBox2.TabIndex = 122
    Me.GroupBox2.TabStop = False
    '
    'UltraPictureBox1
    '
    Appearance1.BackColor = System.Drawing.Color.Transparent
    Me.UltraPictureBox1.Appearance = Appearance1
    Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
    Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
    Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
    Me.UltraPictureBox1.Location = New System.Drawing.Point(8, 0)
    Me.UltraPictureBox1.Name = "UltraPictureBox1"
    Me.UltraPictureBox1.Size = New System.Drawing.Size(21, 22)
    Me.UltraPictureBox1.TabIndex = 119
    '
    'FlowLayoutPanel1
    '
    Me.FlowLayoutPanel1.Controls.Add(Me.lblInfoSynchro)
    Me.FlowLayoutPanel1.Controls.Add(Me.lblInfoReserv)
    Me.FlowLayoutPanel1.Controls.Add(Me.Label4)
    Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
    Me.FlowLayoutPanel1.Location = New System.Drawing.Point(8, 24)
    Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
    Me.FlowLayoutPanel1.Size = New System.Drawing.Size(283, 130)
    Me.FlowLayoutPanel1.TabIndex = 5
    '
    'lblInfoSynchro
    '
    Me.lblInfoSynchro.BackColor = System.Drawing.Color.Transparent
    Me.lblInfoSynchro.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblInfoSynchro.ForeColor = System.Drawing.Color.Navy
    Me.lblInfoSynchro.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblInfoSynchro.Location = New System.Drawing.Point(3, 0)
    Me.lblInfoSynchro.Name = "lblInfoSynchro"
    Me.lblInfoSynchro.Size = New System.Drawing.Size(280, 28)
    Me.lblInfoSynchro.TabIndex = 118
    Me.lblInfoSynchro.Text = "La synchronisation des données est effectuée tous les jours, à [H_SYN] du matin." & _
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    '
    'lblInfoReserv
    '
    Me.lblInfoReserv.BackColor = System.Drawing.Color.Transparent
    Me.lblInfoReserv.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblInfoReserv.ForeColor = System.Drawing.Color.Navy
    Me.lblInfoReserv.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblInfoReserv.Location = New System.Drawing.Point(3, 28)
    Me.lblInfoReserv.Name = "lblInfoReserv"
    Me.lblInfoReserv.Size = New System.Drawing.Size(283, 40)
    Me.lblInfoReserv.TabIndex = 118
    Me.lblInfoReserv.Text = "Lorque la réservation en ligne est activée, une synchronisation est également effe" & _
        "ctué en fin de période de réservation, soit à [H_RES]."
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Navy
    Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label4.Location = New System.Drawing.Point(3, 68)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(280, 43)
    Me.Label4.TabIndex = 118
    Me.Label4.Text = resources.GetString("Label4.Text")
    '
    'BoutonsPlanification
    '
    Me.BoutonsPlanification.Ajout = False
    Me.BoutonsPlanification.AjoutEnabled = True
    Me.BoutonsPlanification.BackColor = System.Drawing.Color.Transparent
    Me.BoutonsPlanification.Cancel = False
    Me.BoutonsPlanification.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BoutonsPlanification.Location = New System.Drawing.Point(217, 319)
    Me.BoutonsPlanification.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
    Me.BoutonsPlanification.Modification = True
    Me.BoutonsPlanification.ModificationEnabled = True
    Me.BoutonsPlanification.Name = "BoutonsPlanification"
    Me.BoutonsPlanification.Size = New System.Drawing.Size(84, 96)
    Me.BoutonsPlanification.Suppression = False
    Me.BoutonsPlanification.SuppressionEnabled = True
    Me.BoutonsPlanification.TabIndex = 9
    Me.BoutonsPlanification.TextAjouter = "Ajouter"
    Me.BoutonsPlanification.TextAnnuler = "Annuler"
    Me.BoutonsPlanification.TextModifier = "Modifier"
    Me.BoutonsPlanification.TextSupprimer = "Supprimer"
    '
    'lnkConfigInternet
    '
    Me.lnkConfigInternet.AutoSize = True
    Me.lnkConfigInternet.BackColor = System.Drawing.Color.Transparent
    Me.lnkConfigInternet.Location = New System.Drawing.Point(11, 271)
    Me.lnkConfigInternet.Name = "lnkConfigInternet"
    Me.lnkConfigInternet.Size = New System.Drawing.Size(258, 13)
    Me.lnkConfigInternet.TabIndex = 8
    Me.lnkConfigInternet.TabStop = True
    Me.lnkConfigInternet.Text = "Configurer l'espace numérique LorbeVo "
    '
    'cmdTestConnexionService
    '
    Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
    Me.cmdTestConnexionService.Appearance = Appearance6
    Me.cmdTestConnexionService.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdTestConnexionService.Location = New System.Drawing.Point(468, 10)
    Me.cmdTestConnexionService.Name = "cmdTestConnexionService"
    Me.cmdTestConnexionService.Size = New System.Drawing.Size(133, 29)
    Me.cmdTestConnexionService.TabIndex = 6
    Me.cmdTestConnexionService.Text = "Tester la connexion"
    '
    'grdPlanificateur
    '
    Me.grdPlanificateur.ActiveCell = Nothing
    Me.grdPlanificateur.ActiveRow = Nothing
    Me.grdPlanificateur.AfficheAjoutPanier = False
    Me.grdPlanificateur.AfficheAucuneDonnee = False
    Me.grdPlanificateur.AfficheExpand = False
    Me.grdPlanificateur.AfficheExportExcel = False
    Me.grdPlanificateur.AfficheExportMail = False
    Me.grdPlanificateur.AfficheImprimer = False
    Me.grdPlanificateur.AfficheLigneActive = False
    Me.grdPlanificateur.AfficheNbLigne = False
    Me.grdPlanificateur.AfficheNbSelect = False
    Me.grdPlanificateur.AfficheRecherche = False
    Me.grdPlanificateur.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
    Me.grdPlanificateur.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
    Me.grdPlanificateur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
    Me.grdPlanificateur.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
    Me.grdPlanificateur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
    Me.grdPlanificateur.ColonneSelect = Nothing
    Me.grdPlanificateur.ColToSearch = Nothing
    Me.grdPlanificateur.ColumnsSortedByValue = CType(resources.GetObject("grdPlanificateur.ColumnsSortedByValue"), System.Collections.ArrayList)
    Me.grdPlanificateur.CreationFilter = Nothing
    Me.grdPlanificateur.DataErrorCellAppearance = Appearance2
    Me.grdPlanificateur.DataSource = Nothing
    Me.grdPlanificateur.DefaultRowHeight = -1
    Me.grdPlanificateur.ExpandDetail = True
    Me.grdPlanificateur.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
    Me.grdPlanificateur.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
    Me.grdPlanificateur.LigneActive = 0
    Me.grdPlanificateur.Location = New System.Drawing.Point(14, 327)
    Me.grdPlanificateur.MarqueeText = ""
    Me.grdPlanificateur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
    Me.grdPlanificateur.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Multiple
    Me.grdPlanificateur.Name = "grdPlanificateur"
    Me.grdPlanificateur.NbSelect = 0
    Me.grdPlanificateur.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
    Me.grdPlanificateur.RowSelectorWidth = 0
    Me.grdPlanificateur.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
    Me.grdPlanificateur.RowSpacingBefore = -1
    Me.grdPlanificateur.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
    Me.grdPlanificateur.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
    Me.grdPlanificateur.Size = New System.Drawing.Size(194, 125)
    Me.grdPlanificateur.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
    Me.grdPlanificateur.TabIndex = 7
    Me.grdPlanificateur.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
    Me.grdPlanificateur.ToolTipText = ""
    Me.grdPlanificateur.UnSelectRow = True
    Me.grdPlanificateur.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
    '
    'grdConfig
    '
    Me.grdConfig.ActiveCell = Nothing
    Me.grdConfig.ActiveRow = Nothing
    Me.grdConfig.AfficheAjoutPanier = False
    Me.grdConfig.AfficheAucuneDonnee = False
    Me.grdConfig.AfficheExpand = False
    Me.grdConfig.AfficheExportExcel = False
    Me.grdConfig.AfficheExportMail = False
    Me.grdConfig.AfficheImprimer = False
    Me.grdConfig.AfficheLigneActive = False
    Me.grdConfig.AfficheNbLigne = True
    Me.grdConfig.AfficheNbSelect = False
    Me.grdConfig.AfficheRecherche = False
    Me.grdConfig.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
    Me.grdConfig.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
    Me.grdConfig.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
    Me.grdConfig.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
    Me.grdConfig.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
    Me.grdConfig.ColonneSelect = Nothing
    Me.grdConfig.ColToSearch = Nothing
    Me.grdConfig.ColumnsSortedByValue = CType(resources.GetObject("grdConfig.ColumnsSortedByValue"), System.Collections.ArrayList)
    Me.grdConfig.CreationFilter = Nothing
    Me.grdConfig.DataErrorCellAppearance = Appearance3
    Me.grdConfig.DataSource = Nothing
    Me.grdConfig.DefaultRowHeight = -1
    Me.grdConfig.ExpandDetail = True
    Me.grdConfig.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
    Me.grdConfig.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
    Me.grdConfig.LigneActive = 0
    Me.grdConfig.Location = New System.Drawing.Point(14, 46)
    Me.grdConfig.MarqueeText = ""
    Me.grdConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
    Me.grdConfig.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Multiple
    Me.grdConfig.Name = "grdConfig"
    Me.grdConfig.NbSelect = 0
    Me.grdConfig.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
    Me.grdConfig.RowSelectorWidth = 0
    Me.grdConfig.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
    Me.grdConfig.RowSpacingBefore = -1
    Me.grdConfig.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
    Me.grdConfig.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
    Me.grdConfig.Size = New System.Drawing.Size(587, 172)
    Me.grdConfig.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
    Me.grdConfig.TabIndex = 7
    Me.grdConfig.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
    Me.grdConfig.ToolTipText = ""
    Me.grdConfig.UnSelectRow = True
    Me.grdConfig.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label3.Location = New System.Drawing.Point(10, 294)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(422, 24)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "Planifier les synchronisations"
    '
    'pnlInfoQuota
    '
    Me.pnlInfoQuota.Controls.Add(Me.lnkConfigGlobal)
    Me.pnlInfoQuota.Controls.Add(Me.lblInfoQuota)
    Me.pnlInfoQuota.Location = New System.Drawing.Point(6, 227)
    Me.pnlInfoQuota.Name = "pnlInfoQuota"
    Me.pnlInfoQuota.Size = New System.Drawing.Size(507, 41)
    Me.pnlInfoQuota.TabIndex = 7
    Me.pnlInfoQuota.Visible = False
    '
    'lnkConfigGlobal
    '
    Me.lnkConfigGlobal.AutoSize = True
    Me.lnkConfigGlobal.BackColor = System.Drawing.Color.Transparent
    Me.lnkConfigGlobal.Location = New System.Drawing.Point(270, 18)
    Me.lnkConfigGlobal.Name = "lnkConfigGlobal"
    Me.lnkConfigGlobal.Size = New System.Drawing.Size(187, 13)
    Me.lnkConfigGlobal.TabIndex = 6
    Me.lnkConfigGlobal.TabStop = True
    Me.lnkConfigGlobal.Text = "Configuration / Config. globale."
    '
    'lblInfoQuota
    '
    Me.lblInfoQuota.AutoSize = True
    Me.lblInfoQuota.ForeColor = System.Drawing.Color.Red
    Me.lblInfoQuota.Location = New System.Drawing.Point(5, 5)
    Me.lblInfoQuota.Name = "lblInfoQuota"
    Me.lblInfoQuota.Size = New System.Drawing.Size(402, 26)
    Me.lblInfoQuota.TabIndex = 5
    Me.lblInfoQuota.Text = "Il n'est pas possible d'activer la réservation en ligne avec les quotas." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Veuillez désactiver cet" & _
        "te option dans le menu"
    '
    'lblTitreUtilisateur
    '
    Me.lblTitreUtilisateur.BackColor = System.Drawing.Color.Transparent
    Me.lblTitreUtilisateur.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreUtilisateur.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreUtilisateur.Location = New System.Drawing.Point(10, 10)
    Me.lblTitreUtilisateur.Name = "lblTitreUtilisateur"
    Me.lblTitreUtilisateur.Size = New System.Drawing.Size(389, 30)
    Me.lblTitreUtilisateur.TabIndex = 0
    Me.lblTitreUtilisateur.Text = "Configuration de la connexion"
    '
    'tabPagePaiement
    '
    Me.tabPagePaiement.Controls.Add(Me.grpPaiementOptions)
    Me.tabPagePaiement.Controls.Add(Me.cboEtab)
    Me.tabPagePaiement.Controls.Add(Me.GroupBox1)
    Me.tabPagePaiement.Controls.Add(Me.Label1)
    Me.tabPagePaiement.Controls.Add(Me.grdPaiement)
    Me.tabPagePaiement.Location = New System.Drawing.Point(2, 34)
    Me.tabPagePaiement.Name = "tabPagePaiement"
    Me.tabPagePaiement.Size = New System.Drawing.Size(622, 470)
    '
    'grpPaiementOptions
    '
    Me.grpPaiementOptions.Controls.Add(Me.chkEncaissElretraCreancePlusAncienne)
    Me.grpPaiementOptions.Enabled = False
    Me.grpPaiementOptions.Location = New System.Drawing.Point(14, 344)
    Me.grpPaiementOptions.Name = "grpPaiementOptions"
    Me.grpPaiementOptions.Size = New System.Drawing.Size(559, 53)
    Me.grpPaiementOptions.TabIndex = 124
    Me.grpPaiementOptions.TabStop = False
    Me.grpPaiementOptions.Text = "Options"
    '
    'chkEncaissElretraCreancePlusAncienne
    '
    Me.chkEncaissElretraCreancePlusAncienne.AutoSize = True
    Me.chkEncaissElretraCreancePlusAncienne.Location = New System.Drawing.Point(48, 22)
    Me.chkEncaissElretraCreancePlusAncienne.Name = "chkEncaissElretraCreancePlusAncienne"
    Me.chkEncaissElretraCreancePlusAncienne.Size = New System.Drawing.Size(484, 17)
    Me.chkEncaissElretraCreancePlusAncienne.TabIndex = 123
    Me.chkEncaissElretraCreancePlusAncienne.Text = "Pour les Droits Constatés, créditer plutôt la créance non soldée la plus ancienne"
    UltraToolTipInfo1.ToolTipText = "En cochant cette case, les encaissements faits sur le Web pour" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "payer les forfaits seront i" & _
        "mpactés sur la créance la plus ancienne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "non soldée et non au contentieux."
    Me.ToolTip.SetUltraToolTip(Me.chkEncaissElretraCreancePlusAncienne, UltraToolTipInfo1)
    Me.chkEncaissElretraCreancePlusAncienne.UseVisualStyleBackColor = True
    '
    'cboEtab
    '
    Me.cboEtab.ActiveRow = Nothing
    Me.cboEtab.BackColor = System.Drawing.Color.Transparent
    Me.cboEtab.ConfigCommune = False
    Me.cboEtab.ForeColor = System.Drawing.Color.Navy
    Me.cboEtab.Location = New System.Drawing.Point(281, 13)
    Me.cboEtab.Name = "cboEtab"
    Me.cboEtab.SelectedRow = Nothing
    Me.cboEtab.Size = New System.Drawing.Size(292, 23)
    Me.cboEtab.TabIndex = 122
    Me.cboEtab.ToujoursVisible = False
    Me.cboEtab.Value = Nothing
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.UltraPictureBox2)
    Me.GroupBox1.Controls.Add(Me.Label42)
    Me.GroupBox1.Location = New System.Drawing.Point(14, 243)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(559, 95)
    Me.GroupBox1.TabIndex = 121
    Me.GroupBox1.TabStop = False
    '
    'UltraPictureBox2
    '
    Appearance4.BackColor = System.Drawing.Color.Transparent
    Me.UltraPictureBox2.Appearance = Appearance4
    Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
    Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
    Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
    Me.UltraPictureBox2.Location = New System.Drawing.Point(8, 1)
    Me.UltraPictureBox2.Name = "UltraPictureBox2"
    Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
    Me.UltraPictureBox2.TabIndex = 119
    '
    'Label42
    '
    Me.Label42.BackColor = System.Drawing.Color.Transparent
    Me.Label42.ForeColor = System.Drawing.Color.Navy
    Me.Label42.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label42.Location = New System.Drawing.Point(45, 18)
    Me.Label42.Name = "Label42"
    Me.Label42.Size = New System.Drawing.Size(502, 71)
    Me.Label42.TabIndex = 118
    Me.Label42.Text = resources.GetString("Label42.Text")
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label1.Location = New System.Drawing.Point(10, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(320, 30)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Comptes synchronisés"
    '
    'grdPaiement
    '
    Me.grdPaiement.ActiveCell = Nothing
    Me.grdPaiement.ActiveRow = Nothing
    Me.grdPaiement.AfficheAjoutPanier = False
    Me.grdPaiement.AfficheAucuneDonnee = False
    Me.grdPaiement.AfficheExpand = False
    Me.grdPaiement.AfficheExportExcel = False
    Me.grdPaiement.AfficheExportMail = False
    Me.grdPaiement.AfficheImprimer = False
    Me.grdPaiement.AfficheLigneActive = False
    Me.grdPaiement.AfficheNbLigne = True
    Me.grdPaiement.AfficheNbSelect = False
    Me.grdPaiement.AfficheRecherche = False
    Me.grdPaiement.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
    Me.grdPaiement.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
    Me.grdPaiement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
    Me.grdPaiement.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
    Me.grdPaiement.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
    Me.grdPaiement.ColonneSelect = Nothing
    Me.grdPaiement.ColToSearch = Nothing
    Me.grdPaiement.ColumnsSortedByValue = CType(resources.GetObject("grdPaiement.ColumnsSortedByValue"), System.Collections.ArrayList)
    Me.grdPaiement.CreationFilter = Nothing
    Me.grdPaiement.DataErrorCellAppearance = Appearance7
    Me.grdPaiement.DataSource = Nothing
    Me.grdPaiement.DefaultRowHeight = -1
    Me.grdPaiement.ExpandDetail = True
    Me.grdPaiement.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
    Me.grdPaiement.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
    Me.grdPaiement.LigneActive = 0
    Me.grdPaiement.Location = New System.Drawing.Point(14, 46)
    Me.grdPaiement.MarqueeText = ""
    Me.grdPaiement.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
    Me.grdPaiement.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Multiple
    Me.grdPaiement.Name = "grdPaiement"
    Me.grdPaiement.NbSelect = 0
    Me.grdPaiement.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
    Me.grdPaiement.RowSelectorWidth = 0
    Me.grdPaiement.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
    Me.grdPaiement.RowSpacingBefore = -1
    Me.grdPaiement.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
    Me.grdPaiement.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
    Me.grdPaiement.Size = New System.Drawing.Size(559, 184)
    Me.grdPaiement.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
    Me.grdPaiement.TabIndex = 2
    Me.grdPaiement.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
    Me.grdPaiement.ToolTipText = ""
    Me.grdPaiement.UnSelectRow = True
    Me.grdPaiement.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
    '
    'tabPageReserv
    '
    Me.tabPageReserv.Controls.Add(Me.grdConfigReserv)
    Me.tabPageReserv.Controls.Add(Me.Label2)
    Me.tabPageReserv.Location = New System.Drawing.Point(-10000, -10000)
    Me.tabPageReserv.Name = "tabPageReserv"
    Me.tabPageReserv.Size = New System.Drawing.Size(622, 470)
    '
    'grdConfigReserv
    '
    Me.grdConfigReserv.ActiveCell = Nothing
    Me.grdConfigReserv.ActiveRow = Nothing
    Me.grdConfigReserv.AfficheAjoutPanier = False
    Me.grdConfigReserv.AfficheAucuneDonnee = False
    Me.grdConfigReserv.AfficheExpand = False
    Me.grdConfigReserv.AfficheExportExcel = False
    Me.grdConfigReserv.AfficheExportMail = False
    Me.grdConfigReserv.AfficheImprimer = False
    Me.grdConfigReserv.AfficheLigneActive = False
    Me.grdConfigReserv.AfficheNbLigne = True
    Me.grdConfigReserv.AfficheNbSelect = False
    Me.grdConfigReserv.AfficheRecherche = False
    Me.grdConfigReserv.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
    Me.grdConfigReserv.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
    Me.grdConfigReserv.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
    Me.grdConfigReserv.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
    Me.grdConfigReserv.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
    Me.grdConfigReserv.ColonneSelect = Nothing
    Me.grdConfigReserv.ColToSearch = Nothing
    Me.grdConfigReserv.ColumnsSortedByValue = CType(resources.GetObject("grdConfigReserv.ColumnsSortedByValue"), System.Collections.ArrayList)
    Me.grdConfigReserv.CreationFilter = Nothing
    Me.grdConfigReserv.DataErrorCellAppearance = Appearance5
    Me.grdConfigReserv.DataSource = Nothing
    Me.grdConfigReserv.DefaultRowHeight = -1
    Me.grdConfigReserv.ExpandDetail = True
    Me.grdConfigReserv.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
    Me.grdConfigReserv.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
    Me.grdConfigReserv.LigneActive = 0
    Me.grdConfigReserv.Location = New System.Drawing.Point(14, 46)
    Me.grdConfigReserv.MarqueeText = ""
    Me.grdConfigReserv.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
    Me.grdConfigReserv.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Multiple
    Me.grdConfigReserv.Name = "grdConfigReserv"
    Me.grdConfigReserv.NbSelect = 0
    Me.grdConfigReserv.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
    Me.grdConfigReserv.RowSelectorWidth = 0
    Me.grdConfigReserv.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
    Me.grdConfigReserv.RowSpacingBefore = -1
    Me.grdConfigReserv.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
    Me.grdConfigReserv.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
    Me.grdConfigReserv.Size = New System.Drawing.Size(441, 172)
    Me.grdConfigReserv.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
    Me.grdConfigReserv.TabIndex = 12
    Me.grdConfigReserv.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
    Me.grdConfigReserv.ToolTipText = ""
    Me.grdConfigReserv.UnSelectRow = True
    Me.grdConfigReserv.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label2.Location = New System.Drawing.Point(10, 10)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(389, 30)
    Me.Label2.TabIndex = 11
    Me.Label2.Text = "Configuration de la réservation"
    '
    'tabEspaceNum
    '
    Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
    Me.tabEspaceNum.Appearance = Appearance8
    Me.tabEspaceNum.BackColorInternal = System.Drawing.Color.WhiteSmoke
    Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
    Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.None
    Me.tabEspaceNum.ClientAreaAppearance = Appearance9
    Me.tabEspaceNum.Controls.Add(Me.UltraTabSharedControlsPage1)
    Me.tabEspaceNum.Controls.Add(Me.tabPagePaiement)
    Me.tabEspaceNum.Controls.Add(Me.tabPageConfig)
    Me.tabEspaceNum.Controls.Add(Me.tabPageReserv)
    Me.tabEspaceNum.Dock = System.Windows.Forms.DockStyle.Left
    Me.tabEspaceNum.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.tabEspaceNum.Location = New System.Drawing.Point(0, 0)
    Me.tabEspaceNum.MinTabWidth = 120
    Me.tabEspaceNum.Name = "tabEspaceNum"
    Appearance10.BackColor = System.Drawing.Color.White
    Appearance10.BackColor2 = System.Drawing.Color.MediumAquamarine
    Appearance10.FontData.BoldAsString = "True"
    Appearance10.FontData.Name = "Trebuchet MS"
    Appearance10.FontData.SizeInPoints = 10.0!
    Me.tabEspaceNum.SelectedTabAppearance = Appearance10
    Me.tabEspaceNum.SharedControlsPage = Me.UltraTabSharedControlsPage1
    Me.tabEspaceNum.Size = New System.Drawing.Size(626, 506)
    Me.tabEspaceNum.TabIndex = 4
    UltraTab1.Key = "config"
    UltraTab1.TabPage = Me.tabPageConfig
    UltraTab1.Text = "Configuration"
    UltraTab2.Key = "paiement"
    UltraTab2.TabPage = Me.tabPagePaiement
    UltraTab2.Text = "Paiement"
    UltraTab3.Key = "reserv"
    UltraTab3.TabPage = Me.tabPageReserv
    UltraTab3.Text = "Réservation"
    Me.tabEspaceNum.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
    Me.tabEspaceNum.TabSize = New System.Drawing.Size(0, 30)
    Me.tabEspaceNum.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
    '
    'UltraTabSharedControlsPage1
    '
    Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
    Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
    Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(622, 470)
    '
    'BoutonsEspaceNum
    '
    Me.BoutonsEspaceNum.Ajout = False
    Me.BoutonsEspaceNum.AjoutEnabled = True
    Me.BoutonsEspaceNum.BackColor = System.Drawing.Color.Transparent
    Me.BoutonsEspaceNum.Cancel = False
    Me.BoutonsEspaceNum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BoutonsEspaceNum.Location = New System.Drawing.Point(641, 27)
    Me.BoutonsEspaceNum.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
    Me.BoutonsEspaceNum.Modification = True
    Me.BoutonsEspaceNum.ModificationEnabled = True
    Me.BoutonsEspaceNum.Name = "BoutonsEspaceNum"
    Me.BoutonsEspaceNum.Size = New System.Drawing.Size(84, 96)
    Me.BoutonsEspaceNum.Suppression = False
    Me.BoutonsEspaceNum.SuppressionEnabled = True
    Me.BoutonsEspaceNum.TabIndex = 2
    Me.BoutonsEspaceNum.TextAjouter = "Ajouter"
    Me.BoutonsEspaceNum.TextAnnuler = "Annuler"
    Me.BoutonsEspaceNum.TextModifier = "Modifier"
    Me.BoutonsEspaceNum.TextSupprimer = "Supprimer"
    '
    'ToolTip
    '
    Me.ToolTip.ContainingControl = Me
    '
    'frmEspaceNum
    '
    Me.ClientSize = New System.Drawing.Size(742, 535)
    Me.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.MaximumSize = New System.Drawing.Size(742, 535)
    Me.MinimumSize = New System.Drawing.Size(742, 535)
    Me.Name = "frmEspaceNum"
    Me.Text = "Espace numérique"
    Me.pnlForm.ResumeLayout(False)
    Me.tabPageConfig.ResumeLayout(False)
    Me.tabPageConfig.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.FlowLayoutPanel1.ResumeLayout(False)
    Me.pnlInfoQuota.ResumeLayout(False)
    Me.pnlInfoQuota.PerformLayout()
    Me.tabPagePaiement.ResumeLayout(False)
    Me.grpPaiementOptions.ResumeLayout(False)
    Me.grpPaiementOptions.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.tabPageReserv.ResumeLayout(False)
    CType(Me.tabEspaceNum, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabEspaceNum.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
    Friend WithEvents pnlInfoQuota As System.Windows.Forms.Panel
    Friend WithEvents lnkConfigGlobal As System.Windows.Forms.LinkLabel
    Friend WithEvents lblInfoQuota As System.Windows.Forms.Label
    Friend WithEvents cmdTestConnexionService As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabEspaceNum As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPagePaiement As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfig As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreUtilisateur As System.Windows.Forms.Label
    Friend WithEvents BoutonsEspaceNum As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdPaiement As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tabPageReserv As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grdConfig As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdConfigReserv As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lnkConfigInternet As System.Windows.Forms.LinkLabel
    Friend WithEvents chkEncaissElretraCreancePlusAncienne As System.Windows.Forms.CheckBox
    Friend WithEvents BoutonsPlanification As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdPlanificateur As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblInfoSynchro As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblInfoReserv As System.Windows.Forms.Label
    Friend WithEvents grpPaiementOptions As System.Windows.Forms.GroupBox

End Class
