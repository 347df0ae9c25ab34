<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAverto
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
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAverto))
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte7 = New Infragistics.Win.Misc.UltraLabel
        Me.imgLogo = New System.Windows.Forms.PictureBox
        Me.cmdOui = New System.Windows.Forms.Button
        Me.cmdNon = New System.Windows.Forms.Button
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        appearance3.FontData.Name = "Verdana"
        appearance3.FontData.SizeInPoints = 14.0!
        appearance3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTitre.Appearance = appearance3
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.Location = New System.Drawing.Point(139, 56)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(264, 29)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "AVERTISSEMENT"
        '
        'lblTexte1
        '
        appearance4.FontData.Name = "Tahoma"
        appearance4.FontData.SizeInPoints = 14.0!
        Me.lblTexte1.Appearance = appearance4
        Me.lblTexte1.Location = New System.Drawing.Point(139, 91)
        Me.lblTexte1.Name = "lblTexte1"
        Me.lblTexte1.Size = New System.Drawing.Size(432, 31)
        Me.lblTexte1.TabIndex = 0
        Me.lblTexte1.Text = "Vous avez modifié la date du PC :"
        '
        'lblTexte2
        '
        appearance1.FontData.Name = "Tahoma"
        appearance1.FontData.SizeInPoints = 10.0!
        Me.lblTexte2.Appearance = appearance1
        Me.lblTexte2.Location = New System.Drawing.Point(25, 139)
        Me.lblTexte2.Name = "lblTexte2"
        Me.lblTexte2.Size = New System.Drawing.Size(445, 20)
        Me.lblTexte2.TabIndex = 0
        Me.lblTexte2.Text = "Vous devez remettre la date du jour pour éviter tout risque de désordre"
        '
        'lblTexte3
        '
        appearance2.FontData.Name = "Tahoma"
        appearance2.FontData.SizeInPoints = 10.0!
        Me.lblTexte3.Appearance = appearance2
        Me.lblTexte3.Location = New System.Drawing.Point(25, 155)
        Me.lblTexte3.Name = "lblTexte3"
        Me.lblTexte3.Size = New System.Drawing.Size(445, 20)
        Me.lblTexte3.TabIndex = 0
        Me.lblTexte3.Text = "dans la base de données avec d' IMPORTANTES conséquences."
        '
        'lblTexte4
        '
        appearance5.FontData.Name = "Tahoma"
        appearance5.FontData.SizeInPoints = 10.0!
        Me.lblTexte4.Appearance = appearance5
        Me.lblTexte4.Location = New System.Drawing.Point(25, 191)
        Me.lblTexte4.Name = "lblTexte4"
        Me.lblTexte4.Size = New System.Drawing.Size(432, 20)
        Me.lblTexte4.TabIndex = 0
        Me.lblTexte4.Text = "LorbeVo dégage toute responsabilité si le SAV VELRELIA constate que :"
        '
        'lblTexte5
        '
        appearance6.FontData.Name = "Tahoma"
        appearance6.FontData.SizeInPoints = 10.0!
        Me.lblTexte5.Appearance = appearance6
        Me.lblTexte5.Location = New System.Drawing.Point(25, 207)
        Me.lblTexte5.Name = "lblTexte5"
        Me.lblTexte5.Size = New System.Drawing.Size(445, 34)
        Me.lblTexte5.TabIndex = 0
        Me.lblTexte5.Text = "l'ordre des saisies et l'ordre des dates enregistrées pour ces saisies sont diffé" & _
            "rents. Vous pouvez demander conseil au service technique VELRELIA."
        '
        'lblTexte6
        '
        appearance7.FontData.Name = "Tahoma"
        appearance7.FontData.SizeInPoints = 10.0!
        Me.lblTexte6.Appearance = appearance7
        Me.lblTexte6.Location = New System.Drawing.Point(25, 257)
        Me.lblTexte6.Name = "lblTexte6"
        Me.lblTexte6.Size = New System.Drawing.Size(396, 20)
        Me.lblTexte6.TabIndex = 0
        Me.lblTexte6.Text = "Voulez-vous continuer quand même ?"
        '
        'lblTexte7
        '
        appearance8.FontData.Name = "Tahoma"
        appearance8.FontData.SizeInPoints = 10.0!
        appearance8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTexte7.Appearance = appearance8
        Me.lblTexte7.Location = New System.Drawing.Point(25, 283)
        Me.lblTexte7.Name = "lblTexte7"
        Me.lblTexte7.Size = New System.Drawing.Size(378, 20)
        Me.lblTexte7.TabIndex = 0
        Me.lblTexte7.Text = "Cette opération sera enregistrée par le logiciel."
        '
        'imgLogo
        '
        Me.imgLogo.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
        Me.imgLogo.Location = New System.Drawing.Point(4, 4)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(129, 118)
        Me.imgLogo.TabIndex = 2
        Me.imgLogo.TabStop = False
        '
        'cmdOui
        '
        Me.cmdOui.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdOui.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOui.Location = New System.Drawing.Point(129, 331)
        Me.cmdOui.Name = "cmdOui"
        Me.cmdOui.Size = New System.Drawing.Size(96, 29)
        Me.cmdOui.TabIndex = 1
        Me.cmdOui.Text = "OUI"
        Me.cmdOui.UseVisualStyleBackColor = True
        '
        'cmdNon
        '
        Me.cmdNon.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cmdNon.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNon.Location = New System.Drawing.Point(256, 331)
        Me.cmdNon.Name = "cmdNon"
        Me.cmdNon.Size = New System.Drawing.Size(96, 29)
        Me.cmdNon.TabIndex = 2
        Me.cmdNon.Text = "NON"
        Me.cmdNon.UseVisualStyleBackColor = True
        '
        'frmAverto
        '
        Me.AcceptButton = Me.cmdOui
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(481, 376)
        Me.Controls.Add(Me.lblTexte4)
        Me.Controls.Add(Me.cmdNon)
        Me.Controls.Add(Me.cmdOui)
        Me.Controls.Add(Me.imgLogo)
        Me.Controls.Add(Me.lblTexte7)
        Me.Controls.Add(Me.lblTexte6)
        Me.Controls.Add(Me.lblTexte5)
        Me.Controls.Add(Me.lblTexte3)
        Me.Controls.Add(Me.lblTexte2)
        Me.Controls.Add(Me.lblTexte1)
        Me.Controls.Add(Me.lblTitre)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAverto"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Avertissement"
        Me.TopMost = True
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgLogo As System.Windows.Forms.PictureBox
    Friend WithEvents cmdOui As System.Windows.Forms.Button
    Friend WithEvents cmdNon As System.Windows.Forms.Button
End Class
