<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_BoutonClavier
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_BoutonClavier))
        Me.cmdClavier = New Infragistics.Win.Misc.UltraButton
        Me.SuspendLayout()
        '
        'cmdClavier
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdClavier.Appearance = Appearance1
        Me.cmdClavier.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdClavier.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClavier.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdClavier.Location = New System.Drawing.Point(0, 0)
        Me.cmdClavier.Name = "cmdClavier"
        Me.cmdClavier.Size = New System.Drawing.Size(192, 49)
        Me.cmdClavier.TabIndex = 8
        Me.cmdClavier.Text = "Clavier Visuel"
        '
        'TS_BoutonClavier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdClavier)
        Me.Name = "TS_BoutonClavier"
        Me.Size = New System.Drawing.Size(192, 49)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdClavier As Infragistics.Win.Misc.UltraButton

End Class
