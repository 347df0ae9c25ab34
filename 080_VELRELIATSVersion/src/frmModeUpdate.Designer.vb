<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModeUpdate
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModeUpdate))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdPatch = New Infragistics.Win.Misc.UltraButton
        Me.cmdInternet = New Infragistics.Win.Misc.UltraButton
        Me.SuspendLayout()
        '
        'cmdPatch
        '
        Me.cmdPatch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.cmdPatch.Appearance = Appearance1
        Me.cmdPatch.ImageSize = New System.Drawing.Size(64, 64)
        Me.cmdPatch.Location = New System.Drawing.Point(10, 12)
        Me.cmdPatch.Name = "cmdPatch"
        Me.cmdPatch.Size = New System.Drawing.Size(176, 118)
        Me.cmdPatch.TabIndex = 0
        Me.cmdPatch.TabStop = False
        Me.cmdPatch.Text = "Rechercher uniquement" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "les patchs correctifs" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pour votre version"
        '
        'cmdInternet
        '
        Me.cmdInternet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.cmdInternet.Appearance = Appearance2
        Me.cmdInternet.ImageSize = New System.Drawing.Size(64, 64)
        Me.cmdInternet.Location = New System.Drawing.Point(197, 12)
        Me.cmdInternet.Name = "cmdInternet"
        Me.cmdInternet.Size = New System.Drawing.Size(177, 118)
        Me.cmdInternet.TabIndex = 1
        Me.cmdInternet.TabStop = False
        Me.cmdInternet.Text = "Rechercher la toute dernière" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "version sur Internet" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(mot de passe requis)"
        '
        'frmModeUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 142)
        Me.Controls.Add(Me.cmdInternet)
        Me.Controls.Add(Me.cmdPatch)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(400, 180)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 180)
        Me.Name = "frmModeUpdate"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Choix de la méthode de recherche de mise à jour"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdPatch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdInternet As Infragistics.Win.Misc.UltraButton
End Class
