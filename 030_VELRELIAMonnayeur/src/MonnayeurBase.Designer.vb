<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonnayeurBase
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonnayeurBase))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.pnlPieces = New System.Windows.Forms.Panel()
        Me.pnlBillet = New System.Windows.Forms.Panel()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblMntMinMax = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblReste = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.tmrAffichage = New System.Windows.Forms.Timer(Me.components)
        Me.cmdAnnuler = New System.Windows.Forms.Button()
        Me.cmdValider = New System.Windows.Forms.Button()
        Me.lblMntMin = New System.Windows.Forms.Label()
        Me.lblTubeVide = New System.Windows.Forms.Label()
        Me.lblMntMax = New System.Windows.Forms.Label()
        Me.lblMnt = New System.Windows.Forms.Label()
        Me.spnMntArticle = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdGetMntTubes = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlFixe = New System.Windows.Forms.Panel()
        Me.pnlLibre = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.spnMntMax = New System.Windows.Forms.NumericUpDown()
        Me.spnMntMin = New System.Windows.Forms.NumericUpDown()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.pnlBouton = New System.Windows.Forms.Panel()
        Me.optTypePaiement = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.lblDetailTubes = New System.Windows.Forms.Label()
        Me.lblMntTube = New System.Windows.Forms.Label()
        Me.pnlMinMax = New System.Windows.Forms.Panel()
        Me.lblTypePaiement = New System.Windows.Forms.Label()
        Me.lblMntAPayer = New System.Windows.Forms.Label()
        Me.lblInitEnCours = New System.Windows.Forms.Label()
        Me.txtDebug = New System.Windows.Forms.TextBox()
        Me.cmdAllReset = New System.Windows.Forms.Button()
        Me.pnlValideBillet = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdRetourBillet = New System.Windows.Forms.Button()
        Me.cmdContinuer = New System.Windows.Forms.Button()
        Me.pnlPieces.SuspendLayout()
        Me.pnlBillet.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnMntArticle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFixe.SuspendLayout()
        Me.pnlLibre.SuspendLayout()
        CType(Me.spnMntMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnMntMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBouton.SuspendLayout()
        CType(Me.optTypePaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMinMax.SuspendLayout()
        Me.pnlValideBillet.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPieces
        '
        Me.pnlPieces.BackColor = System.Drawing.Color.Transparent
        Me.pnlPieces.Controls.Add(Me.pnlBillet)
        Me.pnlPieces.Controls.Add(Me.PictureBox6)
        Me.pnlPieces.Controls.Add(Me.PictureBox2)
        Me.pnlPieces.Controls.Add(Me.PictureBox5)
        Me.pnlPieces.Controls.Add(Me.PictureBox3)
        Me.pnlPieces.Controls.Add(Me.PictureBox4)
        Me.pnlPieces.Controls.Add(Me.PictureBox1)
        Me.pnlPieces.Controls.Add(Me.Label9)
        Me.pnlPieces.Location = New System.Drawing.Point(531, 13)
        Me.pnlPieces.Name = "pnlPieces"
        Me.pnlPieces.Size = New System.Drawing.Size(225, 433)
        Me.pnlPieces.TabIndex = 102
        '
        'pnlBillet
        '
        Me.pnlBillet.Controls.Add(Me.PictureBox9)
        Me.pnlBillet.Controls.Add(Me.PictureBox8)
        Me.pnlBillet.Controls.Add(Me.PictureBox7)
        Me.pnlBillet.Location = New System.Drawing.Point(89, 132)
        Me.pnlBillet.Name = "pnlBillet"
        Me.pnlBillet.Size = New System.Drawing.Size(129, 225)
        Me.pnlBillet.TabIndex = 20
        Me.pnlBillet.Visible = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(3, 157)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(123, 66)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox9.TabIndex = 0
        Me.PictureBox9.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(3, 80)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(123, 66)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox8.TabIndex = 0
        Me.PictureBox8.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(123, 66)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox7.TabIndex = 0
        Me.PictureBox7.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(22, 375)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(57, 54)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 0
        Me.PictureBox6.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(17, 199)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(65, 63)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(14, 66)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(69, 68)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 0
        Me.PictureBox5.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(20, 263)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(59, 57)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 0
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(22, 321)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(55, 53)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 0
        Me.PictureBox4.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(17, 135)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(65, 63)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.Label9.Location = New System.Drawing.Point(4, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 53)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Monnaie acceptée"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMntMinMax
        '
        Me.lblMntMinMax.AutoSize = True
        Me.lblMntMinMax.BackColor = System.Drawing.Color.Transparent
        Me.lblMntMinMax.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMntMinMax.Location = New System.Drawing.Point(-4, 3)
        Me.lblMntMinMax.Name = "lblMntMinMax"
        Me.lblMntMinMax.Size = New System.Drawing.Size(129, 24)
        Me.lblMntMinMax.TabIndex = 6
        Me.lblMntMinMax.Text = "Compris entre"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(213, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 24)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "et"
        '
        'lblReste
        '
        Me.lblReste.BackColor = System.Drawing.Color.Transparent
        Me.lblReste.Font = New System.Drawing.Font("Trebuchet MS", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReste.Location = New System.Drawing.Point(147, 120)
        Me.lblReste.Name = "lblReste"
        Me.lblReste.Size = New System.Drawing.Size(245, 29)
        Me.lblReste.TabIndex = 98
        Me.lblReste.Text = "MONTANT  INSÉRÉ"
        Me.lblReste.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.Blue
        Me.lblInfo.Location = New System.Drawing.Point(11, 224)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(520, 80)
        Me.lblInfo.TabIndex = 96
        Me.lblInfo.Text = "Insérez les espèces..."
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrAffichage
        '
        Me.tmrAffichage.Interval = 150
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.BackColor = System.Drawing.Color.White
        Me.cmdAnnuler.BackgroundImage = CType(resources.GetObject("cmdAnnuler.BackgroundImage"), System.Drawing.Image)
        Me.cmdAnnuler.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdAnnuler.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnnuler.Font = New System.Drawing.Font("Trebuchet MS", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnuler.ForeColor = System.Drawing.Color.White
        Me.cmdAnnuler.Image = CType(resources.GetObject("cmdAnnuler.Image"), System.Drawing.Image)
        Me.cmdAnnuler.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnuler.Location = New System.Drawing.Point(36, 363)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cmdAnnuler.Size = New System.Drawing.Size(218, 65)
        Me.cmdAnnuler.TabIndex = 104
        Me.cmdAnnuler.Text = "Annuler"
        Me.cmdAnnuler.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnuler.UseVisualStyleBackColor = False
        '
        'cmdValider
        '
        Me.cmdValider.BackgroundImage = CType(resources.GetObject("cmdValider.BackgroundImage"), System.Drawing.Image)
        Me.cmdValider.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdValider.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdValider.Font = New System.Drawing.Font("Trebuchet MS", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdValider.ForeColor = System.Drawing.Color.White
        Me.cmdValider.Image = CType(resources.GetObject("cmdValider.Image"), System.Drawing.Image)
        Me.cmdValider.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdValider.Location = New System.Drawing.Point(301, 363)
        Me.cmdValider.Name = "cmdValider"
        Me.cmdValider.Size = New System.Drawing.Size(202, 65)
        Me.cmdValider.TabIndex = 103
        Me.cmdValider.Text = "Valider"
        Me.cmdValider.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdValider.UseVisualStyleBackColor = True
        '
        'lblMntMin
        '
        Me.lblMntMin.BackColor = System.Drawing.Color.Transparent
        Me.lblMntMin.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMntMin.ForeColor = System.Drawing.Color.Navy
        Me.lblMntMin.Location = New System.Drawing.Point(126, 3)
        Me.lblMntMin.Name = "lblMntMin"
        Me.lblMntMin.Size = New System.Drawing.Size(81, 24)
        Me.lblMntMin.TabIndex = 7
        Me.lblMntMin.Text = "..,.. €, $"
        Me.lblMntMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTubeVide
        '
        Me.lblTubeVide.BackColor = System.Drawing.Color.Red
        Me.lblTubeVide.Font = New System.Drawing.Font("Verdana", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTubeVide.ForeColor = System.Drawing.Color.White
        Me.lblTubeVide.Location = New System.Drawing.Point(19, 305)
        Me.lblTubeVide.Name = "lblTubeVide"
        Me.lblTubeVide.Size = New System.Drawing.Size(505, 55)
        Me.lblTubeVide.TabIndex = 95
        Me.lblTubeVide.Text = "L'appareil ne rend plus la monnaie"
        Me.lblTubeVide.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTubeVide.Visible = False
        '
        'lblMntMax
        '
        Me.lblMntMax.BackColor = System.Drawing.Color.Transparent
        Me.lblMntMax.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMntMax.ForeColor = System.Drawing.Color.Navy
        Me.lblMntMax.Location = New System.Drawing.Point(247, 3)
        Me.lblMntMax.Name = "lblMntMax"
        Me.lblMntMax.Size = New System.Drawing.Size(88, 24)
        Me.lblMntMax.TabIndex = 7
        Me.lblMntMax.Text = "..,.. €, $"
        Me.lblMntMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMnt
        '
        Me.lblMnt.BackColor = System.Drawing.Color.White
        Me.lblMnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMnt.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMnt.ForeColor = System.Drawing.Color.Navy
        Me.lblMnt.Location = New System.Drawing.Point(147, 149)
        Me.lblMnt.Name = "lblMnt"
        Me.lblMnt.Size = New System.Drawing.Size(245, 73)
        Me.lblMnt.TabIndex = 94
        Me.lblMnt.Text = "0 €, $"
        Me.lblMnt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'spnMntArticle
        '
        Me.spnMntArticle.DecimalPlaces = 2
        Me.spnMntArticle.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.spnMntArticle.Location = New System.Drawing.Point(78, 2)
        Me.spnMntArticle.Maximum = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.spnMntArticle.Name = "spnMntArticle"
        Me.spnMntArticle.Size = New System.Drawing.Size(49, 20)
        Me.spnMntArticle.TabIndex = 1
        Me.spnMntArticle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.spnMntArticle.Value = New Decimal(New Integer() {40, 0, 0, 131072})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Montant Min."
        '
        'cmdGetMntTubes
        '
        Me.cmdGetMntTubes.Enabled = False
        Me.cmdGetMntTubes.Location = New System.Drawing.Point(204, 9)
        Me.cmdGetMntTubes.Name = "cmdGetMntTubes"
        Me.cmdGetMntTubes.Size = New System.Drawing.Size(88, 23)
        Me.cmdGetMntTubes.TabIndex = 6
        Me.cmdGetMntTubes.Text = "Montant Tubes"
        Me.cmdGetMntTubes.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Prix à payer"
        '
        'pnlFixe
        '
        Me.pnlFixe.Controls.Add(Me.spnMntArticle)
        Me.pnlFixe.Controls.Add(Me.Label1)
        Me.pnlFixe.Location = New System.Drawing.Point(65, 57)
        Me.pnlFixe.Name = "pnlFixe"
        Me.pnlFixe.Size = New System.Drawing.Size(128, 23)
        Me.pnlFixe.TabIndex = 4
        '
        'pnlLibre
        '
        Me.pnlLibre.Controls.Add(Me.Label3)
        Me.pnlLibre.Controls.Add(Me.Label2)
        Me.pnlLibre.Controls.Add(Me.spnMntMax)
        Me.pnlLibre.Controls.Add(Me.spnMntMin)
        Me.pnlLibre.Location = New System.Drawing.Point(66, 8)
        Me.pnlLibre.Name = "pnlLibre"
        Me.pnlLibre.Size = New System.Drawing.Size(125, 43)
        Me.pnlLibre.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Montant Max."
        '
        'spnMntMax
        '
        Me.spnMntMax.DecimalPlaces = 2
        Me.spnMntMax.Location = New System.Drawing.Point(76, 20)
        Me.spnMntMax.Maximum = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.spnMntMax.Name = "spnMntMax"
        Me.spnMntMax.Size = New System.Drawing.Size(49, 20)
        Me.spnMntMax.TabIndex = 1
        Me.spnMntMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.spnMntMax.Value = New Decimal(New Integer() {300, 0, 0, 131072})
        '
        'spnMntMin
        '
        Me.spnMntMin.DecimalPlaces = 2
        Me.spnMntMin.Location = New System.Drawing.Point(76, 1)
        Me.spnMntMin.Maximum = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.spnMntMin.Name = "spnMntMin"
        Me.spnMntMin.Size = New System.Drawing.Size(49, 20)
        Me.spnMntMin.TabIndex = 1
        Me.spnMntMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.spnMntMin.Value = New Decimal(New Integer() {2, 0, 0, 65536})
        '
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.Color.Red
        Me.cmdStart.Enabled = False
        Me.cmdStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStart.ForeColor = System.Drawing.Color.White
        Me.cmdStart.Location = New System.Drawing.Point(425, 6)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(74, 72)
        Me.cmdStart.TabIndex = 0
        Me.cmdStart.Tag = "False"
        Me.cmdStart.Text = "START"
        Me.cmdStart.UseVisualStyleBackColor = False
        '
        'pnlBouton
        '
        Me.pnlBouton.BackColor = System.Drawing.Color.Transparent
        Me.pnlBouton.Controls.Add(Me.optTypePaiement)
        Me.pnlBouton.Controls.Add(Me.cmdGetMntTubes)
        Me.pnlBouton.Controls.Add(Me.pnlFixe)
        Me.pnlBouton.Controls.Add(Me.pnlLibre)
        Me.pnlBouton.Controls.Add(Me.cmdClose)
        Me.pnlBouton.Controls.Add(Me.cmdOpen)
        Me.pnlBouton.Controls.Add(Me.cmdStart)
        Me.pnlBouton.Controls.Add(Me.lblDetailTubes)
        Me.pnlBouton.Controls.Add(Me.lblMntTube)
        Me.pnlBouton.Location = New System.Drawing.Point(12, 446)
        Me.pnlBouton.Name = "pnlBouton"
        Me.pnlBouton.Size = New System.Drawing.Size(512, 117)
        Me.pnlBouton.TabIndex = 97
        '
        'optTypePaiement
        '
        Appearance2.BackColorDisabled = System.Drawing.Color.Transparent
        Me.optTypePaiement.Appearance = Appearance2
        Me.optTypePaiement.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optTypePaiement.CheckedIndex = 0
        Me.optTypePaiement.ItemOrigin = New System.Drawing.Point(0, -15)
        ValueListItem1.DataValue = "libre"
        ValueListItem1.DisplayText = "Libre"
        ValueListItem2.DataValue = "fixe"
        ValueListItem2.DisplayText = "Fixe"
        Me.optTypePaiement.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optTypePaiement.ItemSpacingVertical = 35
        Me.optTypePaiement.Location = New System.Drawing.Point(8, 10)
        Me.optTypePaiement.Name = "optTypePaiement"
        Me.optTypePaiement.Size = New System.Drawing.Size(55, 75)
        Me.optTypePaiement.TabIndex = 7
        Me.optTypePaiement.Text = "Libre"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Enabled = False
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(358, 43)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(62, 32)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Tag = "False"
        Me.cmdClose.Text = "CLOSE"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdOpen
        '
        Me.cmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpen.Location = New System.Drawing.Point(358, 7)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(62, 32)
        Me.cmdOpen.TabIndex = 0
        Me.cmdOpen.Tag = "False"
        Me.cmdOpen.Text = "OPEN"
        Me.cmdOpen.UseVisualStyleBackColor = False
        '
        'lblDetailTubes
        '
        Me.lblDetailTubes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetailTubes.ForeColor = System.Drawing.Color.Green
        Me.lblDetailTubes.Location = New System.Drawing.Point(204, 32)
        Me.lblDetailTubes.Name = "lblDetailTubes"
        Me.lblDetailTubes.Size = New System.Drawing.Size(148, 47)
        Me.lblDetailTubes.TabIndex = 0
        Me.lblDetailTubes.Text = "..."
        '
        'lblMntTube
        '
        Me.lblMntTube.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMntTube.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMntTube.Location = New System.Drawing.Point(295, 11)
        Me.lblMntTube.Name = "lblMntTube"
        Me.lblMntTube.Size = New System.Drawing.Size(62, 21)
        Me.lblMntTube.TabIndex = 0
        Me.lblMntTube.Text = "..."
        Me.lblMntTube.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlMinMax
        '
        Me.pnlMinMax.BackColor = System.Drawing.Color.Transparent
        Me.pnlMinMax.Controls.Add(Me.lblMntMinMax)
        Me.pnlMinMax.Controls.Add(Me.Label4)
        Me.pnlMinMax.Controls.Add(Me.lblMntMin)
        Me.pnlMinMax.Controls.Add(Me.lblMntMax)
        Me.pnlMinMax.Location = New System.Drawing.Point(29, 49)
        Me.pnlMinMax.Name = "pnlMinMax"
        Me.pnlMinMax.Size = New System.Drawing.Size(495, 30)
        Me.pnlMinMax.TabIndex = 101
        '
        'lblTypePaiement
        '
        Me.lblTypePaiement.AutoSize = True
        Me.lblTypePaiement.BackColor = System.Drawing.Color.Transparent
        Me.lblTypePaiement.Font = New System.Drawing.Font("Trebuchet MS", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTypePaiement.Location = New System.Drawing.Point(24, 17)
        Me.lblTypePaiement.Name = "lblTypePaiement"
        Me.lblTypePaiement.Size = New System.Drawing.Size(230, 29)
        Me.lblTypePaiement.TabIndex = 99
        Me.lblTypePaiement.Text = "MONTANT A PAYER :"
        '
        'lblMntAPayer
        '
        Me.lblMntAPayer.AutoSize = True
        Me.lblMntAPayer.BackColor = System.Drawing.Color.Transparent
        Me.lblMntAPayer.Font = New System.Drawing.Font("Trebuchet MS", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMntAPayer.ForeColor = System.Drawing.Color.Navy
        Me.lblMntAPayer.Location = New System.Drawing.Point(260, 17)
        Me.lblMntAPayer.Name = "lblMntAPayer"
        Me.lblMntAPayer.Size = New System.Drawing.Size(109, 29)
        Me.lblMntAPayer.TabIndex = 100
        Me.lblMntAPayer.Text = "..,.. €, $"
        '
        'lblInitEnCours
        '
        Me.lblInitEnCours.BackColor = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lblInitEnCours.Font = New System.Drawing.Font("Verdana", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitEnCours.ForeColor = System.Drawing.Color.Black
        Me.lblInitEnCours.Location = New System.Drawing.Point(16, 82)
        Me.lblInitEnCours.Name = "lblInitEnCours"
        Me.lblInitEnCours.Size = New System.Drawing.Size(508, 351)
        Me.lblInitEnCours.TabIndex = 95
        Me.lblInitEnCours.Tag = ""
        Me.lblInitEnCours.Text = "Veuillez patienter ..."
        Me.lblInitEnCours.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblInitEnCours.Visible = False
        '
        'txtDebug
        '
        Me.txtDebug.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDebug.Location = New System.Drawing.Point(439, 10)
        Me.txtDebug.Multiline = True
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDebug.Size = New System.Drawing.Size(319, 70)
        Me.txtDebug.TabIndex = 105
        Me.txtDebug.Visible = False
        '
        'cmdAllReset
        '
        Me.cmdAllReset.BackColor = System.Drawing.Color.White
        Me.cmdAllReset.BackgroundImage = CType(resources.GetObject("cmdAllReset.BackgroundImage"), System.Drawing.Image)
        Me.cmdAllReset.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdAllReset.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAllReset.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAllReset.ForeColor = System.Drawing.Color.White
        Me.cmdAllReset.Image = CType(resources.GetObject("cmdAllReset.Image"), System.Drawing.Image)
        Me.cmdAllReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAllReset.Location = New System.Drawing.Point(3, 1)
        Me.cmdAllReset.Name = "cmdAllReset"
        Me.cmdAllReset.Size = New System.Drawing.Size(166, 69)
        Me.cmdAllReset.TabIndex = 104
        Me.cmdAllReset.Text = "Annuler tout"
        Me.cmdAllReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAllReset.UseVisualStyleBackColor = False
        '
        'pnlValideBillet
        '
        Me.pnlValideBillet.BackColor = System.Drawing.Color.Transparent
        Me.pnlValideBillet.Controls.Add(Me.Label5)
        Me.pnlValideBillet.Controls.Add(Me.cmdRetourBillet)
        Me.pnlValideBillet.Controls.Add(Me.cmdAllReset)
        Me.pnlValideBillet.Controls.Add(Me.cmdContinuer)
        Me.pnlValideBillet.Location = New System.Drawing.Point(17, 362)
        Me.pnlValideBillet.Name = "pnlValideBillet"
        Me.pnlValideBillet.Size = New System.Drawing.Size(509, 83)
        Me.pnlValideBillet.TabIndex = 106
        Me.pnlValideBillet.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Red
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(3, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(355, 13)
        Me.Label5.TabIndex = 105
        Me.Label5.Text = "panel de validation des billets si plus suffisamment de pièces pour le rendu"
        Me.Label5.Visible = False
        '
        'cmdRetourBillet
        '
        Me.cmdRetourBillet.BackColor = System.Drawing.Color.White
        Me.cmdRetourBillet.BackgroundImage = CType(resources.GetObject("cmdRetourBillet.BackgroundImage"), System.Drawing.Image)
        Me.cmdRetourBillet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRetourBillet.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRetourBillet.Font = New System.Drawing.Font("Trebuchet MS", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRetourBillet.ForeColor = System.Drawing.Color.White
        Me.cmdRetourBillet.Image = CType(resources.GetObject("cmdRetourBillet.Image"), System.Drawing.Image)
        Me.cmdRetourBillet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRetourBillet.Location = New System.Drawing.Point(176, 1)
        Me.cmdRetourBillet.Name = "cmdRetourBillet"
        Me.cmdRetourBillet.Size = New System.Drawing.Size(166, 69)
        Me.cmdRetourBillet.TabIndex = 104
        Me.cmdRetourBillet.Text = "Rendre le dernier billet et faire l'appoint"
        Me.cmdRetourBillet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRetourBillet.UseVisualStyleBackColor = False
        '
        'cmdContinuer
        '
        Me.cmdContinuer.BackgroundImage = CType(resources.GetObject("cmdContinuer.BackgroundImage"), System.Drawing.Image)
        Me.cmdContinuer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdContinuer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdContinuer.Font = New System.Drawing.Font("Trebuchet MS", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContinuer.ForeColor = System.Drawing.Color.White
        Me.cmdContinuer.Image = CType(resources.GetObject("cmdContinuer.Image"), System.Drawing.Image)
        Me.cmdContinuer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdContinuer.Location = New System.Drawing.Point(349, 1)
        Me.cmdContinuer.Name = "cmdContinuer"
        Me.cmdContinuer.Size = New System.Drawing.Size(158, 69)
        Me.cmdContinuer.TabIndex = 103
        Me.cmdContinuer.Text = "Continuer quand même"
        Me.cmdContinuer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdContinuer.UseVisualStyleBackColor = True
        '
        'MonnayeurBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.pnlValideBillet)
        Me.Controls.Add(Me.lblTubeVide)
        Me.Controls.Add(Me.txtDebug)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.pnlPieces)
        Me.Controls.Add(Me.lblReste)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdValider)
        Me.Controls.Add(Me.lblMnt)
        Me.Controls.Add(Me.pnlBouton)
        Me.Controls.Add(Me.pnlMinMax)
        Me.Controls.Add(Me.lblTypePaiement)
        Me.Controls.Add(Me.lblMntAPayer)
        Me.Controls.Add(Me.lblInitEnCours)
        Me.Name = "MonnayeurBase"
        Me.Size = New System.Drawing.Size(769, 577)
        Me.pnlPieces.ResumeLayout(False)
        Me.pnlBillet.ResumeLayout(False)
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnMntArticle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFixe.ResumeLayout(False)
        Me.pnlFixe.PerformLayout()
        Me.pnlLibre.ResumeLayout(False)
        Me.pnlLibre.PerformLayout()
        CType(Me.spnMntMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnMntMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBouton.ResumeLayout(False)
        CType(Me.optTypePaiement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMinMax.ResumeLayout(False)
        Me.pnlMinMax.PerformLayout()
        Me.pnlValideBillet.ResumeLayout(False)
        Me.pnlValideBillet.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected Friend WithEvents pnlPieces As System.Windows.Forms.Panel
    Protected Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Protected Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Protected Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Protected Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Protected Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Protected Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Protected Friend WithEvents Label9 As System.Windows.Forms.Label
    Protected Friend WithEvents lblMntMinMax As System.Windows.Forms.Label
    Protected Friend WithEvents Label4 As System.Windows.Forms.Label
    Protected Friend WithEvents lblReste As System.Windows.Forms.Label
    Protected Friend WithEvents tmrAffichage As System.Windows.Forms.Timer
    Protected Friend WithEvents cmdAnnuler As System.Windows.Forms.Button
    Protected Friend WithEvents cmdValider As System.Windows.Forms.Button
    Protected Friend WithEvents lblMntMin As System.Windows.Forms.Label
    Protected Friend WithEvents lblMntMax As System.Windows.Forms.Label
    Protected Friend WithEvents cmdGetMntTubes As System.Windows.Forms.Button
    Protected Friend WithEvents pnlFixe As System.Windows.Forms.Panel
    Protected Friend WithEvents pnlLibre As System.Windows.Forms.Panel
    Protected Friend WithEvents pnlMinMax As System.Windows.Forms.Panel
    Protected Friend WithEvents lblTypePaiement As System.Windows.Forms.Label
    Protected Friend WithEvents lblMntAPayer As System.Windows.Forms.Label
    Protected Friend WithEvents lblInfo As System.Windows.Forms.Label
    Protected Friend WithEvents lblTubeVide As System.Windows.Forms.Label
    Protected Friend WithEvents lblMnt As System.Windows.Forms.Label
    Protected Friend WithEvents spnMntArticle As System.Windows.Forms.NumericUpDown
    Protected Friend WithEvents Label3 As System.Windows.Forms.Label
    Protected Friend WithEvents Label1 As System.Windows.Forms.Label
    Protected Friend WithEvents Label2 As System.Windows.Forms.Label
    Protected Friend WithEvents spnMntMax As System.Windows.Forms.NumericUpDown
    Protected Friend WithEvents spnMntMin As System.Windows.Forms.NumericUpDown
    Protected Friend WithEvents cmdStart As System.Windows.Forms.Button
    Protected Friend WithEvents pnlBouton As System.Windows.Forms.Panel
    Protected Friend WithEvents cmdClose As System.Windows.Forms.Button
    Protected Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Protected Friend WithEvents lblMntTube As System.Windows.Forms.Label
    Friend WithEvents optTypePaiement As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Protected Friend WithEvents lblDetailTubes As System.Windows.Forms.Label
    Protected Friend WithEvents lblInitEnCours As System.Windows.Forms.Label
    Protected Friend WithEvents txtDebug As System.Windows.Forms.TextBox
    Friend WithEvents pnlBillet As System.Windows.Forms.Panel
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Protected Friend WithEvents cmdAllReset As System.Windows.Forms.Button
    Friend WithEvents pnlValideBillet As System.Windows.Forms.Panel
    Protected Friend WithEvents cmdContinuer As System.Windows.Forms.Button
    Protected Friend WithEvents cmdRetourBillet As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
