Partial Public Class frmPopupTray
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PopupTrayComponent1 As VELRELIA.Message.PopupTrayComponent

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PopupTrayComponent1 = New VELRELIA.Message.PopupTrayComponent
        Me.SuspendLayout()
        '
        'PopupTrayComponent1
        '
        Me.PopupTrayComponent1.BackColor = System.Drawing.Color.RoyalBlue
        Me.PopupTrayComponent1.ButtonText = Nothing
        Me.PopupTrayComponent1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PopupTrayComponent1.Location = New System.Drawing.Point(0, 0)
        Me.PopupTrayComponent1.Name = "PopupTrayComponent1"
        Me.PopupTrayComponent1.Size = New System.Drawing.Size(304, 94)
        Me.PopupTrayComponent1.TabIndex = 0
        Me.PopupTrayComponent1.TextClick = False
        Me.PopupTrayComponent1.Title = ""
        '
        'frmPopupTray
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(304, 94)
        Me.ControlBox = False
        Me.Controls.Add(Me.PopupTrayComponent1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmPopupTray"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.Text = "frmPopupTray"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
