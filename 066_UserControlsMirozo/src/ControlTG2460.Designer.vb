<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlTG2460
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.imgMoteur = New System.Windows.Forms.PictureBox()
        Me.imgBoutonFEED = New System.Windows.Forms.PictureBox()
        Me.imgBoutonPRINT = New System.Windows.Forms.PictureBox()
        Me.imgPresencePapier = New System.Windows.Forms.PictureBox()
        Me.imgPapierSortie = New System.Windows.Forms.PictureBox()
        Me.imgBourrage = New System.Windows.Forms.PictureBox()
        Me.imgPresenceRouleau = New System.Windows.Forms.PictureBox()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.lblMessageError = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.imgMoteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBoutonFEED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBoutonPRINT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPresencePapier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPapierSortie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBourrage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPresenceRouleau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.White
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(27, 239)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(45, 13)
        Me.Label34.TabIndex = 40
        Me.Label34.Text = "Moteur"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.White
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(161, 201)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(39, 27)
        Me.Label30.TabIndex = 36
        Me.Label30.Text = "Bouton FEED"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.White
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(128, 229)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(45, 26)
        Me.Label29.TabIndex = 35
        Me.Label29.Text = "Bouton PRINT"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.White
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(168, 98)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(43, 23)
        Me.Label28.TabIndex = 37
        Me.Label28.Text = "Présence papier"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.White
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(100, 155)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(56, 11)
        Me.Label32.TabIndex = 34
        Me.Label32.Text = "Papier sortie"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(78, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 11)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "Bourrage papier"
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.White
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(53, 27)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(45, 22)
        Me.Label37.TabIndex = 38
        Me.Label37.Text = "Présence rouleau"
        '
        'imgMoteur
        '
        Me.imgMoteur.Image = My.Resources.Resources.offsortie
        Me.imgMoteur.Location = New System.Drawing.Point(7, 236)
        Me.imgMoteur.Name = "imgMoteur"
        Me.imgMoteur.Size = New System.Drawing.Size(17, 17)
        Me.imgMoteur.TabIndex = 39
        Me.imgMoteur.TabStop = False
        '
        'imgBoutonFEED
        '
        Me.imgBoutonFEED.BackColor = System.Drawing.Color.Transparent
        Me.imgBoutonFEED.Image = My.Resources.Resources.remote_red
        Me.imgBoutonFEED.Location = New System.Drawing.Point(144, 204)
        Me.imgBoutonFEED.Name = "imgBoutonFEED"
        Me.imgBoutonFEED.Size = New System.Drawing.Size(16, 16)
        Me.imgBoutonFEED.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgBoutonFEED.TabIndex = 32
        Me.imgBoutonFEED.TabStop = False
        '
        'imgBoutonPRINT
        '
        Me.imgBoutonPRINT.BackColor = System.Drawing.Color.Transparent
        Me.imgBoutonPRINT.Image = My.Resources.Resources.remote_red
        Me.imgBoutonPRINT.Location = New System.Drawing.Point(130, 213)
        Me.imgBoutonPRINT.Name = "imgBoutonPRINT"
        Me.imgBoutonPRINT.Size = New System.Drawing.Size(16, 16)
        Me.imgBoutonPRINT.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgBoutonPRINT.TabIndex = 27
        Me.imgBoutonPRINT.TabStop = False
        '
        'imgPresencePapier
        '
        Me.imgPresencePapier.BackColor = System.Drawing.Color.Transparent
        Me.imgPresencePapier.Image = My.Resources.Resources.remote_red
        Me.imgPresencePapier.Location = New System.Drawing.Point(174, 124)
        Me.imgPresencePapier.Name = "imgPresencePapier"
        Me.imgPresencePapier.Size = New System.Drawing.Size(16, 16)
        Me.imgPresencePapier.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPresencePapier.TabIndex = 31
        Me.imgPresencePapier.TabStop = False
        '
        'imgPapierSortie
        '
        Me.imgPapierSortie.BackColor = System.Drawing.Color.Transparent
        Me.imgPapierSortie.Image = My.Resources.Resources.remote_red
        Me.imgPapierSortie.Location = New System.Drawing.Point(139, 168)
        Me.imgPapierSortie.Name = "imgPapierSortie"
        Me.imgPapierSortie.Size = New System.Drawing.Size(16, 16)
        Me.imgPapierSortie.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPapierSortie.TabIndex = 29
        Me.imgPapierSortie.TabStop = False
        '
        'imgBourrage
        '
        Me.imgBourrage.BackColor = System.Drawing.Color.Transparent
        Me.imgBourrage.Image = My.Resources.Resources.remote_red
        Me.imgBourrage.Location = New System.Drawing.Point(131, 133)
        Me.imgBourrage.Name = "imgBourrage"
        Me.imgBourrage.Size = New System.Drawing.Size(16, 16)
        Me.imgBourrage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgBourrage.TabIndex = 28
        Me.imgBourrage.TabStop = False
        '
        'imgPresenceRouleau
        '
        Me.imgPresenceRouleau.BackColor = System.Drawing.Color.Transparent
        Me.imgPresenceRouleau.Image = My.Resources.Resources.remote_red
        Me.imgPresenceRouleau.Location = New System.Drawing.Point(95, 30)
        Me.imgPresenceRouleau.Name = "imgPresenceRouleau"
        Me.imgPresenceRouleau.Size = New System.Drawing.Size(16, 16)
        Me.imgPresenceRouleau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgPresenceRouleau.TabIndex = 30
        Me.imgPresenceRouleau.TabStop = False
        '
        'PictureBox17
        '
        Me.PictureBox17.Image = My.Resources.Resources.tg2460
        Me.PictureBox17.Location = New System.Drawing.Point(0, 9)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(214, 266)
        Me.PictureBox17.TabIndex = 22
        Me.PictureBox17.TabStop = False
        '
        'lblMessageError
        '
        Me.lblMessageError.ForeColor = System.Drawing.Color.Red
        Me.lblMessageError.Location = New System.Drawing.Point(3, 281)
        Me.lblMessageError.Name = "lblMessageError"
        Me.lblMessageError.Size = New System.Drawing.Size(211, 49)
        Me.lblMessageError.TabIndex = 41
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Actualisation toutes les 1 sec."
        '
        'ControlTG2460
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMessageError)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.imgMoteur)
        Me.Controls.Add(Me.imgBoutonFEED)
        Me.Controls.Add(Me.imgBoutonPRINT)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.imgPresencePapier)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.imgPapierSortie)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.imgBourrage)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.imgPresenceRouleau)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.PictureBox17)
        Me.MaximumSize = New System.Drawing.Size(214, 330)
        Me.MinimumSize = New System.Drawing.Size(214, 258)
        Me.Name = "ControlTG2460"
        Me.Size = New System.Drawing.Size(214, 330)
        CType(Me.imgMoteur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBoutonFEED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBoutonPRINT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPresencePapier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPapierSortie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBourrage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPresenceRouleau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents imgMoteur As System.Windows.Forms.PictureBox
    Friend WithEvents imgBoutonFEED As System.Windows.Forms.PictureBox
    Friend WithEvents imgBoutonPRINT As System.Windows.Forms.PictureBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents imgPresencePapier As System.Windows.Forms.PictureBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents imgPapierSortie As System.Windows.Forms.PictureBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents imgBourrage As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents imgPresenceRouleau As System.Windows.Forms.PictureBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lblMessageError As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
