<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_VideoViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_VideoViewer))
        Me.AxVideoViewer = New AxWMPLib.AxWindowsMediaPlayer
        CType(Me.AxVideoViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxVideoViewer
        '
        Me.AxVideoViewer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.AxVideoViewer.CausesValidation = False
        Me.AxVideoViewer.Enabled = True
        Me.AxVideoViewer.Location = New System.Drawing.Point(0, 0)
        Me.AxVideoViewer.Name = "AxVideoViewer"
        Me.AxVideoViewer.OcxState = CType(resources.GetObject("AxVideoViewer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVideoViewer.Size = New System.Drawing.Size(400, 300)
        Me.AxVideoViewer.TabIndex = 0
        Me.AxVideoViewer.TabStop = False
        '
        'TS_VideoViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.AxVideoViewer)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "TS_VideoViewer"
        Me.Size = New System.Drawing.Size(400, 300)
        CType(Me.AxVideoViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxVideoViewer As AxWMPLib.AxWindowsMediaPlayer

End Class
