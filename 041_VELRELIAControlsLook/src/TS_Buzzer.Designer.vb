<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_Buzzer
    Inherits System.Windows.Forms.UserControl

    'UserControl1 remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboDureeBip As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents imgIcone As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_Buzzer))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.imgIcone = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblLabel = New Infragistics.Win.Misc.UltraLabel
        Me.cboDureeBip = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.cboDureeBip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgIcone
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.imgIcone.Appearance = Appearance1
        Me.imgIcone.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgIcone.Image = CType(resources.GetObject("imgIcone.Image"), Object)
        Me.imgIcone.Location = New System.Drawing.Point(0, 0)
        Me.imgIcone.Name = "imgIcone"
        Me.imgIcone.Size = New System.Drawing.Size(24, 24)
        Me.imgIcone.TabIndex = 0
        '
        'lblLabel
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel.Appearance = Appearance2
        Me.lblLabel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel.Location = New System.Drawing.Point(110, 5)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(60, 16)
        Me.lblLabel.TabIndex = 0
        Me.lblLabel.Text = "millisecondes"
        '
        'cboDureeBip
        '
        Me.cboDureeBip.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem1.DataValue = 0
        ValueListItem1.DisplayText = "0"
        ValueListItem2.DataValue = 200
        ValueListItem2.DisplayText = "200"
        ValueListItem3.DataValue = 500
        ValueListItem3.DisplayText = "500"
        ValueListItem4.DataValue = 1000
        ValueListItem4.DisplayText = "1000"
        ValueListItem5.DataValue = 1500
        ValueListItem5.DisplayText = "1500"
        ValueListItem6.DataValue = 2000
        ValueListItem6.DisplayText = "2000"
        ValueListItem7.DataValue = 3000
        ValueListItem7.DisplayText = "3000"
        Me.cboDureeBip.Items.Add(ValueListItem1)
        Me.cboDureeBip.Items.Add(ValueListItem2)
        Me.cboDureeBip.Items.Add(ValueListItem3)
        Me.cboDureeBip.Items.Add(ValueListItem4)
        Me.cboDureeBip.Items.Add(ValueListItem5)
        Me.cboDureeBip.Items.Add(ValueListItem6)
        Me.cboDureeBip.Items.Add(ValueListItem7)
        Me.cboDureeBip.Location = New System.Drawing.Point(30, 0)
        Me.cboDureeBip.Name = "cboDureeBip"
        Me.cboDureeBip.Size = New System.Drawing.Size(75, 22)
        Me.cboDureeBip.TabIndex = 1
        Me.cboDureeBip.Text = "500"
        Me.ToolTip.SetToolTip(Me.cboDureeBip, "Durée du BIP d'anomalie en millisecondes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Une durée à 0, dé" & _
                "sactive le buzzer.")
        '
        'TS_Buzzer
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.cboDureeBip)
        Me.Controls.Add(Me.lblLabel)
        Me.Controls.Add(Me.imgIcone)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TS_Buzzer"
        Me.Size = New System.Drawing.Size(175, 25)
        CType(Me.cboDureeBip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
