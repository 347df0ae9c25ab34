<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_BoutonAppliquer
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_BoutonAppliquer))
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdAppliquer = New System.Windows.Forms.Button
        Me.lblLock = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ToolTip
        '
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 300
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAppliquer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAppliquer.Image = CType(resources.GetObject("cmdAppliquer.Image"), System.Drawing.Image)
        Me.cmdAppliquer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAppliquer.Location = New System.Drawing.Point(0, 6)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 28)
        Me.cmdAppliquer.TabIndex = 1
        Me.cmdAppliquer.Text = "Visualiser"
        Me.cmdAppliquer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAppliquer.UseVisualStyleBackColor = True
        '
        'lblLock
        '
        Me.lblLock.AutoSize = True
        Me.lblLock.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLock.Image = CType(resources.GetObject("lblLock.Image"), System.Drawing.Image)
        Me.lblLock.Location = New System.Drawing.Point(66, 1)
        Me.lblLock.Name = "lblLock"
        Me.lblLock.Size = New System.Drawing.Size(11, 12)
        Me.lblLock.TabIndex = 14
        Me.lblLock.Text = "  "
        Me.lblLock.Visible = False
        '
        'TS_BoutonAppliquer
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblLock)
        Me.Controls.Add(Me.cmdAppliquer)
        Me.Name = "TS_BoutonAppliquer"
        Me.Size = New System.Drawing.Size(78, 35)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdAppliquer As System.Windows.Forms.Button
    Friend WithEvents lblLock As System.Windows.Forms.Label
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
