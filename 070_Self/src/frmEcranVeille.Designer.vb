<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEcranVeille
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ClockAnalog As Iocomp.Instrumentation.Professional.ClockAnalog
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ClockAnalog = New Iocomp.Instrumentation.Professional.ClockAnalog()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.SuspendLayout()
        '
        'ClockAnalog
        '
        Me.ClockAnalog.LoadingBegin()
        Me.ClockAnalog.BackColor = System.Drawing.Color.Transparent
        Me.ClockAnalog.BezelColor = System.Drawing.Color.OrangeRed
        Me.ClockAnalog.BezelInnerThickness = 10
        Me.ClockAnalog.BezelOuterThickness = 10
        Me.ClockAnalog.Color = System.Drawing.Color.SeaShell
        Me.ClockAnalog.FaceColor = System.Drawing.Color.SteelBlue
        Me.ClockAnalog.Font = New System.Drawing.Font("Verdana", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClockAnalog.HourHandColor = System.Drawing.Color.LavenderBlush
        Me.ClockAnalog.HourHandSize = 12
        Me.ClockAnalog.Location = New System.Drawing.Point(212, 84)
        Me.ClockAnalog.MinuteHandColor = System.Drawing.Color.GhostWhite
        Me.ClockAnalog.MinuteHandSize = 10
        Me.ClockAnalog.Name = "ClockAnalog"
        Me.ClockAnalog.SecondHandColor = System.Drawing.Color.White
        Me.ClockAnalog.Size = New System.Drawing.Size(600, 600)
        Me.ClockAnalog.Value.AsDateTime = New Date(2008, 12, 22, 14, 17, 58, 859)
        Me.ClockAnalog.Value.EventsEnabled = False
        Me.ClockAnalog.LoadingEnd()
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(338, 0)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(352, 30)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Présentez votre carte"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(338, 30)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Présentez votre carte"
        '
        'frmEcranVeille
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(694, 512)
        Me.Controls.Add(Me.ClockAnalog)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.UltraLabel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmEcranVeille"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Veille"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
