<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdVerrouiller As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblVerrouiller As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuSysTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSysTrayAgrandir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSysTrayArret As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSysTrayAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSysTrayReduire As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblInfoCom As System.Windows.Forms.Label
    Friend WithEvents lblSemaine As System.Windows.Forms.Label
    Friend WithEvents lblInfoTest As System.Windows.Forms.Label
    Friend WithEvents lblInfoTest2 As System.Windows.Forms.Label
    Friend WithEvents lblHeureModeTest As System.Windows.Forms.Label
    Friend WithEvents lblInfoTestHaut As System.Windows.Forms.Label
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdFonction As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRecherche As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents VerrouClavier As VELRELIA.ControlsLook.TS_VerrouClavier
    Friend WithEvents TemoinReseau As VELRELIA.ControlsLook.TS_TemoinReseau
    Friend WithEvents cmdQuitter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Clock As VELRELIA.ControlsLook.TS_Clock
    Friend WithEvents Compteur As VELRELIA.ControlsActif.TS_Compteur
    'Oblig afin d'instancier le controle de la classe VisuPassage !!!
    Friend WithEvents VisuPassage As Self.VisuPassage
    Friend WithEvents tmrSurveil As System.Windows.Forms.Timer
    Friend WithEvents tmrScrut As System.Windows.Forms.Timer
    Friend WithEvents ledTrans As Iocomp.Instrumentation.Standard.Led
    Friend WithEvents imgPassageFiltre As System.Windows.Forms.PictureBox
    Friend WithEvents tmrRepas As System.Windows.Forms.Timer
    Friend WithEvents pnlMessage As System.Windows.Forms.Panel
    Friend WithEvents lblMessage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgErreurTrans As System.Windows.Forms.PictureBox
    Friend WithEvents tmrReconnect As System.Windows.Forms.Timer
    Friend WithEvents Aff2 As Self.TS_PassageHote
    Friend WithEvents Aff1 As Self.TS_PassageHote
    Friend WithEvents tmrCloseMessage As System.Windows.Forms.Timer
    Friend WithEvents lblCartes As Infragistics.Win.Misc.UltraLabel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdFonction = New Infragistics.Win.Misc.UltraButton
        Me.cmdRecherche = New Infragistics.Win.Misc.UltraButton
        Me.cmdQuitter = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.ledTrans = New Iocomp.Instrumentation.Standard.Led
        Me.tmrSurveil = New System.Windows.Forms.Timer(Me.components)
        Me.tmrScrut = New System.Windows.Forms.Timer(Me.components)
        Me.imgPassageFiltre = New System.Windows.Forms.PictureBox
        Me.tmrRepas = New System.Windows.Forms.Timer(Me.components)
        Me.imgErreurTrans = New System.Windows.Forms.PictureBox
        Me.lblCartes = New Infragistics.Win.Misc.UltraLabel
        Me.pnlMessage = New System.Windows.Forms.Panel
        Me.lblMessage = New Infragistics.Win.Misc.UltraLabel
        Me.tmrReconnect = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCloseMessage = New System.Windows.Forms.Timer(Me.components)
        Me.cmdVerrouiller = New Infragistics.Win.Misc.UltraButton
        Me.lblVerrouiller = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuSysTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSysTrayAgrandir = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSysTrayReduire = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSysTrayArret = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSysTrayAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.TemoinReseau = New VELRELIA.ControlsLook.TS_TemoinReseau
        Me.Clock = New VELRELIA.ControlsLook.TS_Clock
        Me.VerrouClavier = New VELRELIA.ControlsLook.TS_VerrouClavier
        Me.Compteur = New VELRELIA.ControlsActif.TS_Compteur
        Me.lblInfoCom = New System.Windows.Forms.Label
        Me.lblSemaine = New System.Windows.Forms.Label
        Me.lblInfoTest = New System.Windows.Forms.Label
        Me.lblInfoTest2 = New System.Windows.Forms.Label
        Me.lblHeureModeTest = New System.Windows.Forms.Label
        Me.lblInfoTestHaut = New System.Windows.Forms.Label
        Me.VisuPassage = New Self.VisuPassage
        Me.Aff1 = New Self.TS_PassageHote
        Me.Aff2 = New Self.TS_PassageHote
        CType(Me.imgPassageFiltre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgErreurTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMessage.SuspendLayout()
        Me.ContextMenuSysTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFonction
        '
        Appearance47.FontData.SizeInPoints = 12.0!
        Appearance47.ImageBackground = CType(resources.GetObject("Appearance41.ImageBackground"), System.Drawing.Image)
        Appearance47.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance47.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance47.TextHAlignAsString = "Center"
        Me.cmdFonction.Appearance = Appearance47
        Me.cmdFonction.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Hand3D
        Me.cmdFonction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFonction.ImageSize = New System.Drawing.Size(38, 38)
        Me.cmdFonction.Location = New System.Drawing.Point(69, 652)
        Me.cmdFonction.Name = "cmdFonction"
        Me.cmdFonction.ShowFocusRect = False
        Me.cmdFonction.ShowOutline = False
        Me.cmdFonction.Size = New System.Drawing.Size(43, 41)
        Me.cmdFonction.TabIndex = 9
        Me.cmdFonction.TabStop = False
        Me.cmdFonction.Text = "F1"
        Me.cmdFonction.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdFonction.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdFonction.WrapText = False
        '
        'cmdRecherche
        '
        Appearance41.FontData.SizeInPoints = 12.0!
        Appearance41.ImageBackground = CType(resources.GetObject("Appearance42.ImageBackground"), System.Drawing.Image)
        Appearance41.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance41.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Me.cmdRecherche.Appearance = Appearance41
        Me.cmdRecherche.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Hand3D
        Me.cmdRecherche.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRecherche.ImageSize = New System.Drawing.Size(38, 38)
        Me.cmdRecherche.Location = New System.Drawing.Point(128, 652)
        Me.cmdRecherche.Name = "cmdRecherche"
        Me.cmdRecherche.ShowFocusRect = False
        Me.cmdRecherche.ShowOutline = False
        Me.cmdRecherche.Size = New System.Drawing.Size(43, 41)
        Me.cmdRecherche.TabIndex = 9
        Me.cmdRecherche.TabStop = False
        Me.cmdRecherche.Text = "F3"
        Me.cmdRecherche.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdRecherche.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdRecherche.WrapText = False
        '
        'cmdQuitter
        '
        Appearance42.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        Appearance42.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance42.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Me.cmdQuitter.Appearance = Appearance42
        Me.cmdQuitter.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Hand3D
        Me.cmdQuitter.ImageSize = New System.Drawing.Size(38, 38)
        Me.cmdQuitter.Location = New System.Drawing.Point(9, 652)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.ShowFocusRect = False
        Me.cmdQuitter.ShowOutline = False
        Me.cmdQuitter.Size = New System.Drawing.Size(41, 41)
        Me.cmdQuitter.TabIndex = 9
        Me.cmdQuitter.TabStop = False
        Me.cmdQuitter.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdQuitter.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdQuitter.WrapText = False
        '
        'UltraLabel1
        '
        Appearance8.ForeColor = System.Drawing.Color.White
        Appearance8.TextHAlignAsString = "Center"
        Me.UltraLabel1.Appearance = Appearance8
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(67, 693)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(43, 11)
        Me.UltraLabel1.TabIndex = 10
        Me.UltraLabel1.Text = "Fonctions"
        '
        'UltraLabel2
        '
        Appearance9.ForeColor = System.Drawing.Color.White
        Appearance9.TextHAlignAsString = "Center"
        Me.UltraLabel2.Appearance = Appearance9
        Me.UltraLabel2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(126, 693)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(46, 11)
        Me.UltraLabel2.TabIndex = 10
        Me.UltraLabel2.Text = "Recherche"
        '
        'UltraLabel3
        '
        Appearance48.ForeColor = System.Drawing.Color.White
        Appearance48.TextHAlignAsString = "Center"
        Me.UltraLabel3.Appearance = Appearance48
        Me.UltraLabel3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(11, 693)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(37, 11)
        Me.UltraLabel3.TabIndex = 10
        Me.UltraLabel3.Text = "Quitter"
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(3, -2)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(66, 65)
        Me.UltraPictureBox1.TabIndex = 11
        '
        'ledTrans
        '
        Me.ledTrans.LoadingBegin()
        Me.ledTrans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ledTrans.Indicator.Bezel.Thickness = 3
        Me.ledTrans.Indicator.Style3D = Iocomp.Types.IndicatorStyleLED3D.Raised
        Me.ledTrans.Location = New System.Drawing.Point(985, 663)
        Me.ledTrans.Name = "ledTrans"
        Me.ledTrans.Size = New System.Drawing.Size(22, 20)
        Me.ledTrans.LoadingEnd()
        '
        'tmrSurveil
        '
        Me.tmrSurveil.Interval = 1000
        '
        'tmrScrut
        '
        Me.tmrScrut.Interval = 150
        '
        'imgPassageFiltre
        '
        Me.imgPassageFiltre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgPassageFiltre.BackColor = System.Drawing.Color.Transparent
        Me.imgPassageFiltre.Image = CType(resources.GetObject("imgPassageFiltre.Image"), System.Drawing.Image)
        Me.imgPassageFiltre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgPassageFiltre.Location = New System.Drawing.Point(814, 658)
        Me.imgPassageFiltre.Name = "imgPassageFiltre"
        Me.imgPassageFiltre.Size = New System.Drawing.Size(33, 32)
        Me.imgPassageFiltre.TabIndex = 62
        Me.imgPassageFiltre.TabStop = False
        Me.ToolTip.SetToolTip(Me.imgPassageFiltre, "Le dernier passage a été filtré")
        Me.imgPassageFiltre.Visible = False
        '
        'tmrRepas
        '
        Me.tmrRepas.Interval = 30000
        '
        'imgErreurTrans
        '
        Me.imgErreurTrans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgErreurTrans.BackColor = System.Drawing.Color.Transparent
        Me.imgErreurTrans.Image = CType(resources.GetObject("imgErreurTrans.Image"), System.Drawing.Image)
        Me.imgErreurTrans.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgErreurTrans.Location = New System.Drawing.Point(862, 663)
        Me.imgErreurTrans.Name = "imgErreurTrans"
        Me.imgErreurTrans.Size = New System.Drawing.Size(28, 24)
        Me.imgErreurTrans.TabIndex = 62
        Me.imgErreurTrans.TabStop = False
        Me.imgErreurTrans.Visible = False
        '
        'lblCartes
        '
        Me.lblCartes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance44.TextHAlignAsString = "Right"
        Me.lblCartes.Appearance = Appearance44
        Me.lblCartes.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartes.Location = New System.Drawing.Point(780, 693)
        Me.lblCartes.Name = "lblCartes"
        Me.lblCartes.Size = New System.Drawing.Size(228, 15)
        Me.lblCartes.TabIndex = 10
        Me.lblCartes.Text = "..."
        '
        'pnlMessage
        '
        Me.pnlMessage.BackColor = System.Drawing.Color.DarkCyan
        Me.pnlMessage.Controls.Add(Me.lblMessage)
        Me.pnlMessage.Controls.Add(Me.UltraPictureBox1)
        Me.pnlMessage.Location = New System.Drawing.Point(348, 645)
        Me.pnlMessage.Name = "pnlMessage"
        Me.pnlMessage.Size = New System.Drawing.Size(174, 84)
        Me.pnlMessage.TabIndex = 64
        Me.pnlMessage.Visible = False
        '
        'lblMessage
        '
        Appearance45.ForeColor = System.Drawing.Color.White
        Appearance45.TextVAlignAsString = "Middle"
        Me.lblMessage.Appearance = Appearance45
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(81, -3)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(846, 75)
        Me.lblMessage.TabIndex = 106
        Me.lblMessage.Text = "..."
        '
        'tmrReconnect
        '
        Me.tmrReconnect.Interval = 2000
        '
        'tmrCloseMessage
        '
        Me.tmrCloseMessage.Interval = 2000
        '
        'cmdVerrouiller
        '
        Appearance46.ImageBackground = CType(resources.GetObject("Appearance49.ImageBackground"), System.Drawing.Image)
        Appearance46.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance46.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdVerrouiller.Appearance = Appearance46
        Me.cmdVerrouiller.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Hand3D
        Me.cmdVerrouiller.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVerrouiller.ImageSize = New System.Drawing.Size(38, 38)
        Me.cmdVerrouiller.Location = New System.Drawing.Point(187, 652)
        Me.cmdVerrouiller.Name = "cmdVerrouiller"
        Me.cmdVerrouiller.ShowFocusRect = False
        Me.cmdVerrouiller.ShowOutline = False
        Me.cmdVerrouiller.Size = New System.Drawing.Size(102, 41)
        Me.cmdVerrouiller.TabIndex = 9
        Me.cmdVerrouiller.TabStop = False
        Me.cmdVerrouiller.Text = "Verrouiller"
        Me.cmdVerrouiller.UseAppStyling = False
        Me.cmdVerrouiller.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdVerrouiller.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdVerrouiller.Visible = False
        Me.cmdVerrouiller.WrapText = False
        '
        'lblVerrouiller
        '
        Appearance6.ForeColor = System.Drawing.Color.White
        Appearance6.TextHAlignAsString = "Center"
        Me.lblVerrouiller.Appearance = Appearance6
        Me.lblVerrouiller.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerrouiller.Location = New System.Drawing.Point(187, 694)
        Me.lblVerrouiller.Name = "lblVerrouiller"
        Me.lblVerrouiller.Size = New System.Drawing.Size(102, 10)
        Me.lblVerrouiller.TabIndex = 10
        Me.lblVerrouiller.Text = "Verrouiller le clavier"
        Me.lblVerrouiller.Visible = False
        '
        'NotifyIcon
        '
        Me.NotifyIcon.ContextMenuStrip = Me.ContextMenuSysTray
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "Gestion des passages eu Self"
        '
        'ContextMenuSysTray
        '
        Me.ContextMenuSysTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSysTrayAgrandir, Me.mnuSysTrayReduire, Me.mnuSysTrayArret, Me.ToolStripSeparator1, Me.mnuSysTrayAbout})
        Me.ContextMenuSysTray.Name = "ContextMenuPendule"
        Me.ContextMenuSysTray.ShowImageMargin = False
        Me.ContextMenuSysTray.Size = New System.Drawing.Size(126, 98)
        '
        'mnuSysTrayAgrandir
        '
        Me.mnuSysTrayAgrandir.Name = "mnuSysTrayAgrandir"
        Me.mnuSysTrayAgrandir.Size = New System.Drawing.Size(125, 22)
        Me.mnuSysTrayAgrandir.Text = "Agrandir"
        '
        'mnuSysTrayReduire
        '
        Me.mnuSysTrayReduire.Name = "mnuSysTrayReduire"
        Me.mnuSysTrayReduire.Size = New System.Drawing.Size(125, 22)
        Me.mnuSysTrayReduire.Text = "Réduire"
        '
        'mnuSysTrayArret
        '
        Me.mnuSysTrayArret.Name = "mnuSysTrayArret"
        Me.mnuSysTrayArret.Size = New System.Drawing.Size(125, 22)
        Me.mnuSysTrayArret.Text = "Arrêter"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(122, 6)
        '
        'mnuSysTrayAbout
        '
        Me.mnuSysTrayAbout.Name = "mnuSysTrayAbout"
        Me.mnuSysTrayAbout.Size = New System.Drawing.Size(125, 22)
        Me.mnuSysTrayAbout.Text = "A propos de ..."
        '
        'TemoinReseau
        '
        Me.TemoinReseau.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TemoinReseau.BackColor = System.Drawing.Color.Transparent
        Me.TemoinReseau.Connected = True
        Me.TemoinReseau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemoinReseau.Location = New System.Drawing.Point(896, 655)
        Me.TemoinReseau.Name = "TemoinReseau"
        Me.TemoinReseau.Size = New System.Drawing.Size(38, 38)
        Me.TemoinReseau.TabIndex = 15
        '
        'Clock
        '
        Me.Clock.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Clock.BackColor = System.Drawing.Color.Gainsboro
        Me.Clock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Clock.DateFormat = "dddd dd MMMM yyyy"
        Me.Clock.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clock.Location = New System.Drawing.Point(2, 0)
        Me.Clock.Name = "Clock"
        Me.Clock.Size = New System.Drawing.Size(1013, 66)
        Me.Clock.TabIndex = 0
        '
        'VerrouClavier
        '
        Me.VerrouClavier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VerrouClavier.BackColor = System.Drawing.Color.Transparent
        Me.VerrouClavier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VerrouClavier.Location = New System.Drawing.Point(939, 655)
        Me.VerrouClavier.Name = "VerrouClavier"
        Me.VerrouClavier.Size = New System.Drawing.Size(38, 38)
        Me.VerrouClavier.TabIndex = 14
        Me.VerrouClavier.Verrouille = False
        '
        'Compteur
        '
        Me.Compteur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Compteur.BackColor = System.Drawing.Color.Gainsboro
        Me.Compteur.BackColorCompteur = System.Drawing.Color.Black
        Me.Compteur.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Compteur.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Compteur.ForeColorCompteur = System.Drawing.Color.White
        Me.Compteur.Libelle = "Libellé"
        Me.Compteur.Location = New System.Drawing.Point(2, 66)
        Me.Compteur.Name = "Compteur"
        Me.Compteur.Size = New System.Drawing.Size(1013, 81)
        Me.Compteur.TabIndex = 1
        Me.Compteur.Valeur = "0"
        '
        'lblInfoCom
        '
        Me.lblInfoCom.ForeColor = System.Drawing.Color.White
        Me.lblInfoCom.Location = New System.Drawing.Point(814, 710)
        Me.lblInfoCom.Name = "lblInfoCom"
        Me.lblInfoCom.Size = New System.Drawing.Size(194, 19)
        Me.lblInfoCom.TabIndex = 68
        Me.lblInfoCom.Text = "EVROTEC1.cfg    COM1"
        Me.lblInfoCom.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSemaine
        '
        Me.lblSemaine.ForeColor = System.Drawing.Color.White
        Me.lblSemaine.Location = New System.Drawing.Point(677, 710)
        Me.lblSemaine.Name = "lblSemaine"
        Me.lblSemaine.Size = New System.Drawing.Size(131, 19)
        Me.lblSemaine.TabIndex = 70
        Me.lblSemaine.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInfoTest
        '
        Me.lblInfoTest.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoTest.ForeColor = System.Drawing.Color.Red
        Me.lblInfoTest.Location = New System.Drawing.Point(276, 661)
        Me.lblInfoTest.Name = "lblInfoTest"
        Me.lblInfoTest.Size = New System.Drawing.Size(571, 56)
        Me.lblInfoTest.TabIndex = 72
        Me.lblInfoTest.Text = "LES PASSAGES NE SERONT PAS  ENREGISTRÉS "
        Me.lblInfoTest.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblInfoTest.Visible = False
        '
        'lblInfoTest2
        '
        Me.lblInfoTest2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoTest2.ForeColor = System.Drawing.Color.Red
        Me.lblInfoTest2.Location = New System.Drawing.Point(284, 689)
        Me.lblInfoTest2.Name = "lblInfoTest2"
        Me.lblInfoTest2.Size = New System.Drawing.Size(577, 39)
        Me.lblInfoTest2.TabIndex = 72
        Me.lblInfoTest2.Text = "Par conséquent, certaines fonctionnalités ne reflètent pas la réalité : quotas, pa" & _
            "ssages multiples, limitation de couverts, aides."
        Me.lblInfoTest2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblInfoTest2.Visible = False
        '
        'lblHeureModeTest
        '
        Me.lblHeureModeTest.BackColor = System.Drawing.Color.Gainsboro
        Me.lblHeureModeTest.Font = New System.Drawing.Font("Verdana", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeureModeTest.ForeColor = System.Drawing.Color.Red
        Me.lblHeureModeTest.Location = New System.Drawing.Point(692, 2)
        Me.lblHeureModeTest.Name = "lblHeureModeTest"
        Me.lblHeureModeTest.Size = New System.Drawing.Size(321, 61)
        Me.lblHeureModeTest.TabIndex = 74
        Me.lblHeureModeTest.Text = "10:00"
        Me.lblHeureModeTest.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHeureModeTest.Visible = False
        '
        'lblInfoTestHaut
        '
        Me.lblInfoTestHaut.BackColor = System.Drawing.Color.Gainsboro
        Me.lblInfoTestHaut.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoTestHaut.ForeColor = System.Drawing.Color.Red
        Me.lblInfoTestHaut.Location = New System.Drawing.Point(686, 6)
        Me.lblInfoTestHaut.Name = "lblInfoTestHaut"
        Me.lblInfoTestHaut.Size = New System.Drawing.Size(117, 57)
        Me.lblInfoTestHaut.TabIndex = 76
        Me.lblInfoTestHaut.Text = "Temps restant :"
        Me.lblInfoTestHaut.Visible = False
        '
        'VisuPassage
        '
        Me.VisuPassage.BackColor = System.Drawing.Color.DarkGray
        Me.VisuPassage.CacherDetailVisible = True
        Me.VisuPassage.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VisuPassage.Location = New System.Drawing.Point(276, 416)
        Me.VisuPassage.Name = "VisuPassage"
        Me.VisuPassage.Size = New System.Drawing.Size(406, 229)
        Me.VisuPassage.TabIndex = 66
        '
        'Aff1
        '
        Me.Aff1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Aff1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Aff1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Aff1.BoutonForcageKey = Nothing
        Me.Aff1.BoutonForcageLabel = "Forcer (F8)"
        Me.Aff1.Carte = "00000"
        Me.Aff1.CarteCodee = Nothing
        Me.Aff1.Division = "Terminal 3"
        Me.Aff1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Aff1.ForcagePossible = False
        Me.Aff1.GrandeTaille = False
        Me.Aff1.HoteId = 0
        Me.Aff1.InfoL1 = "LIGNE 1"
        Me.Aff1.InfoL2 = "LIGNE 2"
        Me.Aff1.InfoL3 = "Ligne 3"
        Me.Aff1.InfoL4 = "Ligne 4"
        Me.Aff1.InfoL5 = "Ligne 5"
        Me.Aff1.JetId = 0
        Me.Aff1.Location = New System.Drawing.Point(0, 148)
        Me.Aff1.MessageL1 = "Message L1"
        Me.Aff1.MessageL2 = "Message L2"
        Me.Aff1.MessageL3 = "Message L3"
        Me.Aff1.MessagePerso = "Message personnel"
        Me.Aff1.Mode = Nothing
        Me.Aff1.Name = "Aff1"
        Me.Aff1.NumBorne = 1
        Me.Aff1.Photo = Nothing
        Me.Aff1.PIC = Nothing
        Me.Aff1.Qualite = "3 - INT / EXT"
        Me.Aff1.Sexe = Nothing
        Me.Aff1.Size = New System.Drawing.Size(1015, 249)
        Me.Aff1.TabIndex = 2
        '
        'Aff2
        '
        Me.Aff2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Aff2.BackColor = System.Drawing.Color.Gold
        Me.Aff2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Aff2.BoutonForcageKey = Nothing
        Me.Aff2.BoutonForcageLabel = "Forcer (F7)"
        Me.Aff2.Carte = "00000"
        Me.Aff2.CarteCodee = Nothing
        Me.Aff2.Division = "Terminal 3"
        Me.Aff2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Aff2.ForcagePossible = False
        Me.Aff2.GrandeTaille = False
        Me.Aff2.HoteId = 0
        Me.Aff2.InfoL1 = "LIGNE 1"
        Me.Aff2.InfoL2 = "LIGNE 2"
        Me.Aff2.InfoL3 = "Ligne 3"
        Me.Aff2.InfoL4 = "Ligne 4"
        Me.Aff2.InfoL5 = "Ligne 5"
        Me.Aff2.JetId = 0
        Me.Aff2.Location = New System.Drawing.Point(0, 399)
        Me.Aff2.MessageL1 = "Message L1"
        Me.Aff2.MessageL2 = "Message L2"
        Me.Aff2.MessageL3 = "Message L3"
        Me.Aff2.MessagePerso = Nothing
        Me.Aff2.Mode = Nothing
        Me.Aff2.Name = "Aff2"
        Me.Aff2.NumBorne = 2
        Me.Aff2.Photo = Nothing
        Me.Aff2.PIC = Nothing
        Me.Aff2.Qualite = "3 - INT / EXT"
        Me.Aff2.Sexe = Nothing
        Me.Aff2.Size = New System.Drawing.Size(1015, 246)
        Me.Aff2.TabIndex = 2
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(1018, 736)
        Me.Controls.Add(Me.lblInfoTestHaut)
        Me.Controls.Add(Me.lblHeureModeTest)
        Me.Controls.Add(Me.imgPassageFiltre)
        Me.Controls.Add(Me.lblInfoTest2)
        Me.Controls.Add(Me.lblSemaine)
        Me.Controls.Add(Me.lblInfoCom)
        Me.Controls.Add(Me.VisuPassage)
        Me.Controls.Add(Me.pnlMessage)
        Me.Controls.Add(Me.imgErreurTrans)
        Me.Controls.Add(Me.lblCartes)
        Me.Controls.Add(Me.TemoinReseau)
        Me.Controls.Add(Me.Aff1)
        Me.Controls.Add(Me.Compteur)
        Me.Controls.Add(Me.Clock)
        Me.Controls.Add(Me.Aff2)
        Me.Controls.Add(Me.VerrouClavier)
        Me.Controls.Add(Me.ledTrans)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.cmdFonction)
        Me.Controls.Add(Me.cmdVerrouiller)
        Me.Controls.Add(Me.cmdRecherche)
        Me.Controls.Add(Me.cmdQuitter)
        Me.Controls.Add(Me.lblVerrouiller)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.lblInfoTest)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1024, 768)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SELF"
        CType(Me.imgPassageFiltre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgErreurTrans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMessage.ResumeLayout(False)
        Me.ContextMenuSysTray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
