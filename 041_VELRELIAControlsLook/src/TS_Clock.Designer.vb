Partial Class TS_Clock
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblHeure As System.Windows.Forms.Label
    Friend WithEvents lblSeconde As System.Windows.Forms.Label

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeure = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblSeconde = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblHeure
        '
        Me.lblHeure.BackColor = System.Drawing.Color.Transparent
        Me.lblHeure.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure.Location = New System.Drawing.Point(200, -1)
        Me.lblHeure.Name = "lblHeure"
        Me.lblHeure.Size = New System.Drawing.Size(56, 21)
        Me.lblHeure.TabIndex = 0
        Me.lblHeure.Text = "00:00"
        Me.lblHeure.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(0, -1)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(200, 20)
        Me.lblDate.TabIndex = 0
        Me.lblDate.Text = "Lundi 1 janvier 2000"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeconde
        '
        Me.lblSeconde.BackColor = System.Drawing.Color.Transparent
        Me.lblSeconde.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeconde.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSeconde.Location = New System.Drawing.Point(256, 0)
        Me.lblSeconde.Name = "lblSeconde"
        Me.lblSeconde.Size = New System.Drawing.Size(48, 20)
        Me.lblSeconde.TabIndex = 0
        Me.lblSeconde.Text = "00"
        Me.lblSeconde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TS_Clock
        '
        Me.BackColor = System.Drawing.Color.Lavender
        Me.Controls.Add(Me.lblHeure)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblSeconde)
        Me.Name = "TS_Clock"
        Me.Size = New System.Drawing.Size(300, 20)
        Me.ResumeLayout(False)

    End Sub

End Class
