Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatELRETRA
#Region "Code généré par le Concepteur Windows Form "
    Inherits VELRELIA.Forms.FormTS

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents tabFondsSociaux As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TS_TabControl1 As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabStatELRETRA As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageStatELRETRA As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageStatELRETRAForfait As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdStatELRETRA As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsStatELRETRA As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cboPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents grdStatELRETRAForfait As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsStatELRETRAForfait As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatELRETRA))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageStatELRETRA = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grdStatELRETRA = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsStatELRETRA = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageStatELRETRAForfait = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        Me.grdStatELRETRAForfait = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsStatELRETRAForfait = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabFondsSociaux = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TS_TabControl1 = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabStatELRETRA = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageStatELRETRA.SuspendLayout()
        Me.tabPageStatELRETRAForfait.SuspendLayout()
        CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabStatELRETRA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStatELRETRA.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabStatELRETRA)
        Me.pnlForm.Size = New System.Drawing.Size(508, 566)
        Me.pnlForm.Controls.SetChildIndex(Me.tabStatELRETRA, 0)
        '
        'tabPageStatELRETRA
        '
        Me.tabPageStatELRETRA.Controls.Add(Me.grdStatELRETRA)
        Me.tabPageStatELRETRA.Controls.Add(Me.UltraLabel1)
        Me.tabPageStatELRETRA.Controls.Add(Me.BoutonsStatELRETRA)
        Me.tabPageStatELRETRA.Location = New System.Drawing.Point(2, 34)
        Me.tabPageStatELRETRA.Name = "tabPageStatELRETRA"
        Me.tabPageStatELRETRA.Size = New System.Drawing.Size(504, 530)
        '
        'grdStatELRETRA
        '
        Me.grdStatELRETRA.ActiveCell = Nothing
        Me.grdStatELRETRA.ActiveRow = Nothing
        Me.grdStatELRETRA.AfficheAucuneDonnee = False
        Me.grdStatELRETRA.AfficheExpand = False
        Me.grdStatELRETRA.AfficheExportExcel = False
        Me.grdStatELRETRA.AfficheExportMail = False
        Me.grdStatELRETRA.AfficheLigneActive = False
        Me.grdStatELRETRA.AfficheNbLigne = True
        Me.grdStatELRETRA.AfficheNbSelect = False
        Me.grdStatELRETRA.AfficheRecherche = False
        Me.grdStatELRETRA.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdStatELRETRA.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdStatELRETRA.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdStatELRETRA.BackColor = System.Drawing.SystemColors.Control
        Me.grdStatELRETRA.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdStatELRETRA.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdStatELRETRA.ColonneSelect = Nothing
        Me.grdStatELRETRA.ColToSearch = Nothing
        Me.grdStatELRETRA.ColumnsSortedByValue = CType(resources.GetObject("grdStatELRETRA.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdStatELRETRA.CreationFilter = Nothing
        Me.grdStatELRETRA.DataErrorCellAppearance = Appearance8
        Me.grdStatELRETRA.DataSource = Nothing
        Me.grdStatELRETRA.DefaultRowHeight = -1
        Me.grdStatELRETRA.ExpandDetail = True
        Me.grdStatELRETRA.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdStatELRETRA.LigneActive = 0
        Me.grdStatELRETRA.Location = New System.Drawing.Point(10, 54)
        Me.grdStatELRETRA.MarqueeText = ""
        Me.grdStatELRETRA.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Parcours
        Me.grdStatELRETRA.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Simple
        Me.grdStatELRETRA.Name = "grdStatELRETRA"
        Me.grdStatELRETRA.NbSelect = 0
        Me.grdStatELRETRA.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdStatELRETRA.RowSelectorWidth = 0
        Me.grdStatELRETRA.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdStatELRETRA.RowSpacingBefore = -1
        Me.grdStatELRETRA.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.VerticalAutoHorizontal
        Me.grdStatELRETRA.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdStatELRETRA.Size = New System.Drawing.Size(399, 465)
        Me.grdStatELRETRA.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdStatELRETRA.TabIndex = 26
        Me.grdStatELRETRA.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdStatELRETRA.ToolTipText = ""
        Me.grdStatELRETRA.UnSelectRow = True
        Me.grdStatELRETRA.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChange
        '
        'UltraLabel1
        '
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(10, 14)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(487, 24)
        Me.UltraLabel1.TabIndex = 25
        Me.UltraLabel1.Text = "Configuration des Taux de statistiques possibles"
        '
        'BoutonsStatELRETRA
        '
        Me.BoutonsStatELRETRA.Ajout = True
        Me.BoutonsStatELRETRA.AjoutEnabled = True
        Me.BoutonsStatELRETRA.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsStatELRETRA.Cancel = False
        Me.BoutonsStatELRETRA.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsStatELRETRA.Location = New System.Drawing.Point(415, 47)
        Me.BoutonsStatELRETRA.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Parcours
        Me.BoutonsStatELRETRA.Modification = True
        Me.BoutonsStatELRETRA.ModificationEnabled = True
        Me.BoutonsStatELRETRA.Name = "BoutonsStatELRETRA"
        Me.BoutonsStatELRETRA.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsStatELRETRA.Suppression = True
        Me.BoutonsStatELRETRA.SuppressionEnabled = True
        Me.BoutonsStatELRETRA.TabIndex = 27
        Me.BoutonsStatELRETRA.TextAjouter = "Ajouter"
        Me.BoutonsStatELRETRA.TextAnnuler = "Annuler"
        Me.BoutonsStatELRETRA.TextModifier = "Modifier"
        Me.BoutonsStatELRETRA.TextSupprimer = "Supprimer"
        '
        'tabPageStatELRETRAForfait
        '
        Me.tabPageStatELRETRAForfait.Controls.Add(Me.cboEtab)
        Me.tabPageStatELRETRAForfait.Controls.Add(Me.UltraLabel3)
        Me.tabPageStatELRETRAForfait.Controls.Add(Me.UltraLabel2)
        Me.tabPageStatELRETRAForfait.Controls.Add(Me.cmdImprimer)
        Me.tabPageStatELRETRAForfait.Controls.Add(Me.cboPeriode)
        Me.tabPageStatELRETRAForfait.Controls.Add(Me.grdStatELRETRAForfait)
        Me.tabPageStatELRETRAForfait.Controls.Add(Me.UltraLabel10)
        Me.tabPageStatELRETRAForfait.Controls.Add(Me.BoutonsStatELRETRAForfait)
        Me.tabPageStatELRETRAForfait.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageStatELRETRAForfait.Name = "tabPageStatELRETRAForfait"
        Me.tabPageStatELRETRAForfait.Size = New System.Drawing.Size(504, 530)
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(107, 38)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(302, 23)
        Me.cboEtab.TabIndex = 43
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'UltraLabel3
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance9
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(17, 43)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(84, 15)
        Me.UltraLabel3.TabIndex = 42
        Me.UltraLabel3.Text = "Etablissement"
        '
        'UltraLabel2
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance10
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(7, 73)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(94, 15)
        Me.UltraLabel2.TabIndex = 41
        Me.UltraLabel2.Text = "Période scolaire"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(415, 196)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 34)
        Me.cmdImprimer.TabIndex = 39
        '
        'cboPeriode
        '
        Me.cboPeriode.ActiveRow = Nothing
        Me.cboPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriode.Location = New System.Drawing.Point(107, 69)
        Me.cboPeriode.Name = "cboPeriode"
        Me.cboPeriode.SelectedRow = Nothing
        Me.cboPeriode.Size = New System.Drawing.Size(302, 23)
        Me.cboPeriode.TabIndex = 24
        Me.cboPeriode.Value = Nothing
        '
        'grdStatELRETRAForfait
        '
        Me.grdStatELRETRAForfait.ActiveCell = Nothing
        Me.grdStatELRETRAForfait.ActiveRow = Nothing
        Me.grdStatELRETRAForfait.AfficheAucuneDonnee = False
        Me.grdStatELRETRAForfait.AfficheExpand = True
        Me.grdStatELRETRAForfait.AfficheExportExcel = False
        Me.grdStatELRETRAForfait.AfficheExportMail = False
        Me.grdStatELRETRAForfait.AfficheLigneActive = False
        Me.grdStatELRETRAForfait.AfficheNbLigne = True
        Me.grdStatELRETRAForfait.AfficheNbSelect = False
        Me.grdStatELRETRAForfait.AfficheRecherche = False
        Me.grdStatELRETRAForfait.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdStatELRETRAForfait.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdStatELRETRAForfait.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdStatELRETRAForfait.BackColor = System.Drawing.SystemColors.Control
        Me.grdStatELRETRAForfait.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdStatELRETRAForfait.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdStatELRETRAForfait.ColonneSelect = Nothing
        Me.grdStatELRETRAForfait.ColToSearch = Nothing
        Me.grdStatELRETRAForfait.ColumnsSortedByValue = CType(resources.GetObject("grdStatELRETRAForfait.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdStatELRETRAForfait.CreationFilter = Nothing
        Me.grdStatELRETRAForfait.DataErrorCellAppearance = Appearance11
        Me.grdStatELRETRAForfait.DataSource = Nothing
        Me.grdStatELRETRAForfait.DefaultRowHeight = -1
        Me.grdStatELRETRAForfait.ExpandDetail = True
        Me.grdStatELRETRAForfait.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdStatELRETRAForfait.LigneActive = 0
        Me.grdStatELRETRAForfait.Location = New System.Drawing.Point(10, 102)
        Me.grdStatELRETRAForfait.MarqueeText = ""
        Me.grdStatELRETRAForfait.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Parcours
        Me.grdStatELRETRAForfait.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Simple
        Me.grdStatELRETRAForfait.Name = "grdStatELRETRAForfait"
        Me.grdStatELRETRAForfait.NbSelect = 0
        Me.grdStatELRETRAForfait.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdStatELRETRAForfait.RowSelectorWidth = 0
        Me.grdStatELRETRAForfait.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdStatELRETRAForfait.RowSpacingBefore = -1
        Me.grdStatELRETRAForfait.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.VerticalAutoHorizontal
        Me.grdStatELRETRAForfait.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdStatELRETRAForfait.Size = New System.Drawing.Size(399, 417)
        Me.grdStatELRETRAForfait.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdStatELRETRAForfait.TabIndex = 21
        Me.grdStatELRETRAForfait.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdStatELRETRAForfait.ToolTipText = ""
        Me.grdStatELRETRAForfait.UnSelectRow = True
        Me.grdStatELRETRAForfait.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChange
        '
        'UltraLabel10
        '
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel10.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel10.Location = New System.Drawing.Point(10, 8)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(515, 24)
        Me.UltraLabel10.TabIndex = 20
        Me.UltraLabel10.Text = "Valeur des taux par forfait pour les statistiques"
        '
        'BoutonsStatELRETRAForfait
        '
        Me.BoutonsStatELRETRAForfait.Ajout = False
        Me.BoutonsStatELRETRAForfait.AjoutEnabled = False
        Me.BoutonsStatELRETRAForfait.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsStatELRETRAForfait.Cancel = False
        Me.BoutonsStatELRETRAForfait.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsStatELRETRAForfait.Location = New System.Drawing.Point(415, 95)
        Me.BoutonsStatELRETRAForfait.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Parcours
        Me.BoutonsStatELRETRAForfait.Modification = True
        Me.BoutonsStatELRETRAForfait.ModificationEnabled = True
        Me.BoutonsStatELRETRAForfait.Name = "BoutonsStatELRETRAForfait"
        Me.BoutonsStatELRETRAForfait.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsStatELRETRAForfait.Suppression = False
        Me.BoutonsStatELRETRAForfait.SuppressionEnabled = False
        Me.BoutonsStatELRETRAForfait.TabIndex = 22
        Me.BoutonsStatELRETRAForfait.TextAjouter = "Ajouter"
        Me.BoutonsStatELRETRAForfait.TextAnnuler = "Annuler"
        Me.BoutonsStatELRETRAForfait.TextModifier = "Modifier"
        Me.BoutonsStatELRETRAForfait.TextSupprimer = "Supprimer"
        '
        'tabFondsSociaux
        '
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalReflective
        Me.tabFondsSociaux.Appearance = Appearance12
        Me.tabFondsSociaux.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalWithThemeBackground
        Me.tabFondsSociaux.ClientAreaAppearance = Appearance13
        Me.tabFondsSociaux.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabFondsSociaux.Location = New System.Drawing.Point(0, 0)
        Me.tabFondsSociaux.Name = "tabFondsSociaux"
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.FontData.Name = "Trebuchet MS"
        Appearance2.FontData.SizeInPoints = 10.0!
        Me.tabFondsSociaux.SelectedTabAppearance = Appearance2
        Me.tabFondsSociaux.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabFondsSociaux.Size = New System.Drawing.Size(200, 100)
        Me.tabFondsSociaux.TabIndex = 0
        Me.tabFondsSociaux.TabSize = New System.Drawing.Size(0, 30)
        Me.tabFondsSociaux.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(196, 77)
        '
        'TS_TabControl1
        '
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalReflective
        Me.TS_TabControl1.Appearance = Appearance3
        Me.TS_TabControl1.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalWithThemeBackground
        Me.TS_TabControl1.ClientAreaAppearance = Appearance4
        Me.TS_TabControl1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.TS_TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TS_TabControl1.Name = "TS_TabControl1"
        Appearance5.BackColor = System.Drawing.Color.White
        Appearance5.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.FontData.Name = "Trebuchet MS"
        Appearance5.FontData.SizeInPoints = 10.0!
        Me.TS_TabControl1.SelectedTabAppearance = Appearance5
        Me.TS_TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.TS_TabControl1.Size = New System.Drawing.Size(200, 100)
        Me.TS_TabControl1.TabIndex = 0
        Me.TS_TabControl1.TabSize = New System.Drawing.Size(0, 30)
        Me.TS_TabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(196, 77)
        '
        'tabStatELRETRA
        '
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalReflective
        Me.tabStatELRETRA.Appearance = Appearance6
        Me.tabStatELRETRA.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalWithThemeBackground
        Me.tabStatELRETRA.ClientAreaAppearance = Appearance7
        Me.tabStatELRETRA.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tabStatELRETRA.Controls.Add(Me.tabPageStatELRETRA)
        Me.tabStatELRETRA.Controls.Add(Me.tabPageStatELRETRAForfait)
        Me.tabStatELRETRA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabStatELRETRA.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabStatELRETRA.Location = New System.Drawing.Point(0, 0)
        Me.tabStatELRETRA.MinTabWidth = 180
        Me.tabStatELRETRA.Name = "tabStatELRETRA"
        Appearance1.FontData.BoldAsString = "True"
        Me.tabStatELRETRA.SelectedTabAppearance = Appearance1
        Me.tabStatELRETRA.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tabStatELRETRA.Size = New System.Drawing.Size(508, 566)
        Me.tabStatELRETRA.TabIndex = 3
        UltraTab1.Key = "StatELRETRA"
        UltraTab1.TabPage = Me.tabPageStatELRETRA
        UltraTab1.Text = "Liste des taux"
        UltraTab2.Key = "StatELRETRAForfait"
        UltraTab2.TabPage = Me.tabPageStatELRETRAForfait
        UltraTab2.Text = "Valeur des taux par forfait"
        Me.tabStatELRETRA.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabStatELRETRA.TabSize = New System.Drawing.Size(0, 30)
        Me.tabStatELRETRA.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(504, 530)
        '
        'frmStatELRETRA
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(516, 595)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(516, 595)
        Me.Name = "frmStatELRETRA"
        Me.Text = "Statistiques des droits constatés"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageStatELRETRA.ResumeLayout(False)
        Me.tabPageStatELRETRAForfait.ResumeLayout(False)
        Me.tabPageStatELRETRAForfait.PerformLayout()
        CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabStatELRETRA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStatELRETRA.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
