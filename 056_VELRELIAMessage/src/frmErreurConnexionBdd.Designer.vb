<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErreurConnexionBdd
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErreurConnexionBdd))
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.imgTitre = New System.Windows.Forms.PictureBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.lblTitreDbName = New System.Windows.Forms.Label()
        Me.lblDbName = New System.Windows.Forms.Label()
        Me.lblIpServer = New System.Windows.Forms.Label()
        Me.lblTitreIpServer = New System.Windows.Forms.Label()
        Me.lblPortServer = New System.Windows.Forms.Label()
        Me.lblTitrePortServer = New System.Windows.Forms.Label()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.lblTitreServerName = New System.Windows.Forms.Label()
        Me.grpConfiguration = New System.Windows.Forms.GroupBox()
        Me.grpErreur = New System.Windows.Forms.GroupBox()
        Me.lblErreur = New System.Windows.Forms.Label()
        Me.grpMessage = New System.Windows.Forms.GroupBox()
        CType(Me.imgTitre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfiguration.SuspendLayout()
        Me.grpErreur.SuspendLayout()
        Me.grpMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ForeColor = System.Drawing.Color.White
        Me.lblTitre.Location = New System.Drawing.Point(2, 10)
        Me.lblTitre.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(178, 39)
        Me.lblTitre.TabIndex = 102
        Me.lblTitre.Text = "Erreur de connexion à la base de données"
        Me.lblTitre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgTitre
        '
        Me.imgTitre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgTitre.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgTitre.Image = CType(resources.GetObject("imgTitre.Image"), System.Drawing.Image)
        Me.imgTitre.Location = New System.Drawing.Point(0, 0)
        Me.imgTitre.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.imgTitre.Name = "imgTitre"
        Me.imgTitre.Size = New System.Drawing.Size(182, 468)
        Me.imgTitre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgTitre.TabIndex = 103
        Me.imgTitre.TabStop = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblMessage.Location = New System.Drawing.Point(21, 19)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(738, 184)
        Me.lblMessage.TabIndex = 104
        Me.lblMessage.Text = "[TEXTE EXPLICATIF DE LA SOLUTION]"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmdFermer.Location = New System.Drawing.Point(523, 424)
        Me.cmdFermer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(140, 31)
        Me.cmdFermer.TabIndex = 105
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'lblTitreDbName
        '
        Me.lblTitreDbName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDbName.Location = New System.Drawing.Point(295, 51)
        Me.lblTitreDbName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitreDbName.Name = "lblTitreDbName"
        Me.lblTitreDbName.Size = New System.Drawing.Size(128, 14)
        Me.lblTitreDbName.TabIndex = 106
        Me.lblTitreDbName.Text = "Base de données :"
        Me.lblTitreDbName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDbName
        '
        Me.lblDbName.AutoSize = True
        Me.lblDbName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDbName.Location = New System.Drawing.Point(426, 51)
        Me.lblDbName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDbName.Name = "lblDbName"
        Me.lblDbName.Size = New System.Drawing.Size(43, 14)
        Me.lblDbName.TabIndex = 107
        Me.lblDbName.Text = "[BDD]"
        '
        'lblIpServer
        '
        Me.lblIpServer.AutoSize = True
        Me.lblIpServer.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIpServer.Location = New System.Drawing.Point(116, 28)
        Me.lblIpServer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIpServer.Name = "lblIpServer"
        Me.lblIpServer.Size = New System.Drawing.Size(30, 14)
        Me.lblIpServer.TabIndex = 109
        Me.lblIpServer.Text = "[IP]"
        '
        'lblTitreIpServer
        '
        Me.lblTitreIpServer.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIpServer.Location = New System.Drawing.Point(28, 28)
        Me.lblTitreIpServer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitreIpServer.Name = "lblTitreIpServer"
        Me.lblTitreIpServer.Size = New System.Drawing.Size(85, 14)
        Me.lblTitreIpServer.TabIndex = 108
        Me.lblTitreIpServer.Text = "Adresse IP :"
        Me.lblTitreIpServer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPortServer
        '
        Me.lblPortServer.AutoSize = True
        Me.lblPortServer.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPortServer.Location = New System.Drawing.Point(116, 51)
        Me.lblPortServer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPortServer.Name = "lblPortServer"
        Me.lblPortServer.Size = New System.Drawing.Size(50, 14)
        Me.lblPortServer.TabIndex = 111
        Me.lblPortServer.Text = "[PORT]"
        '
        'lblTitrePortServer
        '
        Me.lblTitrePortServer.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePortServer.Location = New System.Drawing.Point(28, 51)
        Me.lblTitrePortServer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitrePortServer.Name = "lblTitrePortServer"
        Me.lblTitrePortServer.Size = New System.Drawing.Size(85, 14)
        Me.lblTitrePortServer.TabIndex = 110
        Me.lblTitrePortServer.Text = "Port :"
        Me.lblTitrePortServer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblServerName
        '
        Me.lblServerName.AutoSize = True
        Me.lblServerName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerName.Location = New System.Drawing.Point(426, 28)
        Me.lblServerName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(74, 14)
        Me.lblServerName.TabIndex = 113
        Me.lblServerName.Text = "[SERVEUR]"
        '
        'lblTitreServerName
        '
        Me.lblTitreServerName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreServerName.Location = New System.Drawing.Point(295, 28)
        Me.lblTitreServerName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitreServerName.Name = "lblTitreServerName"
        Me.lblTitreServerName.Size = New System.Drawing.Size(128, 14)
        Me.lblTitreServerName.TabIndex = 112
        Me.lblTitreServerName.Text = "Nom du serveur :"
        Me.lblTitreServerName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grpConfiguration
        '
        Me.grpConfiguration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpConfiguration.Controls.Add(Me.lblTitreIpServer)
        Me.grpConfiguration.Controls.Add(Me.lblServerName)
        Me.grpConfiguration.Controls.Add(Me.lblTitreDbName)
        Me.grpConfiguration.Controls.Add(Me.lblTitreServerName)
        Me.grpConfiguration.Controls.Add(Me.lblDbName)
        Me.grpConfiguration.Controls.Add(Me.lblPortServer)
        Me.grpConfiguration.Controls.Add(Me.lblIpServer)
        Me.grpConfiguration.Controls.Add(Me.lblTitrePortServer)
        Me.grpConfiguration.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConfiguration.Location = New System.Drawing.Point(195, 12)
        Me.grpConfiguration.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.grpConfiguration.Name = "grpConfiguration"
        Me.grpConfiguration.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.grpConfiguration.Size = New System.Drawing.Size(776, 82)
        Me.grpConfiguration.TabIndex = 114
        Me.grpConfiguration.TabStop = False
        Me.grpConfiguration.Text = "Configuration actuelle de connexion au serveur de base de données"
        '
        'grpErreur
        '
        Me.grpErreur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpErreur.Controls.Add(Me.lblErreur)
        Me.grpErreur.Font = New System.Drawing.Font("Verdana", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpErreur.Location = New System.Drawing.Point(195, 105)
        Me.grpErreur.Name = "grpErreur"
        Me.grpErreur.Size = New System.Drawing.Size(776, 87)
        Me.grpErreur.TabIndex = 115
        Me.grpErreur.TabStop = False
        Me.grpErreur.Text = "Message d'anomalie"
        '
        'lblErreur
        '
        Me.lblErreur.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErreur.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErreur.Location = New System.Drawing.Point(21, 18)
        Me.lblErreur.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblErreur.Name = "lblErreur"
        Me.lblErreur.Size = New System.Drawing.Size(738, 61)
        Me.lblErreur.TabIndex = 105
        Me.lblErreur.Text = "[TEXTE EXPLICATIF DE L'ERREUR]"
        Me.lblErreur.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpMessage
        '
        Me.grpMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMessage.Controls.Add(Me.lblMessage)
        Me.grpMessage.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMessage.Location = New System.Drawing.Point(195, 202)
        Me.grpMessage.Name = "grpMessage"
        Me.grpMessage.Size = New System.Drawing.Size(776, 214)
        Me.grpMessage.TabIndex = 116
        Me.grpMessage.TabStop = False
        Me.grpMessage.Text = "Comment résoudre ce problème ?"
        '
        'frmErreurConnexionBdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 468)
        Me.Controls.Add(Me.grpMessage)
        Me.Controls.Add(Me.grpErreur)
        Me.Controls.Add(Me.grpConfiguration)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgTitre)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(780, 270)
        Me.Name = "frmErreurConnexionBdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Erreur de connexion à la base de données"
        CType(Me.imgTitre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfiguration.ResumeLayout(False)
        Me.grpConfiguration.PerformLayout()
        Me.grpErreur.ResumeLayout(False)
        Me.grpMessage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblTitre As Label
    Friend WithEvents imgTitre As PictureBox
    Friend WithEvents lblMessage As Label
    Friend WithEvents cmdFermer As Button
    Friend WithEvents lblTitreDbName As Label
    Friend WithEvents lblDbName As Label
    Friend WithEvents lblIpServer As Label
    Friend WithEvents lblTitreIpServer As Label
    Friend WithEvents lblPortServer As Label
    Friend WithEvents lblTitrePortServer As Label
    Friend WithEvents lblServerName As Label
    Friend WithEvents lblTitreServerName As Label
    Friend WithEvents grpConfiguration As GroupBox
    Friend WithEvents grpErreur As GroupBox
    Friend WithEvents lblErreur As Label
    Friend WithEvents grpMessage As GroupBox
End Class
