<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKiosk
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKiosk))
        Me.CB = New VELRELIA.CAD30.CAD30UI()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CB
        '
        Me.CB.AppliCompte = CType(0, Byte)
        Me.CB.BackgroundImage = CType(resources.GetObject("CB.BackgroundImage"), System.Drawing.Image)
        Me.CB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CB.CarteTest = False
        Me.CB.Division_Divcod = Nothing
        Me.CB.Etab_Id = CType(0, Byte)
        Me.CB.Hote_Carte = Nothing
        Me.CB.Hote_Elecom = CType(0, VELRELIA.Global.TypeHote)
        Me.CB.Hote_EleNom = Nothing
        Me.CB.Hote_ElePre = Nothing
        Me.CB.Hote_Id = 0
        Me.CB.Location = New System.Drawing.Point(29, 36)
        Me.CB.ModeDebug_InhiberCB = False
        Me.CB.ModeDebug_InhiberEcritureBDD = False
        Me.CB.ModeSimulation = False
        Me.CB.Montant = 0
        Me.CB.MontantDecimal = Nothing
        Me.CB.Name = "CB"
        Me.CB.PIC = Nothing
        Me.CB.Size = New System.Drawing.Size(731, 581)
        Me.CB.TabIndex = 1
        Me.CB.Trans = Nothing
        Me.CB.TypeEncaissement = CType(0, VELRELIA.Global.Journal.TypeEncaiss)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(11, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(776, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "L'ANNULATION D'UNE TRANSACTION SE FAIT UNIQUEMENT PAR LE BOUTON 'A' DU CLAVIER CB"
        '
        'frmKiosk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 631)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CB)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKiosk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Simulation transaction"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CB As VELRELIA.CAD30.CAD30UI
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
