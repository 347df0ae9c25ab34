<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_Grille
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
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlBouton = New System.Windows.Forms.Panel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'pnlBouton
        '
        Me.pnlBouton.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBouton.Location = New System.Drawing.Point(134, 0)
        Me.pnlBouton.Name = "pnlBouton"
        Me.pnlBouton.Size = New System.Drawing.Size(16, 150)
        Me.pnlBouton.TabIndex = 1
        '
        'ToolTip
        '
        Me.ToolTip.AutomaticDelay = 100
        '
        'TS_Grille
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Controls.Add(Me.pnlBouton)
        Me.DoubleBuffered = True
        Me.Name = "TS_Grille"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBouton As System.Windows.Forms.Panel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

End Class
