<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits VELRELIA.Forms.PopupTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le concepteur Windows Form
    'Elle peut être modifiée à l'aide du concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdExecuter As VELRELIA.ControlsLook.TS_BoutonExecuter
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblTitreForm As System.Windows.Forms.Label
    Friend WithEvents lblFichierSource As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFichierDestination As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.cmdExecuter = New VELRELIA.ControlsLook.TS_BoutonExecuter
        Me.progressBar = New System.Windows.Forms.ProgressBar
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblTitreForm = New System.Windows.Forms.Label
        Me.lblFichierSource = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblFichierDestination = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.pnlProgress = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.pnlProgress.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(729, 48)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(85, 34)
        Me.cmdFermer.TabIndex = 3
        '
        'cmdExecuter
        '
        Me.cmdExecuter.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuter.Location = New System.Drawing.Point(729, 85)
        Me.cmdExecuter.Name = "cmdExecuter"
        Me.cmdExecuter.Size = New System.Drawing.Size(77, 34)
        Me.cmdExecuter.TabIndex = 4
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(17, 26)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(541, 15)
        Me.progressBar.TabIndex = 1
        '
        'lblMessage
        '
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(14, 7)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(474, 15)
        Me.lblMessage.TabIndex = 2
        '
        'lblTitreForm
        '
        Me.lblTitreForm.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreForm.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreForm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreForm.Location = New System.Drawing.Point(150, 9)
        Me.lblTitreForm.Name = "lblTitreForm"
        Me.lblTitreForm.Size = New System.Drawing.Size(468, 24)
        Me.lblTitreForm.TabIndex = 17
        Me.lblTitreForm.Text = "Importation des cartes région"
        '
        'lblFichierSource
        '
        Me.lblFichierSource.Location = New System.Drawing.Point(179, 26)
        Me.lblFichierSource.Name = "lblFichierSource"
        Me.lblFichierSource.Size = New System.Drawing.Size(349, 18)
        Me.lblFichierSource.TabIndex = 2
        Me.lblFichierSource.Text = "..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblFichierDestination)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblFichierSource)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(154, 206)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(541, 77)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rappel de la configuration "
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(172, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Répertoire destination :"
        '
        'lblFichierDestination
        '
        Me.lblFichierDestination.Location = New System.Drawing.Point(179, 47)
        Me.lblFichierDestination.Name = "lblFichierDestination"
        Me.lblFichierDestination.Size = New System.Drawing.Size(349, 18)
        Me.lblFichierDestination.TabIndex = 2
        Me.lblFichierDestination.Text = "..."
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(166, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Répertoire source :"
        '
        'Label1
        '
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(27, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(510, 110)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'UltraPictureBox4
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.Appearance = Appearance11
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(6, 0)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(23, 23)
        Me.UltraPictureBox4.TabIndex = 19
        '
        'pnlProgress
        '
        Me.pnlProgress.Controls.Add(Me.progressBar)
        Me.pnlProgress.Controls.Add(Me.lblMessage)
        Me.pnlProgress.Location = New System.Drawing.Point(137, 288)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(608, 52)
        Me.pnlProgress.TabIndex = 21
        Me.pnlProgress.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(496, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Le nom des fichiers sur le ftp doit être en majuscule (extension comprise)."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.UltraPictureBox4)
        Me.GroupBox2.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox2.Location = New System.Drawing.Point(154, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(541, 152)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 340)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.pnlProgress)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblTitreForm)
        Me.Controls.Add(Me.cmdExecuter)
        Me.Controls.Add(Me.cmdFermer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmMain"
        Me.ShowIcon = True
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import des cartes région"
        Me.Titre = "Import cartes région"
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.cmdExecuter, 0)
        Me.Controls.SetChildIndex(Me.lblTitreForm, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.pnlProgress, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlProgress.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
