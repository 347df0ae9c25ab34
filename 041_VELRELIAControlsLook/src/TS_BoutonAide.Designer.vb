Partial Class TS_BoutonAide
    Inherits System.Windows.Forms.UserControl

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Requis pour la prise en charge de Composant Windows Form
        Container.Add(Me)
    End Sub

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_BoutonAide))
        Me.cmdAide = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdAide
        '
        Me.cmdAide.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdAide.Image = CType(resources.GetObject("cmdAide.Image"), System.Drawing.Image)
        Me.cmdAide.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAide.Location = New System.Drawing.Point(0, 0)
        Me.cmdAide.Name = "cmdAide"
        Me.cmdAide.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.cmdAide.Size = New System.Drawing.Size(78, 28)
        Me.cmdAide.TabIndex = 1
        Me.cmdAide.Text = "Aide"
        Me.cmdAide.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAide.UseVisualStyleBackColor = True
        '
        'TS_BoutonAide
        '
        Me.Controls.Add(Me.cmdAide)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TS_BoutonAide"
        Me.Size = New System.Drawing.Size(78, 28)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdAide As System.Windows.Forms.Button

End Class
