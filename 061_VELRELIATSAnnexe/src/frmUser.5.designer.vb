Partial Class frmUser
    Inherits VELRELIA.Forms.FormTS

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim Appearance531 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance532 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance537 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance538 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUser))
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        '
        'optArticleAVendreHistorique
        '
        Appearance531.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance531.ForeColor = System.Drawing.Color.Transparent
        Appearance531.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optArticleAVendreHistorique.Appearance = Appearance531
        Me.optArticleAVendreHistorique.BackColor = System.Drawing.Color.Transparent
        Me.optArticleAVendreHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optArticleAVendreHistorique.CheckedIndex = 0
        ValueListItem3.DataValue = "0"
        ValueListItem3.DisplayText = ""
        ValueListItem4.DataValue = "1"
        ValueListItem4.DisplayText = ""
        ValueListItem13.DataValue = "2"
        ValueListItem13.DisplayText = ""
        Me.optArticleAVendreHistorique.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem13})
        Me.optArticleAVendreHistorique.ItemSpacingHorizontal = 71
        Me.optArticleAVendreHistorique.ItemSpacingVertical = 5
        Me.optArticleAVendreHistorique.Location = New System.Drawing.Point(280, 56)
        Me.optArticleAVendreHistorique.Name = "optArticleAVendreHistorique"
        Me.optArticleAVendreHistorique.Size = New System.Drawing.Size(227, 18)
        Me.optArticleAVendreHistorique.TabIndex = 24
        Me.optArticleAVendreHistorique.Text = "0"
        Me.optArticleAVendreHistorique.TextIndentation = 2
        Me.optArticleAVendreHistorique.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optArticleAVendreVisualisation
        '
        Appearance532.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance532.ForeColor = System.Drawing.Color.Transparent
        Appearance532.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optArticleAVendreVisualisation.Appearance = Appearance532
        Me.optArticleAVendreVisualisation.BackColor = System.Drawing.Color.Transparent
        Me.optArticleAVendreVisualisation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optArticleAVendreVisualisation.CheckedIndex = 1
        ValueListItem15.DataValue = "0"
        ValueListItem15.DisplayText = ""
        ValueListItem16.DataValue = "2"
        ValueListItem16.DisplayText = ""
        Me.optArticleAVendreVisualisation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem15, ValueListItem16})
        Me.optArticleAVendreVisualisation.ItemSpacingHorizontal = 172
        Me.optArticleAVendreVisualisation.ItemSpacingVertical = 5
        Me.optArticleAVendreVisualisation.Location = New System.Drawing.Point(280, 32)
        Me.optArticleAVendreVisualisation.Name = "optArticleAVendreVisualisation"
        Me.optArticleAVendreVisualisation.Size = New System.Drawing.Size(227, 18)
        Me.optArticleAVendreVisualisation.TabIndex = 23
        Me.optArticleAVendreVisualisation.Text = "2"
        Me.optArticleAVendreVisualisation.TextIndentation = 2
        Me.optArticleAVendreVisualisation.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblTitreArticleAVendreConfiguration
        '
        Appearance95.ForeColor = System.Drawing.Color.Black
        Appearance95.TextHAlignAsString = "Left"
        Appearance95.TextVAlignAsString = "Middle"
        Me.lblTitreArticleAVendreConfiguration.Appearance = Appearance95
        Me.lblTitreArticleAVendreConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreArticleAVendreConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreArticleAVendreConfiguration.Location = New System.Drawing.Point(8, 104)
        Me.lblTitreArticleAVendreConfiguration.Name = "lblTitreArticleAVendreConfiguration"
        Me.lblTitreArticleAVendreConfiguration.Size = New System.Drawing.Size(215, 18)
        Me.lblTitreArticleAVendreConfiguration.TabIndex = 16
        Me.lblTitreArticleAVendreConfiguration.Text = "Articles à vendre - Configuration"
        '
        'lblTitreArticleAVendreEdition
        '
        Appearance60.ForeColor = System.Drawing.Color.Black
        Appearance60.TextHAlignAsString = "Left"
        Appearance60.TextVAlignAsString = "Middle"
        Me.lblTitreArticleAVendreEdition.Appearance = Appearance60
        Me.lblTitreArticleAVendreEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreArticleAVendreEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreArticleAVendreEdition.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreArticleAVendreEdition.Name = "lblTitreArticleAVendreEdition"
        Me.lblTitreArticleAVendreEdition.Size = New System.Drawing.Size(215, 18)
        Me.lblTitreArticleAVendreEdition.TabIndex = 19
        Me.lblTitreArticleAVendreEdition.Text = "Articles à vendre - Edition"
        '
        'lblTitreArticleAVendreHistorique
        '
        Appearance65.ForeColor = System.Drawing.Color.Black
        Appearance65.TextHAlignAsString = "Left"
        Appearance65.TextVAlignAsString = "Middle"
        Me.lblTitreArticleAVendreHistorique.Appearance = Appearance65
        Me.lblTitreArticleAVendreHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreArticleAVendreHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreArticleAVendreHistorique.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreArticleAVendreHistorique.Name = "lblTitreArticleAVendreHistorique"
        Me.lblTitreArticleAVendreHistorique.Size = New System.Drawing.Size(215, 18)
        Me.lblTitreArticleAVendreHistorique.TabIndex = 18
        Me.lblTitreArticleAVendreHistorique.Text = "Articles à vendre - Historique"
        '
        'lblTitreArticleAVendre
        '
        Appearance75.ForeColor = System.Drawing.Color.Black
        Appearance75.TextHAlignAsString = "Left"
        Appearance75.TextVAlignAsString = "Middle"
        Me.lblTitreArticleAVendre.Appearance = Appearance75
        Me.lblTitreArticleAVendre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreArticleAVendre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreArticleAVendre.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreArticleAVendre.Name = "lblTitreArticleAVendre"
        Me.lblTitreArticleAVendre.Size = New System.Drawing.Size(215, 18)
        Me.lblTitreArticleAVendre.TabIndex = 17
        Me.lblTitreArticleAVendre.Text = "Articles à vendre - Visualisation"
        '
        'tabPageUtilisateur
        '
        Me.tabPageUtilisateur.Controls.Add(Me.UltraPictureBox2)
        Me.tabPageUtilisateur.Controls.Add(Me.UltraGroupBox2)
        Me.tabPageUtilisateur.Controls.Add(Me.lblTitreUtilisateur)
        Me.tabPageUtilisateur.Controls.Add(Me.grdUser)
        Me.tabPageUtilisateur.Controls.Add(Me.BoutonsUser)
        Me.tabPageUtilisateur.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageUtilisateur.Name = "tabPageUtilisateur"
        Me.tabPageUtilisateur.Size = New System.Drawing.Size(988, 535)
        '
        'UltraPictureBox2
        '
        Appearance537.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance537
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(27, 59)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 7
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox2.Controls.Add(Me.Label4)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(12, 62)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(538, 55)
        Me.UltraGroupBox2.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(48, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(382, 33)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Pour définir les droits d'un utilisateur, placez le dans un groupe." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vous devez donc a" & _
            "u préalable définir les groupes et leurs droits."
        '
        'lblTitreUtilisateur
        '
        Me.lblTitreUtilisateur.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreUtilisateur.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreUtilisateur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreUtilisateur.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreUtilisateur.Name = "lblTitreUtilisateur"
        Me.lblTitreUtilisateur.Size = New System.Drawing.Size(389, 30)
        Me.lblTitreUtilisateur.TabIndex = 0
        Me.lblTitreUtilisateur.Text = "Utilisateurs du logiciel LorbeVo"
        '
        'grdUser
        '
        Me.grdUser.ActiveCell = Nothing
        Me.grdUser.ActiveRow = Nothing
        Me.grdUser.AfficheAjoutPanier = False
        Me.grdUser.AfficheAucuneDonnee = False
        Me.grdUser.AfficheExpand = True
        Me.grdUser.AfficheExportExcel = False
        Me.grdUser.AfficheExportMail = False
        Me.grdUser.AfficheImprimer = True
        Me.grdUser.AfficheLigneActive = False
        Me.grdUser.AfficheNbLigne = True
        Me.grdUser.AfficheNbSelect = False
        Me.grdUser.AfficheRecherche = False
        Me.grdUser.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdUser.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdUser.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdUser.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdUser.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdUser.ColonneSelect = Nothing
        Me.grdUser.ColToSearch = Nothing
        Me.grdUser.ColumnsSortedByValue = CType(resources.GetObject("grdUser.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdUser.CreationFilter = Nothing
        Me.grdUser.DataErrorCellAppearance = Appearance538
        Me.grdUser.DataSource = Nothing
        Me.grdUser.DefaultRowHeight = -1
        Me.grdUser.ExpandDetail = True
        Me.grdUser.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdUser.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdUser.LigneActive = 0
        Me.grdUser.Location = New System.Drawing.Point(15, 132)
        Me.grdUser.MarqueeText = ""
        Me.grdUser.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.grdUser.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Fixe
        Me.grdUser.Name = "grdUser"
        Me.grdUser.NbSelect = 0
        Me.grdUser.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdUser.RowSelectorWidth = 0
        Me.grdUser.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdUser.RowSpacingBefore = -1
        Me.grdUser.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdUser.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdUser.Size = New System.Drawing.Size(535, 386)
        Me.grdUser.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdUser.TabIndex = 1
        Me.grdUser.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdUser.Text = "Utilisateurs"
        Me.grdUser.ToolTipText = ""
        Me.grdUser.UnSelectRow = True
        Me.grdUser.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsUser
        '
        Me.BoutonsUser.Ajout = True
        Me.BoutonsUser.AjoutEnabled = True
        Me.BoutonsUser.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsUser.Cancel = False
        Me.BoutonsUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsUser.Location = New System.Drawing.Point(565, 124)
        Me.BoutonsUser.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.BoutonsUser.Modification = True
        Me.BoutonsUser.ModificationEnabled = True
        Me.BoutonsUser.Name = "BoutonsUser"
        Me.BoutonsUser.Size = New System.Drawing.Size(86, 96)
        Me.BoutonsUser.Suppression = True
        Me.BoutonsUser.SuppressionEnabled = True
        Me.BoutonsUser.TabIndex = 2
        Me.BoutonsUser.TextAjouter = "Ajouter"
        Me.BoutonsUser.TextAnnuler = "Annuler"
        Me.BoutonsUser.TextModifier = "Modifier"
        Me.BoutonsUser.TextSupprimer = "Supprimer"
        '
        'tabPageGroupe
        '
        Me.tabPageGroupe.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageGroupe.Controls.Add(Me.UltraGroupBox1)
        Me.tabPageGroupe.Controls.Add(Me.tabDroits)
        Me.tabPageGroupe.Controls.Add(Me.BoutonsGroupeUser)
        Me.tabPageGroupe.Controls.Add(Me.grdGroupeUser)
        Me.tabPageGroupe.Controls.Add(Me.lblTitreGroupe)
        Me.tabPageGroupe.Location = New System.Drawing.Point(2, 34)
        Me.tabPageGroupe.Name = "tabPageGroupe"
        Me.tabPageGroupe.Size = New System.Drawing.Size(988, 535)
        '
        'UltraPictureBox1
        '
        Appearance47.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance47
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(27, 35)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 5
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(10, 45)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(952, 76)
        Me.UltraGroupBox1.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(46, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(531, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Le groupe Administrateur n'est ni modifiable, ni supprimable."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(46, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(531, 45)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Aucun accès : La fonctionnalité est inacessible." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lecture seul" & _
            "e : La fonctionnalité est utilisable mais les données ne sont pas modifiables." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Accès total : Aucu" & _
            "ne restriction."
        '
        'tabDroits
        '
        Appearance53.ForeColorDisabled = System.Drawing.Color.DimGray
        Me.tabDroits.Appearance = Appearance53
        Me.tabDroits.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance50.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance50.BackColor2 = System.Drawing.Color.WhiteSmoke
        Appearance50.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabDroits.ClientAreaAppearance = Appearance50
        Me.tabDroits.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabDroits.Controls.Add(Me.tabPageGeneral)
        Me.tabDroits.Controls.Add(Me.tabPageCarteJetable)
        Me.tabDroits.Controls.Add(Me.tabPageSelf)
        Me.tabDroits.Controls.Add(Me.tabPageReservation)
        Me.tabDroits.Controls.Add(Me.tabPageCafeteria)
        Me.tabDroits.Controls.Add(Me.tabPageRetard)
        Me.tabDroits.Controls.Add(Me.tabPageAcces)
        Me.tabDroits.Controls.Add(Me.tabPagePhotocopie)
        Me.tabDroits.Controls.Add(Me.tabPageGestClef)
        Me.tabDroits.Controls.Add(Me.tabPageComptabilite)
        Me.tabDroits.Controls.Add(Me.tabPageFiches)
        Me.tabDroits.Controls.Add(Me.tabPageAide)
        Me.tabDroits.Controls.Add(Me.tabPageELRETRA)
        Me.tabDroits.Controls.Add(Me.tabPageSondage)
        Me.tabDroits.Controls.Add(Me.tabPageArticleAVendre)
        Me.tabDroits.Location = New System.Drawing.Point(14, 133)
        Me.tabDroits.MinTabWidth = 100
        Me.tabDroits.Name = "tabDroits"
        Appearance71.FontData.BoldAsString = "True"
        Me.tabDroits.SelectedTabAppearance = Appearance71
        Me.tabDroits.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabDroits.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabDroits.Size = New System.Drawing.Size(807, 315)
        Me.tabDroits.TabIndex = 3
        Me.tabDroits.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.MultiRowTabsPerRow
        UltraTab6.TabPage = Me.tabPageGeneral
        UltraTab6.Text = "Général"
        UltraTab7.TabPage = Me.tabPageFiches
        UltraTab7.Text = "Fiches"
        UltraTab4.TabPage = Me.tabPageCarteJetable
        UltraTab4.Text = "Carte Jetable"
        UltraTab5.TabPage = Me.tabPageSelf
        UltraTab5.Text = "Self"
        UltraTab8.TabPage = Me.tabPageAide
        UltraTab8.Text = "Aides"
        UltraTab3.TabPage = Me.tabPageReservation
        UltraTab3.Text = "Réservation"
        UltraTab9.TabPage = Me.tabPageCafeteria
        UltraTab9.Text = "Cafétéria"
        UltraTab10.TabPage = Me.tabPageRetard
        UltraTab10.Text = "Retard"
        UltraTab11.TabPage = Me.tabPageAcces
        UltraTab11.Text = "Accès"
        UltraTab12.TabPage = Me.tabPagePhotocopie
        UltraTab12.Text = "Photocopie"
        UltraTab13.TabPage = Me.tabPageGestClef
        UltraTab13.Text = "GestClef"
        UltraTab14.TabPage = Me.tabPageComptabilite
        UltraTab14.Text = "Comptabilité"
        UltraTab15.TabPage = Me.tabPageELRETRA
        UltraTab15.Text = "Droits Constatés"
        UltraTab16.TabPage = Me.tabPageSondage
        UltraTab16.Text = "Sondage"
        UltraTab17.TabPage = Me.tabPageArticleAVendre
        UltraTab17.Text = "Articles à vendre"
        Me.tabDroits.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6, UltraTab7, UltraTab4, UltraTab5, UltraTab8, UltraTab3, UltraTab9, UltraTab10, UltraTab11, UltraTab12, UltraTab13, UltraTab14, UltraTab15, UltraTab16, UltraTab17})
        Me.tabDroits.TabsPerRow = 5
        Me.tabDroits.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(803, 272)
        '
        'BoutonsGroupeUser
        '
        Me.BoutonsGroupeUser.Ajout = True
        Me.BoutonsGroupeUser.AjoutEnabled = True
        Me.BoutonsGroupeUser.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGroupeUser.Cancel = False
        Me.BoutonsGroupeUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsGroupeUser.Location = New System.Drawing.Point(884, 125)
        Me.BoutonsGroupeUser.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.BoutonsGroupeUser.Modification = True
        Me.BoutonsGroupeUser.ModificationEnabled = True
        Me.BoutonsGroupeUser.Name = "BoutonsGroupeUser"
        Me.BoutonsGroupeUser.Size = New System.Drawing.Size(80, 96)
        Me.BoutonsGroupeUser.Suppression = True
        Me.BoutonsGroupeUser.SuppressionEnabled = True
        Me.BoutonsGroupeUser.TabIndex = 2
        Me.BoutonsGroupeUser.TextAjouter = "Ajouter"
        Me.BoutonsGroupeUser.TextAnnuler = "Annuler"
        Me.BoutonsGroupeUser.TextModifier = "Modifier"
        Me.BoutonsGroupeUser.TextSupprimer = "Supprimer"
        '
        'grdGroupeUser
        '
        Me.grdGroupeUser.ActiveCell = Nothing
        Me.grdGroupeUser.ActiveRow = Nothing
        Me.grdGroupeUser.AfficheAjoutPanier = False
        Me.grdGroupeUser.AfficheAucuneDonnee = False
        Me.grdGroupeUser.AfficheExpand = False
        Me.grdGroupeUser.AfficheExportExcel = False
        Me.grdGroupeUser.AfficheExportMail = False
        Me.grdGroupeUser.AfficheImprimer = True
        Me.grdGroupeUser.AfficheLigneActive = False
        Me.grdGroupeUser.AfficheNbLigne = True
        Me.grdGroupeUser.AfficheNbSelect = False
        Me.grdGroupeUser.AfficheRecherche = False
        Me.grdGroupeUser.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdGroupeUser.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdGroupeUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdGroupeUser.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdGroupeUser.BackColor = System.Drawing.SystemColors.Control
        Me.grdGroupeUser.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdGroupeUser.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdGroupeUser.ColonneSelect = Nothing
        Me.grdGroupeUser.ColToSearch = Nothing
        Me.grdGroupeUser.ColumnsSortedByValue = CType(resources.GetObject("grdGroupeUser.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGroupeUser.CreationFilter = Nothing
        Me.grdGroupeUser.DataErrorCellAppearance = Appearance86
        Me.grdGroupeUser.DataSource = Nothing
        Me.grdGroupeUser.DefaultRowHeight = -1
        Me.grdGroupeUser.ExpandDetail = True
        Me.grdGroupeUser.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdGroupeUser.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdGroupeUser.LigneActive = 0
        Me.grdGroupeUser.Location = New System.Drawing.Point(10, 132)
        Me.grdGroupeUser.MarqueeText = ""
        Me.grdGroupeUser.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Visualisation
        Me.grdGroupeUser.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Variable
        Me.grdGroupeUser.Name = "grdGroupeUser"
        Me.grdGroupeUser.NbSelect = 0
        Me.grdGroupeUser.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdGroupeUser.RowSelectorWidth = 0
        Me.grdGroupeUser.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdGroupeUser.RowSpacingBefore = -1
        Me.grdGroupeUser.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.[Default]
        Me.grdGroupeUser.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdGroupeUser.Size = New System.Drawing.Size(858, 391)
        Me.grdGroupeUser.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGroupeUser.TabIndex = 1
        Me.grdGroupeUser.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdGroupeUser.ToolTipText = ""
        Me.grdGroupeUser.UnSelectRow = True
        Me.grdGroupeUser.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreGroupe
        '
        Me.lblTitreGroupe.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreGroupe.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGroupe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGroupe.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreGroupe.Name = "lblTitreGroupe"
        Me.lblTitreGroupe.Size = New System.Drawing.Size(644, 24)
        Me.lblTitreGroupe.TabIndex = 0
        Me.lblTitreGroupe.Text = "Droits des groupes d'utilisateurs"
        '
        'tabUser
        '
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabUser.Appearance = Appearance2
        Me.tabUser.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabUser.ClientAreaAppearance = Appearance26
        Me.tabUser.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabUser.Controls.Add(Me.tabPageGroupe)
        Me.tabUser.Controls.Add(Me.tabPageUtilisateur)
        Me.tabUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabUser.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabUser.Location = New System.Drawing.Point(0, 0)
        Me.tabUser.MinTabWidth = 120
        Me.tabUser.Name = "tabUser"
        Appearance100.BackColor = System.Drawing.Color.White
        Appearance100.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance100.FontData.BoldAsString = "True"
        Appearance100.FontData.Name = "Trebuchet MS"
        Appearance100.FontData.SizeInPoints = 10.0!
        Me.tabUser.SelectedTabAppearance = Appearance100
        Me.tabUser.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabUser.Size = New System.Drawing.Size(992, 571)
        Me.tabUser.TabIndex = 1
        UltraTab1.Key = "Utilisateur"
        UltraTab1.TabPage = Me.tabPageUtilisateur
        UltraTab1.Text = "Utilisateurs"
        UltraTab2.Key = "Groupe"
        UltraTab2.TabPage = Me.tabPageGroupe
        UltraTab2.Text = "Groupes"
        Me.tabUser.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabUser.TabSize = New System.Drawing.Size(0, 30)
        Me.tabUser.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(988, 535)
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 20000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 100
        '
        'frmUser
        '
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1000, 600)
        Me.Name = "frmUser"
        Me.Text = "Gestion des utilisateurs"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageGeneral.ResumeLayout(False)
        CType(Me.optExportationDonnees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optGestionCarteRemplace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAdministrationUtilisateurs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optImportationDonnees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optOperationsDebutAnneeScolaire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAdministrationBaseDonnees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optOutilsMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optConfigurationLogiciel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optGestionOppositions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageFiches.ResumeLayout(False)
        CType(Me.optFichesDivisions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFichesCommensaux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFichesEleves, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageCarteJetable.ResumeLayout(False)
        CType(Me.optCarteJetableEncaissement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCarteJetableBrulage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCarteJetableActivation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCarteJetableConsommationManuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCarteJetableEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCarteJetableVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSelf.ResumeLayout(False)
        CType(Me.optSelfPlageHoraire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSelfConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSelfExecution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSelfVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSelfEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSelfHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageAide.ResumeLayout(False)
        CType(Me.optAideConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAideEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAideHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAideVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageReservation.ResumeLayout(False)
        CType(Me.optReservationConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReservationEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReservationHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReservationVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageCafeteria.ResumeLayout(False)
        CType(Me.optCafeteriaPlageHoraire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafeteriaConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafeteriaEncaissement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafeteriaEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafeteriaHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCafeteriaVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageRetard.ResumeLayout(False)
        CType(Me.optRetardConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRetardEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRetardHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRetardVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageAcces.ResumeLayout(False)
        CType(Me.optAccesConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccesTelecommande, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccesEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccesHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccesVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPagePhotocopie.ResumeLayout(False)
        CType(Me.optPhotocopieConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPhotocopieEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPhotocopieHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPhotocopieVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageGestClef.ResumeLayout(False)
        CType(Me.optGestClefConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optGestClefHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optGestClefEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optGestClefVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageComptabilite.ResumeLayout(False)
        CType(Me.optPaiementSepare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReaffectation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFacturation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optTransfert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRemboursement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPrelevement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEncaissement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optComptabiliteConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optComptabiliteEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optComptabiliteVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageELRETRA.ResumeLayout(False)
        CType(Me.optELRETRAContentieux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optELRETRAMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optELRETRAModificationMultiple, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optELRETRAModificationFiche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optELRETRAConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optELRETRAValidationEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optELRETRAEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optELRETRAVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSondage.ResumeLayout(False)
        CType(Me.optSondageConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSondageEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSondageHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSondageVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageArticleAVendre.ResumeLayout(False)
        CType(Me.optArticleAVendreConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optArticleAVendreEdition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optArticleAVendreHistorique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optArticleAVendreVisualisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageUtilisateur.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.tabPageGroupe.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.tabDroits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDroits.ResumeLayout(False)
        CType(Me.tabUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
