<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdLire = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboPortCom = New System.Windows.Forms.ComboBox()
        Me.lblTitreTab = New System.Windows.Forms.Label()
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.cmdTestLectureBadge = New System.Windows.Forms.Button()
        Me.lblDatas = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblBadge = New System.Windows.Forms.Label()
        Me.lblCsn = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTypeBadge = New System.Windows.Forms.Label()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.statusProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.statusLblProgress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.toolStrip = New System.Windows.Forms.ToolStrip()
        Me.toolOpenFile = New System.Windows.Forms.ToolStripButton()
        Me.toolSaveFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolFirmware = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolAbout = New System.Windows.Forms.ToolStripLabel()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.ctrlLordalin = New Mirozo.UserControls.ControlConfigLecteurLordalin()
        Me.txtDebug = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdRazLogs = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.toolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdLire
        '
        Me.cmdLire.Location = New System.Drawing.Point(160, 79)
        Me.cmdLire.Name = "cmdLire"
        Me.cmdLire.Size = New System.Drawing.Size(51, 23)
        Me.cmdLire.TabIndex = 38
        Me.cmdLire.Text = "Lire"
        Me.cmdLire.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Window
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Port COM"
        '
        'cboPortCom
        '
        Me.cboPortCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPortCom.FormattingEnabled = True
        Me.cboPortCom.Location = New System.Drawing.Point(66, 79)
        Me.cboPortCom.Name = "cboPortCom"
        Me.cboPortCom.Size = New System.Drawing.Size(77, 21)
        Me.cboPortCom.TabIndex = 34
        '
        'lblTitreTab
        '
        Me.lblTitreTab.AutoSize = True
        Me.lblTitreTab.BackColor = System.Drawing.SystemColors.Window
        Me.lblTitreTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTab.Location = New System.Drawing.Point(7, 32)
        Me.lblTitreTab.Name = "lblTitreTab"
        Me.lblTitreTab.Size = New System.Drawing.Size(179, 25)
        Me.lblTitreTab.TabIndex = 39
        Me.lblTitreTab.Text = "Dialogue Rs232"
        '
        'SerialPort
        '
        '
        'cmdTestLectureBadge
        '
        Me.cmdTestLectureBadge.Enabled = False
        Me.cmdTestLectureBadge.Location = New System.Drawing.Point(230, 78)
        Me.cmdTestLectureBadge.Name = "cmdTestLectureBadge"
        Me.cmdTestLectureBadge.Size = New System.Drawing.Size(118, 52)
        Me.cmdTestLectureBadge.TabIndex = 38
        Me.cmdTestLectureBadge.Text = "Tester la lecture de Badge"
        Me.cmdTestLectureBadge.UseVisualStyleBackColor = True
        '
        'lblDatas
        '
        Me.lblDatas.BackColor = System.Drawing.SystemColors.Window
        Me.lblDatas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatas.Location = New System.Drawing.Point(117, 23)
        Me.lblDatas.Name = "lblDatas"
        Me.lblDatas.Size = New System.Drawing.Size(186, 13)
        Me.lblDatas.TabIndex = 35
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblBadge)
        Me.GroupBox1.Controls.Add(Me.lblCsn)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblTypeBadge)
        Me.GroupBox1.Controls.Add(Me.lblDatas)
        Me.GroupBox1.Location = New System.Drawing.Point(230, 148)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(309, 127)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Lecture"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Window
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(20, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Badge :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Window
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(20, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "CSN :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Window
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(20, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Type de badge :"
        '
        'lblBadge
        '
        Me.lblBadge.BackColor = System.Drawing.SystemColors.Window
        Me.lblBadge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBadge.Location = New System.Drawing.Point(117, 93)
        Me.lblBadge.Name = "lblBadge"
        Me.lblBadge.Size = New System.Drawing.Size(186, 13)
        Me.lblBadge.TabIndex = 35
        '
        'lblCsn
        '
        Me.lblCsn.BackColor = System.Drawing.SystemColors.Window
        Me.lblCsn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCsn.Location = New System.Drawing.Point(117, 72)
        Me.lblCsn.Name = "lblCsn"
        Me.lblCsn.Size = New System.Drawing.Size(186, 13)
        Me.lblCsn.TabIndex = 35
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(20, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Données brute :"
        '
        'lblTypeBadge
        '
        Me.lblTypeBadge.BackColor = System.Drawing.SystemColors.Window
        Me.lblTypeBadge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTypeBadge.Location = New System.Drawing.Point(117, 52)
        Me.lblTypeBadge.Name = "lblTypeBadge"
        Me.lblTypeBadge.Size = New System.Drawing.Size(186, 13)
        Me.lblTypeBadge.TabIndex = 35
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusProgressBar, Me.statusLblProgress})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 466)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(559, 22)
        Me.StatusStrip.SizingGrip = False
        Me.StatusStrip.TabIndex = 41
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'statusProgressBar
        '
        Me.statusProgressBar.Name = "statusProgressBar"
        Me.statusProgressBar.Size = New System.Drawing.Size(490, 16)
        Me.statusProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'statusLblProgress
        '
        Me.statusLblProgress.BackColor = System.Drawing.SystemColors.Control
        Me.statusLblProgress.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.statusLblProgress.Name = "statusLblProgress"
        Me.statusLblProgress.Size = New System.Drawing.Size(35, 17)
        Me.statusLblProgress.Text = "100%"
        '
        'toolStrip
        '
        Me.toolStrip.AllowMerge = False
        Me.toolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolOpenFile, Me.toolSaveFile, Me.ToolStripSeparator1, Me.toolFirmware, Me.ToolStripSeparator2, Me.toolAbout})
        Me.toolStrip.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip.Name = "toolStrip"
        Me.toolStrip.Size = New System.Drawing.Size(559, 25)
        Me.toolStrip.TabIndex = 44
        Me.toolStrip.Text = "ToolStrip1"
        '
        'toolOpenFile
        '
        Me.toolOpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolOpenFile.Image = My.Resources.Resources.openfolder
        Me.toolOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolOpenFile.Name = "toolOpenFile"
        Me.toolOpenFile.Size = New System.Drawing.Size(23, 22)
        Me.toolOpenFile.Text = "OpenFile"
        Me.toolOpenFile.ToolTipText = "Ouvrir un fichier de configuration"
        '
        'toolSaveFile
        '
        Me.toolSaveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolSaveFile.Image = My.Resources.Resources.save
        Me.toolSaveFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSaveFile.Name = "toolSaveFile"
        Me.toolSaveFile.Size = New System.Drawing.Size(23, 22)
        Me.toolSaveFile.Text = "SaveFile"
        Me.toolSaveFile.ToolTipText = "Enregistrer cette configuration"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'toolFirmware
        '
        Me.toolFirmware.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolFirmware.Image = My.Resources.Resources.firmware
        Me.toolFirmware.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolFirmware.Name = "toolFirmware"
        Me.toolFirmware.Size = New System.Drawing.Size(23, 22)
        Me.toolFirmware.Text = "ToolStripButton1"
        Me.toolFirmware.ToolTipText = "Envoyer un firmware ..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'toolAbout
        '
        Me.toolAbout.Name = "toolAbout"
        Me.toolAbout.Size = New System.Drawing.Size(12, 22)
        Me.toolAbout.Text = "?"
        Me.toolAbout.ToolTipText = "A propos..."
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(468, 79)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(71, 23)
        Me.cmdFermer.TabIndex = 38
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'ctrlLordalin
        '
        Me.ctrlLordalin.AutoSize = True
        Me.ctrlLordalin.BackColor = System.Drawing.SystemColors.Window
        Me.ctrlLordalin.Enabled = False
        Me.ctrlLordalin.Expert = True
        Me.ctrlLordalin.Location = New System.Drawing.Point(12, 148)
        Me.ctrlLordalin.MaximumSize = New System.Drawing.Size(200, 290)
        Me.ctrlLordalin.MinimumSize = New System.Drawing.Size(200, 290)
        Me.ctrlLordalin.Name = "ctrlLordalin"
        Me.ctrlLordalin.NumCom = CType(1, Short)
        Me.ctrlLordalin.Size = New System.Drawing.Size(200, 290)
        Me.ctrlLordalin.TabIndex = 36
        Me.ctrlLordalin.VersionFirmware = "???"
        '
        'txtDebug
        '
        Me.txtDebug.Location = New System.Drawing.Point(230, 309)
        Me.txtDebug.Multiline = True
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDebug.Size = New System.Drawing.Size(309, 129)
        Me.txtDebug.TabIndex = 45
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(227, 287)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Logs:"
        '
        'cmdRazLogs
        '
        Me.cmdRazLogs.Location = New System.Drawing.Point(468, 282)
        Me.cmdRazLogs.Name = "cmdRazLogs"
        Me.cmdRazLogs.Size = New System.Drawing.Size(71, 23)
        Me.cmdRazLogs.TabIndex = 47
        Me.cmdRazLogs.Text = "RAZ Logs"
        Me.cmdRazLogs.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(559, 488)
        Me.Controls.Add(Me.cmdRazLogs)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDebug)
        Me.Controls.Add(Me.toolStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblTitreTab)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdTestLectureBadge)
        Me.Controls.Add(Me.cmdLire)
        Me.Controls.Add(Me.ctrlLordalin)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboPortCom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dialogue Rs232"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.toolStrip.ResumeLayout(False)
        Me.toolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdLire As System.Windows.Forms.Button
    Friend WithEvents ctrlLordalin As Mirozo.UserControls.ControlConfigLecteurLordalin
    Friend WithEvents Label3 As Label
    Friend WithEvents cboPortCom As ComboBox
    Friend WithEvents lblTitreTab As Label
    Friend WithEvents SerialPort As IO.Ports.SerialPort
    Friend WithEvents cmdTestLectureBadge As Button
    Friend WithEvents lblDatas As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblTypeBadge As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblBadge As Label
    Friend WithEvents lblCsn As Label
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents statusProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents statusLblProgress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents toolStrip As ToolStrip
    Friend WithEvents toolOpenFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolSaveFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolFirmware As ToolStripButton
    Friend WithEvents txtDebug As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdRazLogs As System.Windows.Forms.Button
    Friend WithEvents toolAbout As ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
End Class
