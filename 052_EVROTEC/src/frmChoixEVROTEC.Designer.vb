<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChoixEVROTEC
    Inherits System.Windows.Forms.Form

    'Form Overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Permet de créer un raccourci sur le bureau" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pour démarrer l'application avec le fichier" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de configuration EVROTEC sé" & _
                "lectionné.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChoixEVROTEC))
        Me.ErrProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdRaccourci = New System.Windows.Forms.Button
        Me.cmdFermer = New System.Windows.Forms.Button
        Me.cmdSauver = New System.Windows.Forms.Button
        Me.cmdAjouter = New System.Windows.Forms.Button
        Me.grdEVROTEC = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdCharger = New System.Windows.Forms.Button
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        CType(Me.ErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrProvider
        '
        Me.ErrProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrProvider, "ErrProvider")
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.AutoPopDelay = 15000
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.InitialDelay = 200
        '
        'cmdRaccourci
        '
        resources.ApplyResources(Me.cmdRaccourci, "cmdRaccourci")
        Me.cmdRaccourci.Name = "cmdRaccourci"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.UltraToolTipManager.SetUltraToolTip(Me.cmdRaccourci, UltraToolTipInfo1)
        Me.cmdRaccourci.UseVisualStyleBackColor = True
        '
        'cmdFermer
        '
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdFermer, "cmdFermer")
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'cmdSauver
        '
        resources.ApplyResources(Me.cmdSauver, "cmdSauver")
        Me.cmdSauver.Name = "cmdSauver"
        Me.cmdSauver.UseVisualStyleBackColor = True
        '
        'cmdAjouter
        '
        resources.ApplyResources(Me.cmdAjouter, "cmdAjouter")
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.UseVisualStyleBackColor = True
        '
        'grdEVROTEC
        '
        Me.grdEVROTEC.ActiveCell = Nothing
        Me.grdEVROTEC.ActiveRow = Nothing
        Me.grdEVROTEC.AfficheAjoutPanier = False
        Me.grdEVROTEC.AfficheAucuneDonnee = False
        Me.grdEVROTEC.AfficheExpand = False
        Me.grdEVROTEC.AfficheExportExcel = False
        Me.grdEVROTEC.AfficheExportMail = False
        Me.grdEVROTEC.AfficheImprimer = False
        Me.grdEVROTEC.AfficheLigneActive = False
        Me.grdEVROTEC.AfficheNbLigne = True
        Me.grdEVROTEC.AfficheNbSelect = False
        Me.grdEVROTEC.AfficheRecherche = False
        Me.grdEVROTEC.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdEVROTEC.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdEVROTEC.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdEVROTEC.BackColor = System.Drawing.SystemColors.Control
        Me.grdEVROTEC.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdEVROTEC.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdEVROTEC.ColonneSelect = Nothing
        Me.grdEVROTEC.ColToSearch = Nothing
        Me.grdEVROTEC.ColumnsSortedByValue = CType(resources.GetObject("grdEVROTEC.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEVROTEC.CreationFilter = Nothing
        Me.grdEVROTEC.DataErrorCellAppearance = Appearance1
        Me.grdEVROTEC.DataSource = Nothing
        Me.grdEVROTEC.DefaultRowHeight = -1
        Me.grdEVROTEC.ExpandDetail = True
        Me.grdEVROTEC.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdEVROTEC.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdEVROTEC.LigneActive = 0
        resources.ApplyResources(Me.grdEVROTEC, "grdEVROTEC")
        Me.grdEVROTEC.MarqueeText = ""
        Me.grdEVROTEC.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[ReadOnly]
        Me.grdEVROTEC.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdEVROTEC.Name = "grdEVROTEC"
        Me.grdEVROTEC.NbSelect = 0
        Me.grdEVROTEC.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEVROTEC.RowSelectorWidth = 0
        Me.grdEVROTEC.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdEVROTEC.RowSpacingBefore = -1
        Me.grdEVROTEC.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEVROTEC.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEVROTEC.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEVROTEC.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEVROTEC.ToolTipText = ""
        Me.grdEVROTEC.UnSelectRow = False
        Me.grdEVROTEC.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdCharger
        '
        resources.ApplyResources(Me.cmdCharger, "cmdCharger")
        Me.cmdCharger.Name = "cmdCharger"
        Me.cmdCharger.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdAjouter)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdCharger)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSauver)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdFermer)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdRaccourci)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'frmChoixEVROTEC
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.grdEVROTEC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChoixEVROTEC"
        CType(Me.ErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PicAfficheur1 As VELRELIA.ControlsLook.TS_PICAfficheur
    Friend WithEvents ErrProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents cmdSauver As System.Windows.Forms.Button
    Friend WithEvents cmdAjouter As System.Windows.Forms.Button
    Friend WithEvents grdEVROTEC As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdCharger As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdRaccourci As System.Windows.Forms.Button
End Class
