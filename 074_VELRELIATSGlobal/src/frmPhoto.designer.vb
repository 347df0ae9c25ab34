Partial Class frmPhoto
    Inherits Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPhoto))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Tab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Tab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.prgBarrePhoto = New System.Windows.Forms.ProgressBar
        Me.splitContainer = New System.Windows.Forms.SplitContainer
        Me.treeView = New System.Windows.Forms.TreeView
        Me.lstPhoto = New System.Windows.Forms.ListView
        Me.imgListPhoto = New System.Windows.Forms.ImageList(Me.components)
        Me.lblTitreEtape1 = New System.Windows.Forms.Label
        Me.lblTitreEtape2 = New System.Windows.Forms.Label
        Me.cmdAttribuer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.lblTitreEtab = New System.Windows.Forms.Label
        Me.cmdPhoto = New Infragistics.Win.Misc.UltraButton
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtCheminPhoto = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreCheminPhoto = New System.Windows.Forms.Label
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.infoAttribAutoChampLibre = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.chkAttribAutoParcourirSousRepertoires = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtAttribAutoChampLibre = New System.Windows.Forms.TextBox
        Me.optAttribAutoChamp = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.lblAttribAutoExemple = New System.Windows.Forms.Label
        Me.UltraPictureBox9 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.chkAttribAutoEffacer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cboAttribAutoChamp = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtAttribAutoChemin = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdAttribAutoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox7 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox8 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteAstuce1 = New System.Windows.Forms.Label
        Me.grpPersonneRaz = New System.Windows.Forms.GroupBox
        Me.filtreRaz = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cmdRaz = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.UltraPictureBox11 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox12 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.tabPageTrombinoscope = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox10 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblAucunHote = New Infragistics.Win.Misc.UltraLabel
        Me.pnlTrombinoscope = New System.Windows.Forms.Panel
        Me.lblTitreDivisionId = New Infragistics.Win.Misc.UltraLabel
        Me.cboDivision = New VELRELIA.ControlsLook.TS_ComboDivision
        Me.optTypeHote = New VELRELIA.ControlsLook.TS_SelectChkOpt
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitreTrombinoscope = New System.Windows.Forms.Label
        Me.tabPageAttribution = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabAttribPhoto = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblTitreAttribution = New System.Windows.Forms.Label
        Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtRepertoirePhoto = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTexteInfo = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.imgEtape4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.UltraPictureBox6 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdTraitement = New System.Windows.Forms.Button
        Me.UltraPictureBox5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblDossierDestination = New System.Windows.Forms.Label
        Me.lblDossierSource = New System.Windows.Forms.Label
        Me.cmdDossierDestination = New System.Windows.Forms.Button
        Me.cmdDossierSource = New System.Windows.Forms.Button
        Me.lblTitreConfiguration = New Infragistics.Win.Misc.UltraLabel
        Me.tabPhoto = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.TS_ComboDivision1 = New VELRELIA.ControlsLook.TS_ComboDivision
        Me.TS_SelectChkOpt1 = New VELRELIA.ControlsLook.TS_SelectChkOpt
        Me.TS_BoutonPrint1 = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.Label6 = New System.Windows.Forms.Label
        Me.imgListHote = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.splitContainer.Panel1.SuspendLayout()
        Me.splitContainer.Panel2.SuspendLayout()
        Me.splitContainer.SuspendLayout()
        CType(Me.txtCheminPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.optAttribAutoChamp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAttribAutoChamp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAttribAutoChemin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpPersonneRaz.SuspendLayout()
        Me.tabPageTrombinoscope.SuspendLayout()
        CType(Me.cboDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageAttribution.SuspendLayout()
        CType(Me.tabAttribPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAttribPhoto.SuspendLayout()
        Me.tabPageConfig.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtRepertoirePhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tabPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPhoto.SuspendLayout()
        CType(Me.TS_ComboDivision1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabPhoto)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 585)
        Me.pnlForm.Controls.SetChildIndex(Me.tabPhoto, 0)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.prgBarrePhoto)
        Me.UltraTabPageControl1.Controls.Add(Me.splitContainer)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTitreEtape1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTitreEtape2)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdAttribuer)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTitreEtab)
        Me.UltraTabPageControl1.Controls.Add(Me.cmdPhoto)
        Me.UltraTabPageControl1.Controls.Add(Me.imgEtape3)
        Me.UltraTabPageControl1.Controls.Add(Me.txtCheminPhoto)
        Me.UltraTabPageControl1.Controls.Add(Me.imgEtape2)
        Me.UltraTabPageControl1.Controls.Add(Me.imgEtape1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTitreCheminPhoto)
        Me.UltraTabPageControl1.Controls.Add(Me.cboEtab)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(978, 480)
        '
        'prgBarrePhoto
        '
        Me.prgBarrePhoto.Location = New System.Drawing.Point(19, 457)
        Me.prgBarrePhoto.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.prgBarrePhoto.Name = "prgBarrePhoto"
        Me.prgBarrePhoto.Size = New System.Drawing.Size(940, 17)
        Me.prgBarrePhoto.TabIndex = 11
        Me.prgBarrePhoto.Visible = False
        '
        'splitContainer
        '
        Me.splitContainer.AllowDrop = True
        Me.splitContainer.Location = New System.Drawing.Point(19, 89)
        Me.splitContainer.Name = "splitContainer"
        '
        'splitContainer.Panel1
        '
        Me.splitContainer.Panel1.Controls.Add(Me.treeView)
        '
        'splitContainer.Panel2
        '
        Me.splitContainer.Panel2.Controls.Add(Me.lstPhoto)
        Me.splitContainer.Size = New System.Drawing.Size(940, 365)
        Me.splitContainer.SplitterDistance = 351
        Me.splitContainer.TabIndex = 10
        '
        'treeView
        '
        Me.treeView.AllowDrop = True
        Me.treeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeView.HideSelection = False
        Me.treeView.Location = New System.Drawing.Point(0, 0)
        Me.treeView.Name = "treeView"
        Me.treeView.Size = New System.Drawing.Size(351, 365)
        Me.treeView.TabIndex = 9
        '
        'lstPhoto
        '
        Me.lstPhoto.AllowDrop = True
        Me.lstPhoto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPhoto.HideSelection = False
        Me.lstPhoto.LargeImageList = Me.imgListPhoto
        Me.lstPhoto.Location = New System.Drawing.Point(0, 0)
        Me.lstPhoto.Margin = New System.Windows.Forms.Padding(0)
        Me.lstPhoto.Name = "lstPhoto"
        Me.lstPhoto.Size = New System.Drawing.Size(585, 365)
        Me.lstPhoto.TabIndex = 8
        Me.lstPhoto.UseCompatibleStateImageBehavior = False
        '
        'imgListPhoto
        '
        Me.imgListPhoto.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imgListPhoto.ImageSize = New System.Drawing.Size(IMAGE_WIDTH, IMAGE_WIDTH)
        Me.imgListPhoto.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblTitreEtape1
        '
        Me.lblTitreEtape1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape1.Location = New System.Drawing.Point(46, 19)
        Me.lblTitreEtape1.Name = "lblTitreEtape1"
        Me.lblTitreEtape1.Size = New System.Drawing.Size(189, 16)
        Me.lblTitreEtape1.TabIndex = 0
        Me.lblTitreEtape1.Text = "Sélectionner une personne"
        '
        'lblTitreEtape2
        '
        Me.lblTitreEtape2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape2.Location = New System.Drawing.Point(437, 20)
        Me.lblTitreEtape2.Name = "lblTitreEtape2"
        Me.lblTitreEtape2.Size = New System.Drawing.Size(150, 16)
        Me.lblTitreEtape2.TabIndex = 0
        Me.lblTitreEtape2.Text = "Sélectionner sa photo"
        '
        'cmdAttribuer
        '
        Me.cmdAttribuer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAttribuer.Location = New System.Drawing.Point(750, 48)
        Me.cmdAttribuer.Name = "cmdAttribuer"
        Me.cmdAttribuer.SetText = "Appliquer"
        Me.cmdAttribuer.Size = New System.Drawing.Size(78, 34)
        Me.cmdAttribuer.TabIndex = 6
        '
        'lblTitreEtab
        '
        Me.lblTitreEtab.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtab.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtab.Location = New System.Drawing.Point(19, 43)
        Me.lblTitreEtab.Name = "lblTitreEtab"
        Me.lblTitreEtab.Size = New System.Drawing.Size(216, 16)
        Me.lblTitreEtab.TabIndex = 0
        Me.lblTitreEtab.Text = "Établissements"
        '
        'cmdPhoto
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdPhoto.Appearance = Appearance3
        Me.cmdPhoto.Enabled = False
        Me.cmdPhoto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPhoto.Location = New System.Drawing.Point(881, 54)
        Me.cmdPhoto.Name = "cmdPhoto"
        Me.cmdPhoto.Size = New System.Drawing.Size(78, 28)
        Me.cmdPhoto.TabIndex = 5
        Me.cmdPhoto.Text = "Capturer"
        '
        'imgEtape3
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.Appearance = Appearance1
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(771, 9)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 0
        '
        'txtCheminPhoto
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance2.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtCheminPhoto.Appearance = Appearance2
        Me.txtCheminPhoto.BackColor = System.Drawing.SystemColors.Window
        EditorButton3.AccessibleDescription = "Parcourrir"
        EditorButton3.AccessibleName = "Parcourrir"
        EditorButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        EditorButton3.Text = "..."
        Me.txtCheminPhoto.ButtonsRight.Add(EditorButton3)
        Me.txtCheminPhoto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminPhoto.Location = New System.Drawing.Point(409, 60)
        Me.txtCheminPhoto.Name = "txtCheminPhoto"
        Me.txtCheminPhoto.ReadOnly = True
        Me.txtCheminPhoto.Size = New System.Drawing.Size(294, 22)
        Me.txtCheminPhoto.TabIndex = 3
        '
        'imgEtape2
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.Appearance = Appearance4
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(409, 9)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 0
        '
        'imgEtape1
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.Appearance = Appearance6
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(15, 9)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 0
        '
        'lblTitreCheminPhoto
        '
        Me.lblTitreCheminPhoto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCheminPhoto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCheminPhoto.Location = New System.Drawing.Point(409, 43)
        Me.lblTitreCheminPhoto.Name = "lblTitreCheminPhoto"
        Me.lblTitreCheminPhoto.Size = New System.Drawing.Size(126, 16)
        Me.lblTitreCheminPhoto.TabIndex = 0
        Me.lblTitreCheminPhoto.Text = "Dossier photos"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = CType(Nothing, Infragistics.Win.UltraWinGrid.UltraGridRow)
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(19, 60)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = CType(Nothing, Infragistics.Win.UltraWinGrid.UltraGridRow)
        Me.cboEtab.Size = New System.Drawing.Size(331, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.infoAttribAutoChampLibre)
        Me.UltraTabPageControl2.Controls.Add(Me.chkAttribAutoParcourirSousRepertoires)
        Me.UltraTabPageControl2.Controls.Add(Me.Label7)
        Me.UltraTabPageControl2.Controls.Add(Me.txtAttribAutoChampLibre)
        Me.UltraTabPageControl2.Controls.Add(Me.optAttribAutoChamp)
        Me.UltraTabPageControl2.Controls.Add(Me.filterHote)
        Me.UltraTabPageControl2.Controls.Add(Me.lblAttribAutoExemple)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPictureBox9)
        Me.UltraTabPageControl2.Controls.Add(Me.chkAttribAutoEffacer)
        Me.UltraTabPageControl2.Controls.Add(Me.cboAttribAutoChamp)
        Me.UltraTabPageControl2.Controls.Add(Me.Label5)
        Me.UltraTabPageControl2.Controls.Add(Me.txtAttribAutoChemin)
        Me.UltraTabPageControl2.Controls.Add(Me.Label4)
        Me.UltraTabPageControl2.Controls.Add(Me.cmdAttribAutoAppliquer)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPictureBox3)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPictureBox7)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPictureBox8)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(978, 480)
        '
        'infoAttribAutoChampLibre
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Me.infoAttribAutoChampLibre.Appearance = Appearance8
        Me.infoAttribAutoChampLibre.BackColor = System.Drawing.Color.Transparent
        Me.infoAttribAutoChampLibre.BorderShadowColor = System.Drawing.Color.Empty
        Me.infoAttribAutoChampLibre.Image = CType(resources.GetObject("infoAttribAutoChampLibre.Image"), Object)
        Me.infoAttribAutoChampLibre.Location = New System.Drawing.Point(548, 95)
        Me.infoAttribAutoChampLibre.Name = "infoAttribAutoChampLibre"
        Me.infoAttribAutoChampLibre.Size = New System.Drawing.Size(24, 24)
        Me.infoAttribAutoChampLibre.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.infoAttribAutoChampLibre, resources.GetString("infoAttribAutoChampLibre.ToolTip"))
        '
        'chkAttribAutoParcourirSousRepertoires
        '
        Me.chkAttribAutoParcourirSousRepertoires.BackColor = System.Drawing.Color.Transparent
        Me.chkAttribAutoParcourirSousRepertoires.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAttribAutoParcourirSousRepertoires.Location = New System.Drawing.Point(52, 203)
        Me.chkAttribAutoParcourirSousRepertoires.Name = "chkAttribAutoParcourirSousRepertoires"
        Me.chkAttribAutoParcourirSousRepertoires.Size = New System.Drawing.Size(404, 18)
        Me.chkAttribAutoParcourirSousRepertoires.TabIndex = 10
        Me.chkAttribAutoParcourirSousRepertoires.Text = "Parcourir également les sous-répertoires"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(510, IMAGE_WIDTH)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = ".JPG"
        Me.ToolTip1.SetToolTip(Me.Label7, "Les autres formats d'image (BMP, PNG ...) sont également acceptés.")
        '
        'txtAttribAutoChampLibre
        '
        Me.txtAttribAutoChampLibre.Enabled = False
        Me.txtAttribAutoChampLibre.Location = New System.Drawing.Point(187, 97)
        Me.txtAttribAutoChampLibre.Name = "txtAttribAutoChampLibre"
        Me.txtAttribAutoChampLibre.Size = New System.Drawing.Size(317, 21)
        Me.txtAttribAutoChampLibre.TabIndex = 5
        Me.txtAttribAutoChampLibre.Text = "[NOM] [PRENOM]"
        Me.ToolTip1.SetToolTip(Me.txtAttribAutoChampLibre, resources.GetString("txtAttribAutoChampLibre.ToolTip"))
        '
        'optAttribAutoChamp
        '
        Me.optAttribAutoChamp.BackColor = System.Drawing.Color.Transparent
        Me.optAttribAutoChamp.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAttribAutoChamp.CheckedIndex = 0
        ValueListItem1.DataValue = "Predefini"
        ValueListItem1.DisplayText = "Format prédéfini"
        ValueListItem2.DataValue = "Libre"
        ValueListItem2.DisplayText = "Format Libre"
        Me.optAttribAutoChamp.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optAttribAutoChamp.ItemSpacingHorizontal = 60
        Me.optAttribAutoChamp.ItemSpacingVertical = 20
        Me.optAttribAutoChamp.Location = New System.Drawing.Point(52, 55)
        Me.optAttribAutoChamp.Name = "optAttribAutoChamp"
        Me.optAttribAutoChamp.Size = New System.Drawing.Size(129, 70)
        Me.optAttribAutoChamp.TabIndex = 2
        Me.optAttribAutoChamp.Text = "Format prédéfini"
        Me.optAttribAutoChamp.TextIndentation = 3
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.[Global].Appli.gApplication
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
        Me.filterHote.Location = New System.Drawing.Point(283, 257)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(155, 32)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHote.TabIndex = 13
        Me.filterHote.WhereValue = ""
        '
        'lblAttribAutoExemple
        '
        Me.lblAttribAutoExemple.BackColor = System.Drawing.Color.Transparent
        Me.lblAttribAutoExemple.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttribAutoExemple.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblAttribAutoExemple.Location = New System.Drawing.Point(522, 50)
        Me.lblAttribAutoExemple.Name = "lblAttribAutoExemple"
        Me.lblAttribAutoExemple.Size = New System.Drawing.Size(332, 42)
        Me.lblAttribAutoExemple.TabIndex = 4
        Me.lblAttribAutoExemple.Text = "Exemple : DUPONDFrançois.JPG"
        Me.lblAttribAutoExemple.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraPictureBox9
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox9.Appearance = Appearance9
        Me.UltraPictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox9.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox9.Image = CType(resources.GetObject("UltraPictureBox9.Image"), Object)
        Me.UltraPictureBox9.Location = New System.Drawing.Point(17, 318)
        Me.UltraPictureBox9.Name = "UltraPictureBox9"
        Me.UltraPictureBox9.Size = New System.Drawing.Size(34, 32)
        Me.UltraPictureBox9.TabIndex = 14
        '
        'chkAttribAutoEffacer
        '
        Me.chkAttribAutoEffacer.BackColor = System.Drawing.Color.Transparent
        Me.chkAttribAutoEffacer.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAttribAutoEffacer.Location = New System.Drawing.Point(52, 261)
        Me.chkAttribAutoEffacer.Name = "chkAttribAutoEffacer"
        Me.chkAttribAutoEffacer.Size = New System.Drawing.Size(200, 18)
        Me.chkAttribAutoEffacer.TabIndex = 12
        Me.chkAttribAutoEffacer.Text = "Ecraser les chemins existants"
        '
        'cboAttribAutoChamp
        '
        Me.cboAttribAutoChamp.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboAttribAutoChamp.Location = New System.Drawing.Point(187, 60)
        Me.cboAttribAutoChamp.Name = "cboAttribAutoChamp"
        Me.cboAttribAutoChamp.Size = New System.Drawing.Size(317, 22)
        Me.cboAttribAutoChamp.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(49, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(332, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Sélectionner le dossier des photos"
        '
        'txtAttribAutoChemin
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtAttribAutoChemin.Appearance = Appearance5
        Me.txtAttribAutoChemin.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourrir"
        EditorButton1.AccessibleName = "Parcourrir"
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        EditorButton1.Text = "..."
        Me.txtAttribAutoChemin.ButtonsRight.Add(EditorButton1)
        Me.txtAttribAutoChemin.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAttribAutoChemin.Location = New System.Drawing.Point(52, 174)
        Me.txtAttribAutoChemin.Name = "txtAttribAutoChemin"
        Me.txtAttribAutoChemin.ReadOnly = True
        Me.txtAttribAutoChemin.Size = New System.Drawing.Size(404, 22)
        Me.txtAttribAutoChemin.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(49, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(332, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Sélectionner le champ correspondant au nom du fichier"
        '
        'cmdAttribAutoAppliquer
        '
        Me.cmdAttribAutoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAttribAutoAppliquer.Enabled = False
        Me.cmdAttribAutoAppliquer.Location = New System.Drawing.Point(52, 314)
        Me.cmdAttribAutoAppliquer.Name = "cmdAttribAutoAppliquer"
        Me.cmdAttribAutoAppliquer.SetText = "Appliquer"
        Me.cmdAttribAutoAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdAttribAutoAppliquer.TabIndex = 15
        '
        'UltraPictureBox3
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.Appearance = Appearance10
        Me.UltraPictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox3.Image = CType(resources.GetObject("UltraPictureBox3.Image"), Object)
        Me.UltraPictureBox3.Location = New System.Drawing.Point(17, 251)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox3.TabIndex = 11
        '
        'UltraPictureBox7
        '
        Appearance19.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox7.Appearance = Appearance19
        Me.UltraPictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox7.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox7.Image = CType(resources.GetObject("UltraPictureBox7.Image"), Object)
        Me.UltraPictureBox7.Location = New System.Drawing.Point(17, 143)
        Me.UltraPictureBox7.Name = "UltraPictureBox7"
        Me.UltraPictureBox7.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox7.TabIndex = 7
        '
        'UltraPictureBox8
        '
        Appearance20.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox8.Appearance = Appearance20
        Me.UltraPictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox8.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox8.Image = CType(resources.GetObject("UltraPictureBox8.Image"), Object)
        Me.UltraPictureBox8.Location = New System.Drawing.Point(17, 26)
        Me.UltraPictureBox8.Name = "UltraPictureBox8"
        Me.UltraPictureBox8.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox8.TabIndex = 0
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl3.Controls.Add(Me.grpPersonneRaz)
        Me.UltraTabPageControl3.Controls.Add(Me.cmdRaz)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraPictureBox11)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraPictureBox12)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(978, 480)
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.imgInfo)
        Me.GroupBox3.Controls.Add(Me.lblTexteAstuce1)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 15)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(358, 77)
        Me.GroupBox3.TabIndex = 168
        Me.GroupBox3.TabStop = False
        '
        'imgInfo
        '
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance18
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(8, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 0
        '
        'lblTexteAstuce1
        '
        Me.lblTexteAstuce1.Location = New System.Drawing.Point(26, 23)
        Me.lblTexteAstuce1.Name = "lblTexteAstuce1"
        Me.lblTexteAstuce1.Size = New System.Drawing.Size(311, 46)
        Me.lblTexteAstuce1.TabIndex = 0
        Me.lblTexteAstuce1.Text = "Cet outil permet de supprimer les chemins de photos attribués aux personnes sélect" & _
            "ionnées, sans toucher aux fichiers des photos qui, eux, resteront intacts."
        '
        'grpPersonneRaz
        '
        Me.grpPersonneRaz.BackColor = System.Drawing.Color.Transparent
        Me.grpPersonneRaz.Controls.Add(Me.filtreRaz)
        Me.grpPersonneRaz.Location = New System.Drawing.Point(69, 113)
        Me.grpPersonneRaz.Name = "grpPersonneRaz"
        Me.grpPersonneRaz.Size = New System.Drawing.Size(175, 69)
        Me.grpPersonneRaz.TabIndex = 64
        Me.grpPersonneRaz.TabStop = False
        Me.grpPersonneRaz.Text = "Sélection des personnes"
        '
        'filtreRaz
        '
        Me.filtreRaz.Appli = VELRELIA.[Global].Appli.gApplication
        Me.filtreRaz.Checked = False
        Me.filtreRaz.DateDebut = New Date(CType(0, Long))
        Me.filtreRaz.DateFin = New Date(CType(0, Long))
        Me.filtreRaz.Detail = True
        Me.filtreRaz.Etab_Id = 0
        Me.filtreRaz.FicheBloque = False
        Me.filtreRaz.FicheCache = False
        Me.filtreRaz.FicheSupprime = False
        Me.filtreRaz.Fichier = ""
        Me.filtreRaz.FiltreBorne = False
        Me.filtreRaz.FiltreFicheBloque = False
        Me.filtreRaz.FiltreFicheCache = False
        Me.filtreRaz.FiltreFicheSupprime = False
        Me.filtreRaz.FiltreHistorique = False
        Me.filtreRaz.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filtreRaz.Location = New System.Drawing.Point(19, 28)
        Me.filtreRaz.Name = "filtreRaz"
        Me.filtreRaz.Size = New System.Drawing.Size(144, 28)
        Me.filtreRaz.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filtreRaz.TabIndex = 1
        Me.filtreRaz.WhereValue = ""
        '
        'cmdRaz
        '
        Me.cmdRaz.BackColor = System.Drawing.Color.Transparent
        Me.cmdRaz.Location = New System.Drawing.Point(69, 200)
        Me.cmdRaz.Name = "cmdRaz"
        Me.cmdRaz.SetText = "RAZ des chemins des photos"
        Me.cmdRaz.Size = New System.Drawing.Size(175, 34)
        Me.cmdRaz.TabIndex = 62
        '
        'UltraPictureBox11
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox11.Appearance = Appearance17
        Me.UltraPictureBox11.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox11.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox11.Image = CType(resources.GetObject("UltraPictureBox11.Image"), Object)
        Me.UltraPictureBox11.Location = New System.Drawing.Point(18, 202)
        Me.UltraPictureBox11.Name = "UltraPictureBox11"
        Me.UltraPictureBox11.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox11.TabIndex = 11
        '
        'UltraPictureBox12
        '
        Appearance40.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox12.Appearance = Appearance40
        Me.UltraPictureBox12.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox12.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox12.Image = CType(resources.GetObject("UltraPictureBox12.Image"), Object)
        Me.UltraPictureBox12.Location = New System.Drawing.Point(18, 132)
        Me.UltraPictureBox12.Name = "UltraPictureBox12"
        Me.UltraPictureBox12.Size = New System.Drawing.Size(33, 36)
        Me.UltraPictureBox12.TabIndex = 12
        '
        'tabPageTrombinoscope
        '
        Me.tabPageTrombinoscope.Controls.Add(Me.UltraPictureBox10)
        Me.tabPageTrombinoscope.Controls.Add(Me.Label8)
        Me.tabPageTrombinoscope.Controls.Add(Me.lblAucunHote)
        Me.tabPageTrombinoscope.Controls.Add(Me.pnlTrombinoscope)
        Me.tabPageTrombinoscope.Controls.Add(Me.lblTitreDivisionId)
        Me.tabPageTrombinoscope.Controls.Add(Me.cboDivision)
        Me.tabPageTrombinoscope.Controls.Add(Me.optTypeHote)
        Me.tabPageTrombinoscope.Controls.Add(Me.cmdImprimer)
        Me.tabPageTrombinoscope.Controls.Add(Me.lblTitreTrombinoscope)
        Me.tabPageTrombinoscope.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageTrombinoscope.Name = "tabPageTrombinoscope"
        Me.tabPageTrombinoscope.Size = New System.Drawing.Size(1002, 549)
        '
        'UltraPictureBox10
        '
        Appearance35.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox10.Appearance = Appearance35
        Me.UltraPictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox10.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox10.Image = CType(resources.GetObject("UltraPictureBox10.Image"), Object)
        Me.UltraPictureBox10.Location = New System.Drawing.Point(654, 7)
        Me.UltraPictureBox10.Name = "UltraPictureBox10"
        Me.UltraPictureBox10.Size = New System.Drawing.Size(22, 19)
        Me.UltraPictureBox10.TabIndex = 96
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(675, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(321, 37)
        Me.Label8.TabIndex = 95
        Me.Label8.Text = "Cliquez sur une photo pour changer le chemin." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Maintenez la touche CTRL + Click pour supprimer" & _
            " le chemin." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblAucunHote
        '
        Appearance32.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance32.ForeColor = System.Drawing.Color.Black
        Appearance32.ForeColorDisabled = System.Drawing.Color.Black
        Appearance32.TextHAlignAsString = "Left"
        Appearance32.TextVAlignAsString = "Middle"
        Me.lblAucunHote.Appearance = Appearance32
        Me.lblAucunHote.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblAucunHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAucunHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAucunHote.Location = New System.Drawing.Point(530, 60)
        Me.lblAucunHote.Name = "lblAucunHote"
        Me.lblAucunHote.Size = New System.Drawing.Size(255, 20)
        Me.lblAucunHote.TabIndex = 94
        Me.lblAucunHote.Text = "Aucun élève dans cette division."
        Me.lblAucunHote.Visible = False
        '
        'pnlTrombinoscope
        '
        Me.pnlTrombinoscope.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlTrombinoscope.AutoScroll = True
        Me.pnlTrombinoscope.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTrombinoscope.Location = New System.Drawing.Point(8, 93)
        Me.pnlTrombinoscope.Name = "pnlTrombinoscope"
        Me.pnlTrombinoscope.Size = New System.Drawing.Size(987, 450)
        Me.pnlTrombinoscope.TabIndex = 3
        '
        'lblTitreDivisionId
        '
        Appearance30.ForeColor = System.Drawing.Color.Black
        Appearance30.ForeColorDisabled = System.Drawing.Color.Black
        Appearance30.TextHAlignAsString = "Left"
        Appearance30.TextVAlignAsString = "Middle"
        Me.lblTitreDivisionId.Appearance = Appearance30
        Me.lblTitreDivisionId.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDivisionId.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDivisionId.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDivisionId.Location = New System.Drawing.Point(15, 60)
        Me.lblTitreDivisionId.Name = "lblTitreDivisionId"
        Me.lblTitreDivisionId.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreDivisionId.TabIndex = 0
        Me.lblTitreDivisionId.Text = "Division"
        '
        'cboDivision
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance28.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance28.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboDivision.Appearance = Appearance28
        Me.cboDivision.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDivision.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboDivision.Location = New System.Drawing.Point(78, 57)
        Me.cboDivision.Name = "cboDivision"
        Me.cboDivision.Size = New System.Drawing.Size(195, 23)
        Me.cboDivision.TabIndex = 1
        '
        'optTypeHote
        '
        Me.optTypeHote.AllUnChecked = False
        Me.optTypeHote.BackColor = System.Drawing.Color.Transparent
        Me.optTypeHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.optTypeHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.optTypeHote.Location = New System.Drawing.Point(288, 20)
        Me.optTypeHote.Name = "optTypeHote"
        Me.optTypeHote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTypeHote.Size = New System.Drawing.Size(111, 60)
        Me.optTypeHote.SpaceVertical = 5
        Me.optTypeHote.StyleControl = VELRELIA.ControlsLook.TS_SelectChkOpt.Style.Premier
        Me.optTypeHote.TabIndex = 2
        Me.optTypeHote.TypeSelection = VELRELIA.ControlsLook.TS_SelectChkOpt.Selection.aucune
        Me.optTypeHote.Valeur = "0"
        Me.optTypeHote.ValeurDisabled = "0"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(915, 52)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 32)
        Me.cmdImprimer.TabIndex = 4
        '
        'lblTitreTrombinoscope
        '
        Me.lblTitreTrombinoscope.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreTrombinoscope.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreTrombinoscope.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTrombinoscope.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreTrombinoscope.Name = "lblTitreTrombinoscope"
        Me.lblTitreTrombinoscope.Size = New System.Drawing.Size(239, 24)
        Me.lblTitreTrombinoscope.TabIndex = 0
        Me.lblTitreTrombinoscope.Text = "Trombinoscope"
        '
        'tabPageAttribution
        '
        Me.tabPageAttribution.Controls.Add(Me.tabAttribPhoto)
        Me.tabPageAttribution.Controls.Add(Me.lblTitreAttribution)
        Me.tabPageAttribution.Location = New System.Drawing.Point(2, 34)
        Me.tabPageAttribution.Name = "tabPageAttribution"
        Me.tabPageAttribution.Size = New System.Drawing.Size(1002, 549)
        '
        'tabAttribPhoto
        '
        Me.tabAttribPhoto.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabAttribPhoto.Controls.Add(Me.UltraTabPageControl1)
        Me.tabAttribPhoto.Controls.Add(Me.UltraTabPageControl2)
        Me.tabAttribPhoto.Controls.Add(Me.UltraTabPageControl3)
        Me.tabAttribPhoto.Location = New System.Drawing.Point(14, 37)
        Me.tabAttribPhoto.Name = "tabAttribPhoto"
        Me.tabAttribPhoto.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabAttribPhoto.Size = New System.Drawing.Size(982, 506)
        Me.tabAttribPhoto.TabIndex = 8
        Tab3.AllowMoving = Infragistics.Win.DefaultableBoolean.[False]
        Tab3.FixedWidth = 120
        Tab3.Key = "manuel"
        Tab3.TabPage = Me.UltraTabPageControl1
        Tab3.Text = "Manuel"
        Tab2.AllowMoving = Infragistics.Win.DefaultableBoolean.[False]
        Tab2.FixedWidth = 120
        Tab2.Key = "automatique"
        Tab2.TabPage = Me.UltraTabPageControl2
        Tab2.Text = "Automatique"
        Tab1.FixedWidth = 120
        Tab1.Key = "RAZ"
        Tab1.TabPage = Me.UltraTabPageControl3
        Tab1.Text = "Remise à zéro"
        Me.tabAttribPhoto.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab3, Tab2, Tab1})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(978, 480)
        '
        'lblTitreAttribution
        '
        Me.lblTitreAttribution.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAttribution.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreAttribution.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAttribution.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreAttribution.Name = "lblTitreAttribution"
        Me.lblTitreAttribution.Size = New System.Drawing.Size(285, 24)
        Me.lblTitreAttribution.TabIndex = 0
        Me.lblTitreAttribution.Text = "Attribuer des photos"
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.GroupBox2)
        Me.tabPageConfig.Controls.Add(Me.GroupBox1)
        Me.tabPageConfig.Controls.Add(Me.lblTitreConfiguration)
        Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(1002, 549)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UltraPictureBox2)
        Me.GroupBox2.Controls.Add(Me.txtRepertoirePhoto)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblTexteInfo)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(10, 55)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(598, 170)
        Me.GroupBox2.TabIndex = 52
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Dossier de référence"
        '
        'UltraPictureBox2
        '
        Appearance50.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance50
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(16, 26)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 57
        '
        'txtRepertoirePhoto
        '
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance24.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtRepertoirePhoto.Appearance = Appearance24
        Me.txtRepertoirePhoto.BackColor = System.Drawing.SystemColors.Window
        EditorButton2.AccessibleDescription = "Parcourrir"
        EditorButton2.AccessibleName = "Parcourrir"
        EditorButton2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        EditorButton2.Text = "..."
        Me.txtRepertoirePhoto.ButtonsRight.Add(EditorButton2)
        Me.txtRepertoirePhoto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRepertoirePhoto.Location = New System.Drawing.Point(63, 129)
        Me.txtRepertoirePhoto.Name = "txtRepertoirePhoto"
        Me.txtRepertoirePhoto.ReadOnly = True
        Me.txtRepertoirePhoto.Size = New System.Drawing.Size(283, 22)
        Me.txtRepertoirePhoto.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(62, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Chemin de référence"
        '
        'lblTexteInfo
        '
        Me.lblTexteInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblTexteInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexteInfo.Location = New System.Drawing.Point(60, 26)
        Me.lblTexteInfo.Name = "lblTexteInfo"
        Me.lblTexteInfo.Size = New System.Drawing.Size(512, 73)
        Me.lblTexteInfo.TabIndex = 0
        Me.lblTexteInfo.Text = resources.GetString("lblTexteInfo.Text")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.imgEtape4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox6)
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox4)
        Me.GroupBox1.Controls.Add(Me.cmdTraitement)
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox5)
        Me.GroupBox1.Controls.Add(Me.lblDossierDestination)
        Me.GroupBox1.Controls.Add(Me.lblDossierSource)
        Me.GroupBox1.Controls.Add(Me.cmdDossierDestination)
        Me.GroupBox1.Controls.Add(Me.cmdDossierSource)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 249)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(598, 265)
        Me.GroupBox1.TabIndex = 51
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Optimisation"
        '
        'imgEtape4
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4.Appearance = Appearance21
        Me.imgEtape4.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape4.Image = CType(resources.GetObject("imgEtape4.Image"), Object)
        Me.imgEtape4.Location = New System.Drawing.Point(46, 225)
        Me.imgEtape4.Name = "imgEtape4"
        Me.imgEtape4.Size = New System.Drawing.Size(34, 32)
        Me.imgEtape4.TabIndex = 58
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(60, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(552, 81)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'UltraPictureBox1
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance7
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(16, 27)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 56
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(86, 235)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(466, 22)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "N'oubliez pas d'indiquer le nouveau Chemin de référence (voir ci-dessus)"
        '
        'UltraPictureBox6
        '
        Appearance49.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox6.Appearance = Appearance49
        Me.UltraPictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox6.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox6.Image = CType(resources.GetObject("UltraPictureBox6.Image"), Object)
        Me.UltraPictureBox6.Location = New System.Drawing.Point(46, 112)
        Me.UltraPictureBox6.Name = "UltraPictureBox6"
        Me.UltraPictureBox6.Size = New System.Drawing.Size(34, 32)
        Me.UltraPictureBox6.TabIndex = 53
        '
        'UltraPictureBox4
        '
        Appearance55.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.Appearance = Appearance55
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(46, 150)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(34, 32)
        Me.UltraPictureBox4.TabIndex = 55
        '
        'cmdTraitement
        '
        Me.cmdTraitement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTraitement.Location = New System.Drawing.Point(86, 191)
        Me.cmdTraitement.Name = "cmdTraitement"
        Me.cmdTraitement.Size = New System.Drawing.Size(260, 21)
        Me.cmdTraitement.TabIndex = 47
        Me.cmdTraitement.Text = "Lancer l'optimisation"
        Me.cmdTraitement.UseVisualStyleBackColor = True
        '
        'UltraPictureBox5
        '
        Appearance37.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox5.Appearance = Appearance37
        Me.UltraPictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox5.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox5.Image = CType(resources.GetObject("UltraPictureBox5.Image"), Object)
        Me.UltraPictureBox5.Location = New System.Drawing.Point(46, 187)
        Me.UltraPictureBox5.Name = "UltraPictureBox5"
        Me.UltraPictureBox5.Size = New System.Drawing.Size(34, 32)
        Me.UltraPictureBox5.TabIndex = 54
        '
        'lblDossierDestination
        '
        Me.lblDossierDestination.AutoSize = True
        Me.lblDossierDestination.Location = New System.Drawing.Point(359, 157)
        Me.lblDossierDestination.Name = "lblDossierDestination"
        Me.lblDossierDestination.Size = New System.Drawing.Size(19, 13)
        Me.lblDossierDestination.TabIndex = 46
        Me.lblDossierDestination.Text = "..."
        '
        'lblDossierSource
        '
        Me.lblDossierSource.AutoSize = True
        Me.lblDossierSource.Location = New System.Drawing.Point(359, 119)
        Me.lblDossierSource.Name = "lblDossierSource"
        Me.lblDossierSource.Size = New System.Drawing.Size(19, 13)
        Me.lblDossierSource.TabIndex = 45
        Me.lblDossierSource.Text = "..."
        '
        'cmdDossierDestination
        '
        Me.cmdDossierDestination.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDossierDestination.Location = New System.Drawing.Point(86, 153)
        Me.cmdDossierDestination.Name = "cmdDossierDestination"
        Me.cmdDossierDestination.Size = New System.Drawing.Size(260, 21)
        Me.cmdDossierDestination.TabIndex = 43
        Me.cmdDossierDestination.Text = "Choisir le dossier des photos optimisées"
        Me.cmdDossierDestination.UseVisualStyleBackColor = True
        '
        'cmdDossierSource
        '
        Me.cmdDossierSource.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDossierSource.Location = New System.Drawing.Point(86, 115)
        Me.cmdDossierSource.Name = "cmdDossierSource"
        Me.cmdDossierSource.Size = New System.Drawing.Size(260, 21)
        Me.cmdDossierSource.TabIndex = 44
        Me.cmdDossierSource.Text = "Choisir le dossier des photos originales"
        Me.cmdDossierSource.UseVisualStyleBackColor = True
        '
        'lblTitreConfiguration
        '
        Me.lblTitreConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfiguration.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfiguration.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreConfiguration.Name = "lblTitreConfiguration"
        Me.lblTitreConfiguration.Size = New System.Drawing.Size(371, 24)
        Me.lblTitreConfiguration.TabIndex = 42
        Me.lblTitreConfiguration.Text = "Configuration"
        '
        'tabPhoto
        '
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalBump
        Me.tabPhoto.Appearance = Appearance34
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabPhoto.ClientAreaAppearance = Appearance29
        Me.tabPhoto.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabPhoto.Controls.Add(Me.tabPageAttribution)
        Me.tabPhoto.Controls.Add(Me.tabPageTrombinoscope)
        Me.tabPhoto.Controls.Add(Me.tabPageConfig)
        Me.tabPhoto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPhoto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabPhoto.Location = New System.Drawing.Point(0, 0)
        Me.tabPhoto.MinTabWidth = 150
        Me.tabPhoto.Name = "tabPhoto"
        Appearance31.BackColor = System.Drawing.Color.White
        Appearance31.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance31.FontData.BoldAsString = "True"
        Appearance31.FontData.Name = "Trebuchet MS"
        Appearance31.FontData.SizeInPoints = 10!
        Me.tabPhoto.SelectedTabAppearance = Appearance31
        Me.tabPhoto.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabPhoto.Size = New System.Drawing.Size(1006, 585)
        Me.tabPhoto.TabIndex = 1
        Tab4.Key = "Trombinoscope"
        Tab4.TabPage = Me.tabPageTrombinoscope
        Tab4.Text = "Trombinoscope"
        Tab7.Key = "Attribution"
        Tab7.TabPage = Me.tabPageAttribution
        Tab7.Text = "Attribution"
        Tab6.Key = "Config"
        Tab6.TabPage = Me.tabPageConfig
        Tab6.Text = "Configuration"
        Me.tabPhoto.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab4, Tab7, Tab6})
        Me.tabPhoto.TabSize = New System.Drawing.Size(0, 30)
        Me.tabPhoto.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 549)
        '
        'UltraLabel1
        '
        Appearance67.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance67.ForeColor = System.Drawing.Color.Black
        Appearance67.ForeColorDisabled = System.Drawing.Color.Black
        Appearance67.TextHAlignAsString = "Left"
        Appearance67.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance67
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(530, 60)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(255, 20)
        Me.UltraLabel1.TabIndex = 94
        Me.UltraLabel1.Text = "Aucun élève dans cette division."
        Me.UltraLabel1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(8, 93)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(987, 450)
        Me.Panel1.TabIndex = 3
        '
        'UltraLabel2
        '
        Appearance39.ForeColor = System.Drawing.Color.Black
        Appearance39.ForeColorDisabled = System.Drawing.Color.Black
        Appearance39.TextHAlignAsString = "Left"
        Appearance39.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance39
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(15, 60)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(57, 16)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Division"
        '
        'TS_ComboDivision1
        '
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance38.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance38.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.TS_ComboDivision1.Appearance = Appearance38
        Me.TS_ComboDivision1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.TS_ComboDivision1.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.TS_ComboDivision1.Location = New System.Drawing.Point(78, 57)
        Me.TS_ComboDivision1.Name = "TS_ComboDivision1"
        Me.TS_ComboDivision1.Size = New System.Drawing.Size(195, 22)
        Me.TS_ComboDivision1.TabIndex = 1
        '
        'TS_SelectChkOpt1
        '
        Me.TS_SelectChkOpt1.AllUnChecked = False
        Me.TS_SelectChkOpt1.BackColor = System.Drawing.Color.Transparent
        Me.TS_SelectChkOpt1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.TS_SelectChkOpt1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TS_SelectChkOpt1.Location = New System.Drawing.Point(288, 20)
        Me.TS_SelectChkOpt1.Name = "TS_SelectChkOpt1"
        Me.TS_SelectChkOpt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TS_SelectChkOpt1.Size = New System.Drawing.Size(111, 60)
        Me.TS_SelectChkOpt1.SpaceVertical = 5
        Me.TS_SelectChkOpt1.StyleControl = VELRELIA.ControlsLook.TS_SelectChkOpt.Style.Premier
        Me.TS_SelectChkOpt1.TabIndex = 2
        Me.TS_SelectChkOpt1.TypeSelection = VELRELIA.ControlsLook.TS_SelectChkOpt.Selection.aucune
        Me.TS_SelectChkOpt1.Valeur = "0"
        Me.TS_SelectChkOpt1.ValeurDisabled = "0"
        '
        'TS_BoutonPrint1
        '
        Me.TS_BoutonPrint1.BackColor = System.Drawing.Color.Transparent
        Me.TS_BoutonPrint1.Location = New System.Drawing.Point(915, 52)
        Me.TS_BoutonPrint1.Name = "TS_BoutonPrint1"
        Me.TS_BoutonPrint1.Size = New System.Drawing.Size(78, 32)
        Me.TS_BoutonPrint1.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(10, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(239, 24)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Trombinoscope"
        '
        'imgListHote
        '
        Me.imgListHote.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgListHote.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgListHote.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmPhoto
        '
        Me.ClientSize = New System.Drawing.Size(1014, 614)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmPhoto"
        Me.Text = "Trombinoscope"
        Me.pnlForm.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.splitContainer.Panel1.ResumeLayout(False)
        Me.splitContainer.Panel2.ResumeLayout(False)
        Me.splitContainer.ResumeLayout(False)
        CType(Me.txtCheminPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.optAttribAutoChamp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAttribAutoChamp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAttribAutoChemin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.grpPersonneRaz.ResumeLayout(False)
        Me.tabPageTrombinoscope.ResumeLayout(False)
        Me.tabPageTrombinoscope.PerformLayout()
        CType(Me.cboDivision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageAttribution.ResumeLayout(False)
        CType(Me.tabAttribPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAttribPhoto.ResumeLayout(False)
        Me.tabPageConfig.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtRepertoirePhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.tabPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPhoto.ResumeLayout(False)
        CType(Me.TS_ComboDivision1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
