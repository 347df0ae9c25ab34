<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListeBlocage
    Inherits VELRELIA.Forms.FormTS

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListeBlocage))
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageBlocageCreance = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdDeverrouillerCreance = New Infragistics.Win.Misc.UltraButton
        Me.grpInfoCreance = New System.Windows.Forms.GroupBox
        Me.imgInfoCreance = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteInfoCreance = New System.Windows.Forms.Label
        Me.grdCreance = New VELRELIA.ControlsLook.TS_SelectGrid()
        Me.lblTitre = New System.Windows.Forms.Label
        Me.tabPageConstatEnCours = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grdConstat = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdDeverrouillerConstat = New Infragistics.Win.Misc.UltraButton
        Me.grpInfoConstat = New System.Windows.Forms.GroupBox
        Me.imgInfoConstat = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteInfoConstat = New System.Windows.Forms.Label
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.tabFondsSociaux = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TS_TabControl1 = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabBlocage = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlForm.SuspendLayout()
        Me.tabPageBlocageCreance.SuspendLayout()
        Me.grpInfoCreance.SuspendLayout()
        Me.tabPageConstatEnCours.SuspendLayout()
        Me.grpInfoConstat.SuspendLayout()
        CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabBlocage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBlocage.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabBlocage)
        Me.pnlForm.Size = New System.Drawing.Size(912, 561)
        Me.pnlForm.Controls.SetChildIndex(Me.tabBlocage, 0)
        '
        'tabPageBlocageCreance
        '
        Me.tabPageBlocageCreance.Controls.Add(Me.cmdDeverrouillerCreance)
        Me.tabPageBlocageCreance.Controls.Add(Me.grpInfoCreance)
        Me.tabPageBlocageCreance.Controls.Add(Me.grdCreance)
        Me.tabPageBlocageCreance.Controls.Add(Me.lblTitre)
        Me.tabPageBlocageCreance.Location = New System.Drawing.Point(2, 34)
        Me.tabPageBlocageCreance.Name = "tabPageBlocageCreance"
        Me.tabPageBlocageCreance.Size = New System.Drawing.Size(908, 525)
        '
        'cmdDeverrouillerCreance
        '
        Appearance26.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdDeverrouillerCreance.Appearance = Appearance26
        Me.cmdDeverrouillerCreance.Enabled = False
        Me.cmdDeverrouillerCreance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeverrouillerCreance.Location = New System.Drawing.Point(786, 109)
        Me.cmdDeverrouillerCreance.Name = "cmdDeverrouillerCreance"
        Me.cmdDeverrouillerCreance.Size = New System.Drawing.Size(102, 28)
        Me.cmdDeverrouillerCreance.TabIndex = 14
        Me.cmdDeverrouillerCreance.Text = "Déverrouiller"
        '
        'grpInfoCreance
        '
        Me.grpInfoCreance.Controls.Add(Me.imgInfoCreance)
        Me.grpInfoCreance.Controls.Add(Me.lblTexteInfoCreance)
        Me.grpInfoCreance.Location = New System.Drawing.Point(12, 46)
        Me.grpInfoCreance.Name = "grpInfoCreance"
        Me.grpInfoCreance.Size = New System.Drawing.Size(758, 91)
        Me.grpInfoCreance.TabIndex = 15
        Me.grpInfoCreance.TabStop = False
        '
        'imgInfoCreance
        '
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoCreance.Appearance = Appearance27
        Me.imgInfoCreance.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoCreance.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfoCreance.Image = CType(resources.GetObject("imgInfoCreance.Image"), Object)
        Me.imgInfoCreance.Location = New System.Drawing.Point(11, 0)
        Me.imgInfoCreance.Name = "imgInfoCreance"
        Me.imgInfoCreance.Size = New System.Drawing.Size(24, 24)
        Me.imgInfoCreance.TabIndex = 0
        '
        'lblTexteInfoCreance
        '
        Me.lblTexteInfoCreance.Location = New System.Drawing.Point(39, 21)
        Me.lblTexteInfoCreance.Name = "lblTexteInfoCreance"
        Me.lblTexteInfoCreance.Size = New System.Drawing.Size(704, 56)
        Me.lblTexteInfoCreance.TabIndex = 0
        Me.lblTexteInfoCreance.Text = resources.GetString("lblTexteInfoCreance.Text")
        '
        'grdCreance
        '
        Me.grdCreance.AfficheAjoutPanier = False
        Me.grdCreance.AfficheExpand = False
        Me.grdCreance.AfficheExportExcel = False
        Me.grdCreance.AfficheNbLigne = True
        Me.grdCreance.AfficheNbSelect = True
        Me.grdCreance.AfficheRecherche = True
        Me.grdCreance.Appli = CType(0, VELRELIA.Global.Appli)
        Me.grdCreance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdCreance.BackColor = System.Drawing.Color.Gainsboro
        Me.grdCreance.CheckBoxOnColumnHeaderGrid = False
        Me.grdCreance.DataSource = Nothing
        Me.grdCreance.Etab = 0
        Me.grdCreance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance28.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance28.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.FontData.Name = "Tahoma"
        Appearance28.FontData.SizeInPoints = 8.0!
        Appearance28.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance28.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdCreance.HeaderAppearance = Appearance28
        Me.grdCreance.HeaderFontData = Appearance28.FontData
        Me.grdCreance.Location = New System.Drawing.Point(12, 148)
        Me.grdCreance.MarqueeText = ""
        Me.grdCreance.Name = "grdCreance"
        Me.grdCreance.Size = New System.Drawing.Size(876, 366)
        Me.grdCreance.TabIndex = 13
        Me.grdCreance.TextGrid = ""
        Me.grdCreance.Valeur = ""
        Me.grdCreance.ValeurArray = CType(resources.GetObject("grdCreance.ValeurArray"), System.Collections.ArrayList)
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 14)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(606, 24)
        Me.lblTitre.TabIndex = 12
        Me.lblTitre.Text = "Liste des créances bloquées"
        '
        'tabPageConstatEnCours
        '
        Me.tabPageConstatEnCours.Controls.Add(Me.grdConstat)
        Me.tabPageConstatEnCours.Controls.Add(Me.cmdDeverrouillerConstat)
        Me.tabPageConstatEnCours.Controls.Add(Me.grpInfoConstat)
        Me.tabPageConstatEnCours.Controls.Add(Me.UltraLabel10)
        Me.tabPageConstatEnCours.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConstatEnCours.Name = "tabPageConstatEnCours"
        Me.tabPageConstatEnCours.Size = New System.Drawing.Size(908, 525)
        '
        'grdConstat
        '
        Me.grdConstat.ActiveCell = Nothing
        Me.grdConstat.ActiveRow = Nothing
        Me.grdConstat.AfficheAjoutPanier = False
        Me.grdConstat.AfficheAucuneDonnee = True
        Me.grdConstat.AfficheExpand = False
        Me.grdConstat.AfficheExportExcel = False
        Me.grdConstat.AfficheExportMail = False
        Me.grdConstat.AfficheImprimer = False
        Me.grdConstat.AfficheLigneActive = False
        Me.grdConstat.AfficheNbLigne = True
        Me.grdConstat.AfficheNbSelect = False
        Me.grdConstat.AfficheRecherche = False
        Me.grdConstat.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdConstat.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdConstat.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdConstat.BackColor = System.Drawing.SystemColors.Control
        Me.grdConstat.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdConstat.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdConstat.ColonneSelect = Nothing
        Me.grdConstat.ColToSearch = Nothing
        Me.grdConstat.ColumnsSortedByValue = CType(resources.GetObject("grdConstat.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConstat.CreationFilter = Nothing
        Me.grdConstat.DataErrorCellAppearance = Appearance29
        Me.grdConstat.DataSource = Nothing
        Me.grdConstat.DefaultRowHeight = -1
        Me.grdConstat.ExpandDetail = True
        Me.grdConstat.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdConstat.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdConstat.LigneActive = 0
        Me.grdConstat.Location = New System.Drawing.Point(12, 148)
        Me.grdConstat.MarqueeText = ""
        Me.grdConstat.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Detail
        Me.grdConstat.ModeExpand = VELRELIA.ControlsLook.ModeExpand.None
        Me.grdConstat.Name = "grdConstat"
        Me.grdConstat.NbSelect = 0
        Me.grdConstat.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdConstat.RowSelectorWidth = 0
        Me.grdConstat.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdConstat.RowSpacingBefore = -1
        Me.grdConstat.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConstat.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdConstat.Size = New System.Drawing.Size(876, 366)
        Me.grdConstat.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdConstat.TabIndex = 29
        Me.grdConstat.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConstat.ToolTipText = ""
        Me.grdConstat.UnSelectRow = True
        Me.grdConstat.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdDeverrouillerConstat
        '
        Appearance17.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.cmdDeverrouillerConstat.Appearance = Appearance17
        Me.cmdDeverrouillerConstat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeverrouillerConstat.Location = New System.Drawing.Point(786, 109)
        Me.cmdDeverrouillerConstat.Name = "cmdDeverrouillerConstat"
        Me.cmdDeverrouillerConstat.Size = New System.Drawing.Size(102, 28)
        Me.cmdDeverrouillerConstat.TabIndex = 26
        Me.cmdDeverrouillerConstat.Text = "Déverrouiller"
        '
        'grpInfoConstat
        '
        Me.grpInfoConstat.Controls.Add(Me.imgInfoConstat)
        Me.grpInfoConstat.Controls.Add(Me.lblTexteInfoConstat)
        Me.grpInfoConstat.Location = New System.Drawing.Point(12, 46)
        Me.grpInfoConstat.Name = "grpInfoConstat"
        Me.grpInfoConstat.Size = New System.Drawing.Size(758, 91)
        Me.grpInfoConstat.TabIndex = 27
        Me.grpInfoConstat.TabStop = False
        '
        'imgInfoConstat
        '
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoConstat.Appearance = Appearance18
        Me.imgInfoConstat.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoConstat.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfoConstat.Image = CType(resources.GetObject("imgInfoConstat.Image"), Object)
        Me.imgInfoConstat.Location = New System.Drawing.Point(11, 0)
        Me.imgInfoConstat.Name = "imgInfoConstat"
        Me.imgInfoConstat.Size = New System.Drawing.Size(24, 24)
        Me.imgInfoConstat.TabIndex = 0
        '
        'lblTexteInfoConstat
        '
        Me.lblTexteInfoConstat.Location = New System.Drawing.Point(39, 21)
        Me.lblTexteInfoConstat.Name = "lblTexteInfoConstat"
        Me.lblTexteInfoConstat.Size = New System.Drawing.Size(713, 56)
        Me.lblTexteInfoConstat.TabIndex = 0
        Me.lblTexteInfoConstat.Text = resources.GetString("lblTexteInfoConstat.Text")
        '
        'UltraLabel10
        '
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel10.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel10.Location = New System.Drawing.Point(11, 14)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(493, 24)
        Me.UltraLabel10.TabIndex = 20
        Me.UltraLabel10.Text = "Liste des bordereaux ELRETRA en cours de traitement"
        '
        'tabFondsSociaux
        '
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabFondsSociaux.Appearance = Appearance22
        Me.tabFondsSociaux.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabFondsSociaux.ClientAreaAppearance = Appearance14
        Me.tabFondsSociaux.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabFondsSociaux.Location = New System.Drawing.Point(0, 0)
        Me.tabFondsSociaux.Name = "tabFondsSociaux"
        Appearance16.BackColor = System.Drawing.Color.White
        Appearance16.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance16.FontData.BoldAsString = "True"
        Appearance16.FontData.Name = "Trebuchet MS"
        Appearance16.FontData.SizeInPoints = 10.0!
        Me.tabFondsSociaux.SelectedTabAppearance = Appearance16
        Me.tabFondsSociaux.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabFondsSociaux.Size = New System.Drawing.Size(200, 100)
        Me.tabFondsSociaux.TabIndex = 0
        Me.tabFondsSociaux.TabSize = New System.Drawing.Size(0, 30)
        Me.tabFondsSociaux.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(196, 77)
        '
        'TS_TabControl1
        '
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.TS_TabControl1.Appearance = Appearance21
        Me.TS_TabControl1.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance32.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.TS_TabControl1.ClientAreaAppearance = Appearance32
        Me.TS_TabControl1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.TS_TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TS_TabControl1.Name = "TS_TabControl1"
        Appearance25.BackColor = System.Drawing.Color.White
        Appearance25.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance25.FontData.BoldAsString = "True"
        Appearance25.FontData.Name = "Trebuchet MS"
        Appearance25.FontData.SizeInPoints = 10.0!
        Me.TS_TabControl1.SelectedTabAppearance = Appearance25
        Me.TS_TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.TS_TabControl1.Size = New System.Drawing.Size(200, 100)
        Me.TS_TabControl1.TabIndex = 0
        Me.TS_TabControl1.TabSize = New System.Drawing.Size(0, 30)
        Me.TS_TabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(196, 77)
        '
        'tabBlocage
        '
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabBlocage.Appearance = Appearance23
        Me.tabBlocage.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance24.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabBlocage.ClientAreaAppearance = Appearance24
        Me.tabBlocage.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tabBlocage.Controls.Add(Me.tabPageBlocageCreance)
        Me.tabBlocage.Controls.Add(Me.tabPageConstatEnCours)
        Me.tabBlocage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBlocage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabBlocage.Location = New System.Drawing.Point(0, 0)
        Me.tabBlocage.MinTabWidth = 180
        Me.tabBlocage.Name = "tabBlocage"
        Appearance30.FontData.BoldAsString = "True"
        Me.tabBlocage.SelectedTabAppearance = Appearance30
        Me.tabBlocage.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tabBlocage.Size = New System.Drawing.Size(912, 561)
        Me.tabBlocage.TabIndex = 3
        UltraTab1.Key = "BlocageCreance"
        UltraTab1.TabPage = Me.tabPageBlocageCreance
        UltraTab1.Text = "Liste des créances bloquées"
        UltraTab2.Key = "ConstatEnCours"
        UltraTab2.TabPage = Me.tabPageConstatEnCours
        UltraTab2.Text = "Liste des bordereaux ELRETRA en attente"
        Me.tabBlocage.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabBlocage.TabSize = New System.Drawing.Size(0, 30)
        Me.tabBlocage.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(908, 525)
        '
        'frmListeBlocage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(920, 590)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(920, 590)
        Me.Name = "frmListeBlocage"
        Me.Text = "Liste des créances et constatations bloquées"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageBlocageCreance.ResumeLayout(False)
        Me.grpInfoCreance.ResumeLayout(False)
        Me.tabPageConstatEnCours.ResumeLayout(False)
        Me.grpInfoConstat.ResumeLayout(False)
        CType(Me.tabFondsSociaux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TS_TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabBlocage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBlocage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabFondsSociaux As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TS_TabControl1 As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabBlocage As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageBlocageCreance As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConstatEnCours As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdDeverrouillerCreance As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpInfoCreance As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfoCreance As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteInfoCreance As System.Windows.Forms.Label
    Friend WithEvents grdCreance As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdDeverrouillerConstat As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpInfoConstat As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfoConstat As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteInfoConstat As System.Windows.Forms.Label
    Friend WithEvents grdConstat As VELRELIA.ControlsLook.TS_Grid

End Class
