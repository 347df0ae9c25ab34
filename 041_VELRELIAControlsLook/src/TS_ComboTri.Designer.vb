Partial Class TS_ComboTri
    Inherits System.Windows.Forms.UserControl

    'La substitution de dispose est utilisée pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur de composants Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdTri As Infragistics.Win.Misc.UltraButton
    Private WithEvents cboTri As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents toolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

    'REMARQUE : la procédure suivante est requise par le Concepteur de composants Windows Form
    'Elle peut être modifiée en utilisant le Concepteur de composants Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tri par ordre croissant ou décroissant", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de tri", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cmdTri = New Infragistics.Win.Misc.UltraButton
        Me.cboTri = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.toolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.cboTri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdTri
        '
        Appearance6.BorderColor = System.Drawing.Color.Gray
        Me.cmdTri.Appearance = Appearance6
        Me.cmdTri.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.cmdTri.Location = New System.Drawing.Point(0, -1)
        Me.cmdTri.Name = "cmdTri"
        Me.cmdTri.ShowFocusRect = False
        Me.cmdTri.Size = New System.Drawing.Size(21, 23)
        Me.cmdTri.TabIndex = 1
        ToolTipInfo1.ToolTipText = "Tri par ordre croissant ou décroissant"
        Me.toolTip.SetUltraToolTip(Me.cmdTri, ToolTipInfo1)
        Me.cmdTri.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cboTri
        '
        Me.cboTri.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTri.Appearance = Appearance5
        Me.cboTri.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboTri.Location = New System.Drawing.Point(21, 0)
        Me.cboTri.Name = "cboTri"
        Me.cboTri.Size = New System.Drawing.Size(123, 22)
        Me.cboTri.TabIndex = 2
        ToolTipInfo2.ToolTipText = "Type de tri"
        Me.toolTip.SetUltraToolTip(Me.cboTri, ToolTipInfo2)
        '
        'toolTip
        '
        Me.toolTip.ContainingControl = Me
        '
        'TS_ComboTri
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.cboTri)
        Me.Controls.Add(Me.cmdTri)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TS_ComboTri"
        Me.Size = New System.Drawing.Size(144, 24)
        CType(Me.cboTri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
