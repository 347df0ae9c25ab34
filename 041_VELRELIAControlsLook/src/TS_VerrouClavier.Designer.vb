Partial Class TS_VerrouClavier
    Inherits System.Windows.Forms.Panel

    'Panel overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
            imgClavierVerrou.Location = New System.Drawing.Point(0, 0)
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents imgClavierDeverrou As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgClavierVerrou As Infragistics.Win.UltraWinEditors.UltraPictureBox
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_VerrouClavier))
        Me.imgClavierDeverrou = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgClavierVerrou = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.SuspendLayout()
        '
        'imgClavierDeverrou
        '
        Me.imgClavierDeverrou.BackColor = System.Drawing.Color.Transparent
        Me.imgClavierDeverrou.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgClavierDeverrou.Image = CType(resources.GetObject("imgClavierDeverrou.Image"), Object)
        Me.imgClavierDeverrou.Location = New System.Drawing.Point(3, 0)
        Me.imgClavierDeverrou.Name = "imgClavierDeverrou"
        Me.imgClavierDeverrou.Size = New System.Drawing.Size(34, 36)
        Me.imgClavierDeverrou.TabIndex = 0
        '
        'imgClavierVerrou
        '
        Me.imgClavierVerrou.BackColor = System.Drawing.Color.Transparent
        Me.imgClavierVerrou.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgClavierVerrou.Image = CType(resources.GetObject("imgClavierVerrou.Image"), Object)
        Me.imgClavierVerrou.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.imgClavierVerrou.Location = New System.Drawing.Point(156, 5)
        Me.imgClavierVerrou.Name = "imgClavierVerrou"
        Me.imgClavierVerrou.Size = New System.Drawing.Size(34, 36)
        Me.imgClavierVerrou.TabIndex = 0
        Me.imgClavierVerrou.Visible = False
        '
        'TS_VerrouClavier
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.imgClavierDeverrou)
        Me.Controls.Add(Me.imgClavierVerrou)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Size = New System.Drawing.Size(40, 40)
        Me.ResumeLayout(False)

    End Sub

End Class
