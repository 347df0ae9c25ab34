<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendMessage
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblUser = New System.Windows.Forms.Label
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cboUser = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.pnlIpAdresse = New System.Windows.Forms.Panel
        Me.chkIpAdresse = New System.Windows.Forms.CheckBox
        Me.txtIpAdress = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.lblTitreMarge = New System.Windows.Forms.Label
        Me.lblTitreUtilisateur = New System.Windows.Forms.Label
        Me.lblRapport = New System.Windows.Forms.Label
        CType(Me.cboUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIpAdresse.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUser
        '
        Me.lblUser.BackColor = System.Drawing.Color.Transparent
        Me.lblUser.Location = New System.Drawing.Point(161, 55)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(209, 14)
        Me.lblUser.TabIndex = 6
        Me.lblUser.Text = "PC LorbeVo"
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(256, 219)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(92, 33)
        Me.cmdOk.TabIndex = 7
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(354, 224)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 8
        '
        'cboUser
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUser.Appearance = Appearance1
        Me.cboUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUser.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboUser.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUser.Location = New System.Drawing.Point(161, 71)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(206, 23)
        Me.cboUser.TabIndex = 9
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(161, 100)
        Me.txtMessage.MaxLength = 255
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(329, 75)
        Me.txtMessage.TabIndex = 10
        Me.txtMessage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlIpAdresse
        '
        Me.pnlIpAdresse.Controls.Add(Me.chkIpAdresse)
        Me.pnlIpAdresse.Controls.Add(Me.txtIpAdress)
        Me.pnlIpAdresse.Location = New System.Drawing.Point(381, 43)
        Me.pnlIpAdresse.Name = "pnlIpAdresse"
        Me.pnlIpAdresse.Size = New System.Drawing.Size(114, 51)
        Me.pnlIpAdresse.TabIndex = 173
        Me.pnlIpAdresse.Visible = False
        '
        'chkIpAdresse
        '
        Me.chkIpAdresse.AutoSize = True
        Me.chkIpAdresse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIpAdresse.Location = New System.Drawing.Point(1, 5)
        Me.chkIpAdresse.Name = "chkIpAdresse"
        Me.chkIpAdresse.Size = New System.Drawing.Size(66, 17)
        Me.chkIpAdresse.TabIndex = 171
        Me.chkIpAdresse.Text = "Autre IP"
        Me.chkIpAdresse.UseVisualStyleBackColor = True
        '
        'txtIpAdress
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.FontData.Name = "Verdana"
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.TextHAlignAsString = "Center"
        Me.txtIpAdress.Appearance = Appearance2
        Me.txtIpAdress.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.txtIpAdress.Enabled = False
        Me.txtIpAdress.InputMask = "#99.#99.#99.#99"
        Me.txtIpAdress.Location = New System.Drawing.Point(0, 24)
        Me.txtIpAdress.Name = "txtIpAdress"
        Me.txtIpAdress.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtIpAdress.Size = New System.Drawing.Size(108, 21)
        Me.txtIpAdress.TabIndex = 170
        Me.txtIpAdress.Text = "127.0.0.1"
        '
        'lblTitreMarge
        '
        Me.lblTitreMarge.BackColor = System.Drawing.Color.LightSlateGray
        Me.lblTitreMarge.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMarge.ForeColor = System.Drawing.Color.White
        Me.lblTitreMarge.Location = New System.Drawing.Point(-3, 0)
        Me.lblTitreMarge.Name = "lblTitreMarge"
        Me.lblTitreMarge.Size = New System.Drawing.Size(141, 66)
        Me.lblTitreMarge.TabIndex = 174
        Me.lblTitreMarge.Text = "Envoi d'un message"
        Me.lblTitreMarge.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitreUtilisateur
        '
        Me.lblTitreUtilisateur.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreUtilisateur.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreUtilisateur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreUtilisateur.Location = New System.Drawing.Point(150, 9)
        Me.lblTitreUtilisateur.Name = "lblTitreUtilisateur"
        Me.lblTitreUtilisateur.Size = New System.Drawing.Size(394, 29)
        Me.lblTitreUtilisateur.TabIndex = 175
        Me.lblTitreUtilisateur.Text = "Message pour un utilisateur LorbeVo"
        '
        'lblRapport
        '
        Me.lblRapport.BackColor = System.Drawing.Color.Transparent
        Me.lblRapport.ForeColor = System.Drawing.Color.Green
        Me.lblRapport.Location = New System.Drawing.Point(158, 178)
        Me.lblRapport.Name = "lblRapport"
        Me.lblRapport.Size = New System.Drawing.Size(332, 41)
        Me.lblRapport.TabIndex = 6
        Me.lblRapport.Text = "..."
        '
        'frmSendMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 268)
        Me.Controls.Add(Me.cboUser)
        Me.Controls.Add(Me.lblTitreUtilisateur)
        Me.Controls.Add(Me.lblTitreMarge)
        Me.Controls.Add(Me.pnlIpAdresse)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.lblRapport)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Name = "frmSendMessage"
        Me.Text = "Envoi d'un message"
        Me.Titre = "Envoi d'un message"
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.lblUser, 0)
        Me.Controls.SetChildIndex(Me.lblRapport, 0)
        Me.Controls.SetChildIndex(Me.txtMessage, 0)
        Me.Controls.SetChildIndex(Me.pnlIpAdresse, 0)
        Me.Controls.SetChildIndex(Me.lblTitreMarge, 0)
        Me.Controls.SetChildIndex(Me.lblTitreUtilisateur, 0)
        Me.Controls.SetChildIndex(Me.cboUser, 0)
        CType(Me.cboUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIpAdresse.ResumeLayout(False)
        Me.pnlIpAdresse.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cboUser As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents pnlIpAdresse As System.Windows.Forms.Panel
    Friend WithEvents chkIpAdresse As System.Windows.Forms.CheckBox
    Friend WithEvents txtIpAdress As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreMarge As System.Windows.Forms.Label
    Friend WithEvents lblTitreUtilisateur As System.Windows.Forms.Label
    Friend WithEvents lblRapport As System.Windows.Forms.Label
End Class
