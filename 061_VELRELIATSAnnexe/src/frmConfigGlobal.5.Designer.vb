Partial Class frmConfigGlobal
    Inherits Forms.PopupTS

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' REMARQUE : La procédure suivante est requise par le Concepteur de formes Windows Forms
    ' Elle peut être modifiée à l'aide du Concepteur de formes Windows Form.
    ' Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigGlobal))
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Version de la base de données (Information non modifiable).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ce code vous permet de vous créer un compte sur l'espace" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "client tout en le rattachant à votre établissement.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblTitreProxyPwd.Size = New System.Drawing.Size(104, 16)
        Me.lblTitreProxyPwd.TabIndex = 6
        Me.lblTitreProxyPwd.Text = "Mot de passe :"
        Appearance91.ForeColor = System.Drawing.Color.Black
        Appearance91.ForeColorDisabled = System.Drawing.Color.Black
        Appearance91.TextHAlignAsString = "Right"
        Me.lblTitreProxyUser.Appearance = Appearance91
        Me.lblTitreProxyUser.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreProxyUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreProxyUser.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreProxyUser.Location = New System.Drawing.Point(9, 73)
        Me.lblTitreProxyUser.Name = "lblTitreProxyUser"
        Me.lblTitreProxyUser.Size = New System.Drawing.Size(104, 16)
        Me.lblTitreProxyUser.TabIndex = 4
        Me.lblTitreProxyUser.Text = "Utilisateur :"
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtProxyPwd.Appearance = Appearance3
        Me.txtProxyPwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtProxyPwd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxyPwd.Location = New System.Drawing.Point(120, 94)
        Me.txtProxyPwd.MaxLength = 50
        Me.txtProxyPwd.Name = "txtProxyPwd"
        Me.txtProxyPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtProxyPwd.Size = New System.Drawing.Size(146, 22)
        Me.txtProxyPwd.TabIndex = 7
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtProxyUser.Appearance = Appearance14
        Me.txtProxyUser.BackColor = System.Drawing.SystemColors.Window
        Me.txtProxyUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxyUser.Location = New System.Drawing.Point(120, 69)
        Me.txtProxyUser.MaxLength = 50
        Me.txtProxyUser.Name = "txtProxyUser"
        Me.txtProxyUser.Size = New System.Drawing.Size(146, 22)
        Me.txtProxyUser.TabIndex = 5
        Appearance15.Image = CType(resources.GetObject("Appearance92.Image"), Object)
        Me.cmdProxyTesterConnexionInternet.Appearance = Appearance15
        Me.cmdProxyTesterConnexionInternet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProxyTesterConnexionInternet.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdProxyTesterConnexionInternet.Location = New System.Drawing.Point(490, 40)
        Me.cmdProxyTesterConnexionInternet.Name = "cmdProxyTesterConnexionInternet"
        Me.cmdProxyTesterConnexionInternet.Size = New System.Drawing.Size(147, 44)
        Me.cmdProxyTesterConnexionInternet.TabIndex = 1
        Me.cmdProxyTesterConnexionInternet.Text = "Tester la connexion Internet"
        Me.grpCles.BackColor = System.Drawing.Color.Transparent
        Me.grpCles.Controls.Add(Me.txtCles)
        Me.grpCles.Controls.Add(Me.lblTitreCle)
        Me.grpCles.Location = New System.Drawing.Point(1, 256)
        Me.grpCles.Name = "grpCles"
        Me.grpCles.Size = New System.Drawing.Size(135, 300)
        Me.grpCles.TabIndex = 0
        Me.grpCles.TabStop = False
        Me.grpCles.Text = "Clés officielles"
        Me.grpCles.Visible = False
        '
        'txtCles
        '
        Me.txtCles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCles.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtCles.Location = New System.Drawing.Point(87, 20)
        Me.txtCles.Name = "txtCles"
        Me.txtCles.Size = New System.Drawing.Size(46, 276)
        Me.txtCles.TabIndex = 25
        Me.txtCles.Text = "VHHVA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ODWDF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "HJKPW" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "XBTVD" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "ENGQR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LUVKC" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "KMYCW" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WNJUK" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "OXZFX" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "TSFJK" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "VNADO" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FDKSL" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "GIDKR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ZOFKD" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "CUSKR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CZUTE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "KTCMP" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "?????" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "UNXHP" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IKOZX" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "IXLQH"
        '
        'lblTitreCle
        '
        Me.lblTitreCle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTitreCle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCle.Location = New System.Drawing.Point(2, 20)
        Me.lblTitreCle.Name = "lblTitreCle"
        Me.lblTitreCle.Size = New System.Drawing.Size(88, 276)
        Me.lblTitreCle.TabIndex = 0
        Me.lblTitreCle.Text = resources.GetString("lblTitreCle.Text")
        '
        'lblTitreVersionBDD
        '
        Me.lblTitreVersionBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreVersionBDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreVersionBDD.Location = New System.Drawing.Point(809, 579)
        Me.lblTitreVersionBDD.Name = "lblTitreVersionBDD"
        Me.lblTitreVersionBDD.Size = New System.Drawing.Size(76, 14)
        Me.lblTitreVersionBDD.TabIndex = 0
        Me.lblTitreVersionBDD.Text = "Version BDD :"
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
        Me.BoutonModifier.Location = New System.Drawing.Point(818, 66)
        Me.BoutonModifier.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Afficher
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
        Me.cmdFermer.Location = New System.Drawing.Point(818, 33)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 27)
        Me.cmdFermer.TabIndex = 2
        '
        'tabConfig
        '
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop37
        Me.tabConfig.Appearance = Appearance18
        Me.tabConfig.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabConfig.Controls.Add(Me.tabPageModule)
        Me.tabConfig.Controls.Add(Me.tabPageConfig)
        Me.tabConfig.Controls.Add(Me.tabPageMessagerie)
        Me.tabConfig.Controls.Add(Me.tabPageProxy)
        Me.tabConfig.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabConfig.Location = New System.Drawing.Point(139, -1)
        Me.tabConfig.MinTabWidth = 150
        Me.tabConfig.Name = "tabConfig"
        Appearance20.BackColor = System.Drawing.Color.White
        Appearance20.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance20.FontData.BoldAsString = "True"
        Appearance20.FontData.Name = "Trebuchet MS"
        Appearance20.FontData.SizeInPoints = 10.0!
        Me.tabConfig.SelectedTabAppearance = Appearance20
        Me.tabConfig.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabConfig.Size = New System.Drawing.Size(660, 614)
        Me.tabConfig.TabIndex = 1
        UltraTab2.Key = "module"
        UltraTab2.TabPage = Me.tabPageModule
        UltraTab2.Text = "Mes modules"
        UltraTab3.Key = "configuration"
        UltraTab3.TabPage = Me.tabPageConfig
        UltraTab3.Text = "Ma configuration"
        UltraTab5.Key = "messagerie"
        UltraTab5.TabPage = Me.tabPageMessagerie
        UltraTab5.Text = "Messagerie"
        UltraTab4.Key = "proxy"
        UltraTab4.TabPage = Me.tabPageProxy
        UltraTab4.Text = "Proxy Internet"
        Me.tabConfig.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab3, UltraTab5, UltraTab4})
        Me.tabConfig.TabSize = New System.Drawing.Size(0, 30)
        Me.tabConfig.TabsPerRow = 4
        Me.tabConfig.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(656, 578)
        '
        'lblVersionBDD
        '
        Me.lblVersionBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionBDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionBDD.Location = New System.Drawing.Point(881, 579)
        Me.lblVersionBDD.Name = "lblVersionBDD"
        Me.lblVersionBDD.Size = New System.Drawing.Size(20, 14)
        Me.lblVersionBDD.TabIndex = 0
        Me.lblVersionBDD.Text = "0"
        UltraToolTipInfo1.ToolTipText = "Version de la base de données (Information non modifiable)."
        Me.ToolTip.SetUltraToolTip(Me.lblVersionBDD, UltraToolTipInfo1)
        '
        'ToolTip
        '
        Me.ToolTip.ContainingControl = Me
        '
        'cmdCopyCREC
        '
        Me.cmdCopyCREC.Location = New System.Drawing.Point(642, 571)
        Me.cmdCopyCREC.Name = "cmdCopyCREC"
        Me.cmdCopyCREC.Size = New System.Drawing.Size(105, 23)
        Me.cmdCopyCREC.TabIndex = 15
        Me.cmdCopyCREC.Text = "Copier le CREC"
        UltraToolTipInfo2.ToolTipText = "Ce code vous permet de vous créer un compte sur l'espace" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "client tout en le rattach" & _
            "ant à votre établissement."
        Me.ToolTip.SetUltraToolTip(Me.cmdCopyCREC, UltraToolTipInfo2)
        Me.cmdCopyCREC.UseVisualStyleBackColor = True
        '
        'frmConfigGlobal
        '
        Me.ClientSize = New System.Drawing.Size(913, 613)
        Me.Controls.Add(Me.cmdCopyCREC)
        Me.Controls.Add(Me.lblVersionBDD)
        Me.Controls.Add(Me.grpCles)
        Me.Controls.Add(Me.lblTitreVersionBDD)
        Me.Controls.Add(Me.tabConfig)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.BoutonModifier)
        Me.Controls.Add(Me.lblMontrerLicence)
        Me.Name = "frmConfigGlobal"
        Me.Text = "Configuration globale"
        Me.Titre = "Configuration globale"
        Me.Controls.SetChildIndex(Me.lblMontrerLicence, 0)
        Me.Controls.SetChildIndex(Me.BoutonModifier, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.tabConfig, 0)
        Me.Controls.SetChildIndex(Me.lblTitreVersionBDD, 0)
        Me.Controls.SetChildIndex(Me.grpCles, 0)
        Me.Controls.SetChildIndex(Me.lblVersionBDD, 0)
        Me.Controls.SetChildIndex(Me.cmdCopyCREC, 0)
        Me.tabPageModule.ResumeLayout(False)
        CType(Me.grpCollectivite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCollectivite.ResumeLayout(False)
        CType(Me.grpBorne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBorne.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        CType(Me.grpLicences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLicences.ResumeLayout(False)
        Me.grpLicences.PerformLayout()
        CType(Me.txtLicenceCollectivite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceCarteRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceCharlemagne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceImpressionCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceOmtLvs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceBackupOnLineBio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceBackupOnLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceSondage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicencePDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceELRETRA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceKiosk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceBail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceSelf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceReserv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updBornePhotocop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceCafet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updBorneRetard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceAide, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updBorneCafet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updBorneReserv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceRetard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSeparateur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updBorneSelf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicencePhotocop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceAcces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLicenceGestClef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfig.ResumeLayout(False)
        CType(Me.grpEspaceClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEspaceClient.ResumeLayout(False)
        Me.grpEspaceClient.PerformLayout()
        CType(Me.txtCREC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpConfigGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfigGeneral.ResumeLayout(False)
        Me.grpConfigGeneral.PerformLayout()
        Me.pnlPcServeur.ResumeLayout(False)
        Me.pnlPcServeur.PerformLayout()
        CType(Me.cboPcServeur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMoisDebutAnneeSco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRepas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRepas.ResumeLayout(False)
        Me.grpRepas.PerformLayout()
        CType(Me.txtConfig_PCRef_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboConfig_Monnaie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpConfigCommun, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfigCommun.ResumeLayout(False)
        CType(Me.grpFonctionnalite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFonctionnalite.ResumeLayout(False)
        CType(Me.grpMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMode.ResumeLayout(False)
        Me.grpMode.PerformLayout()
        Me.tabPageMessagerie.ResumeLayout(False)
        Me.pnlMessagerie.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.txtAttachmentDirectory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.txtSmtpServeur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMailLogin.ResumeLayout(False)
        Me.grpMailLogin.PerformLayout()
        CType(Me.txtSmtpPwd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSmtpLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageProxy.ResumeLayout(False)
        Me.pnlProxyFtp.ResumeLayout(False)
        Me.grpProxyFtp.ResumeLayout(False)
        Me.grpProxyFtp.PerformLayout()
        CType(Me.txtProxyDomainFtp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyAddressFtp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyPwdFtp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyUserFtp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProxy.ResumeLayout(False)
        Me.grpProxy.ResumeLayout(False)
        Me.grpProxy.PerformLayout()
        CType(Me.txtProxyDomain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyPwd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCles.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfig.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
