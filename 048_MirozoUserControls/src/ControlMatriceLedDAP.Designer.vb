<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlMatriceLedDAP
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LedMatrix = New System.Windows.Forms.PictureBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.LedMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LedMatrix
        '
        Me.LedMatrix.BackColor = System.Drawing.Color.Gainsboro
        Me.LedMatrix.Location = New System.Drawing.Point(0, 0)
        Me.LedMatrix.Margin = New System.Windows.Forms.Padding(0)
        Me.LedMatrix.Name = "LedMatrix"
        Me.LedMatrix.Size = New System.Drawing.Size(112, 112)
        Me.LedMatrix.TabIndex = 1
        Me.LedMatrix.TabStop = False
        '
        'ColorDialog1
        '
        Me.ColorDialog1.FullOpen = True
        '
        'ToolTip
        '
        Me.ToolTip.AutomaticDelay = 1000
        '
        'ControlMatriceLedDAP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Controls.Add(Me.LedMatrix)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ControlMatriceLedDAP"
        Me.Size = New System.Drawing.Size(112, 112)
        CType(Me.LedMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LedMatrix As System.Windows.Forms.PictureBox
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents ToolTip As ToolTip
End Class
