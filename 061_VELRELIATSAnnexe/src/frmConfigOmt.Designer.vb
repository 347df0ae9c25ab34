<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigOmt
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton
        Dim resources As System.ComponentModel.ComponentResourceManager
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Répertoire d'installation du logiciel Molière classique", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Appearance6 = New Infragistics.Win.Appearance
        EditorButton2 = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Répertoire ou sera créé le fichier des absences (absJJMM.dbf)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Appearance7 = New Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        UltraTab4 = New Infragistics.Win.UltraWinTabControl.UltraTab
        UltraTab5 = New Infragistics.Win.UltraWinTabControl.UltraTab
        resources = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigOmt))
        Me.tabPageModule = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlOmtLvsConfigWebService = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtOmtLvsAutoHeureFinTranche = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtOmtLvsAutoHeureDebutTranche = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtOmtLvsAutoHeure = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtOmtLvsUrlEtab = New System.Windows.Forms.TextBox
        Me.chkOmtLvsAutoGenererAbs = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtOmtLvsCodeApplication = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtOmtLvsPwd = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtOmtLvsLogin = New System.Windows.Forms.TextBox
        Me.cmdTestServiceOmtLvs = New System.Windows.Forms.Button
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdMoliereTestConnexion = New System.Windows.Forms.Button
        Me.pnlMoliereConfig = New System.Windows.Forms.Panel
        Me.txtMoliereRepertoire = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMoliereAutoHeure = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.chkMoliereAutoAbs = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMoliereFichierAbs = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblMontrerLicence = New System.Windows.Forms.Label
        Me.BoutonModifier = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tabConfig = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmdTestOppositionOmtLvs = New System.Windows.Forms.Button
        Me.lblOmtLvsDateLastSynchro = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.tabPageModule.SuspendLayout()
        Me.pnlOmtLvsConfigWebService.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.pnlMoliereConfig.SuspendLayout()
        CType(Me.txtMoliereRepertoire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMoliereFichierAbs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfig.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageModule
        '
        Me.tabPageModule.Controls.Add(Me.lblOmtLvsDateLastSynchro)
        Me.tabPageModule.Controls.Add(Me.Label8)
        Me.tabPageModule.Controls.Add(Me.cmdTestOppositionOmtLvs)
        Me.tabPageModule.Controls.Add(Me.UltraPictureBox4)
        Me.tabPageModule.Controls.Add(Me.Label1)
        Me.tabPageModule.Controls.Add(Me.pnlOmtLvsConfigWebService)
        Me.tabPageModule.Controls.Add(Me.cmdTestServiceOmtLvs)
        Me.tabPageModule.Location = New System.Drawing.Point(2, 34)
        Me.tabPageModule.Name = "tabPageModule"
        Me.tabPageModule.Size = New System.Drawing.Size(611, 341)
        '
        'UltraPictureBox4
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.Appearance = Appearance1
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(9, 22)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox4.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(39, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(470, 65)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'pnlOmtLvsConfigWebService
        '
        Me.pnlOmtLvsConfigWebService.BackColor = System.Drawing.Color.Transparent
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label7)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label6)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsAutoHeureFinTranche)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsAutoHeureDebutTranche)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label5)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsAutoHeure)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsUrlEtab)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.chkOmtLvsAutoGenererAbs)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label15)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label14)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label13)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsCodeApplication)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label12)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label11)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsPwd)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.Label10)
        Me.pnlOmtLvsConfigWebService.Controls.Add(Me.txtOmtLvsLogin)
        Me.pnlOmtLvsConfigWebService.Enabled = False
        Me.pnlOmtLvsConfigWebService.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.pnlOmtLvsConfigWebService.Location = New System.Drawing.Point(3, 100)
        Me.pnlOmtLvsConfigWebService.Name = "pnlOmtLvsConfigWebService"
        Me.pnlOmtLvsConfigWebService.Size = New System.Drawing.Size(570, 198)
        Me.pnlOmtLvsConfigWebService.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(81, 163)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(131, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "même partielle, entre"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(278, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(18, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "et"
        '
        'txtOmtLvsAutoHeureFinTranche
        '
        Me.txtOmtLvsAutoHeureFinTranche.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtOmtLvsAutoHeureFinTranche.Enabled = False
        Me.txtOmtLvsAutoHeureFinTranche.Location = New System.Drawing.Point(299, 159)
        Me.txtOmtLvsAutoHeureFinTranche.Name = "txtOmtLvsAutoHeureFinTranche"
        Me.txtOmtLvsAutoHeureFinTranche.Nullable = False
        Me.txtOmtLvsAutoHeureFinTranche.Size = New System.Drawing.Size(60, 21)
        Me.txtOmtLvsAutoHeureFinTranche.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtOmtLvsAutoHeureFinTranche.TabIndex = 16
        Me.txtOmtLvsAutoHeureFinTranche.Text = "13:00"
        '
        'txtOmtLvsAutoHeureDebutTranche
        '
        Me.txtOmtLvsAutoHeureDebutTranche.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtOmtLvsAutoHeureDebutTranche.Enabled = False
        Me.txtOmtLvsAutoHeureDebutTranche.Location = New System.Drawing.Point(215, 159)
        Me.txtOmtLvsAutoHeureDebutTranche.Name = "txtOmtLvsAutoHeureDebutTranche"
        Me.txtOmtLvsAutoHeureDebutTranche.Nullable = False
        Me.txtOmtLvsAutoHeureDebutTranche.Size = New System.Drawing.Size(60, 21)
        Me.txtOmtLvsAutoHeureDebutTranche.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtOmtLvsAutoHeureDebutTranche.TabIndex = 14
        Me.txtOmtLvsAutoHeureDebutTranche.Text = "10:30"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(81, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(326, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Seront mis en opposition les élèves ayant une absence,"
        '
        'txtOmtLvsAutoHeure
        '
        Me.txtOmtLvsAutoHeure.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtOmtLvsAutoHeure.Enabled = False
        Me.txtOmtLvsAutoHeure.Location = New System.Drawing.Point(499, 120)
        Me.txtOmtLvsAutoHeure.Name = "txtOmtLvsAutoHeure"
        Me.txtOmtLvsAutoHeure.Nullable = False
        Me.txtOmtLvsAutoHeure.Size = New System.Drawing.Size(60, 21)
        Me.txtOmtLvsAutoHeure.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtOmtLvsAutoHeure.TabIndex = 11
        Me.txtOmtLvsAutoHeure.Text = "10:30"
        '
        'txtOmtLvsUrlEtab
        '
        Me.txtOmtLvsUrlEtab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOmtLvsUrlEtab.Location = New System.Drawing.Point(192, 58)
        Me.txtOmtLvsUrlEtab.Name = "txtOmtLvsUrlEtab"
        Me.txtOmtLvsUrlEtab.Size = New System.Drawing.Size(193, 21)
        Me.txtOmtLvsUrlEtab.TabIndex = 6
        '
        'chkOmtLvsAutoGenererAbs
        '
        Me.chkOmtLvsAutoGenererAbs.BackColor = System.Drawing.Color.Transparent
        Me.chkOmtLvsAutoGenererAbs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOmtLvsAutoGenererAbs.Location = New System.Drawing.Point(39, 123)
        Me.chkOmtLvsAutoGenererAbs.Name = "chkOmtLvsAutoGenererAbs"
        Me.chkOmtLvsAutoGenererAbs.Size = New System.Drawing.Size(474, 17)
        Me.chkOmtLvsAutoGenererAbs.TabIndex = 10
        Me.chkOmtLvsAutoGenererAbs.Text = "Mettre en opposition automatiquement les absences Molière tous les jours à "
        Me.chkOmtLvsAutoGenererAbs.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(380, 61)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(187, 13)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = ".la-vie-scolaire.fr/vsn.main/ws/"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(141, 61)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "https://"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(36, 87)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(102, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Code application"
        Me.Label13.Visible = False
        '
        'txtOmtLvsCodeApplication
        '
        Me.txtOmtLvsCodeApplication.Location = New System.Drawing.Point(144, 84)
        Me.txtOmtLvsCodeApplication.Name = "txtOmtLvsCodeApplication"
        Me.txtOmtLvsCodeApplication.Size = New System.Drawing.Size(93, 21)
        Me.txtOmtLvsCodeApplication.TabIndex = 9
        Me.txtOmtLvsCodeApplication.Text = "LORBEVO"
        Me.txtOmtLvsCodeApplication.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(36, 61)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "URL d'accès"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(36, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Mot de passe"
        '
        'txtOmtLvsPwd
        '
        Me.txtOmtLvsPwd.Location = New System.Drawing.Point(144, 32)
        Me.txtOmtLvsPwd.Name = "txtOmtLvsPwd"
        Me.txtOmtLvsPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOmtLvsPwd.Size = New System.Drawing.Size(93, 21)
        Me.txtOmtLvsPwd.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(36, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Code utilisateur"
        '
        'txtOmtLvsLogin
        '
        Me.txtOmtLvsLogin.Location = New System.Drawing.Point(144, 6)
        Me.txtOmtLvsLogin.Name = "txtOmtLvsLogin"
        Me.txtOmtLvsLogin.Size = New System.Drawing.Size(93, 21)
        Me.txtOmtLvsLogin.TabIndex = 1
        '
        'cmdTestServiceOmtLvs
        '
        Me.cmdTestServiceOmtLvs.Image = CType(resources.GetObject("cmdTestServiceOmtLvs.Image"), System.Drawing.Image)
        Me.cmdTestServiceOmtLvs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTestServiceOmtLvs.Location = New System.Drawing.Point(155, 304)
        Me.cmdTestServiceOmtLvs.Name = "cmdTestServiceOmtLvs"
        Me.cmdTestServiceOmtLvs.Size = New System.Drawing.Size(208, 27)
        Me.cmdTestServiceOmtLvs.TabIndex = 3
        Me.cmdTestServiceOmtLvs.Text = "Tester la connexion au service"
        Me.cmdTestServiceOmtLvs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdTestServiceOmtLvs.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.cmdMoliereTestConnexion)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlMoliereConfig)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(611, 341)
        '
        'cmdMoliereTestConnexion
        '
        Me.cmdMoliereTestConnexion.Image = CType(resources.GetObject("cmdMoliereTestConnexion.Image"), System.Drawing.Image)
        Me.cmdMoliereTestConnexion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMoliereTestConnexion.Location = New System.Drawing.Point(52, 295)
        Me.cmdMoliereTestConnexion.Name = "cmdMoliereTestConnexion"
        Me.cmdMoliereTestConnexion.Size = New System.Drawing.Size(208, 27)
        Me.cmdMoliereTestConnexion.TabIndex = 88
        Me.cmdMoliereTestConnexion.Text = "Tester la connexion à Molière"
        Me.cmdMoliereTestConnexion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdMoliereTestConnexion.UseVisualStyleBackColor = True
        '
        'pnlMoliereConfig
        '
        Me.pnlMoliereConfig.BackColor = System.Drawing.Color.Transparent
        Me.pnlMoliereConfig.Controls.Add(Me.txtMoliereRepertoire)
        Me.pnlMoliereConfig.Controls.Add(Me.txtMoliereAutoHeure)
        Me.pnlMoliereConfig.Controls.Add(Me.chkMoliereAutoAbs)
        Me.pnlMoliereConfig.Controls.Add(Me.Label4)
        Me.pnlMoliereConfig.Controls.Add(Me.Label3)
        Me.pnlMoliereConfig.Controls.Add(Me.txtMoliereFichierAbs)
        Me.pnlMoliereConfig.Enabled = False
        Me.pnlMoliereConfig.Location = New System.Drawing.Point(3, 114)
        Me.pnlMoliereConfig.Name = "pnlMoliereConfig"
        Me.pnlMoliereConfig.Size = New System.Drawing.Size(605, 175)
        Me.pnlMoliereConfig.TabIndex = 87
        '
        'txtMoliereRepertoire
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Me.txtMoliereRepertoire.Appearance = Appearance5
        Me.txtMoliereRepertoire.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourrir"
        EditorButton1.AccessibleName = "Parcourrir"
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPToolbarButton
        EditorButton1.Text = "..."
        Me.txtMoliereRepertoire.ButtonsRight.Add(EditorButton1)
        Me.txtMoliereRepertoire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoliereRepertoire.Location = New System.Drawing.Point(49, 48)
        Me.txtMoliereRepertoire.Name = "txtMoliereRepertoire"
        Me.txtMoliereRepertoire.Size = New System.Drawing.Size(520, 22)
        Me.txtMoliereRepertoire.TabIndex = 81
        UltraToolTipInfo2.ToolTipText = "Répertoire d'installation du logiciel Molière classique"
        Me.ToolTip.SetUltraToolTip(Me.txtMoliereRepertoire, UltraToolTipInfo2)
        '
        'txtMoliereAutoHeure
        '
        Me.txtMoliereAutoHeure.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtMoliereAutoHeure.Enabled = False
        Me.txtMoliereAutoHeure.Location = New System.Drawing.Point(509, 132)
        Me.txtMoliereAutoHeure.Name = "txtMoliereAutoHeure"
        Me.txtMoliereAutoHeure.Nullable = False
        Me.txtMoliereAutoHeure.Size = New System.Drawing.Size(60, 21)
        Me.txtMoliereAutoHeure.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtMoliereAutoHeure.TabIndex = 86
        Me.txtMoliereAutoHeure.Text = "10:00"
        '
        'chkMoliereAutoAbs
        '
        Me.chkMoliereAutoAbs.BackColor = System.Drawing.Color.Transparent
        Me.chkMoliereAutoAbs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMoliereAutoAbs.Location = New System.Drawing.Point(49, 135)
        Me.chkMoliereAutoAbs.Name = "chkMoliereAutoAbs"
        Me.chkMoliereAutoAbs.Size = New System.Drawing.Size(474, 17)
        Me.chkMoliereAutoAbs.TabIndex = 85
        Me.chkMoliereAutoAbs.Text = "Mettre en opposition automatiquement les absences Molière tous les jours à "
        Me.chkMoliereAutoAbs.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(46, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(317, 13)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "Répertoire du fichier des absences généré par Molière"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(46, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(477, 48)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "Répertoire du logiciel OMT - Molière classique" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Si le répertoire est situé sur" & _
            " le réseau, il est préférable de noter un chemin UNC (ex: \\serveur\Moliere) "
        '
        'txtMoliereFichierAbs
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.txtMoliereFichierAbs.Appearance = Appearance6
        Me.txtMoliereFichierAbs.BackColor = System.Drawing.SystemColors.Window
        EditorButton2.AccessibleDescription = "Parcourrir"
        EditorButton2.AccessibleName = "Parcourrir"
        EditorButton2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPToolbarButton
        EditorButton2.Text = "..."
        Me.txtMoliereFichierAbs.ButtonsRight.Add(EditorButton2)
        Me.txtMoliereFichierAbs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoliereFichierAbs.Location = New System.Drawing.Point(49, 92)
        Me.txtMoliereFichierAbs.Name = "txtMoliereFichierAbs"
        Me.txtMoliereFichierAbs.Size = New System.Drawing.Size(520, 22)
        Me.txtMoliereFichierAbs.TabIndex = 81
        UltraToolTipInfo1.ToolTipText = "Répertoire ou sera créé le fichier des absences (absJJMM.dbf)"
        Me.ToolTip.SetUltraToolTip(Me.txtMoliereFichierAbs, UltraToolTipInfo1)
        '
        'UltraPictureBox1
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance7
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(19, 22)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 79
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(49, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(477, 78)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'lblMontrerLicence
        '
        Me.lblMontrerLicence.BackColor = System.Drawing.Color.Transparent
        Me.lblMontrerLicence.Location = New System.Drawing.Point(140, 405)
        Me.lblMontrerLicence.Name = "lblMontrerLicence"
        Me.lblMontrerLicence.Size = New System.Drawing.Size(10, 10)
        Me.lblMontrerLicence.TabIndex = 0
        '
        'BoutonModifier
        '
        Me.BoutonModifier.Ajout = False
        Me.BoutonModifier.AjoutEnabled = True
        Me.BoutonModifier.BackColor = System.Drawing.Color.Transparent
        Me.BoutonModifier.Cancel = False
        Me.BoutonModifier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonModifier.Location = New System.Drawing.Point(764, 65)
        Me.BoutonModifier.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ModeNormal
        Me.BoutonModifier.Modification = True
        Me.BoutonModifier.ModificationEnabled = True
        Me.BoutonModifier.Name = "BoutonModifier"
        Me.BoutonModifier.Size = New System.Drawing.Size(78, 79)
        Me.BoutonModifier.Suppression = False
        Me.BoutonModifier.SuppressionEnabled = True
        Me.BoutonModifier.TabIndex = 3
        Me.BoutonModifier.TextAjouter = "Ajouter"
        Me.BoutonModifier.TextAnnuler = "Annuler"
        Me.BoutonModifier.TextModifier = "Modifier"
        Me.BoutonModifier.TextSupprimer = "Supprimer"
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(764, 32)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 27)
        Me.cmdFermer.TabIndex = 2
        '
        'ToolTip
        '
        Me.ToolTip.ContainingControl = Me
        '
        'tabConfig
        '
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabConfig.Appearance = Appearance2
        Me.tabConfig.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabConfig.Controls.Add(Me.tabPageModule)
        Me.tabConfig.Controls.Add(Me.UltraTabPageControl1)
        Me.tabConfig.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabConfig.Location = New System.Drawing.Point(139, -1)
        Me.tabConfig.MinTabWidth = 150
        Me.tabConfig.Name = "tabConfig"
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.FontData.Name = "Trebuchet MS"
        Appearance3.FontData.SizeInPoints = 10.0!
        Me.tabConfig.SelectedTabAppearance = Appearance3
        Me.tabConfig.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabConfig.Size = New System.Drawing.Size(615, 377)
        Me.tabConfig.TabIndex = 1
        UltraTab4.Key = "omtLvs"
        UltraTab4.TabPage = Me.tabPageModule
        UltraTab4.Text = "OMT-Vie scolaire"
        UltraTab5.Key = "omtMoliere"
        UltraTab5.TabPage = Me.UltraTabPageControl1
        UltraTab5.Text = "OMT-Molière classique"
        Me.tabConfig.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5})
        Me.tabConfig.TabSize = New System.Drawing.Size(0, 30)
        Me.tabConfig.TabsPerRow = 4
        Me.tabConfig.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(611, 341)
        '
        'cmdTestOppositionOmtLvs
        '
        Me.cmdTestOppositionOmtLvs.Enabled = False
        Me.cmdTestOppositionOmtLvs.Image = CType(resources.GetObject("cmdTestOppositionOmtLvs.Image"), System.Drawing.Image)
        Me.cmdTestOppositionOmtLvs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTestOppositionOmtLvs.Location = New System.Drawing.Point(422, 249)
        Me.cmdTestOppositionOmtLvs.Name = "cmdTestOppositionOmtLvs"
        Me.cmdTestOppositionOmtLvs.Size = New System.Drawing.Size(176, 27)
        Me.cmdTestOppositionOmtLvs.TabIndex = 4
        Me.cmdTestOppositionOmtLvs.Text = "Importer les oppositions"
        Me.cmdTestOppositionOmtLvs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdTestOppositionOmtLvs.UseVisualStyleBackColor = True
        '
        'lblOmtLvsDateLastSynchro
        '
        Me.lblOmtLvsDateLastSynchro.BackColor = System.Drawing.Color.Transparent
        Me.lblOmtLvsDateLastSynchro.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOmtLvsDateLastSynchro.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOmtLvsDateLastSynchro.Location = New System.Drawing.Point(412, 298)
        Me.lblOmtLvsDateLastSynchro.Name = "lblOmtLvsDateLastSynchro"
        Me.lblOmtLvsDateLastSynchro.Size = New System.Drawing.Size(196, 18)
        Me.lblOmtLvsDateLastSynchro.TabIndex = 20
        Me.lblOmtLvsDateLastSynchro.Text = "Jamais"
        Me.lblOmtLvsDateLastSynchro.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(422, 279)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(176, 18)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Dernier import réalisé :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmConfigOmt
        '
        Me.ClientSize = New System.Drawing.Size(848, 376)
        Me.Controls.Add(Me.tabConfig)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.BoutonModifier)
        Me.Controls.Add(Me.lblMontrerLicence)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmConfigOmt"
        Me.ShowIcon = True
        Me.Text = "Configuration OMT"
        Me.Titre = "Configuration OMT"
        Me.Controls.SetChildIndex(Me.lblMontrerLicence, 0)
        Me.Controls.SetChildIndex(Me.BoutonModifier, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.tabConfig, 0)
        Me.tabPageModule.ResumeLayout(False)
        Me.tabPageModule.PerformLayout()
        Me.pnlOmtLvsConfigWebService.ResumeLayout(False)
        Me.pnlOmtLvsConfigWebService.PerformLayout()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.pnlMoliereConfig.ResumeLayout(False)
        Me.pnlMoliereConfig.PerformLayout()
        CType(Me.txtMoliereRepertoire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMoliereFichierAbs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfig.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblMontrerLicence As System.Windows.Forms.Label
    Friend WithEvents BoutonModifier As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pnlOmtLvsConfigWebService As System.Windows.Forms.Panel
    Friend WithEvents txtOmtLvsUrlEtab As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtOmtLvsCodeApplication As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtOmtLvsPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtOmtLvsLogin As System.Windows.Forms.TextBox
    Friend WithEvents cmdTestServiceOmtLvs As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabConfig As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageModule As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMoliereRepertoire As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMoliereFichierAbs As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMoliereAutoHeure As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents chkMoliereAutoAbs As System.Windows.Forms.CheckBox
    Friend WithEvents pnlMoliereConfig As System.Windows.Forms.Panel
    Friend WithEvents cmdMoliereTestConnexion As System.Windows.Forms.Button
    Friend WithEvents txtOmtLvsAutoHeure As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents chkOmtLvsAutoGenererAbs As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtOmtLvsAutoHeureFinTranche As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtOmtLvsAutoHeureDebutTranche As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdTestOppositionOmtLvs As System.Windows.Forms.Button
    Friend WithEvents lblOmtLvsDateLastSynchro As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
