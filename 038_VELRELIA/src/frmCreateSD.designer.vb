<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateSD
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Me.cmdCreateSD = New System.Windows.Forms.Button()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cboDrives = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.chkInclureConfig = New System.Windows.Forms.CheckBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtFirmware = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkInclureFirmware = New System.Windows.Forms.CheckBox()
        Me.lblInfos = New System.Windows.Forms.Label()
        Me.optFormat = New System.Windows.Forms.RadioButton()
        Me.optDelete = New System.Windows.Forms.RadioButton()
        Me.optEcraser = New System.Windows.Forms.RadioButton()
        CType(Me.txtFirmware, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCreateSD
        '
        Me.cmdCreateSD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCreateSD.Image = My.Resources.Resources.SD
        Me.cmdCreateSD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCreateSD.Location = New System.Drawing.Point(274, 22)
        Me.cmdCreateSD.Name = "cmdCreateSD"
        Me.cmdCreateSD.Size = New System.Drawing.Size(84, 28)
        Me.cmdCreateSD.TabIndex = 0
        Me.cmdCreateSD.Text = "Créer la SD"
        Me.cmdCreateSD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Location = New System.Drawing.Point(274, 61)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(84, 28)
        Me.cmdFermer.TabIndex = 1
        Me.cmdFermer.Text = "Fermer"
        '
        'cboDrives
        '
        Me.cboDrives.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDrives.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDrives.FormattingEnabled = True
        Me.cboDrives.Location = New System.Drawing.Point(13, 33)
        Me.cboDrives.Name = "cboDrives"
        Me.cboDrives.Size = New System.Drawing.Size(61, 23)
        Me.cboDrives.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Périphérique"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Image = My.Resources.Resources.refresh
        Me.cmdRefresh.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRefresh.Location = New System.Drawing.Point(80, 32)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(35, 25)
        Me.cmdRefresh.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.cmdRefresh, "Actualiser les données")
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'chkInclureConfig
        '
        Me.chkInclureConfig.AutoSize = True
        Me.chkInclureConfig.Checked = True
        Me.chkInclureConfig.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInclureConfig.Location = New System.Drawing.Point(13, 91)
        Me.chkInclureConfig.Name = "chkInclureConfig"
        Me.chkInclureConfig.Size = New System.Drawing.Size(133, 17)
        Me.chkInclureConfig.TabIndex = 4
        Me.chkInclureConfig.Text = "Inclure la configuration"
        Me.ToolTip.SetToolTip(Me.chkInclureConfig, "Cocher cette case pour inclure la configuration de l'écran précédent")
        Me.chkInclureConfig.UseVisualStyleBackColor = True
        '
        'txtFirmware
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Me.txtFirmware.Appearance = Appearance1
        Me.txtFirmware.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.Text = "..."
        Me.txtFirmware.ButtonsRight.Add(EditorButton1)
        Me.txtFirmware.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtFirmware.Location = New System.Drawing.Point(13, 141)
        Me.txtFirmware.MaxLength = 50
        Me.txtFirmware.Name = "txtFirmware"
        Me.txtFirmware.ReadOnly = True
        Me.txtFirmware.Size = New System.Drawing.Size(344, 21)
        Me.txtFirmware.TabIndex = 5
        Me.txtFirmware.Visible = False
        '
        'chkInclureFirmware
        '
        Me.chkInclureFirmware.AutoSize = True
        Me.chkInclureFirmware.Location = New System.Drawing.Point(13, 111)
        Me.chkInclureFirmware.Name = "chkInclureFirmware"
        Me.chkInclureFirmware.Size = New System.Drawing.Size(111, 17)
        Me.chkInclureFirmware.TabIndex = 4
        Me.chkInclureFirmware.Text = "Inclure le firmware"
        Me.chkInclureFirmware.UseVisualStyleBackColor = True
        '
        'lblInfos
        '
        Me.lblInfos.AutoSize = True
        Me.lblInfos.Location = New System.Drawing.Point(9, 148)
        Me.lblInfos.Name = "lblInfos"
        Me.lblInfos.Size = New System.Drawing.Size(0, 13)
        Me.lblInfos.TabIndex = 6
        '
        'optFormat
        '
        Me.optFormat.AutoSize = True
        Me.optFormat.Checked = True
        Me.optFormat.Location = New System.Drawing.Point(13, 67)
        Me.optFormat.Name = "optFormat"
        Me.optFormat.Size = New System.Drawing.Size(66, 17)
        Me.optFormat.TabIndex = 7
        Me.optFormat.TabStop = True
        Me.optFormat.Text = "Formater"
        Me.optFormat.UseVisualStyleBackColor = True
        '
        'optDelete
        '
        Me.optDelete.AutoSize = True
        Me.optDelete.Location = New System.Drawing.Point(85, 67)
        Me.optDelete.Name = "optDelete"
        Me.optDelete.Size = New System.Drawing.Size(72, 17)
        Me.optDelete.TabIndex = 8
        Me.optDelete.Text = "Supprimer"
        Me.optDelete.UseVisualStyleBackColor = True
        '
        'optEcraser
        '
        Me.optEcraser.AutoSize = True
        Me.optEcraser.Location = New System.Drawing.Point(163, 67)
        Me.optEcraser.Name = "optEcraser"
        Me.optEcraser.Size = New System.Drawing.Size(61, 17)
        Me.optEcraser.TabIndex = 8
        Me.optEcraser.Text = "Ecraser"
        Me.optEcraser.UseVisualStyleBackColor = True
        '
        'frmCreateSD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(369, 174)
        Me.Controls.Add(Me.optEcraser)
        Me.Controls.Add(Me.optDelete)
        Me.Controls.Add(Me.optFormat)
        Me.Controls.Add(Me.lblInfos)
        Me.Controls.Add(Me.txtFirmware)
        Me.Controls.Add(Me.cmdCreateSD)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.chkInclureFirmware)
        Me.Controls.Add(Me.chkInclureConfig)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboDrives)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateSD"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Création d'une carte SD"
        CType(Me.txtFirmware, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCreateSD As Button
    Friend WithEvents cmdFermer As Button
    Friend WithEvents cboDrives As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdRefresh As Button
    Friend WithEvents chkInclureConfig As CheckBox
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents txtFirmware As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkInclureFirmware As CheckBox
    Friend WithEvents lblInfos As Label
    Friend WithEvents optFormat As RadioButton
    Friend WithEvents optDelete As RadioButton
    Friend WithEvents optEcraser As RadioButton
End Class
