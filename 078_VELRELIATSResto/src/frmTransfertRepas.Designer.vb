<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransfertRepas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransfertRepas))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTexte = New System.Windows.Forms.Label
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreEtape3 = New System.Windows.Forms.Label
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreEtape2 = New System.Windows.Forms.Label
        Me.cboCarte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreEtape1 = New System.Windows.Forms.Label
        Me.imgEtape4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreQuantitePass = New System.Windows.Forms.Label
        Me.lblQuantitePass = New System.Windows.Forms.Label
        Me.lblTitreQuantiteHote = New System.Windows.Forms.Label
        Me.lblQuantiteHote = New System.Windows.Forms.Label
        Me.dtRepas = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.cptBorne = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreBorne = New System.Windows.Forms.Label
        Me.cmdSelectHote = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.lblQuantiteFactures = New System.Windows.Forms.Label
        Me.lblTitreQuantiteFactures = New System.Windows.Forms.Label
        Me.chkAnomalieCarteOubliee = New System.Windows.Forms.CheckBox
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtRepas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cptBorne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(144, 8)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(280, 33)
        Me.lblTexte.TabIndex = 0
        Me.lblTexte.Text = "Cet outil permet de déplacer des repas d'une carte passe vers des Convives."
        '
        'cboUsage
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance1
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(196, 250)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(159, 23)
        Me.cboUsage.TabIndex = 4
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(298, 428)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 8
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Enabled = False
        Me.cmdOk.Location = New System.Drawing.Point(191, 423)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 7
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(147, 54)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(267, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'imgEtape2
        '
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(154, 170)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 0
        '
        'lblTitreEtape3
        '
        Me.lblTitreEtape3.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape3.Location = New System.Drawing.Point(193, 231)
        Me.lblTitreEtape3.Name = "lblTitreEtape3"
        Me.lblTitreEtape3.Size = New System.Drawing.Size(141, 18)
        Me.lblTitreEtape3.TabIndex = 0
        Me.lblTitreEtape3.Text = "Sélectionner le repas"
        '
        'imgEtape3
        '
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(154, 237)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 0
        '
        'imgEtape1
        '
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(154, 103)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 0
        '
        'lblTitreEtape2
        '
        Me.lblTitreEtape2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape2.Location = New System.Drawing.Point(193, 165)
        Me.lblTitreEtape2.Name = "lblTitreEtape2"
        Me.lblTitreEtape2.Size = New System.Drawing.Size(246, 18)
        Me.lblTitreEtape2.TabIndex = 0
        Me.lblTitreEtape2.Text = "Sélectionner la date du repas concerné"
        '
        'cboCarte
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCarte.Appearance = Appearance2
        Me.cboCarte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCarte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCarte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboCarte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCarte.Location = New System.Drawing.Point(196, 122)
        Me.cboCarte.Name = "cboCarte"
        Me.cboCarte.Size = New System.Drawing.Size(159, 23)
        Me.cboCarte.TabIndex = 2
        '
        'lblTitreEtape1
        '
        Me.lblTitreEtape1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape1.Location = New System.Drawing.Point(193, 103)
        Me.lblTitreEtape1.Name = "lblTitreEtape1"
        Me.lblTitreEtape1.Size = New System.Drawing.Size(195, 18)
        Me.lblTitreEtape1.TabIndex = 0
        Me.lblTitreEtape1.Text = "Sélectionner la carte passe"
        '
        'imgEtape4
        '
        Me.imgEtape4.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape4.Image = CType(resources.GetObject("imgEtape4.Image"), Object)
        Me.imgEtape4.Location = New System.Drawing.Point(154, 325)
        Me.imgEtape4.Name = "imgEtape4"
        Me.imgEtape4.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape4.TabIndex = 0
        '
        'lblTitreQuantitePass
        '
        Me.lblTitreQuantitePass.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreQuantitePass.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreQuantitePass.Location = New System.Drawing.Point(193, 279)
        Me.lblTitreQuantitePass.Name = "lblTitreQuantitePass"
        Me.lblTitreQuantitePass.Size = New System.Drawing.Size(183, 16)
        Me.lblTitreQuantitePass.TabIndex = 0
        Me.lblTitreQuantitePass.Text = "Quantité de repas concernés"
        '
        'lblQuantitePass
        '
        Me.lblQuantitePass.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblQuantitePass.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQuantitePass.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantitePass.Location = New System.Drawing.Point(374, 277)
        Me.lblQuantitePass.Name = "lblQuantitePass"
        Me.lblQuantitePass.Size = New System.Drawing.Size(60, 18)
        Me.lblQuantitePass.TabIndex = 0
        Me.lblQuantitePass.Text = "0"
        Me.lblQuantitePass.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitreQuantiteHote
        '
        Me.lblTitreQuantiteHote.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreQuantiteHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreQuantiteHote.Location = New System.Drawing.Point(193, 369)
        Me.lblTitreQuantiteHote.Name = "lblTitreQuantiteHote"
        Me.lblTitreQuantiteHote.Size = New System.Drawing.Size(193, 16)
        Me.lblTitreQuantiteHote.TabIndex = 0
        Me.lblTitreQuantiteHote.Text = "Quantité de repas à transférer"
        '
        'lblQuantiteHote
        '
        Me.lblQuantiteHote.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblQuantiteHote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQuantiteHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantiteHote.Location = New System.Drawing.Point(374, 367)
        Me.lblQuantiteHote.Name = "lblQuantiteHote"
        Me.lblQuantiteHote.Size = New System.Drawing.Size(60, 18)
        Me.lblQuantiteHote.TabIndex = 0
        Me.lblQuantiteHote.Text = "0"
        Me.lblQuantiteHote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dtRepas
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtRepas.Appearance = Appearance3
        Me.dtRepas.Location = New System.Drawing.Point(196, 184)
        Me.dtRepas.Name = "dtRepas"
        Me.dtRepas.Size = New System.Drawing.Size(159, 22)
        Me.dtRepas.TabIndex = 3
        '
        'cptBorne
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptBorne.Appearance = Appearance4
        Me.cptBorne.Location = New System.Drawing.Point(374, 250)
        Me.cptBorne.MaskInput = "nnn"
        Me.cptBorne.MaxValue = 100
        Me.cptBorne.MinValue = 0
        Me.cptBorne.Name = "cptBorne"
        Me.cptBorne.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptBorne.Size = New System.Drawing.Size(60, 22)
        Me.cptBorne.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptBorne.TabIndex = 5
        '
        'lblTitreBorne
        '
        Me.lblTitreBorne.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreBorne.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBorne.Location = New System.Drawing.Point(374, 231)
        Me.lblTitreBorne.Name = "lblTitreBorne"
        Me.lblTitreBorne.Size = New System.Drawing.Size(53, 18)
        Me.lblTitreBorne.TabIndex = 0
        Me.lblTitreBorne.Text = "Borne"
        '
        'cmdSelectHote
        '
        Me.cmdSelectHote.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectHote.Location = New System.Drawing.Point(196, 325)
        Me.cmdSelectHote.Name = "cmdSelectHote"
        Me.cmdSelectHote.SetText = "Sélectionner les Hôtes"
        Me.cmdSelectHote.Size = New System.Drawing.Size(238, 40)
        Me.cmdSelectHote.TabIndex = 6
        '
        'lblQuantiteFactures
        '
        Me.lblQuantiteFactures.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblQuantiteFactures.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQuantiteFactures.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantiteFactures.ForeColor = System.Drawing.Color.Red
        Me.lblQuantiteFactures.Location = New System.Drawing.Point(374, 299)
        Me.lblQuantiteFactures.Name = "lblQuantiteFactures"
        Me.lblQuantiteFactures.Size = New System.Drawing.Size(60, 18)
        Me.lblQuantiteFactures.TabIndex = 10
        Me.lblQuantiteFactures.Text = "0"
        Me.lblQuantiteFactures.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblQuantiteFactures.Visible = False
        '
        'lblTitreQuantiteFactures
        '
        Me.lblTitreQuantiteFactures.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreQuantiteFactures.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreQuantiteFactures.ForeColor = System.Drawing.Color.Red
        Me.lblTitreQuantiteFactures.Location = New System.Drawing.Point(161, 301)
        Me.lblTitreQuantiteFactures.Name = "lblTitreQuantiteFactures"
        Me.lblTitreQuantiteFactures.Size = New System.Drawing.Size(208, 16)
        Me.lblTitreQuantiteFactures.TabIndex = 9
        Me.lblTitreQuantiteFactures.Text = "Non tranférables car déjà facturés"
        Me.lblTitreQuantiteFactures.Visible = False
        '
        'chkAnomalieCarteOubliee
        '
        Me.chkAnomalieCarteOubliee.AutoSize = True
        Me.chkAnomalieCarteOubliee.Checked = True
        Me.chkAnomalieCarteOubliee.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnomalieCarteOubliee.Location = New System.Drawing.Point(196, 392)
        Me.chkAnomalieCarteOubliee.Name = "chkAnomalieCarteOubliee"
        Me.chkAnomalieCarteOubliee.Size = New System.Drawing.Size(232, 17)
        Me.chkAnomalieCarteOubliee.TabIndex = 11
        Me.chkAnomalieCarteOubliee.Text = "Traiter ces repas en ""Carte oubliée"""
        Me.chkAnomalieCarteOubliee.UseVisualStyleBackColor = True
        '
        'frmTransfertRepas
        '
        Me.ClientSize = New System.Drawing.Size(456, 474)
        Me.Controls.Add(Me.chkAnomalieCarteOubliee)
        Me.Controls.Add(Me.lblQuantiteFactures)
        Me.Controls.Add(Me.lblTitreQuantiteFactures)
        Me.Controls.Add(Me.cmdSelectHote)
        Me.Controls.Add(Me.cptBorne)
        Me.Controls.Add(Me.lblQuantiteHote)
        Me.Controls.Add(Me.lblQuantitePass)
        Me.Controls.Add(Me.lblTitreQuantiteHote)
        Me.Controls.Add(Me.lblTitreQuantitePass)
        Me.Controls.Add(Me.cboCarte)
        Me.Controls.Add(Me.cboUsage)
        Me.Controls.Add(Me.dtRepas)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cboEtab)
        Me.Controls.Add(Me.imgEtape2)
        Me.Controls.Add(Me.lblTitreBorne)
        Me.Controls.Add(Me.lblTitreEtape3)
        Me.Controls.Add(Me.imgEtape3)
        Me.Controls.Add(Me.imgEtape4)
        Me.Controls.Add(Me.imgEtape1)
        Me.Controls.Add(Me.lblTitreEtape1)
        Me.Controls.Add(Me.lblTitreEtape2)
        Me.Controls.Add(Me.lblTexte)
        Me.KeyPreview = True
        Me.Name = "frmTransfertRepas"
        Me.Text = "Transfert de repas"
        Me.Titre = "Transfert de repas"
        Me.Controls.SetChildIndex(Me.lblTexte, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtape2, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtape1, 0)
        Me.Controls.SetChildIndex(Me.imgEtape1, 0)
        Me.Controls.SetChildIndex(Me.imgEtape4, 0)
        Me.Controls.SetChildIndex(Me.imgEtape3, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtape3, 0)
        Me.Controls.SetChildIndex(Me.lblTitreBorne, 0)
        Me.Controls.SetChildIndex(Me.imgEtape2, 0)
        Me.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.dtRepas, 0)
        Me.Controls.SetChildIndex(Me.cboUsage, 0)
        Me.Controls.SetChildIndex(Me.cboCarte, 0)
        Me.Controls.SetChildIndex(Me.lblTitreQuantitePass, 0)
        Me.Controls.SetChildIndex(Me.lblTitreQuantiteHote, 0)
        Me.Controls.SetChildIndex(Me.lblQuantitePass, 0)
        Me.Controls.SetChildIndex(Me.lblQuantiteHote, 0)
        Me.Controls.SetChildIndex(Me.cptBorne, 0)
        Me.Controls.SetChildIndex(Me.cmdSelectHote, 0)
        Me.Controls.SetChildIndex(Me.lblTitreQuantiteFactures, 0)
        Me.Controls.SetChildIndex(Me.lblQuantiteFactures, 0)
        Me.Controls.SetChildIndex(Me.chkAnomalieCarteOubliee, 0)
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtRepas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptBorne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreEtape3 As System.Windows.Forms.Label
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreEtape2 As System.Windows.Forms.Label
    Friend WithEvents cboCarte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreEtape1 As System.Windows.Forms.Label
    Friend WithEvents imgEtape4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreQuantitePass As System.Windows.Forms.Label
    Friend WithEvents lblQuantitePass As System.Windows.Forms.Label
    Friend WithEvents lblTitreQuantiteHote As System.Windows.Forms.Label
    Friend WithEvents lblQuantiteHote As System.Windows.Forms.Label
    Friend WithEvents dtRepas As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cptBorne As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreBorne As System.Windows.Forms.Label
    Friend WithEvents cmdSelectHote As VELRELIA.ControlsLook.TS_BoutonSelection
    Friend WithEvents lblQuantiteFactures As System.Windows.Forms.Label
    Friend WithEvents lblTitreQuantiteFactures As System.Windows.Forms.Label
    Friend WithEvents chkAnomalieCarteOubliee As System.Windows.Forms.CheckBox
End Class
