<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteEdit
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList4 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList5 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList6 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList7 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList8 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteEdit))
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpImprimante = New System.Windows.Forms.GroupBox
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.triSimple = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterSimple = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterDetail = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triDetail = New VELRELIA.ControlsLook.TS_ComboTri
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.cmdRTFLibre1 = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cmdRTFLibre2 = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.filterSimpleCodeBarre = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterLibre2 = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterRedoublant = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triSimpleCodeBarre = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triLibre2 = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triRedoublant = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterLibre1 = New VELRELIA.ControlsActif.TS_Filtrer
        Me.triLibre1 = New VELRELIA.ControlsLook.TS_ComboTri
        Me.pnlEdition = New System.Windows.Forms.Panel
        Me.chkJourPassageDetail = New System.Windows.Forms.CheckBox
        Me.chkExclureForfaitModuleJourArgent = New System.Windows.Forms.CheckBox
        Me.triJourPassage = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterJourPassage = New VELRELIA.ControlsActif.TS_Filtrer
        Me.cboUsageJourPassage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblTitreAppliJourPassage = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreUsageJourPassage = New Infragistics.Win.Misc.UltraLabel
        Me.cboAppliJourPassage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cboSemaine = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblSemaine = New Infragistics.Win.Misc.UltraLabel
        Me.pnlBiometrie = New System.Windows.Forms.Panel
        Me.triBiometrie = New VELRELIA.ControlsLook.TS_ComboTri
        Me.filterBiometrie = New VELRELIA.ControlsActif.TS_Filtrer
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlSimpleCodeBarre = New System.Windows.Forms.Panel
        Me.pnlForm.SuspendLayout()
        Me.grpImprimante.SuspendLayout()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEdition.SuspendLayout()
        Me.pnlEdition.SuspendLayout()
        CType(Me.cboUsageJourPassage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAppliJourPassage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSemaine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBiometrie.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.pnlSimpleCodeBarre.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.UltraPictureBox1)
        Me.pnlForm.Controls.Add(Me.UltraGroupBox1)
        Me.pnlForm.Controls.Add(Me.grpEdition)
        Me.pnlForm.Controls.Add(Me.grpImprimante)
        Me.pnlForm.Size = New System.Drawing.Size(682, 461)
        Me.pnlForm.TabIndex = 0
        Me.pnlForm.Controls.SetChildIndex(Me.grpImprimante, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpEdition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(474, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Editions liées aux hôtes"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(294, 19)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 1
        '
        'grpImprimante
        '
        Me.grpImprimante.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimante.Controls.Add(Me.cboImprimante)
        Me.grpImprimante.Controls.Add(Me.cmdImprimer)
        Me.grpImprimante.Location = New System.Drawing.Point(14, 382)
        Me.grpImprimante.Name = "grpImprimante"
        Me.grpImprimante.Size = New System.Drawing.Size(391, 66)
        Me.grpImprimante.TabIndex = 2
        Me.grpImprimante.TabStop = False
        Me.grpImprimante.Text = "Imprimante"
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboImprimante.Location = New System.Drawing.Point(22, 27)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(259, 23)
        Me.cboImprimante.TabIndex = 0
        '
        'optEdition
        '
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.ItemAppearance = Appearance1
        ValueListItem1.DataValue = "Simple"
        ValueListItem1.DisplayText = "Liste simple"
        ValueListItem2.DataValue = "Detail"
        ValueListItem2.DisplayText = "Liste détaillée"
        ValueListItem3.DataValue = "Redoublant"
        ValueListItem3.DisplayText = "Liste des redoublants"
        ValueListItem4.DataValue = "Libre1"
        ValueListItem4.DisplayText = "Edition libre 1"
        ValueListItem5.DataValue = "Libre2"
        ValueListItem5.DisplayText = "Edition libre 2"
        ValueListItem6.DataValue = "SimpleCodeBarre"
        ValueListItem6.DisplayText = "Liste simple avec Code-Barres"
        ValueListItem7.DataValue = "Biometrie"
        ValueListItem7.DisplayText = "Gabarits biométriques manquants"
        ValueListItem8.DataValue = "JourPassage"
        ValueListItem8.DisplayText = "Jours de passage"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8})
        Me.optEdition.ItemSpacingHorizontal = 60
        Me.optEdition.ItemSpacingVertical = 13
        Me.optEdition.Location = New System.Drawing.Point(14, 26)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(217, 220)
        Me.optEdition.TabIndex = 0
        '
        'triSimple
        '
        Me.triSimple.BackColor = System.Drawing.Color.Transparent
        Me.triSimple.DataValue = Nothing
        Me.triSimple.DisplayText = ""
        Me.triSimple.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triSimple.Location = New System.Drawing.Point(238, 27)
        Me.triSimple.Name = "triSimple"
        Me.triSimple.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triSimple.Size = New System.Drawing.Size(153, 24)
        Me.triSimple.TabIndex = 1
        Me.triSimple.ValueList = ValueList1
        '
        'filterSimple
        '
        Me.filterSimple.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterSimple.BackColor = System.Drawing.Color.Transparent
        Me.filterSimple.Checked = False
        Me.filterSimple.Detail = True
        Me.filterSimple.Etab_Id = 0
        Me.filterSimple.FicheBloque = False
        Me.filterSimple.FicheCache = False
        Me.filterSimple.FicheSupprime = False
        Me.filterSimple.Fichier = Nothing
        Me.filterSimple.FiltreFicheBloque = False
        Me.filterSimple.FiltreFicheCache = False
        Me.filterSimple.FiltreFicheSupprime = False
        Me.filterSimple.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterSimple.Location = New System.Drawing.Point(406, 25)
        Me.filterSimple.Name = "filterSimple"
        Me.filterSimple.Size = New System.Drawing.Size(152, 25)
        Me.filterSimple.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Simple
        Me.filterSimple.TabIndex = 2
        Me.filterSimple.WhereValue = ""
        '
        'filterDetail
        '
        Me.filterDetail.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterDetail.BackColor = System.Drawing.Color.Transparent
        Me.filterDetail.Checked = False
        Me.filterDetail.Detail = True
        Me.filterDetail.Etab_Id = 0
        Me.filterDetail.FicheBloque = False
        Me.filterDetail.FicheCache = False
        Me.filterDetail.FicheSupprime = False
        Me.filterDetail.Fichier = Nothing
        Me.filterDetail.FiltreFicheBloque = False
        Me.filterDetail.FiltreFicheCache = False
        Me.filterDetail.FiltreFicheSupprime = False
        Me.filterDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterDetail.Location = New System.Drawing.Point(406, 53)
        Me.filterDetail.Name = "filterDetail"
        Me.filterDetail.Size = New System.Drawing.Size(152, 25)
        Me.filterDetail.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Simple
        Me.filterDetail.TabIndex = 4
        Me.filterDetail.WhereValue = ""
        '
        'triDetail
        '
        Me.triDetail.BackColor = System.Drawing.Color.Transparent
        Me.triDetail.DataValue = Nothing
        Me.triDetail.DisplayText = ""
        Me.triDetail.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triDetail.Location = New System.Drawing.Point(238, 55)
        Me.triDetail.Name = "triDetail"
        Me.triDetail.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triDetail.Size = New System.Drawing.Size(153, 24)
        Me.triDetail.TabIndex = 3
        Me.triDetail.ValueList = ValueList2
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.cmdRTFLibre1)
        Me.grpEdition.Controls.Add(Me.cmdRTFLibre2)
        Me.grpEdition.Controls.Add(Me.triSimple)
        Me.grpEdition.Controls.Add(Me.optEdition)
        Me.grpEdition.Controls.Add(Me.filterLibre2)
        Me.grpEdition.Controls.Add(Me.filterRedoublant)
        Me.grpEdition.Controls.Add(Me.filterSimple)
        Me.grpEdition.Controls.Add(Me.triLibre2)
        Me.grpEdition.Controls.Add(Me.triRedoublant)
        Me.grpEdition.Controls.Add(Me.filterDetail)
        Me.grpEdition.Controls.Add(Me.triDetail)
        Me.grpEdition.Controls.Add(Me.filterLibre1)
        Me.grpEdition.Controls.Add(Me.triLibre1)
        Me.grpEdition.Controls.Add(Me.pnlEdition)
        Me.grpEdition.Controls.Add(Me.pnlBiometrie)
        Me.grpEdition.Controls.Add(Me.pnlSimpleCodeBarre)
        Me.grpEdition.Location = New System.Drawing.Point(14, 47)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(653, 323)
        Me.grpEdition.TabIndex = 1
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'cmdRTFLibre1
        '
        Me.cmdRTFLibre1.BackColor = System.Drawing.Color.Transparent
        Me.cmdRTFLibre1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRTFLibre1.Location = New System.Drawing.Point(565, 103)
        Me.cmdRTFLibre1.Name = "cmdRTFLibre1"
        Me.cmdRTFLibre1.SetText = "Editer"
        Me.cmdRTFLibre1.Size = New System.Drawing.Size(64, 32)
        Me.cmdRTFLibre1.TabIndex = 9
        '
        'cmdRTFLibre2
        '
        Me.cmdRTFLibre2.BackColor = System.Drawing.Color.Transparent
        Me.cmdRTFLibre2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRTFLibre2.Location = New System.Drawing.Point(565, 132)
        Me.cmdRTFLibre2.Name = "cmdRTFLibre2"
        Me.cmdRTFLibre2.SetText = "Editer"
        Me.cmdRTFLibre2.Size = New System.Drawing.Size(64, 32)
        Me.cmdRTFLibre2.TabIndex = 12
        '
        'filterSimpleCodeBarre
        '
        Me.filterSimpleCodeBarre.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterSimpleCodeBarre.BackColor = System.Drawing.Color.Transparent
        Me.filterSimpleCodeBarre.Checked = False
        Me.filterSimpleCodeBarre.Detail = True
        Me.filterSimpleCodeBarre.Etab_Id = 0
        Me.filterSimpleCodeBarre.FicheBloque = False
        Me.filterSimpleCodeBarre.FicheCache = False
        Me.filterSimpleCodeBarre.FicheSupprime = False
        Me.filterSimpleCodeBarre.Fichier = Nothing
        Me.filterSimpleCodeBarre.FiltreFicheBloque = False
        Me.filterSimpleCodeBarre.FiltreFicheCache = False
        Me.filterSimpleCodeBarre.FiltreFicheSupprime = False
        Me.filterSimpleCodeBarre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterSimpleCodeBarre.Location = New System.Drawing.Point(172, 1)
        Me.filterSimpleCodeBarre.Name = "filterSimpleCodeBarre"
        Me.filterSimpleCodeBarre.Size = New System.Drawing.Size(152, 25)
        Me.filterSimpleCodeBarre.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Simple
        Me.filterSimpleCodeBarre.TabIndex = 1
        Me.filterSimpleCodeBarre.WhereValue = ""
        '
        'filterLibre2
        '
        Me.filterLibre2.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterLibre2.BackColor = System.Drawing.Color.Transparent
        Me.filterLibre2.Checked = False
        Me.filterLibre2.Detail = True
        Me.filterLibre2.Etab_Id = 0
        Me.filterLibre2.FicheBloque = False
        Me.filterLibre2.FicheCache = False
        Me.filterLibre2.FicheSupprime = False
        Me.filterLibre2.Fichier = Nothing
        Me.filterLibre2.FiltreFicheBloque = False
        Me.filterLibre2.FiltreFicheCache = False
        Me.filterLibre2.FiltreFicheSupprime = False
        Me.filterLibre2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterLibre2.Location = New System.Drawing.Point(406, 137)
        Me.filterLibre2.Name = "filterLibre2"
        Me.filterLibre2.Size = New System.Drawing.Size(152, 25)
        Me.filterLibre2.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Simple
        Me.filterLibre2.TabIndex = 11
        Me.filterLibre2.WhereValue = ""
        '
        'filterRedoublant
        '
        Me.filterRedoublant.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterRedoublant.BackColor = System.Drawing.Color.Transparent
        Me.filterRedoublant.Checked = False
        Me.filterRedoublant.Detail = True
        Me.filterRedoublant.Etab_Id = 0
        Me.filterRedoublant.FicheBloque = False
        Me.filterRedoublant.FicheCache = False
        Me.filterRedoublant.FicheSupprime = False
        Me.filterRedoublant.Fichier = Nothing
        Me.filterRedoublant.FiltreFicheBloque = False
        Me.filterRedoublant.FiltreFicheCache = False
        Me.filterRedoublant.FiltreFicheSupprime = False
        Me.filterRedoublant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterRedoublant.Location = New System.Drawing.Point(406, 81)
        Me.filterRedoublant.Name = "filterRedoublant"
        Me.filterRedoublant.Size = New System.Drawing.Size(152, 25)
        Me.filterRedoublant.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Simple
        Me.filterRedoublant.TabIndex = 6
        Me.filterRedoublant.WhereValue = ""
        '
        'triSimpleCodeBarre
        '
        Me.triSimpleCodeBarre.BackColor = System.Drawing.Color.Transparent
        Me.triSimpleCodeBarre.DataValue = Nothing
        Me.triSimpleCodeBarre.DisplayText = ""
        Me.triSimpleCodeBarre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triSimpleCodeBarre.Location = New System.Drawing.Point(4, 3)
        Me.triSimpleCodeBarre.Name = "triSimpleCodeBarre"
        Me.triSimpleCodeBarre.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triSimpleCodeBarre.Size = New System.Drawing.Size(153, 24)
        Me.triSimpleCodeBarre.TabIndex = 0
        Me.triSimpleCodeBarre.ValueList = ValueList3
        '
        'triLibre2
        '
        Me.triLibre2.BackColor = System.Drawing.Color.Transparent
        Me.triLibre2.DataValue = Nothing
        Me.triLibre2.DisplayText = ""
        Me.triLibre2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triLibre2.Location = New System.Drawing.Point(238, 139)
        Me.triLibre2.Name = "triLibre2"
        Me.triLibre2.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triLibre2.Size = New System.Drawing.Size(153, 24)
        Me.triLibre2.TabIndex = 10
        Me.triLibre2.ValueList = ValueList4
        '
        'triRedoublant
        '
        Me.triRedoublant.BackColor = System.Drawing.Color.Transparent
        Me.triRedoublant.DataValue = Nothing
        Me.triRedoublant.DisplayText = ""
        Me.triRedoublant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triRedoublant.Location = New System.Drawing.Point(238, 83)
        Me.triRedoublant.Name = "triRedoublant"
        Me.triRedoublant.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triRedoublant.Size = New System.Drawing.Size(153, 24)
        Me.triRedoublant.TabIndex = 5
        Me.triRedoublant.ValueList = ValueList5
        '
        'filterLibre1
        '
        Me.filterLibre1.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterLibre1.BackColor = System.Drawing.Color.Transparent
        Me.filterLibre1.Checked = False
        Me.filterLibre1.Detail = True
        Me.filterLibre1.Etab_Id = 0
        Me.filterLibre1.FicheBloque = False
        Me.filterLibre1.FicheCache = False
        Me.filterLibre1.FicheSupprime = False
        Me.filterLibre1.Fichier = Nothing
        Me.filterLibre1.FiltreFicheBloque = False
        Me.filterLibre1.FiltreFicheCache = False
        Me.filterLibre1.FiltreFicheSupprime = False
        Me.filterLibre1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterLibre1.Location = New System.Drawing.Point(406, 109)
        Me.filterLibre1.Name = "filterLibre1"
        Me.filterLibre1.Size = New System.Drawing.Size(152, 25)
        Me.filterLibre1.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Simple
        Me.filterLibre1.TabIndex = 8
        Me.filterLibre1.WhereValue = ""
        '
        'triLibre1
        '
        Me.triLibre1.BackColor = System.Drawing.Color.Transparent
        Me.triLibre1.DataValue = Nothing
        Me.triLibre1.DisplayText = ""
        Me.triLibre1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triLibre1.Location = New System.Drawing.Point(238, 111)
        Me.triLibre1.Name = "triLibre1"
        Me.triLibre1.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triLibre1.Size = New System.Drawing.Size(153, 24)
        Me.triLibre1.TabIndex = 7
        Me.triLibre1.ValueList = ValueList6
        '
        'pnlEdition
        '
        Me.pnlEdition.Controls.Add(Me.chkJourPassageDetail)
        Me.pnlEdition.Controls.Add(Me.chkExclureForfaitModuleJourArgent)
        Me.pnlEdition.Controls.Add(Me.triJourPassage)
        Me.pnlEdition.Controls.Add(Me.filterJourPassage)
        Me.pnlEdition.Controls.Add(Me.cboUsageJourPassage)
        Me.pnlEdition.Controls.Add(Me.lblTitreAppliJourPassage)
        Me.pnlEdition.Controls.Add(Me.lblTitreUsageJourPassage)
        Me.pnlEdition.Controls.Add(Me.cboAppliJourPassage)
        Me.pnlEdition.Controls.Add(Me.cboSemaine)
        Me.pnlEdition.Controls.Add(Me.lblSemaine)
        Me.pnlEdition.Location = New System.Drawing.Point(21, 220)
        Me.pnlEdition.Name = "pnlEdition"
        Me.pnlEdition.Size = New System.Drawing.Size(541, 98)
        Me.pnlEdition.TabIndex = 15
        '
        'chkJourPassageDetail
        '
        Me.chkJourPassageDetail.AutoSize = True
        Me.chkJourPassageDetail.Location = New System.Drawing.Point(13, 77)
        Me.chkJourPassageDetail.Name = "chkJourPassageDetail"
        Me.chkJourPassageDetail.Size = New System.Drawing.Size(69, 17)
        Me.chkJourPassageDetail.TabIndex = 9
        Me.chkJourPassageDetail.Text = "Détaillé"
        Me.chkJourPassageDetail.UseVisualStyleBackColor = True
        '
        'chkExclureForfaitModuleJourArgent
        '
        Me.chkExclureForfaitModuleJourArgent.AutoSize = True
        Me.chkExclureForfaitModuleJourArgent.Location = New System.Drawing.Point(13, 58)
        Me.chkExclureForfaitModuleJourArgent.Name = "chkExclureForfaitModuleJourArgent"
        Me.chkExclureForfaitModuleJourArgent.Size = New System.Drawing.Size(349, 17)
        Me.chkExclureForfaitModuleJourArgent.TabIndex = 8
        Me.chkExclureForfaitModuleJourArgent.Text = "Exclure les jours hors forfait des hôtes au forfait modulé"
        Me.chkExclureForfaitModuleJourArgent.UseVisualStyleBackColor = True
        '
        'triJourPassage
        '
        Me.triJourPassage.BackColor = System.Drawing.Color.Transparent
        Me.triJourPassage.DataValue = Nothing
        Me.triJourPassage.DisplayText = ""
        Me.triJourPassage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triJourPassage.Location = New System.Drawing.Point(217, 3)
        Me.triJourPassage.Name = "triJourPassage"
        Me.triJourPassage.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triJourPassage.Size = New System.Drawing.Size(153, 24)
        Me.triJourPassage.TabIndex = 0
        Me.triJourPassage.ValueList = ValueList7
        '
        'filterJourPassage
        '
        Me.filterJourPassage.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterJourPassage.BackColor = System.Drawing.Color.Transparent
        Me.filterJourPassage.Checked = False
        Me.filterJourPassage.Detail = True
        Me.filterJourPassage.Etab_Id = 0
        Me.filterJourPassage.FicheBloque = False
        Me.filterJourPassage.FicheCache = False
        Me.filterJourPassage.FicheSupprime = False
        Me.filterJourPassage.Fichier = Nothing
        Me.filterJourPassage.FiltreFicheBloque = False
        Me.filterJourPassage.FiltreFicheCache = False
        Me.filterJourPassage.FiltreFicheSupprime = False
        Me.filterJourPassage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterJourPassage.Location = New System.Drawing.Point(385, 1)
        Me.filterJourPassage.Name = "filterJourPassage"
        Me.filterJourPassage.Size = New System.Drawing.Size(152, 25)
        Me.filterJourPassage.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Simple
        Me.filterJourPassage.TabIndex = 1
        Me.filterJourPassage.WhereValue = ""
        '
        'cboUsageJourPassage
        '
        Me.cboUsageJourPassage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboUsageJourPassage.Location = New System.Drawing.Point(267, 33)
        Me.cboUsageJourPassage.Name = "cboUsageJourPassage"
        Me.cboUsageJourPassage.Size = New System.Drawing.Size(134, 22)
        Me.cboUsageJourPassage.TabIndex = 5
        '
        'lblTitreAppliJourPassage
        '
        Me.lblTitreAppliJourPassage.AutoSize = True
        Me.lblTitreAppliJourPassage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAppliJourPassage.Location = New System.Drawing.Point(13, 37)
        Me.lblTitreAppliJourPassage.Name = "lblTitreAppliJourPassage"
        Me.lblTitreAppliJourPassage.Size = New System.Drawing.Size(67, 15)
        Me.lblTitreAppliJourPassage.TabIndex = 2
        Me.lblTitreAppliJourPassage.Text = "Application"
        '
        'lblTitreUsageJourPassage
        '
        Me.lblTitreUsageJourPassage.AutoSize = True
        Me.lblTitreUsageJourPassage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreUsageJourPassage.Location = New System.Drawing.Point(226, 37)
        Me.lblTitreUsageJourPassage.Name = "lblTitreUsageJourPassage"
        Me.lblTitreUsageJourPassage.Size = New System.Drawing.Size(39, 15)
        Me.lblTitreUsageJourPassage.TabIndex = 4
        Me.lblTitreUsageJourPassage.Text = "Usage"
        '
        'cboAppliJourPassage
        '
        Me.cboAppliJourPassage.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboAppliJourPassage.Location = New System.Drawing.Point(82, 33)
        Me.cboAppliJourPassage.Name = "cboAppliJourPassage"
        Me.cboAppliJourPassage.Size = New System.Drawing.Size(134, 22)
        Me.cboAppliJourPassage.TabIndex = 3
        '
        'cboSemaine
        '
        Me.cboSemaine.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboSemaine.DisplayLayout.Appearance = Appearance2
        Me.cboSemaine.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSemaine.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSemaine.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.cboSemaine.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboSemaine.DisplayLayout.GroupByBox.Prompt = "Drag a column header here to group by that column."
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboSemaine.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.cboSemaine.DisplayLayout.MaxColScrollRegions = 1
        Me.cboSemaine.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboSemaine.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboSemaine.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.cboSemaine.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboSemaine.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboSemaine.DisplayLayout.Override.CellAppearance = Appearance9
        Me.cboSemaine.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboSemaine.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.cboSemaine.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.cboSemaine.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.cboSemaine.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboSemaine.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.cboSemaine.DisplayLayout.Override.RowAppearance = Appearance12
        Me.cboSemaine.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboSemaine.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.cboSemaine.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboSemaine.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboSemaine.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboSemaine.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboSemaine.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboSemaine.Location = New System.Drawing.Point(467, 32)
        Me.cboSemaine.Name = "cboSemaine"
        Me.cboSemaine.Size = New System.Drawing.Size(72, 23)
        Me.cboSemaine.TabIndex = 7
        '
        'lblSemaine
        '
        Me.lblSemaine.AutoSize = True
        Me.lblSemaine.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSemaine.Location = New System.Drawing.Point(411, 37)
        Me.lblSemaine.Name = "lblSemaine"
        Me.lblSemaine.Size = New System.Drawing.Size(54, 15)
        Me.lblSemaine.TabIndex = 6
        Me.lblSemaine.Text = "Semaine"
        '
        'pnlBiometrie
        '
        Me.pnlBiometrie.Controls.Add(Me.triBiometrie)
        Me.pnlBiometrie.Controls.Add(Me.filterBiometrie)
        Me.pnlBiometrie.Location = New System.Drawing.Point(234, 192)
        Me.pnlBiometrie.Name = "pnlBiometrie"
        Me.pnlBiometrie.Size = New System.Drawing.Size(328, 27)
        Me.pnlBiometrie.TabIndex = 14
        '
        'triBiometrie
        '
        Me.triBiometrie.BackColor = System.Drawing.Color.Transparent
        Me.triBiometrie.DataValue = Nothing
        Me.triBiometrie.DisplayText = ""
        Me.triBiometrie.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triBiometrie.Location = New System.Drawing.Point(4, 3)
        Me.triBiometrie.Name = "triBiometrie"
        Me.triBiometrie.Ordre = VELRELIA.Global.OrdreTri.Ascendant
        Me.triBiometrie.Size = New System.Drawing.Size(153, 24)
        Me.triBiometrie.TabIndex = 0
        Me.triBiometrie.ValueList = ValueList8
        '
        'filterBiometrie
        '
        Me.filterBiometrie.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterBiometrie.BackColor = System.Drawing.Color.Transparent
        Me.filterBiometrie.Checked = False
        Me.filterBiometrie.Detail = True
        Me.filterBiometrie.Etab_Id = 0
        Me.filterBiometrie.FicheBloque = False
        Me.filterBiometrie.FicheCache = False
        Me.filterBiometrie.FicheSupprime = False
        Me.filterBiometrie.Fichier = Nothing
        Me.filterBiometrie.FiltreFicheBloque = False
        Me.filterBiometrie.FiltreFicheCache = False
        Me.filterBiometrie.FiltreFicheSupprime = False
        Me.filterBiometrie.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterBiometrie.Location = New System.Drawing.Point(172, 1)
        Me.filterBiometrie.Name = "filterBiometrie"
        Me.filterBiometrie.Size = New System.Drawing.Size(152, 25)
        Me.filterBiometrie.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Simple
        Me.filterBiometrie.TabIndex = 1
        Me.filterBiometrie.WhereValue = ""
        '
        'UltraPictureBox1
        '
        Appearance14.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance14
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = resources.GetObject("UltraPictureBox1.Image")
        Me.UltraPictureBox1.Location = New System.Drawing.Point(418, 379)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(21, 21)
        Me.UltraPictureBox1.TabIndex = 3
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(431, 389)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(236, 59)
        Me.UltraGroupBox1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 31)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pour les éditions avec les soldes :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Menu Comptabilité / Situation des compt" & _
            "es"
        '
        'pnlSimpleCodeBarre
        '
        Me.pnlSimpleCodeBarre.Controls.Add(Me.filterSimpleCodeBarre)
        Me.pnlSimpleCodeBarre.Controls.Add(Me.triSimpleCodeBarre)
        Me.pnlSimpleCodeBarre.Location = New System.Drawing.Point(234, 164)
        Me.pnlSimpleCodeBarre.Name = "pnlSimpleCodeBarre"
        Me.pnlSimpleCodeBarre.Size = New System.Drawing.Size(328, 27)
        Me.pnlSimpleCodeBarre.TabIndex = 13
        '
        'frmHoteEdit
        '
        Me.ClientSize = New System.Drawing.Size(690, 490)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.MaximumSize = New System.Drawing.Size(690, 490)
        Me.MinimumSize = New System.Drawing.Size(690, 490)
        Me.Name = "frmHoteEdit"
        Me.Text = "Edition des hôtes"
        Me.pnlForm.ResumeLayout(False)
        Me.grpImprimante.ResumeLayout(False)
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEdition.ResumeLayout(False)
        Me.pnlEdition.ResumeLayout(False)
        Me.pnlEdition.PerformLayout()
        CType(Me.cboUsageJourPassage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAppliJourPassage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSemaine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBiometrie.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.pnlSimpleCodeBarre.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdRTFLibre2 As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdRTFLibre1 As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents filterLibre2 As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triLibre2 As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterLibre1 As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triLibre1 As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterRedoublant As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triRedoublant As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents triSimple As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterSimple As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterDetail As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triDetail As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grpImprimante As System.Windows.Forms.GroupBox
    Friend WithEvents filterSimpleCodeBarre As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triSimpleCodeBarre As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterJourPassage As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triJourPassage As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents cboAppliJourPassage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreAppliJourPassage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSemaine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboSemaine As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboUsageJourPassage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreUsageJourPassage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlEdition As System.Windows.Forms.Panel
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkExclureForfaitModuleJourArgent As System.Windows.Forms.CheckBox
    Friend WithEvents chkJourPassageDetail As System.Windows.Forms.CheckBox
    Friend WithEvents triBiometrie As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterBiometrie As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents pnlBiometrie As System.Windows.Forms.Panel
    Friend WithEvents pnlSimpleCodeBarre As System.Windows.Forms.Panel

End Class
