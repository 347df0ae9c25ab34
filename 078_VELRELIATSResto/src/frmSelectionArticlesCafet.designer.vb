<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectionArticlesCafet
    Inherits VELRELIA.Forms.PopupTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectionArticlesCafet))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.grdArticle = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTotal = New Infragistics.Win.Misc.UltraLabel
        Me.txtTotal = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdVider = New Infragistics.Win.Misc.UltraButton
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(418, 470)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 4
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(319, 465)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 3
        '
        'grdArticle
        '
        Me.grdArticle.ActiveCell = Nothing
        Me.grdArticle.ActiveRow = Nothing
        Me.grdArticle.AfficheAucuneDonnee = False
        Me.grdArticle.AfficheExpand = False
        Me.grdArticle.AfficheExportExcel = False
        Me.grdArticle.AfficheExportMail = False
        Me.grdArticle.AfficheLigneActive = False
        Me.grdArticle.AfficheNbLigne = True
        Me.grdArticle.AfficheNbSelect = False
        Me.grdArticle.AfficheRecherche = True
        Me.grdArticle.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdArticle.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdArticle.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdArticle.BackColor = System.Drawing.SystemColors.Control
        Me.grdArticle.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdArticle.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdArticle.ColonneSelect = Nothing
        Me.grdArticle.ColToSearch = Nothing
        Me.grdArticle.ColumnsSortedByValue = CType(resources.GetObject("grdArticle.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdArticle.CreationFilter = Nothing
        Me.grdArticle.DataErrorCellAppearance = Appearance1
        Me.grdArticle.DataSource = Nothing
        Me.grdArticle.DefaultRowHeight = -1
        Me.grdArticle.ExpandDetail = True
        Me.grdArticle.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdArticle.LigneActive = 0
        Me.grdArticle.Location = New System.Drawing.Point(152, 33)
        Me.grdArticle.MarqueeText = ""
        Me.grdArticle.ModeEdit = VELRELIA.ControlsLook.ModeEdit.LecturePuisEcriture
        Me.grdArticle.ModeExpand = VELRELIA.ControlsLook.ModeExpand.DoubleClick
        Me.grdArticle.Name = "grdArticle"
        Me.grdArticle.NbSelect = 0
        Me.grdArticle.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdArticle.RowSelectorWidth = 0
        Me.grdArticle.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdArticle.RowSpacingBefore = -1
        Me.grdArticle.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdArticle.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdArticle.Size = New System.Drawing.Size(577, 424)
        Me.grdArticle.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdArticle.TabIndex = 5
        Me.grdArticle.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdArticle.ToolTipText = ""
        Me.grdArticle.UnSelectRow = False
        Me.grdArticle.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Location = New System.Drawing.Point(524, 476)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(99, 15)
        Me.lblTotal.TabIndex = 7
        Me.lblTotal.Text = "Total (en points)"
        '
        'txtTotal
        '
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Appearance2.TextHAlignAsString = "Right"
        Me.txtTotal.Appearance = Appearance2
        Me.txtTotal.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtTotal.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(629, 468)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(100, 29)
        Me.txtTotal.TabIndex = 8
        Me.txtTotal.Text = "0"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(152, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(496, 15)
        Me.UltraLabel1.TabIndex = 9
        Me.UltraLabel1.Text = "Indiquez les articles consommés lors du passage à la cafétéria ainsi que leur quan" & _
            "tité."
        '
        'cmdVider
        '
        Me.cmdVider.Location = New System.Drawing.Point(152, 470)
        Me.cmdVider.Name = "cmdVider"
        Me.cmdVider.Size = New System.Drawing.Size(146, 28)
        Me.cmdVider.TabIndex = 10
        Me.cmdVider.Text = "Vider la commande"
        '
        'frmSelectionArticlesCafet
        '
        Me.ClientSize = New System.Drawing.Size(744, 512)
        Me.Controls.Add(Me.cmdVider)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.grdArticle)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.KeyPreview = True
        Me.Name = "frmSelectionArticlesCafet"
        Me.Text = "Liste des articles consommés lors de ce passage"
        Me.Titre = "Articles consommés"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.grdArticle, 0)
        Me.Controls.SetChildIndex(Me.lblTotal, 0)
        Me.Controls.SetChildIndex(Me.txtTotal, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.Controls.SetChildIndex(Me.cmdVider, 0)
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents grdArticle As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTotal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdVider As Infragistics.Win.Misc.UltraButton
End Class
