Partial Public Class frmPanier
    Inherits VELRELIA.Forms.FormTS

#Region " Déclaration des contrôles"
    Friend WithEvents grdPanier As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsPanier As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdViderPanier As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitre As System.Windows.Forms.Label
#End Region

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPanier))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdPanier = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.BoutonsPanier = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdViderPanier = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grdPanier)
        Me.pnlForm.Controls.Add(Me.cmdViderPanier)
        Me.pnlForm.Controls.Add(Me.BoutonsPanier)
        Me.pnlForm.Size = New System.Drawing.Size(732, 531)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsPanier, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdViderPanier, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdPanier, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        '
        'grdPanier
        '
        Me.grdPanier.ActiveCell = Nothing
        Me.grdPanier.ActiveRow = Nothing
        Me.grdPanier.AfficheAucuneDonnee = False
        Me.grdPanier.AfficheExpand = False
        Me.grdPanier.AfficheExportExcel = True
        Me.grdPanier.AfficheImprimer = True
        Me.grdPanier.AfficheExportMail = False
        Me.grdPanier.AfficheNbLigne = True
        Me.grdPanier.AfficheNbSelect = False
        Me.grdPanier.AfficheRecherche = True
        Me.grdPanier.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdPanier.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdPanier.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdPanier.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdPanier.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.grdPanier.ColonneSelect = Nothing
        Me.grdPanier.ColToSearch = Nothing
        Me.grdPanier.ColumnsSortedByValue = CType(resources.GetObject("grdPanier.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPanier.CreationFilter = Nothing
        Me.grdPanier.DataErrorCellAppearance = Appearance1
        Me.grdPanier.DataSource = Nothing
        Me.grdPanier.DefaultRowHeight = -1
        Me.grdPanier.ExpandDetail = True
        Me.grdPanier.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdPanier.Location = New System.Drawing.Point(15, 51)
        Me.grdPanier.MarqueeText = ""
        Me.grdPanier.ModeEdit = VELRELIA.ControlsLook.ModeEdit.None
        Me.grdPanier.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdPanier.Name = "grdPanier"
        Me.grdPanier.NbSelect = 0
        Me.grdPanier.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdPanier.RowSelectorWidth = 0
        Me.grdPanier.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdPanier.RowSpacingBefore = -1
        Me.grdPanier.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPanier.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdPanier.Size = New System.Drawing.Size(609, 467)
        Me.grdPanier.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdPanier.TabIndex = 1
        Me.grdPanier.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPanier.ToolTipText = ""
        Me.grdPanier.UnSelectRow = True
        Me.grdPanier.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(474, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Contenu du panier de sélection"
        '
        'BoutonsPanier
        '
        Me.BoutonsPanier.Ajout = True
        Me.BoutonsPanier.AjoutEnabled = True
        Me.BoutonsPanier.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsPanier.Cancel = False
        Me.BoutonsPanier.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsPanier.Location = New System.Drawing.Point(640, 44)
        Me.BoutonsPanier.ModeEdit = VELRELIA.ControlsLook.ModeEdit.None
        Me.BoutonsPanier.Modification = False
        Me.BoutonsPanier.ModificationEnabled = True
        Me.BoutonsPanier.Name = "BoutonsPanier"
        Me.BoutonsPanier.Size = New System.Drawing.Size(78, 87)
        Me.BoutonsPanier.Suppression = True
        Me.BoutonsPanier.SuppressionEnabled = True
        Me.BoutonsPanier.TabIndex = 2
        Me.BoutonsPanier.TextAjouter = "Ajouter"
        Me.BoutonsPanier.TextAnnuler = "Annuler"
        Me.BoutonsPanier.TextModifier = "Modifier"
        Me.BoutonsPanier.TextSupprimer = "Supprimer"
        '
        'cmdViderPanier
        '
        Appearance3.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.cmdViderPanier.Appearance = Appearance3
        Me.cmdViderPanier.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdViderPanier.Location = New System.Drawing.Point(642, 137)
        Me.cmdViderPanier.Name = "cmdViderPanier"
        Me.cmdViderPanier.Size = New System.Drawing.Size(76, 26)
        Me.cmdViderPanier.TabIndex = 3
        Me.cmdViderPanier.Text = "Vider"
        '
        'frmPanier
        '
        Me.ClientSize = New System.Drawing.Size(740, 560)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(740, 560)
        Me.Name = "frmPanier"
        Me.Text = "Gestion du panier"
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
