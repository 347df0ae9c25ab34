Partial Class frmConfigGlobal
    Inherits VELRELIA.Forms.PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigGlobal))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("  25 : pas d'authenfication" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "587 : authentification sécurisée (STARTTLS)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "465 : connexion SSL complète (SSL/TLS)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Port par défaut pour cette méthode : 465", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Port par défaut pour cette méthode : 587", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.TabIndex = 66
        Me.UltraGroupBox1.Text = "Sauvegarde des pièces jointes aux e-mail"
        '
        'txtAttachmentDirectory
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtAttachmentDirectory.Appearance = Appearance8
        Me.txtAttachmentDirectory.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.Text = "..."
        Me.txtAttachmentDirectory.ButtonsRight.Add(EditorButton1)
        Me.txtAttachmentDirectory.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtAttachmentDirectory.Location = New System.Drawing.Point(44, 20)
        Me.txtAttachmentDirectory.MaxLength = 50
        Me.txtAttachmentDirectory.Name = "txtAttachmentDirectory"
        Me.txtAttachmentDirectory.ReadOnly = True
        Me.txtAttachmentDirectory.Size = New System.Drawing.Size(382, 22)
        Me.txtAttachmentDirectory.TabIndex = 5
        '
        'UltraGroupBox2
        '
        Appearance51.ForeColorDisabled = System.Drawing.Color.Blue
        Me.UltraGroupBox2.Appearance = Appearance51
        Me.UltraGroupBox2.Controls.Add(Me.UltraPictureBox1)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel12)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel6)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel11)
        Me.UltraGroupBox2.Controls.Add(Me.cmdMailToSelect)
        Me.UltraGroupBox2.Controls.Add(Me.cmdMailToDispo)
        Me.UltraGroupBox2.Controls.Add(Me.lstMailSelect)
        Me.UltraGroupBox2.Controls.Add(Me.lstMailDispo)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(14, 279)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(497, 167)
        Me.UltraGroupBox2.TabIndex = 65
        Me.UltraGroupBox2.Text = "Adresses E-mail à traiter"
        '
        'UltraPictureBox1
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance1
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(20, 23)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 63
        '
        'UltraLabel12
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel12.Appearance = Appearance5
        Me.UltraLabel12.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel12.Location = New System.Drawing.Point(245, 67)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(197, 16)
        Me.UltraLabel12.TabIndex = 68
        Me.UltraLabel12.Text = "Sélection des adresses à traiter"
        '
        'UltraLabel6
        '
        Appearance50.ForeColor = System.Drawing.Color.Black
        Appearance50.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel6.Appearance = Appearance50
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(44, 23)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(392, 28)
        Me.UltraLabel6.TabIndex = 64
        Me.UltraLabel6.Text = "Lors de l'envoi d'E-mail en masse, les données seront envoyées aux adresses sélect" & _
            "ionnées ici."
        '
        'UltraLabel11
        '
        Appearance54.ForeColor = System.Drawing.Color.Black
        Appearance54.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel11.Appearance = Appearance54
        Me.UltraLabel11.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel11.Location = New System.Drawing.Point(28, 67)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(160, 16)
        Me.UltraLabel11.TabIndex = 67
        Me.UltraLabel11.Text = "E-mail disponible"
        '
        'cmdMailToSelect
        '
        Me.cmdMailToSelect.Image = CType(resources.GetObject("cmdMailToSelect.Image"), System.Drawing.Image)
        Me.cmdMailToSelect.Location = New System.Drawing.Point(199, 85)
        Me.cmdMailToSelect.Name = "cmdMailToSelect"
        Me.cmdMailToSelect.Size = New System.Drawing.Size(38, 22)
        Me.cmdMailToSelect.TabIndex = 63
        Me.cmdMailToSelect.UseVisualStyleBackColor = True
        '
        'cmdMailToDispo
        '
        Me.cmdMailToDispo.Image = CType(resources.GetObject("cmdMailToDispo.Image"), System.Drawing.Image)
        Me.cmdMailToDispo.Location = New System.Drawing.Point(199, 119)
        Me.cmdMailToDispo.Name = "cmdMailToDispo"
        Me.cmdMailToDispo.Size = New System.Drawing.Size(38, 22)
        Me.cmdMailToDispo.TabIndex = 63
        Me.cmdMailToDispo.UseVisualStyleBackColor = True
        '
        'lstMailSelect
        '
        Me.lstMailSelect.DisplayMember = "Libelle"
        Me.lstMailSelect.FormattingEnabled = True
        Me.lstMailSelect.Items.AddRange(New Object() {"E-mail Responsable1"})
        Me.lstMailSelect.Location = New System.Drawing.Point(247, 85)
        Me.lstMailSelect.Name = "lstMailSelect"
        Me.lstMailSelect.Size = New System.Drawing.Size(179, 56)
        Me.lstMailSelect.TabIndex = 62
        Me.lstMailSelect.ValueMember = "Code"
        '
        'lstMailDispo
        '
        Me.lstMailDispo.DisplayMember = "Libelle"
        Me.lstMailDispo.FormattingEnabled = True
        Me.lstMailDispo.Items.AddRange(New Object() {"E-mail Hote", "E-mail Responsable2"})
        Me.lstMailDispo.Location = New System.Drawing.Point(28, 85)
        Me.lstMailDispo.Name = "lstMailDispo"
        Me.lstMailDispo.Size = New System.Drawing.Size(160, 56)
        Me.lstMailDispo.TabIndex = 62
        Me.lstMailDispo.ValueMember = "Code"
        '
        'UltraGroupBox3
        '
        Appearance55.ForeColorDisabled = System.Drawing.Color.Blue
        Me.UltraGroupBox3.Appearance = Appearance55
        Me.UltraGroupBox3.Controls.Add(Me.UltraPictureBox2)
        Me.UltraGroupBox3.Controls.Add(Me.txtSmtpPort)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel8)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel7)
        Me.UltraGroupBox3.Controls.Add(Me.chkSmtpLoginRequis)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel5)
        Me.UltraGroupBox3.Controls.Add(Me.txtSmtpServeur)
        Me.UltraGroupBox3.Controls.Add(Me.grpMailLogin)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(14, 9)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(497, 263)
        Me.UltraGroupBox3.TabIndex = 0
        Me.UltraGroupBox3.Text = "Serveur sortant (SMTP)"
        '
        'UltraPictureBox2
        '
        Appearance56.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance56
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(176, 85)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 66
        UltraToolTipInfo1.ToolTipText = "  25 : pas d'authenfication" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "587 : authentification sécurisée (STARTTLS)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "465 : connexion SSL compl" & _
            "ète (SSL/TLS)"
        Me.ToolTip.SetUltraToolTip(Me.UltraPictureBox2, UltraToolTipInfo1)
        '
        'txtSmtpPort
        '
        Appearance59.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance59.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance59.TextHAlignAsString = "Right"
        Me.txtSmtpPort.Appearance = Appearance59
        Me.txtSmtpPort.AutoSize = False
        Me.txtSmtpPort.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.txtSmtpPort.InputMask = "nnnn"
        Me.txtSmtpPort.Location = New System.Drawing.Point(116, 86)
        Me.txtSmtpPort.Name = "txtSmtpPort"
        Me.txtSmtpPort.Size = New System.Drawing.Size(54, 22)
        Me.txtSmtpPort.TabIndex = 1
        Me.txtSmtpPort.Text = "1234"
        '
        'UltraLabel8
        '
        Appearance61.ForeColor = System.Drawing.Color.Black
        Appearance61.ForeColorDisabled = System.Drawing.Color.Black
        Appearance61.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = Appearance61
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel8.Location = New System.Drawing.Point(5, 89)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel8.TabIndex = 65
        Me.UltraLabel8.Text = "Port SMTP :"
        '
        'UltraLabel7
        '
        Appearance60.ForeColor = System.Drawing.Color.Black
        Appearance60.ForeColorDisabled = System.Drawing.Color.Black
        Appearance60.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance60
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel7.Location = New System.Drawing.Point(5, 61)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel7.TabIndex = 64
        Me.UltraLabel7.Text = "Serveur SMTP :"
        '
        'chkSmtpLoginRequis
        '
        Appearance58.FontData.BoldAsString = "False"
        Appearance58.FontData.Name = "Verdana"
        Appearance58.ForeColor = System.Drawing.Color.Black
        Appearance58.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkSmtpLoginRequis.Appearance = Appearance58
        Me.chkSmtpLoginRequis.BackColor = System.Drawing.Color.Transparent
        Me.chkSmtpLoginRequis.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSmtpLoginRequis.Location = New System.Drawing.Point(25, 122)
        Me.chkSmtpLoginRequis.Name = "chkSmtpLoginRequis"
        Me.chkSmtpLoginRequis.Size = New System.Drawing.Size(174, 16)
        Me.chkSmtpLoginRequis.TabIndex = 1
        Me.chkSmtpLoginRequis.Text = "Authentification sécurisée"
        '
        'UltraLabel5
        '
        Appearance62.ForeColor = System.Drawing.Color.Black
        Appearance62.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel5.Appearance = Appearance62
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(44, 27)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(406, 13)
        Me.UltraLabel5.TabIndex = 63
        Me.UltraLabel5.Text = "Serveur de messagerie (SMTP) pour l'envoi des e-Mails aux familles"
        '
        'txtSmtpServeur
        '
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance63.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtSmtpServeur.Appearance = Appearance63
        Me.txtSmtpServeur.BackColor = System.Drawing.SystemColors.Window
        Me.txtSmtpServeur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSmtpServeur.Location = New System.Drawing.Point(116, 58)
        Me.txtSmtpServeur.MaxLength = 50
        Me.txtSmtpServeur.Name = "txtSmtpServeur"
        Me.txtSmtpServeur.Size = New System.Drawing.Size(179, 22)
        Me.txtSmtpServeur.TabIndex = 0
        '
        'grpMailLogin
        '
        Me.grpMailLogin.Controls.Add(Me.chkSmtpFullSSL)
        Me.grpMailLogin.Controls.Add(Me.chkSmtpPwdSecure)
        Me.grpMailLogin.Controls.Add(Me.UltraLabel10)
        Me.grpMailLogin.Controls.Add(Me.UltraLabel9)
        Me.grpMailLogin.Controls.Add(Me.txtSmtpPwd)
        Me.grpMailLogin.Controls.Add(Me.txtSmtpLogin)
        Me.grpMailLogin.Location = New System.Drawing.Point(13, 122)
        Me.grpMailLogin.Name = "grpMailLogin"
        Me.grpMailLogin.Size = New System.Drawing.Size(471, 128)
        Me.grpMailLogin.TabIndex = 2
        Me.grpMailLogin.TabStop = False
        '
        'chkSmtpFullSSL
        '
        Appearance64.FontData.BoldAsString = "False"
        Appearance64.FontData.Name = "Verdana"
        Appearance64.ForeColor = System.Drawing.Color.Black
        Appearance64.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkSmtpFullSSL.Appearance = Appearance64
        Me.chkSmtpFullSSL.BackColor = System.Drawing.Color.Transparent
        Me.chkSmtpFullSSL.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSmtpFullSSL.Location = New System.Drawing.Point(103, 104)
        Me.chkSmtpFullSSL.Name = "chkSmtpFullSSL"
        Me.chkSmtpFullSSL.Size = New System.Drawing.Size(317, 16)
        Me.chkSmtpFullSSL.TabIndex = 4
        Me.chkSmtpFullSSL.Text = "Connexion SSL complète (SSL/TLS)"
        UltraToolTipInfo2.ToolTipText = "Port par défaut pour cette méthode : 465"
        Me.ToolTip.SetUltraToolTip(Me.chkSmtpFullSSL, UltraToolTipInfo2)
        '
        'chkSmtpPwdSecure
        '
        Appearance76.FontData.BoldAsString = "False"
        Appearance76.FontData.Name = "Verdana"
        Appearance76.ForeColor = System.Drawing.Color.Black
        Appearance76.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkSmtpPwdSecure.Appearance = Appearance76
        Me.chkSmtpPwdSecure.BackColor = System.Drawing.Color.Transparent
        Me.chkSmtpPwdSecure.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSmtpPwdSecure.Location = New System.Drawing.Point(103, 82)
        Me.chkSmtpPwdSecure.Name = "chkSmtpPwdSecure"
        Me.chkSmtpPwdSecure.Size = New System.Drawing.Size(317, 16)
        Me.chkSmtpPwdSecure.TabIndex = 4
        Me.chkSmtpPwdSecure.Text = "Connexion par mot de passe sécurisé (STARTTLS)"
        UltraToolTipInfo3.ToolTipText = "Port par défaut pour cette méthode : 587"
        Me.ToolTip.SetUltraToolTip(Me.chkSmtpPwdSecure, UltraToolTipInfo3)
        '
        'UltraLabel10
        '
        Appearance74.ForeColor = System.Drawing.Color.Black
        Appearance74.ForeColorDisabled = System.Drawing.Color.Black
        Appearance74.TextHAlignAsString = "Right"
        Me.UltraLabel10.Appearance = Appearance74
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel10.Location = New System.Drawing.Point(-8, 57)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel10.TabIndex = 66
        Me.UltraLabel10.Text = "Mot de passe :"
        '
        'UltraLabel9
        '
        Appearance72.ForeColor = System.Drawing.Color.Black
        Appearance72.ForeColorDisabled = System.Drawing.Color.Black
        Appearance72.TextHAlignAsString = "Right"
        Me.UltraLabel9.Appearance = Appearance72
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel9.Location = New System.Drawing.Point(-8, 30)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel9.TabIndex = 0
        Me.UltraLabel9.Text = "Identifiant :"
        '
        'txtSmtpPwd
        '
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtSmtpPwd.Appearance = Appearance75
        Me.txtSmtpPwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtSmtpPwd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSmtpPwd.Location = New System.Drawing.Point(103, 54)
        Me.txtSmtpPwd.MaxLength = 50
        Me.txtSmtpPwd.Name = "txtSmtpPwd"
        Me.txtSmtpPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSmtpPwd.Size = New System.Drawing.Size(179, 22)
        Me.txtSmtpPwd.TabIndex = 3
        '
        'txtSmtpLogin
        '
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtSmtpLogin.Appearance = Appearance73
        Me.txtSmtpLogin.BackColor = System.Drawing.SystemColors.Window
        Me.txtSmtpLogin.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSmtpLogin.Location = New System.Drawing.Point(103, 26)
        Me.txtSmtpLogin.MaxLength = 50
        Me.txtSmtpLogin.Name = "txtSmtpLogin"
        Me.txtSmtpLogin.Size = New System.Drawing.Size(179, 22)
        Me.txtSmtpLogin.TabIndex = 2
        '
        'tabPageProxy
        '
        Me.tabPageProxy.Controls.Add(Me.pnlProxyFtp)
        Me.tabPageProxy.Controls.Add(Me.pnlProxy)
        Me.tabPageProxy.Controls.Add(Me.cmdProxyTesterConnexionInternet)
        Me.tabPageProxy.Location = New System.Drawing.Point(2, 34)
        Me.tabPageProxy.Name = "tabPageProxy"
        Me.tabPageProxy.Size = New System.Drawing.Size(656, 578)
        '
        'pnlProxyFtp
        '
        Me.pnlProxyFtp.BackColor = System.Drawing.Color.Transparent
        Me.pnlProxyFtp.Controls.Add(Me.chkProxyUseFtp)
        Me.pnlProxyFtp.Controls.Add(Me.grpProxyFtp)
        Me.pnlProxyFtp.Enabled = False
        Me.pnlProxyFtp.Location = New System.Drawing.Point(21, 203)
        Me.pnlProxyFtp.Name = "pnlProxyFtp"
        Me.pnlProxyFtp.Size = New System.Drawing.Size(464, 179)
        Me.pnlProxyFtp.TabIndex = 0
        '
        'chkProxyUseFtp
        '
        Appearance77.FontData.BoldAsString = "False"
        Appearance77.FontData.Name = "Verdana"
        Appearance77.ForeColor = System.Drawing.Color.Black
        Appearance77.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkProxyUseFtp.Appearance = Appearance77
        Me.chkProxyUseFtp.BackColor = System.Drawing.Color.Transparent
        Me.chkProxyUseFtp.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkProxyUseFtp.Location = New System.Drawing.Point(28, 8)
        Me.chkProxyUseFtp.Name = "chkProxyUseFtp"
        Me.chkProxyUseFtp.Size = New System.Drawing.Size(342, 16)
        Me.chkProxyUseFtp.TabIndex = 0
        Me.chkProxyUseFtp.Text = "Utiliser un proxy pour les connexions par internet (FTP)"
        '
        'grpProxyFtp
        '
        Me.grpProxyFtp.BackColor = System.Drawing.Color.Transparent
        Me.grpProxyFtp.Controls.Add(Me.UltraLabel2)
        Me.grpProxyFtp.Controls.Add(Me.txtProxyDomainFtp)
        Me.grpProxyFtp.Controls.Add(Me.UltraLabel3)
        Me.grpProxyFtp.Controls.Add(Me.txtProxyAddressFtp)
        Me.grpProxyFtp.Controls.Add(Me.UltraLabel4)
        Me.grpProxyFtp.Controls.Add(Me.txtProxyPortFtp)
        Me.grpProxyFtp.Controls.Add(Me.UltraLabel13)
        Me.grpProxyFtp.Controls.Add(Me.UltraLabel14)
        Me.grpProxyFtp.Controls.Add(Me.txtProxyPwdFtp)
        Me.grpProxyFtp.Controls.Add(Me.txtProxyUserFtp)
        Me.grpProxyFtp.Enabled = False
        Me.grpProxyFtp.Location = New System.Drawing.Point(19, 7)
        Me.grpProxyFtp.Name = "grpProxyFtp"
        Me.grpProxyFtp.Size = New System.Drawing.Size(424, 153)
        Me.grpProxyFtp.TabIndex = 1
        Me.grpProxyFtp.TabStop = False
        '
        'UltraLabel2
        '
        Appearance78.ForeColor = System.Drawing.Color.Black
        Appearance78.ForeColorDisabled = System.Drawing.Color.Black
        Appearance78.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance78
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(9, 123)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel2.TabIndex = 8
        Me.UltraLabel2.Text = "Domaine :"
        '
        'txtProxyDomainFtp
        '
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtProxyDomainFtp.Appearance = Appearance65
        Me.txtProxyDomainFtp.BackColor = System.Drawing.SystemColors.Window
        Me.txtProxyDomainFtp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxyDomainFtp.Location = New System.Drawing.Point(120, 119)
        Me.txtProxyDomainFtp.MaxLength = 50
        Me.txtProxyDomainFtp.Name = "txtProxyDomainFtp"
        Me.txtProxyDomainFtp.Size = New System.Drawing.Size(146, 22)
        Me.txtProxyDomainFtp.TabIndex = 9
        '
        'UltraLabel3
        '
        Appearance71.ForeColor = System.Drawing.Color.Black
        Appearance71.ForeColorDisabled = System.Drawing.Color.Black
        Appearance71.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance71
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(9, 35)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "Adresse :"
        '
        'txtProxyAddressFtp
        '
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtProxyAddressFtp.Appearance = Appearance66
        Me.txtProxyAddressFtp.BackColor = System.Drawing.SystemColors.Window
        Me.txtProxyAddressFtp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxyAddressFtp.Location = New System.Drawing.Point(120, 31)
        Me.txtProxyAddressFtp.MaxLength = 50
        Me.txtProxyAddressFtp.Name = "txtProxyAddressFtp"
        Me.txtProxyAddressFtp.Size = New System.Drawing.Size(146, 22)
        Me.txtProxyAddressFtp.TabIndex = 1
        '
        'UltraLabel4
        '
        Appearance67.ForeColor = System.Drawing.Color.Black
        Appearance67.ForeColorDisabled = System.Drawing.Color.Black
        Appearance67.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance67
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(272, 36)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(53, 16)
        Me.UltraLabel4.TabIndex = 2
        Me.UltraLabel4.Text = "Port :"
        '
        'txtProxyPortFtp
        '
        Appearance68.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance68.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance68.TextHAlignAsString = "Right"
        Me.txtProxyPortFtp.Appearance = Appearance68
        Me.txtProxyPortFtp.AutoSize = False
        Me.txtProxyPortFtp.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.txtProxyPortFtp.InputMask = "nnnnn"
        Me.txtProxyPortFtp.Location = New System.Drawing.Point(332, 31)
        Me.txtProxyPortFtp.MaxValue = 99999
        Me.txtProxyPortFtp.MinValue = 0
        Me.txtProxyPortFtp.Name = "txtProxyPortFtp"
        Me.txtProxyPortFtp.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtProxyPortFtp.Size = New System.Drawing.Size(54, 22)
        Me.txtProxyPortFtp.TabIndex = 3
        Me.txtProxyPortFtp.Text = "1234"
        '
        'UltraLabel13
        '
        Appearance85.ForeColor = System.Drawing.Color.Black
        Appearance85.ForeColorDisabled = System.Drawing.Color.Black
        Appearance85.TextHAlignAsString = "Right"
        Me.UltraLabel13.Appearance = Appearance85
        Me.UltraLabel13.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel13.Location = New System.Drawing.Point(9, 97)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel13.TabIndex = 6
        Me.UltraLabel13.Text = "Mot de passe :"
        '
        'UltraLabel14
        '
        Appearance84.ForeColor = System.Drawing.Color.Black
        Appearance84.ForeColorDisabled = System.Drawing.Color.Black
        Appearance84.TextHAlignAsString = "Right"
        Me.UltraLabel14.Appearance = Appearance84
        Me.UltraLabel14.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel14.Location = New System.Drawing.Point(9, 73)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel14.TabIndex = 4
        Me.UltraLabel14.Text = "Utilisateur :"
        '
        'txtProxyPwdFtp
        '
        Appearance86.BackColor = System.Drawing.SystemColors.Window
        Appearance86.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtProxyPwdFtp.Appearance = Appearance86
        Me.txtProxyPwdFtp.BackColor = System.Drawing.SystemColors.Window
        Me.txtProxyPwdFtp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxyPwdFtp.Location = New System.Drawing.Point(120, 94)
        Me.txtProxyPwdFtp.MaxLength = 50
        Me.txtProxyPwdFtp.Name = "txtProxyPwdFtp"
        Me.txtProxyPwdFtp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtProxyPwdFtp.Size = New System.Drawing.Size(146, 22)
        Me.txtProxyPwdFtp.TabIndex = 7
        '
        'txtProxyUserFtp
        '
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Appearance87.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtProxyUserFtp.Appearance = Appearance87
        Me.txtProxyUserFtp.BackColor = System.Drawing.SystemColors.Window
        Me.txtProxyUserFtp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxyUserFtp.Location = New System.Drawing.Point(120, 69)
        Me.txtProxyUserFtp.MaxLength = 50
        Me.txtProxyUserFtp.Name = "txtProxyUserFtp"
        Me.txtProxyUserFtp.Size = New System.Drawing.Size(146, 22)
        Me.txtProxyUserFtp.TabIndex = 5
        '
        'pnlProxy
        '
        Me.pnlProxy.BackColor = System.Drawing.Color.Transparent
        Me.pnlProxy.Controls.Add(Me.chkProxyUse)
        Me.pnlProxy.Controls.Add(Me.grpProxy)
        Me.pnlProxy.Enabled = False
        Me.pnlProxy.Location = New System.Drawing.Point(21, 14)
        Me.pnlProxy.Name = "pnlProxy"
        Me.pnlProxy.Size = New System.Drawing.Size(464, 185)
        Me.pnlProxy.TabIndex = 0
        '
        'chkProxyUse
        '
        Appearance69.FontData.BoldAsString = "False"
        Appearance69.FontData.Name = "Verdana"
        Appearance69.ForeColor = System.Drawing.Color.Black
        Appearance69.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkProxyUse.Appearance = Appearance69
        Me.chkProxyUse.BackColor = System.Drawing.Color.Transparent
        Me.chkProxyUse.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkProxyUse.Location = New System.Drawing.Point(28, 20)
        Me.chkProxyUse.Name = "chkProxyUse"
        Me.chkProxyUse.Size = New System.Drawing.Size(348, 16)
        Me.chkProxyUse.TabIndex = 0
        Me.chkProxyUse.Text = "Utiliser un proxy pour les connexions par internet (HTTP)"
        '
        'grpProxy
        '
        Me.grpProxy.BackColor = System.Drawing.Color.Transparent
        Me.grpProxy.Controls.Add(Me.lblTitreProxyDomain)
        Me.grpProxy.Controls.Add(Me.txtProxyDomain)
        Me.grpProxy.Controls.Add(Me.lblTitreProxyAddress)
        Me.grpProxy.Controls.Add(Me.txtProxyAddress)
        Me.grpProxy.Controls.Add(Me.lblTitreProxyPort)
        Me.grpProxy.Controls.Add(Me.txtProxyPort)
        Me.grpProxy.Controls.Add(Me.lblTitreProxyPwd)
        Me.grpProxy.Controls.Add(Me.lblTitreProxyUser)
        Me.grpProxy.Controls.Add(Me.txtProxyPwd)
        Me.grpProxy.Controls.Add(Me.txtProxyUser)
        Me.grpProxy.Enabled = False
        Me.grpProxy.Location = New System.Drawing.Point(19, 21)
        Me.grpProxy.Name = "grpProxy"
        Me.grpProxy.Size = New System.Drawing.Size(424, 154)
        Me.grpProxy.TabIndex = 1
        Me.grpProxy.TabStop = False
        '
        'lblTitreProxyDomain
        '
        Appearance70.ForeColor = System.Drawing.Color.Black
        Appearance70.ForeColorDisabled = System.Drawing.Color.Black
        Appearance70.TextHAlignAsString = "Right"
        Me.lblTitreProxyDomain.Appearance = Appearance70
        Me.lblTitreProxyDomain.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreProxyDomain.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreProxyDomain.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreProxyDomain.Location = New System.Drawing.Point(9, 123)
        Me.lblTitreProxyDomain.Name = "lblTitreProxyDomain"
        Me.lblTitreProxyDomain.Size = New System.Drawing.Size(104, 16)
        Me.lblTitreProxyDomain.TabIndex = 8
        Me.lblTitreProxyDomain.Text = "Domaine :"
        '
        'txtProxyDomain
        '
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtProxyDomain.Appearance = Appearance79
        Me.txtProxyDomain.BackColor = System.Drawing.SystemColors.Window
        Me.txtProxyDomain.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxyDomain.Location = New System.Drawing.Point(120, 119)
        Me.txtProxyDomain.MaxLength = 50
        Me.txtProxyDomain.Name = "txtProxyDomain"
        Me.txtProxyDomain.Size = New System.Drawing.Size(146, 22)
        Me.txtProxyDomain.TabIndex = 9
        '
        'lblTitreProxyAddress
        '
        Appearance88.ForeColor = System.Drawing.Color.Black
        Appearance88.ForeColorDisabled = System.Drawing.Color.Black
        Appearance88.TextHAlignAsString = "Right"
        Me.lblTitreProxyAddress.Appearance = Appearance88
        Me.lblTitreProxyAddress.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreProxyAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreProxyAddress.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreProxyAddress.Location = New System.Drawing.Point(9, 35)
        Me.lblTitreProxyAddress.Name = "lblTitreProxyAddress"
        Me.lblTitreProxyAddress.Size = New System.Drawing.Size(104, 16)
        Me.lblTitreProxyAddress.TabIndex = 0
        Me.lblTitreProxyAddress.Text = "Adresse :"
        '
        'txtProxyAddress
        '
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtProxyAddress.Appearance = Appearance80
        Me.txtProxyAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtProxyAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxyAddress.Location = New System.Drawing.Point(120, 31)
        Me.txtProxyAddress.MaxLength = 50
        Me.txtProxyAddress.Name = "txtProxyAddress"
        Me.txtProxyAddress.Size = New System.Drawing.Size(146, 22)
        Me.txtProxyAddress.TabIndex = 1
        '
        'lblTitreProxyPort
        '
        Appearance89.ForeColor = System.Drawing.Color.Black
        Appearance89.ForeColorDisabled = System.Drawing.Color.Black
        Appearance89.TextHAlignAsString = "Right"
        Me.lblTitreProxyPort.Appearance = Appearance89
        Me.lblTitreProxyPort.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreProxyPort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreProxyPort.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreProxyPort.Location = New System.Drawing.Point(272, 35)
        Me.lblTitreProxyPort.Name = "lblTitreProxyPort"
        Me.lblTitreProxyPort.Size = New System.Drawing.Size(53, 16)
        Me.lblTitreProxyPort.TabIndex = 2
        Me.lblTitreProxyPort.Text = "Port :"
        '
        'txtProxyPort
        '
        Appearance81.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance81.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance81.TextHAlignAsString = "Right"
        Me.txtProxyPort.Appearance = Appearance81
        Me.txtProxyPort.AutoSize = False
        Me.txtProxyPort.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.txtProxyPort.InputMask = "nnnnn"
        Me.txtProxyPort.Location = New System.Drawing.Point(332, 31)
        Me.txtProxyPort.MaxValue = 99999
        Me.txtProxyPort.MinValue = 0
        Me.txtProxyPort.Name = "txtProxyPort"
        Me.txtProxyPort.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtProxyPort.Size = New System.Drawing.Size(54, 22)
        Me.txtProxyPort.TabIndex = 3
        Me.txtProxyPort.Text = "1234"
        '
        'lblTitreProxyPwd
        '
        Appearance82.ForeColor = System.Drawing.Color.Black
        Appearance82.ForeColorDisabled = System.Drawing.Color.Black
        Appearance82.TextHAlignAsString = "Right"
        Me.lblTitreProxyPwd.Appearance = Appearance82
        Me.lblTitreProxyPwd.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreProxyPwd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreProxyPwd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreProxyPwd.Location = New System.Drawing.Point(9, 97)
        Me.lblTitreProxyPwd.Name = "lblTitreProxyPwd"
    End Sub
End Class
