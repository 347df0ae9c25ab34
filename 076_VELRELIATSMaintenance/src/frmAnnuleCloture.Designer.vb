<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnnuleCloture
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreDate = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.grpCloture = New System.Windows.Forms.GroupBox
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCloture.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(6, 20)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(209, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.Value = Nothing
        '
        'lblTitreDate
        '
        Me.lblTitreDate.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDate.Location = New System.Drawing.Point(6, 52)
        Me.lblTitreDate.Name = "lblTitreDate"
        Me.lblTitreDate.Size = New System.Drawing.Size(42, 16)
        Me.lblTitreDate.TabIndex = 0
        Me.lblTitreDate.Text = "Date"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(288, 182)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 3
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(190, 177)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 2
        '
        'txtDate
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDate.Appearance = Appearance1
        Me.txtDate.Enabled = False
        Me.txtDate.Location = New System.Drawing.Point(40, 46)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(175, 22)
        Me.txtDate.TabIndex = 2
        '
        'grpCloture
        '
        Me.grpCloture.Controls.Add(Me.cboEtab)
        Me.grpCloture.Controls.Add(Me.txtDate)
        Me.grpCloture.Controls.Add(Me.lblTitreDate)
        Me.grpCloture.Location = New System.Drawing.Point(156, 34)
        Me.grpCloture.Name = "grpCloture"
        Me.grpCloture.Size = New System.Drawing.Size(232, 98)
        Me.grpCloture.TabIndex = 1
        Me.grpCloture.TabStop = False
        Me.grpCloture.Text = "Dernière clôture"
        '
        'frmAnnuleCloture
        '
        Me.ClientSize = New System.Drawing.Size(404, 229)
        Me.Controls.Add(Me.grpCloture)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.KeyPreview = True
        Me.Name = "frmAnnuleCloture"
        Me.Text = "Annulation de la dernière clôture"
        Me.Titre = "Annuler clôture"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.grpCloture, 0)
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCloture.ResumeLayout(False)
        Me.grpCloture.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents grpCloture As System.Windows.Forms.GroupBox
End Class
