Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashELRETRA
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplashELRETRA))
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.imgBandeau = New System.Windows.Forms.PictureBox
        CType(Me.imgBandeau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.White
        Me.lblMessage.Location = New System.Drawing.Point(127, 248)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(168, 24)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Chargement ..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Black
        Me.lblVersion.Location = New System.Drawing.Point(395, 194)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(151, 27)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "Version 3.0.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgBandeau
        '
        Me.imgBandeau.BackColor = System.Drawing.Color.Transparent
        Me.imgBandeau.Image = CType(resources.GetObject("imgBandeau.Image"), System.Drawing.Image)
        Me.imgBandeau.Location = New System.Drawing.Point(126, 275)
        Me.imgBandeau.Name = "imgBandeau"
        Me.imgBandeau.Size = New System.Drawing.Size(180, 4)
        Me.imgBandeau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgBandeau.TabIndex = 1
        Me.imgBandeau.TabStop = False
        '
        'frmSplashELRETRA
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(570, 280)
        Me.Controls.Add(Me.imgBandeau)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblMessage)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplashELRETRA"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.imgBandeau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblMessage As System.Windows.Forms.Label
    Private WithEvents lblVersion As System.Windows.Forms.Label
    Private WithEvents imgBandeau As System.Windows.Forms.PictureBox
End Class
