<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutonome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutonome))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBadge = New System.Windows.Forms.TextBox()
        Me.cmdEnvoyer = New System.Windows.Forms.Button()
        Me.optVELRELIA = New System.Windows.Forms.RadioButton()
        Me.optAutre = New System.Windows.Forms.RadioButton()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cboCodage = New System.Windows.Forms.ComboBox()
        Me.lblBadge = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.numPassages = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optRefu = New System.Windows.Forms.RadioButton()
        Me.optPermis = New System.Windows.Forms.RadioButton()
        Me.lblIp = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numPassages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mode Autonome"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(425, 110)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'txtBadge
        '
        Me.txtBadge.Location = New System.Drawing.Point(18, 110)
        Me.txtBadge.MaxLength = 8
        Me.txtBadge.Name = "txtBadge"
        Me.txtBadge.Size = New System.Drawing.Size(174, 20)
        Me.txtBadge.TabIndex = 1
        '
        'cmdEnvoyer
        '
        Me.cmdEnvoyer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdEnvoyer.Image = Global.VELRELIA.My.Resources.Resources.send
        Me.cmdEnvoyer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEnvoyer.Location = New System.Drawing.Point(169, 344)
        Me.cmdEnvoyer.Name = "cmdEnvoyer"
        Me.cmdEnvoyer.Size = New System.Drawing.Size(87, 31)
        Me.cmdEnvoyer.TabIndex = 2
        Me.cmdEnvoyer.Text = "Envoyer"
        Me.cmdEnvoyer.UseVisualStyleBackColor = True
        '
        'optVELRELIA
        '
        Me.optVELRELIA.AutoSize = True
        Me.optVELRELIA.Checked = True
        Me.optVELRELIA.Location = New System.Drawing.Point(18, 23)
        Me.optVELRELIA.Name = "optVELRELIA"
        Me.optVELRELIA.Size = New System.Drawing.Size(126, 17)
        Me.optVELRELIA.TabIndex = 4
        Me.optVELRELIA.TabStop = True
        Me.optVELRELIA.Text = "Carte VELRELIA, codage :"
        Me.optVELRELIA.UseVisualStyleBackColor = True
        '
        'optAutre
        '
        Me.optAutre.AutoSize = True
        Me.optAutre.Location = New System.Drawing.Point(18, 48)
        Me.optAutre.Name = "optAutre"
        Me.optAutre.Size = New System.Drawing.Size(50, 17)
        Me.optAutre.TabIndex = 4
        Me.optAutre.Text = "Autre"
        Me.optAutre.UseVisualStyleBackColor = True
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdFermer.Location = New System.Drawing.Point(272, 344)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(87, 31)
        Me.cmdFermer.TabIndex = 2
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'cboCodage
        '
        Me.cboCodage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodage.FormattingEnabled = True
        Me.cboCodage.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "K", "P", "Q", "R", "V", "W", "X", "Y", "Z", ""})
        Me.cboCodage.Location = New System.Drawing.Point(145, 22)
        Me.cboCodage.Name = "cboCodage"
        Me.cboCodage.Size = New System.Drawing.Size(47, 21)
        Me.cboCodage.TabIndex = 5
        '
        'lblBadge
        '
        Me.lblBadge.Location = New System.Drawing.Point(15, 79)
        Me.lblBadge.Name = "lblBadge"
        Me.lblBadge.Size = New System.Drawing.Size(259, 28)
        Me.lblBadge.TabIndex = 3
        Me.lblBadge.Text = "Numéro de badge" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3 chiffres du code établissement, 5 chiffres du badge"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cboCodage)
        Me.GroupBox1.Controls.Add(Me.optVELRELIA)
        Me.GroupBox1.Controls.Add(Me.txtBadge)
        Me.GroupBox1.Controls.Add(Me.optAutre)
        Me.GroupBox1.Controls.Add(Me.lblBadge)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 166)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(278, 148)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Badge"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.numPassages)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.optRefu)
        Me.GroupBox2.Controls.Add(Me.optPermis)
        Me.GroupBox2.Location = New System.Drawing.Point(296, 166)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(233, 148)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Accès"
        '
        'numPassages
        '
        Me.numPassages.Location = New System.Drawing.Point(178, 46)
        Me.numPassages.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numPassages.Name = "numPassages"
        Me.numPassages.Size = New System.Drawing.Size(46, 20)
        Me.numPassages.TabIndex = 8
        Me.numPassages.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numPassages.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Nombre de passages autorisés"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "(Repas non prévu)"
        '
        'optRefu
        '
        Me.optRefu.AutoSize = True
        Me.optRefu.Location = New System.Drawing.Point(11, 74)
        Me.optRefu.Name = "optRefu"
        Me.optRefu.Size = New System.Drawing.Size(68, 17)
        Me.optRefu.TabIndex = 0
        Me.optRefu.Text = "REFUSÉ"
        Me.optRefu.UseVisualStyleBackColor = True
        '
        'optPermis
        '
        Me.optPermis.AutoSize = True
        Me.optPermis.Checked = True
        Me.optPermis.Location = New System.Drawing.Point(11, 28)
        Me.optPermis.Name = "optPermis"
        Me.optPermis.Size = New System.Drawing.Size(145, 17)
        Me.optPermis.TabIndex = 0
        Me.optPermis.TabStop = True
        Me.optPermis.Text = "PERMIS pour le déjeuner"
        Me.optPermis.UseVisualStyleBackColor = True
        '
        'lblIp
        '
        Me.lblIp.AutoSize = True
        Me.lblIp.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIp.Location = New System.Drawing.Point(193, 10)
        Me.lblIp.Name = "lblIp"
        Me.lblIp.Size = New System.Drawing.Size(153, 25)
        Me.lblIp.TabIndex = 0
        Me.lblIp.Text = "(192.168.1.2)"
        '
        'frmAutonome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 389)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdEnvoyer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblIp)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutonome"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Test du mode Autonome"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numPassages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBadge As System.Windows.Forms.TextBox
    Friend WithEvents cmdEnvoyer As System.Windows.Forms.Button
    Friend WithEvents optVELRELIA As System.Windows.Forms.RadioButton
    Friend WithEvents optAutre As System.Windows.Forms.RadioButton
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents cboCodage As System.Windows.Forms.ComboBox
    Friend WithEvents lblBadge As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optRefu As System.Windows.Forms.RadioButton
    Friend WithEvents optPermis As System.Windows.Forms.RadioButton
    Friend WithEvents lblIp As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numPassages As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
