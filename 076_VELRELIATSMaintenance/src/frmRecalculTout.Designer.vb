<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecalculTout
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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecalculTout))
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreUsage = New Infragistics.Win.Misc.UltraLabel
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.dtDateFin = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateFin = New Infragistics.Win.Misc.UltraLabel
        Me.dtDateDebut = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateDebut = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreEtab = New System.Windows.Forms.Label
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSelectHote = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.lblQuantiteHote = New System.Windows.Forms.Label
        Me.lblTitreQuantiteHote = New System.Windows.Forms.Label
        Me.chkAiderRepasResaNonConso = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateDebut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitreAppli
        '
        Me.lblTitreAppli.AutoSize = True
        Me.lblTitreAppli.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAppli.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblTitreAppli.Location = New System.Drawing.Point(166, 156)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(67, 15)
        Me.lblTitreAppli.TabIndex = 0
        Me.lblTitreAppli.Text = "Application"
        '
        'cboAppli
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance1
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(258, 148)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(163, 23)
        Me.cboAppli.TabIndex = 2
        '
        'lblTitreUsage
        '
        Me.lblTitreUsage.AutoSize = True
        Me.lblTitreUsage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreUsage.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblTitreUsage.Location = New System.Drawing.Point(166, 184)
        Me.lblTitreUsage.Name = "lblTitreUsage"
        Me.lblTitreUsage.Size = New System.Drawing.Size(39, 15)
        Me.lblTitreUsage.TabIndex = 0
        Me.lblTitreUsage.Text = "Usage"
        '
        'cboUsage
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance2
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(258, 177)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(163, 23)
        Me.cboUsage.TabIndex = 3
        '
        'dtDateFin
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateFin.Appearance = Appearance3
        Me.dtDateFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateFin.Location = New System.Drawing.Point(258, 235)
        Me.dtDateFin.Name = "dtDateFin"
        Me.dtDateFin.Size = New System.Drawing.Size(163, 22)
        Me.dtDateFin.TabIndex = 5
        '
        'lblTitreDateFin
        '
        Me.lblTitreDateFin.AutoSize = True
        Me.lblTitreDateFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateFin.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblTitreDateFin.Location = New System.Drawing.Point(166, 239)
        Me.lblTitreDateFin.Name = "lblTitreDateFin"
        Me.lblTitreDateFin.Size = New System.Drawing.Size(49, 15)
        Me.lblTitreDateFin.TabIndex = 0
        Me.lblTitreDateFin.Text = "Date fin"
        '
        'dtDateDebut
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateDebut.Appearance = Appearance4
        Me.dtDateDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateDebut.Location = New System.Drawing.Point(258, 206)
        Me.dtDateDebut.Name = "dtDateDebut"
        Me.dtDateDebut.Size = New System.Drawing.Size(163, 22)
        Me.dtDateDebut.TabIndex = 4
        '
        'lblTitreDateDebut
        '
        Me.lblTitreDateDebut.AutoSize = True
        Me.lblTitreDateDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateDebut.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblTitreDateDebut.Location = New System.Drawing.Point(166, 210)
        Me.lblTitreDateDebut.Name = "lblTitreDateDebut"
        Me.lblTitreDateDebut.Size = New System.Drawing.Size(67, 15)
        Me.lblTitreDateDebut.TabIndex = 0
        Me.lblTitreDateDebut.Text = "Date début"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(341, 351)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(94, 28)
        Me.cmdAnnuler.TabIndex = 7
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(241, 347)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(94, 32)
        Me.cmdOk.TabIndex = 6
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(258, 118)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(258, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitreEtab
        '
        Me.lblTitreEtab.AutoSize = True
        Me.lblTitreEtab.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtab.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblTitreEtab.Location = New System.Drawing.Point(166, 122)
        Me.lblTitreEtab.Name = "lblTitreEtab"
        Me.lblTitreEtab.Size = New System.Drawing.Size(86, 13)
        Me.lblTitreEtab.TabIndex = 0
        Me.lblTitreEtab.Text = "Etablissement"
        '
        'UltraPictureBox1
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance8
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = resources.GetObject("UltraPictureBox1.Image")
        Me.UltraPictureBox1.Location = New System.Drawing.Point(153, 4)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(25, 26)
        Me.UltraPictureBox1.TabIndex = 11
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(144, 15)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(414, 97)
        Me.UltraGroupBox1.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(398, 78)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'cmdSelectHote
        '
        Me.cmdSelectHote.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectHote.Location = New System.Drawing.Point(258, 279)
        Me.cmdSelectHote.Name = "cmdSelectHote"
        Me.cmdSelectHote.SetText = "Sélectionner les Hôtes"
        Me.cmdSelectHote.Size = New System.Drawing.Size(163, 39)
        Me.cmdSelectHote.TabIndex = 23
        '
        'lblQuantiteHote
        '
        Me.lblQuantiteHote.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblQuantiteHote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQuantiteHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantiteHote.Location = New System.Drawing.Point(375, 321)
        Me.lblQuantiteHote.Name = "lblQuantiteHote"
        Me.lblQuantiteHote.Size = New System.Drawing.Size(46, 18)
        Me.lblQuantiteHote.TabIndex = 22
        Me.lblQuantiteHote.Text = "0"
        Me.lblQuantiteHote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitreQuantiteHote
        '
        Me.lblTitreQuantiteHote.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreQuantiteHote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreQuantiteHote.Location = New System.Drawing.Point(258, 322)
        Me.lblTitreQuantiteHote.Name = "lblTitreQuantiteHote"
        Me.lblTitreQuantiteHote.Size = New System.Drawing.Size(115, 18)
        Me.lblTitreQuantiteHote.TabIndex = 21
        Me.lblTitreQuantiteHote.Text = "Sélection"
        Me.lblTitreQuantiteHote.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAiderRepasResaNonConso
        '
        Me.chkAiderRepasResaNonConso.Checked = True
        Me.chkAiderRepasResaNonConso.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAiderRepasResaNonConso.Location = New System.Drawing.Point(258, 264)
        Me.chkAiderRepasResaNonConso.Name = "chkAiderRepasResaNonConso"
        Me.chkAiderRepasResaNonConso.Size = New System.Drawing.Size(279, 16)
        Me.chkAiderRepasResaNonConso.TabIndex = 26
        Me.chkAiderRepasResaNonConso.Text = "Aider les repas réservés non consommés"
        '
        'frmRecalculTout
        '
        Me.ClientSize = New System.Drawing.Size(564, 389)
        Me.Controls.Add(Me.chkAiderRepasResaNonConso)
        Me.Controls.Add(Me.cmdSelectHote)
        Me.Controls.Add(Me.lblQuantiteHote)
        Me.Controls.Add(Me.lblTitreQuantiteHote)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.cboEtab)
        Me.Controls.Add(Me.lblTitreEtab)
        Me.Controls.Add(Me.lblTitreAppli)
        Me.Controls.Add(Me.cboAppli)
        Me.Controls.Add(Me.lblTitreUsage)
        Me.Controls.Add(Me.cboUsage)
        Me.Controls.Add(Me.dtDateFin)
        Me.Controls.Add(Me.lblTitreDateFin)
        Me.Controls.Add(Me.dtDateDebut)
        Me.Controls.Add(Me.lblTitreDateDebut)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.KeyPreview = True
        Me.Name = "frmRecalculTout"
        Me.Text = "Application des informations actuelles des fiches"
        Me.Titre = "Recalcul Passages"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.lblTitreDateDebut, 0)
        Me.Controls.SetChildIndex(Me.dtDateDebut, 0)
        Me.Controls.SetChildIndex(Me.lblTitreDateFin, 0)
        Me.Controls.SetChildIndex(Me.dtDateFin, 0)
        Me.Controls.SetChildIndex(Me.cboUsage, 0)
        Me.Controls.SetChildIndex(Me.lblTitreUsage, 0)
        Me.Controls.SetChildIndex(Me.cboAppli, 0)
        Me.Controls.SetChildIndex(Me.lblTitreAppli, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtab, 0)
        Me.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        Me.Controls.SetChildIndex(Me.lblTitreQuantiteHote, 0)
        Me.Controls.SetChildIndex(Me.lblQuantiteHote, 0)
        Me.Controls.SetChildIndex(Me.cmdSelectHote, 0)
        Me.Controls.SetChildIndex(Me.chkAiderRepasResaNonConso, 0)
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateDebut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitreAppli As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreUsage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtDateFin As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateFin As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDateDebut As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateDebut As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreEtab As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSelectHote As VELRELIA.ControlsLook.TS_BoutonSelection
    Friend WithEvents lblQuantiteHote As System.Windows.Forms.Label
    Friend WithEvents lblTitreQuantiteHote As System.Windows.Forms.Label
    Friend WithEvents chkAiderRepasResaNonConso As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
