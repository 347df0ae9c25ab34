<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents imgPostGre As System.Windows.Forms.PictureBox
    Friend WithEvents imgLogo As System.Windows.Forms.PictureBox
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents imgForm As System.Windows.Forms.PictureBox
    Friend WithEvents imgGif As System.Windows.Forms.PictureBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.imgGif = New System.Windows.Forms.PictureBox()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.imgPostGre = New System.Windows.Forms.PictureBox()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.imgForm = New System.Windows.Forms.PictureBox()
        CType(Me.imgGif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPostGre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgForm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Black
        Me.lblMessage.Location = New System.Drawing.Point(99, 121)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(240, 24)
        Me.lblMessage.TabIndex = 3
        Me.lblMessage.Text = "Initialisation du repas en cours ..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMessage.UseMnemonic = False
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Ivory
        Me.lblVersion.Location = New System.Drawing.Point(164, 79)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(178, 24)
        Me.lblVersion.TabIndex = 4
        Me.lblVersion.Text = "Version 3.0.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgGif
        '
        Me.imgGif.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.imgGif.Image = CType(resources.GetObject("imgGif.Image"), System.Drawing.Image)
        Me.imgGif.Location = New System.Drawing.Point(0, 156)
        Me.imgGif.Name = "imgGif"
        Me.imgGif.Size = New System.Drawing.Size(371, 6)
        Me.imgGif.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgGif.TabIndex = 6
        Me.imgGif.TabStop = False
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(349, 1)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(20, 21)
        Me.cmdFermer.TabIndex = 10
        Me.cmdFermer.Text = "X"
        Me.cmdFermer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'imgPostGre
        '
        Me.imgPostGre.Image = CType(resources.GetObject("imgPostGre.Image"), System.Drawing.Image)
        Me.imgPostGre.Location = New System.Drawing.Point(3, 138)
        Me.imgPostGre.Name = "imgPostGre"
        Me.imgPostGre.Size = New System.Drawing.Size(80, 15)
        Me.imgPostGre.TabIndex = 12
        Me.imgPostGre.TabStop = False
        '
        'imgLogo
        '
        Me.imgLogo.BackColor = System.Drawing.Color.Transparent
        Me.imgLogo.Location = New System.Drawing.Point(213, 28)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(129, 48)
        Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLogo.TabIndex = 11
        Me.imgLogo.TabStop = False
        '
        'imgForm
        '
        Me.imgForm.BackColor = System.Drawing.Color.Transparent
        Me.imgForm.Image = CType(resources.GetObject("imgForm.Image"), System.Drawing.Image)
        Me.imgForm.Location = New System.Drawing.Point(14, 3)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(117, 121)
        Me.imgForm.TabIndex = 9
        Me.imgForm.TabStop = False
        '
        'frmSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(371, 162)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgPostGre)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.imgLogo)
        Me.Controls.Add(Me.imgForm)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.imgGif)
        Me.Controls.Add(Me.lblVersion)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSplash"
        CType(Me.imgGif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPostGre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgForm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
