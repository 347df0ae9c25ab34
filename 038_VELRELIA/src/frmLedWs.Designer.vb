<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLedWs
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.numNombreLED = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cmdEnvoyer = New System.Windows.Forms.Button()
        Me.numTempo = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numRepetition = New System.Windows.Forms.NumericUpDown()
        Me.chkStayOn = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblStartColor = New System.Windows.Forms.Label()
        Me.grpColor = New System.Windows.Forms.GroupBox()
        Me.cmdEffacerMatrice = New System.Windows.Forms.Button()
        Me.crtlMatriceDAP = New Mirozo.UserControls.ControlMatriceLedDAP()
        Me.pnlColor = New System.Windows.Forms.Panel()
        Me.optCouleurDegrade = New System.Windows.Forms.RadioButton()
        Me.optCouleurUnique = New System.Windows.Forms.RadioButton()
        Me.lblEndColor = New System.Windows.Forms.Label()
        Me.optAnimClignottant = New System.Windows.Forms.RadioButton()
        Me.optAnimChenillard = New System.Windows.Forms.RadioButton()
        Me.optAnimAllerRetour = New System.Windows.Forms.RadioButton()
        Me.optAnimChenillardInv = New System.Windows.Forms.RadioButton()
        Me.optAnimDapCroix = New System.Windows.Forms.RadioButton()
        Me.optAnimDapFleche = New System.Windows.Forms.RadioButton()
        Me.optAnimFixe = New System.Windows.Forms.RadioButton()
        Me.grpAnimation = New System.Windows.Forms.GroupBox()
        Me.chkMatriceDAP = New System.Windows.Forms.CheckBox()
        Me.grpTemps = New System.Windows.Forms.GroupBox()
        Me.cmdImporter = New System.Windows.Forms.Button()
        Me.cmdExporter = New System.Windows.Forms.Button()
        Me.lblIp = New System.Windows.Forms.Label()
        CType(Me.numNombreLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTempo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRepetition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColor.SuspendLayout()
        Me.pnlColor.SuspendLayout()
        Me.grpAnimation.SuspendLayout()
        Me.grpTemps.SuspendLayout()
        Me.SuspendLayout()
        '
        'numNombreLED
        '
        Me.numNombreLED.Location = New System.Drawing.Point(114, 24)
        Me.numNombreLED.Name = "numNombreLED"
        Me.numNombreLED.Size = New System.Drawing.Size(62, 20)
        Me.numNombreLED.TabIndex = 0
        Me.numNombreLED.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numNombreLED.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Nombre de LED :"
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(620, 64)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(103, 25)
        Me.cmdFermer.TabIndex = 3
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'cmdEnvoyer
        '
        Me.cmdEnvoyer.Location = New System.Drawing.Point(620, 95)
        Me.cmdEnvoyer.Name = "cmdEnvoyer"
        Me.cmdEnvoyer.Size = New System.Drawing.Size(103, 25)
        Me.cmdEnvoyer.TabIndex = 4
        Me.cmdEnvoyer.Text = "Tester"
        Me.cmdEnvoyer.UseVisualStyleBackColor = True
        '
        'numTempo
        '
        Me.numTempo.Location = New System.Drawing.Point(114, 48)
        Me.numTempo.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numTempo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTempo.Name = "numTempo"
        Me.numTempo.Size = New System.Drawing.Size(62, 20)
        Me.numTempo.TabIndex = 0
        Me.numTempo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTempo.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(173, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Tempo :                                      ms"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(183, 27)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Répétition" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de l'animation :                           fois"
        '
        'numRepetition
        '
        Me.numRepetition.Location = New System.Drawing.Point(114, 72)
        Me.numRepetition.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numRepetition.Name = "numRepetition"
        Me.numRepetition.Size = New System.Drawing.Size(62, 20)
        Me.numRepetition.TabIndex = 0
        Me.numRepetition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numRepetition.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkStayOn
        '
        Me.chkStayOn.AutoSize = True
        Me.chkStayOn.Location = New System.Drawing.Point(28, 101)
        Me.chkStayOn.Name = "chkStayOn"
        Me.chkStayOn.Size = New System.Drawing.Size(159, 17)
        Me.chkStayOn.TabIndex = 5
        Me.chkStayOn.Text = "Reste allumé en fin de cycle"
        Me.chkStayOn.UseVisualStyleBackColor = True
        Me.chkStayOn.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(17, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(308, 25)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Gestion du bandeau de LED"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(12, 61)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(45, 13)
        Me.lblStart.TabIndex = 8
        Me.lblStart.Text = "Départ :"
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(12, 96)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(40, 13)
        Me.lblEnd.TabIndex = 8
        Me.lblEnd.Text = "Arrivé :"
        Me.lblEnd.Visible = False
        '
        'lblStartColor
        '
        Me.lblStartColor.BackColor = System.Drawing.Color.Lime
        Me.lblStartColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStartColor.Location = New System.Drawing.Point(63, 56)
        Me.lblStartColor.Name = "lblStartColor"
        Me.lblStartColor.Size = New System.Drawing.Size(39, 23)
        Me.lblStartColor.TabIndex = 8
        '
        'grpColor
        '
        Me.grpColor.Controls.Add(Me.cmdEffacerMatrice)
        Me.grpColor.Controls.Add(Me.crtlMatriceDAP)
        Me.grpColor.Controls.Add(Me.pnlColor)
        Me.grpColor.Location = New System.Drawing.Point(13, 57)
        Me.grpColor.Name = "grpColor"
        Me.grpColor.Size = New System.Drawing.Size(173, 206)
        Me.grpColor.TabIndex = 9
        Me.grpColor.TabStop = False
        Me.grpColor.Text = "Couleurs"
        '
        'cmdEffacerMatrice
        '
        Me.cmdEffacerMatrice.Location = New System.Drawing.Point(49, 173)
        Me.cmdEffacerMatrice.Name = "cmdEffacerMatrice"
        Me.cmdEffacerMatrice.Size = New System.Drawing.Size(73, 25)
        Me.cmdEffacerMatrice.TabIndex = 14
        Me.cmdEffacerMatrice.Text = "Effacer"
        Me.cmdEffacerMatrice.UseVisualStyleBackColor = True
        Me.cmdEffacerMatrice.Visible = False
        '
        'crtlMatriceDAP
        '
        Me.crtlMatriceDAP.AutoSize = True
        Me.crtlMatriceDAP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.crtlMatriceDAP.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.crtlMatriceDAP.Location = New System.Drawing.Point(17, 27)
        Me.crtlMatriceDAP.Margin = New System.Windows.Forms.Padding(2)
        Me.crtlMatriceDAP.Name = "crtlMatriceDAP"
        Me.crtlMatriceDAP.Size = New System.Drawing.Size(140, 140)
        Me.crtlMatriceDAP.TabIndex = 13
        Me.crtlMatriceDAP.Visible = False
        '
        'pnlColor
        '
        Me.pnlColor.Controls.Add(Me.optCouleurDegrade)
        Me.pnlColor.Controls.Add(Me.optCouleurUnique)
        Me.pnlColor.Controls.Add(Me.lblStart)
        Me.pnlColor.Controls.Add(Me.lblEnd)
        Me.pnlColor.Controls.Add(Me.lblEndColor)
        Me.pnlColor.Controls.Add(Me.lblStartColor)
        Me.pnlColor.Location = New System.Drawing.Point(15, 19)
        Me.pnlColor.Name = "pnlColor"
        Me.pnlColor.Size = New System.Drawing.Size(123, 163)
        Me.pnlColor.TabIndex = 11
        '
        'optCouleurDegrade
        '
        Me.optCouleurDegrade.AutoSize = True
        Me.optCouleurDegrade.Location = New System.Drawing.Point(15, 27)
        Me.optCouleurDegrade.Name = "optCouleurDegrade"
        Me.optCouleurDegrade.Size = New System.Drawing.Size(66, 17)
        Me.optCouleurDegrade.TabIndex = 10
        Me.optCouleurDegrade.Text = "Dégradé"
        Me.optCouleurDegrade.UseVisualStyleBackColor = True
        '
        'optCouleurUnique
        '
        Me.optCouleurUnique.AutoSize = True
        Me.optCouleurUnique.Checked = True
        Me.optCouleurUnique.Location = New System.Drawing.Point(15, 5)
        Me.optCouleurUnique.Name = "optCouleurUnique"
        Me.optCouleurUnique.Size = New System.Drawing.Size(59, 17)
        Me.optCouleurUnique.TabIndex = 10
        Me.optCouleurUnique.TabStop = True
        Me.optCouleurUnique.Text = "Unique"
        Me.optCouleurUnique.UseVisualStyleBackColor = True
        '
        'lblEndColor
        '
        Me.lblEndColor.BackColor = System.Drawing.Color.Lime
        Me.lblEndColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEndColor.Location = New System.Drawing.Point(63, 92)
        Me.lblEndColor.Name = "lblEndColor"
        Me.lblEndColor.Size = New System.Drawing.Size(39, 23)
        Me.lblEndColor.TabIndex = 8
        Me.lblEndColor.Visible = False
        '
        'optAnimClignottant
        '
        Me.optAnimClignottant.AutoSize = True
        Me.optAnimClignottant.Location = New System.Drawing.Point(26, 41)
        Me.optAnimClignottant.Name = "optAnimClignottant"
        Me.optAnimClignottant.Size = New System.Drawing.Size(75, 17)
        Me.optAnimClignottant.TabIndex = 10
        Me.optAnimClignottant.Text = "Clignottant"
        Me.optAnimClignottant.UseVisualStyleBackColor = True
        '
        'optAnimChenillard
        '
        Me.optAnimChenillard.AutoSize = True
        Me.optAnimChenillard.Location = New System.Drawing.Point(26, 63)
        Me.optAnimChenillard.Name = "optAnimChenillard"
        Me.optAnimChenillard.Size = New System.Drawing.Size(71, 17)
        Me.optAnimChenillard.TabIndex = 10
        Me.optAnimChenillard.Text = "Chenillard"
        Me.optAnimChenillard.UseVisualStyleBackColor = True
        '
        'optAnimAllerRetour
        '
        Me.optAnimAllerRetour.AutoSize = True
        Me.optAnimAllerRetour.Location = New System.Drawing.Point(26, 85)
        Me.optAnimAllerRetour.Name = "optAnimAllerRetour"
        Me.optAnimAllerRetour.Size = New System.Drawing.Size(88, 17)
        Me.optAnimAllerRetour.TabIndex = 10
        Me.optAnimAllerRetour.Text = "Aller / Retour"
        Me.optAnimAllerRetour.UseVisualStyleBackColor = True
        '
        'optAnimChenillardInv
        '
        Me.optAnimChenillardInv.AutoSize = True
        Me.optAnimChenillardInv.Location = New System.Drawing.Point(26, 107)
        Me.optAnimChenillardInv.Name = "optAnimChenillardInv"
        Me.optAnimChenillardInv.Size = New System.Drawing.Size(108, 17)
        Me.optAnimChenillardInv.TabIndex = 10
        Me.optAnimChenillardInv.Text = "Chenillard inversé"
        Me.optAnimChenillardInv.UseVisualStyleBackColor = True
        '
        'optAnimDapCroix
        '
        Me.optAnimDapCroix.AutoSize = True
        Me.optAnimDapCroix.Location = New System.Drawing.Point(26, 129)
        Me.optAnimDapCroix.Name = "optAnimDapCroix"
        Me.optAnimDapCroix.Size = New System.Drawing.Size(72, 17)
        Me.optAnimDapCroix.TabIndex = 10
        Me.optAnimDapCroix.Text = "DAP croix"
        Me.optAnimDapCroix.UseVisualStyleBackColor = True
        '
        'optAnimDapFleche
        '
        Me.optAnimDapFleche.AutoSize = True
        Me.optAnimDapFleche.Location = New System.Drawing.Point(26, 151)
        Me.optAnimDapFleche.Name = "optAnimDapFleche"
        Me.optAnimDapFleche.Size = New System.Drawing.Size(79, 17)
        Me.optAnimDapFleche.TabIndex = 10
        Me.optAnimDapFleche.Text = "DAP flèche"
        Me.optAnimDapFleche.UseVisualStyleBackColor = True
        '
        'optAnimFixe
        '
        Me.optAnimFixe.AutoSize = True
        Me.optAnimFixe.Checked = True
        Me.optAnimFixe.Location = New System.Drawing.Point(26, 19)
        Me.optAnimFixe.Name = "optAnimFixe"
        Me.optAnimFixe.Size = New System.Drawing.Size(89, 17)
        Me.optAnimFixe.TabIndex = 10
        Me.optAnimFixe.TabStop = True
        Me.optAnimFixe.Text = "Fixe (aucune)"
        Me.optAnimFixe.UseVisualStyleBackColor = True
        '
        'grpAnimation
        '
        Me.grpAnimation.Controls.Add(Me.chkMatriceDAP)
        Me.grpAnimation.Controls.Add(Me.optAnimFixe)
        Me.grpAnimation.Controls.Add(Me.optAnimDapFleche)
        Me.grpAnimation.Controls.Add(Me.optAnimClignottant)
        Me.grpAnimation.Controls.Add(Me.optAnimDapCroix)
        Me.grpAnimation.Controls.Add(Me.optAnimChenillard)
        Me.grpAnimation.Controls.Add(Me.optAnimChenillardInv)
        Me.grpAnimation.Controls.Add(Me.optAnimAllerRetour)
        Me.grpAnimation.Location = New System.Drawing.Point(203, 57)
        Me.grpAnimation.Name = "grpAnimation"
        Me.grpAnimation.Size = New System.Drawing.Size(162, 207)
        Me.grpAnimation.TabIndex = 11
        Me.grpAnimation.TabStop = False
        Me.grpAnimation.Text = "Animation"
        '
        'chkMatriceDAP
        '
        Me.chkMatriceDAP.AutoSize = True
        Me.chkMatriceDAP.Location = New System.Drawing.Point(26, 175)
        Me.chkMatriceDAP.Name = "chkMatriceDAP"
        Me.chkMatriceDAP.Size = New System.Drawing.Size(86, 17)
        Me.chkMatriceDAP.TabIndex = 11
        Me.chkMatriceDAP.Text = "Matrice DAP"
        Me.chkMatriceDAP.UseVisualStyleBackColor = True
        '
        'grpTemps
        '
        Me.grpTemps.Controls.Add(Me.numTempo)
        Me.grpTemps.Controls.Add(Me.Label1)
        Me.grpTemps.Controls.Add(Me.Label3)
        Me.grpTemps.Controls.Add(Me.numNombreLED)
        Me.grpTemps.Controls.Add(Me.chkStayOn)
        Me.grpTemps.Controls.Add(Me.numRepetition)
        Me.grpTemps.Controls.Add(Me.Label5)
        Me.grpTemps.Location = New System.Drawing.Point(390, 57)
        Me.grpTemps.Name = "grpTemps"
        Me.grpTemps.Size = New System.Drawing.Size(213, 207)
        Me.grpTemps.TabIndex = 12
        Me.grpTemps.TabStop = False
        Me.grpTemps.Text = "Temps"
        '
        'cmdImporter
        '
        Me.cmdImporter.Image = My.Resources.Resources.openfolder
        Me.cmdImporter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImporter.Location = New System.Drawing.Point(620, 183)
        Me.cmdImporter.Name = "cmdImporter"
        Me.cmdImporter.Size = New System.Drawing.Size(103, 25)
        Me.cmdImporter.TabIndex = 4
        Me.cmdImporter.Text = "   Ouvrir ..."
        Me.cmdImporter.UseVisualStyleBackColor = True
        '
        'cmdExporter
        '
        Me.cmdExporter.Image = My.Resources.Resources.save
        Me.cmdExporter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExporter.Location = New System.Drawing.Point(620, 214)
        Me.cmdExporter.Name = "cmdExporter"
        Me.cmdExporter.Size = New System.Drawing.Size(103, 25)
        Me.cmdExporter.TabIndex = 4
        Me.cmdExporter.Text = "Enregistrer ..."
        Me.cmdExporter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExporter.UseVisualStyleBackColor = True
        '
        'lblIp
        '
        Me.lblIp.AutoSize = True
        Me.lblIp.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIp.Location = New System.Drawing.Point(331, 18)
        Me.lblIp.Name = "lblIp"
        Me.lblIp.Size = New System.Drawing.Size(192, 25)
        Me.lblIp.TabIndex = 6
        Me.lblIp.Text = "(192.168.70.224)"
        '
        'frmLedWs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 284)
        Me.Controls.Add(Me.grpTemps)
        Me.Controls.Add(Me.grpAnimation)
        Me.Controls.Add(Me.grpColor)
        Me.Controls.Add(Me.lblIp)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdExporter)
        Me.Controls.Add(Me.cmdImporter)
        Me.Controls.Add(Me.cmdEnvoyer)
        Me.Controls.Add(Me.cmdFermer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLedWs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bandeau de LED intelligent"
        CType(Me.numNombreLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTempo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRepetition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColor.ResumeLayout(False)
        Me.grpColor.PerformLayout()
        Me.pnlColor.ResumeLayout(False)
        Me.pnlColor.PerformLayout()
        Me.grpAnimation.ResumeLayout(False)
        Me.grpAnimation.PerformLayout()
        Me.grpTemps.ResumeLayout(False)
        Me.grpTemps.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents numNombreLED As Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents ColorDialog As Windows.Forms.ColorDialog
    Friend WithEvents cmdFermer As Windows.Forms.Button
    Friend WithEvents cmdEnvoyer As Windows.Forms.Button
    Friend WithEvents numTempo As Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents numRepetition As Windows.Forms.NumericUpDown
    Friend WithEvents chkStayOn As Windows.Forms.CheckBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents lblStart As Windows.Forms.Label
    Friend WithEvents lblEnd As Windows.Forms.Label
    Friend WithEvents lblStartColor As Windows.Forms.Label
    Friend WithEvents grpColor As Windows.Forms.GroupBox
    Friend WithEvents lblEndColor As Windows.Forms.Label
    Friend WithEvents optAnimClignottant As Windows.Forms.RadioButton
    Friend WithEvents optAnimChenillard As Windows.Forms.RadioButton
    Friend WithEvents optAnimAllerRetour As Windows.Forms.RadioButton
    Friend WithEvents optAnimChenillardInv As Windows.Forms.RadioButton
    Friend WithEvents optAnimDapCroix As Windows.Forms.RadioButton
    Friend WithEvents optAnimDapFleche As Windows.Forms.RadioButton
    Friend WithEvents optAnimFixe As Windows.Forms.RadioButton
    Friend WithEvents grpAnimation As Windows.Forms.GroupBox
    Friend WithEvents grpTemps As Windows.Forms.GroupBox
    Friend WithEvents cmdImporter As Windows.Forms.Button
    Friend WithEvents cmdExporter As Windows.Forms.Button
    Friend WithEvents optCouleurDegrade As Windows.Forms.RadioButton
    Friend WithEvents optCouleurUnique As Windows.Forms.RadioButton
    Friend WithEvents lblIp As Windows.Forms.Label
    Friend WithEvents pnlColor As Windows.Forms.Panel
    Friend WithEvents crtlMatriceDAP As Mirozo.UserControls.ControlMatriceLedDAP
    Friend WithEvents chkMatriceDAP As Windows.Forms.CheckBox
    Friend WithEvents cmdEffacerMatrice As Windows.Forms.Button
End Class
