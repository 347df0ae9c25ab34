<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiskTGInfo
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
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiskTGInfo))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.dtDateComp = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateCompensation = New Infragistics.Win.Misc.UltraLabel
        Me.chkEditionAlpha = New System.Windows.Forms.CheckBox
        Me.chkEditionBordereau = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdEditerRTFVisa = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.lblTitreDateSeance = New Infragistics.Win.Misc.UltraLabel
        Me.dtDateSeance = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.pnlDateSeance = New System.Windows.Forms.Panel
        Me.lblTitreFormat = New Infragistics.Win.Misc.UltraLabel
        Me.grpFichier = New System.Windows.Forms.GroupBox
        Me.pnlReference2 = New System.Windows.Forms.Panel
        Me.lblReference2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblReference2Taille = New System.Windows.Forms.Label
        Me.txtReference2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblLibelleReleveBanqueTaille = New System.Windows.Forms.Label
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblEtab = New Infragistics.Win.Misc.UltraLabel
        Me.cboFormat = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.chkCompresserZip = New System.Windows.Forms.CheckBox
        Me.txtLibelleReleveBanque = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblReference1 = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgInfoDateCompensation = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        CType(Me.dtDateComp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dtDateSeance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDateSeance.SuspendLayout()
        Me.grpFichier.SuspendLayout()
        Me.pnlReference2.SuspendLayout()
        CType(Me.txtReference2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLibelleReleveBanque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtDateComp
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateComp.Appearance = Appearance5
        Me.dtDateComp.Location = New System.Drawing.Point(434, 36)
        Me.dtDateComp.Name = "dtDateComp"
        Me.dtDateComp.Size = New System.Drawing.Size(98, 22)
        Me.dtDateComp.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.dtDateComp, resources.GetString("dtDateComp.ToolTip"))
        '
        'lblTitreDateCompensation
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreDateCompensation.Appearance = Appearance2
        Me.lblTitreDateCompensation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateCompensation.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateCompensation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateCompensation.Location = New System.Drawing.Point(162, 40)
        Me.lblTitreDateCompensation.Name = "lblTitreDateCompensation"
        Me.lblTitreDateCompensation.Size = New System.Drawing.Size(266, 16)
        Me.lblTitreDateCompensation.TabIndex = 1
        Me.lblTitreDateCompensation.Text = "lblTitreDateCompensation"
        Me.ToolTip1.SetToolTip(Me.lblTitreDateCompensation, resources.GetString("lblTitreDateCompensation.ToolTip"))
        '
        'chkEditionAlpha
        '
        Me.chkEditionAlpha.AutoSize = True
        Me.chkEditionAlpha.Location = New System.Drawing.Point(31, 25)
        Me.chkEditionAlpha.Name = "chkEditionAlpha"
        Me.chkEditionAlpha.Size = New System.Drawing.Size(129, 17)
        Me.chkEditionAlpha.TabIndex = 0
        Me.chkEditionAlpha.Text = "Liste alphabétique"
        Me.chkEditionAlpha.UseVisualStyleBackColor = True
        '
        'chkEditionBordereau
        '
        Me.chkEditionBordereau.AutoSize = True
        Me.chkEditionBordereau.Location = New System.Drawing.Point(31, 48)
        Me.chkEditionBordereau.Name = "chkEditionBordereau"
        Me.chkEditionBordereau.Size = New System.Drawing.Size(86, 17)
        Me.chkEditionBordereau.TabIndex = 1
        Me.chkEditionBordereau.Text = "Bordereau"
        Me.chkEditionBordereau.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cmdEditerRTFVisa)
        Me.GroupBox1.Controls.Add(Me.chkEditionBordereau)
        Me.GroupBox1.Controls.Add(Me.chkEditionAlpha)
        Me.GroupBox1.Location = New System.Drawing.Point(150, 323)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(481, 81)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Edition"
        '
        'cmdEditerRTFVisa
        '
        Me.cmdEditerRTFVisa.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFVisa.ForeColor = System.Drawing.Color.Black
        Me.cmdEditerRTFVisa.Location = New System.Drawing.Point(250, 25)
        Me.cmdEditerRTFVisa.MinimumSize = New System.Drawing.Size(0, 28)
        Me.cmdEditerRTFVisa.Name = "cmdEditerRTFVisa"
        Me.cmdEditerRTFVisa.SetText = "Modifier le visa"
        Me.cmdEditerRTFVisa.Size = New System.Drawing.Size(122, 35)
        Me.cmdEditerRTFVisa.TabIndex = 2
        Me.cmdEditerRTFVisa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEditerRTFVisa.UseAnchor = True
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(394, 415)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 7
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(287, 410)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 6
        '
        'lblTitreDateSeance
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreDateSeance.Appearance = Appearance1
        Me.lblTitreDateSeance.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateSeance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateSeance.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateSeance.Location = New System.Drawing.Point(12, 5)
        Me.lblTitreDateSeance.Name = "lblTitreDateSeance"
        Me.lblTitreDateSeance.Size = New System.Drawing.Size(266, 16)
        Me.lblTitreDateSeance.TabIndex = 0
        Me.lblTitreDateSeance.Text = "lblTitreDateSeance"
        Me.ToolTip1.SetToolTip(Me.lblTitreDateSeance, "Date à laquelle le fichier généré sera présenté à la Trésorerie Générale." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cette date intervient g" & _
                "énéralement entre 2 à 5 jours avant la date de compensation.")
        '
        'dtDateSeance
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateSeance.Appearance = Appearance4
        Me.dtDateSeance.Location = New System.Drawing.Point(284, 0)
        Me.dtDateSeance.Name = "dtDateSeance"
        Me.dtDateSeance.Size = New System.Drawing.Size(98, 22)
        Me.dtDateSeance.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dtDateSeance, "Date à laquelle le fichier généré sera présenté à la Trésorerie Générale." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cette date intervient g" & _
                "énéralement entre 2 à 5 jours avant la date de compensation." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'pnlDateSeance
        '
        Me.pnlDateSeance.Controls.Add(Me.dtDateSeance)
        Me.pnlDateSeance.Controls.Add(Me.lblTitreDateSeance)
        Me.pnlDateSeance.Location = New System.Drawing.Point(150, 7)
        Me.pnlDateSeance.Name = "pnlDateSeance"
        Me.pnlDateSeance.Size = New System.Drawing.Size(385, 25)
        Me.pnlDateSeance.TabIndex = 3
        Me.pnlDateSeance.Visible = False
        '
        'lblTitreFormat
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreFormat.Appearance = Appearance3
        Me.lblTitreFormat.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFormat.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreFormat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFormat.Location = New System.Drawing.Point(12, 23)
        Me.lblTitreFormat.Name = "lblTitreFormat"
        Me.lblTitreFormat.Size = New System.Drawing.Size(148, 18)
        Me.lblTitreFormat.TabIndex = 0
        Me.lblTitreFormat.Text = "Format du fichier"
        '
        'grpFichier
        '
        Me.grpFichier.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFichier.Controls.Add(Me.pnlReference2)
        Me.grpFichier.Controls.Add(Me.lblLibelleReleveBanqueTaille)
        Me.grpFichier.Controls.Add(Me.cboEtab)
        Me.grpFichier.Controls.Add(Me.lblEtab)
        Me.grpFichier.Controls.Add(Me.cboFormat)
        Me.grpFichier.Controls.Add(Me.chkCompresserZip)
        Me.grpFichier.Controls.Add(Me.txtLibelleReleveBanque)
        Me.grpFichier.Controls.Add(Me.lblReference1)
        Me.grpFichier.Controls.Add(Me.lblTitreFormat)
        Me.grpFichier.Location = New System.Drawing.Point(150, 69)
        Me.grpFichier.Name = "grpFichier"
        Me.grpFichier.Size = New System.Drawing.Size(481, 243)
        Me.grpFichier.TabIndex = 4
        Me.grpFichier.TabStop = False
        Me.grpFichier.Text = "Informations du fichier à générer"
        '
        'pnlReference2
        '
        Me.pnlReference2.Controls.Add(Me.lblReference2)
        Me.pnlReference2.Controls.Add(Me.lblReference2Taille)
        Me.pnlReference2.Controls.Add(Me.txtReference2)
        Me.pnlReference2.Location = New System.Drawing.Point(6, 129)
        Me.pnlReference2.Name = "pnlReference2"
        Me.pnlReference2.Size = New System.Drawing.Size(469, 52)
        Me.pnlReference2.TabIndex = 8
        '
        'lblReference2
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblReference2.Appearance = Appearance6
        Me.lblReference2.AutoSize = True
        Me.lblReference2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblReference2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblReference2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblReference2.Location = New System.Drawing.Point(6, 6)
        Me.lblReference2.Name = "lblReference2"
        Me.lblReference2.Size = New System.Drawing.Size(387, 15)
        Me.lblReference2.TabIndex = 7
        Me.lblReference2.Text = "Ligne 2 qui apparaîtra sur le relevé bancaire du titulaire du compte"
        '
        'lblReference2Taille
        '
        Me.lblReference2Taille.AutoSize = True
        Me.lblReference2Taille.Location = New System.Drawing.Point(382, 31)
        Me.lblReference2Taille.Name = "lblReference2Taille"
        Me.lblReference2Taille.Size = New System.Drawing.Size(82, 13)
        Me.lblReference2Taille.TabIndex = 10
        Me.lblReference2Taille.Text = "(30 car max)"
        '
        'txtReference2
        '
        Me.txtReference2.Location = New System.Drawing.Point(6, 27)
        Me.txtReference2.MaxLength = 30
        Me.txtReference2.Name = "txtReference2"
        Me.txtReference2.Size = New System.Drawing.Size(370, 22)
        Me.txtReference2.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtReference2, "Vous pouvez indiquer NOM_PRENOM (en respectant les majuscules)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pour faire appara" & _
                "ître l'identité de l'hôte correspondant au sein du" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "message de ce pa" & _
                "iement.")
        '
        'lblLibelleReleveBanqueTaille
        '
        Me.lblLibelleReleveBanqueTaille.AutoSize = True
        Me.lblLibelleReleveBanqueTaille.Location = New System.Drawing.Point(388, 105)
        Me.lblLibelleReleveBanqueTaille.Name = "lblLibelleReleveBanqueTaille"
        Me.lblLibelleReleveBanqueTaille.Size = New System.Drawing.Size(82, 13)
        Me.lblLibelleReleveBanqueTaille.TabIndex = 9
        Me.lblLibelleReleveBanqueTaille.Text = "(30 car max)"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(12, 211)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(370, 23)
        Me.cboEtab.TabIndex = 6
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblEtab
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblEtab.Appearance = Appearance7
        Me.lblEtab.AutoSize = True
        Me.lblEtab.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblEtab.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEtab.Location = New System.Drawing.Point(12, 190)
        Me.lblEtab.Name = "lblEtab"
        Me.lblEtab.Size = New System.Drawing.Size(247, 15)
        Me.lblEtab.TabIndex = 5
        Me.lblEtab.Text = "Utiliser les coordonnées de l'établissement"
        '
        'cboFormat
        '
        EditorButton1.Text = "..."
        EditorButton1.Visible = False
        Me.cboFormat.ButtonsRight.Add(EditorButton1)
        Me.cboFormat.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboFormat.Location = New System.Drawing.Point(180, 20)
        Me.cboFormat.MaxLength = 30
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(152, 22)
        Me.cboFormat.TabIndex = 1
        '
        'chkCompresserZip
        '
        Me.chkCompresserZip.AutoSize = True
        Me.chkCompresserZip.Checked = True
        Me.chkCompresserZip.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCompresserZip.Location = New System.Drawing.Point(180, 50)
        Me.chkCompresserZip.Name = "chkCompresserZip"
        Me.chkCompresserZip.Size = New System.Drawing.Size(277, 17)
        Me.chkCompresserZip.TabIndex = 2
        Me.chkCompresserZip.Text = "Compresser le fichier généré au format ZIP"
        Me.chkCompresserZip.UseVisualStyleBackColor = True
        '
        'txtLibelleReleveBanque
        '
        Me.txtLibelleReleveBanque.Location = New System.Drawing.Point(12, 101)
        Me.txtLibelleReleveBanque.MaxLength = 62
        Me.txtLibelleReleveBanque.Name = "txtLibelleReleveBanque"
        Me.txtLibelleReleveBanque.Size = New System.Drawing.Size(370, 22)
        Me.txtLibelleReleveBanque.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtLibelleReleveBanque, "Vous pouvez indiquer NOM_PRENOM (en respectant les majuscules)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pour faire appara" & _
                "ître l'identité de l'hôte correspondant au sein du" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "message de ce pa" & _
                "iement." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'lblReference1
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblReference1.Appearance = Appearance8
        Me.lblReference1.AutoSize = True
        Me.lblReference1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblReference1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblReference1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblReference1.Location = New System.Drawing.Point(12, 80)
        Me.lblReference1.Name = "lblReference1"
        Me.lblReference1.Size = New System.Drawing.Size(387, 15)
        Me.lblReference1.TabIndex = 3
        Me.lblReference1.Text = "Ligne 1 qui apparaîtra sur le relevé bancaire du titulaire du compte"
        '
        'imgInfoDateCompensation
        '
        Me.imgInfoDateCompensation.BackColor = System.Drawing.Color.Transparent
        Me.imgInfoDateCompensation.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfoDateCompensation.Image = CType(resources.GetObject("imgInfoDateCompensation.Image"), Object)
        Me.imgInfoDateCompensation.Location = New System.Drawing.Point(538, 35)
        Me.imgInfoDateCompensation.Name = "imgInfoDateCompensation"
        Me.imgInfoDateCompensation.Size = New System.Drawing.Size(25, 25)
        Me.imgInfoDateCompensation.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.imgInfoDateCompensation, resources.GetString("imgInfoDateCompensation.ToolTip"))
        '
        'frmDiskTGInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 454)
        Me.Controls.Add(Me.imgInfoDateCompensation)
        Me.Controls.Add(Me.grpFichier)
        Me.Controls.Add(Me.pnlDateSeance)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dtDateComp)
        Me.Controls.Add(Me.lblTitreDateCompensation)
        Me.Name = "frmDiskTGInfo"
        Me.Text = "Création du fichier trésor"
        Me.Titre = "Informations Trésor"
        Me.Controls.SetChildIndex(Me.lblTitreDateCompensation, 0)
        Me.Controls.SetChildIndex(Me.dtDateComp, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.pnlDateSeance, 0)
        Me.Controls.SetChildIndex(Me.grpFichier, 0)
        Me.Controls.SetChildIndex(Me.imgInfoDateCompensation, 0)
        CType(Me.dtDateComp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dtDateSeance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDateSeance.ResumeLayout(False)
        Me.pnlDateSeance.PerformLayout()
        Me.grpFichier.ResumeLayout(False)
        Me.grpFichier.PerformLayout()
        Me.pnlReference2.ResumeLayout(False)
        Me.pnlReference2.PerformLayout()
        CType(Me.txtReference2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLibelleReleveBanque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtDateComp As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateCompensation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkEditionAlpha As System.Windows.Forms.CheckBox
    Friend WithEvents chkEditionBordereau As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cmdEditerRTFVisa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents lblTitreDateSeance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDateSeance As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents pnlDateSeance As System.Windows.Forms.Panel
    Friend WithEvents lblTitreFormat As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpFichier As System.Windows.Forms.GroupBox
    Friend WithEvents txtLibelleReleveBanque As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblReference1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkCompresserZip As System.Windows.Forms.CheckBox
    Friend WithEvents cboFormat As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblEtab As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents txtReference2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblReference2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblReference2Taille As System.Windows.Forms.Label
    Friend WithEvents lblLibelleReleveBanqueTaille As System.Windows.Forms.Label
    Friend WithEvents pnlReference2 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imgInfoDateCompensation As Infragistics.Win.UltraWinEditors.UltraPictureBox
End Class
