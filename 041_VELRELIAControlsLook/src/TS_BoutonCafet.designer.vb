<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_BoutonCafet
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_BoutonCafet))
        Me.cmdBouton = New Infragistics.Win.Misc.UltraButton
        Me.ctxMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.supprimer = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBouton
        '
        Me.cmdBouton.AllowDrop = True
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.BackColor2 = System.Drawing.Color.White
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance1.FontData.SizeInPoints = 8.0!
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Top
        Appearance1.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.cmdBouton.Appearance = Appearance1
        Me.cmdBouton.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.cmdBouton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBouton.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdBouton.Location = New System.Drawing.Point(0, 0)
        Me.cmdBouton.Name = "cmdBouton"
        Me.cmdBouton.Size = New System.Drawing.Size(77, 77)
        Me.cmdBouton.TabIndex = 0
        '
        'ctxMenu
        '
        Me.ctxMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.supprimer})
        Me.ctxMenu.Name = "ctxMenu"
        Me.ctxMenu.Size = New System.Drawing.Size(121, 26)
        '
        'supprimer
        '
        Me.supprimer.Image = CType(resources.GetObject("supprimer.Image"), System.Drawing.Image)
        Me.supprimer.Name = "supprimer"
        Me.supprimer.Size = New System.Drawing.Size(120, 22)
        Me.supprimer.Text = "Effacer"
        '
        'TS_BoutonCafet
        '
        Me.AllowDrop = True
        Me.Controls.Add(Me.cmdBouton)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "TS_BoutonCafet"
        Me.Size = New System.Drawing.Size(145, 136)
        Me.ctxMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents supprimer As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ctxMenu As System.Windows.Forms.ContextMenuStrip
    Private WithEvents cmdBouton As Infragistics.Win.Misc.UltraButton

End Class
