<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteSondage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteSondage))
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.imgTitreSondage = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreSondage = New Infragistics.Win.Misc.UltraLabel
        Me.grdReponse = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsReponse = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.imgTitreReponse = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreReponse = New Infragistics.Win.Misc.UltraLabel
        Me.pnlReponse = New Iocomp.Instrumentation.Professional.Panel
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtSondageHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.pnlReponse.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgTitreSondage
        '
        Me.imgTitreSondage.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreSondage.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreSondage.Image = CType(resources.GetObject("imgTitreSondage.Image"), Object)
        Me.imgTitreSondage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreSondage.Location = New System.Drawing.Point(20, 5)
        Me.imgTitreSondage.Name = "imgTitreSondage"
        Me.imgTitreSondage.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreSondage.TabIndex = 0
        '
        'lblTitreSondage
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.ForeColor = System.Drawing.Color.MediumBlue
        Appearance15.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreSondage.Appearance = Appearance15
        Me.lblTitreSondage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSondage.Font = New System.Drawing.Font("Trebuchet MS", 12.75!)
        Me.lblTitreSondage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSondage.Location = New System.Drawing.Point(70, 10)
        Me.lblTitreSondage.Name = "lblTitreSondage"
        Me.lblTitreSondage.Size = New System.Drawing.Size(117, 24)
        Me.lblTitreSondage.TabIndex = 0
        Me.lblTitreSondage.Text = "Sondages"
        '
        'grdReponse
        '
        Me.grdReponse.ActiveCell = Nothing
        Me.grdReponse.ActiveRow = Nothing
        Me.grdReponse.AfficheAjoutPanier = False
        Me.grdReponse.AfficheAucuneDonnee = False
        Me.grdReponse.AfficheExpand = False
        Me.grdReponse.AfficheExportExcel = False
        Me.grdReponse.AfficheExportMail = False
        Me.grdReponse.AfficheImprimer = False
        Me.grdReponse.AfficheLigneActive = False
        Me.grdReponse.AfficheNbLigne = True
        Me.grdReponse.AfficheNbSelect = False
        Me.grdReponse.AfficheRecherche = False
        Me.grdReponse.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdReponse.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdReponse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdReponse.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdReponse.BackColor = System.Drawing.SystemColors.Control
        Me.grdReponse.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdReponse.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdReponse.ColonneSelect = Nothing
        Me.grdReponse.ColToSearch = Nothing
        Me.grdReponse.ColumnsSortedByValue = CType(resources.GetObject("grdReponse.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdReponse.CreationFilter = Nothing
        Me.grdReponse.DataErrorCellAppearance = Appearance16
        Me.grdReponse.DataSource = Nothing
        Me.grdReponse.DefaultRowHeight = -1
        Me.grdReponse.ExpandDetail = True
        Me.grdReponse.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdReponse.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdReponse.LigneActive = 0
        Me.grdReponse.Location = New System.Drawing.Point(12, 113)
        Me.grdReponse.MarqueeText = ""
        Me.grdReponse.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdReponse.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Horizontaux
        Me.grdReponse.Name = "grdReponse"
        Me.grdReponse.NbSelect = 0
        Me.grdReponse.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.grdReponse.RowSelectorWidth = 0
        Me.grdReponse.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdReponse.RowSpacingBefore = -1
        Me.grdReponse.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdReponse.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdReponse.Size = New System.Drawing.Size(476, 371)
        Me.grdReponse.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdReponse.TabIndex = 1
        Me.grdReponse.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdReponse.ToolTipText = ""
        Me.grdReponse.UnSelectRow = True
        Me.grdReponse.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsReponse
        '
        Me.BoutonsReponse.Ajout = False
        Me.BoutonsReponse.AjoutEnabled = True
        Me.BoutonsReponse.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsReponse.Cancel = False
        Me.BoutonsReponse.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsReponse.Location = New System.Drawing.Point(494, 106)
        Me.BoutonsReponse.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.BoutonsReponse.Modification = True
        Me.BoutonsReponse.ModificationEnabled = True
        Me.BoutonsReponse.Name = "BoutonsReponse"
        Me.BoutonsReponse.Size = New System.Drawing.Size(78, 105)
        Me.BoutonsReponse.Suppression = False
        Me.BoutonsReponse.SuppressionEnabled = True
        Me.BoutonsReponse.TabIndex = 2
        Me.BoutonsReponse.TextAjouter = "Ajouter"
        Me.BoutonsReponse.TextAnnuler = "Annuler"
        Me.BoutonsReponse.TextModifier = "Modifier"
        Me.BoutonsReponse.TextSupprimer = "Supprimer"
        '
        'imgTitreReponse
        '
        Me.imgTitreReponse.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreReponse.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreReponse.Image = CType(resources.GetObject("imgTitreReponse.Image"), Object)
        Me.imgTitreReponse.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreReponse.Location = New System.Drawing.Point(12, 4)
        Me.imgTitreReponse.Name = "imgTitreReponse"
        Me.imgTitreReponse.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreReponse.TabIndex = 0
        '
        'lblTitreReponse
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Appearance17.ForeColor = System.Drawing.Color.Navy
        Appearance17.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreReponse.Appearance = Appearance17
        Me.lblTitreReponse.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReponse.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreReponse.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreReponse.Location = New System.Drawing.Point(52, 16)
        Me.lblTitreReponse.Name = "lblTitreReponse"
        Me.lblTitreReponse.Size = New System.Drawing.Size(365, 24)
        Me.lblTitreReponse.TabIndex = 0
        Me.lblTitreReponse.Text = "Historique des réponses aux sondages"
        '
        'pnlReponse
        '
        Me.pnlReponse.LoadingBegin()
        Me.pnlReponse.Bevel.Visible = False
        Me.pnlReponse.Border.Style = Iocomp.Types.BorderStyleControl.BumpOut
        Me.pnlReponse.Controls.Add(Me.grpPeriode)
        Me.pnlReponse.Controls.Add(Me.imgTitreReponse)
        Me.pnlReponse.Controls.Add(Me.grdReponse)
        Me.pnlReponse.Controls.Add(Me.BoutonsReponse)
        Me.pnlReponse.Controls.Add(Me.lblTitreReponse)
        Me.pnlReponse.Location = New System.Drawing.Point(1, 65)
        Me.pnlReponse.Name = "pnlReponse"
        Me.pnlReponse.Size = New System.Drawing.Size(578, 489)
        Me.pnlReponse.Title.Text = ""
        Me.pnlReponse.Title.Visible = False
        Me.pnlReponse.LoadingEnd()
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtSondageHisto)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(12, 46)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(476, 61)
        Me.grpPeriode.TabIndex = 3
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtSondageHisto
        '
        Me.dtSondageHisto.BackColor = System.Drawing.Color.Transparent
        Me.dtSondageHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtSondageHisto.HeureVisible = False
        Me.dtSondageHisto.Location = New System.Drawing.Point(22, 22)
        Me.dtSondageHisto.MonthPeriode = False
        Me.dtSondageHisto.Name = "dtSondageHisto"
        Me.dtSondageHisto.Size = New System.Drawing.Size(399, 37)
        Me.dtSondageHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.dtSondageHisto.TabIndex = 1
        '
        'TS_HoteSondage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.pnlReponse)
        Me.Controls.Add(Me.imgTitreSondage)
        Me.Controls.Add(Me.lblTitreSondage)
        Me.Name = "TS_HoteSondage"
        Me.Size = New System.Drawing.Size(585, 550)
        Me.pnlReponse.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgTitreSondage As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreSondage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdReponse As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsReponse As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents imgTitreReponse As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreReponse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlReponse As Iocomp.Instrumentation.Professional.Panel
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents dtSondageHisto As VELRELIA.ControlsLook.TS_Periode

End Class
