<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaj
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaj))
        Me.txtSuiviMaj = New System.Windows.Forms.TextBox()
        Me.cmdTermine = New System.Windows.Forms.Button()
        Me.ctrlProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblProgressBar = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtSuiviMaj
        '
        Me.txtSuiviMaj.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuiviMaj.BackColor = System.Drawing.SystemColors.Window
        Me.txtSuiviMaj.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSuiviMaj.Location = New System.Drawing.Point(12, 12)
        Me.txtSuiviMaj.Multiline = True
        Me.txtSuiviMaj.Name = "txtSuiviMaj"
        Me.txtSuiviMaj.ReadOnly = True
        Me.txtSuiviMaj.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSuiviMaj.Size = New System.Drawing.Size(468, 189)
        Me.txtSuiviMaj.TabIndex = 0
        Me.txtSuiviMaj.TabStop = False
        '
        'cmdTermine
        '
        Me.cmdTermine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTermine.Enabled = False
        Me.cmdTermine.Location = New System.Drawing.Point(402, 229)
        Me.cmdTermine.Name = "cmdTermine"
        Me.cmdTermine.Size = New System.Drawing.Size(78, 28)
        Me.cmdTermine.TabIndex = 1
        Me.cmdTermine.Text = "Terminé"
        Me.cmdTermine.UseVisualStyleBackColor = True
        '
        'ctrlProgressBar
        '
        Me.ctrlProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctrlProgressBar.Location = New System.Drawing.Point(12, 232)
        Me.ctrlProgressBar.Name = "ctrlProgressBar"
        Me.ctrlProgressBar.Size = New System.Drawing.Size(384, 22)
        Me.ctrlProgressBar.Step = 1
        Me.ctrlProgressBar.TabIndex = 2
        Me.ctrlProgressBar.Visible = False
        '
        'lblProgressBar
        '
        Me.lblProgressBar.Location = New System.Drawing.Point(15, 209)
        Me.lblProgressBar.Name = "lblProgressBar"
        Me.lblProgressBar.Size = New System.Drawing.Size(462, 15)
        Me.lblProgressBar.TabIndex = 3
        Me.lblProgressBar.Visible = False
        '
        'frmMaj
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(492, 269)
        Me.Controls.Add(Me.lblProgressBar)
        Me.Controls.Add(Me.ctrlProgressBar)
        Me.Controls.Add(Me.cmdTermine)
        Me.Controls.Add(Me.txtSuiviMaj)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(498, 281)
        Me.Name = "frmMaj"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mise à jour LorbeVo"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSuiviMaj As System.Windows.Forms.TextBox
    Friend WithEvents cmdTermine As System.Windows.Forms.Button
    Friend WithEvents ctrlProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgressBar As System.Windows.Forms.Label
End Class
