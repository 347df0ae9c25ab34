<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteSuppression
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
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteSuppression))
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.lblTexteInfo1 = New System.Windows.Forms.Label
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New Global.VELRELIA.ControlsActif.TS_Filtrer
        Me.cboEtab = New Global.VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdAppliquer = New Global.VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.BoutonsSuppression = New Global.VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdHote = New Global.VELRELIA.ControlsLook.TS_Grid
        Me.pnlForm.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Controls.Add(Me.grpInfo)
        Me.pnlForm.Controls.Add(Me.BoutonsSuppression)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Controls.Add(Me.cboEtab)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Size = New System.Drawing.Size(817, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsSuppression, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpInfo, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.lblTexteInfo1)
        Me.grpInfo.Controls.Add(Me.imgInfo)
        Me.grpInfo.Location = New System.Drawing.Point(339, 66)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(377, 95)
        Me.grpInfo.TabIndex = 3
        Me.grpInfo.TabStop = False
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Location = New System.Drawing.Point(11, 27)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(358, 58)
        Me.lblTexteInfo1.TabIndex = 1
        Me.lblTexteInfo1.Text = "Seuls les Hôtes ayant leurs soldes à zéro sont supprimables." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Si vous ne retrouv" & _
            "ez pas un Hôte dans cette liste c'est que " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "probablement un de ses comptes n'a pas " & _
            "été soldé."
        '
        'imgInfo
        '
        appearance3.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = appearance3
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(11, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 0
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(12, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(327, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Suppression multiple de Fiches"
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Location = New System.Drawing.Point(15, 101)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(187, 58)
        Me.grpSelection.TabIndex = 3
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(18, 20)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(156, 26)
        Me.filterHote.Style = CType(0, VELRELIA.ControlsActif.TS_Filtrer.Disposition)
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(345, 13)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(371, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(17, 160)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 4
        '
        'BoutonsSuppression
        '
        Me.BoutonsSuppression.Ajout = False
        Me.BoutonsSuppression.AjoutEnabled = True
        Me.BoutonsSuppression.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsSuppression.Cancel = False
        Me.BoutonsSuppression.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsSuppression.Location = New System.Drawing.Point(725, 160)
        Me.BoutonsSuppression.ModeEdit = CType(0, VELRELIA.ControlsLook.ModeEdit)
        Me.BoutonsSuppression.Modification = False
        Me.BoutonsSuppression.ModificationEnabled = True
        Me.BoutonsSuppression.Name = "BoutonsSuppression"
        Me.BoutonsSuppression.Size = New System.Drawing.Size(78, 90)
        Me.BoutonsSuppression.Suppression = True
        Me.BoutonsSuppression.SuppressionEnabled = True
        Me.BoutonsSuppression.TabIndex = 6
        Me.BoutonsSuppression.TextAjouter = "Ajouter"
        Me.BoutonsSuppression.TextAnnuler = "Annuler"
        Me.BoutonsSuppression.TextModifier = "Modifier"
        Me.BoutonsSuppression.TextSupprimer = "Supprimer"
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = False
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = False
        Me.grdHote.AllowColSizing = CType(0, Infragistics.Win.UltraWinGrid.AllowColSizing)
        Me.grdHote.AllowRowLayoutCellSizing = CType(0, Infragistics.Win.UltraWinGrid.RowLayoutSizing)
        Me.grdHote.AutoFitStyle = CType(0, Infragistics.Win.UltraWinGrid.AutoFitStyle)
        Me.grdHote.BackColor = System.Drawing.SystemColors.Control
        Me.grdHote.BorderStyle = CType(0, Infragistics.Win.UIElementBorderStyle)
        Me.grdHote.CellClickAction = CType(0, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = appearance1
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = CType(0, Infragistics.Win.UltraWinGrid.ShowExpansionIndicator)
        Me.grdHote.FixedRowStyle = CType(0, Infragistics.Win.UltraWinGrid.FixedRowStyle)
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(17, 167)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = CType(0, VELRELIA.ControlsLook.ModeEdit)
        Me.grdHote.ModeExpand = CType(0, VELRELIA.ControlsLook.ModeExpand)
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = CType(0, Infragistics.Win.DefaultableBoolean)
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = CType(0, Infragistics.Win.UltraWinGrid.RowSizing)
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = CType(4, Infragistics.Win.UltraWinGrid.Scrollbars)
        Me.grdHote.SelectTypeRow = CType(2, Infragistics.Win.UltraWinGrid.SelectType)
        Me.grdHote.Size = New System.Drawing.Size(699, 400)
        Me.grdHote.SupportThemes = CType(1, Infragistics.Win.DefaultableBoolean)
        Me.grdHote.TabIndex = 5
        Me.grdHote.TabNavigation = CType(0, Infragistics.Win.UltraWinGrid.TabNavigation)
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = CType(4, Infragistics.Win.UltraWinGrid.UpdateMode)
        '
        'frmHoteSuppression
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(825, 610)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(825, 610)
        Me.Name = "frmHoteSuppression"
        Me.Text = "Suppression multiple d'hotes"
        Me.pnlForm.ResumeLayout(False)
        Me.grpInfo.ResumeLayout(False)
        Me.grpSelection.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents BoutonsSuppression As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
End Class
