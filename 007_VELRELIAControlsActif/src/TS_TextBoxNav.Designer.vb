<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_TextBoxNav
    Inherits System.Windows.Forms.UserControl

    'UserControl réécrit la méthode Dispose pour nettoyer la liste des composants.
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.txt = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.cmdSuivant = New Infragistics.Win.Misc.UltraButton
        Me.cmdPrecedent = New Infragistics.Win.Misc.UltraButton
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'txt
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txt.Appearance = Appearance1
        Me.txt.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txt.Location = New System.Drawing.Point(0, 0)
        Me.txt.Name = "txt"
        Me.txt.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txt.Size = New System.Drawing.Size(154, 20)
        Me.txt.TabIndex = 1
        '
        'cmdSuivant
        '
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance2.BorderColor = System.Drawing.Color.LightSteelBlue
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdSuivant.Appearance = Appearance2
        Me.cmdSuivant.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.cmdSuivant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSuivant.Location = New System.Drawing.Point(171, 0)
        Me.cmdSuivant.Name = "cmdSuivant"
        Me.cmdSuivant.Size = New System.Drawing.Size(19, 21)
        Me.cmdSuivant.TabIndex = 3
        Me.cmdSuivant.Text = ">"
        Me.ToolTip.SetToolTip(Me.cmdSuivant, "Carte suivante")
        Me.cmdSuivant.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdSuivant.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdPrecedent
        '
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance3.BorderColor = System.Drawing.Color.LightSteelBlue
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdPrecedent.Appearance = Appearance3
        Me.cmdPrecedent.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.cmdPrecedent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrecedent.Location = New System.Drawing.Point(153, 0)
        Me.cmdPrecedent.Name = "cmdPrecedent"
        Me.cmdPrecedent.Size = New System.Drawing.Size(19, 21)
        Me.cmdPrecedent.TabIndex = 2
        Me.cmdPrecedent.Text = "<"
        Me.ToolTip.SetToolTip(Me.cmdPrecedent, "Carte précédente")
        Me.cmdPrecedent.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdPrecedent.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'TS_TextBoxNav
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdSuivant)
        Me.Controls.Add(Me.cmdPrecedent)
        Me.Controls.Add(Me.txt)
        Me.Name = "TS_TextBoxNav"
        Me.Size = New System.Drawing.Size(190, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents cmdSuivant As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdPrecedent As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

End Class
