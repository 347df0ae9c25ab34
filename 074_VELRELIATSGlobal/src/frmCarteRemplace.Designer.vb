<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCarteRemplace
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCarteRemplace))
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdCarteRemplace = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.BoutonsCarteRemplace = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdNettoyerCarteRemplace = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdNettoyerCarteRemplace)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.grpPeriode)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Controls.Add(Me.grdCarteRemplace)
        Me.pnlForm.Controls.Add(Me.cboEtab)
        Me.pnlForm.Controls.Add(Me.BoutonsCarteRemplace)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Size = New System.Drawing.Size(992, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsCarteRemplace, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdCarteRemplace, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdNettoyerCarteRemplace, 0)
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 119)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 4
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.tsPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(14, 50)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(407, 58)
        Me.grpPeriode.TabIndex = 2
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(5, 20)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(394, 37)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.tsPeriode.TabIndex = 1
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Location = New System.Drawing.Point(432, 50)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(164, 58)
        Me.grpSelection.TabIndex = 3
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.TSHotelier
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.DateDebut = New Date(CType(0, Long))
        Me.filterHote.DateFin = New Date(CType(0, Long))
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreBorne = False
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.FiltreHistorique = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(11, 22)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(150, 26)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontale
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'grdCarteRemplace
        '
        Me.grdCarteRemplace.ActiveCell = Nothing
        Me.grdCarteRemplace.ActiveRow = Nothing
        Me.grdCarteRemplace.AfficheAjoutPanier = False
        Me.grdCarteRemplace.AfficheAucuneDonnee = False
        Me.grdCarteRemplace.AfficheExpand = False
        Me.grdCarteRemplace.AfficheExportExcel = False
        Me.grdCarteRemplace.AfficheExportMail = False
        Me.grdCarteRemplace.AfficheImprimer = False
        Me.grdCarteRemplace.AfficheLigneActive = False
        Me.grdCarteRemplace.AfficheNbLigne = True
        Me.grdCarteRemplace.AfficheNbSelect = False
        Me.grdCarteRemplace.AfficheRecherche = True
        Me.grdCarteRemplace.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCarteRemplace.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCarteRemplace.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCarteRemplace.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCarteRemplace.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCarteRemplace.ColonneSelect = Nothing
        Me.grdCarteRemplace.ColToSearch = Nothing
        Me.grdCarteRemplace.ColumnsSortedByValue = CType(resources.GetObject("grdCarteRemplace.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCarteRemplace.CreationFilter = Nothing
        Me.grdCarteRemplace.DataErrorCellAppearance = Appearance1
        Me.grdCarteRemplace.DataSource = Nothing
        Me.grdCarteRemplace.DefaultRowHeight = -1
        Me.grdCarteRemplace.ExpandDetail = True
        Me.grdCarteRemplace.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCarteRemplace.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCarteRemplace.LigneActive = 0
        Me.grdCarteRemplace.Location = New System.Drawing.Point(14, 126)
        Me.grdCarteRemplace.MarqueeText = ""
        Me.grdCarteRemplace.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdCarteRemplace.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdCarteRemplace.Name = "grdCarteRemplace"
        Me.grdCarteRemplace.NbSelect = 0
        Me.grdCarteRemplace.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCarteRemplace.RowSelectorWidth = 0
        Me.grdCarteRemplace.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCarteRemplace.RowSpacingBefore = -1
        Me.grdCarteRemplace.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCarteRemplace.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCarteRemplace.Size = New System.Drawing.Size(876, 428)
        Me.grdCarteRemplace.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCarteRemplace.TabIndex = 5
        Me.grdCarteRemplace.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdCarteRemplace.ToolTipText = ""
        Me.grdCarteRemplace.UnSelectRow = True
        Me.grdCarteRemplace.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(464, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Tickets de remplacement et parrainage"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(403, 10)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(278, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'BoutonsCarteRemplace
        '
        Me.BoutonsCarteRemplace.Ajout = True
        Me.BoutonsCarteRemplace.AjoutEnabled = False
        Me.BoutonsCarteRemplace.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCarteRemplace.Cancel = False
        Me.BoutonsCarteRemplace.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsCarteRemplace.Location = New System.Drawing.Point(901, 119)
        Me.BoutonsCarteRemplace.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsCarteRemplace.Modification = False
        Me.BoutonsCarteRemplace.ModificationEnabled = True
        Me.BoutonsCarteRemplace.Name = "BoutonsCarteRemplace"
        Me.BoutonsCarteRemplace.Size = New System.Drawing.Size(78, 99)
        Me.BoutonsCarteRemplace.Suppression = False
        Me.BoutonsCarteRemplace.SuppressionEnabled = True
        Me.BoutonsCarteRemplace.TabIndex = 6
        Me.BoutonsCarteRemplace.TextAjouter = "Ajouter"
        Me.BoutonsCarteRemplace.TextAnnuler = "Annuler"
        Me.BoutonsCarteRemplace.TextModifier = "Modifier"
        Me.BoutonsCarteRemplace.TextSupprimer = "Supprimer"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(901, 224)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 19
        '
        'cmdNettoyerCarteRemplace
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdNettoyerCarteRemplace.Appearance = Appearance3
        Me.cmdNettoyerCarteRemplace.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNettoyerCarteRemplace.Location = New System.Drawing.Point(901, 464)
        Me.cmdNettoyerCarteRemplace.Name = "cmdNettoyerCarteRemplace"
        Me.cmdNettoyerCarteRemplace.Size = New System.Drawing.Size(78, 28)
        Me.cmdNettoyerCarteRemplace.TabIndex = 37
        Me.cmdNettoyerCarteRemplace.Text = "Purger"
        '
        'frmCarteRemplace
        '
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1000, 600)
        Me.Name = "frmCarteRemplace"
        Me.Text = "Tickets de remplacement et parrainages"
        Me.pnlForm.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        Me.grpSelection.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents BoutonsCarteRemplace As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grdCarteRemplace As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdNettoyerCarteRemplace As Infragistics.Win.Misc.UltraButton
End Class
