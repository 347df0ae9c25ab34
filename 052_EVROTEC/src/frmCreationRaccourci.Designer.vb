<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreationRaccourci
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreationRaccourci))
        Me.Label1 = New System.Windows.Forms.Label
        Me.OpenFileDialogBackup = New System.Windows.Forms.OpenFileDialog
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtLibelle = New System.Windows.Forms.TextBox
        Me.optSelf = New System.Windows.Forms.RadioButton
        Me.optCentrale = New System.Windows.Forms.RadioButton
        Me.optCafeteria = New System.Windows.Forms.RadioButton
        Me.cmdAnnuler = New System.Windows.Forms.Button
        Me.cmdRaccourci = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(273, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Quelle application voulez-vous associer à ce raccourci ?"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'OpenFileDialogBackup
        '
        Me.OpenFileDialogBackup.DefaultExt = "backup"
        Me.OpenFileDialogBackup.Filter = "Fichiers de sauvegarde (*.backup)|*.backup|Tous les fichiers (*.*)|*.*"
        Me.OpenFileDialogBackup.RestoreDirectory = True
        Me.OpenFileDialogBackup.Title = "Choix du fichier de sauvegarde à joindre"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Libellé du raccourci"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(117, 120)
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(168, 20)
        Me.txtLibelle.TabIndex = 5
        '
        'optSelf
        '
        Me.optSelf.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optSelf.Image = CType(resources.GetObject("optSelf.Image"), System.Drawing.Image)
        Me.optSelf.Location = New System.Drawing.Point(24, 30)
        Me.optSelf.Name = "optSelf"
        Me.optSelf.Size = New System.Drawing.Size(64, 64)
        Me.optSelf.TabIndex = 6
        Me.optSelf.Text = "Self"
        Me.optSelf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optSelf.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.optSelf.UseVisualStyleBackColor = True
        '
        'optCentrale
        '
        Me.optCentrale.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optCentrale.Image = CType(resources.GetObject("optCentrale.Image"), System.Drawing.Image)
        Me.optCentrale.Location = New System.Drawing.Point(120, 30)
        Me.optCentrale.Name = "optCentrale"
        Me.optCentrale.Size = New System.Drawing.Size(64, 64)
        Me.optCentrale.TabIndex = 7
        Me.optCentrale.Text = "Centrale"
        Me.optCentrale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optCentrale.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.optCentrale.UseVisualStyleBackColor = True
        '
        'optCafeteria
        '
        Me.optCafeteria.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optCafeteria.Image = CType(resources.GetObject("optCafeteria.Image"), System.Drawing.Image)
        Me.optCafeteria.Location = New System.Drawing.Point(216, 30)
        Me.optCafeteria.Name = "optCafeteria"
        Me.optCafeteria.Size = New System.Drawing.Size(64, 64)
        Me.optCafeteria.TabIndex = 8
        Me.optCafeteria.Text = "Cafétéria"
        Me.optCafeteria.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optCafeteria.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.optCafeteria.UseVisualStyleBackColor = True
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdAnnuler.Image = CType(resources.GetObject("cmdAnnuler.Image"), System.Drawing.Image)
        Me.cmdAnnuler.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnuler.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAnnuler.Location = New System.Drawing.Point(168, 160)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.cmdAnnuler.Size = New System.Drawing.Size(91, 35)
        Me.cmdAnnuler.TabIndex = 75
        Me.cmdAnnuler.Text = "&Annuler"
        Me.cmdAnnuler.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnuler.UseVisualStyleBackColor = True
        '
        'cmdRaccourci
        '
        Me.cmdRaccourci.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdRaccourci.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdRaccourci.Image = CType(resources.GetObject("cmdRaccourci.Image"), System.Drawing.Image)
        Me.cmdRaccourci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRaccourci.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdRaccourci.Location = New System.Drawing.Point(46, 160)
        Me.cmdRaccourci.Name = "cmdRaccourci"
        Me.cmdRaccourci.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.cmdRaccourci.Size = New System.Drawing.Size(91, 35)
        Me.cmdRaccourci.TabIndex = 76
        Me.cmdRaccourci.Text = "&Créer sur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le bureau"
        Me.cmdRaccourci.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRaccourci.UseVisualStyleBackColor = True
        '
        'frmCreationRaccourci
        '
        Me.AcceptButton = Me.cmdRaccourci
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New System.Drawing.Size(305, 207)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdRaccourci)
        Me.Controls.Add(Me.optCafeteria)
        Me.Controls.Add(Me.optCentrale)
        Me.Controls.Add(Me.optSelf)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreationRaccourci"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Création du raccourci"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialogBackup As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents optSelf As System.Windows.Forms.RadioButton
    Friend WithEvents optCentrale As System.Windows.Forms.RadioButton
    Friend WithEvents optCafeteria As System.Windows.Forms.RadioButton
    Friend WithEvents cmdAnnuler As System.Windows.Forms.Button
    Friend WithEvents cmdRaccourci As System.Windows.Forms.Button
End Class
