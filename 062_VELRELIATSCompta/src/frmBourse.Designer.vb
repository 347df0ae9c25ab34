<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBourse
	Inherits VELRELIA.Forms.FormTS

	'Form remplace la méthode Dispose pour nettoyer la liste des composants.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBourse))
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
		Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
		Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
		Me.tabPageBourse = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
		Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
		Me.BoutonsBourseTaux = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
		Me.grdBourseTaux = New VELRELIA.ControlsLook.TS_Grid
		Me.grdBoursePart = New VELRELIA.ControlsLook.TS_Grid
		Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
		Me.BoutonsBoursePart = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
		Me.tabPageBoursePeriode = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
		Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
		Me.cmdRappelTauxPeriodePrecedente = New Infragistics.Win.Misc.UltraButton
		Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
		Me.BoutonsBourseTauxPeriode = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
		Me.grdBourseTauxPeriode = New VELRELIA.ControlsLook.TS_Grid
		Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
		Me.cboFiltrePeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
		Me.grdBoursePartPeriode = New VELRELIA.ControlsLook.TS_Grid
		Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
		Me.cmdRappelPartPeriodePrecedente = New Infragistics.Win.Misc.UltraButton
		Me.BoutonsBoursePartPeriode = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
		Me.tabFondsSociaux = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
		Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
		Me.TS_TabControl1 = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
		Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
		Me.tabBourse = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
		Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
		Me.pnlForm.SuspendLayout()
		Me.tabPageBourse.SuspendLayout()
		Me.tabPageBoursePeriode.SuspendLayout()
		CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tabBourse, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabBourse.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnlForm
		'
		Me.pnlForm.Controls.Add(Me.tabBourse)
		Me.pnlForm.Size = New System.Drawing.Size(755, 501)
		Me.pnlForm.Controls.SetChildIndex(Me.tabBourse, 0)
		'
		'tabPageBourse
		'
		Me.tabPageBourse.Controls.Add(Me.UltraLabel3)
		Me.tabPageBourse.Controls.Add(Me.UltraLabel2)
		Me.tabPageBourse.Controls.Add(Me.BoutonsBourseTaux)
		Me.tabPageBourse.Controls.Add(Me.grdBourseTaux)
		Me.tabPageBourse.Controls.Add(Me.grdBoursePart)
		Me.tabPageBourse.Controls.Add(Me.UltraLabel1)
		Me.tabPageBourse.Controls.Add(Me.BoutonsBoursePart)
		Me.tabPageBourse.Location = New System.Drawing.Point(-10000, -10000)
		Me.tabPageBourse.Name = "tabPageBourse"
		Me.tabPageBourse.Size = New System.Drawing.Size(751, 465)
		'
		'UltraLabel3
		'
		Me.UltraLabel3.Location = New System.Drawing.Point(10, 63)
		Me.UltraLabel3.Name = "UltraLabel3"
		Me.UltraLabel3.Size = New System.Drawing.Size(208, 21)
		Me.UltraLabel3.TabIndex = 31
		Me.UltraLabel3.Text = "Configuration des Parts (Lycée)"
		'
		'UltraLabel2
		'
		Me.UltraLabel2.Location = New System.Drawing.Point(10, 267)
		Me.UltraLabel2.Name = "UltraLabel2"
		Me.UltraLabel2.Size = New System.Drawing.Size(208, 21)
		Me.UltraLabel2.TabIndex = 30
		Me.UltraLabel2.Text = "Configuration des Taux (Collège)"
		'
		'BoutonsBourseTaux
		'
		Me.BoutonsBourseTaux.Ajout = True
		Me.BoutonsBourseTaux.AjoutEnabled = True
		Me.BoutonsBourseTaux.BackColor = System.Drawing.Color.Transparent
		Me.BoutonsBourseTaux.Cancel = False
		Me.BoutonsBourseTaux.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.BoutonsBourseTaux.Location = New System.Drawing.Point(598, 281)
		Me.BoutonsBourseTaux.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
		Me.BoutonsBourseTaux.Modification = True
		Me.BoutonsBourseTaux.ModificationEnabled = True
		Me.BoutonsBourseTaux.Name = "BoutonsBourseTaux"
		Me.BoutonsBourseTaux.Size = New System.Drawing.Size(78, 105)
		Me.BoutonsBourseTaux.Suppression = True
		Me.BoutonsBourseTaux.SuppressionEnabled = True
		Me.BoutonsBourseTaux.TabIndex = 29
		Me.BoutonsBourseTaux.TextAjouter = "Ajouter"
		Me.BoutonsBourseTaux.TextAnnuler = "Annuler"
		Me.BoutonsBourseTaux.TextModifier = "Modifier"
		Me.BoutonsBourseTaux.TextSupprimer = "Supprimer"
		'
		'grdBourseTaux
		'
		Me.grdBourseTaux.ActiveCell = Nothing
		Me.grdBourseTaux.ActiveRow = Nothing
		Me.grdBourseTaux.AfficheAucuneDonnee = False
		Me.grdBourseTaux.AfficheExpand = False
		Me.grdBourseTaux.AfficheExportExcel = False
		Me.grdBourseTaux.AfficheExportMail = False
		Me.grdBourseTaux.AfficheLigneActive = False
		Me.grdBourseTaux.AfficheNbLigne = True
		Me.grdBourseTaux.AfficheNbSelect = False
		Me.grdBourseTaux.AfficheRecherche = False
		Me.grdBourseTaux.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
		Me.grdBourseTaux.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
		Me.grdBourseTaux.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
		Me.grdBourseTaux.BackColor = System.Drawing.SystemColors.Control
		Me.grdBourseTaux.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
		Me.grdBourseTaux.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
		Me.grdBourseTaux.ColonneSelect = Nothing
		Me.grdBourseTaux.ColToSearch = Nothing
		Me.grdBourseTaux.ColumnsSortedByValue = CType(resources.GetObject("grdBourseTaux.ColumnsSortedByValue"), System.Collections.ArrayList)
		Me.grdBourseTaux.CreationFilter = Nothing
		Me.grdBourseTaux.DataErrorCellAppearance = Appearance3
		Me.grdBourseTaux.DataSource = Nothing
		Me.grdBourseTaux.DefaultRowHeight = -1
		Me.grdBourseTaux.ExpandDetail = True
		Me.grdBourseTaux.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
		Me.grdBourseTaux.LigneActive = 0
		Me.grdBourseTaux.Location = New System.Drawing.Point(10, 289)
		Me.grdBourseTaux.MarqueeText = ""
		Me.grdBourseTaux.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
		Me.grdBourseTaux.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
		Me.grdBourseTaux.Name = "grdBourseTaux"
		Me.grdBourseTaux.NbSelect = 0
		Me.grdBourseTaux.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
		Me.grdBourseTaux.RowSelectorWidth = 0
		Me.grdBourseTaux.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
		Me.grdBourseTaux.RowSpacingBefore = -1
		Me.grdBourseTaux.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdBourseTaux.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
		Me.grdBourseTaux.Size = New System.Drawing.Size(577, 161)
		Me.grdBourseTaux.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
		Me.grdBourseTaux.TabIndex = 28
		Me.grdBourseTaux.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdBourseTaux.ToolTipText = ""
		Me.grdBourseTaux.UnSelectRow = True
		Me.grdBourseTaux.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'grdBoursePart
		'
		Me.grdBoursePart.ActiveCell = Nothing
		Me.grdBoursePart.ActiveRow = Nothing
		Me.grdBoursePart.AfficheAucuneDonnee = False
		Me.grdBoursePart.AfficheExpand = False
		Me.grdBoursePart.AfficheExportExcel = False
		Me.grdBoursePart.AfficheExportMail = False
		Me.grdBoursePart.AfficheLigneActive = False
		Me.grdBoursePart.AfficheNbLigne = True
		Me.grdBoursePart.AfficheNbSelect = False
		Me.grdBoursePart.AfficheRecherche = False
		Me.grdBoursePart.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
		Me.grdBoursePart.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
		Me.grdBoursePart.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
		Me.grdBoursePart.BackColor = System.Drawing.SystemColors.Control
		Me.grdBoursePart.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
		Me.grdBoursePart.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
		Me.grdBoursePart.ColonneSelect = Nothing
		Me.grdBoursePart.ColToSearch = Nothing
		Me.grdBoursePart.ColumnsSortedByValue = CType(resources.GetObject("grdBoursePart.ColumnsSortedByValue"), System.Collections.ArrayList)
		Me.grdBoursePart.CreationFilter = Nothing
		Me.grdBoursePart.DataErrorCellAppearance = Appearance4
		Me.grdBoursePart.DataSource = Nothing
		Me.grdBoursePart.DefaultRowHeight = -1
		Me.grdBoursePart.ExpandDetail = True
		Me.grdBoursePart.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
		Me.grdBoursePart.LigneActive = 0
		Me.grdBoursePart.Location = New System.Drawing.Point(10, 85)
		Me.grdBoursePart.MarqueeText = ""
		Me.grdBoursePart.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
		Me.grdBoursePart.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
		Me.grdBoursePart.Name = "grdBoursePart"
		Me.grdBoursePart.NbSelect = 0
		Me.grdBoursePart.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
		Me.grdBoursePart.RowSelectorWidth = 0
		Me.grdBoursePart.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
		Me.grdBoursePart.RowSpacingBefore = -1
		Me.grdBoursePart.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdBoursePart.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
		Me.grdBoursePart.Size = New System.Drawing.Size(577, 161)
		Me.grdBoursePart.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
		Me.grdBoursePart.TabIndex = 26
		Me.grdBoursePart.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdBoursePart.ToolTipText = ""
		Me.grdBoursePart.UnSelectRow = True
		Me.grdBoursePart.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'UltraLabel1
		'
		Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
		Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!)
		Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.UltraLabel1.Location = New System.Drawing.Point(10, 14)
		Me.UltraLabel1.Name = "UltraLabel1"
		Me.UltraLabel1.Size = New System.Drawing.Size(269, 24)
		Me.UltraLabel1.TabIndex = 25
		Me.UltraLabel1.Text = "Configuration des Bourses"
		'
		'BoutonsBoursePart
		'
		Me.BoutonsBoursePart.Ajout = True
		Me.BoutonsBoursePart.AjoutEnabled = True
		Me.BoutonsBoursePart.BackColor = System.Drawing.Color.Transparent
		Me.BoutonsBoursePart.Cancel = False
		Me.BoutonsBoursePart.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.BoutonsBoursePart.Location = New System.Drawing.Point(598, 77)
		Me.BoutonsBoursePart.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
		Me.BoutonsBoursePart.Modification = True
		Me.BoutonsBoursePart.ModificationEnabled = True
		Me.BoutonsBoursePart.Name = "BoutonsBoursePart"
		Me.BoutonsBoursePart.Size = New System.Drawing.Size(78, 104)
		Me.BoutonsBoursePart.Suppression = True
		Me.BoutonsBoursePart.SuppressionEnabled = True
		Me.BoutonsBoursePart.TabIndex = 27
		Me.BoutonsBoursePart.TextAjouter = "Ajouter"
		Me.BoutonsBoursePart.TextAnnuler = "Annuler"
		Me.BoutonsBoursePart.TextModifier = "Modifier"
		Me.BoutonsBoursePart.TextSupprimer = "Supprimer"
		'
		'tabPageBoursePeriode
		'
		Me.tabPageBoursePeriode.Controls.Add(Me.cboImprimante)
		Me.tabPageBoursePeriode.Controls.Add(Me.cmdImprimer)
		Me.tabPageBoursePeriode.Controls.Add(Me.cmdRappelTauxPeriodePrecedente)
		Me.tabPageBoursePeriode.Controls.Add(Me.UltraLabel5)
		Me.tabPageBoursePeriode.Controls.Add(Me.BoutonsBourseTauxPeriode)
		Me.tabPageBoursePeriode.Controls.Add(Me.grdBourseTauxPeriode)
		Me.tabPageBoursePeriode.Controls.Add(Me.UltraLabel4)
		Me.tabPageBoursePeriode.Controls.Add(Me.cboFiltrePeriode)
		Me.tabPageBoursePeriode.Controls.Add(Me.grdBoursePartPeriode)
		Me.tabPageBoursePeriode.Controls.Add(Me.UltraLabel10)
		Me.tabPageBoursePeriode.Controls.Add(Me.cmdRappelPartPeriodePrecedente)
		Me.tabPageBoursePeriode.Controls.Add(Me.BoutonsBoursePartPeriode)
		Me.tabPageBoursePeriode.Location = New System.Drawing.Point(2, 34)
		Me.tabPageBoursePeriode.Name = "tabPageBoursePeriode"
		Me.tabPageBoursePeriode.Size = New System.Drawing.Size(751, 465)
		'
		'cboImprimante
		'
		Me.cboImprimante.BackColor = System.Drawing.SystemColors.Control
		Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboImprimante.Location = New System.Drawing.Point(348, 52)
		Me.cboImprimante.Name = "cboImprimante"
		Me.cboImprimante.PrinterName = ""
		Me.cboImprimante.PrinterSelectedIsDefault = False
		Me.cboImprimante.Size = New System.Drawing.Size(239, 24)
		Me.cboImprimante.TabIndex = 40
		'
		'cmdImprimer
		'
		Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
		Me.cmdImprimer.Location = New System.Drawing.Point(598, 44)
		Me.cmdImprimer.Name = "cmdImprimer"
		Me.cmdImprimer.Size = New System.Drawing.Size(78, 34)
		Me.cmdImprimer.TabIndex = 39
		'
		'cmdRappelTauxPeriodePrecedente
		'
		Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
		Me.cmdRappelTauxPeriodePrecedente.Appearance = Appearance5
		Me.cmdRappelTauxPeriodePrecedente.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
		Me.cmdRappelTauxPeriodePrecedente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRappelTauxPeriodePrecedente.Location = New System.Drawing.Point(593, 423)
		Me.cmdRappelTauxPeriodePrecedente.Name = "cmdRappelTauxPeriodePrecedente"
		Me.cmdRappelTauxPeriodePrecedente.Size = New System.Drawing.Size(159, 28)
		Me.cmdRappelTauxPeriodePrecedente.TabIndex = 36
		Me.cmdRappelTauxPeriodePrecedente.Text = "Idem période précédente"
		Me.cmdRappelTauxPeriodePrecedente.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
		'
		'UltraLabel5
		'
		Me.UltraLabel5.Location = New System.Drawing.Point(10, 267)
		Me.UltraLabel5.Name = "UltraLabel5"
		Me.UltraLabel5.Size = New System.Drawing.Size(208, 21)
		Me.UltraLabel5.TabIndex = 35
		Me.UltraLabel5.Text = "Montant des Taux (Collège)"
		'
		'BoutonsBourseTauxPeriode
		'
		Me.BoutonsBourseTauxPeriode.Ajout = False
		Me.BoutonsBourseTauxPeriode.AjoutEnabled = False
		Me.BoutonsBourseTauxPeriode.BackColor = System.Drawing.Color.Transparent
		Me.BoutonsBourseTauxPeriode.Cancel = False
		Me.BoutonsBourseTauxPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.BoutonsBourseTauxPeriode.Location = New System.Drawing.Point(598, 281)
		Me.BoutonsBourseTauxPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
		Me.BoutonsBourseTauxPeriode.Modification = True
		Me.BoutonsBourseTauxPeriode.ModificationEnabled = True
		Me.BoutonsBourseTauxPeriode.Name = "BoutonsBourseTauxPeriode"
		Me.BoutonsBourseTauxPeriode.Size = New System.Drawing.Size(78, 95)
		Me.BoutonsBourseTauxPeriode.Suppression = False
		Me.BoutonsBourseTauxPeriode.SuppressionEnabled = False
		Me.BoutonsBourseTauxPeriode.TabIndex = 34
		Me.BoutonsBourseTauxPeriode.TextAjouter = "Ajouter"
		Me.BoutonsBourseTauxPeriode.TextAnnuler = "Annuler"
		Me.BoutonsBourseTauxPeriode.TextModifier = "Modifier"
		Me.BoutonsBourseTauxPeriode.TextSupprimer = "Supprimer"
		'
		'grdBourseTauxPeriode
		'
		Me.grdBourseTauxPeriode.ActiveCell = Nothing
		Me.grdBourseTauxPeriode.ActiveRow = Nothing
		Me.grdBourseTauxPeriode.AfficheAucuneDonnee = False
		Me.grdBourseTauxPeriode.AfficheExpand = False
		Me.grdBourseTauxPeriode.AfficheExportExcel = False
		Me.grdBourseTauxPeriode.AfficheExportMail = False
		Me.grdBourseTauxPeriode.AfficheLigneActive = False
		Me.grdBourseTauxPeriode.AfficheNbLigne = True
		Me.grdBourseTauxPeriode.AfficheNbSelect = False
		Me.grdBourseTauxPeriode.AfficheRecherche = False
		Me.grdBourseTauxPeriode.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
		Me.grdBourseTauxPeriode.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
		Me.grdBourseTauxPeriode.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
		Me.grdBourseTauxPeriode.BackColor = System.Drawing.SystemColors.Control
		Me.grdBourseTauxPeriode.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
		Me.grdBourseTauxPeriode.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
		Me.grdBourseTauxPeriode.ColonneSelect = Nothing
		Me.grdBourseTauxPeriode.ColToSearch = Nothing
		Me.grdBourseTauxPeriode.ColumnsSortedByValue = CType(resources.GetObject("grdBourseTauxPeriode.ColumnsSortedByValue"), System.Collections.ArrayList)
		Me.grdBourseTauxPeriode.CreationFilter = Nothing
		Me.grdBourseTauxPeriode.DataErrorCellAppearance = Appearance6
		Me.grdBourseTauxPeriode.DataSource = Nothing
		Me.grdBourseTauxPeriode.DefaultRowHeight = -1
		Me.grdBourseTauxPeriode.ExpandDetail = True
		Me.grdBourseTauxPeriode.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
		Me.grdBourseTauxPeriode.LigneActive = 0
		Me.grdBourseTauxPeriode.Location = New System.Drawing.Point(10, 289)
		Me.grdBourseTauxPeriode.MarqueeText = ""
		Me.grdBourseTauxPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
		Me.grdBourseTauxPeriode.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
		Me.grdBourseTauxPeriode.Name = "grdBourseTauxPeriode"
		Me.grdBourseTauxPeriode.NbSelect = 0
		Me.grdBourseTauxPeriode.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
		Me.grdBourseTauxPeriode.RowSelectorWidth = 0
		Me.grdBourseTauxPeriode.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
		Me.grdBourseTauxPeriode.RowSpacingBefore = -1
		Me.grdBourseTauxPeriode.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdBourseTauxPeriode.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
		Me.grdBourseTauxPeriode.Size = New System.Drawing.Size(577, 161)
		Me.grdBourseTauxPeriode.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
		Me.grdBourseTauxPeriode.TabIndex = 33
		Me.grdBourseTauxPeriode.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdBourseTauxPeriode.ToolTipText = ""
		Me.grdBourseTauxPeriode.UnSelectRow = True
		Me.grdBourseTauxPeriode.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'UltraLabel4
		'
		Me.UltraLabel4.Location = New System.Drawing.Point(10, 63)
		Me.UltraLabel4.Name = "UltraLabel4"
		Me.UltraLabel4.Size = New System.Drawing.Size(208, 21)
		Me.UltraLabel4.TabIndex = 32
		Me.UltraLabel4.Text = "Montant des Parts (Lycée)"
		'
		'cboFiltrePeriode
		'
		Me.cboFiltrePeriode.ActiveRow = Nothing
		Me.cboFiltrePeriode.BackColor = System.Drawing.Color.Transparent
		Me.cboFiltrePeriode.ForeColor = System.Drawing.Color.Navy
		Me.cboFiltrePeriode.Location = New System.Drawing.Point(394, 15)
		Me.cboFiltrePeriode.Name = "cboFiltrePeriode"
		Me.cboFiltrePeriode.SelectedRow = Nothing
		Me.cboFiltrePeriode.Size = New System.Drawing.Size(282, 23)
		Me.cboFiltrePeriode.TabIndex = 24
		Me.cboFiltrePeriode.Value = Nothing
		'
		'grdBoursePartPeriode
		'
		Me.grdBoursePartPeriode.ActiveCell = Nothing
		Me.grdBoursePartPeriode.ActiveRow = Nothing
		Me.grdBoursePartPeriode.AfficheAucuneDonnee = False
		Me.grdBoursePartPeriode.AfficheExpand = False
		Me.grdBoursePartPeriode.AfficheExportExcel = False
		Me.grdBoursePartPeriode.AfficheExportMail = False
		Me.grdBoursePartPeriode.AfficheLigneActive = False
		Me.grdBoursePartPeriode.AfficheNbLigne = True
		Me.grdBoursePartPeriode.AfficheNbSelect = False
		Me.grdBoursePartPeriode.AfficheRecherche = False
		Me.grdBoursePartPeriode.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
		Me.grdBoursePartPeriode.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
		Me.grdBoursePartPeriode.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
		Me.grdBoursePartPeriode.BackColor = System.Drawing.SystemColors.Control
		Me.grdBoursePartPeriode.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
		Me.grdBoursePartPeriode.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
		Me.grdBoursePartPeriode.ColonneSelect = Nothing
		Me.grdBoursePartPeriode.ColToSearch = Nothing
		Me.grdBoursePartPeriode.ColumnsSortedByValue = CType(resources.GetObject("grdBoursePartPeriode.ColumnsSortedByValue"), System.Collections.ArrayList)
		Me.grdBoursePartPeriode.CreationFilter = Nothing
		Me.grdBoursePartPeriode.DataErrorCellAppearance = Appearance7
		Me.grdBoursePartPeriode.DataSource = Nothing
		Me.grdBoursePartPeriode.DefaultRowHeight = -1
		Me.grdBoursePartPeriode.ExpandDetail = True
		Me.grdBoursePartPeriode.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
		Me.grdBoursePartPeriode.LigneActive = 0
		Me.grdBoursePartPeriode.Location = New System.Drawing.Point(10, 85)
		Me.grdBoursePartPeriode.MarqueeText = ""
		Me.grdBoursePartPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
		Me.grdBoursePartPeriode.ModeExpand = VELRELIA.ControlsLook.ModeExpand.[Default]
		Me.grdBoursePartPeriode.Name = "grdBoursePartPeriode"
		Me.grdBoursePartPeriode.NbSelect = 0
		Me.grdBoursePartPeriode.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
		Me.grdBoursePartPeriode.RowSelectorWidth = 0
		Me.grdBoursePartPeriode.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
		Me.grdBoursePartPeriode.RowSpacingBefore = -1
		Me.grdBoursePartPeriode.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdBoursePartPeriode.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
		Me.grdBoursePartPeriode.Size = New System.Drawing.Size(577, 161)
		Me.grdBoursePartPeriode.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
		Me.grdBoursePartPeriode.TabIndex = 21
		Me.grdBoursePartPeriode.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdBoursePartPeriode.ToolTipText = ""
		Me.grdBoursePartPeriode.UnSelectRow = True
		Me.grdBoursePartPeriode.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'UltraLabel10
		'
		Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
		Me.UltraLabel10.Font = New System.Drawing.Font("Verdana", 14.25!)
		Me.UltraLabel10.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.UltraLabel10.Location = New System.Drawing.Point(10, 14)
		Me.UltraLabel10.Name = "UltraLabel10"
		Me.UltraLabel10.Size = New System.Drawing.Size(378, 24)
		Me.UltraLabel10.TabIndex = 20
		Me.UltraLabel10.Text = "Montant des bourses pour la période"
		'
		'cmdRappelPartPeriodePrecedente
		'
		Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
		Me.cmdRappelPartPeriodePrecedente.Appearance = Appearance8
		Me.cmdRappelPartPeriodePrecedente.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
		Me.cmdRappelPartPeriodePrecedente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRappelPartPeriodePrecedente.Location = New System.Drawing.Point(593, 221)
		Me.cmdRappelPartPeriodePrecedente.Name = "cmdRappelPartPeriodePrecedente"
		Me.cmdRappelPartPeriodePrecedente.Size = New System.Drawing.Size(159, 26)
		Me.cmdRappelPartPeriodePrecedente.TabIndex = 23
		Me.cmdRappelPartPeriodePrecedente.Text = "Idem période précédente"
		Me.cmdRappelPartPeriodePrecedente.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
		'
		'BoutonsBoursePartPeriode
		'
		Me.BoutonsBoursePartPeriode.Ajout = False
		Me.BoutonsBoursePartPeriode.AjoutEnabled = False
		Me.BoutonsBoursePartPeriode.BackColor = System.Drawing.Color.Transparent
		Me.BoutonsBoursePartPeriode.Cancel = False
		Me.BoutonsBoursePartPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.BoutonsBoursePartPeriode.Location = New System.Drawing.Point(598, 77)
		Me.BoutonsBoursePartPeriode.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
		Me.BoutonsBoursePartPeriode.Modification = True
		Me.BoutonsBoursePartPeriode.ModificationEnabled = True
		Me.BoutonsBoursePartPeriode.Name = "BoutonsBoursePartPeriode"
		Me.BoutonsBoursePartPeriode.Size = New System.Drawing.Size(78, 95)
		Me.BoutonsBoursePartPeriode.Suppression = False
		Me.BoutonsBoursePartPeriode.SuppressionEnabled = False
		Me.BoutonsBoursePartPeriode.TabIndex = 22
		Me.BoutonsBoursePartPeriode.TextAjouter = "Ajouter"
		Me.BoutonsBoursePartPeriode.TextAnnuler = "Annuler"
		Me.BoutonsBoursePartPeriode.TextModifier = "Modifier"
		Me.BoutonsBoursePartPeriode.TextSupprimer = "Supprimer"
		'
		'tabFondsSociaux
		'
		Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
		Me.tabFondsSociaux.Appearance = Appearance9
		Me.tabFondsSociaux.BackColorInternal = System.Drawing.Color.WhiteSmoke
		Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
		Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.None
		Me.tabFondsSociaux.ClientAreaAppearance = Appearance10
		Me.tabFondsSociaux.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.tabFondsSociaux.Location = New System.Drawing.Point(0, 0)
		Me.tabFondsSociaux.Name = "tabFondsSociaux"
		Appearance11.BackColor = System.Drawing.Color.White
		Appearance11.BackColor2 = System.Drawing.Color.MediumAquamarine
		Appearance11.FontData.BoldAsString = "True"
		Appearance11.FontData.Name = "Trebuchet MS"
		Appearance11.FontData.SizeInPoints = 10.0!
		Me.tabFondsSociaux.SelectedTabAppearance = Appearance11
		Me.tabFondsSociaux.SharedControlsPage = Me.UltraTabSharedControlsPage1
		Me.tabFondsSociaux.Size = New System.Drawing.Size(200, 100)
		Me.tabFondsSociaux.TabIndex = 0
		Me.tabFondsSociaux.TabSize = New System.Drawing.Size(0, 30)
		Me.tabFondsSociaux.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
		'
		'UltraTabSharedControlsPage1
		'
		Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(2, 21)
		Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
		Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(196, 77)
		'
		'TS_TabControl1
		'
		Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
		Me.TS_TabControl1.Appearance = Appearance12
		Me.TS_TabControl1.BackColorInternal = System.Drawing.Color.WhiteSmoke
		Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
		Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.None
		Me.TS_TabControl1.ClientAreaAppearance = Appearance13
		Me.TS_TabControl1.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.TS_TabControl1.Location = New System.Drawing.Point(0, 0)
		Me.TS_TabControl1.Name = "TS_TabControl1"
		Appearance14.BackColor = System.Drawing.Color.White
		Appearance14.BackColor2 = System.Drawing.Color.MediumAquamarine
		Appearance14.FontData.BoldAsString = "True"
		Appearance14.FontData.Name = "Trebuchet MS"
		Appearance14.FontData.SizeInPoints = 10.0!
		Me.TS_TabControl1.SelectedTabAppearance = Appearance14
		Me.TS_TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
		Me.TS_TabControl1.Size = New System.Drawing.Size(200, 100)
		Me.TS_TabControl1.TabIndex = 0
		Me.TS_TabControl1.TabSize = New System.Drawing.Size(0, 30)
		Me.TS_TabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
		'
		'UltraTabSharedControlsPage2
		'
		Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(2, 21)
		Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
		Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(196, 77)
		'
		'tabBourse
		'
		Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
		Me.tabBourse.Appearance = Appearance1
		Me.tabBourse.BackColorInternal = System.Drawing.Color.WhiteSmoke
		Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
		Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.None
		Me.tabBourse.ClientAreaAppearance = Appearance2
		Me.tabBourse.Controls.Add(Me.UltraTabSharedControlsPage3)
		Me.tabBourse.Controls.Add(Me.tabPageBourse)
		Me.tabBourse.Controls.Add(Me.tabPageBoursePeriode)
		Me.tabBourse.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tabBourse.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.tabBourse.Location = New System.Drawing.Point(0, 0)
		Me.tabBourse.MinTabWidth = 180
		Me.tabBourse.Name = "tabBourse"
		Appearance15.FontData.BoldAsString = "True"
		Me.tabBourse.SelectedTabAppearance = Appearance15
		Me.tabBourse.SharedControlsPage = Me.UltraTabSharedControlsPage3
		Me.tabBourse.Size = New System.Drawing.Size(755, 501)
		Me.tabBourse.TabIndex = 3
		UltraTab1.Key = "Bourse"
		UltraTab1.TabPage = Me.tabPageBourse
		UltraTab1.Text = "Liste des bourses"
		UltraTab2.Key = "BoursePeriode"
		UltraTab2.TabPage = Me.tabPageBoursePeriode
		UltraTab2.Text = "Montants par période"
		Me.tabBourse.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
		Me.tabBourse.TabSize = New System.Drawing.Size(0, 30)
		Me.tabBourse.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
		'
		'UltraTabSharedControlsPage3
		'
		Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
		Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
		Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(751, 465)
		'
		'frmBourse
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.ClientSize = New System.Drawing.Size(763, 530)
		Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "frmBourse"
		Me.Text = "Bourses"
		Me.pnlForm.ResumeLayout(False)
		Me.tabPageBourse.ResumeLayout(False)
		Me.tabPageBoursePeriode.ResumeLayout(False)
		CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tabBourse, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabBourse.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents tabFondsSociaux As VELRELIA.ControlsLook.TS_TabControl
	Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
	Friend WithEvents TS_TabControl1 As VELRELIA.ControlsLook.TS_TabControl
	Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
	Friend WithEvents tabBourse As VELRELIA.ControlsLook.TS_TabControl
	Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
	Friend WithEvents tabPageBourse As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents tabPageBoursePeriode As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
	Friend WithEvents grdBoursePart As VELRELIA.ControlsLook.TS_Grid
	Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents BoutonsBoursePart As VELRELIA.ControlsLook.TS_BoutonsEditDetail
	Friend WithEvents cboFiltrePeriode As VELRELIA.ControlsLook.TS_ComboPeriode
	Friend WithEvents grdBoursePartPeriode As VELRELIA.ControlsLook.TS_Grid
	Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents cmdRappelPartPeriodePrecedente As Infragistics.Win.Misc.UltraButton
	Friend WithEvents BoutonsBoursePartPeriode As VELRELIA.ControlsLook.TS_BoutonsEditDetail
	Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents BoutonsBourseTaux As VELRELIA.ControlsLook.TS_BoutonsEditDetail
	Friend WithEvents grdBourseTaux As VELRELIA.ControlsLook.TS_Grid
	Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents BoutonsBourseTauxPeriode As VELRELIA.ControlsLook.TS_BoutonsEditDetail
	Friend WithEvents grdBourseTauxPeriode As VELRELIA.ControlsLook.TS_Grid
	Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents cmdRappelTauxPeriodePrecedente As Infragistics.Win.Misc.UltraButton
	Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
	Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
End Class
