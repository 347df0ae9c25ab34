<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFactureCharlemagne
    Inherits VELRELIA.Forms.FormTS

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFactureCharlemagne))
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreFactureTotal = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMontantFactureTotal = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.grpSelection = New System.Windows.Forms.GroupBox()
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.grpTotaux = New System.Windows.Forms.GroupBox()
        Me.txtSoldeFinTotal = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSoldeDebutTotal = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.grpPeriode = New System.Windows.Forms.GroupBox()
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode()
        Me.cmdExecuter = New VELRELIA.ControlsLook.TS_Bouton()
        Me.lblCharlemagneExportLastSynchroOk = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.grpInfos = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.chkInclureSoldesPositifs = New System.Windows.Forms.CheckBox()
        Me.txtMontantRemboursementTotal = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreRemboursementTotal = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlForm.SuspendLayout()
        CType(Me.txtMontantFactureTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelection.SuspendLayout()
        Me.grpTotaux.SuspendLayout()
        CType(Me.txtSoldeFinTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoldeDebutTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriode.SuspendLayout()
        Me.grpInfos.SuspendLayout()
        CType(Me.txtMontantRemboursementTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.chkInclureSoldesPositifs)
        Me.pnlForm.Controls.Add(Me.grpInfos)
        Me.pnlForm.Controls.Add(Me.lblCharlemagneExportLastSynchroOk)
        Me.pnlForm.Controls.Add(Me.UltraLabel8)
        Me.pnlForm.Controls.Add(Me.cmdExecuter)
        Me.pnlForm.Controls.Add(Me.grpPeriode)
        Me.pnlForm.Controls.Add(Me.grpTotaux)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grpSelection)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 582)
        Me.pnlForm.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpTotaux, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdExecuter, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel8, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblCharlemagneExportLastSynchroOk, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpInfos, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.chkInclureSoldesPositifs, 0)
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = True
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = False
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance1
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHote.ForceMultiSelect = True
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(15, 158)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Selection
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHote.Size = New System.Drawing.Size(978, 343)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 5
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(388, 28)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Facturation dans Charlemagne"
        '
        'lblTitreFactureTotal
        '
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreFactureTotal.Appearance = Appearance2
        Me.lblTitreFactureTotal.AutoSize = True
        Me.lblTitreFactureTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFactureTotal.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreFactureTotal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFactureTotal.Location = New System.Drawing.Point(394, 18)
        Me.lblTitreFactureTotal.Name = "lblTitreFactureTotal"
        Me.lblTitreFactureTotal.Size = New System.Drawing.Size(103, 15)
        Me.lblTitreFactureTotal.TabIndex = 0
        Me.lblTitreFactureTotal.Text = "Total à facturer"
        '
        'txtMontantFactureTotal
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance3.TextHAlignAsString = "Right"
        Me.txtMontantFactureTotal.Appearance = Appearance3
        Me.txtMontantFactureTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtMontantFactureTotal.Enabled = False
        Me.txtMontantFactureTotal.Location = New System.Drawing.Point(526, 14)
        Me.txtMontantFactureTotal.Name = "txtMontantFactureTotal"
        Me.txtMontantFactureTotal.Size = New System.Drawing.Size(87, 22)
        Me.txtMontantFactureTotal.TabIndex = 0
        Me.txtMontantFactureTotal.Text = "0"
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.filterHote)
        Me.grpSelection.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelection.Location = New System.Drawing.Point(17, 41)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(105, 111)
        Me.grpSelection.TabIndex = 1
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection"
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.Aucune
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.DateDebut = New Date(0L)
        Me.filterHote.DateFin = New Date(0L)
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreBorne = False
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.FiltreHistorique = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(14, 31)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(88, 61)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterHote.TabIndex = 1
        Me.filterHote.WhereValue = ""
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(14, 151)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdAppliquer.TabIndex = 3
        '
        'grpTotaux
        '
        Me.grpTotaux.BackColor = System.Drawing.Color.Transparent
        Me.grpTotaux.Controls.Add(Me.txtMontantRemboursementTotal)
        Me.grpTotaux.Controls.Add(Me.lblTitreRemboursementTotal)
        Me.grpTotaux.Controls.Add(Me.txtSoldeFinTotal)
        Me.grpTotaux.Controls.Add(Me.UltraLabel2)
        Me.grpTotaux.Controls.Add(Me.txtSoldeDebutTotal)
        Me.grpTotaux.Controls.Add(Me.UltraLabel1)
        Me.grpTotaux.Controls.Add(Me.txtMontantFactureTotal)
        Me.grpTotaux.Controls.Add(Me.lblTitreFactureTotal)
        Me.grpTotaux.Location = New System.Drawing.Point(371, 507)
        Me.grpTotaux.Name = "grpTotaux"
        Me.grpTotaux.Size = New System.Drawing.Size(622, 71)
        Me.grpTotaux.TabIndex = 7
        Me.grpTotaux.TabStop = False
        Me.grpTotaux.Text = "Montants totaux"
        '
        'txtSoldeFinTotal
        '
        Me.txtSoldeFinTotal.Anchor = System.Windows.Forms.AnchorStyles.Left
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance5.TextHAlignAsString = "Right"
        Me.txtSoldeFinTotal.Appearance = Appearance5
        Me.txtSoldeFinTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtSoldeFinTotal.Enabled = False
        Me.txtSoldeFinTotal.Location = New System.Drawing.Point(284, 29)
        Me.txtSoldeFinTotal.Name = "txtSoldeFinTotal"
        Me.txtSoldeFinTotal.Size = New System.Drawing.Size(87, 22)
        Me.txtSoldeFinTotal.TabIndex = 4
        Me.txtSoldeFinTotal.Text = "0"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance6
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(218, 33)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(60, 15)
        Me.UltraLabel2.TabIndex = 3
        Me.UltraLabel2.Text = "Soldes fin"
        '
        'txtSoldeDebutTotal
        '
        Me.txtSoldeDebutTotal.Anchor = System.Windows.Forms.AnchorStyles.Left
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance7.TextHAlignAsString = "Right"
        Me.txtSoldeDebutTotal.Appearance = Appearance7
        Me.txtSoldeDebutTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtSoldeDebutTotal.Enabled = False
        Me.txtSoldeDebutTotal.Location = New System.Drawing.Point(100, 29)
        Me.txtSoldeDebutTotal.Name = "txtSoldeDebutTotal"
        Me.txtSoldeDebutTotal.Size = New System.Drawing.Size(87, 22)
        Me.txtSoldeDebutTotal.TabIndex = 2
        Me.txtSoldeDebutTotal.Text = "0"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance8
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(16, 33)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(78, 15)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Soldes début"
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.tsPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(128, 41)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(163, 111)
        Me.grpPeriode.TabIndex = 8
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(13, 25)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(144, 79)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriode.TabIndex = 160
        '
        'cmdExecuter
        '
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        Me.cmdExecuter.Appearance = Appearance4
        Me.cmdExecuter.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuter.Enabled = False
        Me.cmdExecuter.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdExecuter.Location = New System.Drawing.Point(821, 107)
        Me.cmdExecuter.Name = "cmdExecuter"
        Me.cmdExecuter.Size = New System.Drawing.Size(172, 45)
        Me.cmdExecuter.TabIndex = 186
        Me.cmdExecuter.Text = "Exporter pour facturation dans Charlemagne"
        '
        'lblCharlemagneExportLastSynchroOk
        '
        Appearance9.TextHAlignAsString = "Center"
        Me.lblCharlemagneExportLastSynchroOk.Appearance = Appearance9
        Me.lblCharlemagneExportLastSynchroOk.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCharlemagneExportLastSynchroOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblCharlemagneExportLastSynchroOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCharlemagneExportLastSynchroOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCharlemagneExportLastSynchroOk.Location = New System.Drawing.Point(811, 94)
        Me.lblCharlemagneExportLastSynchroOk.Name = "lblCharlemagneExportLastSynchroOk"
        Me.lblCharlemagneExportLastSynchroOk.Size = New System.Drawing.Size(187, 13)
        Me.lblCharlemagneExportLastSynchroOk.TabIndex = 188
        Me.lblCharlemagneExportLastSynchroOk.Text = "Jamais"
        '
        'UltraLabel8
        '
        Appearance10.TextHAlignAsString = "Center"
        Me.UltraLabel8.Appearance = Appearance10
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic)
        Me.UltraLabel8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel8.Location = New System.Drawing.Point(811, 77)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(187, 13)
        Me.UltraLabel8.TabIndex = 187
        Me.UltraLabel8.Text = "Date du dernier export réalisé :"
        '
        'grpInfos
        '
        Me.grpInfos.Controls.Add(Me.Label1)
        Me.grpInfos.Controls.Add(Me.UltraPictureBox1)
        Me.grpInfos.Location = New System.Drawing.Point(297, 41)
        Me.grpInfos.Name = "grpInfos"
        Me.grpInfos.Size = New System.Drawing.Size(508, 85)
        Me.grpInfos.TabIndex = 189
        Me.grpInfos.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(39, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(464, 68)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'UltraPictureBox1
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance11
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = resources.GetObject("UltraPictureBox1.Image")
        Me.UltraPictureBox1.Location = New System.Drawing.Point(6, 0)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 3
        '
        'chkInclureSoldesPositifs
        '
        Me.chkInclureSoldesPositifs.AutoSize = True
        Me.chkInclureSoldesPositifs.Location = New System.Drawing.Point(303, 135)
        Me.chkInclureSoldesPositifs.Name = "chkInclureSoldesPositifs"
        Me.chkInclureSoldesPositifs.Size = New System.Drawing.Size(490, 17)
        Me.chkInclureSoldesPositifs.TabIndex = 190
        Me.chkInclureSoldesPositifs.Text = "Inclure les hôtes ayant un solde positif (il sera remis à 0 par un remboursement)"
        Me.chkInclureSoldesPositifs.UseVisualStyleBackColor = True
        '
        'txtMontantRemboursementTotal
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.FontData.BoldAsString = "True"
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance12.TextHAlignAsString = "Right"
        Me.txtMontantRemboursementTotal.Appearance = Appearance12
        Me.txtMontantRemboursementTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtMontantRemboursementTotal.Enabled = False
        Me.txtMontantRemboursementTotal.Location = New System.Drawing.Point(526, 42)
        Me.txtMontantRemboursementTotal.Name = "txtMontantRemboursementTotal"
        Me.txtMontantRemboursementTotal.Size = New System.Drawing.Size(87, 22)
        Me.txtMontantRemboursementTotal.TabIndex = 6
        Me.txtMontantRemboursementTotal.Text = "0"
        '
        'lblTitreRemboursementTotal
        '
        Appearance13.FontData.BoldAsString = "True"
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreRemboursementTotal.Appearance = Appearance13
        Me.lblTitreRemboursementTotal.AutoSize = True
        Me.lblTitreRemboursementTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRemboursementTotal.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRemboursementTotal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRemboursementTotal.Location = New System.Drawing.Point(394, 46)
        Me.lblTitreRemboursementTotal.Name = "lblTitreRemboursementTotal"
        Me.lblTitreRemboursementTotal.Size = New System.Drawing.Size(126, 15)
        Me.lblTitreRemboursementTotal.TabIndex = 5
        Me.lblTitreRemboursementTotal.Text = "Total à rembourser"
        '
        'frmFactureCharlemagne
        '
        Me.ClientSize = New System.Drawing.Size(1014, 611)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmFactureCharlemagne"
        Me.Text = "Facturation dans Charlemagne"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        CType(Me.txtMontantFactureTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelection.ResumeLayout(False)
        Me.grpTotaux.ResumeLayout(False)
        Me.grpTotaux.PerformLayout()
        CType(Me.txtSoldeFinTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoldeDebutTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriode.ResumeLayout(False)
        Me.grpInfos.ResumeLayout(False)
        CType(Me.txtMontantRemboursementTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreFactureTotal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents txtMontantFactureTotal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpTotaux As System.Windows.Forms.GroupBox
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents txtSoldeFinTotal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSoldeDebutTotal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdExecuter As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents lblCharlemagneExportLastSynchroOk As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpInfos As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents chkInclureSoldesPositifs As System.Windows.Forms.CheckBox
    Friend WithEvents txtMontantRemboursementTotal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRemboursementTotal As Infragistics.Win.Misc.UltraLabel
End Class
