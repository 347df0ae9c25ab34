<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailErreur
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailErreur))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDetail = New System.Windows.Forms.TextBox()
        Me.cmdEnvoyer = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNbCaracteres = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNom = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblNomInvalide = New System.Windows.Forms.Label()
        Me.lblDetailInvalide = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(662, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Afin d'aider à la résolution de cette anomalie, merci d'indiquer votre nom et de d" &
    "écrire la procédure qui vous a mené jusqu'à cette erreur."
        '
        'txtDetail
        '
        Me.txtDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtDetail.Location = New System.Drawing.Point(12, 120)
        Me.txtDetail.MaxLength = 500
        Me.txtDetail.Multiline = True
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.Size = New System.Drawing.Size(614, 115)
        Me.txtDetail.TabIndex = 4
        '
        'cmdEnvoyer
        '
        Me.cmdEnvoyer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdEnvoyer.Image = CType(resources.GetObject("cmdEnvoyer.Image"), System.Drawing.Image)
        Me.cmdEnvoyer.Location = New System.Drawing.Point(299, 246)
        Me.cmdEnvoyer.Name = "cmdEnvoyer"
        Me.cmdEnvoyer.Size = New System.Drawing.Size(96, 23)
        Me.cmdEnvoyer.TabIndex = 7
        Me.cmdEnvoyer.Text = "Envoyer"
        Me.cmdEnvoyer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEnvoyer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdEnvoyer.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(604, 52)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'lblNbCaracteres
        '
        Me.lblNbCaracteres.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblNbCaracteres.Location = New System.Drawing.Point(630, 157)
        Me.lblNbCaracteres.Name = "lblNbCaracteres"
        Me.lblNbCaracteres.Size = New System.Drawing.Size(64, 13)
        Me.lblNbCaracteres.TabIndex = 5
        Me.lblNbCaracteres.Text = "0 / 500"
        Me.lblNbCaracteres.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.Location = New System.Drawing.Point(630, 172)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = " caractères"
        '
        'txtNom
        '
        Me.txtNom.Location = New System.Drawing.Point(81, 30)
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(224, 21)
        Me.txtNom.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Votre nom :"
        '
        'lblNomInvalide
        '
        Me.lblNomInvalide.AutoSize = True
        Me.lblNomInvalide.ForeColor = System.Drawing.Color.Red
        Me.lblNomInvalide.Location = New System.Drawing.Point(311, 33)
        Me.lblNomInvalide.Name = "lblNomInvalide"
        Me.lblNomInvalide.Size = New System.Drawing.Size(150, 13)
        Me.lblNomInvalide.TabIndex = 8
        Me.lblNomInvalide.Text = "<- Veuillez indiquer votre nom"
        Me.lblNomInvalide.Visible = False
        '
        'lblDetailInvalide
        '
        Me.lblDetailInvalide.AutoSize = True
        Me.lblDetailInvalide.ForeColor = System.Drawing.Color.Red
        Me.lblDetailInvalide.Location = New System.Drawing.Point(629, 190)
        Me.lblDetailInvalide.Name = "lblDetailInvalide"
        Me.lblDetailInvalide.Size = New System.Drawing.Size(65, 65)
        Me.lblDetailInvalide.TabIndex = 9
        Me.lblDetailInvalide.Text = "<- Veuillez" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "indiquer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comment" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "est ar" &
    "rivée" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "cette erreur"
        Me.lblDetailInvalide.Visible = False
        '
        'frmDetailErreur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(695, 281)
        Me.Controls.Add(Me.lblDetailInvalide)
        Me.Controls.Add(Me.lblNomInvalide)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNom)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblNbCaracteres)
        Me.Controls.Add(Me.cmdEnvoyer)
        Me.Controls.Add(Me.txtDetail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDetailErreur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Explications sur l'erreur"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtDetail As TextBox
    Friend WithEvents cmdEnvoyer As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents lblNbCaracteres As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtNom As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lblNomInvalide As Label
    Friend WithEvents lblDetailInvalide As Label
End Class
