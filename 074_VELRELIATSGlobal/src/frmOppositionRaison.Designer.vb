<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOppositionRaison
    Inherits VELRELIA.Forms.FormTS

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
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance1 = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOppositionRaison))
        Me.grdOppositionRaison = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.BoutonsOppositionRaison = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdSupprimerTout = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdSupprimerTout)
        Me.pnlForm.Controls.Add(Me.BoutonsOppositionRaison)
        Me.pnlForm.Controls.Add(Me.grdOppositionRaison)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Size = New System.Drawing.Size(662, 511)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdOppositionRaison, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsOppositionRaison, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdSupprimerTout, 0)
        '
        'grdOppositionRaison
        '
        Me.grdOppositionRaison.ActiveCell = Nothing
        Me.grdOppositionRaison.ActiveRow = Nothing
        Me.grdOppositionRaison.AfficheAucuneDonnee = False
        Me.grdOppositionRaison.AfficheExpand = False
        Me.grdOppositionRaison.AfficheExportExcel = False
        Me.grdOppositionRaison.AfficheExportMail = False
        Me.grdOppositionRaison.AfficheImprimer = True
        Me.grdOppositionRaison.AfficheLigneActive = False
        Me.grdOppositionRaison.AfficheNbLigne = True
        Me.grdOppositionRaison.AfficheNbSelect = False
        Me.grdOppositionRaison.AfficheRecherche = False
        Me.grdOppositionRaison.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdOppositionRaison.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdOppositionRaison.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdOppositionRaison.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdOppositionRaison.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdOppositionRaison.ColonneSelect = Nothing
        Me.grdOppositionRaison.ColToSearch = Nothing
        Me.grdOppositionRaison.ColumnsSortedByValue = CType(resources.GetObject("grdOppositionRaison.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdOppositionRaison.CreationFilter = Nothing
        Me.grdOppositionRaison.DataErrorCellAppearance = Appearance2
        Me.grdOppositionRaison.DataSource = Nothing
        Me.grdOppositionRaison.DefaultRowHeight = -1
        Me.grdOppositionRaison.ExpandDetail = True
        Me.grdOppositionRaison.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdOppositionRaison.LigneActive = 0
        Me.grdOppositionRaison.Location = New System.Drawing.Point(15, 64)
        Me.grdOppositionRaison.MarqueeText = ""
        Me.grdOppositionRaison.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdOppositionRaison.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdOppositionRaison.Name = "grdOppositionRaison"
        Me.grdOppositionRaison.NbSelect = 0
        Me.grdOppositionRaison.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdOppositionRaison.RowSelectorWidth = 0
        Me.grdOppositionRaison.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdOppositionRaison.RowSpacingBefore = -1
        Me.grdOppositionRaison.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdOppositionRaison.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdOppositionRaison.Size = New System.Drawing.Size(535, 440)
        Me.grdOppositionRaison.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdOppositionRaison.TabIndex = 1
        Me.grdOppositionRaison.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdOppositionRaison.ToolTipText = ""
        Me.grdOppositionRaison.UnSelectRow = True
        Me.grdOppositionRaison.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(12, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(331, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Motifs des oppositions"
        '
        'BoutonsOppositionRaison
        '
        Me.BoutonsOppositionRaison.Ajout = True
        Me.BoutonsOppositionRaison.AjoutEnabled = True
        Me.BoutonsOppositionRaison.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsOppositionRaison.Cancel = False
        Me.BoutonsOppositionRaison.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsOppositionRaison.Location = New System.Drawing.Point(567, 56)
        Me.BoutonsOppositionRaison.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsOppositionRaison.Modification = True
        Me.BoutonsOppositionRaison.ModificationEnabled = True
        Me.BoutonsOppositionRaison.Name = "BoutonsOppositionRaison"
        Me.BoutonsOppositionRaison.Size = New System.Drawing.Size(78, 104)
        Me.BoutonsOppositionRaison.Suppression = True
        Me.BoutonsOppositionRaison.SuppressionEnabled = True
        Me.BoutonsOppositionRaison.TabIndex = 2
        Me.BoutonsOppositionRaison.TextAjouter = "Ajouter"
        Me.BoutonsOppositionRaison.TextAnnuler = "Annuler"
        Me.BoutonsOppositionRaison.TextModifier = "Modifier"
        Me.BoutonsOppositionRaison.TextSupprimer = "Supprimer"
        '
        'cmdSupprimerTout
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdSupprimerTout.Appearance = Appearance1
        Me.cmdSupprimerTout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSupprimerTout.Location = New System.Drawing.Point(567, 166)
        Me.cmdSupprimerTout.Name = "cmdSupprimerTout"
        Me.cmdSupprimerTout.Size = New System.Drawing.Size(78, 28)
        Me.cmdSupprimerTout.TabIndex = 5
        Me.cmdSupprimerTout.Text = "Nettoyer"
        '
        'frmOppositionRaison
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(670, 540)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(670, 540)
        Me.Name = "frmOppositionRaison"
        Me.Text = "Motifs des oppositions"
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdOppositionRaison As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents BoutonsOppositionRaison As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdSupprimerTout As Infragistics.Win.Misc.UltraButton
End Class
