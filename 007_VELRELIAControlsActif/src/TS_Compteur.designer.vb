Partial Class TS_Compteur
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblLibelle As System.Windows.Forms.Label
    Friend WithEvents lblCompteur As System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLibelle = New System.Windows.Forms.Label
        Me.lblCompteur = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblLibelle
        '
        Me.lblLibelle.BackColor = System.Drawing.Color.Transparent
        Me.lblLibelle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLibelle.Location = New System.Drawing.Point(0, 0)
        Me.lblLibelle.Name = "lblLibelle"
        Me.lblLibelle.Size = New System.Drawing.Size(200, 20)
        Me.lblLibelle.TabIndex = 0
        Me.lblLibelle.Text = "Libellé"
        Me.lblLibelle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCompteur
        '
        Me.lblCompteur.BackColor = System.Drawing.Color.Black
        Me.lblCompteur.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompteur.ForeColor = System.Drawing.Color.Yellow
        Me.lblCompteur.Location = New System.Drawing.Point(200, -3)
        Me.lblCompteur.Name = "lblCompteur"
        Me.lblCompteur.Size = New System.Drawing.Size(100, 23)
        Me.lblCompteur.TabIndex = 0
        Me.lblCompteur.Text = "0000"
        Me.lblCompteur.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TS_Compteur
        '
        Me.BackColor = System.Drawing.Color.Lavender
        Me.Controls.Add(Me.lblCompteur)
        Me.Controls.Add(Me.lblLibelle)
        Me.Name = "TS_Compteur"
        Me.Size = New System.Drawing.Size(300, 20)
        Me.ResumeLayout(False)

    End Sub

End Class
