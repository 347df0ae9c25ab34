<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEdition
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grdEdition As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsEdition As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdEditerRTF As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents rtfText As System.Windows.Forms.RichTextBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTotalReaffect As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdDefautTitre As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdDefautTout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdDefautTexte As Infragistics.Win.Misc.UltraButton

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grdEdition = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsEdition = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdEditerRTF = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.rtfText = New System.Windows.Forms.RichTextBox
        Me.lblTitreTotalReaffect = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdDefautTitre = New Infragistics.Win.Misc.UltraButton
        Me.cmdDefautTout = New Infragistics.Win.Misc.UltraButton
        Me.cmdDefautTexte = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdDefautTexte)
        Me.pnlForm.Controls.Add(Me.cmdDefautTout)
        Me.pnlForm.Controls.Add(Me.cmdDefautTitre)
        Me.pnlForm.Controls.Add(Me.UltraLabel1)
        Me.pnlForm.Controls.Add(Me.lblTitreTotalReaffect)
        Me.pnlForm.Controls.Add(Me.rtfText)
        Me.pnlForm.Controls.Add(Me.cmdEditerRTF)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grdEdition)
        Me.pnlForm.Controls.Add(Me.BoutonsEdition)
        Me.pnlForm.Size = New System.Drawing.Size(1017, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsEdition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdEdition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdEditerRTF, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.rtfText, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreTotalReaffect, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdDefautTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdDefautTout, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdDefautTexte, 0)
        '
        'lblTitre
        '
        Me.lblTitre.AutoSize = True
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(291, 23)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Tag = "Personnalisation des Editions"
        Me.lblTitre.Text = "Personnalisation des Editions"
        '
        'grdEdition
        '
        Me.grdEdition.ActiveCell = Nothing
        Me.grdEdition.ActiveRow = Nothing
        Me.grdEdition.AfficheAucuneDonnee = False
        Me.grdEdition.AfficheExpand = False
        Me.grdEdition.AfficheExportExcel = False
        Me.grdEdition.AfficheExportMail = False
        Me.grdEdition.AfficheLigneActive = False
        Me.grdEdition.AfficheNbLigne = True
        Me.grdEdition.AfficheNbSelect = False
        Me.grdEdition.AfficheRecherche = False
        Me.grdEdition.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdEdition.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdEdition.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEdition.BackColor = System.Drawing.SystemColors.Control
        Me.grdEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEdition.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdEdition.ColonneSelect = Nothing
        Me.grdEdition.ColToSearch = Nothing
        Me.grdEdition.ColumnsSortedByValue = Nothing
        Me.grdEdition.CreationFilter = Nothing
        Me.grdEdition.DataErrorCellAppearance = Appearance69
        Me.grdEdition.DataSource = Nothing
        Me.grdEdition.DefaultRowHeight = -1
        Me.grdEdition.ExpandDetail = True
        Me.grdEdition.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEdition.LigneActive = 0
        Me.grdEdition.Location = New System.Drawing.Point(14, 111)
        Me.grdEdition.MarqueeText = ""
        Me.grdEdition.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdEdition.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Basic
        Me.grdEdition.Name = "grdEdition"
        Me.grdEdition.NbSelect = 0
        Me.grdEdition.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdEdition.RowSelectorWidth = 0
        Me.grdEdition.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEdition.RowSpacingBefore = -1
        Me.grdEdition.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEdition.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdEdition.Size = New System.Drawing.Size(361, 457)
        Me.grdEdition.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEdition.TabIndex = 1
        Me.grdEdition.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEdition.ToolTipText = ""
        Me.grdEdition.UnSelectRow = True
        Me.grdEdition.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsEdition
        '
        Me.BoutonsEdition.Ajout = False
        Me.BoutonsEdition.AjoutEnabled = False
        Me.BoutonsEdition.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsEdition.Cancel = False
        Me.BoutonsEdition.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsEdition.Location = New System.Drawing.Point(381, 7)
        Me.BoutonsEdition.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.BoutonsEdition.Modification = True
        Me.BoutonsEdition.ModificationEnabled = True
        Me.BoutonsEdition.Name = "BoutonsEdition"
        Me.BoutonsEdition.Size = New System.Drawing.Size(78, 105)
        Me.BoutonsEdition.Suppression = False
        Me.BoutonsEdition.SuppressionEnabled = False
        Me.BoutonsEdition.TabIndex = 2
        Me.BoutonsEdition.TextAjouter = "Ajouter"
        Me.BoutonsEdition.TextAnnuler = "Annuler"
        Me.BoutonsEdition.TextModifier = "Modifier"
        Me.BoutonsEdition.TextSupprimer = "Supprimer"
        '
        'cmdEditerRTF
        '
        Me.cmdEditerRTF.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTF.Enabled = False
        Me.cmdEditerRTF.Location = New System.Drawing.Point(931, 72)
        Me.cmdEditerRTF.Name = "cmdEditerRTF"
        Me.cmdEditerRTF.SetText = "Editer"
        Me.cmdEditerRTF.Size = New System.Drawing.Size(78, 33)
        Me.cmdEditerRTF.TabIndex = 41
        '
        'rtfText
        '
        Me.rtfText.AcceptsTab = True
        Me.rtfText.BackColor = System.Drawing.SystemColors.Control
        Me.rtfText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfText.HideSelection = False
        Me.rtfText.Location = New System.Drawing.Point(381, 111)
        Me.rtfText.Name = "rtfText"
        Me.rtfText.ReadOnly = True
        Me.rtfText.Size = New System.Drawing.Size(628, 457)
        Me.rtfText.TabIndex = 42
        Me.rtfText.Text = ""
        '
        'lblTitreTotalReaffect
        '
        Me.lblTitreTotalReaffect.AutoSize = True
        Me.lblTitreTotalReaffect.Location = New System.Drawing.Point(19, 84)
        Me.lblTitreTotalReaffect.Name = "lblTitreTotalReaffect"
        Me.lblTitreTotalReaffect.Size = New System.Drawing.Size(102, 15)
        Me.lblTitreTotalReaffect.TabIndex = 43
        Me.lblTitreTotalReaffect.Text = "Choix de l'édition"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(386, 84)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(103, 15)
        Me.UltraLabel1.TabIndex = 44
        Me.UltraLabel1.Text = "Contenu du texte"
        '
        'cmdDefautTitre
        '
        Me.cmdDefautTitre.Location = New System.Drawing.Point(191, 77)
        Me.cmdDefautTitre.Name = "cmdDefautTitre"
        Me.cmdDefautTitre.Size = New System.Drawing.Size(184, 28)
        Me.cmdDefautTitre.TabIndex = 45
        Me.cmdDefautTitre.Text = "Restaurer le titre par défaut"
        '
        'cmdDefautTout
        '
        Me.cmdDefautTout.Location = New System.Drawing.Point(741, 13)
        Me.cmdDefautTout.Name = "cmdDefautTout"
        Me.cmdDefautTout.Size = New System.Drawing.Size(268, 26)
        Me.cmdDefautTout.TabIndex = 46
        Me.cmdDefautTout.Text = "Restaurer toutes les valeurs par défaut"
        '
        'cmdDefautTexte
        '
        Me.cmdDefautTexte.Location = New System.Drawing.Point(741, 77)
        Me.cmdDefautTexte.Name = "cmdDefautTexte"
        Me.cmdDefautTexte.Size = New System.Drawing.Size(184, 28)
        Me.cmdDefautTexte.TabIndex = 47
        Me.cmdDefautTexte.Text = "Restaurer le texte par défaut"
        '
        'frmEdition
        '
        Me.ClientSize = New System.Drawing.Size(1025, 610)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.Name = "frmEdition"
        Me.Text = "Personnalisation des Editions"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
