<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MEI_CF7000
    Inherits MonnayeurBase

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
        Me.pnlPieces.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFixe.SuspendLayout()
        Me.pnlLibre.SuspendLayout()
        Me.pnlMinMax.SuspendLayout()
        CType(Me.spnMntArticle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnMntMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnMntMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBouton.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMntMin
        '
        Me.lblMntMin.Tag = New System.Drawing.Point(126, 3)
        Me.lblMntMin.Text = "0,20 €, $"
        '
        'lblMntMax
        '
        Me.lblMntMax.Size = New System.Drawing.Size(99, 24)
        Me.lblMntMax.Tag = New System.Drawing.Point(247, 3)
        Me.lblMntMax.Text = "3,00 €, $"
        '
        'lblTypePaiement
        '
        Me.lblTypePaiement.Size = New System.Drawing.Size(318, 29)
        Me.lblTypePaiement.Text = "INSÉRER UN MONTANT LIBRE"
        '
        'lblMnt
        '
        Me.lblMnt.Text = "0,00 €, $"
        '
        'MEI_CF7000
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Name = "MEI_CF7000"
        Me.ShowBillets = True
        Me.Size = New System.Drawing.Size(678, 581)
        Me.pnlPieces.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFixe.ResumeLayout(False)
        Me.pnlFixe.PerformLayout()
        Me.pnlLibre.ResumeLayout(False)
        Me.pnlLibre.PerformLayout()
        Me.pnlMinMax.ResumeLayout(False)
        Me.pnlMinMax.PerformLayout()
        CType(Me.spnMntArticle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnMntMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnMntMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBouton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
