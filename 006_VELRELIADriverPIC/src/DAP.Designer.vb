<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DAP
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.imgBPInhibe = New System.Windows.Forms.PictureBox()
        Me.imgBuzzer = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.imgSecu2 = New System.Windows.Forms.PictureBox()
        Me.imgClef = New System.Windows.Forms.PictureBox()
        Me.imgCelluleC1 = New System.Windows.Forms.PictureBox()
        Me.imgCelluleC4 = New System.Windows.Forms.PictureBox()
        Me.imgCelluleNiveau = New System.Windows.Forms.PictureBox()
        Me.imgPoussoirDescente = New System.Windows.Forms.PictureBox()
        Me.imgPoussoirArret = New System.Windows.Forms.PictureBox()
        Me.imgSecuPlexi = New System.Windows.Forms.PictureBox()
        Me.imgPoussoirMontee = New System.Windows.Forms.PictureBox()
        Me.imgButeeRoues = New System.Windows.Forms.PictureBox()
        Me.imgDescente = New System.Windows.Forms.PictureBox()
        Me.imgFrein = New System.Windows.Forms.PictureBox()
        Me.imgMontee = New System.Windows.Forms.PictureBox()
        Me.imgMarcheMoteur = New System.Windows.Forms.PictureBox()
        Me.imgNiveauMoins15Pltx = New System.Windows.Forms.PictureBox()
        Me.imgAscenseurEnHaut = New System.Windows.Forms.PictureBox()
        Me.imgButeeBasse = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.imgBPInhibe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBuzzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSecu2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgClef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCelluleC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCelluleC4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCelluleNiveau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPoussoirDescente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPoussoirArret, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSecuPlexi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPoussoirMontee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgButeeRoues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDescente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFrein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMontee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMarcheMoteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNiveauMoins15Pltx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAscenseurEnHaut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgButeeBasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(3, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 11)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "BP inhibés"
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
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Roues"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(81, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 11)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Sécu. plexis"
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
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Asc. en haut"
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
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Asc. en bas"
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
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "15 plateaux"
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
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Sortie de plateau"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(55, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 22)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Galet mise à niveau"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.imgBPInhibe)
        Me.Panel1.Controls.Add(Me.imgBuzzer)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.imgSecu2)
        Me.Panel1.Controls.Add(Me.imgClef)
        Me.Panel1.Controls.Add(Me.imgCelluleC1)
        Me.Panel1.Location = New System.Drawing.Point(305, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(91, 122)
        Me.Panel1.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 11)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Autres..."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.buz
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(3, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buzzer"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgBPInhibe
        '
        Me.imgBPInhibe.BackColor = System.Drawing.Color.Transparent
        Me.imgBPInhibe.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgBPInhibe.Location = New System.Drawing.Point(61, 64)
        Me.imgBPInhibe.Name = "imgBPInhibe"
        Me.imgBPInhibe.Size = New System.Drawing.Size(16, 16)
        Me.imgBPInhibe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgBPInhibe.TabIndex = 1
        Me.imgBPInhibe.TabStop = False
        '
        'imgBuzzer
        '
        Me.imgBuzzer.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgBuzzer.Location = New System.Drawing.Point(61, 26)
        Me.imgBuzzer.Name = "imgBuzzer"
        Me.imgBuzzer.Size = New System.Drawing.Size(16, 16)
        Me.imgBuzzer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgBuzzer.TabIndex = 2
        Me.imgBuzzer.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(3, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 11)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Electro aim."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(3, 86)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 11)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Arrêt Urg."
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.clef
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(3, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 11)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Clefs"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgSecu2
        '
        Me.imgSecu2.BackColor = System.Drawing.Color.Transparent
        Me.imgSecu2.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgSecu2.Location = New System.Drawing.Point(61, 102)
        Me.imgSecu2.Name = "imgSecu2"
        Me.imgSecu2.Size = New System.Drawing.Size(16, 16)
        Me.imgSecu2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSecu2.TabIndex = 1
        Me.imgSecu2.TabStop = False
        '
        'imgClef
        '
        Me.imgClef.BackColor = System.Drawing.Color.Transparent
        Me.imgClef.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgClef.Location = New System.Drawing.Point(61, 45)
        Me.imgClef.Name = "imgClef"
        Me.imgClef.Size = New System.Drawing.Size(16, 16)
        Me.imgClef.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgClef.TabIndex = 1
        Me.imgClef.TabStop = False
        '
        'imgCelluleC1
        '
        Me.imgCelluleC1.BackColor = System.Drawing.Color.Transparent
        Me.imgCelluleC1.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgCelluleC1.Location = New System.Drawing.Point(61, 83)
        Me.imgCelluleC1.Name = "imgCelluleC1"
        Me.imgCelluleC1.Size = New System.Drawing.Size(16, 16)
        Me.imgCelluleC1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCelluleC1.TabIndex = 1
        Me.imgCelluleC1.TabStop = False
        '
        'imgCelluleC4
        '
        Me.imgCelluleC4.BackColor = System.Drawing.Color.Transparent
        Me.imgCelluleC4.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgCelluleC4.Location = New System.Drawing.Point(139, 103)
        Me.imgCelluleC4.Name = "imgCelluleC4"
        Me.imgCelluleC4.Size = New System.Drawing.Size(16, 16)
        Me.imgCelluleC4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCelluleC4.TabIndex = 1
        Me.imgCelluleC4.TabStop = False
        '
        'imgCelluleNiveau
        '
        Me.imgCelluleNiveau.BackColor = System.Drawing.Color.Transparent
        Me.imgCelluleNiveau.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgCelluleNiveau.Location = New System.Drawing.Point(102, 78)
        Me.imgCelluleNiveau.Name = "imgCelluleNiveau"
        Me.imgCelluleNiveau.Size = New System.Drawing.Size(16, 16)
        Me.imgCelluleNiveau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgCelluleNiveau.TabIndex = 1
        Me.imgCelluleNiveau.TabStop = False
        '
        'imgPoussoirDescente
        '
        Me.imgPoussoirDescente.BackColor = System.Drawing.Color.Transparent
        Me.imgPoussoirDescente.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgPoussoirDescente.Location = New System.Drawing.Point(180, 20)
        Me.imgPoussoirDescente.Name = "imgPoussoirDescente"
        Me.imgPoussoirDescente.Size = New System.Drawing.Size(16, 16)
        Me.imgPoussoirDescente.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPoussoirDescente.TabIndex = 1
        Me.imgPoussoirDescente.TabStop = False
        '
        'imgPoussoirArret
        '
        Me.imgPoussoirArret.BackColor = System.Drawing.Color.Transparent
        Me.imgPoussoirArret.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgPoussoirArret.Location = New System.Drawing.Point(201, 22)
        Me.imgPoussoirArret.Name = "imgPoussoirArret"
        Me.imgPoussoirArret.Size = New System.Drawing.Size(16, 16)
        Me.imgPoussoirArret.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPoussoirArret.TabIndex = 1
        Me.imgPoussoirArret.TabStop = False
        '
        'imgSecuPlexi
        '
        Me.imgSecuPlexi.BackColor = System.Drawing.Color.Transparent
        Me.imgSecuPlexi.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgSecuPlexi.Location = New System.Drawing.Point(127, 50)
        Me.imgSecuPlexi.Name = "imgSecuPlexi"
        Me.imgSecuPlexi.Size = New System.Drawing.Size(16, 16)
        Me.imgSecuPlexi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgSecuPlexi.TabIndex = 1
        Me.imgSecuPlexi.TabStop = False
        '
        'imgPoussoirMontee
        '
        Me.imgPoussoirMontee.BackColor = System.Drawing.Color.Transparent
        Me.imgPoussoirMontee.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_green
        Me.imgPoussoirMontee.Location = New System.Drawing.Point(160, 18)
        Me.imgPoussoirMontee.Name = "imgPoussoirMontee"
        Me.imgPoussoirMontee.Size = New System.Drawing.Size(16, 16)
        Me.imgPoussoirMontee.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPoussoirMontee.TabIndex = 1
        Me.imgPoussoirMontee.TabStop = False
        '
        'imgButeeRoues
        '
        Me.imgButeeRoues.BackColor = System.Drawing.Color.Transparent
        Me.imgButeeRoues.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgButeeRoues.Location = New System.Drawing.Point(193, 335)
        Me.imgButeeRoues.Name = "imgButeeRoues"
        Me.imgButeeRoues.Size = New System.Drawing.Size(16, 16)
        Me.imgButeeRoues.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgButeeRoues.TabIndex = 1
        Me.imgButeeRoues.TabStop = False
        '
        'imgDescente
        '
        Me.imgDescente.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgDescente.Location = New System.Drawing.Point(20, 229)
        Me.imgDescente.Name = "imgDescente"
        Me.imgDescente.Size = New System.Drawing.Size(16, 16)
        Me.imgDescente.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgDescente.TabIndex = 2
        Me.imgDescente.TabStop = False
        '
        'imgFrein
        '
        Me.imgFrein.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgFrein.Location = New System.Drawing.Point(20, 201)
        Me.imgFrein.Name = "imgFrein"
        Me.imgFrein.Size = New System.Drawing.Size(16, 16)
        Me.imgFrein.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgFrein.TabIndex = 2
        Me.imgFrein.TabStop = False
        '
        'imgMontee
        '
        Me.imgMontee.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgMontee.Location = New System.Drawing.Point(19, 175)
        Me.imgMontee.Name = "imgMontee"
        Me.imgMontee.Size = New System.Drawing.Size(16, 16)
        Me.imgMontee.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgMontee.TabIndex = 2
        Me.imgMontee.TabStop = False
        '
        'imgMarcheMoteur
        '
        Me.imgMarcheMoteur.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgMarcheMoteur.Location = New System.Drawing.Point(56, 292)
        Me.imgMarcheMoteur.Name = "imgMarcheMoteur"
        Me.imgMarcheMoteur.Size = New System.Drawing.Size(16, 16)
        Me.imgMarcheMoteur.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgMarcheMoteur.TabIndex = 2
        Me.imgMarcheMoteur.TabStop = False
        '
        'imgNiveauMoins15Pltx
        '
        Me.imgNiveauMoins15Pltx.BackColor = System.Drawing.Color.Transparent
        Me.imgNiveauMoins15Pltx.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgNiveauMoins15Pltx.Location = New System.Drawing.Point(241, 184)
        Me.imgNiveauMoins15Pltx.Name = "imgNiveauMoins15Pltx"
        Me.imgNiveauMoins15Pltx.Size = New System.Drawing.Size(16, 16)
        Me.imgNiveauMoins15Pltx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgNiveauMoins15Pltx.TabIndex = 1
        Me.imgNiveauMoins15Pltx.TabStop = False
        '
        'imgAscenseurEnHaut
        '
        Me.imgAscenseurEnHaut.BackColor = System.Drawing.Color.Transparent
        Me.imgAscenseurEnHaut.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgAscenseurEnHaut.Location = New System.Drawing.Point(241, 128)
        Me.imgAscenseurEnHaut.Name = "imgAscenseurEnHaut"
        Me.imgAscenseurEnHaut.Size = New System.Drawing.Size(16, 16)
        Me.imgAscenseurEnHaut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgAscenseurEnHaut.TabIndex = 1
        Me.imgAscenseurEnHaut.TabStop = False
        '
        'imgButeeBasse
        '
        Me.imgButeeBasse.BackColor = System.Drawing.Color.Transparent
        Me.imgButeeBasse.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.remote_red
        Me.imgButeeBasse.Location = New System.Drawing.Point(240, 289)
        Me.imgButeeBasse.Name = "imgButeeBasse"
        Me.imgButeeBasse.Size = New System.Drawing.Size(16, 16)
        Me.imgButeeBasse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgButeeBasse.TabIndex = 1
        Me.imgButeeBasse.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = Global.VELRELIA.DriverPIC.My.Resources.Resources.DAP
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(396, 394)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'DAP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.imgCelluleC4)
        Me.Controls.Add(Me.imgCelluleNiveau)
        Me.Controls.Add(Me.imgPoussoirDescente)
        Me.Controls.Add(Me.imgPoussoirArret)
        Me.Controls.Add(Me.imgSecuPlexi)
        Me.Controls.Add(Me.imgPoussoirMontee)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.imgButeeRoues)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.imgDescente)
        Me.Controls.Add(Me.imgFrein)
        Me.Controls.Add(Me.imgMontee)
        Me.Controls.Add(Me.imgMarcheMoteur)
        Me.Controls.Add(Me.imgNiveauMoins15Pltx)
        Me.Controls.Add(Me.imgAscenseurEnHaut)
        Me.Controls.Add(Me.imgButeeBasse)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "DAP"
        Me.Size = New System.Drawing.Size(396, 394)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.imgBPInhibe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBuzzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSecu2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgClef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCelluleC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCelluleC4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCelluleNiveau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPoussoirDescente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPoussoirArret, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSecuPlexi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPoussoirMontee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgButeeRoues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDescente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFrein, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMontee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMarcheMoteur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNiveauMoins15Pltx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAscenseurEnHaut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgButeeBasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgButeeBasse As System.Windows.Forms.PictureBox
    Friend WithEvents imgNiveauMoins15Pltx As System.Windows.Forms.PictureBox
    Friend WithEvents imgPoussoirMontee As System.Windows.Forms.PictureBox
    Friend WithEvents imgPoussoirDescente As System.Windows.Forms.PictureBox
    Friend WithEvents imgPoussoirArret As System.Windows.Forms.PictureBox
    Friend WithEvents imgCelluleC1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgAscenseurEnHaut As System.Windows.Forms.PictureBox
    Friend WithEvents imgCelluleNiveau As System.Windows.Forms.PictureBox
    Friend WithEvents imgCelluleC4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgMarcheMoteur As System.Windows.Forms.PictureBox
    Friend WithEvents imgClef As System.Windows.Forms.PictureBox
    Friend WithEvents imgMontee As System.Windows.Forms.PictureBox
    Friend WithEvents imgFrein As System.Windows.Forms.PictureBox
    Friend WithEvents imgDescente As System.Windows.Forms.PictureBox
    Friend WithEvents imgSecuPlexi As System.Windows.Forms.PictureBox
    Friend WithEvents imgButeeRoues As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents imgBuzzer As System.Windows.Forms.PictureBox
    Friend WithEvents imgBPInhibe As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents imgSecu2 As System.Windows.Forms.PictureBox
End Class
