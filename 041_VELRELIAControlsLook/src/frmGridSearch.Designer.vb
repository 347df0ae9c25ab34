<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGridSearch
    Inherits System.Windows.Forms.Form

    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Private WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Private WithEvents txtSearch As System.Windows.Forms.TextBox
    Private WithEvents optOption As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.optOption = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        CType(Me.optOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitre.Appearance = Appearance1
        Me.lblTitre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(12, 12)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(75, 18)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Rechercher :"
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(12, 32)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(229, 21)
        Me.txtSearch.TabIndex = 4
        '
        'optOption
        '
        Me.optOption.BackColor = System.Drawing.Color.Transparent
        Me.optOption.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optOption.CheckedIndex = 0
        ValueListItem1.DataValue = "commence"
        ValueListItem1.DisplayText = "Commence par"
        ValueListItem2.DataValue = "contient"
        ValueListItem2.DisplayText = "Contient"
        Me.optOption.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optOption.ItemSpacingVertical = 5
        Me.optOption.Location = New System.Drawing.Point(19, 23)
        Me.optOption.Name = "optOption"
        Me.optOption.Size = New System.Drawing.Size(170, 47)
        Me.optOption.TabIndex = 6
        Me.optOption.Text = "Commence par"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optOption)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(229, 81)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options de recherche"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(260, 64)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 3
        '
        'cmdOk
        '
        Me.cmdOk.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(260, 26)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 2
        '
        'frmGridSearch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(349, 162)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGridSearch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rechercher"
        CType(Me.optOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
