<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssistance
    Inherits VELRELIA.Forms.PopupTS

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssistance))
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.lnkMail = New System.Windows.Forms.LinkLabel
        Me.lblTelHotline = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte5 = New Infragistics.Win.Misc.UltraLabel
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(283, 270)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 2
        '
        'lnkMail
        '
        Me.lnkMail.AutoSize = True
        Me.lnkMail.Location = New System.Drawing.Point(324, 213)
        Me.lnkMail.Name = "lnkMail"
        Me.lnkMail.Size = New System.Drawing.Size(73, 13)
        Me.lnkMail.TabIndex = 1
        Me.lnkMail.TabStop = True
        Me.lnkMail.Text = "sav@velrelia.fr"
        '
        'lblTelHotline
        '
        Me.lblTelHotline.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelHotline.Location = New System.Drawing.Point(299, 105)
        Me.lblTelHotline.Name = "lblTelHotline"
        Me.lblTelHotline.Size = New System.Drawing.Size(122, 17)
        Me.lblTelHotline.TabIndex = 0
        Me.lblTelHotline.Text = "01 23 45 67 89."
        '
        'lblTexte3
        '
        Me.lblTexte3.Location = New System.Drawing.Point(153, 213)
        Me.lblTexte3.Name = "lblTexte3"
        Me.lblTexte3.Size = New System.Drawing.Size(367, 44)
        Me.lblTexte3.TabIndex = 0
        Me.lblTexte3.Text = "Posez vos questions par mail" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Une réponse personnalisée vous sera envoyée le jour mê" & _
            "me."
        '
        'lblTexte2
        '
        Me.lblTexte2.Location = New System.Drawing.Point(153, 128)
        Me.lblTexte2.Name = "lblTexte2"
        Me.lblTexte2.Size = New System.Drawing.Size(403, 73)
        Me.lblTexte2.TabIndex = 0
        Me.lblTexte2.Text = resources.GetString("lblTexte2.Text")
        '
        'lblTexte1
        '
        Me.lblTexte1.Location = New System.Drawing.Point(153, 92)
        Me.lblTexte1.Name = "lblTexte1"
        Me.lblTexte1.Size = New System.Drawing.Size(389, 30)
        Me.lblTexte1.TabIndex = 0
        Me.lblTexte1.Text = "Dans le cadre de votre contrat de maintenance, vous bénéficiez d'un support Hot-Li" & _
            "ne au"
        '
        'lblTexte5
        '
        Me.lblTexte5.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte5.Location = New System.Drawing.Point(153, 12)
        Me.lblTexte5.Name = "lblTexte5"
        Me.lblTexte5.Size = New System.Drawing.Size(367, 57)
        Me.lblTexte5.TabIndex = 0
        Me.lblTexte5.Text = "Le service technique," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "une équipe toujours disponible."
        '
        'frmAssistance
        '
        Me.ClientSize = New System.Drawing.Size(563, 323)
        Me.Controls.Add(Me.lnkMail)
        Me.Controls.Add(Me.lblTexte5)
        Me.Controls.Add(Me.lblTexte3)
        Me.Controls.Add(Me.lblTexte2)
        Me.Controls.Add(Me.lblTelHotline)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblTexte1)
        Me.Name = "frmAssistance"
        Me.Text = "Assistance Technique"
        Me.Titre = "Hot-Line"
        Me.Controls.SetChildIndex(Me.lblTexte1, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.lblTelHotline, 0)
        Me.Controls.SetChildIndex(Me.lblTexte2, 0)
        Me.Controls.SetChildIndex(Me.lblTexte3, 0)
        Me.Controls.SetChildIndex(Me.lblTexte5, 0)
        Me.Controls.SetChildIndex(Me.lnkMail, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents lnkMail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblTelHotline As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte5 As Infragistics.Win.Misc.UltraLabel


End Class
