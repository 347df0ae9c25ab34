Partial Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelf))
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()


        '
        'lblTitreAverto3
        '
        Me.lblTitreAverto3.Size = New System.Drawing.Size(54, 14)
        Me.lblTitreAverto3.TabIndex = 0
        Me.lblTitreAverto3.Text = "Repas"
        '
        'lblTitreAverto1
        '
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreAverto1.Appearance = Appearance14
        Me.lblTitreAverto1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAverto1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAverto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreAverto1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAverto1.Location = New System.Drawing.Point(6, 27)
        Me.lblTitreAverto1.Name = "lblTitreAverto1"
        Me.lblTitreAverto1.Size = New System.Drawing.Size(280, 15)
        Me.lblTitreAverto1.TabIndex = 0
        Me.lblTitreAverto1.Text = "Inviter les Convives à recharger leur carte"
        '
        'lblTitreAverto2
        '
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreAverto2.Appearance = Appearance13
        Me.lblTitreAverto2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAverto2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAverto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreAverto2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAverto2.Location = New System.Drawing.Point(6, 48)
        Me.lblTitreAverto2.Name = "lblTitreAverto2"
        Me.lblTitreAverto2.Size = New System.Drawing.Size(194, 21)
        Me.lblTitreAverto2.TabIndex = 0
        Me.lblTitreAverto2.Text = "quand il ne leurs reste plus que"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(15, 13)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(357, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'grpExploitSelf
        '
        Me.grpExploitSelf.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpExploitSelf.Controls.Add(Me.chkAutorisationRepasNonPrevu)
        Me.grpExploitSelf.Controls.Add(Me.chkControlSoldeReserv)
        Me.grpExploitSelf.Controls.Add(Me.chkAutorisationRepasNonReserve)
        Me.grpExploitSelf.Controls.Add(Me.chkExploitSelf_Save_Tentative)
        Me.grpExploitSelf.Controls.Add(Me.chkAutorisationOpp)
        Appearance15.ForeColor = System.Drawing.Color.Blue
        Appearance15.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpExploitSelf.HeaderAppearance = Appearance15
        Me.grpExploitSelf.Location = New System.Drawing.Point(15, 75)
        Me.grpExploitSelf.Name = "grpExploitSelf"
        Me.grpExploitSelf.Size = New System.Drawing.Size(357, 137)
        Me.grpExploitSelf.TabIndex = 2
        Me.grpExploitSelf.Text = "Exploitation"
        '
        'chkAutorisationRepasNonPrevu
        '
        Appearance2.FontData.Name = "Verdana"
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationRepasNonPrevu.Appearance = Appearance2
        Me.chkAutorisationRepasNonPrevu.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationRepasNonPrevu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationRepasNonPrevu.Location = New System.Drawing.Point(16, 28)
        Me.chkAutorisationRepasNonPrevu.Name = "chkAutorisationRepasNonPrevu"
        Me.chkAutorisationRepasNonPrevu.Size = New System.Drawing.Size(308, 16)
        Me.chkAutorisationRepasNonPrevu.TabIndex = 1
        Me.chkAutorisationRepasNonPrevu.Text = "Ne pas tenir compte des repas non prévus"
        '
        'chkControlSoldeReserv
        '
        Appearance4.FontData.Name = "Verdana"
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkControlSoldeReserv.Appearance = Appearance4
        Me.chkControlSoldeReserv.BackColor = System.Drawing.Color.Transparent
        Me.chkControlSoldeReserv.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkControlSoldeReserv.Location = New System.Drawing.Point(16, 108)
        Me.chkControlSoldeReserv.Name = "chkControlSoldeReserv"
        Me.chkControlSoldeReserv.Size = New System.Drawing.Size(324, 17)
        Me.chkControlSoldeReserv.TabIndex = 2
        Me.chkControlSoldeReserv.Text = "Contrôle du solde pour les repas réservés"
        Me.ToolTip.SetToolTip(Me.chkControlSoldeReserv, "Par défaut, si un repas est réservé pour le Self, le solde n'est pas contrôlé.")
        '
        'chkAutorisationRepasNonReserve
        '
        Appearance1.FontData.Name = "Verdana"
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationRepasNonReserve.Appearance = Appearance1
        Me.chkAutorisationRepasNonReserve.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationRepasNonReserve.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationRepasNonReserve.Location = New System.Drawing.Point(16, 48)
        Me.chkAutorisationRepasNonReserve.Name = "chkAutorisationRepasNonReserve"
        Me.chkAutorisationRepasNonReserve.Size = New System.Drawing.Size(324, 17)
        Me.chkAutorisationRepasNonReserve.TabIndex = 2
        Me.chkAutorisationRepasNonReserve.Text = "Ne pas tenir compte des repas non réservés"
        '
        'chkExploitSelf_Save_Tentative
        '
        Appearance5.FontData.Name = "Verdana"
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkExploitSelf_Save_Tentative.Appearance = Appearance5
        Me.chkExploitSelf_Save_Tentative.BackColor = System.Drawing.Color.Transparent
        Me.chkExploitSelf_Save_Tentative.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkExploitSelf_Save_Tentative.Location = New System.Drawing.Point(16, 89)
        Me.chkExploitSelf_Save_Tentative.Name = "chkExploitSelf_Save_Tentative"
        Me.chkExploitSelf_Save_Tentative.Size = New System.Drawing.Size(335, 15)
        Me.chkExploitSelf_Save_Tentative.TabIndex = 4
        Me.chkExploitSelf_Save_Tentative.Text = "Enregistrer les tentatives de passage"
        '
        'chkAutorisationOpp
        '
        Appearance6.FontData.Name = "Verdana"
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationOpp.Appearance = Appearance6
        Me.chkAutorisationOpp.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationOpp.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationOpp.Location = New System.Drawing.Point(16, 69)
        Me.chkAutorisationOpp.Name = "chkAutorisationOpp"
        Me.chkAutorisationOpp.Size = New System.Drawing.Size(308, 16)
        Me.chkAutorisationOpp.TabIndex = 3
        Me.chkAutorisationOpp.Text = "Ne pas tenir compte des oppositions"
        '
        'lblTexte1
        '
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTexte1.Appearance = Appearance3
        Me.lblTexte1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTexte1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTexte1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTexte1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTexte1.Location = New System.Drawing.Point(29, 354)
        Me.lblTexte1.Name = "lblTexte1"
        Me.lblTexte1.Size = New System.Drawing.Size(310, 67)
        Me.lblTexte1.TabIndex = 0
        Me.lblTexte1.Text = "Ces paramètres sont communs à tous les Convives autorisés en multi-passages dans " & _
            "leur profil." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Si vous souhaitez définir une valeur di" & _
            "fférente pour un individu donné, utilisez les Quotas."
        '
        'lblAsterisque
        '
        Appearance7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblAsterisque.Appearance = Appearance7
        Me.lblAsterisque.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAsterisque.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsterisque.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAsterisque.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAsterisque.Location = New System.Drawing.Point(15, 356)
        Me.lblAsterisque.Name = "lblAsterisque"
        Me.lblAsterisque.Size = New System.Drawing.Size(15, 10)
        Me.lblAsterisque.TabIndex = 0
        Me.lblAsterisque.Text = "*"
        '
        'tabForcage
        '
        Appearance9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabForcage.Appearance = Appearance9
        Me.tabForcage.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabForcage.ClientAreaAppearance = Appearance8
        Me.tabForcage.Controls.Add(Me.UltraTabSharedControlsPage5)
        Me.tabForcage.Controls.Add(Me.tabPageElv)
        Me.tabForcage.Controls.Add(Me.tabPageCom)
        Me.tabForcage.Controls.Add(Me.tabPageStg)
        Me.tabForcage.Location = New System.Drawing.Point(389, 53)
        Me.tabForcage.MinTabWidth = 100
        Me.tabForcage.Name = "tabForcage"
        Me.tabForcage.SharedControlsPage = Me.UltraTabSharedControlsPage5
        Me.tabForcage.Size = New System.Drawing.Size(282, 372)
        Me.tabForcage.TabIndex = 3
        Me.tabForcage.TabLayoutStyle = CType(5, Infragistics.Win.UltraWinTabs.TabLayoutStyle)
        UltraTab1.TabPage = Me.tabPageElv
        UltraTab1.Text = "Élèves"
        UltraTab2.TabPage = Me.tabPageCom
        UltraTab2.Text = "Commensaux"
        UltraTab3.TabPage = Me.tabPageStg
        UltraTab3.Text = "Stagiaires"
        Me.tabForcage.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage5
        '
        Me.UltraTabSharedControlsPage5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage5.Name = "UltraTabSharedControlsPage5"
        Me.UltraTabSharedControlsPage5.Size = New System.Drawing.Size(278, 346)
        '
        'BoutonsExploitation
        '
        Me.BoutonsExploitation.Ajout = False
        Me.BoutonsExploitation.AjoutEnabled = True
        Me.BoutonsExploitation.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BoutonsExploitation.Cancel = False
        Me.BoutonsExploitation.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsExploitation.Location = New System.Drawing.Point(690, 52)
        Me.BoutonsExploitation.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsExploitation.Modification = True
        Me.BoutonsExploitation.ModificationEnabled = True
        Me.BoutonsExploitation.Name = "BoutonsExploitation"
        Me.BoutonsExploitation.Size = New System.Drawing.Size(83, 100)
        Me.BoutonsExploitation.Suppression = False
        Me.BoutonsExploitation.SuppressionEnabled = True
        Me.BoutonsExploitation.TabIndex = 4
        Me.BoutonsExploitation.TextAjouter = "Ajouter"
        Me.BoutonsExploitation.TextAnnuler = "Annuler"
        Me.BoutonsExploitation.TextModifier = "Modifier"
        Me.BoutonsExploitation.TextSupprimer = "Supprimer"
        '
        'tabPageConfigLimiteCouvert
        '
        Me.tabPageConfigLimiteCouvert.Controls.Add(Me.UltraLabel3)
        Me.tabPageConfigLimiteCouvert.Controls.Add(Me.UltraLabel1)
        Me.tabPageConfigLimiteCouvert.Controls.Add(Me.BoutonsLimiteCouvert)
        Me.tabPageConfigLimiteCouvert.Controls.Add(Me.grdLimiteCouvert)
        Me.tabPageConfigLimiteCouvert.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigLimiteCouvert.Name = "tabPageConfigLimiteCouvert"
        Me.tabPageConfigLimiteCouvert.Size = New System.Drawing.Size(974, 435)
        '
        'UltraLabel3
        '
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(23, 65)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(97, 17)
        Me.UltraLabel3.TabIndex = 7
        Me.UltraLabel3.Text = "0 = sans limite"
        '
        'UltraLabel1
        '
        Appearance29.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel1.Appearance = Appearance29
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(23, 23)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(475, 32)
        Me.UltraLabel1.TabIndex = 5
        Me.UltraLabel1.Text = "Vous pouvez limiter le nombre de couverts sur une borne. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Exemple : dans l" & _
            "e cas d'un repas amélioré."
        '
        'BoutonsLimiteCouvert
        '
        Me.BoutonsLimiteCouvert.Ajout = True
        Me.BoutonsLimiteCouvert.AjoutEnabled = True
        Me.BoutonsLimiteCouvert.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsLimiteCouvert.Cancel = False
        Me.BoutonsLimiteCouvert.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsLimiteCouvert.Location = New System.Drawing.Point(871, 80)
        Me.BoutonsLimiteCouvert.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsLimiteCouvert.Modification = True
        Me.BoutonsLimiteCouvert.ModificationEnabled = True
        Me.BoutonsLimiteCouvert.Name = "BoutonsLimiteCouvert"
        Me.BoutonsLimiteCouvert.Size = New System.Drawing.Size(84, 96)
        Me.BoutonsLimiteCouvert.Suppression = True
        Me.BoutonsLimiteCouvert.SuppressionEnabled = True
        Me.BoutonsLimiteCouvert.TabIndex = 4
        Me.BoutonsLimiteCouvert.TextAjouter = "Ajouter"
        Me.BoutonsLimiteCouvert.TextAnnuler = "Annuler"
        Me.BoutonsLimiteCouvert.TextModifier = "Modifier"
        Me.BoutonsLimiteCouvert.TextSupprimer = "Supprimer"
        '
        'grdLimiteCouvert
        '
        Me.grdLimiteCouvert.ActiveCell = Nothing
        Me.grdLimiteCouvert.ActiveRow = Nothing
        Me.grdLimiteCouvert.AfficheAjoutPanier = False
        Me.grdLimiteCouvert.AfficheAucuneDonnee = False
        Me.grdLimiteCouvert.AfficheExpand = False
        Me.grdLimiteCouvert.AfficheExportExcel = False
        Me.grdLimiteCouvert.AfficheExportMail = False
        Me.grdLimiteCouvert.AfficheImprimer = True
        Me.grdLimiteCouvert.AfficheLigneActive = False
        Me.grdLimiteCouvert.AfficheNbLigne = True
        Me.grdLimiteCouvert.AfficheNbSelect = False
        Me.grdLimiteCouvert.AfficheRecherche = False
        Me.grdLimiteCouvert.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdLimiteCouvert.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdLimiteCouvert.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdLimiteCouvert.BackColor = System.Drawing.SystemColors.Control
        Me.grdLimiteCouvert.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdLimiteCouvert.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdLimiteCouvert.ColonneSelect = Nothing
        Me.grdLimiteCouvert.ColToSearch = Nothing
        Me.grdLimiteCouvert.ColumnsSortedByValue = CType(resources.GetObject("grdLimiteCouvert.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdLimiteCouvert.CreationFilter = Nothing
        Me.grdLimiteCouvert.DataErrorCellAppearance = Appearance23
        Me.grdLimiteCouvert.DataSource = Nothing
        Me.grdLimiteCouvert.DefaultRowHeight = -1
        Me.grdLimiteCouvert.ExpandDetail = True
        Me.grdLimiteCouvert.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdLimiteCouvert.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdLimiteCouvert.LigneActive = 0
        Me.grdLimiteCouvert.Location = New System.Drawing.Point(23, 87)
        Me.grdLimiteCouvert.MarqueeText = ""
        Me.grdLimiteCouvert.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdLimiteCouvert.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdLimiteCouvert.Name = "grdLimiteCouvert"
        Me.grdLimiteCouvert.NbSelect = 0
        Me.grdLimiteCouvert.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdLimiteCouvert.RowSelectorWidth = 0
        Me.grdLimiteCouvert.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdLimiteCouvert.RowSpacingBefore = -1
        Me.grdLimiteCouvert.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdLimiteCouvert.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdLimiteCouvert.Size = New System.Drawing.Size(831, 281)
        Me.grdLimiteCouvert.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdLimiteCouvert.TabIndex = 3
        Me.grdLimiteCouvert.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdLimiteCouvert.ToolTipText = ""
        Me.grdLimiteCouvert.UnSelectRow = True
        Me.grdLimiteCouvert.UpdateMode = CType(4, Infragistics.Win.UltraWinGrid.UpdateMode)
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.cmdDebitManuelMultiple)
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHistoSupprimer)
        Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
        Me.tabPageHistorique.Controls.Add(Me.grpPeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.cboHistoEtab)
        Me.tabPageHistorique.Controls.Add(Me.grpSelectionHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoResto)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHisto)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1002, 543)
        '
        'cmdDebitManuelMultiple
        '
        Me.cmdDebitManuelMultiple.BackColor = System.Drawing.Color.Transparent
        Me.cmdDebitManuelMultiple.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDebitManuelMultiple.Location = New System.Drawing.Point(671, 135)
        Me.cmdDebitManuelMultiple.Name = "cmdDebitManuelMultiple"
        Me.cmdDebitManuelMultiple.SetText = "Débit manuel collectif"
        Me.cmdDebitManuelMultiple.Size = New System.Drawing.Size(156, 38)
        Me.cmdDebitManuelMultiple.TabIndex = 9
        '
        'BoutonsHistoSupprimer
        '
        Me.BoutonsHistoSupprimer.Ajout = False
        Me.BoutonsHistoSupprimer.AjoutEnabled = True
        Me.BoutonsHistoSupprimer.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsHistoSupprimer.Cancel = False
        Me.BoutonsHistoSupprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsHistoSupprimer.Location = New System.Drawing.Point(843, 176)
        Me.BoutonsHistoSupprimer.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsHistoSupprimer.Modification = False
        Me.BoutonsHistoSupprimer.ModificationEnabled = True
        Me.BoutonsHistoSupprimer.Name = "BoutonsHistoSupprimer"
        Me.BoutonsHistoSupprimer.Size = New System.Drawing.Size(83, 100)
        Me.BoutonsHistoSupprimer.Suppression = True
        Me.BoutonsHistoSupprimer.SuppressionEnabled = True
        Me.BoutonsHistoSupprimer.TabIndex = 8
        Me.BoutonsHistoSupprimer.TextAjouter = "Ajouter"
        Me.BoutonsHistoSupprimer.TextAnnuler = "Annuler"
        Me.BoutonsHistoSupprimer.TextModifier = "Modifier"
        Me.BoutonsHistoSupprimer.TextSupprimer = "Supprimer"
        '
        'cmdHistoAppliquer
        '
        Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHistoAppliquer.Location = New System.Drawing.Point(18, 169)
        Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
        Me.cmdHistoAppliquer.SetText = "Visualiser"
        Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 33)
        Me.cmdHistoAppliquer.TabIndex = 4
        '
        'grpPeriodeHisto
        '
        Me.grpPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeHisto.Controls.Add(Me.tsPeriodeHisto)
        Me.grpPeriodeHisto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpPeriodeHisto.Location = New System.Drawing.Point(19, 51)
        Me.grpPeriodeHisto.Name = "grpPeriodeHisto"
        Me.grpPeriodeHisto.Size = New System.Drawing.Size(197, 114)
        Me.grpPeriodeHisto.TabIndex = 2
        Me.grpPeriodeHisto.TabStop = False
        Me.grpPeriodeHisto.Text = "Période"
        '
        'tsPeriodeHisto
        '
        Me.tsPeriodeHisto.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeHisto.HeureVisible = False
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(21, 29)
        Me.tsPeriodeHisto.MonthPeriode = False
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.tsPeriodeHisto.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.verticale
        Me.tsPeriodeHisto.TabIndex = 1
        '
        'cboHistoEtab
        '
        Me.cboHistoEtab.ActiveRow = Nothing
        Me.cboHistoEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboHistoEtab.ConfigCommune = False
        Me.cboHistoEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboHistoEtab.Location = New System.Drawing.Point(300, 11)
        Me.cboHistoEtab.Name = "cboHistoEtab"
        Me.cboHistoEtab.SelectedRow = Nothing
        Me.cboHistoEtab.Size = New System.Drawing.Size(259, 23)
        Me.cboHistoEtab.TabIndex = 1
        Me.cboHistoEtab.ToujoursVisible = False
        Me.cboHistoEtab.Value = Nothing
        '
        'grpSelectionHisto
        '
        Me.grpSelectionHisto.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectionHisto.Controls.Add(Me.chkHistoCafetCJ)
        Me.grpSelectionHisto.Controls.Add(Me.chkHistoCafet)
        Me.grpSelectionHisto.Controls.Add(Me.chkHistoSelfCJ)
        Me.grpSelectionHisto.Controls.Add(Me.filterHistorique)
        Me.grpSelectionHisto.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpSelectionHisto.Location = New System.Drawing.Point(233, 51)
        Me.grpSelectionHisto.Name = "grpSelectionHisto"
        Me.grpSelectionHisto.Size = New System.Drawing.Size(286, 114)
        Me.grpSelectionHisto.TabIndex = 3
        Me.grpSelectionHisto.TabStop = False
        Me.grpSelectionHisto.Text = "Sélection"
        '
        'chkHistoCafetCJ
        '
        Appearance10.FontData.BoldAsString = "False"
        Appearance10.FontData.Name = "Verdana"
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHistoCafetCJ.Appearance = Appearance10
        Me.chkHistoCafetCJ.BackColor = System.Drawing.Color.Transparent
        Me.chkHistoCafetCJ.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHistoCafetCJ.Location = New System.Drawing.Point(18, 91)
        Me.chkHistoCafetCJ.Name = "chkHistoCafetCJ"
        Me.chkHistoCafetCJ.Size = New System.Drawing.Size(271, 17)
        Me.chkHistoCafetCJ.TabIndex = 4
        Me.chkHistoCafetCJ.Text = "Inclure les passages cartes jetables Cafét."
        Me.chkHistoCafetCJ.Visible = False
        '
        'chkHistoCafet
        '
        Appearance24.FontData.BoldAsString = "False"
        Appearance24.FontData.Name = "Verdana"
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHistoCafet.Appearance = Appearance24
        Me.chkHistoCafet.BackColor = System.Drawing.Color.Transparent
        Me.chkHistoCafet.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHistoCafet.Location = New System.Drawing.Point(18, 74)
        Me.chkHistoCafet.Name = "chkHistoCafet"
        Me.chkHistoCafet.Size = New System.Drawing.Size(219, 16)
        Me.chkHistoCafet.TabIndex = 3
        Me.chkHistoCafet.Text = "Inclure les passages Cafét."
        Me.chkHistoCafet.Visible = False
        '
        'chkHistoSelfCJ
        '
        Appearance48.FontData.BoldAsString = "False"
        Appearance48.FontData.Name = "Verdana"
        Appearance48.ForeColor = System.Drawing.Color.Black
        Appearance48.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHistoSelfCJ.Appearance = Appearance48
        Me.chkHistoSelfCJ.BackColor = System.Drawing.Color.Transparent
        Me.chkHistoSelfCJ.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHistoSelfCJ.Checked = True
        Me.chkHistoSelfCJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHistoSelfCJ.Location = New System.Drawing.Point(18, 49)
        Me.chkHistoSelfCJ.Name = "chkHistoSelfCJ"
        Me.chkHistoSelfCJ.Size = New System.Drawing.Size(228, 16)
        Me.chkHistoSelfCJ.TabIndex = 2
        Me.chkHistoSelfCJ.Text = "Inclure les passages cartes jetables"
        '
        'filterHistorique
        '
        Me.filterHistorique.Appli = VELRELIA.Global.Appli.TSResto
        Me.filterHistorique.BackColor = System.Drawing.Color.Transparent
        Me.filterHistorique.Checked = False
        Me.filterHistorique.DateDebut = New Date(CType(0, Long))
        Me.filterHistorique.DateFin = New Date(CType(0, Long))
        Me.filterHistorique.Detail = False
        Me.filterHistorique.Etab_Id = 0
        Me.filterHistorique.FicheBloque = False
        Me.filterHistorique.FicheCache = False
        Me.filterHistorique.FicheSupprime = False
        Me.filterHistorique.Fichier = Nothing
        Me.filterHistorique.FiltreBorne = False
        Me.filterHistorique.FiltreFicheBloque = False
        Me.filterHistorique.FiltreFicheCache = False
        Me.filterHistorique.FiltreFicheSupprime = False
        Me.filterHistorique.FiltreHistorique = False
        Me.filterHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHistorique.Location = New System.Drawing.Point(18, 20)
        Me.filterHistorique.Name = "filterHistorique"
        Me.filterHistorique.Size = New System.Drawing.Size(198, 27)
        Me.filterHistorique.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.horizontal
        Me.filterHistorique.TabIndex = 1
        Me.filterHistorique.WhereValue = ""
        '
        'grdHistoResto
        '
        Me.grdHistoResto.ActiveCell = Nothing
        Me.grdHistoResto.ActiveRow = Nothing
        Me.grdHistoResto.AfficheAjoutPanier = False
        Me.grdHistoResto.AfficheAucuneDonnee = True
        Me.grdHistoResto.AfficheExpand = True
        Me.grdHistoResto.AfficheExportExcel = True
        Me.grdHistoResto.AfficheExportMail = False
        Me.grdHistoResto.AfficheImprimer = True
        Me.grdHistoResto.AfficheLigneActive = True
        Me.grdHistoResto.AfficheNbLigne = True
        Me.grdHistoResto.AfficheNbSelect = False
        Me.grdHistoResto.AfficheRecherche = False
        Me.grdHistoResto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoResto.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHistoResto.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoResto.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHistoResto.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoResto.ColonneSelect = Nothing
        Me.grdHistoResto.ColToSearch = Nothing
        Me.grdHistoResto.ColumnsSortedByValue = CType(resources.GetObject("grdHistoResto.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoResto.CreationFilter = Nothing
        Me.grdHistoResto.DataErrorCellAppearance = Appearance41
        Me.grdHistoResto.DataSource = Nothing
        Me.grdHistoResto.DefaultRowHeight = -1
        Me.grdHistoResto.ExpandDetail = True
        Me.grdHistoResto.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoResto.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoResto.LigneActive = 0
        Me.grdHistoResto.Location = New System.Drawing.Point(19, 176)
        Me.grdHistoResto.MarqueeText = ""
        Me.grdHistoResto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdHistoResto.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdHistoResto.Name = "grdHistoResto"
        Me.grdHistoResto.NbSelect = 0
        Me.grdHistoResto.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoResto.RowSelectorWidth = 0
        Me.grdHistoResto.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoResto.RowSpacingBefore = -1
        Me.grdHistoResto.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoResto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdHistoResto.Size = New System.Drawing.Size(808, 361)
        Me.grdHistoResto.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoResto.TabIndex = 6
        Me.grdHistoResto.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoResto.ToolTipText = ""
        Me.grdHistoResto.UnSelectRow = True
        Me.grdHistoResto.UpdateMode = CType(4, Infragistics.Win.UltraWinGrid.UpdateMode)
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(317, 24)
        Me.lblTitreHisto.TabIndex = 0
        Me.lblTitreHisto.Text = "Historique des accès au Self"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.UltraPictureBox5)
        Me.tabPageEdition.Controls.Add(Me.UltraPictureBox4)
        Me.tabPageEdition.Controls.Add(Me.UltraPictureBox3)
        Me.tabPageEdition.Controls.Add(Me.grdRepasJour)
        Me.tabPageEdition.Controls.Add(Me.cboEditionEtab)
        Me.tabPageEdition.Controls.Add(Me.grpEdition)
        Me.tabPageEdition.Controls.Add(Me.grpPeriodeEdition)
        Me.tabPageEdition.Controls.Add(Me.grdRepasMois)
        Me.tabPageEdition.Controls.Add(Me.grpRepasEdition)
        Me.tabPageEdition.Controls.Add(Me.lblTitre)
        Me.tabPageEdition.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(1002, 543)
        '
        'UltraPictureBox5
        '
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox5.Appearance = Appearance27
        Me.UltraPictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox5.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox5.Image = CType(resources.GetObject("UltraPictureBox5.Image"), Object)
        Me.UltraPictureBox5.Location = New System.Drawing.Point(1, 150)
        Me.UltraPictureBox5.Name = "UltraPictureBox5"
        Me.UltraPictureBox5.Size = New System.Drawing.Size(22, 22)
        Me.UltraPictureBox5.TabIndex = 7
        '
        'UltraPictureBox4
        '
        Appearance22.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.Appearance = Appearance22
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(162, 32)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(22, 22)
        Me.UltraPictureBox4.TabIndex = 3
        '
        'UltraPictureBox3
        '
        Appearance42.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.Appearance = Appearance42
        Me.UltraPictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox3.Image = CType(resources.GetObject("UltraPictureBox3.Image"), Object)
        Me.UltraPictureBox3.Location = New System.Drawing.Point(1, 32)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.Size = New System.Drawing.Size(22, 22)
        Me.UltraPictureBox3.TabIndex = 4
        '
        'grdRepasJour
        '
        Me.grdRepasJour.ActiveCell = Nothing
        Me.grdRepasJour.ActiveRow = Nothing
        Me.grdRepasJour.AfficheAjoutPanier = False
        Me.grdRepasJour.AfficheAucuneDonnee = False
        Me.grdRepasJour.AfficheExpand = False
        Me.grdRepasJour.AfficheExportExcel = False
        Me.grdRepasJour.AfficheExportMail = False
        Me.grdRepasJour.AfficheImprimer = False
        Me.grdRepasJour.AfficheLigneActive = False
        Me.grdRepasJour.AfficheNbLigne = False
        Me.grdRepasJour.AfficheNbSelect = False
        Me.grdRepasJour.AfficheRecherche = False
        Me.grdRepasJour.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRepasJour.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRepasJour.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRepasJour.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRepasJour.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRepasJour.ColonneSelect = Nothing
        Me.grdRepasJour.ColToSearch = Nothing
        Me.grdRepasJour.ColumnsSortedByValue = CType(resources.GetObject("grdRepasJour.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRepasJour.CreationFilter = Nothing
        Me.grdRepasJour.DataErrorCellAppearance = Appearance18
        Me.grdRepasJour.DataSource = Nothing
        Me.grdRepasJour.DefaultRowHeight = -1
        Me.grdRepasJour.ExpandDetail = True
        Me.grdRepasJour.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRepasJour.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRepasJour.LigneActive = 0
        Me.grdRepasJour.Location = New System.Drawing.Point(309, 41)
        Me.grdRepasJour.MarqueeText = ""
        Me.grdRepasJour.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdRepasJour.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdRepasJour.Name = "grdRepasJour"
        Me.grdRepasJour.NbSelect = 0
        Me.grdRepasJour.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRepasJour.RowSelectorWidth = 0
        Me.grdRepasJour.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRepasJour.RowSpacingBefore = -1
        Me.grdRepasJour.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRepasJour.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRepasJour.Size = New System.Drawing.Size(325, 109)
        Me.grdRepasJour.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRepasJour.TabIndex = 6
        Me.grdRepasJour.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRepasJour.Text = "Récapitulatif"
        Me.grdRepasJour.ToolTipText = "Récapitulatif pour le jour sélectionné"
        Me.grdRepasJour.UnSelectRow = True
        Me.grdRepasJour.UpdateMode = CType(4, Infragistics.Win.UltraWinGrid.UpdateMode)
        '
        'cboEditionEtab
        '
        Me.cboEditionEtab.ActiveRow = Nothing
        Me.cboEditionEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEditionEtab.ConfigCommune = False
        Me.cboEditionEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEditionEtab.Location = New System.Drawing.Point(269, 11)
        Me.cboEditionEtab.Name = "cboEditionEtab"
        Me.cboEditionEtab.SelectedRow = Nothing
        Me.cboEditionEtab.Size = New System.Drawing.Size(254, 23)
        Me.cboEditionEtab.TabIndex = 1
        Me.cboEditionEtab.ToujoursVisible = False
        Me.cboEditionEtab.Value = Nothing
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.lblTitreJournalAnomalie)
        Me.grpEdition.Controls.Add(Me.chkJournalAnomalieInclureTentativesPassage)
        Me.grpEdition.Controls.Add(Me.cboJournalAnomalie)
        Me.grpEdition.Controls.Add(Me.chkTotalRepasDetailBorne)
        Me.grpEdition.Controls.Add(Me.chkAbsRepasExclurePltStdCafeteria)
        Me.grpEdition.Controls.Add(Me.lblTitreNbOubliCarte)
        Me.grpEdition.Controls.Add(Me.updNbOubliCarte)
        Me.grpEdition.Controls.Add(Me.filterJournalPassage)
        Me.grpEdition.Controls.Add(Me.filterJournalOubliCarte)
        Me.grpEdition.Controls.Add(Me.filterTotalRepasBorne)
        Me.grpEdition.Controls.Add(Me.chkTotalRepasBorneRecapMois)
        Me.grpEdition.Controls.Add(Me.filterTotalRepasNiveau)
        Me.grpEdition.Controls.Add(Me.chkAbsRepasExclureForfaitModuleJourArgent)
        Me.grpEdition.Controls.Add(Me.filterJournalAnomalie)
        Me.grpEdition.Controls.Add(Me.chkEditionInclureCafet)
        Me.grpEdition.Controls.Add(Me.filterDetailMois)
        Me.grpEdition.Controls.Add(Me.chkEditionInclureCJ)
        Me.grpEdition.Controls.Add(Me.filterRecapMois)
        Me.grpEdition.Controls.Add(Me.cmdEditionAvis)
        Me.grpEdition.Controls.Add(Me.filterRepasConso)
        Me.grpEdition.Controls.Add(Me.pctEditionAccolade)
        Me.grpEdition.Controls.Add(Me.filterTotalRepas)
        Me.grpEdition.Controls.Add(Me.chkAbsRepasInclureOpp)
        Me.grpEdition.Controls.Add(Me.filterAbsentsRepas)
        Me.grpEdition.Controls.Add(Me.cmdEditionImprimer)
        Me.grpEdition.Controls.Add(Me.chkAbsentRepas)
        Me.grpEdition.Controls.Add(Me.chkRepasConsomme)
        Me.grpEdition.Controls.Add(Me.chkDetailMois)
        Me.grpEdition.Controls.Add(Me.chkTotalRepasNiveau)
        Me.grpEdition.Controls.Add(Me.chkTotalRepasBorne)
        Me.grpEdition.Controls.Add(Me.chkTotalRepas)
        Me.grpEdition.Controls.Add(Me.chkJournalOubliCarte)
        Me.grpEdition.Controls.Add(Me.chkJournalAnomalie)
        Me.grpEdition.Controls.Add(Me.chkJournalPassage)
        Me.grpEdition.Controls.Add(Me.triAbsentsRepas)
        Me.grpEdition.Controls.Add(Me.cboImprimante)
        Me.grpEdition.Controls.Add(Me.triRepasConso)
        Me.grpEdition.Controls.Add(Me.triJournalPassage)
        Me.grpEdition.Controls.Add(Me.triRecapMois)
        Me.grpEdition.Controls.Add(Me.triDetailMois)
        Me.grpEdition.Controls.Add(Me.triJournalOubliCarte)
        Me.grpEdition.Controls.Add(Me.triJournalAnomalie)
        Me.grpEdition.Controls.Add(Me.optRecap)
        Me.grpEdition.Controls.Add(Me.chkRecapMois)
        Me.grpEdition.Location = New System.Drawing.Point(14, 152)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(620, 383)
        Me.grpEdition.TabIndex = 8
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Editions"
        '
        'lblTitreJournalAnomalie
        '
        Appearance40.TextVAlignAsString = "Middle"
        Me.lblTitreJournalAnomalie.Appearance = Appearance40
        Me.lblTitreJournalAnomalie.AutoSize = True
        Me.lblTitreJournalAnomalie.BackColorInternal = System.Drawing.Color.Transparent
    End Sub

End Class
