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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerifConfig))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Impossible de se connecter à la base de données", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liaison des comptes incomplete", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Configuration des plages horaires non valide", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Code VELRELIA non renseigné", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aucun repas n'est défini", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Jours ouvrés non définis", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblConnexionBdd = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConfigCompte = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTexte1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConfigPlageHoraire = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConfigTarif = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConfigCodeEtab = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConfigRepas = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConfigLiaisonCompte = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer()
        Me.imgConnexionBddOK = New System.Windows.Forms.PictureBox()
        Me.imgConfigCompteOK = New System.Windows.Forms.PictureBox()
        Me.imgConfigLiaisonCompteOK = New System.Windows.Forms.PictureBox()
        Me.imgConfigPlageHoraireOK = New System.Windows.Forms.PictureBox()
        Me.imgConfigTarifOK = New System.Windows.Forms.PictureBox()
        Me.imgConfigCodeEtabOK = New System.Windows.Forms.PictureBox()
        Me.imgConfigRepasOK = New System.Windows.Forms.PictureBox()
        Me.imgConnexionBddKO = New System.Windows.Forms.PictureBox()
        Me.imgConfigCompteKO = New System.Windows.Forms.PictureBox()
        Me.imgConfigLiaisonCompteKO = New System.Windows.Forms.PictureBox()
        Me.imgConfigPlageHoraireKO = New System.Windows.Forms.PictureBox()
        Me.imgConfigTarifKO = New System.Windows.Forms.PictureBox()
        Me.imgConfigCodeEtabKO = New System.Windows.Forms.PictureBox()
        Me.imgConfigRepasKO = New System.Windows.Forms.PictureBox()
        Me.lblConfigJourOuvre = New Infragistics.Win.Misc.UltraLabel()
        Me.imgConfigJourOuvreOK = New System.Windows.Forms.PictureBox()
        Me.imgConfigJourOuvreKO = New System.Windows.Forms.PictureBox()
        Me.imgConfigTarifAvert = New System.Windows.Forms.PictureBox()
        Me.lblLegendeOK = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLegendeKO = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLegendeAvert = New Infragistics.Win.Misc.UltraLabel()
        Me.imgLegendeKO = New System.Windows.Forms.PictureBox()
        Me.imgLegendeOK = New System.Windows.Forms.PictureBox()
        Me.imgLegendAvert = New System.Windows.Forms.PictureBox()
        Me.cmdConnexionBdd = New Infragistics.Win.Misc.UltraButton()
        Me.cmdConfigCompte = New Infragistics.Win.Misc.UltraButton()
        Me.cmdConfigLiaisonCompte = New Infragistics.Win.Misc.UltraButton()
        Me.cmdConfigPlageHoraire = New Infragistics.Win.Misc.UltraButton()
        Me.cmdConfigTarif = New Infragistics.Win.Misc.UltraButton()
        Me.cmdConfigCodeEtab = New Infragistics.Win.Misc.UltraButton()
        Me.cmdConfigRepas = New Infragistics.Win.Misc.UltraButton()
        Me.cmdConfigJourOuvre = New Infragistics.Win.Misc.UltraButton()
        Me.grpLegende = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tipConfig = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.lblAverto = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdConfigReservationInternet = New Infragistics.Win.Misc.UltraButton()
        Me.imgConfigReservationInternetOK = New System.Windows.Forms.PictureBox()
        Me.imgConfigReservationInternetKO = New System.Windows.Forms.PictureBox()
        Me.lblConfigReservationInternet = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.imgConnexionBddOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigCompteOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigLiaisonCompteOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigPlageHoraireOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigTarifOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigCodeEtabOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigRepasOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConnexionBddKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigCompteKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigLiaisonCompteKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigPlageHoraireKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigTarifKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigCodeEtabKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigRepasKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigJourOuvreOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigJourOuvreKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigTarifAvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLegendeKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLegendeOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLegendAvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLegende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLegende.SuspendLayout()
        CType(Me.imgConfigReservationInternetOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigReservationInternetKO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblConnexionBdd
        '
        Me.lblConnexionBdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnexionBdd.Location = New System.Drawing.Point(165, 110)
        Me.lblConnexionBdd.Name = "lblConnexionBdd"
        Me.lblConnexionBdd.Size = New System.Drawing.Size(226, 14)
        Me.lblConnexionBdd.TabIndex = 0
        Me.lblConnexionBdd.Text = "Connexion avec la base de données"
        '
        'lblConfigCompte
        '
        Me.lblConfigCompte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigCompte.Location = New System.Drawing.Point(165, 134)
        Me.lblConfigCompte.Name = "lblConfigCompte"
        Me.lblConfigCompte.Size = New System.Drawing.Size(226, 14)
        Me.lblConfigCompte.TabIndex = 0
        Me.lblConfigCompte.Text = "Configuration des comptes comptables"
        '
        'lblTexte1
        '
        Me.lblTexte1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte1.Location = New System.Drawing.Point(153, 31)
        Me.lblTexte1.Name = "lblTexte1"
        Me.lblTexte1.Size = New System.Drawing.Size(399, 42)
        Me.lblTexte1.TabIndex = 0
        Me.lblTexte1.Text = "Cette fenêtre vous montre l'état des paramètres essentiels au bon fonctionnement d" & _
            "e l'application. Si une configuration est manquante ou incomplète, LorbeVo ne" & _
            " pourra pas fonctionner !"
        '
        'lblConfigPlageHoraire
        '
        Me.lblConfigPlageHoraire.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigPlageHoraire.Location = New System.Drawing.Point(165, 182)
        Me.lblConfigPlageHoraire.Name = "lblConfigPlageHoraire"
        Me.lblConfigPlageHoraire.Size = New System.Drawing.Size(226, 14)
        Me.lblConfigPlageHoraire.TabIndex = 0
        Me.lblConfigPlageHoraire.Text = "Configuration des plages horaires"
        '
        'lblConfigTarif
        '
        Me.lblConfigTarif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigTarif.Location = New System.Drawing.Point(165, 206)
        Me.lblConfigTarif.Name = "lblConfigTarif"
        Me.lblConfigTarif.Size = New System.Drawing.Size(226, 14)
        Me.lblConfigTarif.TabIndex = 0
        Me.lblConfigTarif.Text = "Configuration des tarifs"
        '
        'lblConfigCodeEtab
        '
        Me.lblConfigCodeEtab.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigCodeEtab.Location = New System.Drawing.Point(165, 230)
        Me.lblConfigCodeEtab.Name = "lblConfigCodeEtab"
        Me.lblConfigCodeEtab.Size = New System.Drawing.Size(257, 14)
        Me.lblConfigCodeEtab.TabIndex = 0
        Me.lblConfigCodeEtab.Text = "Configuration du code VELRELIA"
        '
        'lblConfigRepas
        '
        Me.lblConfigRepas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigRepas.Location = New System.Drawing.Point(165, 254)
        Me.lblConfigRepas.Name = "lblConfigRepas"
        Me.lblConfigRepas.Size = New System.Drawing.Size(257, 14)
        Me.lblConfigRepas.TabIndex = 0
        Me.lblConfigRepas.Text = "Configuration des horaires de repas"
        '
        'lblConfigLiaisonCompte
        '
        Me.lblConfigLiaisonCompte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigLiaisonCompte.Location = New System.Drawing.Point(165, 158)
        Me.lblConfigLiaisonCompte.Name = "lblConfigLiaisonCompte"
        Me.lblConfigLiaisonCompte.Size = New System.Drawing.Size(207, 18)
        Me.lblConfigLiaisonCompte.TabIndex = 0
        Me.lblConfigLiaisonCompte.Text = "Configuration des liaison des comptes"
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
        Me.imgConnexionBddOK.Location = New System.Drawing.Point(437, 105)
        Me.imgConnexionBddOK.Name = "imgConnexionBddOK"
        Me.imgConnexionBddOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConnexionBddOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConnexionBddOK.TabIndex = 2
        Me.imgConnexionBddOK.TabStop = False
        Me.imgConnexionBddOK.Visible = False
        '
        'imgConfigCompteOK
        '
        Me.imgConfigCompteOK.Image = CType(resources.GetObject("imgConfigCompteOK.Image"), System.Drawing.Image)
        Me.imgConfigCompteOK.Location = New System.Drawing.Point(437, 129)
        Me.imgConfigCompteOK.Name = "imgConfigCompteOK"
        Me.imgConfigCompteOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigCompteOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigCompteOK.TabIndex = 2
        Me.imgConfigCompteOK.TabStop = False
        Me.imgConfigCompteOK.Visible = False
        '
        'imgConfigLiaisonCompteOK
        '
        Me.imgConfigLiaisonCompteOK.Image = CType(resources.GetObject("imgConfigLiaisonCompteOK.Image"), System.Drawing.Image)
        Me.imgConfigLiaisonCompteOK.Location = New System.Drawing.Point(437, 153)
        Me.imgConfigLiaisonCompteOK.Name = "imgConfigLiaisonCompteOK"
        Me.imgConfigLiaisonCompteOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigLiaisonCompteOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigLiaisonCompteOK.TabIndex = 2
        Me.imgConfigLiaisonCompteOK.TabStop = False
        Me.imgConfigLiaisonCompteOK.Visible = False
        '
        'imgConfigPlageHoraireOK
        '
        Me.imgConfigPlageHoraireOK.Image = CType(resources.GetObject("imgConfigPlageHoraireOK.Image"), System.Drawing.Image)
        Me.imgConfigPlageHoraireOK.Location = New System.Drawing.Point(437, 177)
        Me.imgConfigPlageHoraireOK.Name = "imgConfigPlageHoraireOK"
        Me.imgConfigPlageHoraireOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigPlageHoraireOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigPlageHoraireOK.TabIndex = 2
        Me.imgConfigPlageHoraireOK.TabStop = False
        Me.imgConfigPlageHoraireOK.Visible = False
        '
        'imgConfigTarifOK
        '
        Me.imgConfigTarifOK.Image = CType(resources.GetObject("imgConfigTarifOK.Image"), System.Drawing.Image)
        Me.imgConfigTarifOK.Location = New System.Drawing.Point(437, 201)
        Me.imgConfigTarifOK.Name = "imgConfigTarifOK"
        Me.imgConfigTarifOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigTarifOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigTarifOK.TabIndex = 2
        Me.imgConfigTarifOK.TabStop = False
        Me.imgConfigTarifOK.Visible = False
        '
        'imgConfigCodeEtabOK
        '
        Me.imgConfigCodeEtabOK.Image = CType(resources.GetObject("imgConfigCodeEtabOK.Image"), System.Drawing.Image)
        Me.imgConfigCodeEtabOK.Location = New System.Drawing.Point(437, 225)
        Me.imgConfigCodeEtabOK.Name = "imgConfigCodeEtabOK"
        Me.imgConfigCodeEtabOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigCodeEtabOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigCodeEtabOK.TabIndex = 2
        Me.imgConfigCodeEtabOK.TabStop = False
        Me.imgConfigCodeEtabOK.Visible = False
        '
        'imgConfigRepasOK
        '
        Me.imgConfigRepasOK.Image = CType(resources.GetObject("imgConfigRepasOK.Image"), System.Drawing.Image)
        Me.imgConfigRepasOK.Location = New System.Drawing.Point(437, 249)
        Me.imgConfigRepasOK.Name = "imgConfigRepasOK"
        Me.imgConfigRepasOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigRepasOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigRepasOK.TabIndex = 2
        Me.imgConfigRepasOK.TabStop = False
        Me.imgConfigRepasOK.Visible = False
        '
        'imgConnexionBddKO
        '
        Me.imgConnexionBddKO.Image = CType(resources.GetObject("imgConnexionBddKO.Image"), System.Drawing.Image)
        Me.imgConnexionBddKO.Location = New System.Drawing.Point(437, 105)
        Me.imgConnexionBddKO.Name = "imgConnexionBddKO"
        Me.imgConnexionBddKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConnexionBddKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConnexionBddKO.TabIndex = 3
        Me.imgConnexionBddKO.TabStop = False
        UltraToolTipInfo1.ToolTipText = "Impossible de se connecter à la base de données"
        Me.tipConfig.SetUltraToolTip(Me.imgConnexionBddKO, UltraToolTipInfo1)
        Me.imgConnexionBddKO.Visible = False
        '
        'imgConfigCompteKO
        '
        Me.imgConfigCompteKO.Image = CType(resources.GetObject("imgConfigCompteKO.Image"), System.Drawing.Image)
        Me.imgConfigCompteKO.Location = New System.Drawing.Point(437, 129)
        Me.imgConfigCompteKO.Name = "imgConfigCompteKO"
        Me.imgConfigCompteKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigCompteKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigCompteKO.TabIndex = 3
        Me.imgConfigCompteKO.TabStop = False
        Me.imgConfigCompteKO.Visible = False
        '
        'imgConfigLiaisonCompteKO
        '
        Me.imgConfigLiaisonCompteKO.Image = CType(resources.GetObject("imgConfigLiaisonCompteKO.Image"), System.Drawing.Image)
        Me.imgConfigLiaisonCompteKO.Location = New System.Drawing.Point(437, 153)
        Me.imgConfigLiaisonCompteKO.Name = "imgConfigLiaisonCompteKO"
        Me.imgConfigLiaisonCompteKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigLiaisonCompteKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigLiaisonCompteKO.TabIndex = 3
        Me.imgConfigLiaisonCompteKO.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Liaison des comptes incomplete"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigLiaisonCompteKO, UltraToolTipInfo5)
        Me.imgConfigLiaisonCompteKO.Visible = False
        '
        'imgConfigPlageHoraireKO
        '
        Me.imgConfigPlageHoraireKO.Image = CType(resources.GetObject("imgConfigPlageHoraireKO.Image"), System.Drawing.Image)
        Me.imgConfigPlageHoraireKO.Location = New System.Drawing.Point(437, 177)
        Me.imgConfigPlageHoraireKO.Name = "imgConfigPlageHoraireKO"
        Me.imgConfigPlageHoraireKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigPlageHoraireKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigPlageHoraireKO.TabIndex = 3
        Me.imgConfigPlageHoraireKO.TabStop = False
        UltraToolTipInfo4.ToolTipText = "Configuration des plages horaires non valide"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigPlageHoraireKO, UltraToolTipInfo4)
        Me.imgConfigPlageHoraireKO.Visible = False
        '
        'imgConfigTarifKO
        '
        Me.imgConfigTarifKO.Image = CType(resources.GetObject("imgConfigTarifKO.Image"), System.Drawing.Image)
        Me.imgConfigTarifKO.Location = New System.Drawing.Point(437, 201)
        Me.imgConfigTarifKO.Name = "imgConfigTarifKO"
        Me.imgConfigTarifKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigTarifKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigTarifKO.TabIndex = 3
        Me.imgConfigTarifKO.TabStop = False
        Me.imgConfigTarifKO.Visible = False
        '
        'imgConfigCodeEtabKO
        '
        Me.imgConfigCodeEtabKO.Image = CType(resources.GetObject("imgConfigCodeEtabKO.Image"), System.Drawing.Image)
        Me.imgConfigCodeEtabKO.Location = New System.Drawing.Point(437, 225)
        Me.imgConfigCodeEtabKO.Name = "imgConfigCodeEtabKO"
        Me.imgConfigCodeEtabKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigCodeEtabKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigCodeEtabKO.TabIndex = 3
        Me.imgConfigCodeEtabKO.TabStop = False
        UltraToolTipInfo3.ToolTipText = "Code VELRELIA non renseigné"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigCodeEtabKO, UltraToolTipInfo3)
        Me.imgConfigCodeEtabKO.Visible = False
        '
        'imgConfigRepasKO
        '
        Me.imgConfigRepasKO.Image = CType(resources.GetObject("imgConfigRepasKO.Image"), System.Drawing.Image)
        Me.imgConfigRepasKO.Location = New System.Drawing.Point(437, 249)
        Me.imgConfigRepasKO.Name = "imgConfigRepasKO"
        Me.imgConfigRepasKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigRepasKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigRepasKO.TabIndex = 3
        Me.imgConfigRepasKO.TabStop = False
        UltraToolTipInfo2.ToolTipText = "Aucun repas n'est défini"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigRepasKO, UltraToolTipInfo2)
        Me.imgConfigRepasKO.Visible = False
        '
        'lblConfigJourOuvre
        '
        Me.lblConfigJourOuvre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigJourOuvre.Location = New System.Drawing.Point(165, 278)
        Me.lblConfigJourOuvre.Name = "lblConfigJourOuvre"
        Me.lblConfigJourOuvre.Size = New System.Drawing.Size(257, 14)
        Me.lblConfigJourOuvre.TabIndex = 0
        Me.lblConfigJourOuvre.Text = "Configuration des jours ouvrés"
        '
        'imgConfigJourOuvreOK
        '
        Me.imgConfigJourOuvreOK.Image = CType(resources.GetObject("imgConfigJourOuvreOK.Image"), System.Drawing.Image)
        Me.imgConfigJourOuvreOK.Location = New System.Drawing.Point(437, 273)
        Me.imgConfigJourOuvreOK.Name = "imgConfigJourOuvreOK"
        Me.imgConfigJourOuvreOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigJourOuvreOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigJourOuvreOK.TabIndex = 2
        Me.imgConfigJourOuvreOK.TabStop = False
        Me.imgConfigJourOuvreOK.Visible = False
        '
        'imgConfigJourOuvreKO
        '
        Me.imgConfigJourOuvreKO.Image = CType(resources.GetObject("imgConfigJourOuvreKO.Image"), System.Drawing.Image)
        Me.imgConfigJourOuvreKO.Location = New System.Drawing.Point(437, 273)
        Me.imgConfigJourOuvreKO.Name = "imgConfigJourOuvreKO"
        Me.imgConfigJourOuvreKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigJourOuvreKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigJourOuvreKO.TabIndex = 3
        Me.imgConfigJourOuvreKO.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Jours ouvrés non définis"
        Me.tipConfig.SetUltraToolTip(Me.imgConfigJourOuvreKO, UltraToolTipInfo6)
        Me.imgConfigJourOuvreKO.Visible = False
        '
        'imgConfigTarifAvert
        '
        Me.imgConfigTarifAvert.Image = CType(resources.GetObject("imgConfigTarifAvert.Image"), System.Drawing.Image)
        Me.imgConfigTarifAvert.Location = New System.Drawing.Point(437, 201)
        Me.imgConfigTarifAvert.Name = "imgConfigTarifAvert"
        Me.imgConfigTarifAvert.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigTarifAvert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigTarifAvert.TabIndex = 4
        Me.imgConfigTarifAvert.TabStop = False
        Me.imgConfigTarifAvert.Visible = False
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
        'cmdConfigCompte
        '
        Me.cmdConfigCompte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigCompte.Location = New System.Drawing.Point(478, 128)
        Me.cmdConfigCompte.Name = "cmdConfigCompte"
        Me.cmdConfigCompte.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigCompte.TabIndex = 2
        Me.cmdConfigCompte.Text = "Configurer"
        Me.cmdConfigCompte.Visible = False
        '
        'cmdConfigLiaisonCompte
        '
        Me.cmdConfigLiaisonCompte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigLiaisonCompte.Location = New System.Drawing.Point(478, 152)
        Me.cmdConfigLiaisonCompte.Name = "cmdConfigLiaisonCompte"
        Me.cmdConfigLiaisonCompte.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigLiaisonCompte.TabIndex = 3
        Me.cmdConfigLiaisonCompte.Text = "Configurer"
        Me.cmdConfigLiaisonCompte.Visible = False
        '
        'cmdConfigPlageHoraire
        '
        Me.cmdConfigPlageHoraire.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigPlageHoraire.Location = New System.Drawing.Point(478, 176)
        Me.cmdConfigPlageHoraire.Name = "cmdConfigPlageHoraire"
        Me.cmdConfigPlageHoraire.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigPlageHoraire.TabIndex = 4
        Me.cmdConfigPlageHoraire.Text = "Configurer"
        Me.cmdConfigPlageHoraire.Visible = False
        '
        'cmdConfigTarif
        '
        Me.cmdConfigTarif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigTarif.Location = New System.Drawing.Point(478, 200)
        Me.cmdConfigTarif.Name = "cmdConfigTarif"
        Me.cmdConfigTarif.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigTarif.TabIndex = 5
        Me.cmdConfigTarif.Text = "Configurer"
        Me.cmdConfigTarif.Visible = False
        '
        'cmdConfigCodeEtab
        '
        Me.cmdConfigCodeEtab.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigCodeEtab.Location = New System.Drawing.Point(478, 224)
        Me.cmdConfigCodeEtab.Name = "cmdConfigCodeEtab"
        Me.cmdConfigCodeEtab.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigCodeEtab.TabIndex = 6
        Me.cmdConfigCodeEtab.Text = "Configurer"
        Me.cmdConfigCodeEtab.Visible = False
        '
        'cmdConfigRepas
        '
        Me.cmdConfigRepas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigRepas.Location = New System.Drawing.Point(478, 248)
        Me.cmdConfigRepas.Name = "cmdConfigRepas"
        Me.cmdConfigRepas.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigRepas.TabIndex = 7
        Me.cmdConfigRepas.Text = "Configurer"
        Me.cmdConfigRepas.Visible = False
        '
        'cmdConfigJourOuvre
        '
        Me.cmdConfigJourOuvre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigJourOuvre.Location = New System.Drawing.Point(478, 272)
        Me.cmdConfigJourOuvre.Name = "cmdConfigJourOuvre"
        Me.cmdConfigJourOuvre.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigJourOuvre.TabIndex = 8
        Me.cmdConfigJourOuvre.Text = "Configurer"
        Me.cmdConfigJourOuvre.Visible = False
        '
        'grpLegende
        '
        Me.grpLegende.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpLegende.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftThin
        Me.grpLegende.Controls.Add(Me.imgLegendeOK)
        Me.grpLegende.Controls.Add(Me.lblLegendeOK)
        Me.grpLegende.Controls.Add(Me.lblLegendeAvert)
        Me.grpLegende.Controls.Add(Me.imgLegendAvert)
        Me.grpLegende.Controls.Add(Me.imgLegendeKO)
        Me.grpLegende.Controls.Add(Me.lblLegendeKO)
        Me.grpLegende.Location = New System.Drawing.Point(585, 197)
        Me.grpLegende.Name = "grpLegende"
        Me.grpLegende.Size = New System.Drawing.Size(115, 95)
        Me.grpLegende.TabIndex = 0
        Me.grpLegende.Text = "Légende"
        '
        'tipConfig
        '
        Me.tipConfig.ContainingControl = Me
        '
        'lblAverto
        '
        Appearance1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAverto.Appearance = Appearance1
        Me.lblAverto.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAverto.Location = New System.Drawing.Point(153, 12)
        Me.lblAverto.Name = "lblAverto"
        Me.lblAverto.Size = New System.Drawing.Size(300, 17)
        Me.lblAverto.TabIndex = 0
        Me.lblAverto.Text = "Veuillez compléter la configuration."
        Me.lblAverto.Visible = False
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(349, 160)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(92, 15)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "(pour tous les Etab.)"
        '
        'cmdConfigReservationInternet
        '
        Me.cmdConfigReservationInternet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigReservationInternet.Location = New System.Drawing.Point(478, 296)
        Me.cmdConfigReservationInternet.Name = "cmdConfigReservationInternet"
        Me.cmdConfigReservationInternet.Size = New System.Drawing.Size(67, 21)
        Me.cmdConfigReservationInternet.TabIndex = 12
        Me.cmdConfigReservationInternet.Text = "Configurer"
        Me.cmdConfigReservationInternet.Visible = False
        '
        'imgConfigReservationInternetOK
        '
        Me.imgConfigReservationInternetOK.Image = CType(resources.GetObject("imgConfigReservationInternetOK.Image"), System.Drawing.Image)
        Me.imgConfigReservationInternetOK.Location = New System.Drawing.Point(437, 297)
        Me.imgConfigReservationInternetOK.Name = "imgConfigReservationInternetOK"
        Me.imgConfigReservationInternetOK.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigReservationInternetOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigReservationInternetOK.TabIndex = 11
        Me.imgConfigReservationInternetOK.TabStop = False
        Me.imgConfigReservationInternetOK.Visible = False
        '
        'imgConfigReservationInternetKO
        '
        Me.imgConfigReservationInternetKO.Image = CType(resources.GetObject("imgConfigReservationInternetKO.Image"), System.Drawing.Image)
        Me.imgConfigReservationInternetKO.Location = New System.Drawing.Point(437, 297)
        Me.imgConfigReservationInternetKO.Name = "imgConfigReservationInternetKO"
        Me.imgConfigReservationInternetKO.Size = New System.Drawing.Size(20, 20)
        Me.imgConfigReservationInternetKO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigReservationInternetKO.TabIndex = 11
        Me.imgConfigReservationInternetKO.TabStop = False
        Me.imgConfigReservationInternetKO.Visible = False
        '
        'lblConfigReservationInternet
        '
        Me.lblConfigReservationInternet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigReservationInternet.Location = New System.Drawing.Point(165, 302)
        Me.lblConfigReservationInternet.Name = "lblConfigReservationInternet"
        Me.lblConfigReservationInternet.Size = New System.Drawing.Size(257, 14)
        Me.lblConfigReservationInternet.TabIndex = 10
        Me.lblConfigReservationInternet.Text = "Configuration des réservations Internet"
        '
        'frmVerifConfig
        '
        Me.ClientSize = New System.Drawing.Size(710, 335)
        Me.Controls.Add(Me.cmdConfigReservationInternet)
        Me.Controls.Add(Me.imgConfigReservationInternetOK)
        Me.Controls.Add(Me.imgConfigReservationInternetKO)
        Me.Controls.Add(Me.lblConfigReservationInternet)
        Me.Controls.Add(Me.grpLegende)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdConfigJourOuvre)
        Me.Controls.Add(Me.cmdConfigPlageHoraire)
        Me.Controls.Add(Me.cmdConfigRepas)
        Me.Controls.Add(Me.cmdConfigLiaisonCompte)
        Me.Controls.Add(Me.cmdConfigCodeEtab)
        Me.Controls.Add(Me.cmdConfigCompte)
        Me.Controls.Add(Me.cmdConfigTarif)
        Me.Controls.Add(Me.cmdConnexionBdd)
        Me.Controls.Add(Me.imgConfigTarifAvert)
        Me.Controls.Add(Me.imgConfigJourOuvreOK)
        Me.Controls.Add(Me.imgConfigRepasOK)
        Me.Controls.Add(Me.imgConfigCodeEtabOK)
        Me.Controls.Add(Me.imgConfigTarifOK)
        Me.Controls.Add(Me.imgConfigPlageHoraireOK)
        Me.Controls.Add(Me.imgConfigLiaisonCompteOK)
        Me.Controls.Add(Me.imgConfigCompteOK)
        Me.Controls.Add(Me.imgConnexionBddOK)
        Me.Controls.Add(Me.lblConfigJourOuvre)
        Me.Controls.Add(Me.lblConfigRepas)
        Me.Controls.Add(Me.lblConfigCodeEtab)
        Me.Controls.Add(Me.lblConfigTarif)
        Me.Controls.Add(Me.lblConfigPlageHoraire)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.lblConfigLiaisonCompte)
        Me.Controls.Add(Me.lblConfigCompte)
        Me.Controls.Add(Me.lblAverto)
        Me.Controls.Add(Me.lblTexte1)
        Me.Controls.Add(Me.lblConnexionBdd)
        Me.Controls.Add(Me.imgConfigJourOuvreKO)
        Me.Controls.Add(Me.imgConfigRepasKO)
        Me.Controls.Add(Me.imgConfigCodeEtabKO)
        Me.Controls.Add(Me.imgConfigTarifKO)
        Me.Controls.Add(Me.imgConfigPlageHoraireKO)
        Me.Controls.Add(Me.imgConfigLiaisonCompteKO)
        Me.Controls.Add(Me.imgConfigCompteKO)
        Me.Controls.Add(Me.imgConnexionBddKO)
        Me.Name = "frmVerifConfig"
        Me.Text = "Vérification de la configuration"
        Me.Titre = "Vérification configuration"
        Me.Controls.SetChildIndex(Me.imgConnexionBddKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigCompteKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigLiaisonCompteKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigPlageHoraireKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigTarifKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigCodeEtabKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigRepasKO, 0)
        Me.Controls.SetChildIndex(Me.imgConfigJourOuvreKO, 0)
        Me.Controls.SetChildIndex(Me.lblConnexionBdd, 0)
        Me.Controls.SetChildIndex(Me.lblTexte1, 0)
        Me.Controls.SetChildIndex(Me.lblAverto, 0)
        Me.Controls.SetChildIndex(Me.lblConfigCompte, 0)
        Me.Controls.SetChildIndex(Me.lblConfigLiaisonCompte, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.Controls.SetChildIndex(Me.lblConfigPlageHoraire, 0)
        Me.Controls.SetChildIndex(Me.lblConfigTarif, 0)
        Me.Controls.SetChildIndex(Me.lblConfigCodeEtab, 0)
        Me.Controls.SetChildIndex(Me.lblConfigRepas, 0)
        Me.Controls.SetChildIndex(Me.lblConfigJourOuvre, 0)
        Me.Controls.SetChildIndex(Me.imgConnexionBddOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigCompteOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigLiaisonCompteOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigPlageHoraireOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigTarifOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigCodeEtabOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigRepasOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigJourOuvreOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigTarifAvert, 0)
        Me.Controls.SetChildIndex(Me.cmdConnexionBdd, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigTarif, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigCompte, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigCodeEtab, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigLiaisonCompte, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigRepas, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigPlageHoraire, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigJourOuvre, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.grpLegende, 0)
        Me.Controls.SetChildIndex(Me.grpLegende, 0)
        Me.Controls.SetChildIndex(Me.lblConfigReservationInternet, 0)
        Me.Controls.SetChildIndex(Me.imgConfigReservationInternetOK, 0)
        Me.Controls.SetChildIndex(Me.imgConfigReservationInternetKO, 0)
        Me.Controls.SetChildIndex(Me.cmdConfigReservationInternet, 0)
        CType(Me.imgConnexionBddOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigCompteOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigLiaisonCompteOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigPlageHoraireOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigTarifOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigCodeEtabOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigRepasOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConnexionBddKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigCompteKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigLiaisonCompteKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigPlageHoraireKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigTarifKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigCodeEtabKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigRepasKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigJourOuvreOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigJourOuvreKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigTarifAvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLegendeKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLegendeOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLegendAvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLegende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLegende.ResumeLayout(False)
        CType(Me.imgConfigReservationInternetOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigReservationInternetKO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblConnexionBdd As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigCompte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigPlageHoraire As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigTarif As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigCodeEtab As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigRepas As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConfigLiaisonCompte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents imgConnexionBddOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigCompteOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigLiaisonCompteOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigPlageHoraireOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigTarifOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigCodeEtabOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigRepasOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConnexionBddKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigCompteKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigLiaisonCompteKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigPlageHoraireKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigTarifKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigCodeEtabKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigRepasKO As System.Windows.Forms.PictureBox
    Friend WithEvents lblConfigJourOuvre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgConfigJourOuvreOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigJourOuvreKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigTarifAvert As System.Windows.Forms.PictureBox
    Friend WithEvents lblLegendeOK As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLegendeKO As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLegendeAvert As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgLegendeKO As System.Windows.Forms.PictureBox
    Friend WithEvents imgLegendeOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgLegendAvert As System.Windows.Forms.PictureBox
    Friend WithEvents cmdConnexionBdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigCompte As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigLiaisonCompte As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigPlageHoraire As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigTarif As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigCodeEtab As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigRepas As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigJourOuvre As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpLegende As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tipConfig As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblAverto As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdConfigReservationInternet As Infragistics.Win.Misc.UltraButton
    Friend WithEvents imgConfigReservationInternetOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigReservationInternetKO As System.Windows.Forms.PictureBox
    Friend WithEvents lblConfigReservationInternet As Infragistics.Win.Misc.UltraLabel

End Class
