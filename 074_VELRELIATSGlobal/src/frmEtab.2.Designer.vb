Partial Public Class frmEtab
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "    

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()

        'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form

        
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim micro1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim micro2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim micro3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEtab))
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        '
        'lblTitreFctDirection
        '
        Me.lblTitreFctDirection.Size = New System.Drawing.Size(69, 20)
        Me.lblTitreFctDirection.TabIndex = 0
        Me.lblTitreFctDirection.Text = "Direction"
        '
        'lblTitreNomGestion
        '
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreNomGestion.Appearance = Appearance1
        Me.lblTitreNomGestion.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNomGestion.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNomGestion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNomGestion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNomGestion.Location = New System.Drawing.Point(19, 89)
        Me.lblTitreNomGestion.Name = "lblTitreNomGestion"
        Me.lblTitreNomGestion.Size = New System.Drawing.Size(69, 20)
        Me.lblTitreNomGestion.TabIndex = 0
        Me.lblTitreNomGestion.Text = "Nom"
        '
        'lblTitreNomAutre
        '
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreNomAutre.Appearance = Appearance2
        Me.lblTitreNomAutre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNomAutre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNomAutre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNomAutre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNomAutre.Location = New System.Drawing.Point(19, 138)
        Me.lblTitreNomAutre.Name = "lblTitreNomAutre"
        Me.lblTitreNomAutre.Size = New System.Drawing.Size(69, 20)
        Me.lblTitreNomAutre.TabIndex = 0
        Me.lblTitreNomAutre.Text = "Nom"
        '
        'lblTitreFctGestion
        '
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreFctGestion.Appearance = Appearance3
        Me.lblTitreFctGestion.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFctGestion.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreFctGestion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreFctGestion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFctGestion.Location = New System.Drawing.Point(19, 68)
        Me.lblTitreFctGestion.Name = "lblTitreFctGestion"
        Me.lblTitreFctGestion.Size = New System.Drawing.Size(69, 20)
        Me.lblTitreFctGestion.TabIndex = 0
        Me.lblTitreFctGestion.Text = "Gestion"
        '
        'lblTitreFctAutre
        '
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreFctAutre.Appearance = Appearance4
        Me.lblTitreFctAutre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFctAutre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreFctAutre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreFctAutre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFctAutre.Location = New System.Drawing.Point(19, 117)
        Me.lblTitreFctAutre.Name = "lblTitreFctAutre"
        Me.lblTitreFctAutre.Size = New System.Drawing.Size(69, 20)
        Me.lblTitreFctAutre.TabIndex = 0
        Me.lblTitreFctAutre.Text = "Autres"
        '
        'txtNomDirection
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtNomDirection.Appearance = Appearance5
        Me.txtNomDirection.BackColor = System.Drawing.SystemColors.Window
        Me.txtNomDirection.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtNomDirection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtNomDirection.Location = New System.Drawing.Point(101, 36)
        Me.txtNomDirection.MaxLength = 20
        Me.txtNomDirection.Name = "txtNomDirection"
        Me.txtNomDirection.Size = New System.Drawing.Size(211, 22)
        Me.txtNomDirection.TabIndex = 2
        Me.txtNomDirection.Text = "Nom Direction"
        '
        'txtFctGestion
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtFctGestion.Appearance = Appearance6
        Me.txtFctGestion.BackColor = System.Drawing.SystemColors.Window
        Me.txtFctGestion.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtFctGestion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFctGestion.Location = New System.Drawing.Point(101, 64)
        Me.txtFctGestion.MaxLength = 30
        Me.txtFctGestion.Name = "txtFctGestion"
        Me.txtFctGestion.Size = New System.Drawing.Size(211, 22)
        Me.txtFctGestion.TabIndex = 3
        Me.txtFctGestion.Text = "Fonction Gestion"
        '
        'txtFctAutre
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtFctAutre.Appearance = Appearance7
        Me.txtFctAutre.BackColor = System.Drawing.SystemColors.Window
        Me.txtFctAutre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtFctAutre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFctAutre.Location = New System.Drawing.Point(101, 113)
        Me.txtFctAutre.MaxLength = 30
        Me.txtFctAutre.Name = "txtFctAutre"
        Me.txtFctAutre.Size = New System.Drawing.Size(211, 22)
        Me.txtFctAutre.TabIndex = 5
        Me.txtFctAutre.Text = "Fonction Autre"
        '
        'txtNomAutre
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtNomAutre.Appearance = Appearance8
        Me.txtNomAutre.BackColor = System.Drawing.SystemColors.Window
        Me.txtNomAutre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtNomAutre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtNomAutre.Location = New System.Drawing.Point(101, 134)
        Me.txtNomAutre.MaxLength = 20
        Me.txtNomAutre.Name = "txtNomAutre"
        Me.txtNomAutre.Size = New System.Drawing.Size(211, 22)
        Me.txtNomAutre.TabIndex = 6
        Me.txtNomAutre.Text = "Nom Autre"
        '
        'lblTitreNomDirection
        '
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreNomDirection.Appearance = Appearance9
        Me.lblTitreNomDirection.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNomDirection.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNomDirection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNomDirection.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNomDirection.Location = New System.Drawing.Point(19, 38)
        Me.lblTitreNomDirection.Name = "lblTitreNomDirection"
        Me.lblTitreNomDirection.Size = New System.Drawing.Size(69, 20)
        Me.lblTitreNomDirection.TabIndex = 0
        Me.lblTitreNomDirection.Text = "Nom"
        '
        'grpCoordonnee
        '
        Me.grpCoordonnee.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpCoordonnee.Controls.Add(Me.txtWeb)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreWeb)
        Me.grpCoordonnee.Controls.Add(Me.txtCodePays)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreCodePays)
        Me.grpCoordonnee.Controls.Add(Me.txtNom)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreFax)
        Me.grpCoordonnee.Controls.Add(Me.txtCp)
        Me.grpCoordonnee.Controls.Add(Me.txtAdr1)
        Me.grpCoordonnee.Controls.Add(Me.txtTel)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreTel)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreNom)
        Me.grpCoordonnee.Controls.Add(Me.txtMail)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreAdr)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreNote)
        Me.grpCoordonnee.Controls.Add(Me.txtAdr2)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreMail)
        Me.grpCoordonnee.Controls.Add(Me.lblTitreCpVille)
        Me.grpCoordonnee.Controls.Add(Me.txtNote)
        Me.grpCoordonnee.Controls.Add(Me.txtFax)
        Me.grpCoordonnee.Controls.Add(Me.txtVille)
        Me.grpCoordonnee.Controls.Add(Me.cmdIdem)
        Me.grpCoordonnee.Enabled = False
        Me.grpCoordonnee.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCoordonnee.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpCoordonnee.Location = New System.Drawing.Point(15, 21)
        Me.grpCoordonnee.Name = "grpCoordonnee"
        Me.grpCoordonnee.Size = New System.Drawing.Size(294, 379)
        Me.grpCoordonnee.TabIndex = 1
        '
        'txtWeb
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtWeb.Appearance = Appearance10
        Me.txtWeb.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeb.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtWeb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtWeb.Location = New System.Drawing.Point(75, 190)
        Me.txtWeb.MaxLength = 150
        Me.txtWeb.Name = "txtWeb"
        Me.txtWeb.Size = New System.Drawing.Size(207, 22)
        Me.txtWeb.TabIndex = 10
        Me.txtWeb.Text = "Site web"
        '
        'lblTitreWeb
        '
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreWeb.Appearance = Appearance11
        Me.lblTitreWeb.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreWeb.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreWeb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreWeb.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreWeb.Location = New System.Drawing.Point(10, 193)
        Me.lblTitreWeb.Name = "lblTitreWeb"
        Me.lblTitreWeb.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreWeb.TabIndex = 0
        Me.lblTitreWeb.Text = "Site Web"
        '
        'txtCodePays
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCodePays.Appearance = Appearance12
        Me.txtCodePays.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodePays.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtCodePays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtCodePays.Location = New System.Drawing.Point(75, 100)
        Me.txtCodePays.MaxLength = 10
        Me.txtCodePays.Name = "txtCodePays"
        Me.txtCodePays.Size = New System.Drawing.Size(207, 22)
        Me.txtCodePays.TabIndex = 6
        Me.txtCodePays.Text = "Code pays"
        Me.txtCodePays.Visible = False
        '
        'lblTitreCodePays
        '
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreCodePays.Appearance = Appearance13
        Me.lblTitreCodePays.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCodePays.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCodePays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreCodePays.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCodePays.Location = New System.Drawing.Point(10, 100)
        Me.lblTitreCodePays.Name = "lblTitreCodePays"
        Me.lblTitreCodePays.Size = New System.Drawing.Size(65, 18)
        Me.lblTitreCodePays.TabIndex = 0
        Me.lblTitreCodePays.Text = "Code Pays"
        Me.lblTitreCodePays.Visible = False
        '
        'txtNom
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled2 = System.Drawing.Color.White
        Appearance14.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtNom.Appearance = Appearance14
        Me.txtNom.BackColor = System.Drawing.SystemColors.Window
        Me.txtNom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtNom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtNom.Location = New System.Drawing.Point(75, 16)
        Me.txtNom.MaxLength = 40
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(207, 22)
        Me.txtNom.TabIndex = 1
        Me.txtNom.Text = "Nom"
        '
        'lblTitreFax
        '
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreFax.Appearance = Appearance15
        Me.lblTitreFax.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFax.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreFax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreFax.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFax.Location = New System.Drawing.Point(10, 152)
        Me.lblTitreFax.Name = "lblTitreFax"
        Me.lblTitreFax.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreFax.TabIndex = 0
        Me.lblTitreFax.Text = "Fax."
        '
        'txtCp
        '
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance16.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance16.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCp.Appearance = Appearance16
        Me.txtCp.BackColor = System.Drawing.SystemColors.Window
        Me.txtCp.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtCp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtCp.Location = New System.Drawing.Point(75, 79)
        Me.txtCp.MaxLength = 6
        Me.txtCp.Name = "txtCp"
        Me.txtCp.Size = New System.Drawing.Size(54, 22)
        Me.txtCp.TabIndex = 4
        Me.txtCp.Text = "CP"
        '
        'txtAdr1
        '
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance17.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtAdr1.Appearance = Appearance17
        Me.txtAdr1.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdr1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtAdr1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtAdr1.Location = New System.Drawing.Point(75, 37)
        Me.txtAdr1.MaxLength = 40
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(207, 22)
        Me.txtAdr1.TabIndex = 2
        Me.txtAdr1.Text = "Adresse1"
        '
        'txtTel
        '
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance18.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTel.Appearance = Appearance18
        Me.txtTel.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtTel.InputMask = "## ## ## ## ##"
        Me.txtTel.Location = New System.Drawing.Point(75, 129)
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(207, 21)
        Me.txtTel.TabIndex = 7
        Me.txtTel.Text = "    "
        '
        'lblTitreTel
        '
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreTel.Appearance = Appearance19
        Me.lblTitreTel.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreTel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTel.Location = New System.Drawing.Point(10, 129)
        Me.lblTitreTel.Name = "lblTitreTel"
        Me.lblTitreTel.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreTel.TabIndex = 0
        Me.lblTitreTel.Text = "Tél."
        '
        'lblTitreNom
        '
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreNom.Appearance = Appearance20
        Me.lblTitreNom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNom.Location = New System.Drawing.Point(10, 18)
        Me.lblTitreNom.Name = "lblTitreNom"
        Me.lblTitreNom.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreNom.TabIndex = 0
        Me.lblTitreNom.Text = "Nom"
        '
        'txtMail
        '
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance21.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMail.Appearance = Appearance21
        Me.txtMail.BackColor = System.Drawing.SystemColors.Window
        Me.txtMail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtMail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtMail.Location = New System.Drawing.Point(75, 169)
        Me.txtMail.MaxLength = 80
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(207, 22)
        Me.txtMail.TabIndex = 9
        Me.txtMail.Text = "eMail"
        '
        'lblTitreAdr
        '
        Appearance22.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreAdr.Appearance = Appearance22
        Me.lblTitreAdr.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAdr.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAdr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreAdr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAdr.Location = New System.Drawing.Point(10, 39)
        Me.lblTitreAdr.Name = "lblTitreAdr"
        Me.lblTitreAdr.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreAdr.TabIndex = 0
        Me.lblTitreAdr.Text = "Adresse"
        '
        'lblTitreNote
        '
        Appearance23.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreNote.Appearance = Appearance23
        Me.lblTitreNote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNote.Location = New System.Drawing.Point(10, 221)
        Me.lblTitreNote.Name = "lblTitreNote"
        Me.lblTitreNote.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreNote.TabIndex = 0
        Me.lblTitreNote.Text = "Notes"
        '
        'txtAdr2
        '
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance24.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtAdr2.Appearance = Appearance24
        Me.txtAdr2.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdr2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtAdr2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtAdr2.Location = New System.Drawing.Point(75, 58)
        Me.txtAdr2.MaxLength = 40
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(207, 22)
        Me.txtAdr2.TabIndex = 3
        Me.txtAdr2.Text = "Adresse2"
        '
        'lblTitreMail
        '
        Appearance25.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreMail.Appearance = Appearance25
        Me.lblTitreMail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreMail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMail.Location = New System.Drawing.Point(10, 172)
        Me.lblTitreMail.Name = "lblTitreMail"
        Me.lblTitreMail.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreMail.TabIndex = 0
        Me.lblTitreMail.Text = "Email"
        '
        'lblTitreCpVille
        '
        Appearance26.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreCpVille.Appearance = Appearance26
        Me.lblTitreCpVille.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCpVille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCpVille.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreCpVille.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCpVille.Location = New System.Drawing.Point(10, 81)
        Me.lblTitreCpVille.Name = "lblTitreCpVille"
        Me.lblTitreCpVille.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreCpVille.TabIndex = 0
        Me.lblTitreCpVille.Text = "CP / Ville"
        '
        'txtNote
        '
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance27.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance27.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtNote.Appearance = Appearance27
        Me.txtNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtNote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtNote.Location = New System.Drawing.Point(75, 218)
        Me.txtNote.MaxLength = 50
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(207, 22)
        Me.txtNote.TabIndex = 11
        Me.txtNote.Text = "Note"
        '
        'txtFax
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance28.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance28.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtFax.Appearance = Appearance28
        Me.txtFax.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtFax.InputMask = "## ## ## ## ##"
        Me.txtFax.Location = New System.Drawing.Point(75, 149)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(207, 21)
        Me.txtFax.TabIndex = 8
        Me.txtFax.Text = "    "
        '
        'txtVille
        '
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance29.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtVille.Appearance = Appearance29
        Me.txtVille.BackColor = System.Drawing.SystemColors.Window
        Me.txtVille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtVille.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtVille.Location = New System.Drawing.Point(128, 79)
        Me.txtVille.MaxLength = 30
        Me.txtVille.Name = "txtVille"
        Me.txtVille.Size = New System.Drawing.Size(154, 22)
        Me.txtVille.TabIndex = 5
        Me.txtVille.Text = "Ville"
        '
        'cmdIdem
        '
        Me.cmdIdem.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        Me.cmdIdem.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.cmdIdem.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdIdem.Location = New System.Drawing.Point(27, 342)
        Me.cmdIdem.Name = "cmdIdem"
        Me.cmdIdem.Size = New System.Drawing.Size(249, 24)
        Me.cmdIdem.TabIndex = 13
        Me.cmdIdem.Text = "Reprendre les coordonnées de l'Établissement principal"
        Me.cmdIdem.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.lblTitreCarte)
        Me.tabPageConfig.Controls.Add(Me.lblTitreJoursOuvres)
        Me.tabPageConfig.Controls.Add(Me.lblTitreAutreInfo)
        Me.tabPageConfig.Controls.Add(Me.pnlConfig)
        Me.tabPageConfig.Enabled = False
        Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(665, 479)
        '
        'lblTitreCarte
        '
        Me.lblTitreCarte.AutoSize = True
        Me.lblTitreCarte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitreCarte.Location = New System.Drawing.Point(140, 15)
        Me.lblTitreCarte.Name = "lblTitreCarte"
        Me.lblTitreCarte.Size = New System.Drawing.Size(45, 13)
        Me.lblTitreCarte.TabIndex = 0
        Me.lblTitreCarte.Text = "Cartes"
        '
        'lblTitreJoursOuvres
        '
        Me.lblTitreJoursOuvres.AutoSize = True
        Me.lblTitreJoursOuvres.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitreJoursOuvres.Location = New System.Drawing.Point(23, 15)
        Me.lblTitreJoursOuvres.Name = "lblTitreJoursOuvres"
        Me.lblTitreJoursOuvres.Size = New System.Drawing.Size(80, 13)
        Me.lblTitreJoursOuvres.TabIndex = 0
        Me.lblTitreJoursOuvres.Text = "Jours ouvrés"
        '
        'lblTitreAutreInfo
        '
        Me.lblTitreAutreInfo.AutoSize = True
        Me.lblTitreAutreInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitreAutreInfo.Location = New System.Drawing.Point(21, 214)
        Me.lblTitreAutreInfo.Name = "lblTitreAutreInfo"
        Me.lblTitreAutreInfo.Size = New System.Drawing.Size(119, 13)
        Me.lblTitreAutreInfo.TabIndex = 0
        Me.lblTitreAutreInfo.Text = "Autres informations"
        '
        'pnlConfig
        '
        Me.pnlConfig.BackColor = System.Drawing.Color.Transparent
        Me.pnlConfig.Controls.Add(Me.optPorteOuverte)
        Me.pnlConfig.Controls.Add(Me.cptEtabConfig_Nb_Jours_Archive)
        Me.pnlConfig.Controls.Add(Me.grpCarte)
        Me.pnlConfig.Controls.Add(Me.lblTitreEtabConfig_Nb_Jours_Archive)
        Me.pnlConfig.Controls.Add(Me.lblTitrePorteOuverte)
        Me.pnlConfig.Controls.Add(Me.grpAcces)
        Me.pnlConfig.Controls.Add(Me.grpJOuvres)
        Me.pnlConfig.Enabled = False
        Me.pnlConfig.Location = New System.Drawing.Point(2, 12)
        Me.pnlConfig.Name = "pnlConfig"
        Me.pnlConfig.Size = New System.Drawing.Size(646, 356)
        Me.pnlConfig.TabIndex = 1
        '
        'optPorteOuverte
        '
        Appearance30.BackColor = System.Drawing.Color.Transparent
        Appearance30.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance30.FontData.BoldAsString = "False"
        Appearance30.ForeColor = System.Drawing.Color.Black
        Appearance30.ForeColorDisabled = System.Drawing.Color.Black
        Me.optPorteOuverte.Appearance = Appearance30
        Me.optPorteOuverte.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPorteOuverte.CheckedIndex = 0
        micro1.DataValue = "0"
        micro1.DisplayText = "Aucune action"
        micro2.DataValue = "1"
        micro2.DisplayText = "Alerter par un message"
        micro3.DataValue = "2"
        micro3.DisplayText = "Déclencher le relais d'alarme"
        Me.optPorteOuverte.Items.AddRange(New Infragistics.Win.ValueListItem() {micro1, micro2, micro3})
        Me.optPorteOuverte.ItemSpacingVertical = 2
        Me.optPorteOuverte.Location = New System.Drawing.Point(480, 103)
        Me.optPorteOuverte.Name = "optPorteOuverte"
        Me.optPorteOuverte.Size = New System.Drawing.Size(142, 82)
        Me.optPorteOuverte.TabIndex = 3
        Me.optPorteOuverte.Text = "Aucune action"
        Me.optPorteOuverte.Visible = False
        '
        'cptEtabConfig_Nb_Jours_Archive
        '
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance31.FontData.BoldAsString = "False"
        Appearance31.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance31.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptEtabConfig_Nb_Jours_Archive.Appearance = Appearance31
        Me.cptEtabConfig_Nb_Jours_Archive.Location = New System.Drawing.Point(580, 28)
        Me.cptEtabConfig_Nb_Jours_Archive.MaskInput = "nnn"
        Me.cptEtabConfig_Nb_Jours_Archive.MaxValue = 365
        Me.cptEtabConfig_Nb_Jours_Archive.MinValue = 0
        Me.cptEtabConfig_Nb_Jours_Archive.Name = "cptEtabConfig_Nb_Jours_Archive"
        Me.cptEtabConfig_Nb_Jours_Archive.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptEtabConfig_Nb_Jours_Archive.Size = New System.Drawing.Size(63, 22)
        Me.cptEtabConfig_Nb_Jours_Archive.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptEtabConfig_Nb_Jours_Archive.TabIndex = 2
        Me.cptEtabConfig_Nb_Jours_Archive.Visible = False
        '
        'grpCarte
        '
        Me.grpCarte.Controls.Add(Me.chkEtabConfig_Codage_Multi)
        Me.grpCarte.Controls.Add(Me.chkEtabConfig_Carte2_Use)
        Me.grpCarte.Controls.Add(Me.lblTitreEtabConfig_Codage)
        Me.grpCarte.Controls.Add(Me.cboEtabConfig_Codage)
        Me.grpCarte.Controls.Add(Me.grdCarteMulti)
        Me.grpCarte.Controls.Add(Me.BoutonsCarteMulti)
        Me.grpCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCarte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpCarte.Location = New System.Drawing.Point(128, 9)
        Me.grpCarte.Name = "grpCarte"
        Me.grpCarte.Size = New System.Drawing.Size(349, 176)
        Me.grpCarte.TabIndex = 2
        '
        'chkEtabConfig_Codage_Multi
        '
        Appearance32.FontData.BoldAsString = "False"
        Appearance32.FontData.Name = "Verdana"
        Appearance32.ForeColor = System.Drawing.Color.Black
        Appearance32.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfig_Codage_Multi.Appearance = Appearance32
        Me.chkEtabConfig_Codage_Multi.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfig_Codage_Multi.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfig_Codage_Multi.Location = New System.Drawing.Point(21, 47)
        Me.chkEtabConfig_Codage_Multi.Name = "chkEtabConfig_Codage_Multi"
        Me.chkEtabConfig_Codage_Multi.Size = New System.Drawing.Size(244, 18)
        Me.chkEtabConfig_Codage_Multi.TabIndex = 2
        Me.chkEtabConfig_Codage_Multi.Text = "Codages différents par séries de cartes"
        Me.ToolTip.SetToolTip(Me.chkEtabConfig_Codage_Multi, resources.GetString("chkEtabConfig_Codage_Multi.ToolTip"))
        '
        'chkEtabConfig_Carte2_Use
        '
        Appearance33.FontData.BoldAsString = "False"
        Appearance33.FontData.Name = "Verdana"
        Appearance33.ForeColor = System.Drawing.Color.Black
        Appearance33.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkEtabConfig_Carte2_Use.Appearance = Appearance33
        Me.chkEtabConfig_Carte2_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkEtabConfig_Carte2_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEtabConfig_Carte2_Use.Location = New System.Drawing.Point(21, 2)
        Me.chkEtabConfig_Carte2_Use.Name = "chkEtabConfig_Carte2_Use"
        Me.chkEtabConfig_Carte2_Use.Size = New System.Drawing.Size(266, 16)
        Me.chkEtabConfig_Carte2_Use.TabIndex = 1
        Me.chkEtabConfig_Carte2_Use.Text = "Utiliser un autre type de cartes"
        Me.chkEtabConfig_Carte2_Use.Visible = False
        '
        'lblTitreEtabConfig_Codage
        '
        Appearance34.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreEtabConfig_Codage.Appearance = Appearance34
        Me.lblTitreEtabConfig_Codage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtabConfig_Codage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtabConfig_Codage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreEtabConfig_Codage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabConfig_Codage.Location = New System.Drawing.Point(22, 22)
        Me.lblTitreEtabConfig_Codage.Name = "lblTitreEtabConfig_Codage"
        Me.lblTitreEtabConfig_Codage.Size = New System.Drawing.Size(165, 18)
        Me.lblTitreEtabConfig_Codage.TabIndex = 0
        Me.lblTitreEtabConfig_Codage.Text = "Type de codage des cartes"
        '
        'cboEtabConfig_Codage
        '
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance35.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance35.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEtabConfig_Codage.Appearance = Appearance35
        Me.cboEtabConfig_Codage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
    End Sub

#End Region

End Class
