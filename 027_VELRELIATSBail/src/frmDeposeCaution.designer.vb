<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeposeCaution
    Inherits VELRELIA.Forms.PopupTS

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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeposeCaution))
        Me.txtMontant = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreLieuCompens = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreEtabPayeur = New Infragistics.Win.Misc.UltraLabel
        Me.txtDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreMoyPaiement = New Infragistics.Win.Misc.UltraLabel
        Me.cboEtabPayeur = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreMontant = New Infragistics.Win.Misc.UltraLabel
        Me.cboLieuCompens = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreDetail = New Infragistics.Win.Misc.UltraLabel
        Me.cboMoyPaiement = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ErrProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEtabPayeur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLieuCompens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMontant
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMontant.Appearance = Appearance1
        Me.txtMontant.FormatString = ""
        Me.txtMontant.Location = New System.Drawing.Point(165, 39)
        Me.txtMontant.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtMontant.MaskInput = "{LOC}-nnnnn.nn"
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.txtMontant.Size = New System.Drawing.Size(169, 22)
        Me.txtMontant.TabIndex = 0
        Me.txtMontant.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'lblTitreLieuCompens
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreLieuCompens.Appearance = Appearance9
        Me.lblTitreLieuCompens.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLieuCompens.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreLieuCompens.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLieuCompens.Location = New System.Drawing.Point(17, 125)
        Me.lblTitreLieuCompens.Name = "lblTitreLieuCompens"
        Me.lblTitreLieuCompens.Size = New System.Drawing.Size(130, 16)
        Me.lblTitreLieuCompens.TabIndex = 0
        Me.lblTitreLieuCompens.Text = "Lieu de compensation"
        '
        'lblTitreEtabPayeur
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreEtabPayeur.Appearance = Appearance7
        Me.lblTitreEtabPayeur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtabPayeur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtabPayeur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabPayeur.Location = New System.Drawing.Point(17, 104)
        Me.lblTitreEtabPayeur.Name = "lblTitreEtabPayeur"
        Me.lblTitreEtabPayeur.Size = New System.Drawing.Size(112, 16)
        Me.lblTitreEtabPayeur.TabIndex = 0
        Me.lblTitreEtabPayeur.Text = "Etab. payeur"
        '
        'txtDetail
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDetail.Appearance = Appearance2
        Me.txtDetail.BackColor = System.Drawing.SystemColors.Window
        Me.txtDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDetail.Location = New System.Drawing.Point(165, 142)
        Me.txtDetail.MaxLength = 50
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.Size = New System.Drawing.Size(169, 22)
        Me.txtDetail.TabIndex = 4
        '
        'lblTitreMoyPaiement
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreMoyPaiement.Appearance = Appearance8
        Me.lblTitreMoyPaiement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMoyPaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMoyPaiement.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMoyPaiement.Location = New System.Drawing.Point(17, 81)
        Me.lblTitreMoyPaiement.Name = "lblTitreMoyPaiement"
        Me.lblTitreMoyPaiement.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMoyPaiement.TabIndex = 0
        Me.lblTitreMoyPaiement.Text = "Mode de paiement"
        '
        'cboEtabPayeur
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEtabPayeur.Appearance = Appearance3
        Me.cboEtabPayeur.AutoComplete = True
        EditorButton1.Text = "..."
        EditorButton1.Visible = False
        Me.cboEtabPayeur.ButtonsRight.Add(EditorButton1)
        Me.cboEtabPayeur.HasMRUList = True
        Me.cboEtabPayeur.Location = New System.Drawing.Point(165, 100)
        Me.cboEtabPayeur.MaxDropDownItems = 30
        Me.cboEtabPayeur.MaxLength = 30
        Me.cboEtabPayeur.MaxMRUItems = 3
        Me.cboEtabPayeur.Name = "cboEtabPayeur"
        Me.cboEtabPayeur.Size = New System.Drawing.Size(169, 22)
        Me.cboEtabPayeur.TabIndex = 2
        '
        'lblTitreMontant
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreMontant.Appearance = Appearance12
        Me.lblTitreMontant.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMontant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMontant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMontant.Location = New System.Drawing.Point(17, 43)
        Me.lblTitreMontant.Name = "lblTitreMontant"
        Me.lblTitreMontant.Size = New System.Drawing.Size(116, 16)
        Me.lblTitreMontant.TabIndex = 0
        Me.lblTitreMontant.Text = "Montant"
        '
        'cboLieuCompens
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLieuCompens.Appearance = Appearance13
        Me.cboLieuCompens.AutoComplete = True
        EditorButton2.Text = "..."
        EditorButton2.Visible = False
        Me.cboLieuCompens.ButtonsRight.Add(EditorButton2)
        Me.cboLieuCompens.HasMRUList = True
        Me.cboLieuCompens.Location = New System.Drawing.Point(165, 121)
        Me.cboLieuCompens.MaxDropDownItems = 30
        Me.cboLieuCompens.MaxLength = 30
        Me.cboLieuCompens.MaxMRUItems = 3
        Me.cboLieuCompens.Name = "cboLieuCompens"
        Me.cboLieuCompens.Size = New System.Drawing.Size(169, 22)
        Me.cboLieuCompens.TabIndex = 3
        '
        'lblTitreDetail
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreDetail.Appearance = Appearance6
        Me.lblTitreDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDetail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDetail.Location = New System.Drawing.Point(17, 146)
        Me.lblTitreDetail.Name = "lblTitreDetail"
        Me.lblTitreDetail.Size = New System.Drawing.Size(76, 16)
        Me.lblTitreDetail.TabIndex = 0
        Me.lblTitreDetail.Text = "Libellé"
        '
        'cboMoyPaiement
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMoyPaiement.Appearance = Appearance4
        EditorButton3.Text = "..."
        EditorButton3.Visible = False
        Me.cboMoyPaiement.ButtonsRight.Add(EditorButton3)
        Me.cboMoyPaiement.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMoyPaiement.HasMRUList = True
        Me.cboMoyPaiement.Location = New System.Drawing.Point(165, 79)
        Me.cboMoyPaiement.MaxDropDownItems = 30
        Me.cboMoyPaiement.MaxLength = 30
        Me.cboMoyPaiement.MaxMRUItems = 3
        Me.cboMoyPaiement.Name = "cboMoyPaiement"
        Me.cboMoyPaiement.Size = New System.Drawing.Size(169, 22)
        Me.cboMoyPaiement.TabIndex = 1
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(357, 259)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 2
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(255, 253)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 33)
        Me.cmdOk.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtMontant)
        Me.GroupBox1.Controls.Add(Me.lblTitreLieuCompens)
        Me.GroupBox1.Controls.Add(Me.lblTitreEtabPayeur)
        Me.GroupBox1.Controls.Add(Me.cboMoyPaiement)
        Me.GroupBox1.Controls.Add(Me.txtDetail)
        Me.GroupBox1.Controls.Add(Me.lblTitreDetail)
        Me.GroupBox1.Controls.Add(Me.lblTitreMoyPaiement)
        Me.GroupBox1.Controls.Add(Me.cboLieuCompens)
        Me.GroupBox1.Controls.Add(Me.cboEtabPayeur)
        Me.GroupBox1.Controls.Add(Me.lblTitreMontant)
        Me.GroupBox1.Location = New System.Drawing.Point(170, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(377, 188)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Appliquer à la sélection"
        '
        'ErrProvider
        '
        Me.ErrProvider.ContainerControl = Me
        '
        'frmDeposeCaution
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(559, 321)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.Name = "frmDeposeCaution"
        Me.Text = "Déposer une caution"
        Me.Titre = "Déposer une caution"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEtabPayeur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLieuCompens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMoyPaiement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreLieuCompens As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEtabPayeur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMoyPaiement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMontant As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreDetail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ErrProvider As System.Windows.Forms.ErrorProvider
    Private WithEvents txtMontant As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Private WithEvents txtDetail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private WithEvents cboEtabPayeur As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents cboLieuCompens As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents cboMoyPaiement As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
