Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à1 l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à1 l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHote))
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Double-cliquer ici pour ré-initialiser les boutons de raccourcis ci-dessus", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Double-clique pour verrouiller les boutons de raccourcis ci-dessus", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Double-clique pour déverrouiller les boutons de raccourcis ci-dessus", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance332 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance333 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance334 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab21 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab22 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab23 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab24 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab25 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab26 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        '
        'imgReinitBouton
        '
        UltraToolTipInfo18.ToolTipText = "Double-cliquer ici pour ré-initialiser les boutons de raccourcis ci-dessus"
        Me.ToolTip.SetUltraToolTip(Me.imgReinitBouton, UltraToolTipInfo18)
        '
        'imgVerrouillerBouton
        '
        Me.imgVerrouillerBouton.Image = CType(resources.GetObject("imgVerrouillerBouton.Image"), System.Drawing.Image)
        Me.imgVerrouillerBouton.Location = New System.Drawing.Point(29, 563)
        Me.imgVerrouillerBouton.Name = "imgVerrouillerBouton"
        Me.imgVerrouillerBouton.Size = New System.Drawing.Size(16, 16)
        Me.imgVerrouillerBouton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgVerrouillerBouton.TabIndex = 9
        Me.imgVerrouillerBouton.TabStop = False
        UltraToolTipInfo19.ToolTipText = "Double-clique pour verrouiller les boutons de raccourcis ci-dessus"
        Me.ToolTip.SetUltraToolTip(Me.imgVerrouillerBouton, UltraToolTipInfo19)
        '
        'imgDeverrouillerBouton
        '
        Me.imgDeverrouillerBouton.Image = CType(resources.GetObject("imgDeverrouillerBouton.Image"), System.Drawing.Image)
        Me.imgDeverrouillerBouton.Location = New System.Drawing.Point(29, 563)
        Me.imgDeverrouillerBouton.Name = "imgDeverrouillerBouton"
        Me.imgDeverrouillerBouton.Size = New System.Drawing.Size(16, 16)
        Me.imgDeverrouillerBouton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgDeverrouillerBouton.TabIndex = 10
        Me.imgDeverrouillerBouton.TabStop = False
        UltraToolTipInfo20.ToolTipText = "Double-clique pour déverrouiller les boutons de raccourcis ci-dessus"
        Me.ToolTip.SetUltraToolTip(Me.imgDeverrouillerBouton, UltraToolTipInfo20)
        Me.imgDeverrouillerBouton.Visible = False
        '
        'UltraPictureBox3
        '
        Me.UltraPictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.Image = CType(resources.GetObject("UltraPictureBox3.Image"), System.Drawing.Image)
        Me.UltraPictureBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraPictureBox3.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox3.TabIndex = 0
        Me.UltraPictureBox3.TabStop = False
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrorProvider.ContainerControl = Me
        '
        'imgFille
        '
        Me.imgFille.BackColor = System.Drawing.SystemColors.Window
        Me.imgFille.Image = CType(resources.GetObject("imgFille.Image"), System.Drawing.Image)
        Me.imgFille.Location = New System.Drawing.Point(90, 136)
        Me.imgFille.Name = "imgFille"
        Me.imgFille.Size = New System.Drawing.Size(13, 19)
        Me.imgFille.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFille.TabIndex = 0
        Me.imgFille.TabStop = False
        '
        'imgGarcon
        '
        Me.imgGarcon.BackColor = System.Drawing.SystemColors.Window
        Me.imgGarcon.Image = CType(resources.GetObject("imgGarcon.Image"), System.Drawing.Image)
        Me.imgGarcon.Location = New System.Drawing.Point(90, 137)
        Me.imgGarcon.Name = "imgGarcon"
        Me.imgGarcon.Size = New System.Drawing.Size(13, 19)
        Me.imgGarcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgGarcon.TabIndex = 0
        Me.imgGarcon.TabStop = False
        '
        'UltraTabControl1
        '
        Appearance165.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance165.BackColor2 = System.Drawing.Color.LightSalmon
        Appearance165.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance165.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.UltraTabControl1.ActiveTabAppearance = Appearance165
        Me.UltraTabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance166.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance166.BorderColor = System.Drawing.Color.LightGray
        Me.UltraTabControl1.Appearance = Appearance166
        Me.UltraTabControl1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Appearance167.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance167.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.UltraTabControl1.ClientAreaAppearance = Appearance167
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.UltraTabControl1.Size = New System.Drawing.Size(200, 100)
        Me.UltraTabControl1.TabIndex = 0
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(196, 77)
        '
        'lblHote_Id
        '
        Me.lblHote_Id.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHote_Id.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblHote_Id.Location = New System.Drawing.Point(140, 561)
        Me.lblHote_Id.Name = "lblHote_Id"
        Me.lblHote_Id.Size = New System.Drawing.Size(151, 18)
        Me.lblHote_Id.TabIndex = 11
        Me.lblHote_Id.Text = "hote_id"
        Me.lblHote_Id.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.xgrpControlBarre)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(708, 552)
        '
        'tabHote
        '
        Appearance332.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance332.BackColor2 = System.Drawing.Color.WhiteSmoke
        Appearance332.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance332.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance332.BorderColor2 = System.Drawing.Color.Transparent
        Appearance332.BorderColor3DBase = System.Drawing.Color.Transparent
        Appearance332.ForeColor = System.Drawing.Color.Black
        Me.tabHote.ActiveTabAppearance = Appearance332
        Appearance333.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance333.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance333.BorderColor2 = System.Drawing.Color.Silver
        Appearance333.FontData.Name = "Verdana"
        Me.tabHote.Appearance = Appearance333
        Me.tabHote.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance334.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance334.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance334.BorderColor = System.Drawing.Color.Silver
        Me.tabHote.ClientAreaAppearance = Appearance334
        Me.tabHote.Controls.Add(Me.tabPageConfiguration)
        Me.tabHote.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabHote.Controls.Add(Me.tabPageSelf)
        Me.tabHote.Controls.Add(Me.tabPageReservation)
        Me.tabHote.Controls.Add(Me.tabPageRetards)
        Me.tabHote.Controls.Add(Me.tabPageAcces)
        Me.tabHote.Controls.Add(Me.tabPageCle)
        Me.tabHote.Controls.Add(Me.tabPagePhotocopie)
        Me.tabHote.Controls.Add(Me.tabPageCafeteria)
        Me.tabHote.Controls.Add(Me.tabPageIdentite)
        Me.tabHote.Controls.Add(Me.tabPageBail)
        Me.tabHote.Controls.Add(Me.tabPageArticleAVendre)
        Me.tabHote.Controls.Add(Me.tabPageSondage)
        Me.tabHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabHote.InterTabSpacing = New Infragistics.Win.DefaultableInteger(0)
        Me.tabHote.Location = New System.Drawing.Point(304, -1)
        Me.tabHote.MinTabWidth = 60
        Me.tabHote.Name = "tabHote"
        Appearance121.FontData.BoldAsString = "True"
        Appearance121.FontData.Name = "Tahoma"
        Me.tabHote.SelectedTabAppearance = Appearance121
        Me.tabHote.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.xgrpControlBarre})
        Me.tabHote.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabHote.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabHote.Size = New System.Drawing.Size(708, 580)
        Me.tabHote.SpaceAfterTabs = New Infragistics.Win.DefaultableInteger(0)
        Me.tabHote.SpaceBeforeTabs = New Infragistics.Win.DefaultableInteger(0)
        Me.tabHote.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Me.tabHote.TabButtonStyle = Infragistics.Win.UIElementButtonStyle.ButtonSoft
        Appearance122.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabHote.TabHeaderAreaAppearance = Appearance122
        Me.tabHote.TabIndex = 3
        Me.tabHote.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.ScrollingHasButtons
        UltraTab11.Key = "Identite"
        UltraTab11.TabPage = Me.tabPageIdentite
        UltraTab11.Text = "Général"
        UltraTab11.ToolTipText = "Active les onglets ""Informations générales"""
        UltraTab16.Key = "Configuration"
        UltraTab16.TabPage = Me.tabPageConfiguration
        UltraTab16.Text = "Configuration"
        UltraTab16.ToolTipText = "Active les onglets ""Configuration""  (Oppositions, Quotas, Majorations, RIB, ...)"
        UltraTab17.Key = "Self"
        UltraTab17.TabPage = Me.tabPageSelf
        UltraTab17.Text = "Self"
        UltraTab17.ToolTipText = "Active les onglets ""Self""  (Historiques passages, Tarif, Profil, ...)"
        UltraTab18.Key = "Reservation"
        UltraTab18.TabPage = Me.tabPageReservation
        UltraTab18.Text = "Réservations"
        UltraTab18.ToolTipText = "Active les onglets ""Réservations de repas"""
        UltraTab19.Key = "Cafeteria"
        UltraTab19.TabPage = Me.tabPageCafeteria
        UltraTab19.Text = "Cafétéria"
        UltraTab19.ToolTipText = "Active les onglets ""Cafétéria"""
        UltraTab20.Key = "Retards"
        UltraTab20.TabPage = Me.tabPageRetards
        UltraTab20.Text = "Retards"
        UltraTab20.ToolTipText = "Active les onglets ""Retards"""
        UltraTab21.Key = "Cles"
        UltraTab21.TabPage = Me.tabPageCle
        UltraTab21.Text = "Clés"
        UltraTab21.ToolTipText = "active les onglets ""Gestion des clés détenues"""
        UltraTab22.Key = "Acces"
        UltraTab22.TabPage = Me.tabPageAcces
        UltraTab22.Text = "Accès"
        UltraTab22.ToolTipText = "Active les onglets ""Accès""  (Historiques des accès, Droits, ...)"
        UltraTab23.Key = "Photocopies"
        UltraTab23.TabPage = Me.tabPagePhotocopie
        UltraTab23.Text = "Photocopies"
        UltraTab23.ToolTipText = "active les onglets ""Photocopies"" (Historique, Tarifs, Profil, ...)"
        UltraTab24.Key = "Baux"
        UltraTab24.TabPage = Me.tabPageBail
        UltraTab24.Text = "Baux"
        UltraTab25.Key = "ArticleAVendre"
        UltraTab25.TabPage = Me.tabPageArticleAVendre
        UltraTab25.Text = "Articles"
        UltraTab26.Key = "Sondage"
        UltraTab26.TabPage = Me.tabPageSondage
        UltraTab26.Text = "Sondages"
        Me.tabHote.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab11, UltraTab16, UltraTab17, UltraTab18, UltraTab19, UltraTab20, UltraTab21, UltraTab22, UltraTab23, UltraTab24, UltraTab25, UltraTab26})
        Me.tabHote.TabSize = New System.Drawing.Size(0, 28)
        Me.tabHote.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio
        '
        'lnkModifTarif
        '
        Me.lnkModifTarif.AutoSize = True
        Me.lnkModifTarif.BackColor = System.Drawing.Color.Transparent
        Me.lnkModifTarif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkModifTarif.Location = New System.Drawing.Point(12, 375)
        Me.lnkModifTarif.Name = "lnkModifTarif"
        Me.lnkModifTarif.Size = New System.Drawing.Size(79, 13)
        Me.lnkModifTarif.TabIndex = 12
        Me.lnkModifTarif.TabStop = True
        Me.lnkModifTarif.Tag = "True"
        Me.lnkModifTarif.Text = "Modifier le tarif"
        Me.lnkModifTarif.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkModifTarif.Visible = False
        '
        'frmHote
        '
        Me.AcceptButton = Me.cmdValiderHote
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.cmdAnnulerHote
        Me.ClientSize = New System.Drawing.Size(1020, 610)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmHote"
        Me.Text = "Gestion des élèves"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.tabPageGeneral2.ResumeLayout(False)
        Me.tabPageEvenement.ResumeLayout(False)
        CType(Me.UltraPictureBox22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriodeEventFiche.ResumeLayout(False)
        Me.tabPageInfosFiche.ResumeLayout(False)
        CType(Me.imgTitreIdentiteInfosFiche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.imgDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPlanning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPhotocop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCasParticulier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgQuota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCafet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgClef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgOpposition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAide, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSelf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgReservation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAcces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMajoration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTitreRecap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPresent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotPresent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotCasParticulier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotClef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotAide, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotMajoration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotPlanning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotQuota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotOpposition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotAcces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotPhotocop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotCafet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotReservation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctrlHoteEmail.ResumeLayout(False)
        Me.tabPageConfigurationOpposition.ResumeLayout(False)
        CType(Me.UltraPictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfigurationQuota.ResumeLayout(False)
        CType(Me.UltraPictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        CType(Me.UltraPictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfigurationPlanning.ResumeLayout(False)
        Me.tabPageConfigurationPlanning.PerformLayout()
        CType(Me.optPresenceAbsence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraPictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calPlanningPresence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfigurationRib.ResumeLayout(False)
        Me.tabPageConfigurationMessage.ResumeLayout(False)
        CType(Me.UltraPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.UltraPictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraPictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAccesWeb.ResumeLayout(False)
        Me.grpAccesWeb.PerformLayout()
        CType(Me.imgEspaceNumDataEnvoye, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEspaceNumMailEnvoye, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEspaceNumMdpModifie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEspaceNumAutorise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEspaceNumMailValide, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEspaceNumConfigMailTraiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageIdentite.ResumeLayout(False)
        CType(Me.UltraPictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGeneral.ResumeLayout(False)
        Me.tabPageConfiguration.ResumeLayout(False)
        CType(Me.UltraPictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfiguration.ResumeLayout(False)
        CType(Me.xgrpControlBarre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xgrpControlBarre.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel2.ResumeLayout(False)
        Me.ContextMenuPendule.ResumeLayout(False)
        CType(Me.xgrpSoldeRepas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xgrpSoldeRepas.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.PerformLayout()
        Me.pnlTarifSelf.ResumeLayout(False)
        Me.pnlSoldeRepas.ResumeLayout(False)
        Me.pnlPhoto.ResumeLayout(False)
        CType(Me.imgPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAlertOpposition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAlertPerime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAlertBloque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBoutons.ResumeLayout(False)
        CType(Me.grpFiche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFiche.ResumeLayout(False)
        Me.grpFiche.PerformLayout()
        CType(Me.imgAlertOppositionFutur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBiometrieKo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBiometrieOk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHote.ResumeLayout(False)
        Me.pnlHote.PerformLayout()
        CType(Me.imgPanier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtNaissance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEleSexe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtCarteExpiration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtElePre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDivision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEleNom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRegime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgReinitBouton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgVerrouillerBouton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDeverrouillerBouton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraPictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFille, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgGarcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        CType(Me.tabHote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHote.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
