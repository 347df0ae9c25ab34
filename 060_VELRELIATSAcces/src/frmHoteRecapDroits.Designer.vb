<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteRecapDroits
    Inherits Forms.PopupTS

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
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.pnlLegende = New System.Windows.Forms.Panel
        Me.lblTitreLegende3 = New System.Windows.Forms.Label
        Me.lblTitreLegende1 = New System.Windows.Forms.Label
        Me.lblTitreLegende2 = New System.Windows.Forms.Label
        Me.lblLegende2 = New System.Windows.Forms.Label
        Me.lblLegende3 = New System.Windows.Forms.Label
        Me.lblLegende1 = New System.Windows.Forms.Label
        Me.lblTitreHote = New System.Windows.Forms.Label
        Me.pnlLecteur = New System.Windows.Forms.Panel
        Me.pnlLegende.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(804, 38)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 1
        '
        'pnlLegende
        '
        Me.pnlLegende.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLegende.Controls.Add(Me.lblTitreLegende3)
        Me.pnlLegende.Controls.Add(Me.lblTitreLegende1)
        Me.pnlLegende.Controls.Add(Me.lblTitreLegende2)
        Me.pnlLegende.Controls.Add(Me.lblLegende2)
        Me.pnlLegende.Controls.Add(Me.lblLegende3)
        Me.pnlLegende.Controls.Add(Me.lblLegende1)
        Me.pnlLegende.Location = New System.Drawing.Point(796, 457)
        Me.pnlLegende.Name = "pnlLegende"
        Me.pnlLegende.Size = New System.Drawing.Size(94, 68)
        Me.pnlLegende.TabIndex = 0
        '
        'lblTitreLegende3
        '
        Me.lblTitreLegende3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreLegende3.Location = New System.Drawing.Point(21, 41)
        Me.lblTitreLegende3.Name = "lblTitreLegende3"
        Me.lblTitreLegende3.Size = New System.Drawing.Size(78, 27)
        Me.lblTitreLegende3.TabIndex = 0
        Me.lblTitreLegende3.Text = "Non autorisé et Non modifiable"
        '
        'lblTitreLegende1
        '
        Me.lblTitreLegende1.AutoSize = True
        Me.lblTitreLegende1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreLegende1.Location = New System.Drawing.Point(20, 1)
        Me.lblTitreLegende1.Name = "lblTitreLegende1"
        Me.lblTitreLegende1.Size = New System.Drawing.Size(47, 13)
        Me.lblTitreLegende1.TabIndex = 0
        Me.lblTitreLegende1.Text = "Autorisé"
        '
        'lblTitreLegende2
        '
        Me.lblTitreLegende2.AutoSize = True
        Me.lblTitreLegende2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreLegende2.Location = New System.Drawing.Point(20, 21)
        Me.lblTitreLegende2.Name = "lblTitreLegende2"
        Me.lblTitreLegende2.Size = New System.Drawing.Size(68, 13)
        Me.lblTitreLegende2.TabIndex = 0
        Me.lblTitreLegende2.Text = "Non autorisé"
        '
        'lblLegende2
        '
        Me.lblLegende2.BackColor = System.Drawing.Color.IndianRed
        Me.lblLegende2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLegende2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegende2.ForeColor = System.Drawing.Color.White
        Me.lblLegende2.Location = New System.Drawing.Point(3, 21)
        Me.lblLegende2.Name = "lblLegende2"
        Me.lblLegende2.Size = New System.Drawing.Size(14, 16)
        Me.lblLegende2.TabIndex = 0
        Me.lblLegende2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegende3
        '
        Me.lblLegende3.BackColor = System.Drawing.Color.White
        Me.lblLegende3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLegende3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegende3.Location = New System.Drawing.Point(3, 44)
        Me.lblLegende3.Name = "lblLegende3"
        Me.lblLegende3.Size = New System.Drawing.Size(14, 16)
        Me.lblLegende3.TabIndex = 0
        Me.lblLegende3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegende1
        '
        Me.lblLegende1.BackColor = System.Drawing.Color.GreenYellow
        Me.lblLegende1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLegende1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegende1.Location = New System.Drawing.Point(3, 0)
        Me.lblLegende1.Name = "lblLegende1"
        Me.lblLegende1.Size = New System.Drawing.Size(14, 16)
        Me.lblLegende1.TabIndex = 0
        Me.lblLegende1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitreHote
        '
        Me.lblTitreHote.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHote.Location = New System.Drawing.Point(146, 9)
        Me.lblTitreHote.Name = "lblTitreHote"
        Me.lblTitreHote.Size = New System.Drawing.Size(648, 24)
        Me.lblTitreHote.TabIndex = 0
        '
        'pnlLecteur
        '
        Me.pnlLecteur.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLecteur.AutoScroll = True
        Me.pnlLecteur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLecteur.Location = New System.Drawing.Point(147, 39)
        Me.pnlLecteur.Name = "pnlLecteur"
        Me.pnlLecteur.Size = New System.Drawing.Size(647, 477)
        Me.pnlLecteur.TabIndex = 2
        '
        'frmHoteRecapDroits
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(889, 522)
        Me.Controls.Add(Me.pnlLecteur)
        Me.Controls.Add(Me.lblTitreHote)
        Me.Controls.Add(Me.pnlLegende)
        Me.Controls.Add(Me.cmdFermer)
        Me.Name = "frmHoteRecapDroits"
        Me.Text = "Récapitulatif des droits"
        Me.Titre = "Récapitulatif des droits"
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.pnlLegende, 0)
        Me.Controls.SetChildIndex(Me.lblTitreHote, 0)
        Me.Controls.SetChildIndex(Me.pnlLecteur, 0)
        Me.pnlLegende.ResumeLayout(False)
        Me.pnlLegende.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdFermer As ControlsLook.TS_BoutonFermer
    Friend WithEvents pnlLegende As System.Windows.Forms.Panel
    Friend WithEvents lblTitreLegende3 As System.Windows.Forms.Label
    Friend WithEvents lblTitreLegende1 As System.Windows.Forms.Label
    Friend WithEvents lblTitreLegende2 As System.Windows.Forms.Label
    Friend WithEvents lblLegende2 As System.Windows.Forms.Label
    Friend WithEvents lblLegende3 As System.Windows.Forms.Label
    Friend WithEvents lblLegende1 As System.Windows.Forms.Label
    Friend WithEvents lblTitreHote As System.Windows.Forms.Label
    Friend WithEvents pnlLecteur As System.Windows.Forms.Panel
End Class
