<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHyper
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

    Friend WithEvents lblMatriceClient As System.Windows.Forms.Label
    Friend WithEvents txtPasse As System.Windows.Forms.TextBox
    Friend WithEvents lblTitreMatriceClient As System.Windows.Forms.Label
    Friend WithEvents lblTitrePasse As System.Windows.Forms.Label
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents lblHyperInstalled As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdAnnuler As System.Windows.Forms.Button

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHyper))
        Me.lblTitreMatriceClient = New System.Windows.Forms.Label()
        Me.lblTitrePasse = New System.Windows.Forms.Label()
        Me.txtPasse = New System.Windows.Forms.TextBox()
        Me.lblMatriceClient = New System.Windows.Forms.Label()
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.lblHyperInstalled = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdAnnuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitreMatriceClient
        '
        Me.lblTitreMatriceClient.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreMatriceClient.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMatriceClient.Location = New System.Drawing.Point(113, 69)
        Me.lblTitreMatriceClient.Name = "lblTitreMatriceClient"
        Me.lblTitreMatriceClient.Size = New System.Drawing.Size(64, 16)
        Me.lblTitreMatriceClient.TabIndex = 0
        Me.lblTitreMatriceClient.Text = "Matrice :"
        '
        'lblTitrePasse
        '
        Me.lblTitrePasse.BackColor = System.Drawing.Color.Transparent
        Me.lblTitrePasse.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePasse.Location = New System.Drawing.Point(113, 101)
        Me.lblTitrePasse.Name = "lblTitrePasse"
        Me.lblTitrePasse.Size = New System.Drawing.Size(88, 16)
        Me.lblTitrePasse.TabIndex = 0
        Me.lblTitrePasse.Text = "Mot de passe :"
        '
        'txtPasse
        '
        Me.txtPasse.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPasse.Location = New System.Drawing.Point(203, 96)
        Me.txtPasse.MaxLength = 5
        Me.txtPasse.Name = "txtPasse"
        Me.txtPasse.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9674)
        Me.txtPasse.Size = New System.Drawing.Size(78, 22)
        Me.txtPasse.TabIndex = 1
        '
        'lblMatriceClient
        '
        Me.lblMatriceClient.Font = New System.Drawing.Font("Courier New", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMatriceClient.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMatriceClient.Location = New System.Drawing.Point(203, 64)
        Me.lblMatriceClient.Name = "lblMatriceClient"
        Me.lblMatriceClient.Size = New System.Drawing.Size(96, 24)
        Me.lblMatriceClient.TabIndex = 0
        Me.lblMatriceClient.Text = "ABCDE"
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.Location = New System.Drawing.Point(106, 12)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(308, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Mot de passe de maintenance"
        '
        'lblHyperInstalled
        '
        Me.lblHyperInstalled.BackColor = System.Drawing.Color.Transparent
        Me.lblHyperInstalled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHyperInstalled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHyperInstalled.ForeColor = System.Drawing.Color.Blue
        Me.lblHyperInstalled.Location = New System.Drawing.Point(110, 35)
        Me.lblHyperInstalled.Name = "lblHyperInstalled"
        Me.lblHyperInstalled.Size = New System.Drawing.Size(285, 21)
        Me.lblHyperInstalled.TabIndex = 4
        Me.lblHyperInstalled.Text = "HYPER est installé. Un clic sur OK suffit."
        Me.lblHyperInstalled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHyperInstalled.Visible = False
        '
        'cmdOk
        '
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(317, 55)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 28)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdAnnuler.Image = CType(resources.GetObject("cmdAnnuler.Image"), System.Drawing.Image)
        Me.cmdAnnuler.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnuler.Location = New System.Drawing.Point(317, 92)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 6
        Me.cmdAnnuler.Text = "&Annuler"
        Me.cmdAnnuler.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnuler.UseVisualStyleBackColor = True
        '
        'frmHyper
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New System.Drawing.Size(418, 139)
        Me.Controls.Add(Me.lblHyperInstalled)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.lblMatriceClient)
        Me.Controls.Add(Me.txtPasse)
        Me.Controls.Add(Me.lblTitrePasse)
        Me.Controls.Add(Me.lblTitreMatriceClient)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmHyper"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sécurité LorbeVo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
