Partial Class frmEtab
    Inherits VELRELIA.Forms.FormTS

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEtab))
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("genereIBAN")
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.pnlIdentiteBancaire.Size = New System.Drawing.Size(248, 452)
        Me.pnlIdentiteBancaire.TabIndex = 3
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance24
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(66, 401)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(41, 21)
        Me.UltraLabel2.TabIndex = 9
        Me.UltraLabel2.Text = "€, $ ..."
        Me.txtBdfGuichet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance36.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance36.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtBdfGuichet.Appearance = Appearance36
        Me.txtBdfGuichet.AutoSize = False
        Me.txtBdfGuichet.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.String
        Me.txtBdfGuichet.InputMask = "nnnnn"
        Me.txtBdfGuichet.Location = New System.Drawing.Point(3, 147)
        Me.txtBdfGuichet.Name = "txtBdfGuichet"
        Me.txtBdfGuichet.Size = New System.Drawing.Size(239, 22)
        Me.txtBdfGuichet.TabIndex = 6
        Me.txtBdfGuichet.Text = "12345"
        Me.txtBdfRemet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Appearance58.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance58.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance58.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtBdfRemet.Appearance = Appearance58
        Me.txtBdfRemet.AutoSize = False
        Me.txtBdfRemet.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.String
        Me.txtBdfRemet.InputMask = "aaaa"
        Me.txtBdfRemet.Location = New System.Drawing.Point(3, 126)
        Me.txtBdfRemet.Name = "txtBdfRemet"
        Me.txtBdfRemet.Size = New System.Drawing.Size(239, 22)
        Me.txtBdfRemet.TabIndex = 5
        Me.txtBdfRemet.Text = "A123"
        Me.txtNumNne.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance67.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance67.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtNumNne.Appearance = Appearance67
        Me.txtNumNne.AutoSize = False
        Me.txtNumNne.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.String
        Me.txtNumNne.InputMask = "nnn nnn"
        Me.txtNumNne.Location = New System.Drawing.Point(3, 168)
        Me.txtNumNne.Name = "txtNumNne"
        Me.txtNumNne.Size = New System.Drawing.Size(239, 22)
        Me.txtNumNne.TabIndex = 7
        Me.txtNumNne.Text = "123 456"
        Me.txtNumTresor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtNumTresor.Appearance = Appearance1
        Me.txtNumTresor.AutoSize = False
        Appearance91.Image = CType(resources.GetObject("Appearance90.Image"), Object)
        EditorButton1.Appearance = Appearance91
        EditorButton1.Key = "genereIBAN"
        Me.txtNumTresor.ButtonsRight.Add(EditorButton1)
        Me.txtNumTresor.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.String
        Me.txtNumTresor.InputMask = "aaaaa aaaaa aaaaaaaaaaa aa"
        Me.txtNumTresor.Location = New System.Drawing.Point(3, 84)
        Me.txtNumTresor.Name = "txtNumTresor"
        Me.txtNumTresor.Size = New System.Drawing.Size(239, 22)
        Me.txtNumTresor.TabIndex = 3
        Me.txtNumTresor.Text = "12345 12345 1234567890A 12"
        Me.ToolTip.SetToolTip(Me.txtNumTresor, "Cliquez sur le bouton pour générer le code IBAN à partir du RIB.")
        Me.txtNomRemet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance70.BackColor = System.Drawing.SystemColors.Window
        Appearance70.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance70.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance70.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtNomRemet.Appearance = Appearance70
        Me.txtNomRemet.BackColor = System.Drawing.SystemColors.Window
        Me.txtNomRemet.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtNomRemet.Location = New System.Drawing.Point(3, 63)
        Me.txtNomRemet.MaxLength = 40
        Me.txtNomRemet.Name = "txtNomRemet"
        Me.txtNomRemet.Size = New System.Drawing.Size(239, 22)
        Me.txtNomRemet.TabIndex = 2
        Me.txtNomRemet.Text = "Nom Remettant"
        Me.txtComptable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance71.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance71.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtComptable.Appearance = Appearance71
        Me.txtComptable.BackColor = System.Drawing.SystemColors.Window
        Me.txtComptable.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtComptable.Location = New System.Drawing.Point(3, 32)
        Me.txtComptable.MaxLength = 40
        Me.txtComptable.Name = "txtComptable"
        Me.txtComptable.Size = New System.Drawing.Size(239, 22)
        Me.txtComptable.TabIndex = 1
        Me.txtComptable.Text = "Nom Comptable"
        Me.txtLibTresor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Appearance87.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance87.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance87.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtLibTresor.Appearance = Appearance87
        Me.txtLibTresor.BackColor = System.Drawing.SystemColors.Window
        Me.txtLibTresor.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtLibTresor.Location = New System.Drawing.Point(3, 105)
        Me.txtLibTresor.MaxLength = 50
        Me.txtLibTresor.Name = "txtLibTresor"
        Me.txtLibTresor.Size = New System.Drawing.Size(239, 22)
        Me.txtLibTresor.TabIndex = 4
        Me.txtLibTresor.Text = "Libellé Trésor/Banque"
        Me.txtOrdonat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtOrdonat.Appearance = Appearance14
        Me.txtOrdonat.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrdonat.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtOrdonat.Location = New System.Drawing.Point(3, 11)
        Me.txtOrdonat.MaxLength = 40
        Me.txtOrdonat.Name = "txtOrdonat"
        Me.txtOrdonat.Size = New System.Drawing.Size(239, 22)
        Me.txtOrdonat.TabIndex = 0
        Me.txtOrdonat.Text = "Nom Ordonnateur"
        Appearance84.BackColor = System.Drawing.SystemColors.Window
        Appearance84.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance84.FontData.BoldAsString = "False"
        Appearance84.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance84.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance84.TextHAlignAsString = "Right"
        Me.txtMaxPrelevement.Appearance = Appearance84
        Me.txtMaxPrelevement.AutoSize = False
        Me.txtMaxPrelevement.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Integer
        Me.txtMaxPrelevement.InputMask = "nnnn"
        Me.txtMaxPrelevement.Location = New System.Drawing.Point(3, 400)
        Me.txtMaxPrelevement.Name = "txtMaxPrelevement"
        Me.txtMaxPrelevement.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMaxPrelevement.Size = New System.Drawing.Size(59, 22)
        Me.txtMaxPrelevement.TabIndex = 8
        Me.txtMaxPrelevement.Text = "9999"
        Appearance37.ForeColor = System.Drawing.Color.Black
        Appearance37.ForeColorDisabled = System.Drawing.Color.Black
        Appearance37.TextHAlignAsString = "Left"
        Appearance37.TextVAlignAsString = "Middle"
        Me.lblTitreNumNne.Appearance = Appearance37
        Me.lblTitreNumNne.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNumNne.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreNumNne.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNumNne.Location = New System.Drawing.Point(177, 195)
        Me.lblTitreNumNne.Name = "lblTitreNumNne"
        Me.lblTitreNumNne.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreNumNne.TabIndex = 10
        Me.lblTitreNumNne.Text = "Numéro National Emetteur (NNE)"
        Me.ToolTip.SetToolTip(Me.lblTitreNumNne, "Exemple : 436 517")
        Appearance40.ForeColor = System.Drawing.Color.Black
        Appearance40.ForeColorDisabled = System.Drawing.Color.Black
        Appearance40.TextHAlignAsString = "Left"
        Appearance40.TextVAlignAsString = "Middle"
        Me.lblTitreBdfRemet.Appearance = Appearance40
        Me.lblTitreBdfRemet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBdfRemet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBdfRemet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBdfRemet.Location = New System.Drawing.Point(177, 153)
        Me.lblTitreBdfRemet.Name = "lblTitreBdfRemet"
        Me.lblTitreBdfRemet.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreBdfRemet.TabIndex = 8
        Me.lblTitreBdfRemet.Text = "Code Remettant BDF"
        Me.ToolTip.SetToolTip(Me.lblTitreBdfRemet, "Exemple : A457")
        Appearance41.ForeColor = System.Drawing.Color.Black
        Appearance41.ForeColorDisabled = System.Drawing.Color.Black
        Appearance41.TextHAlignAsString = "Left"
        Appearance41.TextVAlignAsString = "Middle"
        Me.lblTitreBdfGuichet.Appearance = Appearance41
        Me.lblTitreBdfGuichet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBdfGuichet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBdfGuichet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBdfGuichet.Location = New System.Drawing.Point(177, 174)
        Me.lblTitreBdfGuichet.Name = "lblTitreBdfGuichet"
        Me.lblTitreBdfGuichet.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreBdfGuichet.TabIndex = 9
        Me.lblTitreBdfGuichet.Text = "Code Guichet BDF"
        Me.ToolTip.SetToolTip(Me.lblTitreBdfGuichet, "Exemple : 00168")
        Appearance42.ForeColor = System.Drawing.Color.Black
        Appearance42.ForeColorDisabled = System.Drawing.Color.Black
        Appearance42.TextHAlignAsString = "Left"
        Appearance42.TextVAlignAsString = "Middle"
        Me.lblTitreNumTresor.Appearance = Appearance42
        Me.lblTitreNumTresor.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNumTresor.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreNumTresor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNumTresor.Location = New System.Drawing.Point(177, 111)
        Me.lblTitreNumTresor.Name = "lblTitreNumTresor"
        Me.lblTitreNumTresor.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreNumTresor.TabIndex = 6
        Me.lblTitreNumTresor.Text = "Numéro de compte Trésor/Banque"
        Me.ToolTip.SetToolTip(Me.lblTitreNumTresor, "Numéro de compte Trésor Public pour les établissements publics" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Numéro de compte Bancaire normal pour les éta" & _
                "blissements privés" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Exemple : 10071 45000 00001BC0494 67")
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreLibTresor.Appearance = Appearance2
        Me.lblTitreLibTresor.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLibTresor.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreLibTresor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLibTresor.Location = New System.Drawing.Point(177, 132)
        Me.lblTitreLibTresor.Name = "lblTitreLibTresor"
        Me.lblTitreLibTresor.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreLibTresor.TabIndex = 7
        Me.lblTitreLibTresor.Text = "Libellé du compte Trésor/Banque"
        Me.ToolTip.SetToolTip(Me.lblTitreLibTresor, "Exemple : Agent comptable COLLEGE DES TILLEULS")
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreNomRemet.Appearance = Appearance3
        Me.lblTitreNomRemet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNomRemet.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreNomRemet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNomRemet.Location = New System.Drawing.Point(177, 90)
        Me.lblTitreNomRemet.Name = "lblTitreNomRemet"
        Me.lblTitreNomRemet.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreNomRemet.TabIndex = 5
        Me.lblTitreNomRemet.Text = "Nom du Remettant"
        Me.ToolTip.SetToolTip(Me.lblTitreNomRemet, "Généralement, le nom de l'établissement." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Exemple : COLLEGE DES TILLEULS")
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreOrdonat.Appearance = Appearance4
        Me.lblTitreOrdonat.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreOrdonat.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreOrdonat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreOrdonat.Location = New System.Drawing.Point(177, 38)
        Me.lblTitreOrdonat.Name = "lblTitreOrdonat"
        Me.lblTitreOrdonat.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreOrdonat.TabIndex = 2
        Me.lblTitreOrdonat.Text = "Nom de l'Ordonnateur"
        Me.ToolTip.SetToolTip(Me.lblTitreOrdonat, "Le nom du responsable de l'établissement (proviseur, directeur)")
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreComptable.Appearance = Appearance5
        Me.lblTitreComptable.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreComptable.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreComptable.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreComptable.Location = New System.Drawing.Point(177, 59)
        Me.lblTitreComptable.Name = "lblTitreComptable"
        Me.lblTitreComptable.Size = New System.Drawing.Size(204, 17)
        Me.lblTitreComptable.TabIndex = 4
        Me.lblTitreComptable.Text = "Nom de l'Agent Comptable"
        Appearance6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreBancaire.Appearance = Appearance6
        Me.lblTitreBancaire.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBancaire.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBancaire.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBancaire.Location = New System.Drawing.Point(166, 15)
        Me.lblTitreBancaire.Name = "lblTitreBancaire"
        Me.lblTitreBancaire.Size = New System.Drawing.Size(264, 18)
        Me.lblTitreBancaire.TabIndex = 1
        Me.lblTitreBancaire.Text = "Identité Bancaire"
        Me.imgBanque.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgBanque.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgBanque.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgBanque.Image = CType(resources.GetObject("imgBanque.Image"), Object)
        Me.imgBanque.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgBanque.Location = New System.Drawing.Point(0, 0)
        Me.imgBanque.Name = "imgBanque"
        Me.imgBanque.Size = New System.Drawing.Size(158, 479)
        Me.imgBanque.TabIndex = 0
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance8
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(177, 421)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(204, 30)
        Me.UltraLabel1.TabIndex = 12
        Me.UltraLabel1.Text = "Maximum autorisé pour les ordres de prélèvements sur le Kiosk LorbeVo"
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(20, 16)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(352, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Configuration des Établissements"
        Me.BoutonsEtab.Ajout = True
        Me.BoutonsEtab.AjoutEnabled = True
        Me.BoutonsEtab.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsEtab.Cancel = False
        Me.BoutonsEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsEtab.Location = New System.Drawing.Point(703, 75)
        Me.BoutonsEtab.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ValeurParDefaut
        Me.BoutonsEtab.Modification = True
        Me.BoutonsEtab.ModificationEnabled = True
        Me.BoutonsEtab.Name = "BoutonsEtab"
        Me.BoutonsEtab.Size = New System.Drawing.Size(78, 100)
        Me.BoutonsEtab.Suppression = True
        Me.BoutonsEtab.SuppressionEnabled = True
        Me.BoutonsEtab.TabIndex = 1
        Me.BoutonsEtab.TextAjouter = "Ajouter"
        Me.BoutonsEtab.TextAnnuler = "Annuler"
        Me.BoutonsEtab.TextModifier = "Modifier"
        Me.BoutonsEtab.TextSupprimer = "Supprimer"
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(703, 194)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 2
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(366, 18)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(318, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        Appearance7.FontData.Name = "Tahoma"
        Me.tabEtab.Appearance = Appearance7
        Me.tabEtab.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabEtab.ClientAreaAppearance = Appearance9
        Me.tabEtab.Controls.Add(Me.tabPageEtab)
        Me.tabEtab.Controls.Add(Me.tabPageConfig)
        Me.tabEtab.Controls.Add(Me.tabPageBancaire)
        Me.tabEtab.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabEtab.Location = New System.Drawing.Point(15, 58)
        Me.tabEtab.MinTabWidth = 140
        Me.tabEtab.Name = "tabEtab"
        Appearance11.FontData.BoldAsString = "True"
        Me.tabEtab.SelectedTabAppearance = Appearance11
        Me.tabEtab.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabEtab.ShowPartialTabs = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabEtab.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabEtab.Size = New System.Drawing.Size(669, 505)
        Me.tabEtab.TabIndex = 2
        UltraTab1.Key = "0"
        UltraTab1.TabPage = Me.tabPageEtab
        UltraTab1.Text = "Etablissement"
        UltraTab2.Key = "1"
        UltraTab2.TabPage = Me.tabPageConfig
        UltraTab2.Text = "Configuration générale"
        UltraTab3.Key = "2"
        UltraTab3.TabPage = Me.tabPageBancaire
        UltraTab3.Text = "Identité Bancaire"
        Me.tabEtab.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tabEtab.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(665, 479)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(562, 245)
        Me.UltraTabSharedControlsPage4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage4.Name = "UltraTabSharedControlsPage4"
        Me.UltraTabSharedControlsPage4.Size = New System.Drawing.Size(274, 325)
        Me.ToolTip.AutoPopDelay = 20000
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.ReshowDelay = 100
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance10
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(177, 449)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(204, 30)
        Me.UltraLabel3.TabIndex = 13
        Me.UltraLabel3.Text = "Pour les Droits Constatés, créditer la créance non soldée la plus ancienne"
        Me.ToolTip.SetToolTip(Me.UltraLabel3, "En cochant cette case, les encaissements faits sur le Kiosk pour" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "payer les forfaits seront impactés s" & _
                "ur la créance la plus ancienne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "non soldée et non au contentieux.")
        Me.chkEncaissElretraCreancePlusAncienne.AutoSize = True
        Me.chkEncaissElretraCreancePlusAncienne.Location = New System.Drawing.Point(3, 433)
        Me.chkEncaissElretraCreancePlusAncienne.Name = "chkEncaissElretraCreancePlusAncienne"
        Me.chkEncaissElretraCreancePlusAncienne.Size = New System.Drawing.Size(15, 14)
        Me.chkEncaissElretraCreancePlusAncienne.TabIndex = 125
        Me.ToolTip.SetToolTip(Me.chkEncaissElretraCreancePlusAncienne, "En cochant cette case, les encaissements faits sur le Kiosk pour" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "payer les forfaits seront impactés s" & _
                "ur la créance la plus ancienne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "non soldée et non au contentieux.")
        Me.chkEncaissElretraCreancePlusAncienne.UseVisualStyleBackColor = True
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmEtab"
        Me.Text = "Configuration des établissements"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageEtab.ResumeLayout(False)
        Me.tabPageEtab.PerformLayout()
        CType(Me.grpLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLogo.ResumeLayout(False)
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAffichage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAffichage.ResumeLayout(False)
        Me.grpAffichage.PerformLayout()
        CType(Me.txtEtabInfos_Couleur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEtabInfos_Couleur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xgrpAutreInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xgrpAutreInfo.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.pnlAutreInfo.ResumeLayout(False)
        Me.pnlAutreInfo.PerformLayout()
        CType(Me.grpAdministratif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAdministratif.ResumeLayout(False)
        Me.grpAdministratif.PerformLayout()
        CType(Me.txtAcademie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDepartement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumEtab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode2p5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFonction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFonction.ResumeLayout(False)
        Me.grpFonction.PerformLayout()
        CType(Me.txtNomGestion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFctDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNomDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFctGestion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFctAutre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNomAutre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCoordonnee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCoordonnee.ResumeLayout(False)
        Me.grpCoordonnee.PerformLayout()
        CType(Me.txtWeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCodePays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVille, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfig.ResumeLayout(False)
        Me.tabPageConfig.PerformLayout()
        Me.pnlConfig.ResumeLayout(False)
        Me.pnlConfig.PerformLayout()
        CType(Me.optPorteOuverte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptEtabConfig_Nb_Jours_Archive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCarte.ResumeLayout(False)
        Me.grpCarte.PerformLayout()
        CType(Me.cboEtabConfig_Codage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAcces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAcces.ResumeLayout(False)
        CType(Me.grpJOuvres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJOuvres.ResumeLayout(False)
        Me.tabPageBancaire.ResumeLayout(False)
        Me.grpIdentiteBancaireSepa.ResumeLayout(False)
        Me.grpIdentiteBancaireEtabTeneurCompte.ResumeLayout(False)
        Me.pnlIdentiteBancaireEtabTeneurCompte.ResumeLayout(False)
        Me.pnlIdentiteBancaireEtabTeneurCompte.PerformLayout()
        CType(Me.cboEtabTeneurCompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIdentiteBancaireSepa.ResumeLayout(False)
        Me.pnlIdentiteBancaireSepa.PerformLayout()
        CType(Me.cboTypeCompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIdentiteBancaire.ResumeLayout(False)
        Me.pnlIdentiteBancaire.PerformLayout()
        CType(Me.txtNomRemet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComptable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLibTresor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabEtab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEtab.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
