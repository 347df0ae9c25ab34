<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashTS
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplashTS))
        Me.lblVersion = New System.Windows.Forms.Label
        Me.imgBandeau = New System.Windows.Forms.PictureBox
        Me.imgPostgreSQL = New System.Windows.Forms.PictureBox
        CType(Me.imgBandeau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPostgreSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblVersion.Location = New System.Drawing.Point(415, 225)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(151, 27)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "Version 3.0.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgBandeau
        '
        Me.imgBandeau.BackColor = System.Drawing.Color.Transparent
        Me.imgBandeau.Image = CType(resources.GetObject("imgBandeau.Image"), System.Drawing.Image)
        Me.imgBandeau.Location = New System.Drawing.Point(4, 270)
        Me.imgBandeau.Name = "imgBandeau"
        Me.imgBandeau.Size = New System.Drawing.Size(79, 6)
        Me.imgBandeau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgBandeau.TabIndex = 1
        Me.imgBandeau.TabStop = False
        '
        'imgPostgreSQL
        '
        Me.imgPostgreSQL.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.imgPostgreSQL.Image = CType(resources.GetObject("imgPostgreSQL.Image"), System.Drawing.Image)
        Me.imgPostgreSQL.Location = New System.Drawing.Point(3, 254)
        Me.imgPostgreSQL.Name = "imgPostgreSQL"
        Me.imgPostgreSQL.Size = New System.Drawing.Size(80, 15)
        Me.imgPostgreSQL.TabIndex = 3
        Me.imgPostgreSQL.TabStop = False
        '
        'frmSplashTS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(568, 279)
        Me.Controls.Add(Me.imgPostgreSQL)
        Me.Controls.Add(Me.imgBandeau)
        Me.Controls.Add(Me.lblVersion)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplashTS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.imgBandeau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPostgreSQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblVersion As System.Windows.Forms.Label
    Private WithEvents imgBandeau As System.Windows.Forms.PictureBox
    Friend WithEvents imgPostgreSQL As System.Windows.Forms.PictureBox
End Class
