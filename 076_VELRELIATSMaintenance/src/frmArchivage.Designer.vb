<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchivage
    Inherits VELRELIA.Forms.PopupTS

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim appearance1 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchivage))
        appearance1 = New Infragistics.Win.Appearance
        Me.lblTexte1 = New System.Windows.Forms.Label
        Me.lblTexte4 = New System.Windows.Forms.Label
        Me.grpArchivage = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmdArchiver = New System.Windows.Forms.Button
        Me.lblAnneeArchive = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.grpConsultation = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdConsulter = New System.Windows.Forms.Button
        Me.cboAnneeArchive = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.progressBar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.lblInfo = New System.Windows.Forms.Label
        CType(Me.grpArchivage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpArchivage.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.grpConsultation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConsultation.SuspendLayout()
        CType(Me.cboAnneeArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTexte1
        '
        Me.lblTexte1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte1.Location = New System.Drawing.Point(12, 21)
        Me.lblTexte1.Name = "lblTexte1"
        Me.lblTexte1.Size = New System.Drawing.Size(529, 55)
        Me.lblTexte1.TabIndex = 0
        Me.lblTexte1.Text = resources.GetString("lblTexte1.Text")
        '
        'lblTexte4
        '
        Me.lblTexte4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte4.Location = New System.Drawing.Point(12, 76)
        Me.lblTexte4.Name = "lblTexte4"
        Me.lblTexte4.Size = New System.Drawing.Size(529, 33)
        Me.lblTexte4.TabIndex = 0
        Me.lblTexte4.Text = "Il est vivement conseillé de faire une sauvegarde avant de procéder à l'archivage." & _
        Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "Et de faire cette opération (qui peut être assez longue) en dehors des heures de pointe."
        '
        'grpArchivage
        '
        Me.grpArchivage.Controls.Add(Me.cmdArchiver)
        Me.grpArchivage.Controls.Add(Me.lblAnneeArchive)
        Me.grpArchivage.Controls.Add(Me.Label1)
        Me.grpArchivage.Location = New System.Drawing.Point(150, 149)
        Me.grpArchivage.Name = "grpArchivage"
        Me.grpArchivage.Size = New System.Drawing.Size(238, 165)
        Me.grpArchivage.TabIndex = 1
        Me.grpArchivage.Text = "Éléments à archiver"
        '
        'cmdArchiver
        '
        Me.cmdArchiver.Image = CType(resources.GetObject("cmdArchiver.Image"), System.Drawing.Image)
        Me.cmdArchiver.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdArchiver.Location = New System.Drawing.Point(80, 109)
        Me.cmdArchiver.Name = "cmdArchiver"
        Me.cmdArchiver.Size = New System.Drawing.Size(85, 27)
        Me.cmdArchiver.TabIndex = 16
        Me.cmdArchiver.Text = "Archiver"
        Me.cmdArchiver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdArchiver.UseVisualStyleBackColor = True
        '
        'lblAnneeArchive
        '
        Me.lblAnneeArchive.BackColor = System.Drawing.Color.White
        Me.lblAnneeArchive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAnneeArchive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnneeArchive.Location = New System.Drawing.Point(61, 58)
        Me.lblAnneeArchive.Name = "lblAnneeArchive"
        Me.lblAnneeArchive.Size = New System.Drawing.Size(113, 21)
        Me.lblAnneeArchive.TabIndex = 15
        Me.lblAnneeArchive.Text = "2005/2006"
        Me.lblAnneeArchive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(58, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Années archivables"
        '
        'UltraPictureBox1
        '
        appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = appearance1
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(159, 4)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(25, 26)
        Me.UltraPictureBox1.TabIndex = 13
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.lblTexte1)
        Me.UltraGroupBox1.Controls.Add(Me.lblTexte4)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(150, 15)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(552, 117)
        Me.UltraGroupBox1.TabIndex = 12
        '
        'grpConsultation
        '
        Me.grpConsultation.Controls.Add(Me.cmdSave)
        Me.grpConsultation.Controls.Add(Me.cmdConsulter)
        Me.grpConsultation.Controls.Add(Me.cboAnneeArchive)
        Me.grpConsultation.Controls.Add(Me.Label2)
        Me.grpConsultation.Location = New System.Drawing.Point(407, 149)
        Me.grpConsultation.Name = "grpConsultation"
        Me.grpConsultation.Size = New System.Drawing.Size(295, 165)
        Me.grpConsultation.TabIndex = 1
        Me.grpConsultation.Text = "Consultation"
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(208, 63)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(76, 27)
        Me.cmdSave.TabIndex = 16
        Me.cmdSave.Text = "Sauver"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdConsulter
        '
        Me.cmdConsulter.Enabled = False
        Me.cmdConsulter.Image = CType(resources.GetObject("cmdConsulter.Image"), System.Drawing.Image)
        Me.cmdConsulter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConsulter.Location = New System.Drawing.Point(60, 109)
        Me.cmdConsulter.Name = "cmdConsulter"
        Me.cmdConsulter.Size = New System.Drawing.Size(85, 27)
        Me.cmdConsulter.TabIndex = 16
        Me.cmdConsulter.Text = "Consulter"
        Me.cmdConsulter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConsulter.UseVisualStyleBackColor = True
        '
        'cboAnneeArchive
        '
        Me.cboAnneeArchive.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAnneeArchive.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboAnneeArchive.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAnneeArchive.Location = New System.Drawing.Point(17, 63)
        Me.cboAnneeArchive.Name = "cboAnneeArchive"
        Me.cboAnneeArchive.Size = New System.Drawing.Size(174, 23)
        Me.cboAnneeArchive.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(188, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Années archivées consultables"
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(381, 397)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 36)
        Me.cmdFermer.TabIndex = 14
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(150, 340)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(552, 23)
        Me.progressBar.TabIndex = 15
        Me.progressBar.Text = "[Formatted]"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(148, 323)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(554, 20)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Années archivables"
        '
        'frmArchivage
        '
        Me.ClientSize = New System.Drawing.Size(715, 433)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.grpConsultation)
        Me.Controls.Add(Me.grpArchivage)
        Me.KeyPreview = True
        Me.Name = "frmArchivage"
        Me.Text = "Archivage des données"
        Me.Titre = "Archivage des données"
        Me.Controls.SetChildIndex(Me.grpArchivage, 0)
        Me.Controls.SetChildIndex(Me.grpConsultation, 0)
        Me.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.lblInfo, 0)
        Me.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.progressBar, 0)
        CType(Me.grpArchivage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpArchivage.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.grpConsultation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConsultation.ResumeLayout(False)
        Me.grpConsultation.PerformLayout()
        CType(Me.cboAnneeArchive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblTexte1 As System.Windows.Forms.Label
    Friend WithEvents lblTexte4 As System.Windows.Forms.Label
    Friend WithEvents grpArchivage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpConsultation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboAnneeArchive As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblAnneeArchive As System.Windows.Forms.Label
    Friend WithEvents cmdArchiver As System.Windows.Forms.Button
    Friend WithEvents cmdConsulter As System.Windows.Forms.Button
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents progressBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button

End Class
