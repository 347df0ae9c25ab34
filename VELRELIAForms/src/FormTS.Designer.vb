<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Protected components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlTitreTS = New System.Windows.Forms.Panel
        Me.lblTitreTS = New System.Windows.Forms.Label
        Me.cmdFermerTS = New System.Windows.Forms.Button
        Me.pnlForm = New System.Windows.Forms.Panel
        Me.pnlTitreTS.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTitreTS
        '
        Me.pnlTitreTS.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Me.pnlTitreTS.Controls.Add(Me.lblTitreTS)
        Me.pnlTitreTS.Controls.Add(Me.cmdFermerTS)
        Me.pnlTitreTS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitreTS.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitreTS.Name = "pnlTitreTS"
        Me.pnlTitreTS.Size = New System.Drawing.Size(300, 25)
        Me.pnlTitreTS.TabIndex = 1
        '
        'lblTitreTS
        '
        Me.lblTitreTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitreTS.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTS.ForeColor = System.Drawing.Color.White
        Me.lblTitreTS.Name = "lblTitreTS"
        Me.lblTitreTS.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblTitreTS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdFermerTS
        '
        Me.cmdFermerTS.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdFermerTS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFermerTS.ForeColor = System.Drawing.Color.White
        Me.cmdFermerTS.Name = "cmdFermerTS"
        Me.cmdFermerTS.Size = New System.Drawing.Size(25, 25)
        Me.cmdFermerTS.TabStop = False
        Me.cmdFermerTS.Text = "X"
        '
        'pnlForm
        '
        Me.pnlForm.BackColor = System.Drawing.SystemColors.Control
        Me.pnlForm.Location = New System.Drawing.Point(4, 25)
        Me.pnlForm.Name = "pnlForm"
        Me.pnlForm.Size = New System.Drawing.Size(292, 246)
        Me.pnlForm.TabIndex = 0
        '
        'FormTS
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(300, 275)
        Me.Controls.Add(Me.pnlForm)
        Me.Controls.Add(Me.pnlTitreTS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormTS"
        Me.ShowInTaskbar = False
        Me.pnlTitreTS.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents pnlTitreTS As System.Windows.Forms.Panel
    Private WithEvents lblTitreTS As System.Windows.Forms.Label
    Private WithEvents cmdFermerTS As System.Windows.Forms.Button
    ''' <summary>Panneau qui reçoit les contrôles des fenêtres dérivées.</summary>
    Public WithEvents pnlForm As System.Windows.Forms.Panel

End Class
