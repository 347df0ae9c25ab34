<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCMC7Inconnu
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCMC7Inconnu))
        Me.IdentiteHote = New VELRELIA.ControlsActif.TS_IdentiteHote
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'IdentiteHote
        '
        Me.IdentiteHote.Hote_Id = -1
        Me.IdentiteHote.Location = New System.Drawing.Point(178, 52)
        Me.IdentiteHote.Name = "IdentiteHote"
        Me.IdentiteHote.Size = New System.Drawing.Size(288, 240)
        Me.IdentiteHote.TabIndex = 2
        Me.IdentiteHote.Titre = "Hôte"
        '
        'UltraLabel1
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(154, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(325, 29)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Ce chèque n'est associé à personne." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sélectionnez l'hôte sur " & _
            "qui ce chèque doit être encaissé."
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnuler.Image = CType(resources.GetObject("cmdAnnuler.Image"), System.Drawing.Image)
        Me.cmdAnnuler.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnuler.Location = New System.Drawing.Point(328, 310)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 6
        Me.cmdAnnuler.Text = "&Annuler"
        Me.cmdAnnuler.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnuler.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(221, 310)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdOk.Size = New System.Drawing.Size(78, 28)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "   &Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'frmCMC7Inconnu
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New System.Drawing.Size(492, 352)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.IdentiteHote)
        Me.Name = "frmCMC7Inconnu"
        Me.Text = "Sélection de l'hôte à associer à ce chèque"
        Me.Titre = "Sélection de l'hôte"
        Me.Controls.SetChildIndex(Me.IdentiteHote, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IdentiteHote As VELRELIA.ControlsActif.TS_IdentiteHote
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
End Class
