<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCloture
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tabCloture As VELRELIA.ControlsLook.TS_TabControl

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCloture))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPageBFM = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.grpSoldeCloture = New System.Windows.Forms.GroupBox()
        Me.txtSoldeDebitCloture = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreSoldeDebitCloture = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSoldeCreditCloture = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSoldeCreditCloture = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.grpMouvementsCloture = New System.Windows.Forms.GroupBox()
        Me.txtMouvementDebitCloture = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtMouvementCreditCloture = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreMouvementCreditCloture = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreMouvementDebitCloture = New Infragistics.Win.Misc.UltraLabel()
        Me.grdBalanceCloture = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpClotureMois = New System.Windows.Forms.GroupBox()
        Me.cboMois = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmdCloturer = New VELRELIA.ControlsLook.TS_Bouton()
        Me.cmdVerifier = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitreCloture = New System.Windows.Forms.Label()
        Me.tabPageHisto = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grdBalanceHisto = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdDuplicata = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitreHistorique = New System.Windows.Forms.Label()
        Me.grdBFM = New VELRELIA.ControlsLook.TS_Grid()
        Me.tabCloture = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlForm.SuspendLayout()
        Me.tabPageBFM.SuspendLayout()
        Me.grpSoldeCloture.SuspendLayout()
        CType(Me.txtSoldeDebitCloture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoldeCreditCloture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMouvementsCloture.SuspendLayout()
        CType(Me.txtMouvementDebitCloture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMouvementCreditCloture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpClotureMois.SuspendLayout()
        CType(Me.cboMois, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageHisto.SuspendLayout()
        CType(Me.tabCloture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCloture.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabCloture)
        Me.pnlForm.Size = New System.Drawing.Size(937, 591)
        Me.pnlForm.Controls.SetChildIndex(Me.tabCloture, 0)
        '
        'tabPageBFM
        '
        Me.tabPageBFM.Controls.Add(Me.cboEtab)
        Me.tabPageBFM.Controls.Add(Me.grpSoldeCloture)
        Me.tabPageBFM.Controls.Add(Me.grpMouvementsCloture)
        Me.tabPageBFM.Controls.Add(Me.grdBalanceCloture)
        Me.tabPageBFM.Controls.Add(Me.grpClotureMois)
        Me.tabPageBFM.Controls.Add(Me.lblTitreCloture)
        Me.tabPageBFM.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageBFM.Name = "tabPageBFM"
        Me.tabPageBFM.Size = New System.Drawing.Size(933, 554)
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(191, 11)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(244, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'grpSoldeCloture
        '
        Me.grpSoldeCloture.BackColor = System.Drawing.Color.Transparent
        Me.grpSoldeCloture.Controls.Add(Me.txtSoldeDebitCloture)
        Me.grpSoldeCloture.Controls.Add(Me.lblTitreSoldeDebitCloture)
        Me.grpSoldeCloture.Controls.Add(Me.lblTitreSoldeCreditCloture)
        Me.grpSoldeCloture.Controls.Add(Me.txtSoldeCreditCloture)
        Me.grpSoldeCloture.Location = New System.Drawing.Point(618, 499)
        Me.grpSoldeCloture.Name = "grpSoldeCloture"
        Me.grpSoldeCloture.Size = New System.Drawing.Size(288, 47)
        Me.grpSoldeCloture.TabIndex = 5
        Me.grpSoldeCloture.TabStop = False
        Me.grpSoldeCloture.Text = "Total Soldes"
        '
        'txtSoldeDebitCloture
        '
        Appearance7.BackColor = System.Drawing.Color.White
        Appearance7.BackColorDisabled = System.Drawing.Color.White
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Right"
        Me.txtSoldeDebitCloture.Appearance = Appearance7
        Me.txtSoldeDebitCloture.BackColor = System.Drawing.Color.White
        Me.txtSoldeDebitCloture.Enabled = False
        Me.txtSoldeDebitCloture.Location = New System.Drawing.Point(46, 17)
        Me.txtSoldeDebitCloture.Name = "txtSoldeDebitCloture"
        Me.txtSoldeDebitCloture.Size = New System.Drawing.Size(87, 22)
        Me.txtSoldeDebitCloture.TabIndex = 0
        Me.txtSoldeDebitCloture.Text = "0"
        '
        'lblTitreSoldeDebitCloture
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreSoldeDebitCloture.Appearance = Appearance8
        Me.lblTitreSoldeDebitCloture.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSoldeDebitCloture.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreSoldeDebitCloture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSoldeDebitCloture.Location = New System.Drawing.Point(9, 20)
        Me.lblTitreSoldeDebitCloture.Name = "lblTitreSoldeDebitCloture"
        Me.lblTitreSoldeDebitCloture.Size = New System.Drawing.Size(40, 16)
        Me.lblTitreSoldeDebitCloture.TabIndex = 0
        Me.lblTitreSoldeDebitCloture.Text = "Débit"
        '
        'lblTitreSoldeCreditCloture
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreSoldeCreditCloture.Appearance = Appearance9
        Me.lblTitreSoldeCreditCloture.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSoldeCreditCloture.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreSoldeCreditCloture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSoldeCreditCloture.Location = New System.Drawing.Point(145, 20)
        Me.lblTitreSoldeCreditCloture.Name = "lblTitreSoldeCreditCloture"
        Me.lblTitreSoldeCreditCloture.Size = New System.Drawing.Size(40, 16)
        Me.lblTitreSoldeCreditCloture.TabIndex = 0
        Me.lblTitreSoldeCreditCloture.Text = "Crédit"
        '
        'txtSoldeCreditCloture
        '
        Appearance10.BackColor = System.Drawing.Color.White
        Appearance10.BackColorDisabled = System.Drawing.Color.White
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Right"
        Me.txtSoldeCreditCloture.Appearance = Appearance10
        Me.txtSoldeCreditCloture.BackColor = System.Drawing.Color.White
        Me.txtSoldeCreditCloture.Enabled = False
        Me.txtSoldeCreditCloture.Location = New System.Drawing.Point(190, 17)
        Me.txtSoldeCreditCloture.Name = "txtSoldeCreditCloture"
        Me.txtSoldeCreditCloture.Size = New System.Drawing.Size(87, 22)
        Me.txtSoldeCreditCloture.TabIndex = 0
        Me.txtSoldeCreditCloture.Text = "0"
        '
        'grpMouvementsCloture
        '
        Me.grpMouvementsCloture.BackColor = System.Drawing.Color.Transparent
        Me.grpMouvementsCloture.Controls.Add(Me.txtMouvementDebitCloture)
        Me.grpMouvementsCloture.Controls.Add(Me.txtMouvementCreditCloture)
        Me.grpMouvementsCloture.Controls.Add(Me.lblTitreMouvementCreditCloture)
        Me.grpMouvementsCloture.Controls.Add(Me.lblTitreMouvementDebitCloture)
        Me.grpMouvementsCloture.Location = New System.Drawing.Point(302, 499)
        Me.grpMouvementsCloture.Name = "grpMouvementsCloture"
        Me.grpMouvementsCloture.Size = New System.Drawing.Size(288, 47)
        Me.grpMouvementsCloture.TabIndex = 4
        Me.grpMouvementsCloture.TabStop = False
        Me.grpMouvementsCloture.Text = "Total mouvements"
        '
        'txtMouvementDebitCloture
        '
        Appearance11.BackColor = System.Drawing.Color.White
        Appearance11.BackColorDisabled = System.Drawing.Color.White
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Right"
        Me.txtMouvementDebitCloture.Appearance = Appearance11
        Me.txtMouvementDebitCloture.BackColor = System.Drawing.Color.White
        Me.txtMouvementDebitCloture.Enabled = False
        Me.txtMouvementDebitCloture.Location = New System.Drawing.Point(46, 18)
        Me.txtMouvementDebitCloture.Name = "txtMouvementDebitCloture"
        Me.txtMouvementDebitCloture.Size = New System.Drawing.Size(87, 22)
        Me.txtMouvementDebitCloture.TabIndex = 0
        Me.txtMouvementDebitCloture.Text = "0"
        '
        'txtMouvementCreditCloture
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BackColorDisabled = System.Drawing.Color.White
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Right"
        Me.txtMouvementCreditCloture.Appearance = Appearance2
        Me.txtMouvementCreditCloture.BackColor = System.Drawing.Color.White
        Me.txtMouvementCreditCloture.Enabled = False
        Me.txtMouvementCreditCloture.Location = New System.Drawing.Point(190, 18)
        Me.txtMouvementCreditCloture.Name = "txtMouvementCreditCloture"
        Me.txtMouvementCreditCloture.Size = New System.Drawing.Size(87, 22)
        Me.txtMouvementCreditCloture.TabIndex = 0
        Me.txtMouvementCreditCloture.Text = "0"
        '
        'lblTitreMouvementCreditCloture
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreMouvementCreditCloture.Appearance = Appearance3
        Me.lblTitreMouvementCreditCloture.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMouvementCreditCloture.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMouvementCreditCloture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMouvementCreditCloture.Location = New System.Drawing.Point(146, 21)
        Me.lblTitreMouvementCreditCloture.Name = "lblTitreMouvementCreditCloture"
        Me.lblTitreMouvementCreditCloture.Size = New System.Drawing.Size(40, 16)
        Me.lblTitreMouvementCreditCloture.TabIndex = 0
        Me.lblTitreMouvementCreditCloture.Text = "Crédit"
        '
        'lblTitreMouvementDebitCloture
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreMouvementDebitCloture.Appearance = Appearance4
        Me.lblTitreMouvementDebitCloture.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMouvementDebitCloture.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMouvementDebitCloture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMouvementDebitCloture.Location = New System.Drawing.Point(9, 21)
        Me.lblTitreMouvementDebitCloture.Name = "lblTitreMouvementDebitCloture"
        Me.lblTitreMouvementDebitCloture.Size = New System.Drawing.Size(40, 16)
        Me.lblTitreMouvementDebitCloture.TabIndex = 0
        Me.lblTitreMouvementDebitCloture.Text = "Débit"
        '
        'grdBalanceCloture
        '
        Me.grdBalanceCloture.ActiveCell = Nothing
        Me.grdBalanceCloture.ActiveRow = Nothing
        Me.grdBalanceCloture.AfficheAucuneDonnee = True
        Me.grdBalanceCloture.AfficheExpand = True
        Me.grdBalanceCloture.AfficheExportExcel = True
        Me.grdBalanceCloture.AfficheExportMail = False
        Me.grdBalanceCloture.AfficheImprimer = True
        Me.grdBalanceCloture.AfficheLigneActive = False
        Me.grdBalanceCloture.AfficheNbLigne = True
        Me.grdBalanceCloture.AfficheNbSelect = False
        Me.grdBalanceCloture.AfficheRecherche = True
        Me.grdBalanceCloture.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdBalanceCloture.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdBalanceCloture.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBalanceCloture.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdBalanceCloture.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdBalanceCloture.ColonneSelect = Nothing
        Me.grdBalanceCloture.ColToSearch = Nothing
        Me.grdBalanceCloture.ColumnsSortedByValue = CType(resources.GetObject("grdBalanceCloture.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBalanceCloture.CreationFilter = Nothing
        Me.grdBalanceCloture.DataErrorCellAppearance = Appearance5
        Me.grdBalanceCloture.DataSource = Nothing
        Me.grdBalanceCloture.DefaultRowHeight = -1
        Me.grdBalanceCloture.ExpandDetail = True
        Me.grdBalanceCloture.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdBalanceCloture.LigneActive = 0
        Me.grdBalanceCloture.Location = New System.Drawing.Point(10, 119)
        Me.grdBalanceCloture.MarqueeText = ""
        Me.grdBalanceCloture.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdBalanceCloture.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
        Me.grdBalanceCloture.Name = "grdBalanceCloture"
        Me.grdBalanceCloture.NbSelect = 0
        Me.grdBalanceCloture.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBalanceCloture.RowSelectorWidth = 0
        Me.grdBalanceCloture.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdBalanceCloture.RowSpacingBefore = -1
        Me.grdBalanceCloture.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBalanceCloture.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBalanceCloture.Size = New System.Drawing.Size(914, 374)
        Me.grdBalanceCloture.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBalanceCloture.TabIndex = 3
        Me.grdBalanceCloture.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBalanceCloture.Text = "Balance générale cumulée du mois"
        Me.grdBalanceCloture.ToolTipText = ""
        Me.grdBalanceCloture.UnSelectRow = True
        Me.grdBalanceCloture.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpClotureMois
        '
        Me.grpClotureMois.BackColor = System.Drawing.Color.Transparent
        Me.grpClotureMois.Controls.Add(Me.cboMois)
        Me.grpClotureMois.Controls.Add(Me.cmdCloturer)
        Me.grpClotureMois.Controls.Add(Me.cmdVerifier)
        Me.grpClotureMois.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpClotureMois.Location = New System.Drawing.Point(10, 43)
        Me.grpClotureMois.Name = "grpClotureMois"
        Me.grpClotureMois.Size = New System.Drawing.Size(425, 57)
        Me.grpClotureMois.TabIndex = 2
        Me.grpClotureMois.TabStop = False
        Me.grpClotureMois.Text = "Mois"
        '
        'cboMois
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMois.Appearance = Appearance1
        Me.cboMois.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMois.Location = New System.Drawing.Point(27, 22)
        Me.cboMois.Name = "cboMois"
        Me.cboMois.Size = New System.Drawing.Size(131, 22)
        Me.cboMois.TabIndex = 1
        '
        'cmdCloturer
        '
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        Appearance14.TextHAlignAsString = "Right"
        Me.cmdCloturer.Appearance = Appearance14
        Me.cmdCloturer.BackColor = System.Drawing.Color.Transparent
        Me.cmdCloturer.ImageSize = New System.Drawing.Size(14, 14)
        Me.cmdCloturer.Location = New System.Drawing.Point(320, 15)
        Me.cmdCloturer.Name = "cmdCloturer"
        Me.cmdCloturer.Size = New System.Drawing.Size(78, 33)
        Me.cmdCloturer.TabIndex = 6
        Me.cmdCloturer.Text = "Clôturer"
        '
        'cmdVerifier
        '
        Me.cmdVerifier.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVerifier.ImageSize = New System.Drawing.Size(14, 14)
        Me.cmdVerifier.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdVerifier.Location = New System.Drawing.Point(202, 20)
        Me.cmdVerifier.Name = "cmdVerifier"
        Me.cmdVerifier.Size = New System.Drawing.Size(78, 26)
        Me.cmdVerifier.TabIndex = 2
        Me.cmdVerifier.Text = "Vérifier"
        '
        'lblTitreCloture
        '
        Me.lblTitreCloture.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCloture.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCloture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCloture.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreCloture.Name = "lblTitreCloture"
        Me.lblTitreCloture.Size = New System.Drawing.Size(231, 24)
        Me.lblTitreCloture.TabIndex = 0
        Me.lblTitreCloture.Text = "Clôture de mois"
        '
        'tabPageHisto
        '
        Me.tabPageHisto.Controls.Add(Me.grdBalanceHisto)
        Me.tabPageHisto.Controls.Add(Me.cmdDuplicata)
        Me.tabPageHisto.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageHisto.Controls.Add(Me.grdBFM)
        Me.tabPageHisto.Location = New System.Drawing.Point(2, 34)
        Me.tabPageHisto.Name = "tabPageHisto"
        Me.tabPageHisto.Size = New System.Drawing.Size(933, 554)
        '
        'grdBalanceHisto
        '
        Me.grdBalanceHisto.ActiveCell = Nothing
        Me.grdBalanceHisto.ActiveRow = Nothing
        Me.grdBalanceHisto.AfficheAucuneDonnee = False
        Me.grdBalanceHisto.AfficheExpand = True
        Me.grdBalanceHisto.AfficheExportExcel = True
        Me.grdBalanceHisto.AfficheExportMail = False
        Me.grdBalanceHisto.AfficheImprimer = True
        Me.grdBalanceHisto.AfficheLigneActive = False
        Me.grdBalanceHisto.AfficheNbLigne = True
        Me.grdBalanceHisto.AfficheNbSelect = False
        Me.grdBalanceHisto.AfficheRecherche = True
        Me.grdBalanceHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdBalanceHisto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdBalanceHisto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBalanceHisto.BackColor = System.Drawing.SystemColors.Control
        Me.grdBalanceHisto.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdBalanceHisto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdBalanceHisto.ColonneSelect = Nothing
        Me.grdBalanceHisto.ColToSearch = Nothing
        Me.grdBalanceHisto.ColumnsSortedByValue = CType(resources.GetObject("grdBalanceHisto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBalanceHisto.CreationFilter = Nothing
        Me.grdBalanceHisto.DataErrorCellAppearance = Appearance12
        Me.grdBalanceHisto.DataSource = Nothing
        Me.grdBalanceHisto.DefaultRowHeight = -1
        Me.grdBalanceHisto.ExpandDetail = True
        Me.grdBalanceHisto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdBalanceHisto.LigneActive = 0
        Me.grdBalanceHisto.Location = New System.Drawing.Point(9, 243)
        Me.grdBalanceHisto.MarqueeText = ""
        Me.grdBalanceHisto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdBalanceHisto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
        Me.grdBalanceHisto.Name = "grdBalanceHisto"
        Me.grdBalanceHisto.NbSelect = 0
        Me.grdBalanceHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBalanceHisto.RowSelectorWidth = 0
        Me.grdBalanceHisto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdBalanceHisto.RowSpacingBefore = -1
        Me.grdBalanceHisto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBalanceHisto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBalanceHisto.Size = New System.Drawing.Size(918, 302)
        Me.grdBalanceHisto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBalanceHisto.TabIndex = 3
        Me.grdBalanceHisto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBalanceHisto.ToolTipText = ""
        Me.grdBalanceHisto.UnSelectRow = True
        Me.grdBalanceHisto.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdDuplicata
        '
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        Me.cmdDuplicata.Appearance = Appearance16
        Me.cmdDuplicata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDuplicata.Location = New System.Drawing.Point(523, 51)
        Me.cmdDuplicata.Name = "cmdDuplicata"
        Me.cmdDuplicata.Size = New System.Drawing.Size(78, 28)
        Me.cmdDuplicata.TabIndex = 2
        Me.cmdDuplicata.Text = "Duplicata"
        Me.cmdDuplicata.Visible = False
        '
        'lblTitreHistorique
        '
        Me.lblTitreHistorique.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHistorique.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHistorique.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHistorique.Name = "lblTitreHistorique"
        Me.lblTitreHistorique.Size = New System.Drawing.Size(464, 26)
        Me.lblTitreHistorique.TabIndex = 0
        Me.lblTitreHistorique.Text = "Historique des clôtures"
        '
        'grdBFM
        '
        Me.grdBFM.ActiveCell = Nothing
        Me.grdBFM.ActiveRow = Nothing
        Me.grdBFM.AfficheAucuneDonnee = False
        Me.grdBFM.AfficheExpand = False
        Me.grdBFM.AfficheExportExcel = False
        Me.grdBFM.AfficheExportMail = False
        Me.grdBFM.AfficheImprimer = False
        Me.grdBFM.AfficheLigneActive = False
        Me.grdBFM.AfficheNbLigne = True
        Me.grdBFM.AfficheNbSelect = False
        Me.grdBFM.AfficheRecherche = True
        Me.grdBFM.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdBFM.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdBFM.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBFM.BackColor = System.Drawing.SystemColors.Control
        Me.grdBFM.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdBFM.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdBFM.ColonneSelect = Nothing
        Me.grdBFM.ColToSearch = Nothing
        Me.grdBFM.ColumnsSortedByValue = CType(resources.GetObject("grdBFM.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBFM.CreationFilter = Nothing
        Me.grdBFM.DataErrorCellAppearance = Appearance13
        Me.grdBFM.DataSource = Nothing
        Me.grdBFM.DefaultRowHeight = -1
        Me.grdBFM.ExpandDetail = True
        Me.grdBFM.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdBFM.LigneActive = 0
        Me.grdBFM.Location = New System.Drawing.Point(12, 51)
        Me.grdBFM.MarqueeText = ""
        Me.grdBFM.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdBFM.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
        Me.grdBFM.Name = "grdBFM"
        Me.grdBFM.NbSelect = 0
        Me.grdBFM.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBFM.RowSelectorWidth = 0
        Me.grdBFM.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdBFM.RowSpacingBefore = -1
        Me.grdBFM.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBFM.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBFM.Size = New System.Drawing.Size(492, 177)
        Me.grdBFM.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBFM.TabIndex = 1
        Me.grdBFM.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBFM.ToolTipText = ""
        Me.grdBFM.UnSelectRow = True
        Me.grdBFM.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabCloture
        '
        Appearance15.FontData.BoldAsString = "True"
        Me.tabCloture.ActiveTabAppearance = Appearance15
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.tabCloture.Appearance = Appearance6
        Me.tabCloture.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.tabCloture.ClientAreaAppearance = Appearance17
        Me.tabCloture.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabCloture.Controls.Add(Me.tabPageBFM)
        Me.tabCloture.Controls.Add(Me.tabPageHisto)
        Me.tabCloture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCloture.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabCloture.Location = New System.Drawing.Point(0, 0)
        Me.tabCloture.MaximumSize = New System.Drawing.Size(945, 590)
        Me.tabCloture.MinTabWidth = 120
        Me.tabCloture.Name = "tabCloture"
        Appearance18.BackColor = System.Drawing.Color.White
        Appearance18.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance18.FontData.BoldAsString = "True"
        Appearance18.FontData.Name = "Trebuchet MS"
        Appearance18.FontData.SizeInPoints = 10.0!
        Me.tabCloture.SelectedTabAppearance = Appearance18
        Me.tabCloture.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabCloture.Size = New System.Drawing.Size(937, 590)
        Me.tabCloture.TabIndex = 1
        UltraTab1.Key = "Cloture"
        UltraTab1.TabPage = Me.tabPageBFM
        UltraTab1.Text = "Clôture"
        UltraTab2.Key = "Historique"
        UltraTab2.TabPage = Me.tabPageHisto
        UltraTab2.Text = "Historique"
        Me.tabCloture.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabCloture.TabSize = New System.Drawing.Size(0, 30)
        Me.tabCloture.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(933, 554)
        '
        'frmCloture
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(945, 620)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(945, 620)
        Me.Name = "frmCloture"
        Me.Text = "Clôture de mois"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageBFM.ResumeLayout(False)
        Me.grpSoldeCloture.ResumeLayout(False)
        Me.grpSoldeCloture.PerformLayout()
        CType(Me.txtSoldeDebitCloture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoldeCreditCloture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMouvementsCloture.ResumeLayout(False)
        Me.grpMouvementsCloture.PerformLayout()
        CType(Me.txtMouvementDebitCloture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMouvementCreditCloture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpClotureMois.ResumeLayout(False)
        Me.grpClotureMois.PerformLayout()
        CType(Me.cboMois, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageHisto.ResumeLayout(False)
        CType(Me.tabCloture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCloture.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageBFM As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grpSoldeCloture As System.Windows.Forms.GroupBox
    Friend WithEvents txtSoldeDebitCloture As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreSoldeDebitCloture As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSoldeCreditCloture As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSoldeCreditCloture As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents grpMouvementsCloture As System.Windows.Forms.GroupBox
    Friend WithEvents txtMouvementDebitCloture As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMouvementCreditCloture As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreMouvementCreditCloture As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMouvementDebitCloture As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdBalanceCloture As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpClotureMois As System.Windows.Forms.GroupBox
    Friend WithEvents cboMois As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmdVerifier As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreCloture As System.Windows.Forms.Label
    Friend WithEvents tabPageHisto As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdBalanceHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdDuplicata As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreHistorique As System.Windows.Forms.Label
    Friend WithEvents grdBFM As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdCloturer As VELRELIA.ControlsLook.TS_Bouton

End Class
