<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_EncaissArticleAVendre
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_EncaissArticleAVendre))
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel()
        Me.grdArticle = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMontantVente = New Infragistics.Win.Misc.UltraLabel()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Navy
        resources.ApplyResources(Appearance1, "Appearance1")
        Me.lblTitre.Appearance = Appearance1
        Me.lblTitre.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitre, "lblTitre")
        Me.lblTitre.Name = "lblTitre"
        '
        'grdArticle
        '
        Me.grdArticle.ActiveCell = Nothing
        Me.grdArticle.ActiveRow = Nothing
        Me.grdArticle.AfficheAjoutPanier = False
        Me.grdArticle.AfficheAucuneDonnee = False
        Me.grdArticle.AfficheExpand = False
        Me.grdArticle.AfficheExportExcel = False
        Me.grdArticle.AfficheExportMail = False
        Me.grdArticle.AfficheImprimer = False
        Me.grdArticle.AfficheLigneActive = False
        Me.grdArticle.AfficheNbLigne = False
        Me.grdArticle.AfficheNbSelect = False
        Me.grdArticle.AfficheRecherche = False
        Me.grdArticle.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdArticle.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdArticle.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdArticle.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.grdArticle.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdArticle.ColonneSelect = Nothing
        Me.grdArticle.ColToSearch = Nothing
        Me.grdArticle.ColumnsSortedByValue = CType(resources.GetObject("grdArticle.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdArticle.CreationFilter = Nothing
        Me.grdArticle.DataErrorCellAppearance = Appearance23
        Me.grdArticle.DataSource = Nothing
        Me.grdArticle.DefaultRowHeight = -1
        Me.grdArticle.ExpandDetail = True
        Me.grdArticle.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdArticle.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdArticle.LigneActive = 0
        resources.ApplyResources(Me.grdArticle, "grdArticle")
        Me.grdArticle.MarqueeText = ""
        Me.grdArticle.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdArticle.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Reduire
        Me.grdArticle.Name = "grdArticle"
        Me.grdArticle.NbSelect = 0
        Me.grdArticle.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdArticle.RowSelectorWidth = 0
        Me.grdArticle.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdArticle.RowSpacingBefore = -1
        Me.grdArticle.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdArticle.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdArticle.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdArticle.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControl
        Me.grdArticle.ToolTipText = ""
        Me.grdArticle.UnSelectRow = True
        Me.grdArticle.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdOk
        '
        Appearance24.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance24.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdOk.Appearance = Appearance24
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'UltraLabel2
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Appearance25.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance25.FontData.Name = resources.GetString("resource.Name")
        Appearance25.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.UltraLabel2.Appearance = Appearance25
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'lblMontantVente
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Appearance10.FontData.BoldAsString = resources.GetString("resource.BoldAsString1")
        Appearance10.FontData.Name = resources.GetString("resource.Name1")
        Appearance10.ForeColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Appearance10, "Appearance5")
        Me.lblMontantVente.Appearance = Appearance10
        Me.lblMontantVente.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMontantVente, "lblMontantVente")
        Me.lblMontantVente.Name = "lblMontantVente"
        '
        'TS_EncaissArticleAVendre
        '
        Me.BackColor = System.Drawing.Color.LemonChiffon
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblMontantVente)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.grdArticle)
        resources.ApplyResources(Me, "$this")
        Me.Name = "TS_EncaissArticleAVendre"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdArticle As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMontantVente As Infragistics.Win.Misc.UltraLabel

End Class
