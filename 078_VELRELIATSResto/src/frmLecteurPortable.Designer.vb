Partial Class frmLecteurPortable
    Inherits VELRELIA.Forms.PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLecteurPortable))
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("refresh")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Formats acceptés :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- .xml généré depuis un lecteur portable. Contient <NumCarte><DateHeure><NumSerie" & _
                ">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- .csv, .txt. Contient NumCarte[;DateHeure] p" & _
                "ar ligne, avec DateHeure optionnel.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("optPDA.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.pnlDateUsage = New System.Windows.Forms.Panel
        Me.dtHeure = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblA = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreDateAction = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreUsage = New System.Windows.Forms.Label
        Me.dtDateAction = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.optInfoImport = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.lblPortCom = New Infragistics.Win.Misc.UltraLabel
        Me.spnCom = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreBorne = New Infragistics.Win.Misc.UltraLabel
        Me.cboLecteur = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grpConvive = New System.Windows.Forms.GroupBox
        Me.pnlLecteur = New System.Windows.Forms.Panel
        Me.cmdTelecharger = New Infragistics.Win.Misc.UltraButton
        Me.imgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdDelete = New Infragistics.Win.Misc.UltraButton
        Me.txtFichier = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.optImportData = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboBorne = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.optPDA = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblCodage = New System.Windows.Forms.Label
        Me.lblTitreCodageEtab = New System.Windows.Forms.Label
        Me.cboAccesLecteur = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmdAjouter = New VELRELIA.ControlsLook.TS_Bouton
        Me.grdRecap = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grdHote = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grdBornes = New VELRELIA.ControlsLook.TS_Grid
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label1 = New System.Windows.Forms.Label
        Me.progressBar = New System.Windows.Forms.ProgressBar
        Me.GroupBox2.SuspendLayout()
        Me.pnlDateUsage.SuspendLayout()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optInfoImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnCom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConvive.SuspendLayout()
        Me.pnlLecteur.SuspendLayout()
        CType(Me.txtFichier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optImportData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboBorne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPDA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccesLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.pnlDateUsage)
        Me.GroupBox2.Controls.Add(Me.optInfoImport)
        Me.GroupBox2.Location = New System.Drawing.Point(441, 157)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(404, 114)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Insertion des passages"
        '
        'pnlDateUsage
        '
        Me.pnlDateUsage.Controls.Add(Me.dtHeure)
        Me.pnlDateUsage.Controls.Add(Me.cboUsage)
        Me.pnlDateUsage.Controls.Add(Me.lblA)
        Me.pnlDateUsage.Controls.Add(Me.lblTitreDateAction)
        Me.pnlDateUsage.Controls.Add(Me.lblTitreUsage)
        Me.pnlDateUsage.Controls.Add(Me.dtDateAction)
        Me.pnlDateUsage.Location = New System.Drawing.Point(63, 57)
        Me.pnlDateUsage.Name = "pnlDateUsage"
        Me.pnlDateUsage.Size = New System.Drawing.Size(261, 50)
        Me.pnlDateUsage.TabIndex = 27
        '
        'dtHeure
        '
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance1.TextHAlignAsString = "Center"
        Me.dtHeure.Appearance = Appearance1
        Me.dtHeure.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.dtHeure.Location = New System.Drawing.Point(199, 3)
        Me.dtHeure.Name = "dtHeure"
        Me.dtHeure.Size = New System.Drawing.Size(52, 21)
        Me.dtHeure.TabIndex = 39
        Me.dtHeure.Text = "12:00"
        '
        'cboUsage
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance7
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(54, 23)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(118, 23)
        Me.cboUsage.TabIndex = 20
        '
        'lblA
        '
        Me.lblA.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblA.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblA.Location = New System.Drawing.Point(178, 6)
        Me.lblA.Name = "lblA"
        Me.lblA.Size = New System.Drawing.Size(21, 18)
        Me.lblA.TabIndex = 21
        Me.lblA.Text = "à"
        '
        'lblTitreDateAction
        '
        Me.lblTitreDateAction.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateAction.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateAction.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateAction.Location = New System.Drawing.Point(9, 6)
        Me.lblTitreDateAction.Name = "lblTitreDateAction"
        Me.lblTitreDateAction.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreDateAction.TabIndex = 21
        Me.lblTitreDateAction.Text = "Date"
        '
        'lblTitreUsage
        '
        Me.lblTitreUsage.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreUsage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreUsage.Location = New System.Drawing.Point(8, 28)
        Me.lblTitreUsage.Name = "lblTitreUsage"
        Me.lblTitreUsage.Size = New System.Drawing.Size(47, 18)
        Me.lblTitreUsage.TabIndex = 19
        Me.lblTitreUsage.Text = "Repas"
        '
        'dtDateAction
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance2.TextHAlignAsString = "Center"
        Me.dtDateAction.Appearance = Appearance2
        Me.dtDateAction.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateAction.Location = New System.Drawing.Point(54, 2)
        Me.dtDateAction.Name = "dtDateAction"
        Me.dtDateAction.Size = New System.Drawing.Size(118, 22)
        Me.dtDateAction.TabIndex = 22
        '
        'optInfoImport
        '
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance21.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.optInfoImport.Appearance = Appearance21
        Me.optInfoImport.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optInfoImport.CheckedIndex = 0
        ValueListItem1.DataValue = "Brut"
        ValueListItem1.DisplayText = "Insérer les passages aux dates/heures importées"
        ValueListItem2.DataValue = "DateUsage"
        ValueListItem2.DisplayText = "Insérer les passages à la date du ..."
        Me.optInfoImport.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optInfoImport.ItemSpacingHorizontal = 20
        Me.optInfoImport.ItemSpacingVertical = 5
        Me.optInfoImport.Location = New System.Drawing.Point(18, 16)
        Me.optInfoImport.Name = "optInfoImport"
        Me.optInfoImport.Size = New System.Drawing.Size(328, 53)
        Me.optInfoImport.TabIndex = 25
        Me.optInfoImport.Text = "Insérer les passages aux dates/heures importées"
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(855, 23)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(77, 30)
        Me.cmdFermer.TabIndex = 5
        '
        'lblPortCom
        '
        Me.lblPortCom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPortCom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblPortCom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPortCom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPortCom.Location = New System.Drawing.Point(46, 57)
        Me.lblPortCom.Name = "lblPortCom"
        Me.lblPortCom.Size = New System.Drawing.Size(73, 18)
        Me.lblPortCom.TabIndex = 17
        Me.lblPortCom.Text = "Port  Com."
        '
        'spnCom
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled2 = System.Drawing.SystemColors.ActiveCaptionText
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.spnCom.Appearance = Appearance4
        Me.spnCom.Location = New System.Drawing.Point(5, 35)
        Me.spnCom.MaskInput = "nnn"
        Me.spnCom.MaxValue = 10
        Me.spnCom.MinValue = 1
        Me.spnCom.Name = "spnCom"
        Me.spnCom.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnCom.Size = New System.Drawing.Size(75, 22)
        Me.spnCom.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.spnCom.TabIndex = 2
        Me.spnCom.Value = 1
        '
        'lblTitreBorne
        '
        Me.lblTitreBorne.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBorne.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBorne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreBorne.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBorne.Location = New System.Drawing.Point(12, 23)
        Me.lblTitreBorne.Name = "lblTitreBorne"
        Me.lblTitreBorne.Size = New System.Drawing.Size(111, 16)
        Me.lblTitreBorne.TabIndex = 15
        Me.lblTitreBorne.Text = "Borne simulée"
        '
        'cboLecteur
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLecteur.Appearance = Appearance3
        Me.cboLecteur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLecteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLecteur.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboLecteur.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboLecteur.Location = New System.Drawing.Point(5, 5)
        Me.cboLecteur.Name = "cboLecteur"
        Me.cboLecteur.Size = New System.Drawing.Size(185, 23)
        Me.cboLecteur.TabIndex = 1
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(12, 91)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(249, 23)
        Me.cboEtab.TabIndex = 0
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'grpConvive
        '
        Me.grpConvive.Controls.Add(Me.pnlLecteur)
        Me.grpConvive.Controls.Add(Me.txtFichier)
        Me.grpConvive.Controls.Add(Me.lblPortCom)
        Me.grpConvive.Controls.Add(Me.optImportData)
        Me.grpConvive.Location = New System.Drawing.Point(156, 17)
        Me.grpConvive.Name = "grpConvive"
        Me.grpConvive.Size = New System.Drawing.Size(405, 128)
        Me.grpConvive.TabIndex = 23
        Me.grpConvive.TabStop = False
        Me.grpConvive.Text = "Importer les données"
        '
        'pnlLecteur
        '
        Me.pnlLecteur.Controls.Add(Me.cmdTelecharger)
        Me.pnlLecteur.Controls.Add(Me.cmdDelete)
        Me.pnlLecteur.Controls.Add(Me.spnCom)
        Me.pnlLecteur.Controls.Add(Me.cboLecteur)
        Me.pnlLecteur.Location = New System.Drawing.Point(118, 17)
        Me.pnlLecteur.Name = "pnlLecteur"
        Me.pnlLecteur.Size = New System.Drawing.Size(283, 68)
        Me.pnlLecteur.TabIndex = 27
        '
        'cmdTelecharger
        '
        Appearance22.FontData.Name = "Tahoma"
        Appearance22.FontData.SizeInPoints = 8.0!
        Appearance22.Image = "zebex6.png"
        Appearance22.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance22.ImageVAlign = Infragistics.Win.VAlign.Top
        Appearance22.TextVAlignAsString = "Bottom"
        Me.cmdTelecharger.Appearance = Appearance22
        Me.cmdTelecharger.ImageList = Me.imgLst
        Me.cmdTelecharger.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdTelecharger.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdTelecharger.Location = New System.Drawing.Point(198, 5)
        Me.cmdTelecharger.Name = "cmdTelecharger"
        Me.cmdTelecharger.Size = New System.Drawing.Size(81, 53)
        Me.cmdTelecharger.TabIndex = 26
        Me.cmdTelecharger.Text = "Télécharger"
        '
        'imgLst
        '
        Me.imgLst.ImageStream = CType(resources.GetObject("imgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLst.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLst.Images.SetKeyName(0, "pda")
        Me.imgLst.Images.SetKeyName(1, "zebex")
        '
        'cmdDelete
        '
        Appearance20.FontData.Name = "Tahoma"
        Appearance20.FontData.SizeInPoints = 7.0!
        Appearance20.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdDelete.Appearance = Appearance20
        Me.cmdDelete.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdDelete.Location = New System.Drawing.Point(92, 35)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(98, 23)
        Me.cmdDelete.TabIndex = 26
        Me.cmdDelete.Text = "Effacer"
        Me.cmdDelete.Visible = False
        '
        'txtFichier
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance6.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtFichier.Appearance = Appearance6
        Me.txtFichier.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourrir"
        EditorButton1.AccessibleName = "Parcourrir"
        Appearance5.FontData.Name = "Tahoma"
        EditorButton1.Appearance = Appearance5
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        EditorButton1.Text = "..."
        Appearance9.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
        EditorButton2.Appearance = Appearance9
        EditorButton2.Key = "refresh"
        Me.txtFichier.ButtonsRight.Add(EditorButton1)
        Me.txtFichier.ButtonsRight.Add(EditorButton2)
        Me.txtFichier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFichier.Location = New System.Drawing.Point(123, 91)
        Me.txtFichier.Name = "txtFichier"
        Me.txtFichier.ReadOnly = True
        Me.txtFichier.Size = New System.Drawing.Size(274, 22)
        Me.txtFichier.TabIndex = 20
        UltraToolTipInfo1.ToolTipText = "Formats acceptés :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- .xml généré depuis un lecteur portable. Contient <NumCarte><DateHeure><NumSerie" & _
            ">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- .csv, .txt. Contient NumCarte[;DateHeure] p" & _
            "ar ligne, avec DateHeure optionnel."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFichier, UltraToolTipInfo1)
        '
        'optImportData
        '
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance17.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.optImportData.Appearance = Appearance17
        Me.optImportData.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.optImportData.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optImportData.CheckedIndex = 0
        Me.optImportData.ItemOrigin = New System.Drawing.Point(0, -25)
        ValueListItem3.DataValue = "lecteur"
        ValueListItem3.DisplayText = "Depuis le lecteur"
        ValueListItem4.DataValue = "fichier"
        ValueListItem4.DisplayText = "Depuis le fichier"
        Me.optImportData.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optImportData.ItemSpacingVertical = 55
        Me.optImportData.Location = New System.Drawing.Point(7, 23)
        Me.optImportData.Name = "optImportData"
        Me.optImportData.Size = New System.Drawing.Size(126, 102)
        Me.optImportData.TabIndex = 18
        Me.optImportData.Text = "Depuis le lecteur"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cboBorne)
        Me.GroupBox1.Controls.Add(Me.optPDA)
        Me.GroupBox1.Controls.Add(Me.lblCodage)
        Me.GroupBox1.Controls.Add(Me.lblTitreCodageEtab)
        Me.GroupBox1.Controls.Add(Me.cboEtab)
        Me.GroupBox1.Controls.Add(Me.lblTitreBorne)
        Me.GroupBox1.Controls.Add(Me.cboAccesLecteur)
        Me.GroupBox1.Location = New System.Drawing.Point(578, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(267, 128)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Informations complémentaires"
        '
        'cboBorne
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboBorne.Appearance = Appearance13
        Me.cboBorne.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBorne.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBorne.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboBorne.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboBorne.Location = New System.Drawing.Point(12, 39)
        Me.cboBorne.Name = "cboBorne"
        Me.cboBorne.Size = New System.Drawing.Size(139, 23)
        Me.cboBorne.TabIndex = 24
        '
        'optPDA
        '
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance10.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.optPDA.Appearance = Appearance10
        Me.optPDA.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPDA.CheckedIndex = 0
        ValueListItem5.DataValue = "pointage"
        ValueListItem5.DisplayText = "Mode pointage"
        ValueListItem6.DataValue = "passage"
        ValueListItem6.DisplayText = "Mode pointage avancé (avec quantité)"
        Me.optPDA.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6})
        Me.optPDA.ItemSpacingHorizontal = 50
        Me.optPDA.ItemSpacingVertical = 5
        Me.optPDA.Location = New System.Drawing.Point(11, 83)
        Me.optPDA.Name = "optPDA"
        Me.optPDA.Size = New System.Drawing.Size(250, 42)
        Me.optPDA.TabIndex = 25
        Me.optPDA.Text = "Mode pointage"
        UltraToolTipInfo2.ToolTipText = resources.GetString("UltraToolTipInfo1.ToolTipText")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPDA, UltraToolTipInfo2)
        '
        'lblCodage
        '
        Me.lblCodage.BackColor = System.Drawing.Color.Transparent
        Me.lblCodage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodage.Location = New System.Drawing.Point(68, 75)
        Me.lblCodage.Name = "lblCodage"
        Me.lblCodage.Size = New System.Drawing.Size(53, 13)
        Me.lblCodage.TabIndex = 23
        Me.lblCodage.Text = "V"
        '
        'lblTitreCodageEtab
        '
        Me.lblTitreCodageEtab.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCodageEtab.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCodageEtab.Location = New System.Drawing.Point(9, 75)
        Me.lblTitreCodageEtab.Name = "lblTitreCodageEtab"
        Me.lblTitreCodageEtab.Size = New System.Drawing.Size(61, 14)
        Me.lblTitreCodageEtab.TabIndex = 23
        Me.lblTitreCodageEtab.Text = "Codage :"
        Me.lblTitreCodageEtab.Visible = False
        '
        'cboAccesLecteur
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAccesLecteur.Appearance = Appearance11
        Me.cboAccesLecteur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAccesLecteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAccesLecteur.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboAccesLecteur.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAccesLecteur.Location = New System.Drawing.Point(12, 39)
        Me.cboAccesLecteur.Name = "cboAccesLecteur"
        Me.cboAccesLecteur.Size = New System.Drawing.Size(249, 23)
        Me.cboAccesLecteur.TabIndex = 1
        '
        'cmdAjouter
        '
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Appearance12.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance12.TextHAlignAsString = "Center"
        Me.cmdAjouter.Appearance = Appearance12
        Me.cmdAjouter.BackColor = System.Drawing.Color.Transparent
        Me.cmdAjouter.Enabled = False
        Me.cmdAjouter.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdAjouter.Location = New System.Drawing.Point(855, 157)
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.Size = New System.Drawing.Size(82, 43)
        Me.cmdAjouter.TabIndex = 29
        Me.cmdAjouter.Text = "Insérer les passages"
        '
        'grdRecap
        '
        Me.grdRecap.ActiveCell = Nothing
        Me.grdRecap.ActiveRow = Nothing
        Me.grdRecap.AfficheAucuneDonnee = False
        Me.grdRecap.AfficheExpand = False
        Me.grdRecap.AfficheExportExcel = False
        Me.grdRecap.AfficheExportMail = False
        Me.grdRecap.AfficheImprimer = False
        Me.grdRecap.AfficheLigneActive = False
        Me.grdRecap.AfficheNbLigne = False
        Me.grdRecap.AfficheNbSelect = False
        Me.grdRecap.AfficheRecherche = False
        Me.grdRecap.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRecap.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRecap.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRecap.BackColor = System.Drawing.Color.Gainsboro
        Me.grdRecap.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdRecap.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRecap.ColonneSelect = Nothing
        Me.grdRecap.ColToSearch = Nothing
        Me.grdRecap.ColumnsSortedByValue = CType(resources.GetObject("grdRecap.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRecap.CreationFilter = Nothing
        Me.grdRecap.DataErrorCellAppearance = Appearance14
        Me.grdRecap.DataSource = Nothing
        Me.grdRecap.DefaultRowHeight = -1
        Me.grdRecap.ExpandDetail = True
        Me.grdRecap.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRecap.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRecap.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grdRecap.LigneActive = 0
        Me.grdRecap.Location = New System.Drawing.Point(157, 212)
        Me.grdRecap.MarqueeText = ""
        Me.grdRecap.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Simple
        Me.grdRecap.ModeExpand = VELRELIA.ControlsLook.ModeExpand.AfficheNSC
        Me.grdRecap.Name = "grdRecap"
        Me.grdRecap.NbSelect = 0
        Me.grdRecap.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRecap.RowSelectorWidth = 0
        Me.grdRecap.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRecap.RowSpacingBefore = -1
        Me.grdRecap.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRecap.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRecap.Size = New System.Drawing.Size(263, 136)
        Me.grdRecap.SupportThemes = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRecap.TabIndex = 18
        Me.grdRecap.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRecap.Text = "Récapitulatif"
        Me.grdRecap.ToolTipText = ""
        Me.grdRecap.UnSelectRow = True
        Me.grdRecap.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'imgEtape2
        '
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(564, 16)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(23, 18)
        Me.imgEtape2.TabIndex = 32
        '
        'imgEtape3
        '
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(143, 154)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(23, 18)
        Me.imgEtape3.TabIndex = 31
        '
        'imgEtape1
        '
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(143, 16)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(23, 18)
        Me.imgEtape1.TabIndex = 30
        '
        'imgEtape4
        '
        Me.imgEtape4.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape4.Image = CType(resources.GetObject("imgEtape4.Image"), Object)
        Me.imgEtape4.Location = New System.Drawing.Point(427, 154)
        Me.imgEtape4.Name = "imgEtape4"
        Me.imgEtape4.Size = New System.Drawing.Size(23, 18)
        Me.imgEtape4.TabIndex = 33
        '
        'grdHote
        '
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheNbLigne = False
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = False
        Me.grdHote.Appli = VELRELIA.Global.Appli.TSHote
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BackColor = System.Drawing.Color.Gainsboro
        Me.grdHote.CheckBoxOnColumnHeaderGrid = False
        Me.grdHote.DataSource = Nothing
        Me.grdHote.Etab = 0
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance15.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.FontData.Name = "Tahoma"
        Appearance15.FontData.SizeInPoints = 8.0!
        Appearance15.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance15.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdHote.HeaderAppearance = Appearance15
        Me.grdHote.HeaderFontData = Appearance15.FontData
        Me.grdHote.Location = New System.Drawing.Point(157, 358)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.Name = "grdHote"
        Me.grdHote.Size = New System.Drawing.Size(688, 277)
        Me.grdHote.TabIndex = 18
        Me.grdHote.TextGrid = ""
        Me.grdHote.Valeur = ""
        Me.grdHote.ValeurArray = CType(resources.GetObject("grdHote.ValeurArray"), System.Collections.ArrayList)
        '
        'grdBornes
        '
        Me.grdBornes.ActiveCell = Nothing
        Me.grdBornes.ActiveRow = Nothing
        Me.grdBornes.AfficheAucuneDonnee = False
        Me.grdBornes.AfficheExpand = False
        Me.grdBornes.AfficheExportExcel = False
        Me.grdBornes.AfficheExportMail = False
        Me.grdBornes.AfficheImprimer = False
        Me.grdBornes.AfficheLigneActive = False
        Me.grdBornes.AfficheNbLigne = False
        Me.grdBornes.AfficheNbSelect = False
        Me.grdBornes.AfficheRecherche = False
        Me.grdBornes.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdBornes.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdBornes.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBornes.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdBornes.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdBornes.ColonneSelect = Nothing
        Me.grdBornes.ColToSearch = Nothing
        Me.grdBornes.ColumnsSortedByValue = CType(resources.GetObject("grdBornes.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdBornes.CreationFilter = Nothing
        Me.grdBornes.DataErrorCellAppearance = Appearance8
        Me.grdBornes.DataSource = Nothing
        Me.grdBornes.DefaultRowHeight = -1
        Me.grdBornes.ExpandDetail = True
        Me.grdBornes.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdBornes.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdBornes.LigneActive = 0
        Me.grdBornes.Location = New System.Drawing.Point(441, 284)
        Me.grdBornes.MarqueeText = ""
        Me.grdBornes.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Complet
        Me.grdBornes.ModeExpand = VELRELIA.ControlsLook.ModeExpand.AfficheNSC
        Me.grdBornes.Name = "grdBornes"
        Me.grdBornes.NbSelect = 0
        Me.grdBornes.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBornes.RowSelectorWidth = 0
        Me.grdBornes.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdBornes.RowSpacingBefore = -1
        Me.grdBornes.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdBornes.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBornes.Size = New System.Drawing.Size(404, 64)
        Me.grdBornes.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdBornes.TabIndex = 29
        Me.grdBornes.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBornes.Text = "Bornes Self"
        Me.grdBornes.ToolTipText = ""
        Me.grdBornes.UnSelectRow = True
        Me.grdBornes.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboAppli
        '
        Appearance18.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance18.FontData.BoldAsString = "True"
        Appearance18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance18.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance18
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(156, 173)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(264, 23)
        Me.cboAppli.TabIndex = 1
        Me.cboAppli.Tag = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(160, 157)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(243, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Insérer les passages pour l'application ..."
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(157, 612)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(688, 21)
        Me.progressBar.TabIndex = 38
        Me.progressBar.Visible = False
        '
        'frmLecteurPortable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(953, 647)
        Me.Controls.Add(Me.imgEtape4)
        Me.Controls.Add(Me.cmdAjouter)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grdBornes)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.imgEtape2)
        Me.Controls.Add(Me.grdRecap)
        Me.Controls.Add(Me.grdHote)
        Me.Controls.Add(Me.imgEtape3)
        Me.Controls.Add(Me.cboAppli)
        Me.Controls.Add(Me.imgEtape1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpConvive)
        Me.Controls.Add(Me.cmdFermer)
        Me.Name = "frmLecteurPortable"
        Me.Text = "Lecteur Portable"
        Me.Titre = "Lecteur Portable"
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.grpConvive, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.imgEtape1, 0)
        Me.Controls.SetChildIndex(Me.cboAppli, 0)
        Me.Controls.SetChildIndex(Me.imgEtape3, 0)
        Me.Controls.SetChildIndex(Me.grdHote, 0)
        Me.Controls.SetChildIndex(Me.grdRecap, 0)
        Me.Controls.SetChildIndex(Me.imgEtape2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.grdBornes, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.progressBar, 0)
        Me.Controls.SetChildIndex(Me.cmdAjouter, 0)
        Me.Controls.SetChildIndex(Me.imgEtape4, 0)
        Me.GroupBox2.ResumeLayout(False)
        Me.pnlDateUsage.ResumeLayout(False)
        Me.pnlDateUsage.PerformLayout()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optInfoImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnCom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLecteur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConvive.ResumeLayout(False)
        Me.grpConvive.PerformLayout()
        Me.pnlLecteur.ResumeLayout(False)
        Me.pnlLecteur.PerformLayout()
        CType(Me.txtFichier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optImportData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cboBorne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccesLecteur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
