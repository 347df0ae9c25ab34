Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Cafet.frmMain))
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.BoutonsCafet = New VELRELIA.ControlsLook.TS_BoutonCafetGroupeArticle()
        Me.tmrScrut = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMessage = New System.Windows.Forms.Panel()
        Me.lblMessage = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.tmrCloseMessage = New System.Windows.Forms.Timer(Me.components)
        Me.imgErreurTrans = New System.Windows.Forms.PictureBox()
        Me.tmrReconnect = New System.Windows.Forms.Timer(Me.components)
        Me.lblCartes = New Infragistics.Win.Misc.UltraLabel()
        Me.imgPassageFiltre = New System.Windows.Forms.PictureBox()
        Me.cmdQuitter = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdAide = New Infragistics.Win.Misc.UltraButton()
        Me.cmdRecherche = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdEcranSuivant = New Infragistics.Win.Misc.UltraButton()
        Me.cmdEcranPrecedent = New Infragistics.Win.Misc.UltraButton()
        Me.cmdValider = New Infragistics.Win.Misc.UltraButton()
        Me.cmdImprimer = New Infragistics.Win.Misc.UltraButton()
        Me.tmrRepas = New System.Windows.Forms.Timer(Me.components)
        Me.cmdDelete = New Infragistics.Win.Misc.UltraButton()
        Me.cmdEncaisser = New Infragistics.Win.Misc.UltraButton()
        Me.cmdUp = New Infragistics.Win.Misc.UltraButton()
        Me.cmdDown = New Infragistics.Win.Misc.UltraButton()
        Me.VerrouClavier = New VELRELIA.ControlsLook.TS_VerrouClavier()
        Me.Compteur = New VELRELIA.ControlsActif.TS_Compteur()
        Me.lblTicket = New System.Windows.Forms.Label()
        Me.lblService = New System.Windows.Forms.Label()
        Me.cmdEdition = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.tabEcrans = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.imgLockEdition = New System.Windows.Forms.PictureBox()
        Me.pnlTotal = New System.Windows.Forms.Panel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdPassage = New Infragistics.Win.Misc.UltraButton()
        Me.ledTrans = New Iocomp.Instrumentation.Standard.Led()
        Me.ctrlTicket = New Cafet.TS_GridTicket()
        Me.Aff1 = New Cafet.TS_PassageHote()
        Me.imgLockEncaiss = New System.Windows.Forms.PictureBox()
        Me.pnlPtFidelite = New System.Windows.Forms.Panel()
        Me.lblPtFidelite = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.pnlMessage.SuspendLayout()
        CType(Me.imgErreurTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPassageFiltre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabEcrans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEcrans.SuspendLayout()
        CType(Me.imgLockEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLockEncaiss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPtFidelite.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsCafet)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 1)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(542, 385)
        '
        'BoutonsCafet
        '
        Me.BoutonsCafet.Ecran = 1
        Me.BoutonsCafet.Location = New System.Drawing.Point(2, 0)
        Me.BoutonsCafet.ModeEdit = VELRELIA.ControlsLook.BoutonCafet.NoEdit
        Me.BoutonsCafet.Name = "BoutonsCafet"
        Me.BoutonsCafet.Size = New System.Drawing.Size(541, 385)
        Me.BoutonsCafet.TabIndex = 0
        '
        'tmrScrut
        '
        Me.tmrScrut.Interval = 150
        '
        'pnlMessage
        '
        Me.pnlMessage.BackColor = System.Drawing.Color.DarkCyan
        Me.pnlMessage.Controls.Add(Me.lblMessage)
        Me.pnlMessage.Controls.Add(Me.UltraPictureBox1)
        Me.pnlMessage.Location = New System.Drawing.Point(377, 656)
        Me.pnlMessage.Name = "pnlMessage"
        Me.pnlMessage.Size = New System.Drawing.Size(174, 71)
        Me.pnlMessage.TabIndex = 65
        Me.pnlMessage.Visible = False
        '
        'lblMessage
        '
        Appearance25.ForeColor = System.Drawing.Color.White
        Appearance25.TextVAlignAsString = "Middle"
        Me.lblMessage.Appearance = Appearance25
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(81, -3)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(846, 75)
        Me.lblMessage.TabIndex = 106
        Me.lblMessage.Text = "..."
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(3, 2)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(66, 65)
        Me.UltraPictureBox1.TabIndex = 11
        '
        'tmrCloseMessage
        '
        Me.tmrCloseMessage.Interval = 5000
        '
        'imgErreurTrans
        '
        Me.imgErreurTrans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgErreurTrans.BackColor = System.Drawing.Color.Transparent
        Me.imgErreurTrans.Image = CType(resources.GetObject("imgErreurTrans.Image"), System.Drawing.Image)
        Me.imgErreurTrans.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgErreurTrans.Location = New System.Drawing.Point(889, 666)
        Me.imgErreurTrans.Name = "imgErreurTrans"
        Me.imgErreurTrans.Size = New System.Drawing.Size(28, 24)
        Me.imgErreurTrans.TabIndex = 68
        Me.imgErreurTrans.TabStop = False
        Me.imgErreurTrans.Visible = False
        '
        'tmrReconnect
        '
        Me.tmrReconnect.Interval = 2000
        '
        'lblCartes
        '
        Me.lblCartes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.TextHAlignAsString = "Right"
        Me.lblCartes.Appearance = Appearance23
        Me.lblCartes.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartes.Location = New System.Drawing.Point(797, 705)
        Me.lblCartes.Name = "lblCartes"
        Me.lblCartes.Size = New System.Drawing.Size(210, 15)
        Me.lblCartes.TabIndex = 70
        Me.lblCartes.Text = "..."
        '
        'imgPassageFiltre
        '
        Me.imgPassageFiltre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgPassageFiltre.BackColor = System.Drawing.Color.Transparent
        Me.imgPassageFiltre.Image = CType(resources.GetObject("imgPassageFiltre.Image"), System.Drawing.Image)
        Me.imgPassageFiltre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgPassageFiltre.Location = New System.Drawing.Point(967, 672)
        Me.imgPassageFiltre.Name = "imgPassageFiltre"
        Me.imgPassageFiltre.Size = New System.Drawing.Size(15, 15)
        Me.imgPassageFiltre.TabIndex = 71
        Me.imgPassageFiltre.TabStop = False
        Me.imgPassageFiltre.Visible = False
        '
        'cmdQuitter
        '
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        Appearance24.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance24.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdQuitter.Appearance = Appearance24
        Me.cmdQuitter.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.cmdQuitter.ImageSize = New System.Drawing.Size(55, 50)
        Me.cmdQuitter.Location = New System.Drawing.Point(10, 646)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.ShowFocusRect = False
        Me.cmdQuitter.ShowOutline = False
        Me.cmdQuitter.Size = New System.Drawing.Size(51, 47)
        Me.cmdQuitter.TabIndex = 79
        Me.cmdQuitter.TabStop = False
        Me.cmdQuitter.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdQuitter.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdQuitter.WrapText = False
        '
        'UltraLabel1
        '
        Appearance26.ForeColor = System.Drawing.Color.DarkBlue
        Appearance26.TextHAlignAsString = "Center"
        Me.UltraLabel1.Appearance = Appearance26
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(77, 694)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(51, 11)
        Me.UltraLabel1.TabIndex = 84
        Me.UltraLabel1.Text = "Fonctions"
        '
        'cmdAide
        '
        Appearance27.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        Appearance27.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance27.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdAide.Appearance = Appearance27
        Me.cmdAide.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.cmdAide.ImageSize = New System.Drawing.Size(55, 50)
        Me.cmdAide.Location = New System.Drawing.Point(77, 646)
        Me.cmdAide.Name = "cmdAide"
        Me.cmdAide.ShowFocusRect = False
        Me.cmdAide.ShowOutline = False
        Me.cmdAide.Size = New System.Drawing.Size(51, 47)
        Me.cmdAide.TabIndex = 81
        Me.cmdAide.TabStop = False
        Me.cmdAide.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdAide.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdAide.WrapText = False
        '
        'cmdRecherche
        '
        Appearance28.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Appearance28.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance28.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdRecherche.Appearance = Appearance28
        Me.cmdRecherche.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.cmdRecherche.ImageSize = New System.Drawing.Size(55, 50)
        Me.cmdRecherche.Location = New System.Drawing.Point(211, 646)
        Me.cmdRecherche.Name = "cmdRecherche"
        Me.cmdRecherche.ShowFocusRect = False
        Me.cmdRecherche.ShowOutline = False
        Me.cmdRecherche.Size = New System.Drawing.Size(51, 47)
        Me.cmdRecherche.TabIndex = 80
        Me.cmdRecherche.TabStop = False
        Me.cmdRecherche.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdRecherche.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdRecherche.WrapText = False
        '
        'UltraLabel2
        '
        Appearance29.ForeColor = System.Drawing.Color.DarkBlue
        Appearance29.TextHAlignAsString = "Center"
        Me.UltraLabel2.Appearance = Appearance29
        Me.UltraLabel2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(210, 694)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(51, 11)
        Me.UltraLabel2.TabIndex = 83
        Me.UltraLabel2.Text = "Recherche"
        '
        'UltraLabel3
        '
        Appearance1.ForeColor = System.Drawing.Color.DarkBlue
        Appearance1.TextHAlignAsString = "Center"
        Me.UltraLabel3.Appearance = Appearance1
        Me.UltraLabel3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(10, 694)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(51, 11)
        Me.UltraLabel3.TabIndex = 82
        Me.UltraLabel3.Text = "Quitter"
        '
        'cmdEcranSuivant
        '
        Me.cmdEcranSuivant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.TextHAlignAsString = "Left"
        Me.cmdEcranSuivant.Appearance = Appearance2
        Me.cmdEcranSuivant.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.cmdEcranSuivant.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEcranSuivant.ImageSize = New System.Drawing.Size(120, 45)
        Me.cmdEcranSuivant.Location = New System.Drawing.Point(886, 429)
        Me.cmdEcranSuivant.Name = "cmdEcranSuivant"
        Me.cmdEcranSuivant.ShowFocusRect = False
        Me.cmdEcranSuivant.ShowOutline = False
        Me.cmdEcranSuivant.Size = New System.Drawing.Size(121, 46)
        Me.cmdEcranSuivant.TabIndex = 80
        Me.cmdEcranSuivant.TabStop = False
        Me.cmdEcranSuivant.Text = "           Écran Suivant"
        Me.cmdEcranSuivant.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdEcranSuivant.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdEcranSuivant.WrapText = False
        '
        'cmdEcranPrecedent
        '
        Appearance14.ForeColor = System.Drawing.Color.White
        Appearance14.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        Appearance14.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance14.TextHAlignAsString = "Center"
        Me.cmdEcranPrecedent.Appearance = Appearance14
        Me.cmdEcranPrecedent.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.cmdEcranPrecedent.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEcranPrecedent.ImageSize = New System.Drawing.Size(120, 45)
        Me.cmdEcranPrecedent.Location = New System.Drawing.Point(465, 429)
        Me.cmdEcranPrecedent.Name = "cmdEcranPrecedent"
        Me.cmdEcranPrecedent.ShowFocusRect = False
        Me.cmdEcranPrecedent.ShowOutline = False
        Me.cmdEcranPrecedent.Size = New System.Drawing.Size(122, 46)
        Me.cmdEcranPrecedent.TabIndex = 80
        Me.cmdEcranPrecedent.TabStop = False
        Me.cmdEcranPrecedent.Text = "        Écran Précédent"
        Me.cmdEcranPrecedent.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdEcranPrecedent.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdEcranPrecedent.WrapText = False
        '
        'cmdValider
        '
        Appearance4.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.cmdValider.Appearance = Appearance4
        Me.cmdValider.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.cmdValider.Enabled = False
        Me.cmdValider.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.cmdValider.ImageSize = New System.Drawing.Size(55, 50)
        Me.cmdValider.Location = New System.Drawing.Point(212, 405)
        Me.cmdValider.Name = "cmdValider"
        Me.cmdValider.ShowFocusRect = False
        Me.cmdValider.Size = New System.Drawing.Size(63, 70)
        Me.cmdValider.TabIndex = 80
        Me.cmdValider.TabStop = False
        Me.cmdValider.Text = "Valider"
        Me.cmdValider.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdImprimer
        '
        Appearance22.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        Appearance22.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance22.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.cmdImprimer.Appearance = Appearance22
        Me.cmdImprimer.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.cmdImprimer.ImageSize = New System.Drawing.Size(60, 48)
        Me.cmdImprimer.Location = New System.Drawing.Point(7, 405)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.ShowFocusRect = False
        Me.cmdImprimer.Size = New System.Drawing.Size(63, 70)
        Me.cmdImprimer.TabIndex = 80
        Me.cmdImprimer.TabStop = False
        Me.cmdImprimer.Text = "Ticket"
        Me.cmdImprimer.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'tmrRepas
        '
        Me.tmrRepas.Interval = 30000
        '
        'cmdDelete
        '
        Appearance30.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        Appearance30.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance30.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdDelete.Appearance = Appearance30
        Me.cmdDelete.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.cmdDelete.Font = New System.Drawing.Font("Verdana", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ImageSize = New System.Drawing.Size(0, 0)
        Me.cmdDelete.Location = New System.Drawing.Point(400, 240)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.ShowFocusRect = False
        Me.cmdDelete.Size = New System.Drawing.Size(60, 60)
        Me.cmdDelete.TabIndex = 80
        Me.cmdDelete.TabStop = False
        Me.cmdDelete.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdEncaisser
        '
        Appearance6.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        Appearance6.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance6.ImageVAlign = Infragistics.Win.VAlign.Top
        Appearance6.TextVAlignAsString = "Bottom"
        Me.cmdEncaisser.Appearance = Appearance6
        Me.cmdEncaisser.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.cmdEncaisser.Enabled = False
        Me.cmdEncaisser.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.cmdEncaisser.ImageSize = New System.Drawing.Size(48, 48)
        Me.cmdEncaisser.Location = New System.Drawing.Point(341, 405)
        Me.cmdEncaisser.Name = "cmdEncaisser"
        Me.cmdEncaisser.ShowFocusRect = False
        Me.cmdEncaisser.Size = New System.Drawing.Size(63, 70)
        Me.cmdEncaisser.TabIndex = 80
        Me.cmdEncaisser.TabStop = False
        Me.cmdEncaisser.Text = "Encaisser"
        Me.cmdEncaisser.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdUp
        '
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance5.TextHAlignAsString = "Center"
        Me.cmdUp.Appearance = Appearance5
        Me.cmdUp.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.cmdUp.Enabled = False
        Me.cmdUp.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUp.ImageSize = New System.Drawing.Size(48, 48)
        Me.cmdUp.Location = New System.Drawing.Point(400, 78)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.ShowFocusRect = False
        Me.cmdUp.ShowOutline = False
        Me.cmdUp.Size = New System.Drawing.Size(60, 60)
        Me.cmdUp.TabIndex = 80
        Me.cmdUp.TabStop = False
        Me.cmdUp.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdUp.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdUp.WrapText = False
        '
        'cmdDown
        '
        Appearance3.ForeColor = System.Drawing.Color.White
        Appearance3.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.TextHAlignAsString = "Center"
        Me.cmdDown.Appearance = Appearance3
        Me.cmdDown.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.cmdDown.Enabled = False
        Me.cmdDown.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.ImageSize = New System.Drawing.Size(48, 48)
        Me.cmdDown.Location = New System.Drawing.Point(401, 147)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.ShowFocusRect = False
        Me.cmdDown.ShowOutline = False
        Me.cmdDown.Size = New System.Drawing.Size(60, 60)
        Me.cmdDown.TabIndex = 80
        Me.cmdDown.TabStop = False
        Me.cmdDown.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdDown.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdDown.WrapText = False
        '
        'VerrouClavier
        '
        Me.VerrouClavier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VerrouClavier.BackColor = System.Drawing.Color.Transparent
        Me.VerrouClavier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VerrouClavier.Location = New System.Drawing.Point(923, 662)
        Me.VerrouClavier.Name = "VerrouClavier"
        Me.VerrouClavier.Size = New System.Drawing.Size(38, 38)
        Me.VerrouClavier.TabIndex = 86
        Me.VerrouClavier.Verrouille = False
        '
        'Compteur
        '
        Me.Compteur.BackColor = System.Drawing.Color.Lavender
        Me.Compteur.BackColorCompteur = System.Drawing.Color.Black
        Me.Compteur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Compteur.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Compteur.ForeColorCompteur = System.Drawing.Color.White
        Me.Compteur.Libelle = "Caisse N°1 - Mode Extra"
        Me.Compteur.Location = New System.Drawing.Point(3, 2)
        Me.Compteur.Name = "Compteur"
        Me.Compteur.Size = New System.Drawing.Size(392, 39)
        Me.Compteur.TabIndex = 72
        Me.Compteur.Valeur = "0"
        '
        'lblTicket
        '
        Me.lblTicket.BackColor = System.Drawing.Color.Lavender
        Me.lblTicket.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTicket.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTicket.Location = New System.Drawing.Point(3, 39)
        Me.lblTicket.Name = "lblTicket"
        Me.lblTicket.Size = New System.Drawing.Size(199, 28)
        Me.lblTicket.TabIndex = 91
        Me.lblTicket.Text = "Ticket N°2"
        Me.lblTicket.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblService
        '
        Me.lblService.BackColor = System.Drawing.Color.Lavender
        Me.lblService.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblService.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblService.Location = New System.Drawing.Point(200, 39)
        Me.lblService.Name = "lblService"
        Me.lblService.Size = New System.Drawing.Size(195, 28)
        Me.lblService.TabIndex = 91
        Me.lblService.Text = "Service N°1"
        Me.lblService.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdEdition
        '
        Appearance7.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdEdition.Appearance = Appearance7
        Me.cmdEdition.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.cmdEdition.ImageSize = New System.Drawing.Size(55, 50)
        Me.cmdEdition.Location = New System.Drawing.Point(278, 646)
        Me.cmdEdition.Name = "cmdEdition"
        Me.cmdEdition.ShowFocusRect = False
        Me.cmdEdition.ShowOutline = False
        Me.cmdEdition.Size = New System.Drawing.Size(51, 47)
        Me.cmdEdition.TabIndex = 80
        Me.cmdEdition.TabStop = False
        Me.cmdEdition.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdEdition.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdEdition.WrapText = False
        '
        'UltraLabel4
        '
        Appearance8.ForeColor = System.Drawing.Color.DarkBlue
        Appearance8.TextHAlignAsString = "Center"
        Me.UltraLabel4.Appearance = Appearance8
        Me.UltraLabel4.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(278, 694)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(51, 11)
        Me.UltraLabel4.TabIndex = 83
        Me.UltraLabel4.Text = "Editions"
        '
        'tabEcrans
        '
        Appearance9.FontData.Name = "Verdana"
        Appearance9.FontData.SizeInPoints = 14.0!
        Me.tabEcrans.Appearance = Appearance9
        Me.tabEcrans.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabEcrans.Controls.Add(Me.UltraTabPageControl1)
        Me.tabEcrans.Location = New System.Drawing.Point(464, 2)
        Me.tabEcrans.Name = "tabEcrans"
        Me.tabEcrans.ScrollButtons = Infragistics.Win.UltraWinTabs.TabScrollButtons.None
        Me.tabEcrans.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabEcrans.Size = New System.Drawing.Size(546, 421)
        Me.tabEcrans.TabIndex = 93
        Me.tabEcrans.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.BottomLeft
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Entrées"
        Me.tabEcrans.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(542, 385)
        '
        'imgLockEdition
        '
        Me.imgLockEdition.BackColor = System.Drawing.Color.Transparent
        Me.imgLockEdition.Image = CType(resources.GetObject("imgLockEdition.Image"), System.Drawing.Image)
        Me.imgLockEdition.Location = New System.Drawing.Point(318, 647)
        Me.imgLockEdition.Name = "imgLockEdition"
        Me.imgLockEdition.Size = New System.Drawing.Size(16, 17)
        Me.imgLockEdition.TabIndex = 96
        Me.imgLockEdition.TabStop = False
        '
        'pnlTotal
        '
        Me.pnlTotal.BackColor = System.Drawing.Color.LimeGreen
        Me.pnlTotal.Location = New System.Drawing.Point(141, 340)
        Me.pnlTotal.Name = "pnlTotal"
        Me.pnlTotal.Size = New System.Drawing.Size(254, 48)
        Me.pnlTotal.TabIndex = 98
        '
        'UltraLabel5
        '
        Appearance10.ForeColor = System.Drawing.Color.DarkBlue
        Appearance10.TextHAlignAsString = "Center"
        Me.UltraLabel5.Appearance = Appearance10
        Me.UltraLabel5.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(144, 694)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(51, 11)
        Me.UltraLabel5.TabIndex = 83
        Me.UltraLabel5.Text = "Passages"
        '
        'cmdPassage
        '
        Appearance11.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        Appearance11.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance11.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdPassage.Appearance = Appearance11
        Me.cmdPassage.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.cmdPassage.ImageSize = New System.Drawing.Size(55, 50)
        Me.cmdPassage.Location = New System.Drawing.Point(144, 646)
        Me.cmdPassage.Name = "cmdPassage"
        Me.cmdPassage.ShowFocusRect = False
        Me.cmdPassage.ShowOutline = False
        Me.cmdPassage.Size = New System.Drawing.Size(51, 47)
        Me.cmdPassage.TabIndex = 80
        Me.cmdPassage.TabStop = False
        Me.cmdPassage.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdPassage.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdPassage.WrapText = False
        '
        'ledTrans
        '
        Me.ledTrans.LoadingBegin()
        Me.ledTrans.Location = New System.Drawing.Point(986, 669)
        Me.ledTrans.Name = "ledTrans"
        Me.ledTrans.Size = New System.Drawing.Size(19, 19)
        Me.ledTrans.LoadingEnd()
        '
        'ctrlTicket
        '
        Me.ctrlTicket.Article_Id = -1
        Me.ctrlTicket.DataTable = Nothing
        Me.ctrlTicket.Location = New System.Drawing.Point(3, 68)
        Me.ctrlTicket.Name = "ctrlTicket"
        Me.ctrlTicket.NbArticlesDansFormule = 1
        Me.ctrlTicket.NumSerie = "-1"
        Me.ctrlTicket.NumTicket = 0
        Me.ctrlTicket.PointValue = 0
        Me.ctrlTicket.Reprise = False
        Me.ctrlTicket.RepriseMontant = 0
        Me.ctrlTicket.Size = New System.Drawing.Size(392, 272)
        Me.ctrlTicket.TabIndex = 89
        Me.ctrlTicket.TotalArgent = 0
        '
        'Aff1
        '
        Me.Aff1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Aff1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Aff1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Aff1.Carte = ""
        Me.Aff1.DernierPassage = Nothing
        Me.Aff1.Division = ""
        Me.Aff1.EtabId = -1
        Me.Aff1.ForcagePossible = False
        Me.Aff1.HoteId = 0
        Me.Aff1.InfoL1 = Nothing
        Me.Aff1.InfoL2 = Nothing
        Me.Aff1.InfoL3 = Nothing
        Me.Aff1.InfoL4 = Nothing
        Me.Aff1.InfoL5 = Nothing
        Me.Aff1.Location = New System.Drawing.Point(0, 481)
        Me.Aff1.MessageL1 = Nothing
        Me.Aff1.MessageL2 = Nothing
        Me.Aff1.MessageL3 = Nothing
        Me.Aff1.MessagePerso = Nothing
        Me.Aff1.Mode = Nothing
        Me.Aff1.Name = "Aff1"
        Me.Aff1.Photo = Nothing
        Me.Aff1.PointsFidelite = 1234
        Me.Aff1.Qualite = Nothing
        Me.Aff1.Sexe = Nothing
        Me.Aff1.Size = New System.Drawing.Size(1008, 162)
        Me.Aff1.TabIndex = 77
        '
        'imgLockEncaiss
        '
        Me.imgLockEncaiss.Image = CType(resources.GetObject("imgLockEncaiss.Image"), System.Drawing.Image)
        Me.imgLockEncaiss.Location = New System.Drawing.Point(392, 400)
        Me.imgLockEncaiss.Name = "imgLockEncaiss"
        Me.imgLockEncaiss.Size = New System.Drawing.Size(16, 17)
        Me.imgLockEncaiss.TabIndex = 95
        Me.imgLockEncaiss.TabStop = False
        '
        'pnlPtFidelite
        '
        Me.pnlPtFidelite.Controls.Add(Me.lblPtFidelite)
        Me.pnlPtFidelite.Controls.Add(Me.Label1)
        Me.pnlPtFidelite.Location = New System.Drawing.Point(3, 340)
        Me.pnlPtFidelite.Name = "pnlPtFidelite"
        Me.pnlPtFidelite.Size = New System.Drawing.Size(136, 48)
        Me.pnlPtFidelite.TabIndex = 99
        Me.pnlPtFidelite.Visible = False
        '
        'lblPtFidelite
        '
        Me.lblPtFidelite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPtFidelite.Location = New System.Drawing.Point(92, 5)
        Me.lblPtFidelite.Name = "lblPtFidelite"
        Me.lblPtFidelite.Size = New System.Drawing.Size(40, 18)
        Me.lblPtFidelite.TabIndex = 1
        Me.lblPtFidelite.Text = "30"
        Me.lblPtFidelite.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Points fidélité :"
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.pnlPtFidelite)
        Me.Controls.Add(Me.imgLockEncaiss)
        Me.Controls.Add(Me.ledTrans)
        Me.Controls.Add(Me.pnlTotal)
        Me.Controls.Add(Me.imgLockEdition)
        Me.Controls.Add(Me.tabEcrans)
        Me.Controls.Add(Me.lblTicket)
        Me.Controls.Add(Me.lblService)
        Me.Controls.Add(Me.ctrlTicket)
        Me.Controls.Add(Me.pnlMessage)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.lblCartes)
        Me.Controls.Add(Me.VerrouClavier)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.cmdAide)
        Me.Controls.Add(Me.cmdEncaisser)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdValider)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdEcranPrecedent)
        Me.Controls.Add(Me.cmdEcranSuivant)
        Me.Controls.Add(Me.cmdEdition)
        Me.Controls.Add(Me.cmdPassage)
        Me.Controls.Add(Me.cmdRecherche)
        Me.Controls.Add(Me.UltraLabel5)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.cmdQuitter)
        Me.Controls.Add(Me.Aff1)
        Me.Controls.Add(Me.Compteur)
        Me.Controls.Add(Me.imgPassageFiltre)
        Me.Controls.Add(Me.imgErreurTrans)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1024, 768)
        Me.MinimumSize = New System.Drawing.Size(800, 700)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cafétéria"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.pnlMessage.ResumeLayout(False)
        CType(Me.imgErreurTrans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPassageFiltre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabEcrans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEcrans.ResumeLayout(False)
        CType(Me.imgLockEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLockEncaiss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPtFidelite.ResumeLayout(False)
        Me.pnlPtFidelite.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
