<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReceptionRepasFichiersFtp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReceptionRepasFichiersFtp))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.grdFichiersFtp = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdActualiser = New Infragistics.Win.Misc.UltraButton
        Me.BoutonsFichiersFtp = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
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
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(319, 465)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 3
        '
        'grdFichiersFtp
        '
        Me.grdFichiersFtp.ActiveCell = Nothing
        Me.grdFichiersFtp.ActiveRow = Nothing
        Me.grdFichiersFtp.AfficheAjoutPanier = False
        Me.grdFichiersFtp.AfficheAucuneDonnee = True
        Me.grdFichiersFtp.AfficheExpand = False
        Me.grdFichiersFtp.AfficheExportExcel = False
        Me.grdFichiersFtp.AfficheExportMail = False
        Me.grdFichiersFtp.AfficheImprimer = False
        Me.grdFichiersFtp.AfficheLigneActive = False
        Me.grdFichiersFtp.AfficheNbLigne = True
        Me.grdFichiersFtp.AfficheNbSelect = False
        Me.grdFichiersFtp.AfficheRecherche = True
        Me.grdFichiersFtp.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdFichiersFtp.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdFichiersFtp.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdFichiersFtp.BackColor = System.Drawing.SystemColors.Control
        Me.grdFichiersFtp.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdFichiersFtp.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdFichiersFtp.ColonneSelect = Nothing
        Me.grdFichiersFtp.ColToSearch = Nothing
        Me.grdFichiersFtp.ColumnsSortedByValue = CType(resources.GetObject("grdFichiersFtp.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdFichiersFtp.CreationFilter = Nothing
        Me.grdFichiersFtp.DataErrorCellAppearance = Appearance1
        Me.grdFichiersFtp.DataSource = Nothing
        Me.grdFichiersFtp.DefaultRowHeight = -1
        Me.grdFichiersFtp.ExpandDetail = True
        Me.grdFichiersFtp.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdFichiersFtp.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdFichiersFtp.LigneActive = 0
        Me.grdFichiersFtp.Location = New System.Drawing.Point(152, 33)
        Me.grdFichiersFtp.MarqueeText = ""
        Me.grdFichiersFtp.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disable
        Me.grdFichiersFtp.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Lig
        Me.grdFichiersFtp.Name = "grdFichiersFtp"
        Me.grdFichiersFtp.NbSelect() = 0
        Me.grdFichiersFtp.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdFichiersFtp.RowSelectorWidth = 0
        Me.grdFichiersFtp.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdFichiersFtp.RowSpacingBefore = -1
        Me.grdFichiersFtp.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdFichiersFtp.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdFichiersFtp.Size = New System.Drawing.Size(489, 424)
        Me.grdFichiersFtp.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdFichiersFtp.TabIndex = 5
        Me.grdFichiersFtp.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdFichiersFtp.ToolTipText = ""
        Me.grdFichiersFtp.UnSelectRow = True
        Me.grdFichiersFtp.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(152, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(453, 15)
        Me.UltraLabel1.TabIndex = 9
        Me.UltraLabel1.Text = "Indiquez le fichier de repas à réceptionner (par défaut, il s'agit du plus récent)"
        '
        'cmdActualiser
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.cmdActualiser.Appearance = Appearance2
        Me.cmdActualiser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualiser.Location = New System.Drawing.Point(651, 33)
        Me.cmdActualiser.Name = "cmdActualiser"
        Me.cmdActualiser.Size = New System.Drawing.Size(80, 29)
        Me.cmdActualiser.TabIndex = 10
        Me.cmdActualiser.Text = "Actualiser"
        '
        'BoutonsFichiersFtp
        '
        Me.BoutonsFichiersFtp.Ajout = False
        Me.BoutonsFichiersFtp.AjoutEnabled = True
        Me.BoutonsFichiersFtp.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsFichiersFtp.Cancel = False
        Me.BoutonsFichiersFtp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsFichiersFtp.Location = New System.Drawing.Point(652, 68)
        Me.BoutonsFichiersFtp.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disable
        Me.BoutonsFichiersFtp.Modification = False
        Me.BoutonsFichiersFtp.ModificationEnabled = True
        Me.BoutonsFichiersFtp.Name = "BoutonsFichiersFtp"
        Me.BoutonsFichiersFtp.Size = New System.Drawing.Size(78, 84)
        Me.BoutonsFichiersFtp.Suppression = True
        Me.BoutonsFichiersFtp.SuppressionEnabled = False
        Me.BoutonsFichiersFtp.TabIndex = 30
        Me.BoutonsFichiersFtp.TextAjouter = "Ajouter"
        Me.BoutonsFichiersFtp.TextAnnuler = "Annuler"
        Me.BoutonsFichiersFtp.TextModifier = "Modifier"
        Me.BoutonsFichiersFtp.TextSupprimer = "Supprimer"
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(340, 434)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(202, 23)
        Me.ProgressBar.TabIndex = 31
        Me.ProgressBar.Visible = False
        '
        'frmReceptionRepasFichiersFtp
        '
        Me.ClientSize = New System.Drawing.Size(744, 512)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.BoutonsFichiersFtp)
        Me.Controls.Add(Me.cmdActualiser)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.grdFichiersFtp)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.KeyPreview = True
        Me.Name = "frmReceptionRepasFichiersFtp"
        Me.Text = "Choix du fichier de réception de repas à récupérer sur le serveur FTP"
        Me.Titre = "Fichier à réceptionner"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.grdFichiersFtp, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.Controls.SetChildIndex(Me.cmdActualiser, 0)
        Me.Controls.SetChildIndex(Me.BoutonsFichiersFtp, 0)
        Me.Controls.SetChildIndex(Me.ProgressBar, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents grdFichiersFtp As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdActualiser As Infragistics.Win.Misc.UltraButton

    Friend WithEvents BoutonsFichiersFtp As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
End Class
