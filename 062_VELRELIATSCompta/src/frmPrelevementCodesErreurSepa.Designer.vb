<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrelevementCodesErreurSepa
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents pnlContenu As System.Windows.Forms.Panel
    Friend WithEvents grdPrelevementCodesErreurSepa As VELRELIA.ControlsLook.TS_Grid
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdPrelevementCodesErreurSepa = New VELRELIA.ControlsLook.TS_Grid
        Me.pnlContenu = New System.Windows.Forms.Panel
        Me.lblTitre = New System.Windows.Forms.Label
        Me.pnlForm.SuspendLayout()
        Me.pnlContenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.pnlContenu)
        Me.pnlForm.Size = New System.Drawing.Size(992, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.pnlContenu, 0)
        '
        'grdPrelevementCodesErreurSepa
        '
        Me.grdPrelevementCodesErreurSepa.ActiveCell = Nothing
        Me.grdPrelevementCodesErreurSepa.ActiveRow = Nothing
        Me.grdPrelevementCodesErreurSepa.AfficheAjoutPanier = False
        Me.grdPrelevementCodesErreurSepa.AfficheAucuneDonnee = True
        Me.grdPrelevementCodesErreurSepa.AfficheExpand = False
        Me.grdPrelevementCodesErreurSepa.AfficheExportExcel = True
        Me.grdPrelevementCodesErreurSepa.AfficheExportMail = False
        Me.grdPrelevementCodesErreurSepa.AfficheImprimer = True
        Me.grdPrelevementCodesErreurSepa.AfficheLigneActive = False
        Me.grdPrelevementCodesErreurSepa.AfficheNbLigne = True
        Me.grdPrelevementCodesErreurSepa.AfficheNbSelect = False
        Me.grdPrelevementCodesErreurSepa.AfficheRecherche = True
        Me.grdPrelevementCodesErreurSepa.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdPrelevementCodesErreurSepa.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdPrelevementCodesErreurSepa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdPrelevementCodesErreurSepa.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPrelevementCodesErreurSepa.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdPrelevementCodesErreurSepa.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdPrelevementCodesErreurSepa.ColonneSelect = Nothing
        Me.grdPrelevementCodesErreurSepa.ColToSearch = Nothing
        Me.grdPrelevementCodesErreurSepa.ColumnsSortedByValue = Nothing
        Me.grdPrelevementCodesErreurSepa.CreationFilter = Nothing
        Me.grdPrelevementCodesErreurSepa.DataErrorCellAppearance = Appearance2
        Me.grdPrelevementCodesErreurSepa.DataSource = Nothing
        Me.grdPrelevementCodesErreurSepa.DefaultRowHeight = -1
        Me.grdPrelevementCodesErreurSepa.ExpandDetail = True
        Me.grdPrelevementCodesErreurSepa.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdPrelevementCodesErreurSepa.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdPrelevementCodesErreurSepa.LigneActive = 0
        Me.grdPrelevementCodesErreurSepa.Location = New System.Drawing.Point(17, 44)
        Me.grdPrelevementCodesErreurSepa.MarqueeText = ""
        Me.grdPrelevementCodesErreurSepa.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edit
        Me.grdPrelevementCodesErreurSepa.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ALL
        Me.grdPrelevementCodesErreurSepa.Name = "grdPrelevementCodesErreurSepa"
        Me.grdPrelevementCodesErreurSepa.NbSelect = 0
        Me.grdPrelevementCodesErreurSepa.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdPrelevementCodesErreurSepa.RowSelectorWidth = 0
        Me.grdPrelevementCodesErreurSepa.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdPrelevementCodesErreurSepa.RowSpacingBefore = -1
        Me.grdPrelevementCodesErreurSepa.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPrelevementCodesErreurSepa.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdPrelevementCodesErreurSepa.Size = New System.Drawing.Size(958, 523)
        Me.grdPrelevementCodesErreurSepa.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdPrelevementCodesErreurSepa.TabIndex = 5
        Me.grdPrelevementCodesErreurSepa.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPrelevementCodesErreurSepa.Text = "Codes d'erreur de prélèvement SEPA"
        Me.grdPrelevementCodesErreurSepa.ToolTipText = ""
        Me.grdPrelevementCodesErreurSepa.UnSelectRow = True
        Me.grdPrelevementCodesErreurSepa.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'pnlContenu
        '
        Me.pnlContenu.Controls.Add(Me.grdPrelevementCodesErreurSepa)
        Me.pnlContenu.Controls.Add(Me.lblTitre)
        Me.pnlContenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenu.Location = New System.Drawing.Point(0, 0)
        Me.pnlContenu.Name = "pnlContenu"
        Me.pnlContenu.Size = New System.Drawing.Size(992, 579)
        Me.pnlContenu.TabIndex = 146
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(12, 9)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(792, 32)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Liste des codes d'erreur de fichier de prélèvements SEPA"
        '
        'frmPrelevementCodesErreurSepa
        '
        Me.ClientSize = New System.Drawing.Size(1000, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1000, 608)
        Me.Name = "frmPrelevementCodesErreurSepa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste des codes d'erreur de fichier de prélèvements SEPA"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlContenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
