<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAttribuerHote
    Inherits VELRELIA.Forms.PopupTS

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
        Me.label1 = New System.Windows.Forms.Label
        Me.lblNom = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.grdHotes = New VELRELIA.ControlsLook.TS_Grid
        Me.grdPorteurs = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.cmdAjouter = New System.Windows.Forms.Button
        Me.cmdSupprimer = New System.Windows.Forms.Button
        Me.BoutonsAttribuerHote = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(158, 17)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(249, 17)
        Me.label1.TabIndex = 58
        Me.label1.Text = "Porteurs de la clé :"
        '
        'lblNom
        '
        Me.lblNom.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNom.Location = New System.Drawing.Point(413, 13)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(257, 49)
        Me.lblNom.TabIndex = 60
        Me.lblNom.Text = "Clé 123"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(158, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Liste des hôtes"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(505, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(165, 13)
        Me.Label3.TabIndex = 67
        Me.Label3.Text = "Liste des porteurs"
        '
        'grdHotes
        '
        Me.grdHotes.Location = New System.Drawing.Point(161, 78)
        Me.grdHotes.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.grdHotes.Name = "grdHotes"
        Me.grdHotes.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHotes.Size = New System.Drawing.Size(236, 416)
        Me.grdHotes.TabIndex = 69
        '
        'grdPorteurs
        '
        Me.grdPorteurs.Location = New System.Drawing.Point(508, 78)
        Me.grdPorteurs.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.grdPorteurs.Name = "grdPorteurs"
        Me.grdPorteurs.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPorteurs.Size = New System.Drawing.Size(236, 416)
        Me.grdPorteurs.TabIndex = 68
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(678, 9)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 70
        '
        'cmdAjouter
        '
        Me.cmdAjouter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAjouter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAjouter.Location = New System.Drawing.Point(413, 173)
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.Size = New System.Drawing.Size(78, 26)
        Me.cmdAjouter.TabIndex = 83
        Me.cmdAjouter.Text = "Ajouter"
        Me.cmdAjouter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAjouter.UseVisualStyleBackColor = True
        Me.cmdAjouter.Visible = False
        '
        'cmdSupprimer
        '
        Me.cmdSupprimer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSupprimer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSupprimer.Location = New System.Drawing.Point(413, 205)
        Me.cmdSupprimer.Name = "cmdSupprimer"
        Me.cmdSupprimer.Size = New System.Drawing.Size(78, 26)
        Me.cmdSupprimer.TabIndex = 84
        Me.cmdSupprimer.Text = "Supprimer"
        Me.cmdSupprimer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSupprimer.UseVisualStyleBackColor = True
        Me.cmdSupprimer.Visible = False
        '
        'BoutonsAttribuerHote
        '
        Me.BoutonsAttribuerHote.Ajout = False
        Me.BoutonsAttribuerHote.AjoutEnabled = True
        Me.BoutonsAttribuerHote.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAttribuerHote.Cancel = False
        Me.BoutonsAttribuerHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsAttribuerHote.Location = New System.Drawing.Point(413, 71)
        Me.BoutonsAttribuerHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Disabled
        Me.BoutonsAttribuerHote.Modification = True
        Me.BoutonsAttribuerHote.ModificationEnabled = True
        Me.BoutonsAttribuerHote.Name = "BoutonsAttribuerHote"
        Me.BoutonsAttribuerHote.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsAttribuerHote.Suppression = False
        Me.BoutonsAttribuerHote.SuppressionEnabled = True
        Me.BoutonsAttribuerHote.TabIndex = 82
        Me.BoutonsAttribuerHote.TextAjouter = "Ajouter"
        Me.BoutonsAttribuerHote.TextAnnuler = "Annuler"
        Me.BoutonsAttribuerHote.TextModifier = "Modifier"
        Me.BoutonsAttribuerHote.TextSupprimer = "Supprimer"
        '
        'frmAttribuerHote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(766, 506)
        Me.Controls.Add(Me.cmdAjouter)
        Me.Controls.Add(Me.cmdSupprimer)
        Me.Controls.Add(Me.BoutonsAttribuerHote)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.grdHotes)
        Me.Controls.Add(Me.grdPorteurs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNom)
        Me.Controls.Add(Me.label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.KeyPreview = True
        Me.Name = "frmAttribuerHote"
        Me.Text = "Prêt de clés"
        Me.Titre = "Prêt de clés"
        Me.Controls.SetChildIndex(Me.label1, 0)
        Me.Controls.SetChildIndex(Me.lblNom, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.grdPorteurs, 0)
        Me.Controls.SetChildIndex(Me.grdHotes, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.BoutonsAttribuerHote, 0)
        Me.Controls.SetChildIndex(Me.cmdSupprimer, 0)
        Me.Controls.SetChildIndex(Me.cmdAjouter, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grdHotes As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdPorteurs As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdAjouter As System.Windows.Forms.Button
    Friend WithEvents cmdSupprimer As System.Windows.Forms.Button
    Friend WithEvents BoutonsAttribuerHote As VELRELIA.ControlsLook.TS_BoutonsEditDetail
End Class
