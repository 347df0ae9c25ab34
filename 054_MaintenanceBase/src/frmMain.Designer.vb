<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtPortServeur = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtIpServeur = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreIpServerBDD = New System.Windows.Forms.Label()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.imgInfo = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdDebloqueVerrou = New System.Windows.Forms.Button()
        Me.cmdServeurId = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdModeSynchro = New System.Windows.Forms.Button()
        Me.lblTitrePortServeur = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        CType(Me.imgInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblTitrePortServeur)
        Me.GroupBox3.Controls.Add(Me.txtPortServeur)
        Me.GroupBox3.Controls.Add(Me.txtIpServeur)
        Me.GroupBox3.Controls.Add(Me.lblTitreIpServerBDD)
        Me.GroupBox3.Location = New System.Drawing.Point(151, 22)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(438, 60)
        Me.GroupBox3.TabIndex = 176
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Serveur"
        '
        'txtPortServeur
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.FontData.Name = "Verdana"
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance1.TextHAlignAsString = "Right"
        Me.txtPortServeur.Appearance = Appearance1
        Me.txtPortServeur.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.txtPortServeur.InputMask = "9999"
        Me.txtPortServeur.Location = New System.Drawing.Point(311, 25)
        Me.txtPortServeur.Name = "txtPortServeur"
        Me.txtPortServeur.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtPortServeur.Size = New System.Drawing.Size(50, 21)
        Me.txtPortServeur.TabIndex = 178
        Me.txtPortServeur.Text = "5432"
        '
        'txtIpServeur
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.FontData.Name = "Verdana"
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance2.TextHAlignAsString = "Right"
        Me.txtIpServeur.Appearance = Appearance2
        Me.txtIpServeur.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.txtIpServeur.InputMask = "#99.#99.#99.#99"
        Me.txtIpServeur.Location = New System.Drawing.Point(114, 25)
        Me.txtIpServeur.Name = "txtIpServeur"
        Me.txtIpServeur.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtIpServeur.Size = New System.Drawing.Size(111, 21)
        Me.txtIpServeur.TabIndex = 177
        Me.txtIpServeur.Text = "127.0.0.1"
        '
        'lblTitreIpServerBDD
        '
        Me.lblTitreIpServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreIpServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIpServerBDD.Location = New System.Drawing.Point(36, 27)
        Me.lblTitreIpServerBDD.Name = "lblTitreIpServerBDD"
        Me.lblTitreIpServerBDD.Size = New System.Drawing.Size(71, 17)
        Me.lblTitreIpServerBDD.TabIndex = 133
        Me.lblTitreIpServerBDD.Text = "Adresse IP"
        '
        'cmdFermer
        '
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Image = CType(resources.GetObject("cmdFermer.Image"), System.Drawing.Image)
        Me.cmdFermer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFermer.Location = New System.Drawing.Point(325, 362)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(90, 28)
        Me.cmdFermer.TabIndex = 175
        Me.cmdFermer.Text = "&Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Image = CType(resources.GetObject("cmdStart.Image"), System.Drawing.Image)
        Me.cmdStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStart.Location = New System.Drawing.Point(151, 302)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(105, 49)
        Me.cmdStart.TabIndex = 175
        Me.cmdStart.Text = "&Démarrer la" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "maintenance"
        Me.cmdStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdStart, "Effectue un 'VACUUM' sur la base")
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(39, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 18)
        Me.Label1.TabIndex = 133
        Me.Label1.Text = "ATTENTION"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(39, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(393, 138)
        Me.Label2.TabIndex = 133
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'imgInfo
        '
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), System.Drawing.Image)
        Me.imgInfo.Location = New System.Drawing.Point(156, 95)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(29, 30)
        Me.imgInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgInfo.TabIndex = 177
        Me.imgInfo.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(151, 98)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(438, 193)
        Me.GroupBox1.TabIndex = 178
        Me.GroupBox1.TabStop = False
        '
        'cmdDebloqueVerrou
        '
        Me.cmdDebloqueVerrou.Image = CType(resources.GetObject("cmdDebloqueVerrou.Image"), System.Drawing.Image)
        Me.cmdDebloqueVerrou.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDebloqueVerrou.Location = New System.Drawing.Point(262, 302)
        Me.cmdDebloqueVerrou.Name = "cmdDebloqueVerrou"
        Me.cmdDebloqueVerrou.Size = New System.Drawing.Size(105, 49)
        Me.cmdDebloqueVerrou.TabIndex = 175
        Me.cmdDebloqueVerrou.Text = "Débloquer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "les &verrous"
        Me.cmdDebloqueVerrou.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdDebloqueVerrou, resources.GetString("cmdDebloqueVerrou.ToolTip"))
        Me.cmdDebloqueVerrou.UseVisualStyleBackColor = True
        '
        'cmdServeurId
        '
        Me.cmdServeurId.Image = CType(resources.GetObject("cmdServeurId.Image"), System.Drawing.Image)
        Me.cmdServeurId.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdServeurId.Location = New System.Drawing.Point(373, 302)
        Me.cmdServeurId.Name = "cmdServeurId"
        Me.cmdServeurId.Size = New System.Drawing.Size(105, 49)
        Me.cmdServeurId.TabIndex = 179
        Me.cmdServeurId.Text = "Vérifier le serveur d'&ID"
        Me.cmdServeurId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdServeurId, "Réinitialise le serveur ID")
        Me.cmdServeurId.UseVisualStyleBackColor = True
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 30000
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.IsBalloon = True
        Me.ToolTip.ReshowDelay = 100
        '
        'cmdModeSynchro
        '
        Me.cmdModeSynchro.Image = CType(resources.GetObject("cmdModeSynchro.Image"), System.Drawing.Image)
        Me.cmdModeSynchro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdModeSynchro.Location = New System.Drawing.Point(484, 302)
        Me.cmdModeSynchro.Name = "cmdModeSynchro"
        Me.cmdModeSynchro.Size = New System.Drawing.Size(105, 49)
        Me.cmdModeSynchro.TabIndex = 180
        Me.cmdModeSynchro.Text = "Corriger Self" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "en Synchro" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(USB, FTP, ...)"
        Me.cmdModeSynchro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.cmdModeSynchro, "Réinitialise le serveur ID")
        Me.cmdModeSynchro.UseVisualStyleBackColor = True
        '
        'lblTitrePortServeur
        '
        Me.lblTitrePortServeur.BackColor = System.Drawing.Color.Transparent
        Me.lblTitrePortServeur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePortServeur.Location = New System.Drawing.Point(268, 27)
        Me.lblTitrePortServeur.Name = "lblTitrePortServeur"
        Me.lblTitrePortServeur.Size = New System.Drawing.Size(37, 17)
        Me.lblTitrePortServeur.TabIndex = 179
        Me.lblTitrePortServeur.Text = "Port"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 402)
        Me.Controls.Add(Me.cmdModeSynchro)
        Me.Controls.Add(Me.cmdServeurId)
        Me.Controls.Add(Me.imgInfo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdDebloqueVerrou)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmdFermer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmMain"
        Me.ShowIcon = True
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Maintenance base de données"
        Me.Titre = "Maintenance base"
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.cmdStart, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.cmdDebloqueVerrou, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.imgInfo, 0)
        Me.Controls.SetChildIndex(Me.cmdServeurId, 0)
        Me.Controls.SetChildIndex(Me.cmdModeSynchro, 0)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.imgInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreIpServerBDD As System.Windows.Forms.Label
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents imgInfo As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPortServeur As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtIpServeur As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents cmdDebloqueVerrou As Button
    Friend WithEvents cmdServeurId As Button
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents cmdModeSynchro As Button
    Friend WithEvents lblTitrePortServeur As Label
End Class
