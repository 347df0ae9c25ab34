<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeplaceRepas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeplaceRepas))
        Dim appBackground As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appDate As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appCombo As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreEtape2 = New System.Windows.Forms.Label
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreEtape3 = New System.Windows.Forms.Label
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreEtape1 = New System.Windows.Forms.Label
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.dtAncienne = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtNouvelle = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTexte = New System.Windows.Forms.Label
        CType(Me.dtAncienne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtNouvelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgEtape2
        '
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(159, 163)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 0
        '
        'lblTitreEtape2
        '
        Me.lblTitreEtape2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape2.Location = New System.Drawing.Point(195, 163)
        Me.lblTitreEtape2.Name = "lblTitreEtape2"
        Me.lblTitreEtape2.Size = New System.Drawing.Size(225, 18)
        Me.lblTitreEtape2.TabIndex = 0
        Me.lblTitreEtape2.Text = "Sélectionner le repas à déplacer"
        '
        'imgEtape3
        '
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(159, 226)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 0
        '
        'lblTitreEtape3
        '
        Me.lblTitreEtape3.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape3.Location = New System.Drawing.Point(195, 226)
        Me.lblTitreEtape3.Name = "lblTitreEtape3"
        Me.lblTitreEtape3.Size = New System.Drawing.Size(234, 18)
        Me.lblTitreEtape3.TabIndex = 0
        Me.lblTitreEtape3.Text = "Sélectionner la nouvelle date du repas"
        '
        'imgEtape1
        '
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(159, 100)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 0
        '
        'lblTitreEtape1
        '
        Me.lblTitreEtape1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape1.Location = New System.Drawing.Point(195, 100)
        Me.lblTitreEtape1.Name = "lblTitreEtape1"
        Me.lblTitreEtape1.Size = New System.Drawing.Size(246, 18)
        Me.lblTitreEtape1.TabIndex = 0
        Me.lblTitreEtape1.Text = "Sélectionner la date du repas à déplacer"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(159, 59)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(267, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.Value = Nothing
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(295, 294)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 6
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(198, 289)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 5
        '
        'dtAncienne
        '
        appBackground.BackColor = System.Drawing.SystemColors.Window
        appBackground.BackColorDisabled = System.Drawing.SystemColors.Window
        appBackground.ForeColor = System.Drawing.SystemColors.WindowText
        appBackground.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtAncienne.Appearance = appBackground
        Me.dtAncienne.Location = New System.Drawing.Point(198, 121)
        Me.dtAncienne.Name = "dtAncienne"
        Me.dtAncienne.Size = New System.Drawing.Size(126, 22)
        Me.dtAncienne.TabIndex = 2
        '
        'dtNouvelle
        '
        appDate.BackColor = System.Drawing.SystemColors.Window
        appDate.BackColorDisabled = System.Drawing.SystemColors.Window
        appDate.ForeColor = System.Drawing.SystemColors.WindowText
        appDate.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtNouvelle.Appearance = appDate
        Me.dtNouvelle.Location = New System.Drawing.Point(198, 247)
        Me.dtNouvelle.Name = "dtNouvelle"
        Me.dtNouvelle.Size = New System.Drawing.Size(126, 22)
        Me.dtNouvelle.TabIndex = 4
        '
        'cboUsage
        '
        appCombo.BackColor = System.Drawing.SystemColors.Window
        appCombo.BackColorDisabled = System.Drawing.SystemColors.Window
        appCombo.ForeColor = System.Drawing.SystemColors.WindowText
        appCombo.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = appCombo
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(198, 184)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(126, 23)
        Me.cboUsage.TabIndex = 3
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(144, 11)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(299, 33)
        Me.lblTexte.TabIndex = 0
        Me.lblTexte.Text = "Cet outil permet de déplacer tous les passages d'un repas d'une date à une autre." & _
            ""
        '
        'frmDeplaceRepas
        '
        Me.ClientSize = New System.Drawing.Size(445, 340)
        Me.Controls.Add(Me.cboUsage)
        Me.Controls.Add(Me.dtNouvelle)
        Me.Controls.Add(Me.dtAncienne)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cboEtab)
        Me.Controls.Add(Me.imgEtape2)
        Me.Controls.Add(Me.lblTitreEtape2)
        Me.Controls.Add(Me.imgEtape3)
        Me.Controls.Add(Me.lblTitreEtape3)
        Me.Controls.Add(Me.imgEtape1)
        Me.Controls.Add(Me.lblTexte)
        Me.Controls.Add(Me.lblTitreEtape1)
        Me.KeyPreview = True
        Me.Name = "frmDeplaceRepas"
        Me.Text = "Déplacer un repas"
        Me.Titre = "Déplacer un repas"
        Me.Controls.SetChildIndex(Me.lblTitreEtape1, 0)
        Me.Controls.SetChildIndex(Me.lblTexte, 0)
        Me.Controls.SetChildIndex(Me.imgEtape1, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtape3, 0)
        Me.Controls.SetChildIndex(Me.imgEtape3, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtape2, 0)
        Me.Controls.SetChildIndex(Me.imgEtape2, 0)
        Me.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.dtAncienne, 0)
        Me.Controls.SetChildIndex(Me.dtNouvelle, 0)
        Me.Controls.SetChildIndex(Me.cboUsage, 0)
        CType(Me.dtAncienne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtNouvelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreEtape2 As System.Windows.Forms.Label
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreEtape3 As System.Windows.Forms.Label
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreEtape1 As System.Windows.Forms.Label
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents dtAncienne As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtNouvelle As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
