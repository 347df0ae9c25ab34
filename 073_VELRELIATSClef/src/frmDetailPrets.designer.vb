<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailPrets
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailPrets))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.label1 = New System.Windows.Forms.Label()
        Me.lblNom = New System.Windows.Forms.Label()
        Me.grdClef = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsDetailPrets = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(156, 17)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(153, 17)
        Me.label1.TabIndex = 57
        Me.label1.Text = "Clés attribuées à : "
        '
        'lblNom
        '
        Me.lblNom.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNom.Location = New System.Drawing.Point(155, 42)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(385, 32)
        Me.lblNom.TabIndex = 59
        Me.lblNom.Text = "DUPOND Marcel"
        '
        'grdClef
        '
        Me.grdClef.ActiveCell = Nothing
        Me.grdClef.ActiveRow = Nothing
        Me.grdClef.AfficheAucuneDonnee = False
        Me.grdClef.AfficheExpand = False
        Me.grdClef.AfficheExportExcel = False
        Me.grdClef.AfficheExportMail = False
        Me.grdClef.AfficheLigneActive = False
        Me.grdClef.AfficheNbLigne = True
        Me.grdClef.AfficheNbSelect = False
        Me.grdClef.AfficheRecherche = False
        Me.grdClef.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdClef.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdClef.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdClef.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdClef.ColonneSelect = Nothing
        Me.grdClef.ColToSearch = Nothing
        Me.grdClef.ColumnsSortedByValue = CType(resources.GetObject("grdClef.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdClef.CreationFilter = Nothing
        Me.grdClef.DataErrorCellAppearance = Appearance1
        Me.grdClef.DataSource = Nothing
        Me.grdClef.DefaultRowHeight = -1
        Me.grdClef.ExpandDetail = True
        Me.grdClef.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdClef.LigneActive = 0
        Me.grdClef.Location = New System.Drawing.Point(159, 77)
        Me.grdClef.MarqueeText = ""
        Me.grdClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdClef.ModeExpand = VELRELIA.ControlsLook.ModeExpand.NonDefini
        Me.grdClef.Name = "grdClef"
        Me.grdClef.NbSelect = 0
        Me.grdClef.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdClef.RowSelectorWidth = 0
        Me.grdClef.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdClef.RowSpacingBefore = -1
        Me.grdClef.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdClef.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdClef.Size = New System.Drawing.Size(524, 244)
        Me.grdClef.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdClef.TabIndex = 60
        Me.grdClef.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdClef.ToolTipText = ""
        Me.grdClef.UnSelectRow = True
        Me.grdClef.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsDetailPrets
        '
        Me.BoutonsDetailPrets.Ajout = False
        Me.BoutonsDetailPrets.AjoutEnabled = True
        Me.BoutonsDetailPrets.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsDetailPrets.Cancel = False
        Me.BoutonsDetailPrets.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsDetailPrets.Location = New System.Drawing.Point(689, 69)
        Me.BoutonsDetailPrets.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsDetailPrets.Modification = True
        Me.BoutonsDetailPrets.ModificationEnabled = True
        Me.BoutonsDetailPrets.Name = "BoutonsDetailPrets"
        Me.BoutonsDetailPrets.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsDetailPrets.Suppression = True
        Me.BoutonsDetailPrets.SuppressionEnabled = True
        Me.BoutonsDetailPrets.TabIndex = 61
        Me.BoutonsDetailPrets.TextAjouter = "Ajouter"
        Me.BoutonsDetailPrets.TextAnnuler = "Annuler"
        Me.BoutonsDetailPrets.TextModifier = "Modifier"
        Me.BoutonsDetailPrets.TextSupprimer = "Supprimer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(208, 356)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(384, 13)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Partie sur la caution ""globale"" des prets de clés de cette personne"
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(699, 4)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 71
        '
        'frmDetailPrets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(781, 559)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BoutonsDetailPrets)
        Me.Controls.Add(Me.grdClef)
        Me.Controls.Add(Me.lblNom)
        Me.Controls.Add(Me.label1)
        Me.Name = "frmDetailPrets"
        Me.Text = "Détail des prêts"
        Me.Titre = "Détail des prêts"
        Me.Controls.SetChildIndex(Me.label1, 0)
        Me.Controls.SetChildIndex(Me.lblNom, 0)
        Me.Controls.SetChildIndex(Me.grdClef, 0)
        Me.Controls.SetChildIndex(Me.BoutonsDetailPrets, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents grdClef As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsDetailPrets As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
End Class
