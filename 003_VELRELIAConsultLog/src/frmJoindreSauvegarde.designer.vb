<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJoindreSauvegarde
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJoindreSauvegarde))
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdOuiSauvegardeAFaire = New System.Windows.Forms.Button
        Me.cmdOuiSauvegardeExistante = New System.Windows.Forms.Button
        Me.cmdNon = New System.Windows.Forms.Button
        Me.lblMessage = New System.Windows.Forms.Label
        Me.OpenFileDialogBackup = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(63, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 40)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Voulez-vous également joindre une sauvegarde" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de votre base de données au" & _
            "x fichiers de LOGS ?"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdOuiSauvegardeAFaire
        '
        Me.cmdOuiSauvegardeAFaire.Image = CType(resources.GetObject("cmdOuiSauvegardeAFaire.Image"), System.Drawing.Image)
        Me.cmdOuiSauvegardeAFaire.Location = New System.Drawing.Point(12, 55)
        Me.cmdOuiSauvegardeAFaire.Name = "cmdOuiSauvegardeAFaire"
        Me.cmdOuiSauvegardeAFaire.Size = New System.Drawing.Size(150, 135)
        Me.cmdOuiSauvegardeAFaire.TabIndex = 1
        Me.cmdOuiSauvegardeAFaire.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Oui, je joins une sauvegarde automatique de " & _
            "maintenant"
        Me.cmdOuiSauvegardeAFaire.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOuiSauvegardeAFaire.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOuiSauvegardeAFaire.UseVisualStyleBackColor = True
        '
        'cmdOuiSauvegardeExistante
        '
        Me.cmdOuiSauvegardeExistante.Image = CType(resources.GetObject("cmdOuiSauvegardeExistante.Image"), System.Drawing.Image)
        Me.cmdOuiSauvegardeExistante.Location = New System.Drawing.Point(169, 55)
        Me.cmdOuiSauvegardeExistante.Name = "cmdOuiSauvegardeExistante"
        Me.cmdOuiSauvegardeExistante.Size = New System.Drawing.Size(150, 135)
        Me.cmdOuiSauvegardeExistante.TabIndex = 2
        Me.cmdOuiSauvegardeExistante.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Oui, je joins une sauvegarde déjà existante"
        Me.cmdOuiSauvegardeExistante.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOuiSauvegardeExistante.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOuiSauvegardeExistante.UseVisualStyleBackColor = True
        '
        'cmdNon
        '
        Me.cmdNon.Image = CType(resources.GetObject("cmdNon.Image"), System.Drawing.Image)
        Me.cmdNon.Location = New System.Drawing.Point(326, 55)
        Me.cmdNon.Name = "cmdNon"
        Me.cmdNon.Size = New System.Drawing.Size(150, 135)
        Me.cmdNon.TabIndex = 3
        Me.cmdNon.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Non, je ne joins aucune sauvegarde"
        Me.cmdNon.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdNon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdNon.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Blue
        Me.lblMessage.Location = New System.Drawing.Point(24, 43)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(441, 116)
        Me.lblMessage.TabIndex = 26
        Me.lblMessage.Tag = ""
        Me.lblMessage.Text = "*** ICI : Message de suivi ***" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Veuillez patiente" & _
            "r ..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMessage.Visible = False
        '
        'OpenFileDialogBackup
        '
        Me.OpenFileDialogBackup.DefaultExt = "backup"
        Me.OpenFileDialogBackup.Filter = "Fichiers de sauvegarde (*.backup)|*.backup|Tous les fichiers (*.*)|*.*"
        Me.OpenFileDialogBackup.RestoreDirectory = True
        Me.OpenFileDialogBackup.Title = "Choix du fichier de sauvegarde à joindre"
        '
        'frmJoindreSauvegarde
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(488, 202)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdNon)
        Me.Controls.Add(Me.cmdOuiSauvegardeExistante)
        Me.Controls.Add(Me.cmdOuiSauvegardeAFaire)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(504, 240)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(504, 240)
        Me.Name = "frmJoindreSauvegarde"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transmettre également une sauvegarde ?"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOuiSauvegardeAFaire As System.Windows.Forms.Button
    Friend WithEvents cmdOuiSauvegardeExistante As System.Windows.Forms.Button
    Friend WithEvents cmdNon As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialogBackup As System.Windows.Forms.OpenFileDialog
End Class
