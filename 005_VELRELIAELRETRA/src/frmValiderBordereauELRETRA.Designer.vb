<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValiderBordereauELRETRA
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValiderBordereauELRETRA))
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton
        Me.chkTransfertCreances = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkCreationConstatation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(375, 149)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 4
        '
        'cmdOk
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdOk.Appearance = Appearance1
        Me.cmdOk.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(176, 149)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(193, 28)
        Me.cmdOk.TabIndex = 18
        Me.cmdOk.Text = "Valider"
        '
        'chkTransfertCreances
        '
        Me.chkTransfertCreances.Checked = True
        Me.chkTransfertCreances.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTransfertCreances.Location = New System.Drawing.Point(144, 81)
        Me.chkTransfertCreances.Name = "chkTransfertCreances"
        Me.chkTransfertCreances.Size = New System.Drawing.Size(366, 20)
        Me.chkTransfertCreances.TabIndex = 20
        Me.chkTransfertCreances.Text = "Générer le fichier de transfert des créances vers GFC"
        '
        'chkCreationConstatation
        '
        Me.chkCreationConstatation.Checked = True
        Me.chkCreationConstatation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCreationConstatation.Location = New System.Drawing.Point(144, 107)
        Me.chkCreationConstatation.Name = "chkCreationConstatation"
        Me.chkCreationConstatation.Size = New System.Drawing.Size(366, 20)
        Me.chkCreationConstatation.TabIndex = 21
        Me.chkCreationConstatation.Text = "Valider ce bordereau"
        '
        'frmValiderBordereauELRETRA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(551, 257)
        Me.Controls.Add(Me.chkCreationConstatation)
        Me.Controls.Add(Me.chkTransfertCreances)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmValiderBordereauELRETRA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Traitement après édition du bordereau des droits constatés"
        Me.Titre = "Traitement du bordereau"
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.chkTransfertCreances, 0)
        Me.Controls.SetChildIndex(Me.chkCreationConstatation, 0)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdAnnuler As ControlsLook.TS_BoutonAnnuler
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkCreationConstatation As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTransfertCreances As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
