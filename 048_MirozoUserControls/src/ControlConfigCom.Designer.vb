<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlConfigCom
    Inherits System.Windows.Forms.UserControl

    'Control remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdCom1Firmware = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.cboCom1 = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlCom1 = New System.Windows.Forms.Panel()
        Me.pnlCom2 = New System.Windows.Forms.Panel()
        Me.cmdCom2Firmware = New System.Windows.Forms.Button()
        Me.cboCom2 = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnlCom3 = New System.Windows.Forms.Panel()
        Me.cmdCom3Firmware = New System.Windows.Forms.Button()
        Me.cboCom3 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnlCom4 = New System.Windows.Forms.Panel()
        Me.cmdCom4Firmware = New System.Windows.Forms.Button()
        Me.cboCom4 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCom1.SuspendLayout()
        Me.pnlCom2.SuspendLayout()
        Me.pnlCom3.SuspendLayout()
        Me.pnlCom4.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox2.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.MinimumSize = New System.Drawing.Size(257, 115)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(319, 138)
        Me.GroupBox2.TabIndex = 46
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "            Configuration des COM"
        '
        'cmdCom1Firmware
        '
        Me.cmdCom1Firmware.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCom1Firmware.Location = New System.Drawing.Point(238, 1)
        Me.cmdCom1Firmware.Name = "cmdCom1Firmware"
        Me.cmdCom1Firmware.Size = New System.Drawing.Size(60, 23)
        Me.cmdCom1Firmware.TabIndex = 51
        Me.cmdCom1Firmware.Text = "Firmware"
        Me.cmdCom1Firmware.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox3.Image = My.Resources.Resources.serialport
        Me.PictureBox3.Location = New System.Drawing.Point(8, -8)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 32
        Me.PictureBox3.TabStop = False
        '
        'cboCom1
        '
        Me.cboCom1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCom1.FormattingEnabled = True
        Me.cboCom1.Items.AddRange(New Object() {"Faible", "Moyen", "Fort"})
        Me.cboCom1.Location = New System.Drawing.Point(63, 2)
        Me.cboCom1.Name = "cboCom1"
        Me.cboCom1.Size = New System.Drawing.Size(168, 21)
        Me.cboCom1.TabIndex = 21
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(17, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "COM1 :"
        '
        'pnlCom1
        '
        Me.pnlCom1.Controls.Add(Me.Label18)
        Me.pnlCom1.Controls.Add(Me.cboCom1)
        Me.pnlCom1.Controls.Add(Me.cmdCom1Firmware)
        Me.pnlCom1.Location = New System.Drawing.Point(0, 0)
        Me.pnlCom1.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCom1.Name = "pnlCom1"
        Me.pnlCom1.Size = New System.Drawing.Size(305, 26)
        Me.pnlCom1.TabIndex = 54
        '
        'pnlCom2
        '
        Me.pnlCom2.Controls.Add(Me.cmdCom2Firmware)
        Me.pnlCom2.Controls.Add(Me.cboCom2)
        Me.pnlCom2.Controls.Add(Me.Label19)
        Me.pnlCom2.Location = New System.Drawing.Point(0, 26)
        Me.pnlCom2.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCom2.Name = "pnlCom2"
        Me.pnlCom2.Size = New System.Drawing.Size(305, 26)
        Me.pnlCom2.TabIndex = 54
        '
        'cmdCom2Firmware
        '
        Me.cmdCom2Firmware.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCom2Firmware.Location = New System.Drawing.Point(238, 1)
        Me.cmdCom2Firmware.Name = "cmdCom2Firmware"
        Me.cmdCom2Firmware.Size = New System.Drawing.Size(60, 23)
        Me.cmdCom2Firmware.TabIndex = 54
        Me.cmdCom2Firmware.Text = "Firmware"
        Me.cmdCom2Firmware.UseVisualStyleBackColor = True
        '
        'cboCom2
        '
        Me.cboCom2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCom2.FormattingEnabled = True
        Me.cboCom2.Items.AddRange(New Object() {"Faible", "Moyen", "Fort"})
        Me.cboCom2.Location = New System.Drawing.Point(63, 2)
        Me.cboCom2.Name = "cboCom2"
        Me.cboCom2.Size = New System.Drawing.Size(168, 21)
        Me.cboCom2.TabIndex = 53
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(17, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 13)
        Me.Label19.TabIndex = 52
        Me.Label19.Text = "COM2 :"
        '
        'pnlCom3
        '
        Me.pnlCom3.Controls.Add(Me.cmdCom3Firmware)
        Me.pnlCom3.Controls.Add(Me.cboCom3)
        Me.pnlCom3.Controls.Add(Me.Label20)
        Me.pnlCom3.Location = New System.Drawing.Point(0, 52)
        Me.pnlCom3.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCom3.Name = "pnlCom3"
        Me.pnlCom3.Size = New System.Drawing.Size(305, 26)
        Me.pnlCom3.TabIndex = 54
        '
        'cmdCom3Firmware
        '
        Me.cmdCom3Firmware.ForeColor = System.Drawing.Color.Green
        Me.cmdCom3Firmware.Location = New System.Drawing.Point(238, 1)
        Me.cmdCom3Firmware.Name = "cmdCom3Firmware"
        Me.cmdCom3Firmware.Size = New System.Drawing.Size(60, 23)
        Me.cmdCom3Firmware.TabIndex = 54
        Me.cmdCom3Firmware.Text = "Firmware"
        Me.cmdCom3Firmware.UseVisualStyleBackColor = True
        '
        'cboCom3
        '
        Me.cboCom3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCom3.FormattingEnabled = True
        Me.cboCom3.Items.AddRange(New Object() {"Faible", "Moyen", "Fort"})
        Me.cboCom3.Location = New System.Drawing.Point(63, 2)
        Me.cboCom3.Name = "cboCom3"
        Me.cboCom3.Size = New System.Drawing.Size(168, 21)
        Me.cboCom3.TabIndex = 53
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Green
        Me.Label20.Location = New System.Drawing.Point(17, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 13)
        Me.Label20.TabIndex = 52
        Me.Label20.Text = "COM3 :"
        '
        'pnlCom4
        '
        Me.pnlCom4.Controls.Add(Me.cmdCom4Firmware)
        Me.pnlCom4.Controls.Add(Me.cboCom4)
        Me.pnlCom4.Controls.Add(Me.Label1)
        Me.pnlCom4.Controls.Add(Me.Label2)
        Me.pnlCom4.Location = New System.Drawing.Point(0, 78)
        Me.pnlCom4.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCom4.Name = "pnlCom4"
        Me.pnlCom4.Size = New System.Drawing.Size(305, 26)
        Me.pnlCom4.TabIndex = 54
        '
        'cmdCom4Firmware
        '
        Me.cmdCom4Firmware.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdCom4Firmware.Location = New System.Drawing.Point(238, 1)
        Me.cmdCom4Firmware.Name = "cmdCom4Firmware"
        Me.cmdCom4Firmware.Size = New System.Drawing.Size(60, 23)
        Me.cmdCom4Firmware.TabIndex = 55
        Me.cmdCom4Firmware.Text = "Firmware"
        Me.cmdCom4Firmware.UseVisualStyleBackColor = True
        '
        'cboCom4
        '
        Me.cboCom4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCom4.FormattingEnabled = True
        Me.cboCom4.Items.AddRange(New Object() {"Faible", "Moyen", "Fort"})
        Me.cboCom4.Location = New System.Drawing.Point(63, 2)
        Me.cboCom4.Name = "cboCom4"
        Me.cboCom4.Size = New System.Drawing.Size(168, 21)
        Me.cboCom4.TabIndex = 54
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(17, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "COM4 :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(-6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 10)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "(IPH uniquement)"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCom1)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCom2)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCom3)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCom4)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 22)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(307, 111)
        Me.FlowLayoutPanel1.TabIndex = 54
        '
        'ControlConfigCom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.GroupBox2)
        Me.MinimumSize = New System.Drawing.Size(270, 115)
        Me.Name = "ControlConfigCom"
        Me.Size = New System.Drawing.Size(319, 138)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCom1.ResumeLayout(False)
        Me.pnlCom1.PerformLayout()
        Me.pnlCom2.ResumeLayout(False)
        Me.pnlCom2.PerformLayout()
        Me.pnlCom3.ResumeLayout(False)
        Me.pnlCom3.PerformLayout()
        Me.pnlCom4.ResumeLayout(False)
        Me.pnlCom4.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents cboCom1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmdCom1Firmware As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents pnlCom1 As System.Windows.Forms.Panel
    Friend WithEvents pnlCom4 As System.Windows.Forms.Panel
    Friend WithEvents cmdCom4Firmware As System.Windows.Forms.Button
    Friend WithEvents cboCom4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlCom3 As System.Windows.Forms.Panel
    Friend WithEvents cmdCom3Firmware As System.Windows.Forms.Button
    Friend WithEvents cboCom3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents pnlCom2 As System.Windows.Forms.Panel
    Friend WithEvents cmdCom2Firmware As System.Windows.Forms.Button
    Friend WithEvents cboCom2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
