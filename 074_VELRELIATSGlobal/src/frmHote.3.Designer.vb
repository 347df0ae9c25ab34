Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()

        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Date à laquelle l'identifiant et le mot de passe ont été envoyés par e-Mail.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab21 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHote))
        Me.GroupBox1.Size = New System.Drawing.Size(535, 165)
        Me.GroupBox1.TabIndex = 121
        Me.GroupBox1.TabStop = False
        '
        'UltraPictureBox5
        '
        Me.UltraPictureBox5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UltraPictureBox5.Image = CType(resources.GetObject("UltraPictureBox5.Image"), System.Drawing.Image)
        Me.UltraPictureBox5.Location = New System.Drawing.Point(10, 0)
        Me.UltraPictureBox5.Name = "UltraPictureBox5"
        Me.UltraPictureBox5.Size = New System.Drawing.Size(23, 22)
        Me.UltraPictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.UltraPictureBox5.TabIndex = 119
        Me.UltraPictureBox5.TabStop = False
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Navy
        Me.Label42.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label42.Location = New System.Drawing.Point(11, 29)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(524, 119)
        Me.Label42.TabIndex = 118
        Me.Label42.Text = resources.GetString("Label42.Text")
        '
        'cmdImprimerLoginPwdEspaceNum
        '
        Me.cmdImprimerLoginPwdEspaceNum.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerLoginPwdEspaceNum.Location = New System.Drawing.Point(400, 101)
        Me.cmdImprimerLoginPwdEspaceNum.Name = "cmdImprimerLoginPwdEspaceNum"
        Me.cmdImprimerLoginPwdEspaceNum.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimerLoginPwdEspaceNum.TabIndex = 13
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), System.Drawing.Image)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox1.TabIndex = 4
        Me.UltraPictureBox1.TabStop = False
        '
        'UltraLabel25
        '
        Appearance59.BackColor = System.Drawing.Color.Transparent
        Appearance59.ForeColor = System.Drawing.Color.Navy
        Appearance59.ForeColorDisabled = System.Drawing.Color.Navy
        Me.UltraLabel25.Appearance = Appearance59
        Me.UltraLabel25.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel25.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel25.Location = New System.Drawing.Point(50, 15)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(155, 18)
        Me.UltraLabel25.TabIndex = 3
        Me.UltraLabel25.Text = "Espace numérique"
        '
        'BoutonsEspaceNum
        '
        Me.BoutonsEspaceNum.Ajout = False
        Me.BoutonsEspaceNum.AjoutEnabled = False
        Me.BoutonsEspaceNum.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsEspaceNum.Cancel = False
        Me.BoutonsEspaceNum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsEspaceNum.Location = New System.Drawing.Point(400, 37)
        Me.BoutonsEspaceNum.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsEspaceNum.Modification = True
        Me.BoutonsEspaceNum.ModificationEnabled = True
        Me.BoutonsEspaceNum.Name = "BoutonsEspaceNum"
        Me.BoutonsEspaceNum.Size = New System.Drawing.Size(78, 63)
        Me.BoutonsEspaceNum.Suppression = False
        Me.BoutonsEspaceNum.SuppressionEnabled = False
        Me.BoutonsEspaceNum.TabIndex = 5
        Me.BoutonsEspaceNum.TextAjouter = "Ajouter"
        Me.BoutonsEspaceNum.TextAnnuler = "Annuler"
        Me.BoutonsEspaceNum.TextModifier = "Modifier"
        Me.BoutonsEspaceNum.TextSupprimer = "Supprimer"
        '
        'grpAccesWeb
        '
        Me.grpAccesWeb.Controls.Add(Me.lnkConfigGlobal)
        Me.grpAccesWeb.Controls.Add(Me.UltraLabel22)
        Me.grpAccesWeb.Controls.Add(Me.lblDateEnvoiEmail)
        Me.grpAccesWeb.Controls.Add(Me.imgEspaceNumDataEnvoye)
        Me.grpAccesWeb.Controls.Add(Me.UltraLabel27)
        Me.grpAccesWeb.Controls.Add(Me.UltraLabel24)
        Me.grpAccesWeb.Controls.Add(Me.imgEspaceNumMailEnvoye)
        Me.grpAccesWeb.Controls.Add(Me.imgEspaceNumMdpModifie)
        Me.grpAccesWeb.Controls.Add(Me.imgEspaceNumAutorise)
        Me.grpAccesWeb.Controls.Add(Me.UltraLabel26)
        Me.grpAccesWeb.Controls.Add(Me.imgEspaceNumMailValide)
        Me.grpAccesWeb.Controls.Add(Me.imgEspaceNumConfigMailTraiter)
        Me.grpAccesWeb.Controls.Add(Me.UltraLabel29)
        Me.grpAccesWeb.Controls.Add(Me.UltraLabel28)
        Me.grpAccesWeb.Location = New System.Drawing.Point(17, 134)
        Me.grpAccesWeb.Name = "grpAccesWeb"
        Me.grpAccesWeb.Size = New System.Drawing.Size(535, 151)
        Me.grpAccesWeb.TabIndex = 2
        Me.grpAccesWeb.TabStop = False
        Me.grpAccesWeb.Text = "Etat pour l'accès à l'espace numérique"
        '
        'lnkConfigGlobal
        '
        Me.lnkConfigGlobal.AutoSize = True
        Me.lnkConfigGlobal.BackColor = System.Drawing.Color.Transparent
        Me.lnkConfigGlobal.Location = New System.Drawing.Point(226, 28)
        Me.lnkConfigGlobal.Name = "lnkConfigGlobal"
        Me.lnkConfigGlobal.Size = New System.Drawing.Size(223, 13)
        Me.lnkConfigGlobal.TabIndex = 5
        Me.lnkConfigGlobal.TabStop = True
        Me.lnkConfigGlobal.Text = "Configuration / Configuration globale."
        '
        'UltraLabel22
        '
        Appearance74.ForeColor = System.Drawing.Color.Black
        Appearance74.ForeColorDisabled = System.Drawing.Color.Black
        Appearance74.TextHAlignAsString = "Left"
        Appearance74.TextVAlignAsString = "Middle"
        Me.UltraLabel22.Appearance = Appearance74
        Me.UltraLabel22.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel22.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel22.Location = New System.Drawing.Point(33, 28)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel22.TabIndex = 123
        Me.UltraLabel22.Text = "Configuration des e-Mail à traiter"
        '
        'lblDateEnvoiEmail
        '
        Appearance75.ForeColor = System.Drawing.Color.Blue
        Appearance75.ForeColorDisabled = System.Drawing.Color.Blue
        Appearance75.TextHAlignAsString = "Left"
        Appearance75.TextVAlignAsString = "Middle"
        Me.lblDateEnvoiEmail.Appearance = Appearance75
        Me.lblDateEnvoiEmail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDateEnvoiEmail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblDateEnvoiEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDateEnvoiEmail.Location = New System.Drawing.Point(120, 83)
        Me.lblDateEnvoiEmail.Name = "lblDateEnvoiEmail"
        Me.lblDateEnvoiEmail.Size = New System.Drawing.Size(310, 12)
        Me.lblDateEnvoiEmail.TabIndex = 2
        Me.lblDateEnvoiEmail.Text = "lun. 12 sept. 2012 10:20"
        UltraToolTipInfo3.ToolTipText = "Date à laquelle l'identifiant et le mot de passe ont été envoyés par e-Mail."
        Me.ToolTip.SetUltraToolTip(Me.lblDateEnvoiEmail, UltraToolTipInfo3)
        '
        'imgEspaceNumDataEnvoye
        '
        Me.imgEspaceNumDataEnvoye.Location = New System.Drawing.Point(10, 118)
        Me.imgEspaceNumDataEnvoye.Name = "imgEspaceNumDataEnvoye"
        Me.imgEspaceNumDataEnvoye.Size = New System.Drawing.Size(20, 17)
        Me.imgEspaceNumDataEnvoye.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgEspaceNumDataEnvoye.TabIndex = 124
        Me.imgEspaceNumDataEnvoye.TabStop = False
        '
        'UltraLabel27
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel27.Appearance = Appearance7
        Me.UltraLabel27.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel27.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel27.Location = New System.Drawing.Point(33, 46)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel27.TabIndex = 123
        Me.UltraLabel27.Text = "Autorisé à l'espace numérique"
        '
        'UltraLabel24
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel24.Appearance = Appearance8
        Me.UltraLabel24.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel24.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel24.Location = New System.Drawing.Point(33, 64)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel24.TabIndex = 123
        Me.UltraLabel24.Text = "e-Mail valide sur la fiche"
        '
        'imgEspaceNumMailEnvoye
        '
        Me.imgEspaceNumMailEnvoye.Location = New System.Drawing.Point(10, 82)
        Me.imgEspaceNumMailEnvoye.Name = "imgEspaceNumMailEnvoye"
        Me.imgEspaceNumMailEnvoye.Size = New System.Drawing.Size(20, 17)
        Me.imgEspaceNumMailEnvoye.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgEspaceNumMailEnvoye.TabIndex = 124
        Me.imgEspaceNumMailEnvoye.TabStop = False
        '
        'imgEspaceNumMdpModifie
        '
        Me.imgEspaceNumMdpModifie.Location = New System.Drawing.Point(10, 100)
        Me.imgEspaceNumMdpModifie.Name = "imgEspaceNumMdpModifie"
        Me.imgEspaceNumMdpModifie.Size = New System.Drawing.Size(20, 17)
        Me.imgEspaceNumMdpModifie.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgEspaceNumMdpModifie.TabIndex = 124
        Me.imgEspaceNumMdpModifie.TabStop = False
        '
        'imgEspaceNumAutorise
        '
        Me.imgEspaceNumAutorise.Location = New System.Drawing.Point(10, 46)
        Me.imgEspaceNumAutorise.Name = "imgEspaceNumAutorise"
        Me.imgEspaceNumAutorise.Size = New System.Drawing.Size(20, 17)
        Me.imgEspaceNumAutorise.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgEspaceNumAutorise.TabIndex = 124
        Me.imgEspaceNumAutorise.TabStop = False
        '
        'UltraLabel26
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel26.Appearance = Appearance12
        Me.UltraLabel26.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel26.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel26.Location = New System.Drawing.Point(33, 100)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(448, 17)
        Me.UltraLabel26.TabIndex = 123
        Me.UltraLabel26.Text = "Mot de passe d'origine"
        '
        'imgEspaceNumMailValide
        '
        Me.imgEspaceNumMailValide.Location = New System.Drawing.Point(10, 64)
        Me.imgEspaceNumMailValide.Name = "imgEspaceNumMailValide"
        Me.imgEspaceNumMailValide.Size = New System.Drawing.Size(20, 17)
        Me.imgEspaceNumMailValide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgEspaceNumMailValide.TabIndex = 124
        Me.imgEspaceNumMailValide.TabStop = False
        '
        'imgEspaceNumConfigMailTraiter
        '
        Me.imgEspaceNumConfigMailTraiter.Location = New System.Drawing.Point(10, 28)
        Me.imgEspaceNumConfigMailTraiter.Name = "imgEspaceNumConfigMailTraiter"
        Me.imgEspaceNumConfigMailTraiter.Size = New System.Drawing.Size(20, 17)
        Me.imgEspaceNumConfigMailTraiter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgEspaceNumConfigMailTraiter.TabIndex = 124
        Me.imgEspaceNumConfigMailTraiter.TabStop = False
        '
        'UltraLabel29
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.UltraLabel29.Appearance = Appearance15
        Me.UltraLabel29.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel29.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel29.Location = New System.Drawing.Point(33, 82)
        Me.UltraLabel29.Name = "UltraLabel29"
        Me.UltraLabel29.Size = New System.Drawing.Size(100, 17)
        Me.UltraLabel29.TabIndex = 123
        Me.UltraLabel29.Text = "e-Mail envoyé"
        '
        'UltraLabel28
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.UltraLabel28.Appearance = Appearance19
        Me.UltraLabel28.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel28.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel28.Location = New System.Drawing.Point(33, 118)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel28.TabIndex = 123
        Me.UltraLabel28.Text = "Données transférées sur le site de paiement"
        '
        'tabPageIdentite
        '
        Me.tabPageIdentite.Controls.Add(Me.UltraPictureBox9)
        Me.tabPageIdentite.Controls.Add(Me.lblTitreIdentite)
        Me.tabPageIdentite.Controls.Add(Me.tabGeneral)
        Me.tabPageIdentite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPageIdentite.Location = New System.Drawing.Point(0, 28)
        Me.tabPageIdentite.Name = "tabPageIdentite"
        Me.tabPageIdentite.Size = New System.Drawing.Size(708, 552)
        '
        'UltraPictureBox9
        '
        Me.UltraPictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox9.Image = CType(resources.GetObject("UltraPictureBox9.Image"), System.Drawing.Image)
        Me.UltraPictureBox9.Location = New System.Drawing.Point(18, 5)
        Me.UltraPictureBox9.Name = "UltraPictureBox9"
        Me.UltraPictureBox9.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox9.TabIndex = 0
        Me.UltraPictureBox9.TabStop = False
        '
        'lblTitreIdentite
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Appearance16.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.ForeColor = System.Drawing.Color.MediumBlue
        Appearance16.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreIdentite.Appearance = Appearance16
        Me.lblTitreIdentite.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIdentite.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIdentite.Location = New System.Drawing.Point(68, 10)
        Me.lblTitreIdentite.Name = "lblTitreIdentite"
        Me.lblTitreIdentite.Size = New System.Drawing.Size(176, 24)
        Me.lblTitreIdentite.TabIndex = 0
        Me.lblTitreIdentite.Text = "Général"
        '
        'tabGeneral
        '
        Appearance20.BackColor = System.Drawing.Color.Orange
        Appearance20.BackColor2 = System.Drawing.Color.Tomato
        Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance20.ForeColor = System.Drawing.Color.White
        Me.tabGeneral.ActiveTabAppearance = Appearance20
        Appearance26.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.tabGeneral.Appearance = Appearance26
        Me.tabGeneral.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.tabGeneral.ClientAreaAppearance = Appearance27
        Me.tabGeneral.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabGeneral.Controls.Add(Me.tabPageGeneral2)
        Me.tabGeneral.Controls.Add(Me.tabPageInfosFiche)
        Me.tabGeneral.Controls.Add(Me.tabPageEvenement)
        Me.tabGeneral.Controls.Add(Me.tabPageExtraitCompte)
        Me.tabGeneral.Controls.Add(Me.tabPageSituationCompte)
        Me.tabGeneral.Controls.Add(Me.tabPageDocument)
        Me.tabGeneral.Controls.Add(Me.UltraTabPageControl2)
        Me.tabGeneral.Controls.Add(Me.ctrlHoteEmail)
        Me.tabGeneral.Controls.Add(Me.tabPageCarteOubliee)
        Me.tabGeneral.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-17)
        Me.tabGeneral.Location = New System.Drawing.Point(0, 45)
        Me.tabGeneral.MinTabWidth = 76
        Me.tabGeneral.Name = "tabGeneral"
        Appearance28.FontData.BoldAsString = "True"
        Me.tabGeneral.SelectedTabAppearance = Appearance28
        Me.tabGeneral.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabGeneral.ShowPartialTabs = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabGeneral.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabGeneral.Size = New System.Drawing.Size(577, 508)
        Appearance79.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabGeneral.TabHeaderAreaAppearance = Appearance79
        Me.tabGeneral.TabIndex = 1
        Me.tabGeneral.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowFixed
        UltraTab2.Key = "General"
        UltraTab2.TabPage = Me.tabPageGeneral2
        UltraTab2.Text = "Identité"
        UltraTab2.ToolTipText = "Informations générales"
        UltraTab1.Key = "CarteOubliee"
        UltraTab1.TabPage = Me.tabPageCarteOubliee
        UltraTab1.Text = "Carte oubliée"
        UltraTab9.Key = "SituationCompte"
        UltraTab9.TabPage = Me.tabPageSituationCompte
        UltraTab9.Text = "Situation comptes"
        UltraTab9.ToolTipText = "Situation de tous les comptes"
        UltraTab3.Key = "ExtraitCompte"
        UltraTab3.TabPage = Me.tabPageExtraitCompte
        UltraTab3.Text = "Extrait comptes"
        UltraTab3.ToolTipText = "Extrait de compte de date à date"
        UltraTab4.Key = "Evenement"
        UltraTab4.TabPage = Me.tabPageEvenement
        UltraTab4.Text = "Événements"
        UltraTab4.ToolTipText = "Tous les événements concernant la personne"
        UltraTab5.Key = "Document"
        UltraTab5.TabPage = Me.tabPageDocument
        UltraTab5.Text = "Documents"
        UltraTab5.ToolTipText = "Attacher un document externe comme un fichier Word ou Excel, une image, etc. ..."
        UltraTab6.Key = "InfosFiche"
        UltraTab6.TabPage = Me.tabPageInfosFiche
        UltraTab6.Text = "Organiser"
        UltraTab6.ToolTipText = "Changer les caractéristiques de la fiche"
        UltraTab8.Key = "Recap"
        UltraTab8.TabPage = Me.UltraTabPageControl2
        UltraTab8.Text = "Récap"
        UltraTab7.Key = "E-mail"
        UltraTab7.TabPage = Me.ctrlHoteEmail
        UltraTab7.Text = "E-mail"
        UltraTab7.ToolTipText = "Boîte d'envoi d'email"
        Me.tabGeneral.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab1, UltraTab9, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab8, UltraTab7})
        Me.tabGeneral.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabGeneral.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(573, 485)
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Controls.Add(Me.lblTitreConfiguration)
        Me.tabPageConfiguration.Controls.Add(Me.UltraPictureBox10)
        Me.tabPageConfiguration.Controls.Add(Me.tabConfiguration)
        Me.tabPageConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(708, 552)
        '
        'lblTitreConfiguration
        '
        Appearance60.BackColor = System.Drawing.Color.Transparent
        Appearance60.ForeColor = System.Drawing.Color.MediumBlue
        Appearance60.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreConfiguration.Appearance = Appearance60
        Me.lblTitreConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfiguration.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreConfiguration.Location = New System.Drawing.Point(68, 10)
        Me.lblTitreConfiguration.Name = "lblTitreConfiguration"
        Me.lblTitreConfiguration.Size = New System.Drawing.Size(186, 24)
        Me.lblTitreConfiguration.TabIndex = 0
        Me.lblTitreConfiguration.Text = "Configuration"
        '
        'UltraPictureBox10
        '
        Me.UltraPictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox10.Image = CType(resources.GetObject("UltraPictureBox10.Image"), System.Drawing.Image)
        Me.UltraPictureBox10.Location = New System.Drawing.Point(19, 5)
        Me.UltraPictureBox10.Name = "UltraPictureBox10"
        Me.UltraPictureBox10.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox10.TabIndex = 0
        Me.UltraPictureBox10.TabStop = False
        '
        'tabConfiguration
        '
        Appearance38.BackColor = System.Drawing.Color.BlanchedAlmond
        Appearance38.BackColor2 = System.Drawing.Color.LightSalmon
        Appearance38.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.tabConfiguration.ActiveTabAppearance = Appearance38
        Me.tabConfiguration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance29.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance29.BorderColor = System.Drawing.Color.LightGray
        Me.tabConfiguration.Appearance = Appearance29
        Me.tabConfiguration.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Appearance82.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.tabConfiguration.ClientAreaAppearance = Appearance82
        Me.tabConfiguration.Controls.Add(Me.UltraTabSharedControlsPage9)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigurationRib)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigurationOpposition)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigurationQuota)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigurationPlanning)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigurationMessage)
        Me.tabConfiguration.Controls.Add(Me.UltraTabPageControl1)
        Me.tabConfiguration.Controls.Add(Me.UltraTabPageControl3)
        Me.tabConfiguration.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-18)
        Me.tabConfiguration.Location = New System.Drawing.Point(0, 45)
        Me.tabConfiguration.MinTabWidth = 95
        Me.tabConfiguration.Name = "tabConfiguration"
        Me.tabConfiguration.SharedControlsPage = Me.UltraTabSharedControlsPage9
        Me.tabConfiguration.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabConfiguration.Size = New System.Drawing.Size(577, 510)
        Appearance58.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabConfiguration.TabHeaderAreaAppearance = Appearance58
        Me.tabConfiguration.TabIndex = 1
        UltraTab10.Key = "Opposition"
        UltraTab10.TabPage = Me.tabPageConfigurationOpposition
        UltraTab10.Text = "Oppositions"
        UltraTab10.ToolTipText = "Mettre la carte en opposition"
        UltraTab17.Key = "Quota"
        UltraTab17.TabPage = Me.tabPageConfigurationQuota
        UltraTab17.Text = "Quotas"
        UltraTab17.ToolTipText = "Les quotas vous permettent d'affiner les paramètres des droits en appliquant une " & _
            "limitation en durée ou en valeur."
        UltraTab18.Key = "Majoration"
        UltraTab18.TabPage = Me.UltraTabPageControl1
        UltraTab18.Text = "Majorations"
        UltraTab20.Key = "Planning"
        UltraTab20.TabPage = Me.tabPageConfigurationPlanning
        UltraTab20.Text = "Planning"
        UltraTab20.ToolTipText = "Pnanning de présence ou d'absence"
        UltraTab21.Key = "RIB"
        UltraTab21.TabPage = Me.tabPageConfigurationRib
        UltraTab21.Text = "R.I.B."
        UltraTab21.ToolTipText = "Toutes les identités bancaires de la personne"
        UltraTab19.Key = "Message"
        UltraTab19.TabPage = Me.tabPageConfigurationMessage
        UltraTab19.Text = "Messages"
        UltraTab19.ToolTipText = "Si vous avez un PC au Self, les messages personnels s'afficheront sur l'écran au " & _
            "moment des passages."
        UltraTab11.Key = "EspaceNum"
        UltraTab11.TabPage = Me.UltraTabPageControl3
        UltraTab11.Text = "Espace numérique"
        Me.tabConfiguration.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab10, UltraTab17, UltraTab18, UltraTab20, UltraTab21, UltraTab19, UltraTab11})
        Me.tabConfiguration.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabConfiguration.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage9
        '
        Me.UltraTabSharedControlsPage9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage9.Name = "UltraTabSharedControlsPage9"
        Me.UltraTabSharedControlsPage9.Size = New System.Drawing.Size(573, 487)
        '
        'tabPageSelf
        '
        Me.tabPageSelf.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSelf.Name = "tabPageSelf"
        Me.tabPageSelf.Size = New System.Drawing.Size(708, 552)
        '
        'tabPageReservation
        '
        Me.tabPageReservation.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageReservation.Name = "tabPageReservation"
        Me.tabPageReservation.Size = New System.Drawing.Size(708, 552)
        '
        'tabPageCafeteria
        '
        Me.tabPageCafeteria.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCafeteria.Name = "tabPageCafeteria"
        Me.tabPageCafeteria.Size = New System.Drawing.Size(708, 552)
        '
        'tabPageRetards
        '
        Me.tabPageRetards.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRetards.Name = "tabPageRetards"
        Me.tabPageRetards.Size = New System.Drawing.Size(708, 552)
        '
        'tabPageCle
        '
        Me.tabPageCle.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCle.Name = "tabPageCle"
        Me.tabPageCle.Size = New System.Drawing.Size(708, 552)
        '
        'tabPageAcces
        '
        Me.tabPageAcces.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAcces.Name = "tabPageAcces"
        Me.tabPageAcces.Size = New System.Drawing.Size(708, 552)
        '
        'tabPagePhotocopie
        '
        Me.tabPagePhotocopie.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPagePhotocopie.Name = "tabPagePhotocopie"
        Me.tabPagePhotocopie.Size = New System.Drawing.Size(708, 552)
        '
        'tabPageBail
        '
        Me.tabPageBail.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageBail.Name = "tabPageBail"
        Me.tabPageBail.Size = New System.Drawing.Size(708, 552)
        '
        'tabPageArticleAVendre
        '
        Me.tabPageArticleAVendre.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageArticleAVendre.Name = "tabPageArticleAVendre"
        Me.tabPageArticleAVendre.Size = New System.Drawing.Size(708, 552)
        '
        'tabPageSondage
        '
        Me.tabPageSondage.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSondage.Name = "tabPageSondage"
        Me.tabPageSondage.Size = New System.Drawing.Size(708, 552)
        '
        'UltraLabel23
        '
        Appearance77.ForeColor = System.Drawing.Color.DimGray
        Appearance77.ForeColorDisabled = System.Drawing.Color.DimGray
        Appearance77.TextHAlignAsString = "Left"
        Appearance77.TextVAlignAsString = "Middle"
        Me.UltraLabel23.Appearance = Appearance77
        Me.UltraLabel23.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel23.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel23.Location = New System.Drawing.Point(8, 64)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(44, 15)
        Me.UltraLabel23.TabIndex = 2
        Me.UltraLabel23.Text = "Aides :"
    End Sub

#End Region

End Class
