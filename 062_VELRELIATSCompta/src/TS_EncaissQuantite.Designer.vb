<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_EncaissQuantite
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_EncaissQuantite))
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel()
        Me.grdTarif = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblSoldeSelf = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMontantEncaisse = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSoldeSelfAvant = New Infragistics.Win.Misc.UltraLabel()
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
        'grdTarif
        '
        Me.grdTarif.ActiveCell = Nothing
        Me.grdTarif.ActiveRow = Nothing
        Me.grdTarif.AfficheAjoutPanier = False
        Me.grdTarif.AfficheAucuneDonnee = False
        Me.grdTarif.AfficheExpand = False
        Me.grdTarif.AfficheExportExcel = False
        Me.grdTarif.AfficheExportMail = False
        Me.grdTarif.AfficheImprimer = False
        Me.grdTarif.AfficheLigneActive = False
        Me.grdTarif.AfficheNbLigne = False
        Me.grdTarif.AfficheNbSelect = False
        Me.grdTarif.AfficheRecherche = False
        Me.grdTarif.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdTarif.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdTarif.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdTarif.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.grdTarif.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdTarif.ColonneSelect = Nothing
        Me.grdTarif.ColToSearch = Nothing
        Me.grdTarif.ColumnsSortedByValue = CType(resources.GetObject("grdTarif.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdTarif.CreationFilter = Nothing
        Me.grdTarif.DataErrorCellAppearance = Appearance2
        Me.grdTarif.DataSource = Nothing
        Me.grdTarif.DefaultRowHeight = -1
        Me.grdTarif.ExpandDetail = True
        Me.grdTarif.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdTarif.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdTarif.LigneActive = 0
        resources.ApplyResources(Me.grdTarif, "grdTarif")
        Me.grdTarif.MarqueeText = ""
        Me.grdTarif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SaiseRecherche
        Me.grdTarif.ModeExpand = VELRELIA.ControlsLook.ModeExpand.CurseurOnly
        Me.grdTarif.Name = "grdTarif"
        Me.grdTarif.NbSelect = 0
        Me.grdTarif.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdTarif.RowSelectorWidth = 0
        Me.grdTarif.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdTarif.RowSpacingBefore = -1
        Me.grdTarif.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdTarif.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdTarif.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdTarif.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControl
        Me.grdTarif.ToolTipText = ""
        Me.grdTarif.UnSelectRow = True
        Me.grdTarif.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblSoldeSelf
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance3.FontData.Name = resources.GetString("resource.Name")
        Appearance3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Appearance3, "Appearance3")
        Me.lblSoldeSelf.Appearance = Appearance3
        Me.lblSoldeSelf.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSoldeSelf, "lblSoldeSelf")
        Me.lblSoldeSelf.Name = "lblSoldeSelf"
        '
        'cmdOk
        '
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdOk.Appearance = Appearance4
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'UltraLabel1
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.FontData.BoldAsString = resources.GetString("resource.BoldAsString1")
        Appearance5.FontData.Name = resources.GetString("resource.Name1")
        Appearance5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.UltraLabel1.Appearance = Appearance5
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'UltraLabel2
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.FontData.BoldAsString = resources.GetString("resource.BoldAsString2")
        Appearance6.FontData.Name = resources.GetString("resource.Name2")
        Appearance6.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.UltraLabel2.Appearance = Appearance6
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'lblMontantEncaisse
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.FontData.BoldAsString = resources.GetString("resource.BoldAsString3")
        Appearance7.FontData.Name = resources.GetString("resource.Name3")
        Appearance7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Appearance7, "Appearance7")
        Me.lblMontantEncaisse.Appearance = Appearance7
        Me.lblMontantEncaisse.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMontantEncaisse, "lblMontantEncaisse")
        Me.lblMontantEncaisse.Name = "lblMontantEncaisse"
        '
        'UltraLabel4
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.FontData.BoldAsString = resources.GetString("resource.BoldAsString4")
        Appearance8.FontData.Name = resources.GetString("resource.Name4")
        Appearance8.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.UltraLabel4.Appearance = Appearance8
        resources.ApplyResources(Me.UltraLabel4, "UltraLabel4")
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Name = "UltraLabel4"
        '
        'lblSoldeSelfAvant
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Appearance9.FontData.BoldAsString = resources.GetString("resource.BoldAsString5")
        Appearance9.FontData.Name = resources.GetString("resource.Name5")
        Appearance9.ForeColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Appearance9, "Appearance9")
        Me.lblSoldeSelfAvant.Appearance = Appearance9
        Me.lblSoldeSelfAvant.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSoldeSelfAvant, "lblSoldeSelfAvant")
        Me.lblSoldeSelfAvant.Name = "lblSoldeSelfAvant"
        '
        'TS_EncaissQuantite
        '
        Me.BackColor = System.Drawing.Color.LemonChiffon
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblSoldeSelfAvant)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.lblMontantEncaisse)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblSoldeSelf)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.grdTarif)
        resources.ApplyResources(Me, "$this")
        Me.Name = "TS_EncaissQuantite"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdTarif As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblSoldeSelf As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMontantEncaisse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSoldeSelfAvant As Infragistics.Win.Misc.UltraLabel

End Class
