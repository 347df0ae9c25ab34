<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJournal
    Inherits VELRELIA.Forms.FormTS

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJournal))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreEtab = New System.Windows.Forms.Label
        Me.cboCompte = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreCompte = New System.Windows.Forms.Label
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.grdJournal = New VELRELIA.ControlsLook.TS_Grid
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cboActe = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreActe = New System.Windows.Forms.Label
        Me.txtTotalDebit = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalDebit = New Infragistics.Win.Misc.UltraLabel
        Me.txtTotalCredit = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreTotalCredit = New Infragistics.Win.Misc.UltraLabel
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.pnlSelection = New System.Windows.Forms.Panel
        Me.grpFiltre = New System.Windows.Forms.GroupBox
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.grdModePaiement = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.triEncaiss = New VELRELIA.ControlsLook.TS_ComboTri
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.optJournal = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.txtNumPiece = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpTotalTableau = New System.Windows.Forms.GroupBox
        Me.grpTotalCompte = New System.Windows.Forms.GroupBox
        Me.lblTitreTotalDebitCompte = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTotalCreditCompte = New Infragistics.Win.Misc.UltraLabel
        Me.txtTotalCreditCompte = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtTotalDebitCompte = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.pnlForm.SuspendLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboActe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelection.SuspendLayout()
        Me.pnlSelection.SuspendLayout()
        Me.grpFiltre.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.optJournal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumPiece, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTotalTableau.SuspendLayout()
        Me.grpTotalCompte.SuspendLayout()
        CType(Me.txtTotalCreditCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalDebitCompte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.grpTotalCompte)
        Me.pnlForm.Controls.Add(Me.grpTotalTableau)
        Me.pnlForm.Controls.Add(Me.Label1)
        Me.pnlForm.Controls.Add(Me.txtNumPiece)
        Me.pnlForm.Controls.Add(Me.optJournal)
        Me.pnlForm.Controls.Add(Me.GroupBox1)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.grdJournal)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Size = New System.Drawing.Size(1004, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdJournal, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.optJournal, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.txtNumPiece, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.Label1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpTotalTableau, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpTotalCompte, 0)
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(104, 19)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(225, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitreEtab
        '
        Me.lblTitreEtab.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtab.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtab.Location = New System.Drawing.Point(8, 24)
        Me.lblTitreEtab.Name = "lblTitreEtab"
        Me.lblTitreEtab.Size = New System.Drawing.Size(90, 16)
        Me.lblTitreEtab.TabIndex = 0
        Me.lblTitreEtab.Text = "Etablissement"
        '
        'cboCompte
        '
        Me.cboCompte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCompte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboCompte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCompte.Location = New System.Drawing.Point(104, 41)
        Me.cboCompte.Name = "cboCompte"
        Me.cboCompte.Size = New System.Drawing.Size(225, 23)
        Me.cboCompte.TabIndex = 2
        '
        'lblTitreCompte
        '
        Me.lblTitreCompte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCompte.Location = New System.Drawing.Point(8, 46)
        Me.lblTitreCompte.Name = "lblTitreCompte"
        Me.lblTitreCompte.Size = New System.Drawing.Size(90, 16)
        Me.lblTitreCompte.TabIndex = 0
        Me.lblTitreCompte.Text = "Compte"
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(222, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Journal des écritures"
        '
        'grdJournal
        '
        Me.grdJournal.ActiveCell = Nothing
        Me.grdJournal.ActiveRow = Nothing
        Me.grdJournal.AfficheAucuneDonnee = True
        Me.grdJournal.AfficheExpand = False
        Me.grdJournal.AfficheExportExcel = True
        Me.grdJournal.AfficheExportMail = False
        Me.grdJournal.AfficheImprimer = False
        Me.grdJournal.AfficheLigneActive = False
        Me.grdJournal.AfficheNbLigne = True
        Me.grdJournal.AfficheNbSelect = False
        Me.grdJournal.AfficheRecherche = True
        Me.grdJournal.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdJournal.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdJournal.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdJournal.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdJournal.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdJournal.ColonneSelect = Nothing
        Me.grdJournal.ColToSearch = Nothing
        Me.grdJournal.ColumnsSortedByValue = CType(resources.GetObject("grdJournal.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdJournal.CreationFilter = Nothing
        Me.grdJournal.DataErrorCellAppearance = Appearance2
        Me.grdJournal.DataSource = Nothing
        Me.grdJournal.DefaultRowHeight = -1
        Me.grdJournal.ExpandDetail = True
        Me.grdJournal.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdJournal.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdJournal.LigneActive = 0
        Me.grdJournal.Location = New System.Drawing.Point(15, 207)
        Me.grdJournal.MarqueeText = ""
        Me.grdJournal.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdJournal.ModeExpand = VELRELIA.ControlsLook.ModeExpand.FirstRowExpanded
        Me.grdJournal.Name = "grdJournal"
        Me.grdJournal.NbSelect = 0
        Me.grdJournal.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdJournal.RowSelectorWidth = 0
        Me.grdJournal.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdJournal.RowSpacingBefore = -1
        Me.grdJournal.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdJournal.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdJournal.Size = New System.Drawing.Size(980, 312)
        Me.grdJournal.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdJournal.TabIndex = 5
        Me.grdJournal.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdJournal.ToolTipText = ""
        Me.grdJournal.UnSelectRow = True
        Me.grdJournal.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(6, 100)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(393, 37)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 1
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(147, 111)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 4
        '
        'cboActe
        '
        Me.cboActe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboActe.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboActe.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboActe.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboActe.Location = New System.Drawing.Point(104, 63)
        Me.cboActe.Name = "cboActe"
        Me.cboActe.Size = New System.Drawing.Size(225, 23)
        Me.cboActe.TabIndex = 3
        '
        'lblTitreActe
        '
        Me.lblTitreActe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreActe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreActe.Location = New System.Drawing.Point(8, 68)
        Me.lblTitreActe.Name = "lblTitreActe"
        Me.lblTitreActe.Size = New System.Drawing.Size(90, 16)
        Me.lblTitreActe.TabIndex = 0
        Me.lblTitreActe.Text = "Ecriture"
        '
        'txtTotalDebit
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance10.TextHAlignAsString = "Right"
        Me.txtTotalDebit.Appearance = Appearance10
        Me.txtTotalDebit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalDebit.Enabled = False
        Me.txtTotalDebit.Location = New System.Drawing.Point(81, 17)
        Me.txtTotalDebit.Name = "txtTotalDebit"
        Me.txtTotalDebit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalDebit.TabIndex = 0
        Me.txtTotalDebit.Text = "0"
        '
        'lblTitreTotalDebit
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreTotalDebit.Appearance = Appearance3
        Me.lblTitreTotalDebit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalDebit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalDebit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalDebit.Location = New System.Drawing.Point(6, 20)
        Me.lblTitreTotalDebit.Name = "lblTitreTotalDebit"
        Me.lblTitreTotalDebit.Size = New System.Drawing.Size(69, 16)
        Me.lblTitreTotalDebit.TabIndex = 0
        Me.lblTitreTotalDebit.Text = "Total débit"
        '
        'txtTotalCredit
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance9.TextHAlignAsString = "Right"
        Me.txtTotalCredit.Appearance = Appearance9
        Me.txtTotalCredit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalCredit.Enabled = False
        Me.txtTotalCredit.Location = New System.Drawing.Point(267, 17)
        Me.txtTotalCredit.Name = "txtTotalCredit"
        Me.txtTotalCredit.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalCredit.TabIndex = 0
        Me.txtTotalCredit.Text = "0"
        '
        'lblTitreTotalCredit
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreTotalCredit.Appearance = Appearance8
        Me.lblTitreTotalCredit.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalCredit.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalCredit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalCredit.Location = New System.Drawing.Point(192, 20)
        Me.lblTitreTotalCredit.Name = "lblTitreTotalCredit"
        Me.lblTitreTotalCredit.Size = New System.Drawing.Size(69, 16)
        Me.lblTitreTotalCredit.TabIndex = 0
        Me.lblTitreTotalCredit.Text = "Total crédit"
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.pnlSelection)
        Me.grpSelection.Location = New System.Drawing.Point(15, 37)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(726, 156)
        Me.grpSelection.TabIndex = 1
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'pnlSelection
        '
        Me.pnlSelection.Controls.Add(Me.grpFiltre)
        Me.pnlSelection.Controls.Add(Me.tsPeriode)
        Me.pnlSelection.Controls.Add(Me.lblTitreEtab)
        Me.pnlSelection.Controls.Add(Me.cboCompte)
        Me.pnlSelection.Controls.Add(Me.cboEtab)
        Me.pnlSelection.Controls.Add(Me.lblTitreActe)
        Me.pnlSelection.Controls.Add(Me.lblTitreCompte)
        Me.pnlSelection.Controls.Add(Me.grdModePaiement)
        Me.pnlSelection.Controls.Add(Me.cboActe)
        Me.pnlSelection.Location = New System.Drawing.Point(6, 12)
        Me.pnlSelection.Name = "pnlSelection"
        Me.pnlSelection.Size = New System.Drawing.Size(714, 140)
        Me.pnlSelection.TabIndex = 22
        '
        'grpFiltre
        '
        Me.grpFiltre.Controls.Add(Me.filterHote)
        Me.grpFiltre.Location = New System.Drawing.Point(350, 12)
        Me.grpFiltre.Name = "grpFiltre"
        Me.grpFiltre.Size = New System.Drawing.Size(94, 74)
        Me.grpFiltre.TabIndex = 25
        Me.grpFiltre.TabStop = False
        Me.grpFiltre.Text = "Filtre"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.TousAppli
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(9, 14)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(81, 53)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'grdModePaiement
        '
        Me.grdModePaiement.AfficheExpand = False
        Me.grdModePaiement.AfficheExportExcel = False
        Me.grdModePaiement.AfficheNbLigne = False
        Me.grdModePaiement.AfficheNbSelect = False
        Me.grdModePaiement.AfficheRecherche = False
        Me.grdModePaiement.Appli = VELRELIA.Global.Appli.fMain
        Me.grdModePaiement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdModePaiement.BackColor = System.Drawing.Color.Transparent
        Me.grdModePaiement.CheckBoxOnColumnHeaderGrid = False
        Me.grdModePaiement.DataSource = Nothing
        Me.grdModePaiement.Etab = 0
        Me.grdModePaiement.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.FontData.Name = "Tahoma"
        Appearance12.FontData.SizeInPoints = 8.0!
        Appearance12.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance12.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdModePaiement.HeaderAppearance = Appearance12
        Me.grdModePaiement.HeaderFontData = Appearance12.FontData
        Me.grdModePaiement.Location = New System.Drawing.Point(465, 5)
        Me.grdModePaiement.MarqueeText = ""
        Me.grdModePaiement.Name = "grdModePaiement"
        Me.grdModePaiement.Size = New System.Drawing.Size(239, 132)
        Me.grdModePaiement.TabIndex = 7
        Me.grdModePaiement.TextGrid = "Modes de règlement"
        Me.grdModePaiement.Valeur = ""
        Me.grdModePaiement.ValeurArray = CType(resources.GetObject("grdModePaiement.ValeurArray"), System.Collections.ArrayList)
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(15, 201)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdAppliquer.TabIndex = 3
        '
        'triEncaiss
        '
        Me.triEncaiss.BackColor = System.Drawing.Color.WhiteSmoke
        Me.triEncaiss.DataValue = Nothing
        Me.triEncaiss.DisplayText = ""
        Me.triEncaiss.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triEncaiss.Location = New System.Drawing.Point(16, 33)
        Me.triEncaiss.Name = "triEncaiss"
        Me.triEncaiss.Ordre = VELRELIA.Global.OrdreTri.Aucun
        Me.triEncaiss.Size = New System.Drawing.Size(209, 24)
        Me.triEncaiss.TabIndex = 8
        Me.triEncaiss.ValueList = ValueList1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboImprimante)
        Me.GroupBox1.Controls.Add(Me.triEncaiss)
        Me.GroupBox1.Controls.Add(Me.cmdImprimer)
        Me.GroupBox1.Location = New System.Drawing.Point(757, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(238, 156)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Imprimer"
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(16, 63)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(209, 23)
        Me.cboImprimante.TabIndex = 9
        '
        'optJournal
        '
        Appearance14.BackColor = System.Drawing.Color.Transparent
        Appearance14.BackColor2 = System.Drawing.Color.Transparent
        Me.optJournal.Appearance = Appearance14
        Me.optJournal.BackColor = System.Drawing.Color.Transparent
        Me.optJournal.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optJournal.CheckedIndex = 0
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BackColor2 = System.Drawing.Color.Transparent
        Me.optJournal.ItemAppearance = Appearance1
        Me.optJournal.ItemOrigin = New System.Drawing.Point(5, 0)
        ValueListItem1.DataValue = "Selection"
        ValueListItem1.DisplayText = " "
        ValueListItem2.DataValue = "UnePiece"
        ValueListItem2.DisplayText = " "
        Me.optJournal.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optJournal.ItemSpacingVertical = 5
        Me.optJournal.Location = New System.Drawing.Point(84, 35)
        Me.optJournal.Name = "optJournal"
        Me.optJournal.Size = New System.Drawing.Size(50, 19)
        Me.optJournal.TabIndex = 19
        Me.optJournal.Text = " "
        '
        'txtNumPiece
        '
        Me.txtNumPiece.Enabled = False
        Me.txtNumPiece.Location = New System.Drawing.Point(260, 32)
        Me.txtNumPiece.MaskInput = "nnnnnnnn"
        Me.txtNumPiece.MaxValue = 99999999
        Me.txtNumPiece.MinValue = 0
        Me.txtNumPiece.Name = "txtNumPiece"
        Me.txtNumPiece.Nullable = True
        Me.txtNumPiece.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtNumPiece.Size = New System.Drawing.Size(90, 22)
        Me.txtNumPiece.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtNumPiece.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(139, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "La pièce comptable"
        '
        'grpTotalTableau
        '
        Me.grpTotalTableau.Controls.Add(Me.lblTitreTotalDebit)
        Me.grpTotalTableau.Controls.Add(Me.lblTitreTotalCredit)
        Me.grpTotalTableau.Controls.Add(Me.txtTotalCredit)
        Me.grpTotalTableau.Controls.Add(Me.txtTotalDebit)
        Me.grpTotalTableau.Location = New System.Drawing.Point(634, 524)
        Me.grpTotalTableau.Name = "grpTotalTableau"
        Me.grpTotalTableau.Size = New System.Drawing.Size(362, 47)
        Me.grpTotalTableau.TabIndex = 23
        Me.grpTotalTableau.TabStop = False
        Me.grpTotalTableau.Text = "Totaux des pièces comptables du tableau"
        '
        'grpTotalCompte
        '
        Me.grpTotalCompte.Controls.Add(Me.lblTitreTotalDebitCompte)
        Me.grpTotalCompte.Controls.Add(Me.lblTitreTotalCreditCompte)
        Me.grpTotalCompte.Controls.Add(Me.txtTotalCreditCompte)
        Me.grpTotalCompte.Controls.Add(Me.txtTotalDebitCompte)
        Me.grpTotalCompte.Location = New System.Drawing.Point(261, 524)
        Me.grpTotalCompte.Name = "grpTotalCompte"
        Me.grpTotalCompte.Size = New System.Drawing.Size(362, 47)
        Me.grpTotalCompte.TabIndex = 24
        Me.grpTotalCompte.TabStop = False
        Me.grpTotalCompte.Text = "Totaux"
        Me.grpTotalCompte.Visible = False
        '
        'lblTitreTotalDebitCompte
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreTotalDebitCompte.Appearance = Appearance5
        Me.lblTitreTotalDebitCompte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalDebitCompte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalDebitCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalDebitCompte.Location = New System.Drawing.Point(6, 20)
        Me.lblTitreTotalDebitCompte.Name = "lblTitreTotalDebitCompte"
        Me.lblTitreTotalDebitCompte.Size = New System.Drawing.Size(69, 16)
        Me.lblTitreTotalDebitCompte.TabIndex = 0
        Me.lblTitreTotalDebitCompte.Text = "Total débit"
        '
        'lblTitreTotalCreditCompte
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreTotalCreditCompte.Appearance = Appearance11
        Me.lblTitreTotalCreditCompte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalCreditCompte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTotalCreditCompte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalCreditCompte.Location = New System.Drawing.Point(192, 20)
        Me.lblTitreTotalCreditCompte.Name = "lblTitreTotalCreditCompte"
        Me.lblTitreTotalCreditCompte.Size = New System.Drawing.Size(69, 16)
        Me.lblTitreTotalCreditCompte.TabIndex = 0
        Me.lblTitreTotalCreditCompte.Text = "Total crédit"
        '
        'txtTotalCreditCompte
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance6.TextHAlignAsString = "Right"
        Me.txtTotalCreditCompte.Appearance = Appearance6
        Me.txtTotalCreditCompte.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalCreditCompte.Enabled = False
        Me.txtTotalCreditCompte.Location = New System.Drawing.Point(267, 17)
        Me.txtTotalCreditCompte.Name = "txtTotalCreditCompte"
        Me.txtTotalCreditCompte.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalCreditCompte.TabIndex = 0
        Me.txtTotalCreditCompte.Text = "0"
        '
        'txtTotalDebitCompte
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance7.TextHAlignAsString = "Right"
        Me.txtTotalDebitCompte.Appearance = Appearance7
        Me.txtTotalDebitCompte.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalDebitCompte.Enabled = False
        Me.txtTotalDebitCompte.Location = New System.Drawing.Point(81, 17)
        Me.txtTotalDebitCompte.Name = "txtTotalDebitCompte"
        Me.txtTotalDebitCompte.Size = New System.Drawing.Size(87, 22)
        Me.txtTotalDebitCompte.TabIndex = 0
        Me.txtTotalDebitCompte.Text = "0"
        '
        'frmJournal
        '
        Me.ClientSize = New System.Drawing.Size(1012, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmJournal"
        Me.Text = "Journal des écritures"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        CType(Me.cboCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboActe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalCredit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelection.ResumeLayout(False)
        Me.pnlSelection.ResumeLayout(False)
        Me.pnlSelection.PerformLayout()
        Me.grpFiltre.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.optJournal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumPiece, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTotalTableau.ResumeLayout(False)
        Me.grpTotalTableau.PerformLayout()
        Me.grpTotalCompte.ResumeLayout(False)
        Me.grpTotalCompte.PerformLayout()
        CType(Me.txtTotalCreditCompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalDebitCompte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreEtab As System.Windows.Forms.Label
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdJournal As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents txtTotalDebit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalDebit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalCredit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalCredit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreCompte As System.Windows.Forms.Label
    Friend WithEvents cboActe As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreActe As System.Windows.Forms.Label
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents triEncaiss As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents grdModePaiement As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents optJournal As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtNumPiece As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlSelection As System.Windows.Forms.Panel
    Friend WithEvents grpTotalTableau As System.Windows.Forms.GroupBox
    Friend WithEvents grpTotalCompte As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreTotalDebitCompte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTotalCreditCompte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalCreditCompte As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTotalDebitCompte As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpFiltre As System.Windows.Forms.GroupBox

End Class
