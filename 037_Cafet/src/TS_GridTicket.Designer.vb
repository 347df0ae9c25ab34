<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_GridTicket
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.grdTicket = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.grdTicket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdTicket
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.FontData.Name = "Verdana"
        Appearance2.FontData.SizeInPoints = 12.0!
        Me.grdTicket.DisplayLayout.Appearance = Appearance2
        Me.grdTicket.DisplayLayout.MaxColScrollRegions = 1
        Me.grdTicket.DisplayLayout.MaxRowScrollRegions = 1
        Me.grdTicket.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.grdTicket.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdTicket.DisplayLayout.Override.RowAlternateAppearance = Appearance4
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdTicket.DisplayLayout.Override.RowAppearance = Appearance3
        Me.grdTicket.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Default
        Me.grdTicket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTicket.Location = New System.Drawing.Point(0, 0)
        Me.grdTicket.Name = "grdTicket"
        Me.grdTicket.Size = New System.Drawing.Size(248, 193)
        Me.grdTicket.TabIndex = 88
        '
        'TS_GridTicket
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdTicket)
        Me.Name = "TS_GridTicket"
        Me.Size = New System.Drawing.Size(248, 193)
        CType(Me.grdTicket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdTicket As Infragistics.Win.UltraWinGrid.UltraGrid

End Class
