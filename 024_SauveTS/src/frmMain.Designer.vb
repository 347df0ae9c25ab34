<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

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
        Dim BackColorOption_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim BackColorOption_2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorBoutonOption_CheminSave As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim BackColorOption_CheminRestore As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorBoutonOption_CheminRestore As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appear As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appear_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblTitreIpServerBDD = New System.Windows.Forms.Label
        Me.txtIpServerBDD = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtCheminSave = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtCheminRestore = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtPortServer = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblDateFichier = New System.Windows.Forms.Label
        Me.cmdRestore = New System.Windows.Forms.Button
        Me.lblLibDate = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.lblTitreCheminLocal = New System.Windows.Forms.Label
        Me.cmdFermer = New System.Windows.Forms.Button
        Me.lblTitreRechercher = New System.Windows.Forms.Label
        Me.imgOptions = New System.Windows.Forms.PictureBox
        Me.cmdPlanifier = New System.Windows.Forms.Button
        Me.cmdSaveError = New System.Windows.Forms.Button
        Me.lblLogFile = New System.Windows.Forms.Label
        Me.cmdDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente = New System.Windows.Forms.Button
        CType(Me.txtCheminSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheminRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.imgOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitreIpServerBDD
        '
        Me.lblTitreIpServerBDD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitreIpServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIpServerBDD.Location = New System.Drawing.Point(18, 27)
        Me.lblTitreIpServerBDD.Name = "lblTitreIpServerBDD"
        Me.lblTitreIpServerBDD.Size = New System.Drawing.Size(71, 17)
        Me.lblTitreIpServerBDD.TabIndex = 133
        Me.lblTitreIpServerBDD.Text = "Adresse IP"
        '
        'txtIpServerBDD
        '
        BackColorOption_1.BackColor = System.Drawing.SystemColors.Window
        BackColorOption_1.BackColorDisabled = System.Drawing.SystemColors.Window
        BackColorOption_1.FontData.Name = "Verdana"
        BackColorOption_1.ForeColor = System.Drawing.SystemColors.WindowText
        BackColorOption_1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        BackColorOption_1.TextHAlignAsString = "Right"
        Me.txtIpServerBDD.Appearance = BackColorOption_1
        Me.txtIpServerBDD.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
        Me.txtIpServerBDD.InputMask = "#99.#99.#99.#99"
        Me.txtIpServerBDD.Location = New System.Drawing.Point(95, 23)
        Me.txtIpServerBDD.Name = "txtIpServerBDD"
        Me.txtIpServerBDD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtIpServerBDD.Size = New System.Drawing.Size(111, 21)
        Me.txtIpServerBDD.TabIndex = 3
        Me.txtIpServerBDD.Text = "127.0.0.1"
        '
        'txtCheminSave
        '
        BackColorOption_2.BackColor = System.Drawing.SystemColors.Window
        BackColorOption_2.BackColorDisabled = System.Drawing.SystemColors.Window
        BackColorOption_2.ForeColor = System.Drawing.SystemColors.WindowText
        BackColorOption_2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        BackColorOption_2.TextTrimming = Infragistics.Win.TextTrimming.EllipsisPath
        Me.txtCheminSave.Appearance = BackColorOption_2
        Me.txtCheminSave.BackColor = System.Drawing.SystemColors.Window
        EditorBoutonOption_CheminSave.AccessibleDescription = "Parcourrir"
        EditorBoutonOption_CheminSave.AccessibleName = "Parcourrir"
        EditorBoutonOption_CheminSave.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        EditorBoutonOption_CheminSave.Text = "..."
        Me.txtCheminSave.ButtonsRight.Add(EditorBoutonOption_CheminSave)
        Me.txtCheminSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminSave.Location = New System.Drawing.Point(83, 35)
        Me.txtCheminSave.Name = "txtCheminSave"
        Me.txtCheminSave.ReadOnly = True
        Me.txtCheminSave.Size = New System.Drawing.Size(216, 22)
        Me.txtCheminSave.TabIndex = 1
        '
        'txtCheminRestore
        '
        BackColorOption_CheminRestore.BackColor = System.Drawing.SystemColors.Window
        BackColorOption_CheminRestore.BackColorDisabled = System.Drawing.SystemColors.Window
        BackColorOption_CheminRestore.ForeColor = System.Drawing.SystemColors.WindowText
        BackColorOption_CheminRestore.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        BackColorOption_CheminRestore.TextTrimming = Infragistics.Win.TextTrimming.EllipsisPath
        Me.txtCheminRestore.Appearance = BackColorOption_CheminRestore
        Me.txtCheminRestore.BackColor = System.Drawing.SystemColors.Window
        EditorBoutonOption_CheminRestore.AccessibleDescription = "Parcourrir"
        EditorBoutonOption_CheminRestore.AccessibleName = "Parcourrir"
        EditorBoutonOption_CheminRestore.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        EditorBoutonOption_CheminRestore.Text = "..."
        Me.txtCheminRestore.ButtonsRight.Add(EditorBoutonOption_CheminRestore)
        Me.txtCheminRestore.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminRestore.Location = New System.Drawing.Point(83, 33)
        Me.txtCheminRestore.Name = "txtCheminRestore"
        Me.txtCheminRestore.ReadOnly = True
        Me.txtCheminRestore.Size = New System.Drawing.Size(216, 22)
        Me.txtCheminRestore.TabIndex = 6
        '
        'txtMessage
        '
        Me.txtMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMessage.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(612, 54)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMessage.Size = New System.Drawing.Size(340, 220)
        Me.txtMessage.TabIndex = 125
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlMain.Controls.Add(Me.GroupBox3)
        Me.pnlMain.Controls.Add(Me.GroupBox2)
        Me.pnlMain.Controls.Add(Me.GroupBox1)
        Me.pnlMain.Controls.Add(Me.cmdFermer)
        Me.pnlMain.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlMain.Location = New System.Drawing.Point(151, 6)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(449, 283)
        Me.pnlMain.TabIndex = 118
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtPortServer)
        Me.GroupBox3.Controls.Add(Me.lblTitreIpServerBDD)
        Me.GroupBox3.Controls.Add(Me.txtIpServerBDD)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(310, 60)
        Me.GroupBox3.TabIndex = 174
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Serveur"
        '
        'txtPortServer
        '
        Appear.BackColor = System.Drawing.SystemColors.Window
        Appear.BackColorDisabled = System.Drawing.SystemColors.Window
        Appear.FontData.Name = "Verdana"
        Appear.ForeColor = System.Drawing.SystemColors.WindowText
        Appear.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appear.TextHAlignAsString = "Right"
        Me.txtPortServer.Appearance = Appear
        Me.txtPortServer.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
        Me.txtPortServer.InputMask = "9999"
        Me.txtPortServer.Location = New System.Drawing.Point(212, 23)
        Me.txtPortServer.Name = "txtPortServer"
        Me.txtPortServer.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtPortServer.Size = New System.Drawing.Size(56, 21)
        Me.txtPortServer.TabIndex = 175
        Me.txtPortServer.Text = "5432"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdRestoreRechercherSauvegardeLaPlusRecente)
        Me.GroupBox2.Controls.Add(Me.txtCheminRestore)
        Me.GroupBox2.Controls.Add(Me.lblDateFichier)
        Me.GroupBox2.Controls.Add(Me.cmdRestore)
        Me.GroupBox2.Controls.Add(Me.lblLibDate)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(5, 186)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(426, 81)
        Me.GroupBox2.TabIndex = 173
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Restauration"
        '
        'lblDateFichier
        '
        Me.lblDateFichier.BackColor = System.Drawing.Color.Transparent
        Me.lblDateFichier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateFichier.Location = New System.Drawing.Point(111, 58)
        Me.lblDateFichier.Name = "lblDateFichier"
        Me.lblDateFichier.Size = New System.Drawing.Size(204, 16)
        Me.lblDateFichier.TabIndex = 166
        '
        'cmdRestore
        '
        Me.cmdRestore.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdRestore.Enabled = False
        Me.cmdRestore.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestore.ForeColor = System.Drawing.Color.Black
        Me.cmdRestore.Image = CType(resources.GetObject("cmdRestore.Image"), System.Drawing.Image)
        Me.cmdRestore.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRestore.Location = New System.Drawing.Point(314, 29)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Size = New System.Drawing.Size(98, 28)
        Me.cmdRestore.TabIndex = 170
        Me.cmdRestore.Text = "&Restaurer"
        Me.cmdRestore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRestore.UseVisualStyleBackColor = False
        '
        'lblLibDate
        '
        Me.lblLibDate.AutoSize = True
        Me.lblLibDate.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLibDate.ForeColor = System.Drawing.Color.Black
        Me.lblLibDate.Location = New System.Drawing.Point(80, 58)
        Me.lblLibDate.Name = "lblLibDate"
        Me.lblLibDate.Size = New System.Drawing.Size(34, 13)
        Me.lblLibDate.TabIndex = 0
        Me.lblLibDate.Text = "du : "
        Me.lblLibDate.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdSave)
        Me.GroupBox1.Controls.Add(Me.lblTitreCheminLocal)
        Me.GroupBox1.Controls.Add(Me.txtCheminSave)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.ForestGreen
        Me.GroupBox1.Location = New System.Drawing.Point(5, 81)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 81)
        Me.GroupBox1.TabIndex = 173
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sauvegarde"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSave.Enabled = False
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Black
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(314, 32)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(98, 28)
        Me.cmdSave.TabIndex = 170
        Me.cmdSave.Text = "&Sauvegarder"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'lblTitreCheminLocal
        '
        Me.lblTitreCheminLocal.AutoSize = True
        Me.lblTitreCheminLocal.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCheminLocal.ForeColor = System.Drawing.Color.Black
        Me.lblTitreCheminLocal.Location = New System.Drawing.Point(6, 40)
        Me.lblTitreCheminLocal.Name = "lblTitreCheminLocal"
        Me.lblTitreCheminLocal.Size = New System.Drawing.Size(71, 13)
        Me.lblTitreCheminLocal.TabIndex = 0
        Me.lblTitreCheminLocal.Text = "Destination"
        '
        'cmdFermer
        '
        Me.cmdFermer.Image = CType(resources.GetObject("cmdFermer.Image"), System.Drawing.Image)
        Me.cmdFermer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFermer.Location = New System.Drawing.Point(319, 33)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(98, 28)
        Me.cmdFermer.TabIndex = 170
        Me.cmdFermer.Text = "&Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'lblTitreRechercher
        '
        Me.lblTitreRechercher.BackColor = System.Drawing.Color.LightSlateGray
        Me.lblTitreRechercher.Font = New System.Drawing.Font("Verdana", 14.0!)
        Me.lblTitreRechercher.ForeColor = System.Drawing.Color.White
        Me.lblTitreRechercher.Location = New System.Drawing.Point(-3, -1)
        Me.lblTitreRechercher.Name = "lblTitreRechercher"
        Me.lblTitreRechercher.Size = New System.Drawing.Size(143, 321)
        Me.lblTitreRechercher.TabIndex = 139
        Me.lblTitreRechercher.Text = "Sauvegarde Restauration"
        Me.lblTitreRechercher.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgOptions
        '
        Me.imgOptions.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgOptions.ErrorImage = Nothing
        Me.imgOptions.Image = CType(resources.GetObject("imgOptions.Image"), System.Drawing.Image)
        Me.imgOptions.Location = New System.Drawing.Point(5, 68)
        Me.imgOptions.Name = "imgOptions"
        Me.imgOptions.Size = New System.Drawing.Size(128, 169)
        Me.imgOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgOptions.TabIndex = 140
        Me.imgOptions.TabStop = False
        '
        'cmdPlanifier
        '
        Me.cmdPlanifier.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlanifier.Image = CType(resources.GetObject("cmdPlanifier.Image"), System.Drawing.Image)
        Me.cmdPlanifier.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPlanifier.Location = New System.Drawing.Point(612, 279)
        Me.cmdPlanifier.Name = "cmdPlanifier"
        Me.cmdPlanifier.Size = New System.Drawing.Size(141, 28)
        Me.cmdPlanifier.TabIndex = 170
        Me.cmdPlanifier.Text = "&Planifier Sauvegardes"
        Me.cmdPlanifier.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPlanifier.UseVisualStyleBackColor = True
        '
        'cmdSaveError
        '
        Me.cmdSaveError.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveError.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSaveError.Location = New System.Drawing.Point(826, 279)
        Me.cmdSaveError.Name = "cmdSaveError"
        Me.cmdSaveError.Size = New System.Drawing.Size(111, 28)
        Me.cmdSaveError.TabIndex = 170
        Me.cmdSaveError.Text = "&Enregistrer rapport"
        Me.cmdSaveError.UseVisualStyleBackColor = True
        '
        'lblLogFile
        '
        Me.lblLogFile.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogFile.Location = New System.Drawing.Point(613, 5)
        Me.lblLogFile.Name = "lblLogFile"
        Me.lblLogFile.Size = New System.Drawing.Size(321, 47)
        Me.lblLogFile.TabIndex = 172
        '
        'cmdDetail
        '
        Appear_1.FontData.Name = "Tahoma"
        Appear_1.TextHAlignAsString = "Center"
        Me.cmdDetail.Appearance = Appear_1
        Me.cmdDetail.Location = New System.Drawing.Point(490, 279)
        Me.cmdDetail.Name = "cmdDetail"
        Me.cmdDetail.Size = New System.Drawing.Size(78, 28)
        Me.cmdDetail.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.cmdDetail.TabIndex = 174
        Me.cmdDetail.Text = "Détails  >>"
        '
        'cmdRestoreRechercherSauvegardeLaPlusRecente
        '
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.ForeColor = System.Drawing.Color.Black
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.Image = CType(resources.GetObject("cmdRestoreRechercherSauvegardeLaPlusRecente.Image"), System.Drawing.Image)
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.Location = New System.Drawing.Point(138, -1)
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.Name = "cmdRestoreRechercherSauvegardeLaPlusRecente"
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.Size = New System.Drawing.Size(274, 28)
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.TabIndex = 175
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.Text = "Rechercher la sauvegarde la plus récente"
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRestoreRechercherSauvegardeLaPlusRecente.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(967, 315)
        Me.Controls.Add(Me.cmdDetail)
        Me.Controls.Add(Me.lblLogFile)
        Me.Controls.Add(Me.cmdSaveError)
        Me.Controls.Add(Me.cmdPlanifier)
        Me.Controls.Add(Me.imgOptions)
        Me.Controls.Add(Me.lblTitreRechercher)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.pnlMain)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sauvegarde LorbeVo"
        CType(Me.txtCheminSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheminRestore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.imgOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtIpServerBDD As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreIpServerBDD As System.Windows.Forms.Label
    Friend WithEvents txtCheminSave As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCheminRestore As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblDateFichier As System.Windows.Forms.Label
    Friend WithEvents lblTitreRechercher As System.Windows.Forms.Label
    Friend WithEvents imgOptions As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents cmdRestore As System.Windows.Forms.Button
    Friend WithEvents cmdPlanifier As System.Windows.Forms.Button
    Friend WithEvents cmdSaveError As System.Windows.Forms.Button
    Friend WithEvents lblLogFile As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreCheminLocal As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblLibDate As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDetail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtPortServer As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents cmdRestoreRechercherSauvegardeLaPlusRecente As System.Windows.Forms.Button
End Class
