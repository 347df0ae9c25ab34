<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlConfigLecteurLordalin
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
        Me.components = New System.ComponentModel.Container()
        Me.grpConfigLecteur = New System.Windows.Forms.GroupBox()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.cmdEnvoyer = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.cboProtocole = New System.Windows.Forms.ComboBox()
        Me.cboBuzzer = New System.Windows.Forms.ComboBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.flpTypeBadges = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlTypeBadge = New System.Windows.Forms.Panel()
        Me.cmdAddTypeBadge = New System.Windows.Forms.Button()
        Me.cmdSupTypeBadge = New System.Windows.Forms.Button()
        Me.cboBadge0 = New System.Windows.Forms.ComboBox()
        Me.lblProtocole = New System.Windows.Forms.Label()
        Me.lblBuzzer = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpConfigLecteur.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpTypeBadges.SuspendLayout()
        Me.pnlTypeBadge.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpConfigLecteur
        '
        Me.grpConfigLecteur.Controls.Add(Me.cmdReset)
        Me.grpConfigLecteur.Controls.Add(Me.cmdEnvoyer)
        Me.grpConfigLecteur.Controls.Add(Me.Label1)
        Me.grpConfigLecteur.Controls.Add(Me.lblVersion)
        Me.grpConfigLecteur.Controls.Add(Me.cboProtocole)
        Me.grpConfigLecteur.Controls.Add(Me.cboBuzzer)
        Me.grpConfigLecteur.Controls.Add(Me.PictureBox7)
        Me.grpConfigLecteur.Controls.Add(Me.flpTypeBadges)
        Me.grpConfigLecteur.Controls.Add(Me.lblProtocole)
        Me.grpConfigLecteur.Controls.Add(Me.lblBuzzer)
        Me.grpConfigLecteur.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpConfigLecteur.Location = New System.Drawing.Point(0, 0)
        Me.grpConfigLecteur.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.grpConfigLecteur.Name = "grpConfigLecteur"
        Me.grpConfigLecteur.Size = New System.Drawing.Size(200, 290)
        Me.grpConfigLecteur.TabIndex = 4
        Me.grpConfigLecteur.TabStop = False
        Me.grpConfigLecteur.Text = "            Lecteur Lordalin sur COM"
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(73, 257)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(53, 23)
        Me.cmdReset.TabIndex = 49
        Me.cmdReset.Text = "Reset"
        Me.cmdReset.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdReset.UseVisualStyleBackColor = True
        Me.cmdReset.Visible = False
        '
        'cmdEnvoyer
        '
        Me.cmdEnvoyer.Location = New System.Drawing.Point(128, 257)
        Me.cmdEnvoyer.Name = "cmdEnvoyer"
        Me.cmdEnvoyer.Size = New System.Drawing.Size(61, 23)
        Me.cmdEnvoyer.TabIndex = 49
        Me.cmdEnvoyer.Text = "Envoyer"
        Me.ToolTip.SetToolTip(Me.cmdEnvoyer, "Envoyer la configuration du lecteur")
        Me.cmdEnvoyer.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 265)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Firmware :"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(63, 265)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(50, 13)
        Me.lblVersion.TabIndex = 38
        Me.lblVersion.Text = "???"
        '
        'cboProtocole
        '
        Me.cboProtocole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProtocole.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboProtocole.FormattingEnabled = True
        Me.cboProtocole.Items.AddRange(New Object() {"MIROZO", "RS232"})
        Me.cboProtocole.Location = New System.Drawing.Point(72, 28)
        Me.cboProtocole.Name = "cboProtocole"
        Me.cboProtocole.Size = New System.Drawing.Size(79, 21)
        Me.cboProtocole.TabIndex = 49
        '
        'cboBuzzer
        '
        Me.cboBuzzer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuzzer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBuzzer.FormattingEnabled = True
        Me.cboBuzzer.Items.AddRange(New Object() {"Pas de BIP", "Court", "Long"})
        Me.cboBuzzer.Location = New System.Drawing.Point(72, 54)
        Me.cboBuzzer.Name = "cboBuzzer"
        Me.cboBuzzer.Size = New System.Drawing.Size(79, 21)
        Me.cboBuzzer.TabIndex = 49
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = My.Resources.LecteurLordalin
        Me.PictureBox7.Location = New System.Drawing.Point(9, -1)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(32, 23)
        Me.PictureBox7.TabIndex = 48
        Me.PictureBox7.TabStop = False
        '
        'flpTypeBadges
        '
        Me.flpTypeBadges.AutoSize = True
        Me.flpTypeBadges.Controls.Add(Me.pnlTypeBadge)
        Me.flpTypeBadges.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpTypeBadges.Location = New System.Drawing.Point(4, 82)
        Me.flpTypeBadges.Name = "flpTypeBadges"
        Me.flpTypeBadges.Size = New System.Drawing.Size(189, 42)
        Me.flpTypeBadges.TabIndex = 30
        '
        'pnlTypeBadge
        '
        Me.pnlTypeBadge.Controls.Add(Me.cmdAddTypeBadge)
        Me.pnlTypeBadge.Controls.Add(Me.cmdSupTypeBadge)
        Me.pnlTypeBadge.Controls.Add(Me.cboBadge0)
        Me.pnlTypeBadge.Location = New System.Drawing.Point(0, 0)
        Me.pnlTypeBadge.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTypeBadge.Name = "pnlTypeBadge"
        Me.pnlTypeBadge.Size = New System.Drawing.Size(189, 26)
        Me.pnlTypeBadge.TabIndex = 29
        '
        'cmdAddTypeBadge
        '
        Me.cmdAddTypeBadge.Image = My.Resources.plus
        Me.cmdAddTypeBadge.Location = New System.Drawing.Point(151, -1)
        Me.cmdAddTypeBadge.Name = "cmdAddTypeBadge"
        Me.cmdAddTypeBadge.Size = New System.Drawing.Size(34, 24)
        Me.cmdAddTypeBadge.TabIndex = 31
        Me.cmdAddTypeBadge.UseVisualStyleBackColor = True
        '
        'cmdSupTypeBadge
        '
        Me.cmdSupTypeBadge.Image = My.Resources.supprimer
        Me.cmdSupTypeBadge.Location = New System.Drawing.Point(152, 0)
        Me.cmdSupTypeBadge.Name = "cmdSupTypeBadge"
        Me.cmdSupTypeBadge.Size = New System.Drawing.Size(34, 23)
        Me.cmdSupTypeBadge.TabIndex = 29
        Me.cmdSupTypeBadge.UseVisualStyleBackColor = True
        Me.cmdSupTypeBadge.Visible = False
        '
        'cboBadge0
        '
        Me.cboBadge0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBadge0.FormattingEnabled = True
        Me.cboBadge0.Items.AddRange(New Object() {"voir code"})
        Me.cboBadge0.Location = New System.Drawing.Point(6, 1)
        Me.cboBadge0.Name = "cboBadge0"
        Me.cboBadge0.Size = New System.Drawing.Size(141, 21)
        Me.cboBadge0.TabIndex = 28
        '
        'lblProtocole
        '
        Me.lblProtocole.Location = New System.Drawing.Point(7, 31)
        Me.lblProtocole.Name = "lblProtocole"
        Me.lblProtocole.Size = New System.Drawing.Size(64, 13)
        Me.lblProtocole.TabIndex = 38
        Me.lblProtocole.Text = "Protocole  :"
        '
        'lblBuzzer
        '
        Me.lblBuzzer.Location = New System.Drawing.Point(7, 56)
        Me.lblBuzzer.Name = "lblBuzzer"
        Me.lblBuzzer.Size = New System.Drawing.Size(64, 13)
        Me.lblBuzzer.TabIndex = 38
        Me.lblBuzzer.Text = "BIP buzzer :"
        '
        'ControlConfigLecteurLordalin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.grpConfigLecteur)
        Me.MinimumSize = New System.Drawing.Size(200, 290)
        Me.Name = "ControlConfigLecteurLordalin"
        Me.Size = New System.Drawing.Size(200, 290)
        Me.grpConfigLecteur.ResumeLayout(False)
        Me.grpConfigLecteur.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpTypeBadges.ResumeLayout(False)
        Me.pnlTypeBadge.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpConfigLecteur As System.Windows.Forms.GroupBox
    Friend WithEvents cboProtocole As System.Windows.Forms.ComboBox
    Friend WithEvents cboBuzzer As System.Windows.Forms.ComboBox
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents flpTypeBadges As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlTypeBadge As System.Windows.Forms.Panel
    Friend WithEvents cmdAddTypeBadge As System.Windows.Forms.Button
    Friend WithEvents cmdSupTypeBadge As System.Windows.Forms.Button
    Friend WithEvents cboBadge0 As System.Windows.Forms.ComboBox
    Friend WithEvents lblProtocole As System.Windows.Forms.Label
    Friend WithEvents lblBuzzer As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdEnvoyer As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

End Class
