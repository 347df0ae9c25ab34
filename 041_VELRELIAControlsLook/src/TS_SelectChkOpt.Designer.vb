<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_SelectChkOpt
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.optOption = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.chkSecond = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkFirst = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkThird = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tipSelectChkOpt = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.optOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optOption
        '
        Me.optOption.BackColor = System.Drawing.Color.Transparent
        Me.optOption.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = True
        ValueListItem1.DisplayText = " Filles"
        ValueListItem2.DataValue = False
        ValueListItem2.DisplayText = " Garçons"
        Me.optOption.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optOption.ItemSpacingVertical = 5
        Me.optOption.Location = New System.Drawing.Point(17, 17)
        Me.optOption.Name = "optOption"
        Me.optOption.Size = New System.Drawing.Size(248, 62)
        Me.optOption.TabIndex = 4
        '
        'chkSecond
        '
        Me.chkSecond.Location = New System.Drawing.Point(40, 48)
        Me.chkSecond.Name = "chkSecond"
        Me.chkSecond.Size = New System.Drawing.Size(248, 13)
        Me.chkSecond.TabIndex = 2
        '
        'chkFirst
        '
        Me.chkFirst.Location = New System.Drawing.Point(117, 17)
        Me.chkFirst.Name = "chkFirst"
        Me.chkFirst.Size = New System.Drawing.Size(248, 13)
        Me.chkFirst.TabIndex = 1
        '
        'chkThird
        '
        Me.chkThird.Location = New System.Drawing.Point(40, 64)
        Me.chkThird.Name = "chkThird"
        Me.chkThird.Size = New System.Drawing.Size(270, 13)
        Me.chkThird.TabIndex = 3
        Me.chkThird.Visible = False
        '
        'tipSelectChkOpt
        '
        Me.tipSelectChkOpt.ContainingControl = Me
        '
        'TS_SelectChkOpt
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.optOption)
        Me.Controls.Add(Me.chkSecond)
        Me.Controls.Add(Me.chkFirst)
        Me.Controls.Add(Me.chkThird)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Name = "TS_SelectChkOpt"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(352, 160)
        CType(Me.optOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optOption As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkSecond As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFirst As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkThird As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tipSelectChkOpt As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

End Class
