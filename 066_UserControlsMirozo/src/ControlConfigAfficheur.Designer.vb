<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlConfigAfficheur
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpConfigAfficheur = New System.Windows.Forms.GroupBox
        Me.optDiagExterne = New System.Windows.Forms.RadioButton
        Me.numTempsAffichageConfig = New System.Windows.Forms.NumericUpDown
        Me.optDiagInterne = New System.Windows.Forms.RadioButton
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.chkRotation180EcranExterne = New System.Windows.Forms.CheckBox
        Me.chkRotation180EcranInterne = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.chkPermuteEcran = New System.Windows.Forms.CheckBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.grpConfigAfficheur.SuspendLayout()
        CType(Me.numTempsAffichageConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpConfigAfficheur
        '
        Me.grpConfigAfficheur.BackColor = System.Drawing.SystemColors.Window
        Me.grpConfigAfficheur.Controls.Add(Me.optDiagExterne)
        Me.grpConfigAfficheur.Controls.Add(Me.numTempsAffichageConfig)
        Me.grpConfigAfficheur.Controls.Add(Me.optDiagInterne)
        Me.grpConfigAfficheur.Controls.Add(Me.PictureBox5)
        Me.grpConfigAfficheur.Controls.Add(Me.chkRotation180EcranExterne)
        Me.grpConfigAfficheur.Controls.Add(Me.chkRotation180EcranInterne)
        Me.grpConfigAfficheur.Controls.Add(Me.Label14)
        Me.grpConfigAfficheur.Controls.Add(Me.chkPermuteEcran)
        Me.grpConfigAfficheur.Controls.Add(Me.Label30)
        Me.grpConfigAfficheur.Controls.Add(Me.PictureBox4)
        Me.grpConfigAfficheur.Controls.Add(Me.Label29)
        Me.grpConfigAfficheur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpConfigAfficheur.ForeColor = System.Drawing.Color.Navy
        Me.grpConfigAfficheur.Location = New System.Drawing.Point(0, 0)
        Me.grpConfigAfficheur.MinimumSize = New System.Drawing.Size(316, 180)
        Me.grpConfigAfficheur.Name = "grpConfigAfficheur"
        Me.grpConfigAfficheur.Size = New System.Drawing.Size(326, 180)
        Me.grpConfigAfficheur.TabIndex = 33
        Me.grpConfigAfficheur.TabStop = False
        Me.grpConfigAfficheur.Text = "          Afficheurs"
        '
        'optDiagExterne
        '
        Me.optDiagExterne.AutoSize = True
        Me.optDiagExterne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDiagExterne.Location = New System.Drawing.Point(242, 32)
        Me.optDiagExterne.Name = "optDiagExterne"
        Me.optDiagExterne.Size = New System.Drawing.Size(60, 17)
        Me.optDiagExterne.TabIndex = 24
        Me.optDiagExterne.Text = "externe"
        Me.optDiagExterne.UseVisualStyleBackColor = True
        '
        'numTempsAffichageConfig
        '
        Me.numTempsAffichageConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.numTempsAffichageConfig.Location = New System.Drawing.Point(211, 51)
        Me.numTempsAffichageConfig.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.numTempsAffichageConfig.Name = "numTempsAffichageConfig"
        Me.numTempsAffichageConfig.Size = New System.Drawing.Size(44, 20)
        Me.numTempsAffichageConfig.TabIndex = 3
        Me.numTempsAffichageConfig.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTempsAffichageConfig.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'optDiagInterne
        '
        Me.optDiagInterne.AutoSize = True
        Me.optDiagInterne.Checked = True
        Me.optDiagInterne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDiagInterne.Location = New System.Drawing.Point(179, 32)
        Me.optDiagInterne.Name = "optDiagInterne"
        Me.optDiagInterne.Size = New System.Drawing.Size(57, 17)
        Me.optDiagInterne.TabIndex = 23
        Me.optDiagInterne.TabStop = True
        Me.optDiagInterne.Text = "interne"
        Me.optDiagInterne.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.afficheur
        Me.PictureBox5.Location = New System.Drawing.Point(6, -4)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 33
        Me.PictureBox5.TabStop = False
        '
        'chkRotation180EcranExterne
        '
        Me.chkRotation180EcranExterne.AutoSize = True
        Me.chkRotation180EcranExterne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRotation180EcranExterne.Location = New System.Drawing.Point(20, 88)
        Me.chkRotation180EcranExterne.Name = "chkRotation180EcranExterne"
        Me.chkRotation180EcranExterne.Size = New System.Drawing.Size(193, 17)
        Me.chkRotation180EcranExterne.TabIndex = 22
        Me.chkRotation180EcranExterne.Text = "Rotation de 180° de l'écran externe"
        Me.chkRotation180EcranExterne.UseVisualStyleBackColor = True
        '
        'chkRotation180EcranInterne
        '
        Me.chkRotation180EcranInterne.AutoSize = True
        Me.chkRotation180EcranInterne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRotation180EcranInterne.Location = New System.Drawing.Point(20, 72)
        Me.chkRotation180EcranInterne.Name = "chkRotation180EcranInterne"
        Me.chkRotation180EcranInterne.Size = New System.Drawing.Size(190, 17)
        Me.chkRotation180EcranInterne.TabIndex = 22
        Me.chkRotation180EcranInterne.Text = "Rotation de 180° de l'écran interne"
        Me.chkRotation180EcranInterne.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(17, 53)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(265, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Temps d'affichage de la config. au boot                 sec."
        '
        'chkPermuteEcran
        '
        Me.chkPermuteEcran.AutoSize = True
        Me.chkPermuteEcran.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPermuteEcran.Location = New System.Drawing.Point(20, 104)
        Me.chkPermuteEcran.Name = "chkPermuteEcran"
        Me.chkPermuteEcran.Size = New System.Drawing.Size(119, 17)
        Me.chkPermuteEcran.TabIndex = 22
        Me.chkPermuteEcran.Text = "Permuter les écrans"
        Me.chkPermuteEcran.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(17, 34)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(162, 13)
        Me.Label30.TabIndex = 19
        Me.Label30.Text = "Afficher le diagnostic sur l'écran :"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox4.Image = My.Resources.Resources.info
        Me.PictureBox4.Location = New System.Drawing.Point(4, 127)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(24, 23)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 15
        Me.PictureBox4.TabStop = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Window
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(28, 126)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(290, 44)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "Par défaut, les données sont affichées sur l'écran interne." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "En permutant les écr" & _
            "ans, les données seront affichées sur l'écran externe." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ControlConfigAfficheur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.grpConfigAfficheur)
        Me.MinimumSize = New System.Drawing.Size(316, 180)
        Me.Name = "ControlConfigAfficheur"
        Me.Size = New System.Drawing.Size(326, 180)
        Me.grpConfigAfficheur.ResumeLayout(False)
        Me.grpConfigAfficheur.PerformLayout()
        CType(Me.numTempsAffichageConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpConfigAfficheur As System.Windows.Forms.GroupBox
    Friend WithEvents optDiagExterne As System.Windows.Forms.RadioButton
    Friend WithEvents numTempsAffichageConfig As System.Windows.Forms.NumericUpDown
    Friend WithEvents optDiagInterne As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents chkRotation180EcranExterne As System.Windows.Forms.CheckBox
    Friend WithEvents chkRotation180EcranInterne As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkPermuteEcran As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label29 As System.Windows.Forms.Label

End Class
