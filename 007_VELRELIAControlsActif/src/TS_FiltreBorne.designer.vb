<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_FiltreBorne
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
    'Ne la modifiez pas à l'aide de l'Éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_FiltreBorne))
        Me.tipFiltre = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdEditerFiltre = New Infragistics.Win.Misc.UltraButton
        Me.chkFiltrer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.SuspendLayout()
        '
        'tipFiltre
        '
        Me.tipFiltre.AutoPopDelay = 0
        Me.tipFiltre.ContainingControl = Me
        Me.tipFiltre.ToolTipTitle = "Filtre"
        '
        'cmdEditerFiltre
        '
        appearance1.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        appearance1.ImageHAlign = Infragistics.Win.HAlign.Left
        appearance1.TextHAlignAsString = "Right"
        Me.cmdEditerFiltre.Appearance = appearance1
        Me.cmdEditerFiltre.Enabled = False
        Me.cmdEditerFiltre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditerFiltre.Location = New System.Drawing.Point(65, 0)
        Me.cmdEditerFiltre.Name = "cmdEditerFiltre"
        Me.cmdEditerFiltre.Size = New System.Drawing.Size(66, 26)
        Me.cmdEditerFiltre.TabIndex = 5
        Me.cmdEditerFiltre.Text = "Bornes"
        '
        'chkFiltrer
        '
        Me.chkFiltrer.Location = New System.Drawing.Point(0, 2)
        Me.chkFiltrer.Name = "chkFiltrer"
        Me.chkFiltrer.Size = New System.Drawing.Size(71, 21)
        Me.chkFiltrer.TabIndex = 4
        Me.chkFiltrer.Text = "Filtrer"
        '
        'TS_FiltreBorne
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdEditerFiltre)
        Me.Controls.Add(Me.chkFiltrer)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TS_FiltreBorne"
        Me.Size = New System.Drawing.Size(140, 27)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tipFiltre As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cmdEditerFiltre As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkFiltrer As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
