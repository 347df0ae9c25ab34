<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlDap
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur de composants Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur de composants Windows Form
    'Elle peut être modifiée à l'aide du Concepteur de composants Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlDap))
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.imgVoyantJaune = New System.Windows.Forms.PictureBox()
        Me.imgBPInhibe = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.imgElectroAimant = New System.Windows.Forms.PictureBox()
        Me.imgVoyantVert = New System.Windows.Forms.PictureBox()
        Me.imgClef = New System.Windows.Forms.PictureBox()
        Me.imgAU = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.imgPoussoirDescente = New System.Windows.Forms.PictureBox()
        Me.imgPoussoirArret = New System.Windows.Forms.PictureBox()
        Me.imgSecuPlexi = New System.Windows.Forms.PictureBox()
        Me.imgPoussoirMontee = New System.Windows.Forms.PictureBox()
        Me.imgAscenseurEnHaut = New System.Windows.Forms.PictureBox()
        Me.imgButeeRoues = New System.Windows.Forms.PictureBox()
        Me.imgDescente = New System.Windows.Forms.PictureBox()
        Me.imgNiveauMoins15Pltx = New System.Windows.Forms.PictureBox()
        Me.imgFrein = New System.Windows.Forms.PictureBox()
        Me.imgMontee = New System.Windows.Forms.PictureBox()
        Me.imgCelluleNiveau = New System.Windows.Forms.PictureBox()
        Me.imgCelluleC4 = New System.Windows.Forms.PictureBox()
        Me.imgButeeBasse = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblErreur = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.imgSecuGalet = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.imgVoyantJaune, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBPInhibe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgElectroAimant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgVoyantVert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgClef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPoussoirDescente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPoussoirArret, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSecuPlexi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPoussoirMontee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAscenseurEnHaut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgButeeRoues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDescente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNiveauMoins15Pltx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFrein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMontee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCelluleNiveau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCelluleC4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgButeeBasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSecuGalet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 11)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Autres..."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(3, 111)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 11)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Electro aim."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(3, 93)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 11)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Arrêt Urg."
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(3, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 11)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Clefs"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.imgVoyantJaune)
        Me.Panel1.Controls.Add(Me.imgBPInhibe)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.imgElectroAimant)
        Me.Panel1.Controls.Add(Me.imgVoyantVert)
        Me.Panel1.Controls.Add(Me.imgClef)
        Me.Panel1.Controls.Add(Me.imgAU)
        Me.Panel1.Location = New System.Drawing.Point(305, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(91, 130)
        Me.Panel1.TabIndex = 26
        '
        'imgVoyantJaune
        '
        Me.imgVoyantJaune.BackColor = System.Drawing.Color.Transparent
        Me.imgVoyantJaune.Image = CType(resources.GetObject("imgVoyantJaune.Image"), System.Drawing.Image)
        Me.imgVoyantJaune.Location = New System.Drawing.Point(67, 33)
        Me.imgVoyantJaune.Name = "imgVoyantJaune"
        Me.imgVoyantJaune.Size = New System.Drawing.Size(16, 16)
        Me.imgVoyantJaune.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgVoyantJaune.TabIndex = 1
        Me.imgVoyantJaune.TabStop = False
        '
        'imgBPInhibe
        '
        Me.imgBPInhibe.BackColor = System.Drawing.Color.Transparent
        Me.imgBPInhibe.Image = CType(resources.GetObject("imgBPInhibe.Image"), System.Drawing.Image)
        Me.imgBPInhibe.Location = New System.Drawing.Point(67, 71)
        Me.imgBPInhibe.Name = "imgBPInhibe"
        Me.imgBPInhibe.Size = New System.Drawing.Size(16, 16)
        Me.imgBPInhibe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgBPInhibe.TabIndex = 1
        Me.imgBPInhibe.TabStop = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Location = New System.Drawing.Point(3, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 11)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Voyant vert"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 11)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Voyant jaune"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(3, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 11)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "BP inhibés"
        '
        'imgElectroAimant
        '
        Me.imgElectroAimant.BackColor = System.Drawing.Color.Transparent
        Me.imgElectroAimant.Image = CType(resources.GetObject("imgElectroAimant.Image"), System.Drawing.Image)
        Me.imgElectroAimant.Location = New System.Drawing.Point(67, 109)
        Me.imgElectroAimant.Name = "imgElectroAimant"
        Me.imgElectroAimant.Size = New System.Drawing.Size(16, 16)
        Me.imgElectroAimant.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgElectroAimant.TabIndex = 1
        Me.imgElectroAimant.TabStop = False
        '
        'imgVoyantVert
        '
        Me.imgVoyantVert.BackColor = System.Drawing.Color.Transparent
        Me.imgVoyantVert.Image = My.Resources.Resources.remote_red
        Me.imgVoyantVert.Location = New System.Drawing.Point(67, 14)
        Me.imgVoyantVert.Name = "imgVoyantVert"
        Me.imgVoyantVert.Size = New System.Drawing.Size(16, 16)
        Me.imgVoyantVert.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgVoyantVert.TabIndex = 1
        Me.imgVoyantVert.TabStop = False
        '
        'imgClef
        '
        Me.imgClef.BackColor = System.Drawing.Color.Transparent
        Me.imgClef.Image = My.Resources.Resources.remote_red
        Me.imgClef.Location = New System.Drawing.Point(67, 52)
        Me.imgClef.Name = "imgClef"
        Me.imgClef.Size = New System.Drawing.Size(16, 16)
        Me.imgClef.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgClef.TabIndex = 1
        Me.imgClef.TabStop = False
        '
        'imgAU
        '
        Me.imgAU.BackColor = System.Drawing.Color.Transparent
        Me.imgAU.Image = CType(resources.GetObject("imgAU.Image"), System.Drawing.Image)
        Me.imgAU.Location = New System.Drawing.Point(67, 90)
        Me.imgAU.Name = "imgAU"
        Me.imgAU.Size = New System.Drawing.Size(16, 16)
        Me.imgAU.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgAU.TabIndex = 1
        Me.imgAU.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(233, 172)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 11)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "15 plateaux"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(232, 275)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 11)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Asc. en bas"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(229, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 11)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Asc. en haut"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(95, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 11)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Sortie de plateau"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(51, 79)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 22)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Galet mise à niveau"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(76, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 11)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Sécu. plexis"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(208, 338)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 11)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Roues"
        '
        'imgPoussoirDescente
        '
        Me.imgPoussoirDescente.BackColor = System.Drawing.Color.Transparent
        Me.imgPoussoirDescente.Image = CType(resources.GetObject("imgPoussoirDescente.Image"), System.Drawing.Image)
        Me.imgPoussoirDescente.Location = New System.Drawing.Point(180, 20)
        Me.imgPoussoirDescente.Name = "imgPoussoirDescente"
        Me.imgPoussoirDescente.Size = New System.Drawing.Size(16, 16)
        Me.imgPoussoirDescente.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPoussoirDescente.TabIndex = 10
        Me.imgPoussoirDescente.TabStop = False
        '
        'imgPoussoirArret
        '
        Me.imgPoussoirArret.BackColor = System.Drawing.Color.Transparent
        Me.imgPoussoirArret.Image = CType(resources.GetObject("imgPoussoirArret.Image"), System.Drawing.Image)
        Me.imgPoussoirArret.Location = New System.Drawing.Point(201, 23)
        Me.imgPoussoirArret.Name = "imgPoussoirArret"
        Me.imgPoussoirArret.Size = New System.Drawing.Size(16, 16)
        Me.imgPoussoirArret.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPoussoirArret.TabIndex = 11
        Me.imgPoussoirArret.TabStop = False
        '
        'imgSecuPlexi
        '
        Me.imgSecuPlexi.BackColor = System.Drawing.Color.Transparent
        Me.imgSecuPlexi.Image = CType(resources.GetObject("imgSecuPlexi.Image"), System.Drawing.Image)
        Me.imgSecuPlexi.Location = New System.Drawing.Point(127, 50)
        Me.imgSecuPlexi.Name = "imgSecuPlexi"
        Me.imgSecuPlexi.Size = New System.Drawing.Size(16, 16)
        Me.imgSecuPlexi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSecuPlexi.TabIndex = 12
        Me.imgSecuPlexi.TabStop = False
        '
        'imgPoussoirMontee
        '
        Me.imgPoussoirMontee.BackColor = System.Drawing.Color.Transparent
        Me.imgPoussoirMontee.Image = CType(resources.GetObject("imgPoussoirMontee.Image"), System.Drawing.Image)
        Me.imgPoussoirMontee.Location = New System.Drawing.Point(160, 17)
        Me.imgPoussoirMontee.Name = "imgPoussoirMontee"
        Me.imgPoussoirMontee.Size = New System.Drawing.Size(16, 16)
        Me.imgPoussoirMontee.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPoussoirMontee.TabIndex = 14
        Me.imgPoussoirMontee.TabStop = False
        '
        'imgAscenseurEnHaut
        '
        Me.imgAscenseurEnHaut.BackColor = System.Drawing.Color.Transparent
        Me.imgAscenseurEnHaut.Image = My.Resources.Resources.remote_red
        Me.imgAscenseurEnHaut.Location = New System.Drawing.Point(241, 128)
        Me.imgAscenseurEnHaut.Name = "imgAscenseurEnHaut"
        Me.imgAscenseurEnHaut.Size = New System.Drawing.Size(16, 16)
        Me.imgAscenseurEnHaut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgAscenseurEnHaut.TabIndex = 13
        Me.imgAscenseurEnHaut.TabStop = False
        '
        'imgButeeRoues
        '
        Me.imgButeeRoues.BackColor = System.Drawing.Color.Transparent
        Me.imgButeeRoues.Image = My.Resources.Resources.remote_red
        Me.imgButeeRoues.Location = New System.Drawing.Point(193, 335)
        Me.imgButeeRoues.Name = "imgButeeRoues"
        Me.imgButeeRoues.Size = New System.Drawing.Size(16, 16)
        Me.imgButeeRoues.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgButeeRoues.TabIndex = 6
        Me.imgButeeRoues.TabStop = False
        '
        'imgDescente
        '
        Me.imgDescente.Image = My.Resources.Resources.offsortie
        Me.imgDescente.Location = New System.Drawing.Point(20, 229)
        Me.imgDescente.Name = "imgDescente"
        Me.imgDescente.Size = New System.Drawing.Size(16, 16)
        Me.imgDescente.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgDescente.TabIndex = 16
        Me.imgDescente.TabStop = False
        '
        'imgNiveauMoins15Pltx
        '
        Me.imgNiveauMoins15Pltx.BackColor = System.Drawing.Color.Transparent
        Me.imgNiveauMoins15Pltx.Image = My.Resources.Resources.remote_red
        Me.imgNiveauMoins15Pltx.Location = New System.Drawing.Point(241, 184)
        Me.imgNiveauMoins15Pltx.Name = "imgNiveauMoins15Pltx"
        Me.imgNiveauMoins15Pltx.Size = New System.Drawing.Size(16, 16)
        Me.imgNiveauMoins15Pltx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgNiveauMoins15Pltx.TabIndex = 5
        Me.imgNiveauMoins15Pltx.TabStop = False
        '
        'imgFrein
        '
        Me.imgFrein.Image = My.Resources.Resources.offsortie
        Me.imgFrein.Location = New System.Drawing.Point(20, 201)
        Me.imgFrein.Name = "imgFrein"
        Me.imgFrein.Size = New System.Drawing.Size(16, 16)
        Me.imgFrein.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgFrein.TabIndex = 18
        Me.imgFrein.TabStop = False
        '
        'imgMontee
        '
        Me.imgMontee.Image = My.Resources.Resources.offsortie
        Me.imgMontee.Location = New System.Drawing.Point(19, 175)
        Me.imgMontee.Name = "imgMontee"
        Me.imgMontee.Size = New System.Drawing.Size(16, 16)
        Me.imgMontee.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgMontee.TabIndex = 15
        Me.imgMontee.TabStop = False
        '
        'imgCelluleNiveau
        '
        Me.imgCelluleNiveau.BackColor = System.Drawing.Color.Transparent
        Me.imgCelluleNiveau.Image = CType(resources.GetObject("imgCelluleNiveau.Image"), System.Drawing.Image)
        Me.imgCelluleNiveau.Location = New System.Drawing.Point(99, 78)
        Me.imgCelluleNiveau.Name = "imgCelluleNiveau"
        Me.imgCelluleNiveau.Size = New System.Drawing.Size(16, 16)
        Me.imgCelluleNiveau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCelluleNiveau.TabIndex = 9
        Me.imgCelluleNiveau.TabStop = False
        '
        'imgCelluleC4
        '
        Me.imgCelluleC4.BackColor = System.Drawing.Color.Transparent
        Me.imgCelluleC4.Image = My.Resources.Resources.remote_red
        Me.imgCelluleC4.Location = New System.Drawing.Point(139, 103)
        Me.imgCelluleC4.Name = "imgCelluleC4"
        Me.imgCelluleC4.Size = New System.Drawing.Size(16, 16)
        Me.imgCelluleC4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCelluleC4.TabIndex = 8
        Me.imgCelluleC4.TabStop = False
        '
        'imgButeeBasse
        '
        Me.imgButeeBasse.BackColor = System.Drawing.Color.Transparent
        Me.imgButeeBasse.Image = My.Resources.Resources.remote_red
        Me.imgButeeBasse.Location = New System.Drawing.Point(240, 289)
        Me.imgButeeBasse.Name = "imgButeeBasse"
        Me.imgButeeBasse.Size = New System.Drawing.Size(16, 16)
        Me.imgButeeBasse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgButeeBasse.TabIndex = 7
        Me.imgButeeBasse.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = My.Resources.Resources.dap
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(396, 424)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'lblErreur
        '
        Me.lblErreur.BackColor = System.Drawing.Color.White
        Me.lblErreur.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErreur.ForeColor = System.Drawing.Color.Red
        Me.lblErreur.Location = New System.Drawing.Point(16, 380)
        Me.lblErreur.Name = "lblErreur"
        Me.lblErreur.Size = New System.Drawing.Size(357, 39)
        Me.lblErreur.TabIndex = 28
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(37, 178)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 11)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Montée"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(38, 205)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(26, 11)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Frein"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(38, 231)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(43, 11)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Descente"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(119, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(51, 11)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "BP montée"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(178, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 11)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "BP descente"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(219, 25)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 11)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "BP arrêt"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(64, 61)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 11)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "Sécu galet"
        '
        'imgSecuGalet
        '
        Me.imgSecuGalet.BackColor = System.Drawing.Color.Transparent
        Me.imgSecuGalet.Image = My.Resources.Resources.remote_red
        Me.imgSecuGalet.Location = New System.Drawing.Point(113, 61)
        Me.imgSecuGalet.Name = "imgSecuGalet"
        Me.imgSecuGalet.Size = New System.Drawing.Size(16, 16)
        Me.imgSecuGalet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSecuGalet.TabIndex = 5
        Me.imgSecuGalet.TabStop = False
        '
        'ControlDap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblErreur)
        Me.Controls.Add(Me.imgPoussoirDescente)
        Me.Controls.Add(Me.imgPoussoirArret)
        Me.Controls.Add(Me.imgSecuPlexi)
        Me.Controls.Add(Me.imgPoussoirMontee)
        Me.Controls.Add(Me.imgAscenseurEnHaut)
        Me.Controls.Add(Me.imgButeeRoues)
        Me.Controls.Add(Me.imgDescente)
        Me.Controls.Add(Me.imgSecuGalet)
        Me.Controls.Add(Me.imgNiveauMoins15Pltx)
        Me.Controls.Add(Me.imgFrein)
        Me.Controls.Add(Me.imgMontee)
        Me.Controls.Add(Me.imgCelluleNiveau)
        Me.Controls.Add(Me.imgCelluleC4)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.imgButeeBasse)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "ControlDap"
        Me.Size = New System.Drawing.Size(396, 424)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.imgVoyantJaune, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBPInhibe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgElectroAimant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgVoyantVert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgClef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPoussoirDescente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPoussoirArret, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSecuPlexi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPoussoirMontee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAscenseurEnHaut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgButeeRoues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDescente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNiveauMoins15Pltx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFrein, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMontee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCelluleNiveau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCelluleC4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgButeeBasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSecuGalet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgPoussoirDescente As System.Windows.Forms.PictureBox
    Friend WithEvents imgPoussoirArret As System.Windows.Forms.PictureBox
    Friend WithEvents imgSecuPlexi As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents imgPoussoirMontee As System.Windows.Forms.PictureBox
    Friend WithEvents imgAscenseurEnHaut As System.Windows.Forms.PictureBox
    Friend WithEvents imgButeeRoues As System.Windows.Forms.PictureBox
    Friend WithEvents imgDescente As System.Windows.Forms.PictureBox
    Friend WithEvents imgNiveauMoins15Pltx As System.Windows.Forms.PictureBox
    Friend WithEvents imgBPInhibe As System.Windows.Forms.PictureBox
    Friend WithEvents imgFrein As System.Windows.Forms.PictureBox
    Friend WithEvents imgMontee As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents imgCelluleNiveau As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents imgCelluleC4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgAU As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents imgElectroAimant As System.Windows.Forms.PictureBox
    Friend WithEvents imgClef As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents imgButeeBasse As System.Windows.Forms.PictureBox
    Friend WithEvents imgVoyantJaune As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents imgVoyantVert As System.Windows.Forms.PictureBox
    Friend WithEvents lblErreur As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents imgSecuGalet As System.Windows.Forms.PictureBox

End Class
