Partial Class frmAcces
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList29 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList13 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList21 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList20 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList19 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcces))
        '
        'grdHistoAcces
        '
        Me.grdHistoAcces.ActiveCell = Nothing
        Me.grdHistoAcces.ActiveRow = Nothing
        Me.grdHistoAcces.AfficheAjoutPanier = False
        Me.grdHistoAcces.AfficheAucuneDonnee = True
        Me.grdHistoAcces.AfficheExpand = False
        Me.grdHistoAcces.AfficheExportExcel = True
        Me.grdHistoAcces.AfficheExportMail = False
        Me.grdHistoAcces.AfficheImprimer = True
        Me.grdHistoAcces.AfficheLigneActive = False
        Me.grdHistoAcces.AfficheNbLigne = True
        Me.grdHistoAcces.AfficheNbSelect = False
        Me.grdHistoAcces.AfficheRecherche = True
        Me.grdHistoAcces.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoAcces.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHistoAcces.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoAcces.BackColor = System.Drawing.SystemColors.Control
        Me.grdHistoAcces.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHistoAcces.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoAcces.ColonneSelect = Nothing
        Me.grdHistoAcces.ColToSearch = Nothing
        Me.grdHistoAcces.ColumnsSortedByValue = CType(resources.GetObject("grdHistoAcces.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoAcces.CreationFilter = Nothing
        Me.grdHistoAcces.DataErrorCellAppearance = appearance23
        Me.grdHistoAcces.DataSource = Nothing
        Me.grdHistoAcces.DefaultRowHeight = -1
        Me.grdHistoAcces.ExpandDetail = True
        Me.grdHistoAcces.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoAcces.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoAcces.LigneActive = 0
        Me.grdHistoAcces.Location = New System.Drawing.Point(12, 135)
        Me.grdHistoAcces.MarqueeText = ""
        Me.grdHistoAcces.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdHistoAcces.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdHistoAcces.Name = "grdHistoAcces"
        Me.grdHistoAcces.NbSelect = 0
        Me.grdHistoAcces.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoAcces.RowSelectorWidth = 0
        Me.grdHistoAcces.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoAcces.RowSpacingBefore = -1
        Me.grdHistoAcces.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdHistoAcces.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHistoAcces.Size = New System.Drawing.Size(800, 399)
        Me.grdHistoAcces.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoAcces.TabIndex = 5
        Me.grdHistoAcces.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdHistoAcces.ToolTipText = ""
        Me.grdHistoAcces.UnSelectRow = True
        Me.grdHistoAcces.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraLabel13
        '
        appearance4.BackColor = System.Drawing.Color.Transparent
        appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        appearance4.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.UltraLabel13.Appearance = appearance4
        Me.UltraLabel13.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel13.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel13.Location = New System.Drawing.Point(10, 10)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(225, 27)
        Me.UltraLabel13.TabIndex = 0
        Me.UltraLabel13.Text = "Historique des accès"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Controls.Add(Me.grpTypePassage)
        Me.tabPageEdition.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(988, 543)
        '
        'lblTitreEdition
        '
        appearance5.BackColor = System.Drawing.Color.Transparent
        appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        appearance5.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreEdition.Appearance = appearance5
        Me.lblTitreEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(320, 21)
        Me.lblTitreEdition.TabIndex = 15
        Me.lblTitreEdition.Text = "Editions liées aux accès"
        '
        'grpTypePassage
        '
        Me.grpTypePassage.BackColor = System.Drawing.Color.Transparent
        Me.grpTypePassage.Controls.Add(Me.PictureBox2)
        Me.grpTypePassage.Controls.Add(Me.PictureBox1)
        Me.grpTypePassage.Controls.Add(Me.dtHeureEdition)
        Me.grpTypePassage.Controls.Add(Me.lblTitreHeureEdition)
        Me.grpTypePassage.Controls.Add(Me.dtDateEdition)
        Me.grpTypePassage.Controls.Add(Me.lblTitreDateEdition)
        Me.grpTypePassage.Controls.Add(Me.optEditionAcces2)
        Me.grpTypePassage.Controls.Add(Me.cboEditionLecteur)
        Me.grpTypePassage.Controls.Add(Me.dtPeriodeEdition)
        Me.grpTypePassage.Controls.Add(Me.triAbsent)
        Me.grpTypePassage.Controls.Add(Me.lblTitreEditionLecteur)
        Me.grpTypePassage.Controls.Add(Me.triPresent)
        Me.grpTypePassage.Controls.Add(Me.triSansPassage)
        Me.grpTypePassage.Controls.Add(Me.triRefuse)
        Me.grpTypePassage.Controls.Add(Me.triAccepte)
        Me.grpTypePassage.Controls.Add(Me.cmdEditionImprimer)
        Me.grpTypePassage.Controls.Add(Me.cboImprimante)
        Me.grpTypePassage.Controls.Add(Me.filterAbsent)
        Me.grpTypePassage.Controls.Add(Me.filterSansPassage)
        Me.grpTypePassage.Controls.Add(Me.filterRefuse)
        Me.grpTypePassage.Controls.Add(Me.filterPresent)
        Me.grpTypePassage.Controls.Add(Me.filterAccepte)
        Me.grpTypePassage.Controls.Add(Me.optEditionAcces1)
        Me.grpTypePassage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpTypePassage.Location = New System.Drawing.Point(18, 57)
        Me.grpTypePassage.Name = "grpTypePassage"
        Me.grpTypePassage.Size = New System.Drawing.Size(947, 397)
        Me.grpTypePassage.TabIndex = 3
        Me.grpTypePassage.TabStop = False
        Me.grpTypePassage.Text = "Editions"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(472, 175)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(12, 52)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 23
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(472, 42)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 82)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 23
        Me.PictureBox1.TabStop = False
        '
        'dtHeureEdition
        '
        appearance6.BackColor = System.Drawing.SystemColors.Window
        appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        appearance6.TextHAlignAsString = "Center"
        Me.dtHeureEdition.Appearance = appearance6
        Me.dtHeureEdition.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[DateTime]
        Me.dtHeureEdition.Location = New System.Drawing.Point(750, 188)
        Me.dtHeureEdition.Name = "dtHeureEdition"
        Me.dtHeureEdition.Size = New System.Drawing.Size(52, 21)
        Me.dtHeureEdition.TabIndex = 22
        Me.dtHeureEdition.Text = ":"
        '
        'lblTitreHeureEdition
        '
        appearance7.ForeColor = System.Drawing.Color.Black
        appearance7.ForeColorDisabled = System.Drawing.Color.Black
        appearance7.TextHAlignAsString = "Left"
        appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreHeureEdition.Appearance = appearance7
        Me.lblTitreHeureEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreHeureEdition.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreHeureEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHeureEdition.Location = New System.Drawing.Point(707, 190)
        Me.lblTitreHeureEdition.Name = "lblTitreHeureEdition"
        Me.lblTitreHeureEdition.Size = New System.Drawing.Size(42, 18)
        Me.lblTitreHeureEdition.TabIndex = 20
        Me.lblTitreHeureEdition.Text = "Heure"
        '
        'dtDateEdition
        '
        appearance8.BackColor = System.Drawing.SystemColors.Window
        appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateEdition.Appearance = appearance8
        Me.dtDateEdition.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateEdition.Location = New System.Drawing.Point(550, 187)
        Me.dtDateEdition.Name = "dtDateEdition"
        Me.dtDateEdition.Size = New System.Drawing.Size(140, 22)
        Me.dtDateEdition.TabIndex = 21
        '
        'lblTitreDateEdition
        '
        Me.lblTitreDateEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateEdition.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateEdition.Location = New System.Drawing.Point(502, 192)
        Me.lblTitreDateEdition.Name = "lblTitreDateEdition"
        Me.lblTitreDateEdition.Size = New System.Drawing.Size(42, 18)
        Me.lblTitreDateEdition.TabIndex = 19
        Me.lblTitreDateEdition.Text = "Date"
        '
        'optEditionAcces2
        '
        Me.optEditionAcces2.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem4.DataValue = "Present"
        ValueListItem4.DisplayText = "Liste des présents"
        ValueListItem5.DataValue = "Absent"
        ValueListItem5.DisplayText = "Liste des absents"
        Me.optEditionAcces2.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5})
        Me.optEditionAcces2.ItemSpacingVertical = 15
        Me.optEditionAcces2.Location = New System.Drawing.Point(15, 170)
        Me.optEditionAcces2.Name = "optEditionAcces2"
        Me.optEditionAcces2.Size = New System.Drawing.Size(147, 59)
        Me.optEditionAcces2.TabIndex = 18
        '
        'cboEditionLecteur
        '
        appearance9.BackColor = System.Drawing.SystemColors.Window
        appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEditionLecteur.Appearance = appearance9
        Me.cboEditionLecteur.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboEditionLecteur.Location = New System.Drawing.Point(550, 74)
        Me.cboEditionLecteur.Name = "cboEditionLecteur"
        Me.cboEditionLecteur.Size = New System.Drawing.Size(140, 22)
        Me.cboEditionLecteur.TabIndex = 9
        '
        'dtPeriodeEdition
        '
        Me.dtPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.dtPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtPeriodeEdition.HeureVisible = False
        Me.dtPeriodeEdition.Location = New System.Drawing.Point(707, 53)
        Me.dtPeriodeEdition.MonthPeriode = False
        Me.dtPeriodeEdition.Name = "dtPeriodeEdition"
        Me.dtPeriodeEdition.Size = New System.Drawing.Size(151, 93)
        Me.dtPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.dtPeriodeEdition.TabIndex = 1
        '
        'triAbsent
        '
        Me.triAbsent.BackColor = System.Drawing.SystemColors.Control
        Me.triAbsent.DataValue = Nothing
        Me.triAbsent.DisplayText = ""
        Me.triAbsent.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triAbsent.Location = New System.Drawing.Point(164, 205)
        Me.triAbsent.Name = "triAbsent"
        Me.triAbsent.Ordre = VELRELIA.Global.OrdreTri.None
        Me.triAbsent.Size = New System.Drawing.Size(141, 22)
        Me.triAbsent.TabIndex = 17
        Me.triAbsent.ValueList = ValueList29
        '
        'lblTitreEditionLecteur
        '
        appearance10.ForeColor = System.Drawing.Color.Black
        appearance10.ForeColorDisabled = System.Drawing.Color.Black
        appearance10.TextHAlignAsString = "Left"
        appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreEditionLecteur.Appearance = appearance10
        Me.lblTitreEditionLecteur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEditionLecteur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEditionLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEditionLecteur.Location = New System.Drawing.Point(493, 76)
        Me.lblTitreEditionLecteur.Name = "lblTitreEditionLecteur"
        Me.lblTitreEditionLecteur.Size = New System.Drawing.Size(51, 18)
        Me.lblTitreEditionLecteur.TabIndex = 9
        Me.lblTitreEditionLecteur.Text = "Lecteur"
        '
        'triPresent
        '
        Me.triPresent.BackColor = System.Drawing.SystemColors.Control
        Me.triPresent.DataValue = Nothing
        Me.triPresent.DisplayText = ""
        Me.triPresent.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triPresent.Location = New System.Drawing.Point(164, 175)
        Me.triPresent.Name = "triPresent"
        Me.triPresent.Ordre = VELRELIA.Global.OrdreTri.None
        Me.triPresent.Size = New System.Drawing.Size(141, 22)
        Me.triPresent.TabIndex = 17
        Me.triPresent.ValueList = ValueList13
        '
        'triSansPassage
        '
        Me.triSansPassage.BackColor = System.Drawing.SystemColors.Control
        Me.triSansPassage.DataValue = Nothing
        Me.triSansPassage.DisplayText = ""
        Me.triSansPassage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triSansPassage.Location = New System.Drawing.Point(164, 102)
        Me.triSansPassage.Name = "triSansPassage"
        Me.triSansPassage.Ordre = VELRELIA.Global.OrdreTri.None
        Me.triSansPassage.Size = New System.Drawing.Size(141, 22)
        Me.triSansPassage.TabIndex = 17
        Me.triSansPassage.ValueList = ValueList21
        '
        'triRefuse
        '
        Me.triRefuse.BackColor = System.Drawing.SystemColors.Control
        Me.triRefuse.DataValue = Nothing
        Me.triRefuse.DisplayText = ""
        Me.triRefuse.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triRefuse.Location = New System.Drawing.Point(164, 72)
        Me.triRefuse.Name = "triRefuse"
        Me.triRefuse.Ordre = VELRELIA.Global.OrdreTri.None
        Me.triRefuse.Size = New System.Drawing.Size(141, 22)
        Me.triRefuse.TabIndex = 17
        Me.triRefuse.ValueList = ValueList20
        '
        'triAccepte
        '
        Me.triAccepte.BackColor = System.Drawing.SystemColors.Control
        Me.triAccepte.DataValue = Nothing
        Me.triAccepte.DisplayText = ""
        Me.triAccepte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triAccepte.Location = New System.Drawing.Point(164, 42)
        Me.triAccepte.Name = "triAccepte"
        Me.triAccepte.Ordre = VELRELIA.Global.OrdreTri.None
        Me.triAccepte.Size = New System.Drawing.Size(141, 22)
        Me.triAccepte.TabIndex = 17
        Me.triAccepte.ValueList = ValueList19
        '
        'cmdEditionImprimer
        '
        Me.cmdEditionImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionImprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdEditionImprimer.Location = New System.Drawing.Point(252, 308)
        Me.cmdEditionImprimer.Name = "cmdEditionImprimer"
        Me.cmdEditionImprimer.Size = New System.Drawing.Size(78, 40)
        Me.cmdEditionImprimer.TabIndex = 18
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(15, 315)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(229, 23)
        Me.cboImprimante.TabIndex = 17
        '
        'filterAbsent
        '
        Me.filterAbsent.Appli = VELRELIA.Global.Appli.actif
        Me.filterAbsent.BackColor = System.Drawing.Color.Transparent
        Me.filterAbsent.Checked = False
        Me.filterAbsent.DateDebut = New Date(CType(0, Long))
        Me.filterAbsent.DateFin = New Date(CType(0, Long))
        Me.filterAbsent.Detail = True
        Me.filterAbsent.Etab_Id = 0
        Me.filterAbsent.FicheBloque = False
        Me.filterAbsent.FicheCache = False
        Me.filterAbsent.FicheSupprime = False
        Me.filterAbsent.Fichier = Nothing
        Me.filterAbsent.FiltreBorne = False
        Me.filterAbsent.FiltreFicheBloque = False
        Me.filterAbsent.FiltreFicheCache = False
        Me.filterAbsent.FiltreFicheSupprime = False
        Me.filterAbsent.FiltreHistorique = False
        Me.filterAbsent.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterAbsent.Location = New System.Drawing.Point(321, 203)
        Me.filterAbsent.Name = "filterAbsent"
        Me.filterAbsent.Size = New System.Drawing.Size(152, 25)
        Me.filterAbsent.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterAbsent.TabIndex = 3
        Me.filterAbsent.WhereValue = ""
        '
        'filterSansPassage
        '
        Me.filterSansPassage.Appli = VELRELIA.Global.Appli.actif
        Me.filterSansPassage.BackColor = System.Drawing.Color.Transparent
        Me.filterSansPassage.Checked = False
        Me.filterSansPassage.DateDebut = New Date(CType(0, Long))
        Me.filterSansPassage.DateFin = New Date(CType(0, Long))
        Me.filterSansPassage.Detail = True
        Me.filterSansPassage.Etab_Id = 0
        Me.filterSansPassage.FicheBloque = False
        Me.filterSansPassage.FicheCache = False
        Me.filterSansPassage.FicheSupprime = False
        Me.filterSansPassage.Fichier = Nothing
        Me.filterSansPassage.FiltreBorne = False
        Me.filterSansPassage.FiltreFicheBloque = False
        Me.filterSansPassage.FiltreFicheCache = False
        Me.filterSansPassage.FiltreFicheSupprime = False
        Me.filterSansPassage.FiltreHistorique = False
        Me.filterSansPassage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterSansPassage.Location = New System.Drawing.Point(321, 100)
        Me.filterSansPassage.Name = "filterSansPassage"
        Me.filterSansPassage.Size = New System.Drawing.Size(145, 25)
        Me.filterSansPassage.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterSansPassage.TabIndex = 7
        Me.filterSansPassage.WhereValue = ""
        '
        'filterRefuse
        '
        Me.filterRefuse.Appli = VELRELIA.Global.Appli.actif
        Me.filterRefuse.BackColor = System.Drawing.Color.Transparent
        Me.filterRefuse.Checked = False
        Me.filterRefuse.DateDebut = New Date(CType(0, Long))
        Me.filterRefuse.DateFin = New Date(CType(0, Long))
        Me.filterRefuse.Detail = True
        Me.filterRefuse.Etab_Id = 0
        Me.filterRefuse.FicheBloque = False
        Me.filterRefuse.FicheCache = False
        Me.filterRefuse.FicheSupprime = False
        Me.filterRefuse.Fichier = Nothing
        Me.filterRefuse.FiltreBorne = False
        Me.filterRefuse.FiltreFicheBloque = False
        Me.filterRefuse.FiltreFicheCache = False
        Me.filterRefuse.FiltreFicheSupprime = False
        Me.filterRefuse.FiltreHistorique = False
        Me.filterRefuse.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterRefuse.Location = New System.Drawing.Point(321, 70)
        Me.filterRefuse.Name = "filterRefuse"
        Me.filterRefuse.Size = New System.Drawing.Size(145, 25)
        Me.filterRefuse.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterRefuse.TabIndex = 7
        Me.filterRefuse.WhereValue = ""
        '
        'filterPresent
        '
        Me.filterPresent.Appli = VELRELIA.Global.Appli.actif
        Me.filterPresent.BackColor = System.Drawing.Color.Transparent
        Me.filterPresent.Checked = False
        Me.filterPresent.DateDebut = New Date(CType(0, Long))
        Me.filterPresent.DateFin = New Date(CType(0, Long))
        Me.filterPresent.Detail = True
        Me.filterPresent.Etab_Id = 0
        Me.filterPresent.FicheBloque = False
        Me.filterPresent.FicheCache = False
        Me.filterPresent.FicheSupprime = False
        Me.filterPresent.Fichier = Nothing
        Me.filterPresent.FiltreBorne = False
        Me.filterPresent.FiltreFicheBloque = False
        Me.filterPresent.FiltreFicheCache = False
        Me.filterPresent.FiltreFicheSupprime = False
        Me.filterPresent.FiltreHistorique = False
        Me.filterPresent.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterPresent.Location = New System.Drawing.Point(321, 173)
        Me.filterPresent.Name = "filterPresent"
        Me.filterPresent.Size = New System.Drawing.Size(152, 25)
        Me.filterPresent.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterPresent.TabIndex = 3
        Me.filterPresent.WhereValue = ""
        '
        'filterAccepte
        '
        Me.filterAccepte.Appli = VELRELIA.Global.Appli.actif
        Me.filterAccepte.BackColor = System.Drawing.Color.Transparent
        Me.filterAccepte.Checked = False
        Me.filterAccepte.DateDebut = New Date(CType(0, Long))
        Me.filterAccepte.DateFin = New Date(CType(0, Long))
        Me.filterAccepte.Detail = True
        Me.filterAccepte.Etab_Id = 0
        Me.filterAccepte.FicheBloque = False
        Me.filterAccepte.FicheCache = False
        Me.filterAccepte.FicheSupprime = False
        Me.filterAccepte.Fichier = Nothing
        Me.filterAccepte.FiltreBorne = False
        Me.filterAccepte.FiltreFicheBloque = False
        Me.filterAccepte.FiltreFicheCache = False
        Me.filterAccepte.FiltreFicheSupprime = False
        Me.filterAccepte.FiltreHistorique = False
        Me.filterAccepte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterAccepte.Location = New System.Drawing.Point(321, 40)
        Me.filterAccepte.Name = "filterAccepte"
        Me.filterAccepte.Size = New System.Drawing.Size(145, 25)
        Me.filterAccepte.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterAccepte.TabIndex = 7
        Me.filterAccepte.WhereValue = ""
        '
        'optEditionAcces1
        '
        Me.optEditionAcces1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEditionAcces1.CheckedIndex = 0
        ValueListItem1.DataValue = "Accepte"
        ValueListItem1.DisplayText = "Passages acceptés"
        ValueListItem2.DataValue = "Refuse"
        ValueListItem2.DisplayText = "Passages refusés"
        ValueListItem3.DataValue = "SansPassage"
        ValueListItem3.DisplayText = "Pas de passage"
        Me.optEditionAcces1.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optEditionAcces1.ItemSpacingVertical = 15
        Me.optEditionAcces1.Location = New System.Drawing.Point(15, 38)
        Me.optEditionAcces1.Name = "optEditionAcces1"
        Me.optEditionAcces1.Size = New System.Drawing.Size(147, 87)
        Me.optEditionAcces1.TabIndex = 1
        Me.optEditionAcces1.Text = "Passages acceptés"
        '
        'tabPageRecap
        '
        Me.tabPageRecap.Controls.Add(Me.pnlGrilleRecap)
        Me.tabPageRecap.Controls.Add(Me.Label2)
        Me.tabPageRecap.Controls.Add(Me.cboLecteurRecap)
        Me.tabPageRecap.Controls.Add(Me.grdRecap)
        Me.tabPageRecap.Controls.Add(Me.lblTitreRecap)
        Me.tabPageRecap.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRecap.Name = "tabPageRecap"
        Me.tabPageRecap.Size = New System.Drawing.Size(988, 543)
        '
        'pnlGrilleRecap
        '
        Me.pnlGrilleRecap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrilleRecap.Controls.Add(Me.GrilleRecap)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecapDim)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecapSam)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecapVen)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecapJeu)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecapMer)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecapMar)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecapLun)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap0)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap2)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap4)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap6)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap8)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap10)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap12)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap14)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap16)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap18)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap20)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap22)
        Me.pnlGrilleRecap.Controls.Add(Me.lblTitreGrilleRecap24)
        Me.pnlGrilleRecap.Location = New System.Drawing.Point(43, 63)
        Me.pnlGrilleRecap.Name = "pnlGrilleRecap"
        Me.pnlGrilleRecap.Size = New System.Drawing.Size(621, 210)
        Me.pnlGrilleRecap.TabIndex = 3
        '
        'GrilleRecap
        '
        Me.GrilleRecap.AllowDrop = True
        Me.GrilleRecap.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GrilleRecap.BackColor = System.Drawing.Color.Transparent
        Me.GrilleRecap.BeginTime = "00:00"
        Me.GrilleRecap.BoutonVisible = False
        Me.GrilleRecap.Location = New System.Drawing.Point(62, 24)
        Me.GrilleRecap.Name = "GrilleRecap"
        Me.GrilleRecap.NbJours = 7
        Me.GrilleRecap.NbMinuteSection = 15
        Me.GrilleRecap.NbSections = 96
        Me.GrilleRecap.Regroupements = 4
        Me.GrilleRecap.Size = New System.Drawing.Size(524, 174)
        Me.GrilleRecap.SpaceGroup = 2
        Me.GrilleRecap.SpaceJour = 2
        Me.GrilleRecap.TabIndex = 1
        Me.GrilleRecap.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.GrilleRecap.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitreGrilleRecapDim
        '
        appearance15.ForeColor = System.Drawing.Color.Black
        appearance15.TextHAlignAsString = "Left"
        appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleRecapDim.Appearance = appearance15
        Me.lblTitreGrilleRecapDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleRecapDim.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecapDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecapDim.Location = New System.Drawing.Point(8, 174)
        Me.lblTitreGrilleRecapDim.Name = "lblTitreGrilleRecapDim"
        Me.lblTitreGrilleRecapDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleRecapDim.TabIndex = 0
        Me.lblTitreGrilleRecapDim.Text = "Dimanche"
        '
        'lblTitreGrilleRecapSam
        '
        appearance1.ForeColor = System.Drawing.Color.Black
        appearance1.TextHAlignAsString = "Left"
        appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleRecapSam.Appearance = appearance1
        Me.lblTitreGrilleRecapSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleRecapSam.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecapSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecapSam.Location = New System.Drawing.Point(8, 149)
        Me.lblTitreGrilleRecapSam.Name = "lblTitreGrilleRecapSam"
        Me.lblTitreGrilleRecapSam.Size = New System.Drawing.Size(44, 18)
        Me.lblTitreGrilleRecapSam.TabIndex = 0
        Me.lblTitreGrilleRecapSam.Text = "Samedi"
        '
        'lblTitreGrilleRecapVen
        '
        appearance2.ForeColor = System.Drawing.Color.Black
        appearance2.TextHAlignAsString = "Left"
        appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleRecapVen.Appearance = appearance2
        Me.lblTitreGrilleRecapVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleRecapVen.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecapVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecapVen.Location = New System.Drawing.Point(8, 124)
        Me.lblTitreGrilleRecapVen.Name = "lblTitreGrilleRecapVen"
        Me.lblTitreGrilleRecapVen.Size = New System.Drawing.Size(52, 18)
        Me.lblTitreGrilleRecapVen.TabIndex = 0
        Me.lblTitreGrilleRecapVen.Text = "Vendredi"
        '
        'lblTitreGrilleRecapJeu
        '
        appearance12.ForeColor = System.Drawing.Color.Black
        appearance12.TextHAlignAsString = "Left"
        appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleRecapJeu.Appearance = appearance12
        Me.lblTitreGrilleRecapJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleRecapJeu.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecapJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecapJeu.Location = New System.Drawing.Point(8, 99)
        Me.lblTitreGrilleRecapJeu.Name = "lblTitreGrilleRecapJeu"
        Me.lblTitreGrilleRecapJeu.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleRecapJeu.TabIndex = 0
        Me.lblTitreGrilleRecapJeu.Text = "Jeudi"
        '
        'lblTitreGrilleRecapMer
        '
        appearance13.ForeColor = System.Drawing.Color.Black
        appearance13.TextHAlignAsString = "Left"
        appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleRecapMer.Appearance = appearance13
        Me.lblTitreGrilleRecapMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleRecapMer.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecapMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecapMer.Location = New System.Drawing.Point(8, 74)
        Me.lblTitreGrilleRecapMer.Name = "lblTitreGrilleRecapMer"
        Me.lblTitreGrilleRecapMer.Size = New System.Drawing.Size(49, 18)
        Me.lblTitreGrilleRecapMer.TabIndex = 0
        Me.lblTitreGrilleRecapMer.Text = "Mercredi"
        '
        'lblTitreGrilleRecapMar
        '
        appearance14.ForeColor = System.Drawing.Color.Black
        appearance14.TextHAlignAsString = "Left"
        appearance14.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleRecapMar.Appearance = appearance14
        Me.lblTitreGrilleRecapMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleRecapMar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecapMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecapMar.Location = New System.Drawing.Point(8, 49)
        Me.lblTitreGrilleRecapMar.Name = "lblTitreGrilleRecapMar"
        Me.lblTitreGrilleRecapMar.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleRecapMar.TabIndex = 0
        Me.lblTitreGrilleRecapMar.Text = "Mardi"
        '
        'lblTitreGrilleRecapLun
        '
        appearance16.ForeColor = System.Drawing.Color.Black
        appearance16.TextHAlignAsString = "Left"
        appearance16.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleRecapLun.Appearance = appearance16
        Me.lblTitreGrilleRecapLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleRecapLun.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecapLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecapLun.Location = New System.Drawing.Point(8, 24)
        Me.lblTitreGrilleRecapLun.Name = "lblTitreGrilleRecapLun"
        Me.lblTitreGrilleRecapLun.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleRecapLun.TabIndex = 0
        Me.lblTitreGrilleRecapLun.Text = "Lundi"
        '
        'lblTitreGrilleRecap0
        '
        appearance17.ForeColor = System.Drawing.Color.Blue
        appearance17.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap0.Appearance = appearance17
        Me.lblTitreGrilleRecap0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrilleRecap0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap0.Location = New System.Drawing.Point(50, 1)
        Me.lblTitreGrilleRecap0.Name = "lblTitreGrilleRecap0"
        Me.lblTitreGrilleRecap0.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrilleRecap0.TabIndex = 0
        Me.lblTitreGrilleRecap0.Text = "0h |"
        '
        'lblTitreGrilleRecap2
        '
        appearance18.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap2.Appearance = appearance18
        Me.lblTitreGrilleRecap2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap2.Location = New System.Drawing.Point(97, 1)
        Me.lblTitreGrilleRecap2.Name = "lblTitreGrilleRecap2"
        Me.lblTitreGrilleRecap2.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrilleRecap2.TabIndex = 0
        Me.lblTitreGrilleRecap2.Text = "2h |"
        '
        'lblTitreGrilleRecap4
        '
        appearance11.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap4.Appearance = appearance11
        Me.lblTitreGrilleRecap4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap4.Location = New System.Drawing.Point(141, 1)
        Me.lblTitreGrilleRecap4.Name = "lblTitreGrilleRecap4"
        Me.lblTitreGrilleRecap4.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrilleRecap4.TabIndex = 0
        Me.lblTitreGrilleRecap4.Text = "4h |"
        '
        'lblTitreGrilleRecap6
        '
        appearance19.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap6.Appearance = appearance19
        Me.lblTitreGrilleRecap6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap6.Location = New System.Drawing.Point(185, 1)
        Me.lblTitreGrilleRecap6.Name = "lblTitreGrilleRecap6"
        Me.lblTitreGrilleRecap6.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrilleRecap6.TabIndex = 0
        Me.lblTitreGrilleRecap6.Text = "6h |"
        '
        'lblTitreGrilleRecap8
        '
        appearance20.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap8.Appearance = appearance20
        Me.lblTitreGrilleRecap8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap8.Location = New System.Drawing.Point(229, 1)
        Me.lblTitreGrilleRecap8.Name = "lblTitreGrilleRecap8"
        Me.lblTitreGrilleRecap8.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrilleRecap8.TabIndex = 0
        Me.lblTitreGrilleRecap8.Text = "8h |"
        '
        'lblTitreGrilleRecap10
        '
        appearance21.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap10.Appearance = appearance21
        Me.lblTitreGrilleRecap10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleRecap10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleRecap10.Location = New System.Drawing.Point(268, 1)
        Me.lblTitreGrilleRecap10.Name = "lblTitreGrilleRecap10"
        Me.lblTitreGrilleRecap10.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleRecap10.TabIndex = 0
        Me.lblTitreGrilleRecap10.Text = "10h |"
        '
        'lblTitreGrilleRecap12
        '
        appearance22.ForeColor = System.Drawing.Color.Blue
        appearance22.TextHAlignAsString = "Center"
        Me.lblTitreGrilleRecap12.Appearance = appearance22
        Me.lblTitreGrilleRecap12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrilleRecap12.ImeMode = System.Windows.Forms.ImeMode.NoControl
    End Sub
End Class
