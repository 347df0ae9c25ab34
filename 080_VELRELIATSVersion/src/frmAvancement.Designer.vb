<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAvancement
    Inherits System.Windows.Forms.Form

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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvancement))
        Me.ctrlProgressBar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.lblAvancement = New Infragistics.Win.Misc.UltraLabel
        Me.lblAvancement2 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New Infragistics.Win.Misc.UltraButton
        Me.ctrlAnimation = New Infragistics.Win.Misc.CommonControls.AnimationControl
        Me.lblTempsRestant = New Infragistics.Win.Misc.UltraLabel
        Me.SuspendLayout()
        '
        'ctrlProgressBar
        '
        Me.ctrlProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.ctrlProgressBar.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.Color.Black
        Me.ctrlProgressBar.FillAppearance = Appearance2
        Me.ctrlProgressBar.Location = New System.Drawing.Point(12, 122)
        Me.ctrlProgressBar.Name = "ctrlProgressBar"
        Me.ctrlProgressBar.Size = New System.Drawing.Size(334, 21)
        Me.ctrlProgressBar.TabIndex = 3
        Me.ctrlProgressBar.Text = "[Formatted]"
        '
        'lblAvancement
        '
        Me.lblAvancement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextHAlignAsString = "Left"
        Me.lblAvancement.Appearance = Appearance3
        Me.lblAvancement.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvancement.Location = New System.Drawing.Point(12, 78)
        Me.lblAvancement.Name = "lblAvancement"
        Me.lblAvancement.Size = New System.Drawing.Size(433, 16)
        Me.lblAvancement.TabIndex = 1
        '
        'lblAvancement2
        '
        Me.lblAvancement2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.TextHAlignAsString = "Left"
        Me.lblAvancement2.Appearance = Appearance4
        Me.lblAvancement2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvancement2.Location = New System.Drawing.Point(12, 99)
        Me.lblAvancement2.Name = "lblAvancement2"
        Me.lblAvancement2.Size = New System.Drawing.Size(433, 16)
        Me.lblAvancement2.TabIndex = 2
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.Location = New System.Drawing.Point(352, 121)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(93, 23)
        Me.cmdAnnuler.TabIndex = 4
        Me.cmdAnnuler.TabStop = False
        Me.cmdAnnuler.Text = "Annuler"
        '
        'ctrlAnimation
        '
        Me.ctrlAnimation.AnimationSource = CType(150, Infragistics.Win.Misc.CommonControls.AnimationType)
        Me.ctrlAnimation.AutoPlay = True
        Me.ctrlAnimation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ctrlAnimation.Location = New System.Drawing.Point(12, 12)
        Me.ctrlAnimation.Name = "ctrlAnimation"
        Me.ctrlAnimation.Size = New System.Drawing.Size(300, 60)
        Me.ctrlAnimation.TabIndex = 0
        Me.ctrlAnimation.Visible = False
        '
        'lblTempsRestant
        '
        Me.lblTempsRestant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Left"
        Me.lblTempsRestant.Appearance = Appearance5
        Me.lblTempsRestant.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempsRestant.Location = New System.Drawing.Point(12, 149)
        Me.lblTempsRestant.Name = "lblTempsRestant"
        Me.lblTempsRestant.Size = New System.Drawing.Size(433, 16)
        Me.lblTempsRestant.TabIndex = 5
        '
        'frmAvancement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(457, 165)
        Me.Controls.Add(Me.lblTempsRestant)
        Me.Controls.Add(Me.ctrlAnimation)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.lblAvancement2)
        Me.Controls.Add(Me.lblAvancement)
        Me.Controls.Add(Me.ctrlProgressBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(2000, 203)
        Me.MinimumSize = New System.Drawing.Size(335, 203)
        Me.Name = "frmAvancement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Titre dans OnLoad - Mise à jour automatique de LorbeVo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAvancement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAvancement2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ctrlAnimation As Infragistics.Win.Misc.CommonControls.AnimationControl
    Friend WithEvents lblTempsRestant As Infragistics.Win.Misc.UltraLabel
    Public WithEvents ctrlProgressBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
End Class
