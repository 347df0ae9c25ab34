<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerifConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerifConfig))
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Impossible de se connecter à la base de données", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liaison des comptes incomplete", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Configuration des plages horaires non valide", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Codes établissements non renseignés", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aucun repas n'est défini", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Jours ouvrés non définis", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Jours ouvrés non définis", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblConnexionBdd = New Infragistics.Win.Misc.UltraLabel
        Me.lblConfigELRETRACompte = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblConfigELRETRASource = New Infragistics.Win.Misc.UltraLabel
        Me.lblConfigELRETRAEtab = New Infragistics.Win.Misc.UltraLabel
        Me.lblConfigELRETRAPeriode = New Infragistics.Win.Misc.UltraLabel
        Me.lblConfigELRETRABourse = New Infragistics.Win.Misc.UltraLabel
        Me.lblConfigELRETRATypeAvance = New Infragistics.Win.Misc.UltraLabel
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.imgConnexionBddOK = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRACompteOK = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRATypeAvanceOK = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRASourceOK = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRAEtabOK = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRAPeriodeOK = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRABourseOK = New System.Windows.Forms.PictureBox
        Me.imgConnexionBddKO = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRACompteKO = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRATypeAvanceKO = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRASourceKO = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRAEtabKO = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRAPeriodeKO = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRABourseKO = New System.Windows.Forms.PictureBox
        Me.lblConfigELRETRAAide = New Infragistics.Win.Misc.UltraLabel
        Me.imgConfigELRETRAAideOK = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRAAideKO = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRAPeriodeAvert = New System.Windows.Forms.PictureBox
        Me.lblLegendeOK = New Infragistics.Win.Misc.UltraLabel
        Me.lblLegendeKO = New Infragistics.Win.Misc.UltraLabel
        Me.lblLegendeAvert = New Infragistics.Win.Misc.UltraLabel
        Me.imgLegendeKO = New System.Windows.Forms.PictureBox
        Me.imgLegendeOK = New System.Windows.Forms.PictureBox
        Me.imgLegendAvert = New System.Windows.Forms.PictureBox
        Me.cmdConnexionBdd = New Infragistics.Win.Misc.UltraButton
        Me.cmdConfigELRETRACompte = New Infragistics.Win.Misc.UltraButton
        Me.cmdConfigELRETRATypeAvance = New Infragistics.Win.Misc.UltraButton
        Me.cmdConfigELRETRASource = New Infragistics.Win.Misc.UltraButton
        Me.cmdConfigELRETRAEtab = New Infragistics.Win.Misc.UltraButton
        Me.cmdConfigELRETRAPeriode = New Infragistics.Win.Misc.UltraButton
        Me.cmdConfigELRETRABourse = New Infragistics.Win.Misc.UltraButton
        Me.cmdConfigELRETRAAide = New Infragistics.Win.Misc.UltraButton
        Me.grpLegende = New Infragistics.Win.Misc.UltraGroupBox
        Me.tipConfig = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.imgConfigELRETRAForfaitKO = New System.Windows.Forms.PictureBox
        Me.lblAverto = New Infragistics.Win.Misc.UltraLabel
        Me.imgConfigELRETRABourseAvert = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRAAideAvert = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRAForfaitAvert = New System.Windows.Forms.PictureBox
        Me.cmdConfigELRETRAForfait = New Infragistics.Win.Misc.UltraButton
        Me.imgConfigELRETRAForfaitOK = New System.Windows.Forms.PictureBox
        Me.lblConfigELRETRAForfait = New Infragistics.Win.Misc.UltraLabel
        Me.cmdConfigELRETRANiveau = New Infragistics.Win.Misc.UltraButton
        Me.imgConfigELRETRANiveauOK = New System.Windows.Forms.PictureBox
        Me.lblConfigELRETRANiveau = New Infragistics.Win.Misc.UltraLabel
        Me.imgConfigELRETRANiveauKO = New System.Windows.Forms.PictureBox
        Me.imgConfigELRETRANiveauAvert = New System.Windows.Forms.PictureBox
        CType(Me.imgConnexionBddOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRACompteOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRATypeAvanceOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRASourceOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAEtabOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAPeriodeOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRABourseOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConnexionBddKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRACompteKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRATypeAvanceKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRASourceKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAEtabKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAPeriodeKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRABourseKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAAideOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAAideKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAPeriodeAvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLegendeKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLegendeOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLegendAvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLegende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLegende.SuspendLayout()
        CType(Me.imgConfigELRETRAForfaitKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRABourseAvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAAideAvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAForfaitAvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRAForfaitOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRANiveauOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRANiveauKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigELRETRANiveauAvert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblConnexionBdd
        '
        Me.lblConnexionBdd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnexionBdd.Location = New System.Drawing.Point(165, 110)
        Me.lblConnexionBdd.Name = "lblConnexionBdd"
        Me.lblConnexionBdd.Size = New System.Drawing.Size(226, 14)
        Me.lblConnexionBdd.TabIndex = 0
        Me.lblConnexionBdd.Text = "Connexion avec la base de données"
        '
        'lblConfigELRETRACompte
        '
        Me.lblConfigELRETRACompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRACompte.Location = New System.Drawing.Point(165, 134)
        Me.lblConfigELRETRACompte.Name = "lblConfigELRETRACompte"
        Me.lblConfigELRETRACompte.Size = New System.Drawing.Size(226, 14)
        Me.lblConfigELRETRACompte.TabIndex = 0
        Me.lblConfigELRETRACompte.Text = "Configuration des comptes comptables"
        '
        'lblTexte1
        '
        Me.lblTexte1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte1.Location = New System.Drawing.Point(153, 31)
        Me.lblTexte1.Name = "lblTexte1"
        Me.lblTexte1.Size = New System.Drawing.Size(412, 42)
        Me.lblTexte1.TabIndex = 0
        Me.lblTexte1.Text = resources.GetString("lblTexte1.Text")
        '
        'lblConfigELRETRASource
        '
        Me.lblConfigELRETRASource.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRASource.Location = New System.Drawing.Point(165, 182)
        Me.lblConfigELRETRASource.Name = "lblConfigELRETRASource"
        Me.lblConfigELRETRASource.Size = New System.Drawing.Size(226, 14)
        Me.lblConfigELRETRASource.TabIndex = 0
        Me.lblConfigELRETRASource.Text = "Configuration des sources d'aides"
        '
        'lblConfigELRETRAEtab
        '
        Me.lblConfigELRETRAEtab.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRAEtab.Location = New System.Drawing.Point(165, 206)
        Me.lblConfigELRETRAEtab.Name = "lblConfigELRETRAEtab"
        Me.lblConfigELRETRAEtab.Size = New System.Drawing.Size(226, 14)
        Me.lblConfigELRETRAEtab.TabIndex = 0
        Me.lblConfigELRETRAEtab.Text = "Configuration des établissements"
        '
        'lblConfigELRETRAPeriode
        '
        Me.lblConfigELRETRAPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRAPeriode.Location = New System.Drawing.Point(165, 254)
        Me.lblConfigELRETRAPeriode.Name = "lblConfigELRETRAPeriode"
        Me.lblConfigELRETRAPeriode.Size = New System.Drawing.Size(257, 14)
        Me.lblConfigELRETRAPeriode.TabIndex = 0
        Me.lblConfigELRETRAPeriode.Text = "Configuration des périodes scolaires"
        '
        'lblConfigELRETRABourse
        '
        Me.lblConfigELRETRABourse.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRABourse.Location = New System.Drawing.Point(165, 278)
        Me.lblConfigELRETRABourse.Name = "lblConfigELRETRABourse"
        Me.lblConfigELRETRABourse.Size = New System.Drawing.Size(257, 14)
        Me.lblConfigELRETRABourse.TabIndex = 0
        Me.lblConfigELRETRABourse.Text = "Configuration des bourses"
        '
        'lblConfigELRETRATypeAvance
        '
        Me.lblConfigELRETRATypeAvance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRATypeAvance.Location = New System.Drawing.Point(165, 158)
        Me.lblConfigELRETRATypeAvance.Name = "lblConfigELRETRATypeAvance"
        Me.lblConfigELRETRATypeAvance.Size = New System.Drawing.Size(244, 14)
        Me.lblConfigELRETRATypeAvance.TabIndex = 0
        Me.lblConfigELRETRATypeAvance.Text = "Configuration des types d'excédent"
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(622, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 9
        '
        'imgConnexionBddOK
        '
        Me.imgConnexionBddOK.Image = CType(resources.GetObject("imgConnexionBddOK.Image"), System.Drawing.Image)
        Me.imgConnexionBddOK.Location = New System.Drawing.Point(433, 105)
        Me.imgConnexionBddOK.Name = "imgConnexionBddOK"
        Me.imgConnexionBddOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConnexionBddOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConnexionBddOK.TabIndex = 2
        Me.imgConnexionBddOK.TabStop = False
        Me.imgConnexionBddOK.Visible = False
        '
        'imgConfigELRETRACompteOK
        '
        Me.imgConfigELRETRACompteOK.Image = CType(resources.GetObject("imgConfigELRETRACompteOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRACompteOK.Location = New System.Drawing.Point(433, 129)
        Me.imgConfigELRETRACompteOK.Name = "imgConfigELRETRACompteOK"
        Me.imgConfigELRETRACompteOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRACompteOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRACompteOK.TabIndex = 2
        Me.imgConfigELRETRACompteOK.TabStop = False
        Me.imgConfigELRETRACompteOK.Visible = False
        '
        'imgConfigELRETRATypeAvanceOK
        '
        Me.imgConfigELRETRATypeAvanceOK.Image = CType(resources.GetObject("imgConfigELRETRATypeAvanceOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRATypeAvanceOK.Location = New System.Drawing.Point(433, 153)
        Me.imgConfigELRETRATypeAvanceOK.Name = "imgConfigELRETRATypeAvanceOK"
        Me.imgConfigELRETRATypeAvanceOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRATypeAvanceOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRATypeAvanceOK.TabIndex = 2
        Me.imgConfigELRETRATypeAvanceOK.TabStop = False
        Me.imgConfigELRETRATypeAvanceOK.Visible = False
        '
        'imgConfigELRETRASourceOK
        '
        Me.imgConfigELRETRASourceOK.Image = CType(resources.GetObject("imgConfigELRETRASourceOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRASourceOK.Location = New System.Drawing.Point(433, 177)
        Me.imgConfigELRETRASourceOK.Name = "imgConfigELRETRASourceOK"
        Me.imgConfigELRETRASourceOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRASourceOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRASourceOK.TabIndex = 2
        Me.imgConfigELRETRASourceOK.TabStop = False
        Me.imgConfigELRETRASourceOK.Visible = False
        '
        'imgConfigELRETRAEtabOK
        '
        Me.imgConfigELRETRAEtabOK.Image = CType(resources.GetObject("imgConfigELRETRAEtabOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAEtabOK.Location = New System.Drawing.Point(433, 201)
        Me.imgConfigELRETRAEtabOK.Name = "imgConfigELRETRAEtabOK"
        Me.imgConfigELRETRAEtabOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAEtabOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAEtabOK.TabIndex = 2
        Me.imgConfigELRETRAEtabOK.TabStop = False
        Me.imgConfigELRETRAEtabOK.Visible = False
        '
        'imgConfigELRETRAPeriodeOK
        '
        Me.imgConfigELRETRAPeriodeOK.Image = CType(resources.GetObject("imgConfigELRETRAPeriodeOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAPeriodeOK.Location = New System.Drawing.Point(433, 249)
        Me.imgConfigELRETRAPeriodeOK.Name = "imgConfigELRETRAPeriodeOK"
        Me.imgConfigELRETRAPeriodeOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAPeriodeOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAPeriodeOK.TabIndex = 2
        Me.imgConfigELRETRAPeriodeOK.TabStop = False
        Me.imgConfigELRETRAPeriodeOK.Visible = False
        '
        'imgConfigELRETRABourseOK
        '
        Me.imgConfigELRETRABourseOK.Image = CType(resources.GetObject("imgConfigELRETRABourseOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRABourseOK.Location = New System.Drawing.Point(433, 273)
        Me.imgConfigELRETRABourseOK.Name = "imgConfigELRETRABourseOK"
        Me.imgConfigELRETRABourseOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRABourseOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRABourseOK.TabIndex = 2
        Me.imgConfigELRETRABourseOK.TabStop = False
        Me.imgConfigELRETRABourseOK.Visible = False
        '
        'imgConnexionBddKO
        '
        Me.imgConnexionBddKO.Image = CType(resources.GetObject("imgConnexionBddKO.Image"), System.Drawing.Image)
        Me.imgConnexionBddKO.Location = New System.Drawing.Point(433, 105)
        Me.imgConnexionBddKO.Name = "imgConnexionBddKO"
        Me.imgConnexionBddKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConnexionBddKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConnexionBddKO.TabIndex = 3
        Me.imgConnexionBddKO.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Impossible de se connecter à la base de données"
        Me.tipConfig.SetUltraToolTip(Me.imgConnexionBddKO, UltraToolTipInfo6)
        Me.imgConnexionBddKO.Visible = False
        '
        'imgConfigELRETRACompteKO
        '
        Me.imgConfigELRETRACompteKO.Image = CType(resources.GetObject("imgConfigELRETRACompteKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRACompteKO.Location = New System.Drawing.Point(433, 129)
        Me.imgConfigELRETRACompteKO.Name = "imgConfigELRETRACompteKO"
        Me.imgConfigELRETRACompteKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRACompteKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRACompteKO.TabIndex = 3
        Me.imgConfigELRETRACompteKO.TabStop = False
        Me.imgConfigELRETRACompteKO.Visible = False
        '
        'imgConfigELRETRATypeAvanceKO
        '
        Me.imgConfigELRETRATypeAvanceKO.Image = CType(resources.GetObject("imgConfigELRETRATypeAvanceKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRATypeAvanceKO.Location = New System.Drawing.Point(433, 153)
        Me.imgConfigELRETRATypeAvanceKO.Name = "imgConfigELRETRATypeAvanceKO"
        Me.imgConfigELRETRATypeAvanceKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRATypeAvanceKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRATypeAvanceKO.TabIndex = 3
        Me.imgConfigELRETRATypeAvanceKO.TabStop = False
        UltraToolTipInfo4.ToolTipText = "Liaison des comptes incomplete"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigELRETRATypeAvanceKO, UltraToolTipInfo4)
        Me.imgConfigELRETRATypeAvanceKO.Visible = False
        '
        'imgConfigELRETRASourceKO
        '
        Me.imgConfigELRETRASourceKO.Image = CType(resources.GetObject("imgConfigELRETRASourceKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRASourceKO.Location = New System.Drawing.Point(433, 177)
        Me.imgConfigELRETRASourceKO.Name = "imgConfigELRETRASourceKO"
        Me.imgConfigELRETRASourceKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRASourceKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRASourceKO.TabIndex = 3
        Me.imgConfigELRETRASourceKO.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Configuration des plages horaires non valide"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigELRETRASourceKO, UltraToolTipInfo5)
        Me.imgConfigELRETRASourceKO.Visible = False
        '
        'imgConfigELRETRAEtabKO
        '
        Me.imgConfigELRETRAEtabKO.Image = CType(resources.GetObject("imgConfigELRETRAEtabKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAEtabKO.Location = New System.Drawing.Point(433, 201)
        Me.imgConfigELRETRAEtabKO.Name = "imgConfigELRETRAEtabKO"
        Me.imgConfigELRETRAEtabKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAEtabKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAEtabKO.TabIndex = 3
        Me.imgConfigELRETRAEtabKO.TabStop = False
        Me.imgConfigELRETRAEtabKO.Visible = False
        '
        'imgConfigELRETRAPeriodeKO
        '
        Me.imgConfigELRETRAPeriodeKO.Image = CType(resources.GetObject("imgConfigELRETRAPeriodeKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAPeriodeKO.Location = New System.Drawing.Point(433, 249)
        Me.imgConfigELRETRAPeriodeKO.Name = "imgConfigELRETRAPeriodeKO"
        Me.imgConfigELRETRAPeriodeKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAPeriodeKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAPeriodeKO.TabIndex = 3
        Me.imgConfigELRETRAPeriodeKO.TabStop = False
        UltraToolTipInfo3.ToolTipText = "Codes établissements non renseignés"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigELRETRAPeriodeKO, UltraToolTipInfo3)
        Me.imgConfigELRETRAPeriodeKO.Visible = False
        '
        'imgConfigELRETRABourseKO
        '
        Me.imgConfigELRETRABourseKO.Image = CType(resources.GetObject("imgConfigELRETRABourseKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRABourseKO.Location = New System.Drawing.Point(433, 273)
        Me.imgConfigELRETRABourseKO.Name = "imgConfigELRETRABourseKO"
        Me.imgConfigELRETRABourseKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRABourseKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRABourseKO.TabIndex = 3
        Me.imgConfigELRETRABourseKO.TabStop = False
        UltraToolTipInfo2.ToolTipText = "Aucun repas n'est défini"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigELRETRABourseKO, UltraToolTipInfo2)
        Me.imgConfigELRETRABourseKO.Visible = False
        '
        'lblConfigELRETRAAide
        '
        Me.lblConfigELRETRAAide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRAAide.Location = New System.Drawing.Point(165, 302)
        Me.lblConfigELRETRAAide.Name = "lblConfigELRETRAAide"
        Me.lblConfigELRETRAAide.Size = New System.Drawing.Size(257, 14)
        Me.lblConfigELRETRAAide.TabIndex = 0
        Me.lblConfigELRETRAAide.Text = "Configuration des aides"
        '
        'imgConfigELRETRAAideOK
        '
        Me.imgConfigELRETRAAideOK.Image = CType(resources.GetObject("imgConfigELRETRAAideOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAAideOK.Location = New System.Drawing.Point(433, 297)
        Me.imgConfigELRETRAAideOK.Name = "imgConfigELRETRAAideOK"
        Me.imgConfigELRETRAAideOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAAideOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAAideOK.TabIndex = 2
        Me.imgConfigELRETRAAideOK.TabStop = False
        Me.imgConfigELRETRAAideOK.Visible = False
        '
        'imgConfigELRETRAAideKO
        '
        Me.imgConfigELRETRAAideKO.Image = CType(resources.GetObject("imgConfigELRETRAAideKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAAideKO.Location = New System.Drawing.Point(433, 297)
        Me.imgConfigELRETRAAideKO.Name = "imgConfigELRETRAAideKO"
        Me.imgConfigELRETRAAideKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAAideKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAAideKO.TabIndex = 3
        Me.imgConfigELRETRAAideKO.TabStop = False
        UltraToolTipInfo1.ToolTipText = "Jours ouvrés non définis"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigELRETRAAideKO, UltraToolTipInfo1)
        Me.imgConfigELRETRAAideKO.Visible = False
        '
        'imgConfigELRETRAPeriodeAvert
        '
        Me.imgConfigELRETRAPeriodeAvert.Image = CType(resources.GetObject("imgConfigELRETRAPeriodeAvert.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAPeriodeAvert.Location = New System.Drawing.Point(433, 249)
        Me.imgConfigELRETRAPeriodeAvert.Name = "imgConfigELRETRAPeriodeAvert"
        Me.imgConfigELRETRAPeriodeAvert.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAPeriodeAvert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAPeriodeAvert.TabIndex = 4
        Me.imgConfigELRETRAPeriodeAvert.TabStop = False
        Me.imgConfigELRETRAPeriodeAvert.Visible = False
        '
        'lblLegendeOK
        '
        Me.lblLegendeOK.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLegendeOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegendeOK.Location = New System.Drawing.Point(38, 23)
        Me.lblLegendeOK.Name = "lblLegendeOK"
        Me.lblLegendeOK.Size = New System.Drawing.Size(68, 14)
        Me.lblLegendeOK.TabIndex = 0
        Me.lblLegendeOK.Text = "Correcte"
        '
        'lblLegendeKO
        '
        Me.lblLegendeKO.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLegendeKO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegendeKO.Location = New System.Drawing.Point(38, 46)
        Me.lblLegendeKO.Name = "lblLegendeKO"
        Me.lblLegendeKO.Size = New System.Drawing.Size(72, 14)
        Me.lblLegendeKO.TabIndex = 0
        Me.lblLegendeKO.Text = "Manquante"
        '
        'lblLegendeAvert
        '
        Me.lblLegendeAvert.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLegendeAvert.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegendeAvert.Location = New System.Drawing.Point(38, 69)
        Me.lblLegendeAvert.Name = "lblLegendeAvert"
        Me.lblLegendeAvert.Size = New System.Drawing.Size(72, 14)
        Me.lblLegendeAvert.TabIndex = 0
        Me.lblLegendeAvert.Text = "Incomplète"
        '
        'imgLegendeKO
        '
        Me.imgLegendeKO.Image = CType(resources.GetObject("imgLegendeKO.Image"), System.Drawing.Image)
        Me.imgLegendeKO.Location = New System.Drawing.Point(10, 42)
        Me.imgLegendeKO.Name = "imgLegendeKO"
        Me.imgLegendeKO.Size = New System.Drawing.Size(20, 20)
        Me.imgLegendeKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLegendeKO.TabIndex = 3
        Me.imgLegendeKO.TabStop = False
        '
        'imgLegendeOK
        '
        Me.imgLegendeOK.Image = CType(resources.GetObject("imgLegendeOK.Image"), System.Drawing.Image)
        Me.imgLegendeOK.Location = New System.Drawing.Point(10, 19)
        Me.imgLegendeOK.Name = "imgLegendeOK"
        Me.imgLegendeOK.Size = New System.Drawing.Size(20, 20)
        Me.imgLegendeOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLegendeOK.TabIndex = 2
        Me.imgLegendeOK.TabStop = False
        '
        'imgLegendAvert
        '
        Me.imgLegendAvert.Image = CType(resources.GetObject("imgLegendAvert.Image"), System.Drawing.Image)
        Me.imgLegendAvert.Location = New System.Drawing.Point(10, 65)
        Me.imgLegendAvert.Name = "imgLegendAvert"
        Me.imgLegendAvert.Size = New System.Drawing.Size(20, 20)
        Me.imgLegendAvert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLegendAvert.TabIndex = 4
        Me.imgLegendAvert.TabStop = False
        '
        'cmdConnexionBdd
        '
        Me.cmdConnexionBdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConnexionBdd.Location = New System.Drawing.Point(478, 104)
        Me.cmdConnexionBdd.Name = "cmdConnexionBdd"
        Me.cmdConnexionBdd.Size = New System.Drawing.Size(67, 21)
        Me.cmdConnexionBdd.TabIndex = 1
        Me.cmdConnexionBdd.Text = "Configurer"
        Me.cmdConnexionBdd.Visible = False
        '
        'cmdConfigELRETRACompte
        '
        Me.cmdConfigELRETRACompte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRACompte.Location = New System.Drawing.Point(478, 128)
        Me.cmdConfigELRETRACompte.Name = "cmdConfigELRETRACompte"
        Me.cmdConfigELRETRACompte.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRACompte.TabIndex = 2
        Me.cmdConfigELRETRACompte.Text = "Configurer"
        Me.cmdConfigELRETRACompte.Visible = False
        '
        'cmdConfigELRETRATypeAvance
        '
        Me.cmdConfigELRETRATypeAvance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRATypeAvance.Location = New System.Drawing.Point(478, 152)
        Me.cmdConfigELRETRATypeAvance.Name = "cmdConfigELRETRATypeAvance"
        Me.cmdConfigELRETRATypeAvance.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRATypeAvance.TabIndex = 3
        Me.cmdConfigELRETRATypeAvance.Text = "Configurer"
        Me.cmdConfigELRETRATypeAvance.Visible = False
        '
        'cmdConfigELRETRASource
        '
        Me.cmdConfigELRETRASource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRASource.Location = New System.Drawing.Point(478, 176)
        Me.cmdConfigELRETRASource.Name = "cmdConfigELRETRASource"
        Me.cmdConfigELRETRASource.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRASource.TabIndex = 4
        Me.cmdConfigELRETRASource.Text = "Configurer"
        Me.cmdConfigELRETRASource.Visible = False
        '
        'cmdConfigELRETRAEtab
        '
        Me.cmdConfigELRETRAEtab.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRAEtab.Location = New System.Drawing.Point(478, 200)
        Me.cmdConfigELRETRAEtab.Name = "cmdConfigELRETRAEtab"
        Me.cmdConfigELRETRAEtab.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRAEtab.TabIndex = 5
        Me.cmdConfigELRETRAEtab.Text = "Configurer"
        Me.cmdConfigELRETRAEtab.Visible = False
        '
        'cmdConfigELRETRAPeriode
        '
        Me.cmdConfigELRETRAPeriode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRAPeriode.Location = New System.Drawing.Point(478, 248)
        Me.cmdConfigELRETRAPeriode.Name = "cmdConfigELRETRAPeriode"
        Me.cmdConfigELRETRAPeriode.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRAPeriode.TabIndex = 6
        Me.cmdConfigELRETRAPeriode.Text = "Configurer"
        Me.cmdConfigELRETRAPeriode.Visible = False
        '
        'cmdConfigELRETRABourse
        '
        Me.cmdConfigELRETRABourse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRABourse.Location = New System.Drawing.Point(478, 272)
        Me.cmdConfigELRETRABourse.Name = "cmdConfigELRETRABourse"
        Me.cmdConfigELRETRABourse.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRABourse.TabIndex = 7
        Me.cmdConfigELRETRABourse.Text = "Configurer"
        Me.cmdConfigELRETRABourse.Visible = False
        '
        'cmdConfigELRETRAAide
        '
        Me.cmdConfigELRETRAAide.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRAAide.Location = New System.Drawing.Point(478, 296)
        Me.cmdConfigELRETRAAide.Name = "cmdConfigELRETRAAide"
        Me.cmdConfigELRETRAAide.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRAAide.TabIndex = 8
        Me.cmdConfigELRETRAAide.Text = "Configurer"
        Me.cmdConfigELRETRAAide.Visible = False
        '
        'grpLegende
        '
        Me.grpLegende.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpLegende.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rounded
        Me.grpLegende.Controls.Add(Me.imgLegendeOK)
        Me.grpLegende.Controls.Add(Me.lblLegendeOK)
        Me.grpLegende.Controls.Add(Me.lblLegendeAvert)
        Me.grpLegende.Controls.Add(Me.imgLegendAvert)
        Me.grpLegende.Controls.Add(Me.imgLegendeKO)
        Me.grpLegende.Controls.Add(Me.lblLegendeKO)
        Me.grpLegende.Location = New System.Drawing.Point(585, 245)
        Me.grpLegende.Name = "grpLegende"
        Me.grpLegende.Size = New System.Drawing.Size(115, 95)
        Me.grpLegende.TabIndex = 0
        Me.grpLegende.Text = "Légende"
        '
        'tipConfig
        '
        Me.tipConfig.ContainingControl = Me
        '
        'imgConfigELRETRAForfaitKO
        '
        Me.imgConfigELRETRAForfaitKO.Image = CType(resources.GetObject("imgConfigELRETRAForfaitKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAForfaitKO.Location = New System.Drawing.Point(433, 321)
        Me.imgConfigELRETRAForfaitKO.Name = "imgConfigELRETRAForfaitKO"
        Me.imgConfigELRETRAForfaitKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAForfaitKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAForfaitKO.TabIndex = 14
        Me.imgConfigELRETRAForfaitKO.TabStop = False
        UltraToolTipInfo9.ToolTipText = "Jours ouvrés non définis"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigELRETRAForfaitKO, UltraToolTipInfo9)
        Me.imgConfigELRETRAForfaitKO.Visible = False
        '
        'lblAverto
        '
        Appearance6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAverto.Appearance = Appearance6
        Me.lblAverto.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAverto.Location = New System.Drawing.Point(153, 12)
        Me.lblAverto.Name = "lblAverto"
        Me.lblAverto.Size = New System.Drawing.Size(300, 17)
        Me.lblAverto.TabIndex = 0
        Me.lblAverto.Text = "Veuillez compléter la configuration."
        Me.lblAverto.Visible = False
        '
        'imgConfigELRETRABourseAvert
        '
        Me.imgConfigELRETRABourseAvert.Image = CType(resources.GetObject("imgConfigELRETRABourseAvert.Image"), System.Drawing.Image)
        Me.imgConfigELRETRABourseAvert.Location = New System.Drawing.Point(433, 273)
        Me.imgConfigELRETRABourseAvert.Name = "imgConfigELRETRABourseAvert"
        Me.imgConfigELRETRABourseAvert.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRABourseAvert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRABourseAvert.TabIndex = 10
        Me.imgConfigELRETRABourseAvert.TabStop = False
        Me.imgConfigELRETRABourseAvert.Visible = False
        '
        'imgConfigELRETRAAideAvert
        '
        Me.imgConfigELRETRAAideAvert.Image = CType(resources.GetObject("imgConfigELRETRAAideAvert.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAAideAvert.Location = New System.Drawing.Point(433, 296)
        Me.imgConfigELRETRAAideAvert.Name = "imgConfigELRETRAAideAvert"
        Me.imgConfigELRETRAAideAvert.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAAideAvert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAAideAvert.TabIndex = 11
        Me.imgConfigELRETRAAideAvert.TabStop = False
        Me.imgConfigELRETRAAideAvert.Visible = False
        '
        'imgConfigELRETRAForfaitAvert
        '
        Me.imgConfigELRETRAForfaitAvert.Image = CType(resources.GetObject("imgConfigELRETRAForfaitAvert.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAForfaitAvert.Location = New System.Drawing.Point(433, 320)
        Me.imgConfigELRETRAForfaitAvert.Name = "imgConfigELRETRAForfaitAvert"
        Me.imgConfigELRETRAForfaitAvert.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAForfaitAvert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAForfaitAvert.TabIndex = 16
        Me.imgConfigELRETRAForfaitAvert.TabStop = False
        Me.imgConfigELRETRAForfaitAvert.Visible = False
        '
        'cmdConfigELRETRAForfait
        '
        Me.cmdConfigELRETRAForfait.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRAForfait.Location = New System.Drawing.Point(478, 320)
        Me.cmdConfigELRETRAForfait.Name = "cmdConfigELRETRAForfait"
        Me.cmdConfigELRETRAForfait.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRAForfait.TabIndex = 15
        Me.cmdConfigELRETRAForfait.Text = "Configurer"
        Me.cmdConfigELRETRAForfait.Visible = False
        '
        'imgConfigELRETRAForfaitOK
        '
        Me.imgConfigELRETRAForfaitOK.Image = CType(resources.GetObject("imgConfigELRETRAForfaitOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRAForfaitOK.Location = New System.Drawing.Point(433, 321)
        Me.imgConfigELRETRAForfaitOK.Name = "imgConfigELRETRAForfaitOK"
        Me.imgConfigELRETRAForfaitOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRAForfaitOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRAForfaitOK.TabIndex = 13
        Me.imgConfigELRETRAForfaitOK.TabStop = False
        Me.imgConfigELRETRAForfaitOK.Visible = False
        '
        'lblConfigELRETRAForfait
        '
        Me.lblConfigELRETRAForfait.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRAForfait.Location = New System.Drawing.Point(165, 326)
        Me.lblConfigELRETRAForfait.Name = "lblConfigELRETRAForfait"
        Me.lblConfigELRETRAForfait.Size = New System.Drawing.Size(257, 14)
        Me.lblConfigELRETRAForfait.TabIndex = 12
        Me.lblConfigELRETRAForfait.Text = "Configuration des forfaits"
        '
        'cmdConfigELRETRANiveau
        '
        Me.cmdConfigELRETRANiveau.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigELRETRANiveau.Location = New System.Drawing.Point(478, 224)
        Me.cmdConfigELRETRANiveau.Name = "cmdConfigELRETRANiveau"
        Me.cmdConfigELRETRANiveau.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigELRETRANiveau.TabIndex = 20
        Me.cmdConfigELRETRANiveau.Text = "Configurer"
        Me.cmdConfigELRETRANiveau.Visible = False
        '
        'imgConfigELRETRANiveauOK
        '
        Me.imgConfigELRETRANiveauOK.Image = CType(resources.GetObject("imgConfigELRETRANiveauOK.Image"), System.Drawing.Image)
        Me.imgConfigELRETRANiveauOK.Location = New System.Drawing.Point(433, 225)
        Me.imgConfigELRETRANiveauOK.Name = "imgConfigELRETRANiveauOK"
        Me.imgConfigELRETRANiveauOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRANiveauOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRANiveauOK.TabIndex = 18
        Me.imgConfigELRETRANiveauOK.TabStop = False
        Me.imgConfigELRETRANiveauOK.Visible = False
        '
        'lblConfigELRETRANiveau
        '
        Me.lblConfigELRETRANiveau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigELRETRANiveau.Location = New System.Drawing.Point(165, 230)
        Me.lblConfigELRETRANiveau.Name = "lblConfigELRETRANiveau"
        Me.lblConfigELRETRANiveau.Size = New System.Drawing.Size(226, 14)
        Me.lblConfigELRETRANiveau.TabIndex = 17
        Me.lblConfigELRETRANiveau.Text = "Configuration des niveaux des classes"
        '
        'imgConfigELRETRANiveauKO
        '
        Me.imgConfigELRETRANiveauKO.Image = CType(resources.GetObject("imgConfigELRETRANiveauKO.Image"), System.Drawing.Image)
        Me.imgConfigELRETRANiveauKO.Location = New System.Drawing.Point(433, 225)
        Me.imgConfigELRETRANiveauKO.Name = "imgConfigELRETRANiveauKO"
        Me.imgConfigELRETRANiveauKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRANiveauKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRANiveauKO.TabIndex = 19
        Me.imgConfigELRETRANiveauKO.TabStop = False
        Me.imgConfigELRETRANiveauKO.Visible = False
        '
        'imgConfigELRETRANiveauAvert
        '
        Me.imgConfigELRETRANiveauAvert.Image = CType(resources.GetObject("imgConfigELRETRANiveauAvert.Image"), System.Drawing.Image)
        Me.imgConfigELRETRANiveauAvert.Location = New System.Drawing.Point(433, 225)
        Me.imgConfigELRETRANiveauAvert.Name = "imgConfigELRETRANiveauAvert"
        Me.imgConfigELRETRANiveauAvert.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigELRETRANiveauAvert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigELRETRANiveauAvert.TabIndex = 21
        Me.imgConfigELRETRANiveauAvert.TabStop = False
        Me.imgConfigELRETRANiveauAvert.Visible = False
        '
        'frmVerifConfig
        '
        Me.ClientSize = New System.Drawing.Size(710, 348)
        Me.Controls.Add(Me.imgConfigELRETRANiveauAvert)
        Me.Controls.Add(Me.cmdConfigELRETRANiveau)
        Me.Controls.Add(Me.imgConfigELRETRANiveauOK)
        Me.Controls.Add(Me.lblConfigELRETRANiveau)
        Me.Controls.Add(Me.imgConfigELRETRANiveauKO)
        Me.Controls.Add(Me.imgConfigELRETRAForfaitAvert)
        Me.Controls.Add(Me.cmdConfigELRETRAForfait)
        Me.Controls.Add(Me.imgConfigELRETRAForfaitOK)
        Me.Controls.Add(Me.lblConfigELRETRAForfait)
        Me.Controls.Add(Me.imgConfigELRETRAForfaitKO)
        Me.Controls.Add(Me.imgConfigELRETRAAideAvert)
        Me.Controls.Add(Me.imgConfigELRETRABourseAvert)
        Me.Controls.Add(Me.grpLegende)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdConfigELRETRAAide)
        Me.Controls.Add(Me.cmdConfigELRETRASource)
        Me.Controls.Add(Me.cmdConfigELRETRABourse)
        Me.Controls.Add(Me.cmdConfigELRETRATypeAvance)
        Me.Controls.Add(Me.cmdConfigELRETRAPeriode)
        Me.Controls.Add(Me.cmdConfigELRETRACompte)
        Me.Controls.Add(Me.cmdConfigELRETRAEtab)
        Me.Controls.Add(Me.cmdConnexionBdd)
        Me.Controls.Add(Me.imgConfigELRETRAPeriodeAvert)
        Me.Controls.Add(Me.imgConfigELRETRAAideOK)
        Me.Controls.Add(Me.imgConfigELRETRABourseOK)
        Me.Controls.Add(Me.imgConfigELRETRAPeriodeOK)
        Me.Controls.Add(Me.imgConfigELRETRAEtabOK)
        Me.Controls.Add(Me.imgConfigELRETRASourceOK)
        Me.Controls.Add(Me.imgConfigELRETRATypeAvanceOK)
        Me.Controls.Add(Me.imgConfigELRETRACompteOK)
        Me.Controls.Add(Me.imgConnexionBddOK)
        Me.Controls.Add(Me.lblConfigELRETRAAide)
        Me.Controls.Add(Me.lblConfigELRETRABourse)
        Me.Controls.Add(Me.lblConfigELRETRAPeriode)
        Me.Controls.Add(Me.lblConfigELRETRAEtab)
        Me.Controls.Add(Me.lblConfigELRETRASource)
        Me.Controls.Add(Me.lblConfigELRETRATypeAvance)
        Me.Controls.Add(Me.lblConfigELRETRACompte)
        Me.Controls.Add(Me.lblAverto)
        Me.Controls.Add(Me.lblTexte1)
        Me.Controls.Add(Me.lblConnexionBdd)
        Me.Controls.Add(Me.imgConfigELRETRAAideKO)
        Me.Controls.Add(Me.imgConfigELRETRABourseKO)
        Me.Controls.Add(Me.imgConfigELRETRAPeriodeKO)
        Me.Controls.Add(Me.imgConfigELRETRAEtabKO)
        Me.Controls.Add(Me.imgConfigELRETRASourceKO)
        Me.Controls.Add(Me.imgConfigELRETRATypeAvanceKO)
        Me.Controls.Add(Me.imgConfigELRETRACompteKO)
        Me.Controls.Add(Me.imgConnexionBddKO)
        Me.Name = "frmVerifConfig"
        Me.Text = "Vérification de la configuration"
        Me.Titre = "Vérification configuration"
        Me.Controls.SetChildIndex(Me.imgConnexionBddKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRACompteKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRATypeAvanceKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRASourceKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAEtabKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAPeriodeKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRABourseKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAAideKO, 0)
        Me.Controls.SetChildIndex(Me.lblConnexionBdd, 0)
        Me.Controls.SetChildIndex(Me.lblTexte1, 0)
        Me.Controls.SetChildIndex(Me.lblAverto, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRACompte, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRATypeAvance, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRASource, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRAEtab, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRAPeriode, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRABourse, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRAAide, 0)
        Me.Controls.SetChildIndex(Me.imgConnexionBddOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRACompteOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRATypeAvanceOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRASourceOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAEtabOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAPeriodeOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRABourseOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAAideOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAPeriodeAvert, 0)
        Me.Controls.SetChildIndex(Me.cmdConnexionBdd, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRAEtab, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRACompte, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRAPeriode, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRATypeAvance, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRABourse, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRASource, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRAAide, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.grpLegende, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRABourseAvert, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAAideAvert, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAForfaitKO, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRAForfait, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAForfaitOK, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRAForfait, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRAForfaitAvert, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRANiveauKO, 0)
        Me.Controls.SetChildIndex(Me.lblConfigELRETRANiveau, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRANiveauOK, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigELRETRANiveau, 0)
        Me.Controls.SetChildIndex(Me.imgConfigELRETRANiveauAvert, 0)
        CType(Me.imgConnexionBddOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRACompteOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRATypeAvanceOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRASourceOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAEtabOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAPeriodeOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRABourseOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConnexionBddKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRACompteKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRATypeAvanceKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRASourceKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAEtabKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAPeriodeKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRABourseKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAAideOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAAideKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAPeriodeAvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLegendeKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLegendeOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLegendAvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLegende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLegende.ResumeLayout(False)
        CType(Me.imgConfigELRETRAForfaitKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRABourseAvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAAideAvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAForfaitAvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRAForfaitOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRANiveauOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRANiveauKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigELRETRANiveauAvert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblConnexionBdd As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigELRETRACompte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigELRETRASource As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigELRETRAEtab As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigELRETRAPeriode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigELRETRABourse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigELRETRATypeAvance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents imgConnexionBddOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRACompteOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRATypeAvanceOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRASourceOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRAEtabOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRAPeriodeOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRABourseOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConnexionBddKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRACompteKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRATypeAvanceKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRASourceKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRAEtabKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRAPeriodeKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRABourseKO As System.Windows.Forms.PictureBox
    Friend WithEvents lblConfigELRETRAAide As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgConfigELRETRAAideOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRAAideKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRAPeriodeAvert As System.Windows.Forms.PictureBox
    Friend WithEvents lblLegendeOK As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLegendeKO As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLegendeAvert As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgLegendeKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgLegendeOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgLegendAvert As System.Windows.Forms.PictureBox
    Friend WithEvents cmdConnexionBdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigELRETRACompte As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigELRETRATypeAvance As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigELRETRASource As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigELRETRAEtab As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigELRETRAPeriode As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigELRETRABourse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigELRETRAAide As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpLegende As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tipConfig As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblAverto As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgConfigELRETRAAideAvert As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRABourseAvert As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRAForfaitAvert As System.Windows.Forms.PictureBox
    Friend WithEvents cmdConfigELRETRAForfait As Infragistics.Win.Misc.UltraButton
    Friend WithEvents imgConfigELRETRAForfaitOK As System.Windows.Forms.PictureBox
    Friend WithEvents lblConfigELRETRAForfait As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgConfigELRETRAForfaitKO As System.Windows.Forms.PictureBox
    Friend WithEvents cmdConfigELRETRANiveau As Infragistics.Win.Misc.UltraButton
    Friend WithEvents imgConfigELRETRANiveauOK As System.Windows.Forms.PictureBox
    Friend WithEvents lblConfigELRETRANiveau As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgConfigELRETRANiveauKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigELRETRANiveauAvert As System.Windows.Forms.PictureBox
End Class
