<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlContentFile
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur de composants
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur de composants
    'Elle peut être modifiée à l'aide du Concepteur de composants.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitre = New System.Windows.Forms.Label
        Me.lsvBadges = New System.Windows.Forms.ListView
        Me.colRefuDate = New System.Windows.Forms.ColumnHeader
        Me.colRefuBadge = New System.Windows.Forms.ColumnHeader
        Me.colRefuCom = New System.Windows.Forms.ColumnHeader
        Me.colRefuAnomalie = New System.Windows.Forms.ColumnHeader
        Me.txtLogs = New System.Windows.Forms.TextBox
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.cmdDownload = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.pnlFiltre = New System.Windows.Forms.Panel
        Me.cmdPlayPause = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFiltre = New System.Windows.Forms.TextBox
        Me.cboLogFile = New System.Windows.Forms.ComboBox
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.pnlFiltre.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Me.lblTitre.AutoSize = True
        Me.lblTitre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.Location = New System.Drawing.Point(-3, 1)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(117, 16)
        Me.lblTitre.TabIndex = 11
        Me.lblTitre.Text = "Badges refusés"
        '
        'lsvBadges
        '
        Me.lsvBadges.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvBadges.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colRefuDate, Me.colRefuBadge, Me.colRefuCom, Me.colRefuAnomalie})
        Me.lsvBadges.FullRowSelect = True
        Me.lsvBadges.Location = New System.Drawing.Point(0, 21)
        Me.lsvBadges.MultiSelect = False
        Me.lsvBadges.Name = "lsvBadges"
        Me.lsvBadges.Size = New System.Drawing.Size(463, 467)
        Me.lsvBadges.TabIndex = 8
        Me.lsvBadges.UseCompatibleStateImageBehavior = False
        Me.lsvBadges.View = System.Windows.Forms.View.Details
        '
        'colRefuDate
        '
        Me.colRefuDate.Text = "Date"
        Me.colRefuDate.Width = 105
        '
        'colRefuBadge
        '
        Me.colRefuBadge.Text = "Badges"
        Me.colRefuBadge.Width = 125
        '
        'colRefuCom
        '
        Me.colRefuCom.Text = "COM"
        '
        'colRefuAnomalie
        '
        Me.colRefuAnomalie.Text = "Anomalie"
        '
        'txtLogs
        '
        Me.txtLogs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogs.BackColor = System.Drawing.Color.White
        Me.txtLogs.Location = New System.Drawing.Point(0, 21)
        Me.txtLogs.Multiline = True
        Me.txtLogs.Name = "txtLogs"
        Me.txtLogs.ReadOnly = True
        Me.txtLogs.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLogs.Size = New System.Drawing.Size(464, 467)
        Me.txtLogs.TabIndex = 12
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdDownload)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdDelete)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlFiltre)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 491)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(463, 33)
        Me.FlowLayoutPanel1.TabIndex = 13
        Me.FlowLayoutPanel1.WrapContents = False
        '
        'cmdDownload
        '
        Me.cmdDownload.Image = My.Resources.Resources.refresh
        Me.cmdDownload.Location = New System.Drawing.Point(0, 3)
        Me.cmdDownload.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.Size = New System.Drawing.Size(95, 26)
        Me.cmdDownload.TabIndex = 10
        Me.cmdDownload.Text = "Télécharger"
        Me.cmdDownload.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDownload.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdDownload.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Image = My.Resources.Resources.corbeille
        Me.cmdDelete.Location = New System.Drawing.Point(101, 3)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(95, 26)
        Me.cmdDelete.TabIndex = 9
        Me.cmdDelete.Text = "Purger"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'pnlFiltre
        '
        Me.pnlFiltre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFiltre.Controls.Add(Me.cmdPlayPause)
        Me.pnlFiltre.Controls.Add(Me.Label1)
        Me.pnlFiltre.Controls.Add(Me.txtFiltre)
        Me.pnlFiltre.Controls.Add(Me.cboLogFile)
        Me.pnlFiltre.Location = New System.Drawing.Point(196, 3)
        Me.pnlFiltre.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.pnlFiltre.Name = "pnlFiltre"
        Me.pnlFiltre.Size = New System.Drawing.Size(361, 27)
        Me.pnlFiltre.TabIndex = 13
        '
        'cmdPlayPause
        '
        Me.cmdPlayPause.Image = My.Resources.Resources.pause
        Me.cmdPlayPause.Location = New System.Drawing.Point(283, 2)
        Me.cmdPlayPause.Name = "cmdPlayPause"
        Me.cmdPlayPause.Size = New System.Drawing.Size(25, 23)
        Me.cmdPlayPause.TabIndex = 15
        Me.cmdPlayPause.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Filtre"
        '
        'txtFiltre
        '
        Me.txtFiltre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFiltre.Location = New System.Drawing.Point(33, 3)
        Me.txtFiltre.Name = "txtFiltre"
        Me.txtFiltre.Size = New System.Drawing.Size(102, 20)
        Me.txtFiltre.TabIndex = 12
        '
        'cboLogFile
        '
        Me.cboLogFile.BackColor = System.Drawing.Color.White
        Me.cboLogFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLogFile.FormattingEnabled = True
        Me.cboLogFile.Items.AddRange(New Object() {"LogServiceHardware.txt", "error.log", "catalina.out"})
        Me.cboLogFile.Location = New System.Drawing.Point(140, 3)
        Me.cboLogFile.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.cboLogFile.Name = "cboLogFile"
        Me.cboLogFile.Size = New System.Drawing.Size(140, 21)
        Me.cboLogFile.TabIndex = 14
        '
        'ControlContentFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.txtLogs)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.lsvBadges)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "ControlContentFile"
        Me.Size = New System.Drawing.Size(467, 527)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.pnlFiltre.ResumeLayout(False)
        Me.pnlFiltre.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdDownload As System.Windows.Forms.Button
    Friend WithEvents lsvBadges As System.Windows.Forms.ListView
    Friend WithEvents colRefuDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRefuBadge As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRefuCom As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents colRefuAnomalie As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtLogs As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlFiltre As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFiltre As System.Windows.Forms.TextBox
    Friend WithEvents cboLogFile As System.Windows.Forms.ComboBox
    Friend WithEvents cmdPlayPause As System.Windows.Forms.Button

End Class
