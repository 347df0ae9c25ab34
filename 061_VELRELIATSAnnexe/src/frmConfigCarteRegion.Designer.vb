<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigCarteRegion
    Inherits VELRELIA.Forms.PopupTS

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
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigCarteRegion))
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtUrlFtp = New System.Windows.Forms.TextBox
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.BoutonModifier = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdTestFtp = New System.Windows.Forms.Button
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPwd = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtLogin = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboFormat = New System.Windows.Forms.ComboBox
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        CType(Me.txtPwd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label10
        '
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(7, 28)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(138, 18)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Dossier d'échange ftp "
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtUrlFtp
        '
        Me.txtUrlFtp.Enabled = False
        Me.txtUrlFtp.Location = New System.Drawing.Point(148, 25)
        Me.txtUrlFtp.Name = "txtUrlFtp"
        Me.txtUrlFtp.Size = New System.Drawing.Size(353, 21)
        Me.txtUrlFtp.TabIndex = 0
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(683, 22)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 27)
        Me.cmdFermer.TabIndex = 0
        '
        'BoutonModifier
        '
        Me.BoutonModifier.Ajout = False
        Me.BoutonModifier.AjoutEnabled = False
        Me.BoutonModifier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonModifier.BackColor = System.Drawing.Color.Transparent
        Me.BoutonModifier.Cancel = False
        Me.BoutonModifier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonModifier.Location = New System.Drawing.Point(683, 56)
        Me.BoutonModifier.ModeEdit = VELRELIA.ControlsLook.ModeEdit.mConsultation
        Me.BoutonModifier.Modification = True
        Me.BoutonModifier.ModificationEnabled = True
        Me.BoutonModifier.Name = "BoutonModifier"
        Me.BoutonModifier.Size = New System.Drawing.Size(78, 63)
        Me.BoutonModifier.Suppression = False
        Me.BoutonModifier.SuppressionEnabled = True
        Me.BoutonModifier.TabIndex = 1
        Me.BoutonModifier.TextAjouter = "Ajouter"
        Me.BoutonModifier.TextAnnuler = "Annuler"
        Me.BoutonModifier.TextModifier = "Modifier"
        Me.BoutonModifier.TextSupprimer = "Supprimer"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(16, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(444, 65)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'UltraPictureBox4
        '
        Appearance61.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.Appearance = Appearance61
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(4, 0)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(22, 22)
        Me.UltraPictureBox4.TabIndex = 10
        '
        'cmdTestFtp
        '
        Me.cmdTestFtp.Image = CType(resources.GetObject("cmdTestFtp.Image"), System.Drawing.Image)
        Me.cmdTestFtp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTestFtp.Location = New System.Drawing.Point(148, 150)
        Me.cmdTestFtp.Name = "cmdTestFtp"
        Me.cmdTestFtp.Size = New System.Drawing.Size(148, 27)
        Me.cmdTestFtp.TabIndex = 4
        Me.cmdTestFtp.Text = "Tester l'accès au ftp"
        Me.cmdTestFtp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdTestFtp.UseVisualStyleBackColor = True
        '
        'UltraLabel10
        '
        Appearance51.ForeColor = System.Drawing.Color.Black
        Appearance51.ForeColorDisabled = System.Drawing.Color.Black
        Appearance51.TextHAlignAsString = "Right"
        Me.UltraLabel10.Appearance = Appearance51
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel10.Location = New System.Drawing.Point(41, 84)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel10.TabIndex = 84
        Me.UltraLabel10.Text = "Mot de passe"
        '
        'UltraLabel9
        '
        Appearance52.ForeColor = System.Drawing.Color.Black
        Appearance52.ForeColorDisabled = System.Drawing.Color.Black
        Appearance52.TextHAlignAsString = "Right"
        Me.UltraLabel9.Appearance = Appearance52
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel9.Location = New System.Drawing.Point(38, 56)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel9.TabIndex = 79
        Me.UltraLabel9.Text = "Identifiant"
        '
        'txtPwd
        '
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtPwd.Appearance = Appearance60
        Me.txtPwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtPwd.Enabled = False
        Me.txtPwd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPwd.Location = New System.Drawing.Point(148, 80)
        Me.txtPwd.MaxLength = 50
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(179, 22)
        Me.txtPwd.TabIndex = 2
        '
        'txtLogin
        '
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Appearance64.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtLogin.Appearance = Appearance64
        Me.txtLogin.BackColor = System.Drawing.SystemColors.Window
        Me.txtLogin.Enabled = False
        Me.txtLogin.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogin.Location = New System.Drawing.Point(148, 52)
        Me.txtLogin.MaxLength = 50
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(179, 22)
        Me.txtLogin.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboFormat)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.cmdTestFtp)
        Me.GroupBox1.Controls.Add(Me.UltraLabel1)
        Me.GroupBox1.Controls.Add(Me.UltraLabel10)
        Me.GroupBox1.Controls.Add(Me.txtUrlFtp)
        Me.GroupBox1.Controls.Add(Me.UltraLabel9)
        Me.GroupBox1.Controls.Add(Me.txtLogin)
        Me.GroupBox1.Controls.Add(Me.txtPwd)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(150, 137)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(519, 189)
        Me.GroupBox1.TabIndex = 85
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuration ftp"
        '
        'cboFormat
        '
        Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormat.Enabled = False
        Me.cboFormat.FormattingEnabled = True
        Me.cboFormat.Items.AddRange(New Object() {"Format d'origine " & vbTab & "(1234)", "Sur 8 caractères " & vbTab & "(1234 => 00001234)", "Sur 10 caractères " & vbTab & "(1234 => 0000001234)", "Décimal convertit Hexa (1234 => 4D2)", "Héxa convertit Décimal (4D2 => 1234)", "Décimal convertit Hexa - 8 car.   (1234 => 000004D2)", "Héxa convertit Décimal - 8 car.   (4D2 => 00001234)", "Décimal convertit Hexa - 10 car. (1234 => 00000004D2)", "Héxa convertit Décimal - 10 car. (4D2 => 0000001234)"})
        Me.cboFormat.Location = New System.Drawing.Point(148, 111)
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(353, 21)
        Me.cboFormat.TabIndex = 3
        '
        'UltraLabel1
        '
        Appearance63.ForeColor = System.Drawing.Color.Black
        Appearance63.ForeColorDisabled = System.Drawing.Color.Black
        Appearance63.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance63
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(20, 108)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(124, 30)
        Me.UltraLabel1.TabIndex = 84
        Me.UltraLabel1.Text = "Format des cartes après import"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(496, 15)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Le nom des fichiers sur le ftp doit être en majuscule (extension comprise)."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UltraPictureBox4)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox2.Location = New System.Drawing.Point(150, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(519, 113)
        Me.GroupBox2.TabIndex = 87
        Me.GroupBox2.TabStop = False
        '
        'frmConfigCarteRegion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 335)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.BoutonModifier)
        Me.Name = "frmConfigCarteRegion"
        Me.Text = "Configuration pour l'importation des cartes région"
        Me.Titre = "Import cartes région"
        Me.Controls.SetChildIndex(Me.BoutonModifier, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        CType(Me.txtPwd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUrlFtp As System.Windows.Forms.TextBox
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents BoutonModifier As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdTestFtp As System.Windows.Forms.Button
    Private WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents txtPwd As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private WithEvents txtLogin As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboFormat As System.Windows.Forms.ComboBox
End Class
