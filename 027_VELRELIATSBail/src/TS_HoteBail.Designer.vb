<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteBail
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteBail))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.imgTitreBail = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreBail = New Infragistics.Win.Misc.UltraLabel
        Me.grdDegradation = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsDegradation = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.imgTitreDegradation = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreDegradation = New Infragistics.Win.Misc.UltraLabel
        Me.pnlDegradation = New Iocomp.Instrumentation.Professional.Panel
        Me.pnlDegradation.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgTitreBail
        '
        Me.imgTitreBail.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreBail.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreBail.Image = resources.GetObject("imgTitreBail.Image")
        Me.imgTitreBail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreBail.Location = New System.Drawing.Point(20, 5)
        Me.imgTitreBail.Name = "imgTitreBail"
        Me.imgTitreBail.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreBail.TabIndex = 0
        '
        'lblTitreBail
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.ForeColor = System.Drawing.Color.MediumBlue
        Appearance4.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreBail.Appearance = Appearance4
        Me.lblTitreBail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBail.Font = New System.Drawing.Font("Trebuchet MS", 12.75!)
        Me.lblTitreBail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBail.Location = New System.Drawing.Point(70, 10)
        Me.lblTitreBail.Name = "lblTitreBail"
        Me.lblTitreBail.Size = New System.Drawing.Size(117, 24)
        Me.lblTitreBail.TabIndex = 0
        Me.lblTitreBail.Text = "Baux"
        '
        'grdDegradation
        '
        Me.grdDegradation.ActiveCell = Nothing
        Me.grdDegradation.ActiveRow = Nothing
        Me.grdDegradation.AfficheAucuneDonnee = False
        Me.grdDegradation.AfficheExpand = False
        Me.grdDegradation.AfficheExportExcel = False
        Me.grdDegradation.AfficheNbLigne = True
        Me.grdDegradation.AfficheNbSelect = False
        Me.grdDegradation.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdDegradation.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdDegradation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdDegradation.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDegradation.BackColor = System.Drawing.SystemColors.Control
        Me.grdDegradation.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdDegradation.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdDegradation.ColonneSelect = Nothing
        Me.grdDegradation.ColToSearch = Nothing
        Me.grdDegradation.ColumnsSortedByValue = CType(resources.GetObject("grdDegradation.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdDegradation.CreationFilter = Nothing
        Me.grdDegradation.DataErrorCellAppearance = Appearance1
        Me.grdDegradation.DataSource = Nothing
        Me.grdDegradation.DefaultRowHeight = -1
        Me.grdDegradation.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdDegradation.Location = New System.Drawing.Point(12, 46)
        Me.grdDegradation.MarqueeText = ""
        Me.grdDegradation.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdDegradation.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdDegradation.Name = "grdDegradation"
        Me.grdDegradation.NbSelect = 0
        Me.grdDegradation.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdDegradation.RowSelectorWidth = 0
        Me.grdDegradation.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdDegradation.RowSpacingBefore = -1
        Me.grdDegradation.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdDegradation.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdDegradation.Size = New System.Drawing.Size(461, 434)
        Me.grdDegradation.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdDegradation.TabIndex = 1
        Me.grdDegradation.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdDegradation.ToolTipText = ""
        Me.grdDegradation.UnSelectRow = True
        Me.grdDegradation.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsDegradation
        '
        Me.BoutonsDegradation.Ajout = False
        Me.BoutonsDegradation.AjoutEnabled = True
        Me.BoutonsDegradation.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsDegradation.Cancel = False
        Me.BoutonsDegradation.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsDegradation.Location = New System.Drawing.Point(489, 38)
        Me.BoutonsDegradation.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.BoutonsDegradation.Modification = True
        Me.BoutonsDegradation.ModificationEnabled = True
        Me.BoutonsDegradation.Name = "BoutonsDegradation"
        Me.BoutonsDegradation.Size = New System.Drawing.Size(78, 105)
        Me.BoutonsDegradation.Suppression = False
        Me.BoutonsDegradation.SuppressionEnabled = True
        Me.BoutonsDegradation.TabIndex = 2
        Me.BoutonsDegradation.TextAjouter = "Ajouter"
        Me.BoutonsDegradation.TextAnnuler = "Annuler"
        Me.BoutonsDegradation.TextModifier = "Modifier"
        Me.BoutonsDegradation.TextSupprimer = "Supprimer"
        '
        'imgTitreDegradation
        '
        Me.imgTitreDegradation.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreDegradation.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreDegradation.Image = resources.GetObject("imgTitreDegradation.Image")
        Me.imgTitreDegradation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreDegradation.Location = New System.Drawing.Point(12, 4)
        Me.imgTitreDegradation.Name = "imgTitreDegradation"
        Me.imgTitreDegradation.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreDegradation.TabIndex = 0
        '
        'lblTitreDegradation
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.Color.Navy
        Appearance3.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreDegradation.Appearance = Appearance3
        Me.lblTitreDegradation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDegradation.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreDegradation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDegradation.Location = New System.Drawing.Point(52, 16)
        Me.lblTitreDegradation.Name = "lblTitreDegradation"
        Me.lblTitreDegradation.Size = New System.Drawing.Size(262, 24)
        Me.lblTitreDegradation.TabIndex = 0
        Me.lblTitreDegradation.Text = "Historique des dégradations par bail"
        '
        'pnlDegradation
        '
        Me.pnlDegradation.LoadingBegin()
        Me.pnlDegradation.Bevel.Visible = False
        Me.pnlDegradation.Border.Color = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.pnlDegradation.Border.Style = Iocomp.Types.BorderStyleControl.Dotted
        Me.pnlDegradation.Controls.Add(Me.imgTitreDegradation)
        Me.pnlDegradation.Controls.Add(Me.grdDegradation)
        Me.pnlDegradation.Controls.Add(Me.BoutonsDegradation)
        Me.pnlDegradation.Controls.Add(Me.lblTitreDegradation)
        Me.pnlDegradation.Location = New System.Drawing.Point(1, 65)
        Me.pnlDegradation.Name = "pnlDegradation"
        Me.pnlDegradation.Size = New System.Drawing.Size(578, 485)
        Me.pnlDegradation.Title.Text = ""
        Me.pnlDegradation.Title.Visible = False
        Me.pnlDegradation.LoadingEnd()
        '
        'TS_HoteBail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.pnlDegradation)
        Me.Controls.Add(Me.imgTitreBail)
        Me.Controls.Add(Me.lblTitreBail)
        Me.Name = "TS_HoteBail"
        Me.Size = New System.Drawing.Size(585, 550)
        Me.pnlDegradation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgTitreBail As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreBail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdDegradation As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsDegradation As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents imgTitreDegradation As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreDegradation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlDegradation As Iocomp.Instrumentation.Professional.Panel

End Class
