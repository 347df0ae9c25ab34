<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransPIC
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
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPic = New System.Windows.Forms.ListBox
        Me.cmdInterrogerTout = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTrans = New System.Windows.Forms.RichTextBox
        Me.chkPause = New System.Windows.Forms.CheckBox
        Me.chkEmission = New System.Windows.Forms.CheckBox
        Me.chkReception = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optAfficheAscii = New System.Windows.Forms.RadioButton
        Me.optAfficheDecimal = New System.Windows.Forms.RadioButton
        Me.optAfficheHexa = New System.Windows.Forms.RadioButton
        Me.cmdRazTrame = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox12 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtTrace = New System.Windows.Forms.ListBox
        Me.cmdRazTrace = New System.Windows.Forms.Button
        Me.txtEditerMemoire = New System.Windows.Forms.Button
        Me.cmdFermer = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Cartes PIC"
        '
        'txtPic
        '
        Me.txtPic.FormattingEnabled = True
        Me.txtPic.Location = New System.Drawing.Point(12, 25)
        Me.txtPic.Name = "txtPic"
        Me.txtPic.Size = New System.Drawing.Size(90, 277)
        Me.txtPic.TabIndex = 1
        '
        'cmdInterrogerTout
        '
        Me.cmdInterrogerTout.Location = New System.Drawing.Point(12, 308)
        Me.cmdInterrogerTout.Name = "cmdInterrogerTout"
        Me.cmdInterrogerTout.Size = New System.Drawing.Size(90, 23)
        Me.cmdInterrogerTout.TabIndex = 2
        Me.cmdInterrogerTout.Text = "Interroger tout"
        Me.cmdInterrogerTout.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(114, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Trames"
        '
        'txtTrans
        '
        Me.txtTrans.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtTrans.Location = New System.Drawing.Point(114, 25)
        Me.txtTrans.Name = "txtTrans"
        Me.txtTrans.ReadOnly = True
        Me.txtTrans.Size = New System.Drawing.Size(520, 277)
        Me.txtTrans.TabIndex = 4
        Me.txtTrans.Text = ""
        '
        'chkPause
        '
        Me.chkPause.AutoSize = True
        Me.chkPause.Location = New System.Drawing.Point(114, 312)
        Me.chkPause.Name = "chkPause"
        Me.chkPause.Size = New System.Drawing.Size(56, 17)
        Me.chkPause.TabIndex = 5
        Me.chkPause.Text = "Pause"
        Me.chkPause.UseVisualStyleBackColor = True
        '
        'chkEmission
        '
        Me.chkEmission.AutoSize = True
        Me.chkEmission.Checked = True
        Me.chkEmission.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEmission.Location = New System.Drawing.Point(184, 312)
        Me.chkEmission.Name = "chkEmission"
        Me.chkEmission.Size = New System.Drawing.Size(67, 17)
        Me.chkEmission.TabIndex = 6
        Me.chkEmission.Text = "Emission"
        Me.chkEmission.UseVisualStyleBackColor = True
        '
        'chkReception
        '
        Me.chkReception.AutoSize = True
        Me.chkReception.Checked = True
        Me.chkReception.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReception.Location = New System.Drawing.Point(264, 312)
        Me.chkReception.Name = "chkReception"
        Me.chkReception.Size = New System.Drawing.Size(75, 17)
        Me.chkReception.TabIndex = 7
        Me.chkReception.Text = "Réception"
        Me.chkReception.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optAfficheAscii)
        Me.GroupBox1.Controls.Add(Me.optAfficheDecimal)
        Me.GroupBox1.Controls.Add(Me.optAfficheHexa)
        Me.GroupBox1.Location = New System.Drawing.Point(350, 302)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 36)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Affichage"
        '
        'optAfficheAscii
        '
        Me.optAfficheAscii.AutoSize = True
        Me.optAfficheAscii.Checked = True
        Me.optAfficheAscii.Location = New System.Drawing.Point(8, 14)
        Me.optAfficheAscii.Name = "optAfficheAscii"
        Me.optAfficheAscii.Size = New System.Drawing.Size(52, 17)
        Me.optAfficheAscii.TabIndex = 0
        Me.optAfficheAscii.TabStop = True
        Me.optAfficheAscii.Text = "ASCII"
        Me.optAfficheAscii.UseVisualStyleBackColor = True
        '
        'optAfficheDecimal
        '
        Me.optAfficheDecimal.AutoSize = True
        Me.optAfficheDecimal.Location = New System.Drawing.Point(68, 14)
        Me.optAfficheDecimal.Name = "optAfficheDecimal"
        Me.optAfficheDecimal.Size = New System.Drawing.Size(63, 17)
        Me.optAfficheDecimal.TabIndex = 1
        Me.optAfficheDecimal.Text = "Décimal"
        Me.optAfficheDecimal.UseVisualStyleBackColor = True
        '
        'optAfficheHexa
        '
        Me.optAfficheHexa.AutoSize = True
        Me.optAfficheHexa.Location = New System.Drawing.Point(138, 14)
        Me.optAfficheHexa.Name = "optAfficheHexa"
        Me.optAfficheHexa.Size = New System.Drawing.Size(50, 17)
        Me.optAfficheHexa.TabIndex = 2
        Me.optAfficheHexa.Text = "Hexa"
        Me.optAfficheHexa.UseVisualStyleBackColor = True
        '
        'cmdRazTrame
        '
        Me.cmdRazTrame.Location = New System.Drawing.Point(559, 308)
        Me.cmdRazTrame.Name = "cmdRazTrame"
        Me.cmdRazTrame.Size = New System.Drawing.Size(75, 23)
        Me.cmdRazTrame.TabIndex = 9
        Me.cmdRazTrame.Text = "Effacer"
        Me.cmdRazTrame.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Purple
        Me.Label5.Location = New System.Drawing.Point(646, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "N° PIC"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(646, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Emission"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Chartreuse
        Me.Label7.Location = New System.Drawing.Point(646, 65)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Réception avant STX"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.LimeGreen
        Me.Label8.Location = New System.Drawing.Point(646, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Réception"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(646, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Réception (carte)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(646, 125)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Octet en erreur"
        '
        'PictureBox12
        '
        Me.PictureBox12.BackColor = System.Drawing.Color.Gray
        Me.PictureBox12.Location = New System.Drawing.Point(12, 340)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(740, 2)
        Me.PictureBox12.TabIndex = 16
        Me.PictureBox12.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 348)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Erreurs"
        '
        'txtTrace
        '
        Me.txtTrace.FormattingEnabled = True
        Me.txtTrace.HorizontalScrollbar = True
        Me.txtTrace.Location = New System.Drawing.Point(12, 364)
        Me.txtTrace.Name = "txtTrace"
        Me.txtTrace.Size = New System.Drawing.Size(622, 121)
        Me.txtTrace.TabIndex = 18
        '
        'cmdRazTrace
        '
        Me.cmdRazTrace.Location = New System.Drawing.Point(646, 364)
        Me.cmdRazTrace.Name = "cmdRazTrace"
        Me.cmdRazTrace.Size = New System.Drawing.Size(106, 23)
        Me.cmdRazTrace.TabIndex = 19
        Me.cmdRazTrace.Text = "Effacer les erreurs"
        Me.cmdRazTrace.UseVisualStyleBackColor = True
        '
        'txtEditerMemoire
        '
        Me.txtEditerMemoire.Location = New System.Drawing.Point(646, 393)
        Me.txtEditerMemoire.Name = "txtEditerMemoire"
        Me.txtEditerMemoire.Size = New System.Drawing.Size(106, 23)
        Me.txtEditerMemoire.TabIndex = 20
        Me.txtEditerMemoire.Text = "memoire.txt"
        Me.txtEditerMemoire.UseVisualStyleBackColor = True
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(646, 462)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(106, 23)
        Me.cmdFermer.TabIndex = 21
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'frmTransPIC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(764, 497)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPic)
        Me.Controls.Add(Me.cmdInterrogerTout)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTrans)
        Me.Controls.Add(Me.chkPause)
        Me.Controls.Add(Me.chkEmission)
        Me.Controls.Add(Me.chkReception)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdRazTrame)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtTrace)
        Me.Controls.Add(Me.cmdRazTrace)
        Me.Controls.Add(Me.txtEditerMemoire)
        Me.Controls.Add(Me.cmdFermer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmTransPIC"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trace du bus PIC"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
End Class
