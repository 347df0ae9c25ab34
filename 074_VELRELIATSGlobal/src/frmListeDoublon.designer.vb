<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmListeDoublon
    Inherits VELRELIA.Forms.FormTS
#Region "Déclaration des variables"

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdDetail As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdActualiser As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListeDoublon))
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdDetail = New Infragistics.Win.Misc.UltraButton()
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.cmdActualiser = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.Label1)
        Me.pnlForm.Controls.Add(Me.cmdActualiser)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Controls.Add(Me.cmdDetail)
        Me.pnlForm.Size = New System.Drawing.Size(737, 561)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdDetail, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdActualiser, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.Label1, 0)
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(486, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Liste des fiches en doublon ou ressemblantes"
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheAucuneDonnee = False
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = False
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = False
        Me.grdHote.AfficheRecherche = False
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance7
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(15, 98)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.RowSelect
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Default
        Me.grdHote.Size = New System.Drawing.Size(705, 448)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 1
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.Text = "Hotes"
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = False
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnUpdate
        '
        'cmdDetail
        '
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        Me.cmdDetail.Appearance = Appearance6
        Me.cmdDetail.Location = New System.Drawing.Point(472, 65)
        Me.cmdDetail.Name = "cmdDetail"
        Me.cmdDetail.Size = New System.Drawing.Size(78, 28)
        Me.cmdDetail.TabIndex = 2
        Me.cmdDetail.Text = "Détail"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(642, 59)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 4
        '
        'cmdActualiser
        '
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        Me.cmdActualiser.Appearance = Appearance4
        Me.cmdActualiser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualiser.Location = New System.Drawing.Point(556, 64)
        Me.cmdActualiser.Name = "cmdActualiser"
        Me.cmdActualiser.Size = New System.Drawing.Size(80, 29)
        Me.cmdActualiser.TabIndex = 3
        Me.cmdActualiser.Text = "Actualiser"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(253, 13)
        Me.Label1.TabIndex = 146
        Me.Label1.Text = "Les fiches supprimées apparaissent en gris"
        '
        'frmListeDoublon
        '
        Me.ClientSize = New System.Drawing.Size(745, 590)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(745, 590)
        Me.Name = "frmListeDoublon"
        Me.Text = "Liste des doublons"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
