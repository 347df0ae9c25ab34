<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPatch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPatch))
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdAnnuler = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cmdProgress = New System.Windows.Forms.ProgressBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtFichier = New System.Windows.Forms.Label
        Me.pnlProgress = New System.Windows.Forms.Panel
        Me.lblVersionPatch = New System.Windows.Forms.Label
        Me.txtLisezMoi = New System.Windows.Forms.TextBox
        Me.pnlLisezMoi = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdAfficherLisezMoi = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgress.SuspendLayout()
        Me.pnlLisezMoi.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Yellow
        Me.Label1.Location = New System.Drawing.Point(419, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(327, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Patch de mise à jour LorbeVo"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(378, 513)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdOk.Size = New System.Drawing.Size(78, 28)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "   &Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnuler.Image = CType(resources.GetObject("cmdAnnuler.Image"), System.Drawing.Image)
        Me.cmdAnnuler.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnuler.Location = New System.Drawing.Point(520, 513)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 4
        Me.cmdAnnuler.Text = "&Annuler"
        Me.cmdAnnuler.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnuler.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(236, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(510, 82)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(79, 194)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(91, 213)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'cmdProgress
        '
        Me.cmdProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProgress.Location = New System.Drawing.Point(3, 39)
        Me.cmdProgress.Name = "cmdProgress"
        Me.cmdProgress.Size = New System.Drawing.Size(489, 23)
        Me.cmdProgress.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(334, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Installation des nouveaux fichiers :"
        '
        'txtFichier
        '
        Me.txtFichier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFichier.BackColor = System.Drawing.Color.Transparent
        Me.txtFichier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFichier.ForeColor = System.Drawing.Color.Black
        Me.txtFichier.Location = New System.Drawing.Point(3, 20)
        Me.txtFichier.Name = "txtFichier"
        Me.txtFichier.Size = New System.Drawing.Size(489, 16)
        Me.txtFichier.TabIndex = 1
        '
        'pnlProgress
        '
        Me.pnlProgress.BackColor = System.Drawing.Color.Transparent
        Me.pnlProgress.Controls.Add(Me.Label3)
        Me.pnlProgress.Controls.Add(Me.txtFichier)
        Me.pnlProgress.Controls.Add(Me.cmdProgress)
        Me.pnlProgress.Location = New System.Drawing.Point(236, 483)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(495, 65)
        Me.pnlProgress.TabIndex = 7
        Me.pnlProgress.Visible = False
        '
        'lblVersionPatch
        '
        Me.lblVersionPatch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersionPatch.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionPatch.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblVersionPatch.ForeColor = System.Drawing.Color.Yellow
        Me.lblVersionPatch.Location = New System.Drawing.Point(428, 39)
        Me.lblVersionPatch.Name = "lblVersionPatch"
        Me.lblVersionPatch.Size = New System.Drawing.Size(316, 15)
        Me.lblVersionPatch.TabIndex = 1
        Me.lblVersionPatch.Text = "Version Optimum"
        Me.lblVersionPatch.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtLisezMoi
        '
        Me.txtLisezMoi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLisezMoi.Location = New System.Drawing.Point(13, 20)
        Me.txtLisezMoi.Multiline = True
        Me.txtLisezMoi.Name = "txtLisezMoi"
        Me.txtLisezMoi.ReadOnly = True
        Me.txtLisezMoi.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLisezMoi.Size = New System.Drawing.Size(489, 268)
        Me.txtLisezMoi.TabIndex = 1
        '
        'pnlLisezMoi
        '
        Me.pnlLisezMoi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLisezMoi.BackColor = System.Drawing.Color.Transparent
        Me.pnlLisezMoi.Controls.Add(Me.Label4)
        Me.pnlLisezMoi.Controls.Add(Me.txtLisezMoi)
        Me.pnlLisezMoi.Location = New System.Drawing.Point(226, 184)
        Me.pnlLisezMoi.Name = "pnlLisezMoi"
        Me.pnlLisezMoi.Size = New System.Drawing.Size(505, 291)
        Me.pnlLisezMoi.TabIndex = 6
        Me.pnlLisezMoi.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(10, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(492, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Liste des dernières modifications apportées par ce patch :"
        '
        'cmdAfficherLisezMoi
        '
        Me.cmdAfficherLisezMoi.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAfficherLisezMoi.Location = New System.Drawing.Point(239, 190)
        Me.cmdAfficherLisezMoi.Name = "cmdAfficherLisezMoi"
        Me.cmdAfficherLisezMoi.Size = New System.Drawing.Size(315, 26)
        Me.cmdAfficherLisezMoi.TabIndex = 5
        Me.cmdAfficherLisezMoi.Text = "Consulter les modifications apportées par ce patch"
        Me.cmdAfficherLisezMoi.UseVisualStyleBackColor = True
        '
        'frmPatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(756, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdAfficherLisezMoi)
        Me.Controls.Add(Me.pnlLisezMoi)
        Me.Controls.Add(Me.lblVersionPatch)
        Me.Controls.Add(Me.pnlProgress)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPatch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mise à jour - LorbeVo"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgress.ResumeLayout(False)
        Me.pnlLisezMoi.ResumeLayout(False)
        Me.pnlLisezMoi.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdAnnuler As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFichier As System.Windows.Forms.Label
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents lblVersionPatch As System.Windows.Forms.Label
    Friend WithEvents txtLisezMoi As System.Windows.Forms.TextBox
    Friend WithEvents pnlLisezMoi As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdAfficherLisezMoi As System.Windows.Forms.Button

End Class
