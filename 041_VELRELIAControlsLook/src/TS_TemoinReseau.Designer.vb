Partial Class TS_TemoinReseau
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
            imgConnected.Location = New System.Drawing.Point(0, 0)
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents imgConnected As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgDeconnected As Infragistics.Win.UltraWinEditors.UltraPictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_TemoinReseau))
        Me.imgConnected = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgDeconnected = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.SuspendLayout()
        '
        'imgConnected
        '
        Me.imgConnected.BackColor = System.Drawing.Color.Transparent
        Me.imgConnected.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgConnected.Image = CType(resources.GetObject("imgConnected.Image"), Object)
        Me.imgConnected.Location = New System.Drawing.Point(4, 2)
        Me.imgConnected.Name = "imgConnected"
        Me.imgConnected.Size = New System.Drawing.Size(34, 36)
        Me.imgConnected.TabIndex = 0
        '
        'imgDeconnected
        '
        Me.imgDeconnected.BackColor = System.Drawing.Color.Transparent
        Me.imgDeconnected.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgDeconnected.Image = CType(resources.GetObject("imgDeconnected.Image"), Object)
        Me.imgDeconnected.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.imgDeconnected.Location = New System.Drawing.Point(141, 3)
        Me.imgDeconnected.Name = "imgDeconnected"
        Me.imgDeconnected.Size = New System.Drawing.Size(34, 36)
        Me.imgDeconnected.TabIndex = 0
        '
        'TS_TemoinReseau
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.imgConnected)
        Me.Controls.Add(Me.imgDeconnected)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Size = New System.Drawing.Size(40, 40)
        Me.ResumeLayout(False)

    End Sub

End Class
