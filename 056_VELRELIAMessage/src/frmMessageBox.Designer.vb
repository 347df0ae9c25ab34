<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessageBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessageBox))
        Me.imgAsterisk = New System.Windows.Forms.PictureBox()
        Me.imgError = New System.Windows.Forms.PictureBox()
        Me.imgExclamation = New System.Windows.Forms.PictureBox()
        Me.imgHand = New System.Windows.Forms.PictureBox()
        Me.imgInformation = New System.Windows.Forms.PictureBox()
        Me.imgQuestion = New System.Windows.Forms.PictureBox()
        Me.imgStop = New System.Windows.Forms.PictureBox()
        Me.imgWarning = New System.Windows.Forms.PictureBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.imgPerso = New System.Windows.Forms.PictureBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lnkEnvoyerRapport = New System.Windows.Forms.LinkLabel()
        Me.txtDetail = New System.Windows.Forms.TextBox()
        Me.cmdBouton1 = New System.Windows.Forms.Button()
        Me.cmdBouton2 = New System.Windows.Forms.Button()
        Me.cmdBouton3 = New System.Windows.Forms.Button()
        Me.cmdDetail = New System.Windows.Forms.Button()
        CType(Me.imgAsterisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgExclamation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgQuestion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPerso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgAsterisk
        '
        Me.imgAsterisk.Image = CType(resources.GetObject("imgAsterisk.Image"), System.Drawing.Image)
        Me.imgAsterisk.Location = New System.Drawing.Point(18, 17)
        Me.imgAsterisk.Name = "imgAsterisk"
        Me.imgAsterisk.Size = New System.Drawing.Size(70, 67)
        Me.imgAsterisk.TabIndex = 4
        Me.imgAsterisk.TabStop = False
        '
        'imgError
        '
        Me.imgError.Image = CType(resources.GetObject("imgError.Image"), System.Drawing.Image)
        Me.imgError.Location = New System.Drawing.Point(17, 15)
        Me.imgError.Name = "imgError"
        Me.imgError.Size = New System.Drawing.Size(68, 67)
        Me.imgError.TabIndex = 5
        Me.imgError.TabStop = False
        '
        'imgExclamation
        '
        Me.imgExclamation.Image = CType(resources.GetObject("imgExclamation.Image"), System.Drawing.Image)
        Me.imgExclamation.Location = New System.Drawing.Point(16, 16)
        Me.imgExclamation.Name = "imgExclamation"
        Me.imgExclamation.Size = New System.Drawing.Size(70, 65)
        Me.imgExclamation.TabIndex = 6
        Me.imgExclamation.TabStop = False
        '
        'imgHand
        '
        Me.imgHand.Image = CType(resources.GetObject("imgHand.Image"), System.Drawing.Image)
        Me.imgHand.Location = New System.Drawing.Point(18, 15)
        Me.imgHand.Name = "imgHand"
        Me.imgHand.Size = New System.Drawing.Size(75, 72)
        Me.imgHand.TabIndex = 7
        Me.imgHand.TabStop = False
        '
        'imgInformation
        '
        Me.imgInformation.Image = CType(resources.GetObject("imgInformation.Image"), System.Drawing.Image)
        Me.imgInformation.Location = New System.Drawing.Point(17, 16)
        Me.imgInformation.Name = "imgInformation"
        Me.imgInformation.Size = New System.Drawing.Size(70, 67)
        Me.imgInformation.TabIndex = 8
        Me.imgInformation.TabStop = False
        '
        'imgQuestion
        '
        Me.imgQuestion.Image = CType(resources.GetObject("imgQuestion.Image"), System.Drawing.Image)
        Me.imgQuestion.Location = New System.Drawing.Point(17, 16)
        Me.imgQuestion.Name = "imgQuestion"
        Me.imgQuestion.Size = New System.Drawing.Size(70, 68)
        Me.imgQuestion.TabIndex = 9
        Me.imgQuestion.TabStop = False
        '
        'imgStop
        '
        Me.imgStop.Image = CType(resources.GetObject("imgStop.Image"), System.Drawing.Image)
        Me.imgStop.Location = New System.Drawing.Point(16, 16)
        Me.imgStop.Name = "imgStop"
        Me.imgStop.Size = New System.Drawing.Size(75, 72)
        Me.imgStop.TabIndex = 10
        Me.imgStop.TabStop = False
        '
        'imgWarning
        '
        Me.imgWarning.Image = CType(resources.GetObject("imgWarning.Image"), System.Drawing.Image)
        Me.imgWarning.Location = New System.Drawing.Point(16, 16)
        Me.imgWarning.Name = "imgWarning"
        Me.imgWarning.Size = New System.Drawing.Size(80, 72)
        Me.imgWarning.TabIndex = 11
        Me.imgWarning.TabStop = False
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(17, 160)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(184, 16)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "CheckBox1"
        '
        'imgPerso
        '
        Me.imgPerso.Location = New System.Drawing.Point(17, 15)
        Me.imgPerso.Name = "imgPerso"
        Me.imgPerso.Size = New System.Drawing.Size(70, 70)
        Me.imgPerso.TabIndex = 12
        Me.imgPerso.TabStop = False
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Location = New System.Drawing.Point(114, 18)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(0, 13)
        Me.lblText.TabIndex = 0
        '
        'lnkEnvoyerRapport
        '
        Me.lnkEnvoyerRapport.BackColor = System.Drawing.Color.Transparent
        Me.lnkEnvoyerRapport.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkEnvoyerRapport.Location = New System.Drawing.Point(19, 175)
        Me.lnkEnvoyerRapport.Name = "lnkEnvoyerRapport"
        Me.lnkEnvoyerRapport.Size = New System.Drawing.Size(215, 13)
        Me.lnkEnvoyerRapport.TabIndex = 5
        Me.lnkEnvoyerRapport.TabStop = True
        Me.lnkEnvoyerRapport.Text = "Envoyer le rapport d'erreur"
        Me.lnkEnvoyerRapport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkEnvoyerRapport.Visible = False
        '
        'txtDetail
        '
        Me.txtDetail.Location = New System.Drawing.Point(16, 196)
        Me.txtDetail.Multiline = True
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.ReadOnly = True
        Me.txtDetail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDetail.Size = New System.Drawing.Size(272, 192)
        Me.txtDetail.TabIndex = 7
        Me.txtDetail.Visible = False
        '
        'cmdBouton1
        '
        Me.cmdBouton1.Location = New System.Drawing.Point(16, 120)
        Me.cmdBouton1.Name = "cmdBouton1"
        Me.cmdBouton1.Size = New System.Drawing.Size(78, 28)
        Me.cmdBouton1.TabIndex = 1
        Me.cmdBouton1.Text = "Button1"
        Me.cmdBouton1.UseVisualStyleBackColor = True
        '
        'cmdBouton2
        '
        Me.cmdBouton2.Location = New System.Drawing.Point(113, 120)
        Me.cmdBouton2.Name = "cmdBouton2"
        Me.cmdBouton2.Size = New System.Drawing.Size(78, 28)
        Me.cmdBouton2.TabIndex = 2
        Me.cmdBouton2.Text = "Button2"
        Me.cmdBouton2.UseVisualStyleBackColor = True
        '
        'cmdBouton3
        '
        Me.cmdBouton3.Location = New System.Drawing.Point(210, 120)
        Me.cmdBouton3.Name = "cmdBouton3"
        Me.cmdBouton3.Size = New System.Drawing.Size(78, 28)
        Me.cmdBouton3.TabIndex = 3
        Me.cmdBouton3.Text = "Button3"
        Me.cmdBouton3.UseVisualStyleBackColor = True
        '
        'cmdDetail
        '
        Me.cmdDetail.Location = New System.Drawing.Point(239, 170)
        Me.cmdDetail.Name = "cmdDetail"
        Me.cmdDetail.Size = New System.Drawing.Size(49, 22)
        Me.cmdDetail.TabIndex = 6
        Me.cmdDetail.Text = "Détail"
        Me.cmdDetail.UseVisualStyleBackColor = True
        '
        'frmMessageBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(306, 397)
        Me.Controls.Add(Me.imgInformation)
        Me.Controls.Add(Me.imgError)
        Me.Controls.Add(Me.cmdBouton3)
        Me.Controls.Add(Me.cmdBouton2)
        Me.Controls.Add(Me.cmdDetail)
        Me.Controls.Add(Me.cmdBouton1)
        Me.Controls.Add(Me.txtDetail)
        Me.Controls.Add(Me.lnkEnvoyerRapport)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.imgQuestion)
        Me.Controls.Add(Me.imgHand)
        Me.Controls.Add(Me.imgAsterisk)
        Me.Controls.Add(Me.imgPerso)
        Me.Controls.Add(Me.imgWarning)
        Me.Controls.Add(Me.imgStop)
        Me.Controls.Add(Me.imgExclamation)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessageBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.imgAsterisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgExclamation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgQuestion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPerso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDetail As System.Windows.Forms.TextBox
    Friend WithEvents cmdBouton1 As System.Windows.Forms.Button
    Friend WithEvents cmdBouton2 As System.Windows.Forms.Button
    Friend WithEvents cmdBouton3 As System.Windows.Forms.Button
    Friend WithEvents cmdDetail As System.Windows.Forms.Button
    Friend WithEvents lnkEnvoyerRapport As System.Windows.Forms.LinkLabel
    Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents imgInformation As System.Windows.Forms.PictureBox
    Friend WithEvents imgError As System.Windows.Forms.PictureBox
    Friend WithEvents imgQuestion As System.Windows.Forms.PictureBox
    Friend WithEvents imgHand As System.Windows.Forms.PictureBox
    Friend WithEvents imgAsterisk As System.Windows.Forms.PictureBox
    Friend WithEvents imgPerso As System.Windows.Forms.PictureBox
    Friend WithEvents imgWarning As System.Windows.Forms.PictureBox
    Friend WithEvents imgStop As System.Windows.Forms.PictureBox
    Friend WithEvents imgExclamation As System.Windows.Forms.PictureBox
End Class
