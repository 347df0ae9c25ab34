<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaisieRapide
    Inherits VELRELIA.Forms.PopupTS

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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Grille = New VELRELIA.ControlsLook.TS_Grille
        Me.chk6 = New System.Windows.Forms.CheckBox
        Me.chk7 = New System.Windows.Forms.CheckBox
        Me.chk8 = New System.Windows.Forms.CheckBox
        Me.chk9 = New System.Windows.Forms.CheckBox
        Me.chk10 = New System.Windows.Forms.CheckBox
        Me.chk11 = New System.Windows.Forms.CheckBox
        Me.chk12 = New System.Windows.Forms.CheckBox
        Me.chk13 = New System.Windows.Forms.CheckBox
        Me.chk14 = New System.Windows.Forms.CheckBox
        Me.chk15 = New System.Windows.Forms.CheckBox
        Me.chk16 = New System.Windows.Forms.CheckBox
        Me.chk17 = New System.Windows.Forms.CheckBox
        Me.chk18 = New System.Windows.Forms.CheckBox
        Me.chk19 = New System.Windows.Forms.CheckBox
        Me.chk20 = New System.Windows.Forms.CheckBox
        Me.chkLun = New System.Windows.Forms.CheckBox
        Me.chkMar = New System.Windows.Forms.CheckBox
        Me.chkMer = New System.Windows.Forms.CheckBox
        Me.chkJeu = New System.Windows.Forms.CheckBox
        Me.chkVen = New System.Windows.Forms.CheckBox
        Me.chkSam = New System.Windows.Forms.CheckBox
        Me.chkDim = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpHeure = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.grpHeure.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grille
        '
        Me.Grille.AllowDrop = True
        Me.Grille.BackColor = System.Drawing.Color.Transparent
        Me.Grille.BeginTime = ""
        Me.Grille.BoutonVisible = False
        Me.Grille.Location = New System.Drawing.Point(177, 75)
        Me.Grille.Name = "Grille"
        Me.Grille.NbMinuteSection = 5
        Me.Grille.NbSections = 12
        Me.Grille.Regroupements = 6
        Me.Grille.Size = New System.Drawing.Size(356, 24)
        Me.Grille.SpaceGroup = 2
        Me.Grille.TabIndex = 2
        '
        'chk6
        '
        Me.chk6.AutoSize = True
        Me.chk6.Location = New System.Drawing.Point(28, 54)
        Me.chk6.Name = "chk6"
        Me.chk6.Size = New System.Drawing.Size(40, 17)
        Me.chk6.TabIndex = 0
        Me.chk6.Text = "6h"
        Me.chk6.UseVisualStyleBackColor = True
        '
        'chk7
        '
        Me.chk7.AutoSize = True
        Me.chk7.Location = New System.Drawing.Point(28, 77)
        Me.chk7.Name = "chk7"
        Me.chk7.Size = New System.Drawing.Size(40, 17)
        Me.chk7.TabIndex = 1
        Me.chk7.Text = "7h"
        Me.chk7.UseVisualStyleBackColor = True
        '
        'chk8
        '
        Me.chk8.AutoSize = True
        Me.chk8.Location = New System.Drawing.Point(28, 100)
        Me.chk8.Name = "chk8"
        Me.chk8.Size = New System.Drawing.Size(40, 17)
        Me.chk8.TabIndex = 2
        Me.chk8.Text = "8h"
        Me.chk8.UseVisualStyleBackColor = True
        '
        'chk9
        '
        Me.chk9.AutoSize = True
        Me.chk9.Location = New System.Drawing.Point(28, 123)
        Me.chk9.Name = "chk9"
        Me.chk9.Size = New System.Drawing.Size(40, 17)
        Me.chk9.TabIndex = 3
        Me.chk9.Text = "9h"
        Me.chk9.UseVisualStyleBackColor = True
        '
        'chk10
        '
        Me.chk10.AutoSize = True
        Me.chk10.Location = New System.Drawing.Point(28, 146)
        Me.chk10.Name = "chk10"
        Me.chk10.Size = New System.Drawing.Size(47, 17)
        Me.chk10.TabIndex = 4
        Me.chk10.Text = "10h"
        Me.chk10.UseVisualStyleBackColor = True
        '
        'chk11
        '
        Me.chk11.AutoSize = True
        Me.chk11.Location = New System.Drawing.Point(28, 169)
        Me.chk11.Name = "chk11"
        Me.chk11.Size = New System.Drawing.Size(47, 17)
        Me.chk11.TabIndex = 5
        Me.chk11.Text = "11h"
        Me.chk11.UseVisualStyleBackColor = True
        '
        'chk12
        '
        Me.chk12.AutoSize = True
        Me.chk12.Location = New System.Drawing.Point(28, 192)
        Me.chk12.Name = "chk12"
        Me.chk12.Size = New System.Drawing.Size(47, 17)
        Me.chk12.TabIndex = 6
        Me.chk12.Text = "12h"
        Me.chk12.UseVisualStyleBackColor = True
        '
        'chk13
        '
        Me.chk13.AutoSize = True
        Me.chk13.Location = New System.Drawing.Point(28, 215)
        Me.chk13.Name = "chk13"
        Me.chk13.Size = New System.Drawing.Size(47, 17)
        Me.chk13.TabIndex = 7
        Me.chk13.Text = "13h"
        Me.chk13.UseVisualStyleBackColor = True
        '
        'chk14
        '
        Me.chk14.AutoSize = True
        Me.chk14.Location = New System.Drawing.Point(103, 54)
        Me.chk14.Name = "chk14"
        Me.chk14.Size = New System.Drawing.Size(47, 17)
        Me.chk14.TabIndex = 8
        Me.chk14.Text = "14h"
        Me.chk14.UseVisualStyleBackColor = True
        '
        'chk15
        '
        Me.chk15.AutoSize = True
        Me.chk15.Location = New System.Drawing.Point(103, 77)
        Me.chk15.Name = "chk15"
        Me.chk15.Size = New System.Drawing.Size(47, 17)
        Me.chk15.TabIndex = 9
        Me.chk15.Text = "15h"
        Me.chk15.UseVisualStyleBackColor = True
        '
        'chk16
        '
        Me.chk16.AutoSize = True
        Me.chk16.Location = New System.Drawing.Point(103, 100)
        Me.chk16.Name = "chk16"
        Me.chk16.Size = New System.Drawing.Size(47, 17)
        Me.chk16.TabIndex = 10
        Me.chk16.Text = "16h"
        Me.chk16.UseVisualStyleBackColor = True
        '
        'chk17
        '
        Me.chk17.AutoSize = True
        Me.chk17.Location = New System.Drawing.Point(103, 123)
        Me.chk17.Name = "chk17"
        Me.chk17.Size = New System.Drawing.Size(47, 17)
        Me.chk17.TabIndex = 11
        Me.chk17.Text = "17h"
        Me.chk17.UseVisualStyleBackColor = True
        '
        'chk18
        '
        Me.chk18.AutoSize = True
        Me.chk18.Location = New System.Drawing.Point(103, 146)
        Me.chk18.Name = "chk18"
        Me.chk18.Size = New System.Drawing.Size(47, 17)
        Me.chk18.TabIndex = 12
        Me.chk18.Text = "18h"
        Me.chk18.UseVisualStyleBackColor = True
        '
        'chk19
        '
        Me.chk19.AutoSize = True
        Me.chk19.Location = New System.Drawing.Point(103, 169)
        Me.chk19.Name = "chk19"
        Me.chk19.Size = New System.Drawing.Size(47, 17)
        Me.chk19.TabIndex = 13
        Me.chk19.Text = "19h"
        Me.chk19.UseVisualStyleBackColor = True
        '
        'chk20
        '
        Me.chk20.AutoSize = True
        Me.chk20.Location = New System.Drawing.Point(103, 192)
        Me.chk20.Name = "chk20"
        Me.chk20.Size = New System.Drawing.Size(47, 17)
        Me.chk20.TabIndex = 14
        Me.chk20.Text = "20h"
        Me.chk20.UseVisualStyleBackColor = True
        '
        'chkLun
        '
        Me.chkLun.AutoSize = True
        Me.chkLun.Location = New System.Drawing.Point(25, 54)
        Me.chkLun.Name = "chkLun"
        Me.chkLun.Size = New System.Drawing.Size(56, 17)
        Me.chkLun.TabIndex = 15
        Me.chkLun.Text = "Lundi"
        Me.chkLun.UseVisualStyleBackColor = True
        '
        'chkMar
        '
        Me.chkMar.AutoSize = True
        Me.chkMar.Location = New System.Drawing.Point(25, 77)
        Me.chkMar.Name = "chkMar"
        Me.chkMar.Size = New System.Drawing.Size(57, 17)
        Me.chkMar.TabIndex = 16
        Me.chkMar.Text = "Mardi"
        Me.chkMar.UseVisualStyleBackColor = True
        '
        'chkMer
        '
        Me.chkMer.AutoSize = True
        Me.chkMer.Location = New System.Drawing.Point(25, 100)
        Me.chkMer.Name = "chkMer"
        Me.chkMer.Size = New System.Drawing.Size(75, 17)
        Me.chkMer.TabIndex = 17
        Me.chkMer.Text = "Mercredi"
        Me.chkMer.UseVisualStyleBackColor = True
        '
        'chkJeu
        '
        Me.chkJeu.AutoSize = True
        Me.chkJeu.Location = New System.Drawing.Point(25, 123)
        Me.chkJeu.Name = "chkJeu"
        Me.chkJeu.Size = New System.Drawing.Size(55, 17)
        Me.chkJeu.TabIndex = 18
        Me.chkJeu.Text = "Jeudi"
        Me.chkJeu.UseVisualStyleBackColor = True
        '
        'chkVen
        '
        Me.chkVen.AutoSize = True
        Me.chkVen.Location = New System.Drawing.Point(25, 146)
        Me.chkVen.Name = "chkVen"
        Me.chkVen.Size = New System.Drawing.Size(77, 17)
        Me.chkVen.TabIndex = 19
        Me.chkVen.Text = "Vendredi"
        Me.chkVen.UseVisualStyleBackColor = True
        '
        'chkSam
        '
        Me.chkSam.AutoSize = True
        Me.chkSam.Location = New System.Drawing.Point(25, 169)
        Me.chkSam.Name = "chkSam"
        Me.chkSam.Size = New System.Drawing.Size(69, 17)
        Me.chkSam.TabIndex = 20
        Me.chkSam.Text = "Samedi"
        Me.chkSam.UseVisualStyleBackColor = True
        '
        'chkDim
        '
        Me.chkDim.AutoSize = True
        Me.chkDim.Location = New System.Drawing.Point(25, 192)
        Me.chkDim.Name = "chkDim"
        Me.chkDim.Size = New System.Drawing.Size(83, 17)
        Me.chkDim.TabIndex = 21
        Me.chkDim.Text = "Dimanche"
        Me.chkDim.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(332, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 31)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Heure l"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(388, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 31)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "+10 min l"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(447, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 31)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "+20 min l"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(505, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 31)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "+30 min l"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(151, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 31)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "-30 min l"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(210, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 31)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "-20 min l"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(268, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 31)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "-10 min l"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(257, 390)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 22
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(358, 395)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(15, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 18)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Matin"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(88, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 18)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Après-midi"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDim)
        Me.GroupBox1.Controls.Add(Me.chkSam)
        Me.GroupBox1.Controls.Add(Me.chkVen)
        Me.GroupBox1.Controls.Add(Me.chkJeu)
        Me.GroupBox1.Controls.Add(Me.chkMer)
        Me.GroupBox1.Controls.Add(Me.chkMar)
        Me.GroupBox1.Controls.Add(Me.chkLun)
        Me.GroupBox1.Location = New System.Drawing.Point(391, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(142, 246)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Jours de la semaine"
        '
        'grpHeure
        '
        Me.grpHeure.Controls.Add(Me.Label9)
        Me.grpHeure.Controls.Add(Me.Label8)
        Me.grpHeure.Controls.Add(Me.chk6)
        Me.grpHeure.Controls.Add(Me.chk7)
        Me.grpHeure.Controls.Add(Me.chk8)
        Me.grpHeure.Controls.Add(Me.chk9)
        Me.grpHeure.Controls.Add(Me.chk10)
        Me.grpHeure.Controls.Add(Me.chk11)
        Me.grpHeure.Controls.Add(Me.chk12)
        Me.grpHeure.Controls.Add(Me.chk13)
        Me.grpHeure.Controls.Add(Me.chk14)
        Me.grpHeure.Controls.Add(Me.chk15)
        Me.grpHeure.Controls.Add(Me.chk16)
        Me.grpHeure.Controls.Add(Me.chk17)
        Me.grpHeure.Controls.Add(Me.chk18)
        Me.grpHeure.Controls.Add(Me.chk19)
        Me.grpHeure.Controls.Add(Me.chk20)
        Me.grpHeure.Location = New System.Drawing.Point(177, 120)
        Me.grpHeure.Name = "grpHeure"
        Me.grpHeure.Size = New System.Drawing.Size(192, 245)
        Me.grpHeure.TabIndex = 26
        Me.grpHeure.TabStop = False
        Me.grpHeure.Text = "Heures"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(151, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 18)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "..."
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(535, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 18)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "..."
        '
        'frmSaisieRapide
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 443)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.grpHeure)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.Grille)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Name = "frmSaisieRapide"
        Me.Text = "Saisie rapide des grilles"
        Me.Titre = "Saisie rapide des retards"
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Grille, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.grpHeure, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpHeure.ResumeLayout(False)
        Me.grpHeure.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grille As VELRELIA.ControlsLook.TS_Grille
    Friend WithEvents chk6 As System.Windows.Forms.CheckBox
    Friend WithEvents chk7 As System.Windows.Forms.CheckBox
    Friend WithEvents chk8 As System.Windows.Forms.CheckBox
    Friend WithEvents chk9 As System.Windows.Forms.CheckBox
    Friend WithEvents chk10 As System.Windows.Forms.CheckBox
    Friend WithEvents chk11 As System.Windows.Forms.CheckBox
    Friend WithEvents chk12 As System.Windows.Forms.CheckBox
    Friend WithEvents chk13 As System.Windows.Forms.CheckBox
    Friend WithEvents chk14 As System.Windows.Forms.CheckBox
    Friend WithEvents chk15 As System.Windows.Forms.CheckBox
    Friend WithEvents chk16 As System.Windows.Forms.CheckBox
    Friend WithEvents chk17 As System.Windows.Forms.CheckBox
    Friend WithEvents chk18 As System.Windows.Forms.CheckBox
    Friend WithEvents chk19 As System.Windows.Forms.CheckBox
    Friend WithEvents chk20 As System.Windows.Forms.CheckBox
    Friend WithEvents chkLun As System.Windows.Forms.CheckBox
    Friend WithEvents chkMar As System.Windows.Forms.CheckBox
    Friend WithEvents chkMer As System.Windows.Forms.CheckBox
    Friend WithEvents chkJeu As System.Windows.Forms.CheckBox
    Friend WithEvents chkVen As System.Windows.Forms.CheckBox
    Friend WithEvents chkSam As System.Windows.Forms.CheckBox
    Friend WithEvents chkDim As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpHeure As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
