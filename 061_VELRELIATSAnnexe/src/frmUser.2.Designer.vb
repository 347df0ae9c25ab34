Partial Public Class frmUser
    Inherits VELRELIA.Forms.FormTS

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim temp0 As New Infragistics.Win.Appearance
        Dim temp1 As New Infragistics.Win.Appearance
        Dim temp2 As New Infragistics.Win.Appearance
        Dim temp3 As New Infragistics.Win.Appearance
        Dim temp4 As New Infragistics.Win.Appearance
        Dim temp5 As New Infragistics.Win.Appearance
        Dim temp6 As New Infragistics.Win.Appearance
        Dim temp7 As New Infragistics.Win.Appearance
        Dim temp8 As New Infragistics.Win.Appearance
        Dim temp9 As New Infragistics.Win.Appearance
        Dim temp10 As New Infragistics.Win.Appearance
        Dim temp11 As New Infragistics.Win.Appearance
        Dim temp12 As New Infragistics.Win.ValueListItem
        Dim temp13 As New Infragistics.Win.ValueListItem
        Dim temp14 As New Infragistics.Win.ValueListItem
        Dim temp15 As New Infragistics.Win.Appearance
        Dim temp16 As New Infragistics.Win.ValueListItem
        Dim temp17 As New Infragistics.Win.ValueListItem
        Dim temp18 As New Infragistics.Win.ValueListItem
        Dim temp19 As New Infragistics.Win.Appearance
        Dim temp20 As New Infragistics.Win.ValueListItem
        Dim temp21 As New Infragistics.Win.ValueListItem
        Dim temp22 As New Infragistics.Win.ValueListItem
        Dim temp23 As New Infragistics.Win.Appearance
        Dim temp24 As New Infragistics.Win.Appearance
        Dim temp25 As New Infragistics.Win.Appearance
        Dim temp26 As New Infragistics.Win.Appearance
        Dim temp27 As New Infragistics.Win.Appearance
        Dim temp28 As New Infragistics.Win.Appearance
        Dim temp29 As New Infragistics.Win.ValueListItem
        Dim temp30 As New Infragistics.Win.ValueListItem
        Dim temp31 As New Infragistics.Win.ValueListItem
        Dim temp32 As New Infragistics.Win.Appearance
        Dim temp33 As New Infragistics.Win.Appearance
        Dim temp34 As New Infragistics.Win.Appearance
        Dim temp35 As New Infragistics.Win.Appearance
        Dim temp36 As New Infragistics.Win.Appearance
        Dim temp37 As New Infragistics.Win.ValueListItem
        Dim temp38 As New Infragistics.Win.ValueListItem
        Dim temp39 As New Infragistics.Win.ValueListItem
        Dim temp40 As New Infragistics.Win.Appearance
        Dim temp41 As New Infragistics.Win.ValueListItem
        Dim temp42 As New Infragistics.Win.ValueListItem
        Dim temp43 As New Infragistics.Win.ValueListItem
        Dim temp44 As New Infragistics.Win.Appearance
        Dim temp45 As New Infragistics.Win.ValueListItem
        Dim temp46 As New Infragistics.Win.ValueListItem
        Dim temp47 As New Infragistics.Win.ValueListItem
        Dim temp48 As New Infragistics.Win.Appearance
        Dim temp49 As New Infragistics.Win.ValueListItem
        Dim temp50 As New Infragistics.Win.ValueListItem
        Dim temp51 As New Infragistics.Win.ValueListItem
        Dim temp52 As New Infragistics.Win.Appearance
        Dim temp53 As New Infragistics.Win.ValueListItem
        Dim temp54 As New Infragistics.Win.ValueListItem
        Dim temp55 As New Infragistics.Win.Appearance
        Dim temp56 As New Infragistics.Win.Appearance
        Dim temp57 As New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUser))
        Me.optGestionOppositions.ItemSpacingVertical = 5
        Me.optGestionOppositions.Location = New System.Drawing.Point(280, 176)
        Me.optGestionOppositions.Name = "optGestionOppositions"
        Me.optGestionOppositions.Size = New System.Drawing.Size(233, 18)
        Me.optGestionOppositions.TabIndex = 7
        Me.optGestionOppositions.Text = "0"
        Me.optGestionOppositions.TextIndentation = 2
        Me.optGestionOppositions.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp0.ForeColor = System.Drawing.Color.Black
        temp0.TextHAlignAsString = "Left"
        temp0.TextVAlignAsString = "Middle"
        Me.lblTitreGestionOppositions.Appearance = temp0
        Me.lblTitreGestionOppositions.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGestionOppositions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGestionOppositions.Location = New System.Drawing.Point(8, 176)
        Me.lblTitreGestionOppositions.Name = "lblTitreGestionOppositions"
        Me.lblTitreGestionOppositions.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreGestionOppositions.TabIndex = 0
        Me.lblTitreGestionOppositions.Text = "Gestion des oppositions"
        temp1.ForeColor = System.Drawing.Color.Black
        temp1.TextHAlignAsString = "Left"
        temp1.TextVAlignAsString = "Middle"
        Me.lblTitreAdministrationUtilisateurs.Appearance = temp1
        Me.lblTitreAdministrationUtilisateurs.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAdministrationUtilisateurs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAdministrationUtilisateurs.Location = New System.Drawing.Point(8, 152)
        Me.lblTitreAdministrationUtilisateurs.Name = "lblTitreAdministrationUtilisateurs"
        Me.lblTitreAdministrationUtilisateurs.Size = New System.Drawing.Size(184, 18)
        Me.lblTitreAdministrationUtilisateurs.TabIndex = 0
        Me.lblTitreAdministrationUtilisateurs.Text = "Administration des utilisateurs"
        temp2.ForeColor = System.Drawing.Color.Black
        temp2.TextHAlignAsString = "Left"
        temp2.TextVAlignAsString = "Middle"
        Me.lblTitreImportationDonnees.Appearance = temp2
        Me.lblTitreImportationDonnees.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreImportationDonnees.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreImportationDonnees.Location = New System.Drawing.Point(8, 128)
        Me.lblTitreImportationDonnees.Name = "lblTitreImportationDonnees"
        Me.lblTitreImportationDonnees.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreImportationDonnees.TabIndex = 0
        Me.lblTitreImportationDonnees.Text = "Importation des données"
        temp3.ForeColor = System.Drawing.Color.Black
        temp3.TextHAlignAsString = "Left"
        temp3.TextVAlignAsString = "Middle"
        Me.lblTitreOperationsDebutAnneeScolaire.Appearance = temp3
        Me.lblTitreOperationsDebutAnneeScolaire.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreOperationsDebutAnneeScolaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreOperationsDebutAnneeScolaire.Location = New System.Drawing.Point(8, 104)
        Me.lblTitreOperationsDebutAnneeScolaire.Name = "lblTitreOperationsDebutAnneeScolaire"
        Me.lblTitreOperationsDebutAnneeScolaire.Size = New System.Drawing.Size(224, 18)
        Me.lblTitreOperationsDebutAnneeScolaire.TabIndex = 0
        Me.lblTitreOperationsDebutAnneeScolaire.Text = "Opérations de début d’année scolaire"
        temp4.ForeColor = System.Drawing.Color.Black
        temp4.TextHAlignAsString = "Left"
        temp4.TextVAlignAsString = "Middle"
        Me.lblTitreAdministrationBaseDonnees.Appearance = temp4
        Me.lblTitreAdministrationBaseDonnees.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAdministrationBaseDonnees.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAdministrationBaseDonnees.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreAdministrationBaseDonnees.Name = "lblTitreAdministrationBaseDonnees"
        Me.lblTitreAdministrationBaseDonnees.Size = New System.Drawing.Size(200, 18)
        Me.lblTitreAdministrationBaseDonnees.TabIndex = 0
        Me.lblTitreAdministrationBaseDonnees.Text = "Administration base de données"
        temp5.ForeColor = System.Drawing.Color.Black
        temp5.TextHAlignAsString = "Left"
        temp5.TextVAlignAsString = "Middle"
        Me.lblTitreOutilsMaintenance.Appearance = temp5
        Me.lblTitreOutilsMaintenance.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreOutilsMaintenance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreOutilsMaintenance.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreOutilsMaintenance.Name = "lblTitreOutilsMaintenance"
        Me.lblTitreOutilsMaintenance.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreOutilsMaintenance.TabIndex = 0
        Me.lblTitreOutilsMaintenance.Text = "Outils de maintenance"
        temp6.ForeColor = System.Drawing.Color.Black
        temp6.TextHAlignAsString = "Left"
        temp6.TextVAlignAsString = "Middle"
        Me.lblTitreConfigurationLogiciel.Appearance = temp6
        Me.lblTitreConfigurationLogiciel.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigurationLogiciel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreConfigurationLogiciel.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreConfigurationLogiciel.Name = "lblTitreConfigurationLogiciel"
        Me.lblTitreConfigurationLogiciel.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreConfigurationLogiciel.TabIndex = 0
        Me.lblTitreConfigurationLogiciel.Text = "Configuration du logiciel"
        Me.tabPageFiches.Controls.Add(Me.cboEtablissementAfficherDemarrage)
        Me.tabPageFiches.Controls.Add(Me.grdEtablissementAutoriseAffichage)
        Me.tabPageFiches.Controls.Add(Me.lblTitreAccesType2Fiches)
        Me.tabPageFiches.Controls.Add(Me.lblTitreAccesType1Fiches)
        Me.tabPageFiches.Controls.Add(Me.lblTitreAccesType0Fiches)
        Me.tabPageFiches.Controls.Add(Me.optFichesDivisions)
        Me.tabPageFiches.Controls.Add(Me.optFichesCommensaux)
        Me.tabPageFiches.Controls.Add(Me.optFichesEleves)
        Me.tabPageFiches.Controls.Add(Me.lblTitreFichesDivisions)
        Me.tabPageFiches.Controls.Add(Me.lblTitreFichesCommensaux)
        Me.tabPageFiches.Controls.Add(Me.lblTitreFichesEleves)
        Me.tabPageFiches.Controls.Add(Me.lblTitreEtablissementAfficherDemarrage)
        Me.tabPageFiches.Controls.Add(Me.lblTitreEtablissementsAutorisesAffichage)
        Me.tabPageFiches.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageFiches.Name = "tabPageFiches"
        Me.tabPageFiches.Size = New System.Drawing.Size(803, 272)
        Me.cboEtablissementAfficherDemarrage.ActiveRow = Nothing
        Me.cboEtablissementAfficherDemarrage.BackColor = System.Drawing.Color.Transparent
        Me.cboEtablissementAfficherDemarrage.ConfigCommune = False
        Me.cboEtablissementAfficherDemarrage.ForeColor = System.Drawing.Color.Navy
        Me.cboEtablissementAfficherDemarrage.Location = New System.Drawing.Point(272, 157)
        Me.cboEtablissementAfficherDemarrage.Name = "cboEtablissementAfficherDemarrage"
        Me.cboEtablissementAfficherDemarrage.SelectedRow = Nothing
        Me.cboEtablissementAfficherDemarrage.Size = New System.Drawing.Size(237, 23)
        Me.cboEtablissementAfficherDemarrage.TabIndex = 5
        Me.cboEtablissementAfficherDemarrage.ToujoursVisible = False
        Me.cboEtablissementAfficherDemarrage.Value = Nothing
        Me.grdEtablissementAutoriseAffichage.AfficheAjoutPanier = False
        Me.grdEtablissementAutoriseAffichage.AfficheExpand = False
        Me.grdEtablissementAutoriseAffichage.AfficheExportExcel = False
        Me.grdEtablissementAutoriseAffichage.AfficheNbLigne = False
        Me.grdEtablissementAutoriseAffichage.AfficheNbSelect = False
        Me.grdEtablissementAutoriseAffichage.AfficheRecherche = False
        Me.grdEtablissementAutoriseAffichage.Appli = VELRELIA.Global.Appli.Saisie
        Me.grdEtablissementAutoriseAffichage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEtablissementAutoriseAffichage.BackColor = System.Drawing.Color.Transparent
        Me.grdEtablissementAutoriseAffichage.CheckBoxOnColumnHeaderGrid = False
        Me.grdEtablissementAutoriseAffichage.DataSource = Nothing
        Me.grdEtablissementAutoriseAffichage.Etab = 0
        Me.grdEtablissementAutoriseAffichage.Font = New System.Drawing.Font("Verdana", 8.25!)
        temp7.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        temp7.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        temp7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        temp7.FontData.Name = "Tahoma"
        temp7.FontData.SizeInPoints = 8.0!
        temp7.ForeColor = System.Drawing.Color.WhiteSmoke
        temp7.ThemedElementAlpha = CType(3, Infragistics.Win.Alpha)
        Me.grdEtablissementAutoriseAffichage.HeaderAppearance = temp7
        Me.grdEtablissementAutoriseAffichage.HeaderFontData = temp7.FontData
        Me.grdEtablissementAutoriseAffichage.Location = New System.Drawing.Point(272, 186)
        Me.grdEtablissementAutoriseAffichage.MarqueeText = ""
        Me.grdEtablissementAutoriseAffichage.Name = "grdEtablissementAutoriseAffichage"
        Me.grdEtablissementAutoriseAffichage.Size = New System.Drawing.Size(237, 78)
        Me.grdEtablissementAutoriseAffichage.TabIndex = 6
        Me.grdEtablissementAutoriseAffichage.TextGrid = ""
        Me.grdEtablissementAutoriseAffichage.Valeur = ""
        Me.grdEtablissementAutoriseAffichage.ValeurArray = DirectCast(resources.GetObject("grdEtablissementAutoriseAffichage.ValeurArray"), System.Collections.ArrayList)
        temp8.ForeColor = System.Drawing.Color.Black
        temp8.TextHAlignAsString = "Left"
        temp8.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Fiches.Appearance = temp8
        Me.lblTitreAccesType2Fiches.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Fiches.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Fiches.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2Fiches.Name = "lblTitreAccesType2Fiches"
        Me.lblTitreAccesType2Fiches.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2Fiches.TabIndex = 0
        Me.lblTitreAccesType2Fiches.Text = "Acces Total"
        temp9.ForeColor = System.Drawing.Color.Black
        temp9.TextHAlignAsString = "Left"
        temp9.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Fiches.Appearance = temp9
        Me.lblTitreAccesType1Fiches.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Fiches.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Fiches.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1Fiches.Name = "lblTitreAccesType1Fiches"
        Me.lblTitreAccesType1Fiches.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1Fiches.TabIndex = 0
        Me.lblTitreAccesType1Fiches.Text = "Lecture Seule"
        temp10.ForeColor = System.Drawing.Color.Black
        temp10.TextHAlignAsString = "Left"
        temp10.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Fiches.Appearance = temp10
        Me.lblTitreAccesType0Fiches.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0Fiches.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0Fiches.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0Fiches.Name = "lblTitreAccesType0Fiches"
        Me.lblTitreAccesType0Fiches.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0Fiches.TabIndex = 0
        Me.lblTitreAccesType0Fiches.Text = "Aucun Acces"
        temp11.BackColorDisabled = System.Drawing.Color.Transparent
        temp11.ForeColor = System.Drawing.Color.Transparent
        temp11.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optFichesDivisions.Appearance = temp11
        Me.optFichesDivisions.BackColor = System.Drawing.Color.Transparent
        Me.optFichesDivisions.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optFichesDivisions.CheckedIndex = 0
        temp12.DataValue = "0"
        temp12.DisplayText = ""
        temp13.DataValue = "1"
        temp13.DisplayText = ""
        temp14.DataValue = "2"
        temp14.DisplayText = ""
        Me.optFichesDivisions.Items.AddRange(New Infragistics.Win.ValueListItem() {temp12, temp13, temp14})
        Me.optFichesDivisions.ItemSpacingHorizontal = 71
        Me.optFichesDivisions.ItemSpacingVertical = 5
        Me.optFichesDivisions.Location = New System.Drawing.Point(280, 80)
        Me.optFichesDivisions.Name = "optFichesDivisions"
        Me.optFichesDivisions.Size = New System.Drawing.Size(233, 18)
        Me.optFichesDivisions.TabIndex = 3
        Me.optFichesDivisions.Text = "0"
        Me.optFichesDivisions.TextIndentation = 2
        Me.optFichesDivisions.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp15.BackColorDisabled = System.Drawing.Color.Transparent
        temp15.ForeColor = System.Drawing.Color.Transparent
        temp15.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optFichesCommensaux.Appearance = temp15
        Me.optFichesCommensaux.BackColor = System.Drawing.Color.Transparent
        Me.optFichesCommensaux.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optFichesCommensaux.CheckedIndex = 0
        temp16.DataValue = "0"
        temp16.DisplayText = ""
        temp17.DataValue = "1"
        temp17.DisplayText = ""
        temp18.DataValue = "2"
        temp18.DisplayText = ""
        Me.optFichesCommensaux.Items.AddRange(New Infragistics.Win.ValueListItem() {temp16, temp17, temp18})
        Me.optFichesCommensaux.ItemSpacingHorizontal = 71
        Me.optFichesCommensaux.ItemSpacingVertical = 5
        Me.optFichesCommensaux.Location = New System.Drawing.Point(280, 56)
        Me.optFichesCommensaux.Name = "optFichesCommensaux"
        Me.optFichesCommensaux.Size = New System.Drawing.Size(233, 18)
        Me.optFichesCommensaux.TabIndex = 2
        Me.optFichesCommensaux.Text = "0"
        Me.optFichesCommensaux.TextIndentation = 2
        Me.optFichesCommensaux.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp19.BackColorDisabled = System.Drawing.Color.Transparent
        temp19.ForeColor = System.Drawing.Color.Transparent
        temp19.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optFichesEleves.Appearance = temp19
        Me.optFichesEleves.BackColor = System.Drawing.Color.Transparent
        Me.optFichesEleves.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optFichesEleves.CheckedIndex = 0
        temp20.DataValue = "0"
        temp20.DisplayText = ""
        temp21.DataValue = "1"
        temp21.DisplayText = ""
        temp22.DataValue = "2"
        temp22.DisplayText = ""
        Me.optFichesEleves.Items.AddRange(New Infragistics.Win.ValueListItem() {temp20, temp21, temp22})
        Me.optFichesEleves.ItemSpacingHorizontal = 71
        Me.optFichesEleves.ItemSpacingVertical = 5
        Me.optFichesEleves.Location = New System.Drawing.Point(280, 32)
        Me.optFichesEleves.Name = "optFichesEleves"
        Me.optFichesEleves.Size = New System.Drawing.Size(233, 18)
        Me.optFichesEleves.TabIndex = 1
        Me.optFichesEleves.Text = "0"
        Me.optFichesEleves.TextIndentation = 2
        Me.optFichesEleves.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp23.ForeColor = System.Drawing.Color.Black
        temp23.TextHAlignAsString = "Left"
        temp23.TextVAlignAsString = "Middle"
        Me.lblTitreFichesDivisions.Appearance = temp23
        Me.lblTitreFichesDivisions.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFichesDivisions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFichesDivisions.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreFichesDivisions.Name = "lblTitreFichesDivisions"
        Me.lblTitreFichesDivisions.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreFichesDivisions.TabIndex = 0
        Me.lblTitreFichesDivisions.Text = "Fiches - Divisions"
        temp24.ForeColor = System.Drawing.Color.Black
        temp24.TextHAlignAsString = "Left"
        temp24.TextVAlignAsString = "Middle"
        Me.lblTitreFichesCommensaux.Appearance = temp24
        Me.lblTitreFichesCommensaux.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFichesCommensaux.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFichesCommensaux.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreFichesCommensaux.Name = "lblTitreFichesCommensaux"
        Me.lblTitreFichesCommensaux.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreFichesCommensaux.TabIndex = 0
        Me.lblTitreFichesCommensaux.Text = "Fiches - Commensaux"
        temp25.ForeColor = System.Drawing.Color.Black
        temp25.TextHAlignAsString = "Left"
        temp25.TextVAlignAsString = "Middle"
        Me.lblTitreFichesEleves.Appearance = temp25
        Me.lblTitreFichesEleves.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFichesEleves.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFichesEleves.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreFichesEleves.Name = "lblTitreFichesEleves"
        Me.lblTitreFichesEleves.Size = New System.Drawing.Size(224, 18)
        Me.lblTitreFichesEleves.TabIndex = 0
        Me.lblTitreFichesEleves.Text = "Fiches - Elèves, Stagiaires"
        temp26.ForeColor = System.Drawing.Color.Black
        temp26.TextHAlignAsString = "Left"
        temp26.TextVAlignAsString = "Middle"
        Me.lblTitreEtablissementAfficherDemarrage.Appearance = temp26
        Me.lblTitreEtablissementAfficherDemarrage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtablissementAfficherDemarrage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtablissementAfficherDemarrage.Location = New System.Drawing.Point(8, 155)
        Me.lblTitreEtablissementAfficherDemarrage.Name = "lblTitreEtablissementAfficherDemarrage"
        Me.lblTitreEtablissementAfficherDemarrage.Size = New System.Drawing.Size(232, 18)
        Me.lblTitreEtablissementAfficherDemarrage.TabIndex = 0
        Me.lblTitreEtablissementAfficherDemarrage.Text = "Etablissement à afficher au démarrage"
        temp27.ForeColor = System.Drawing.Color.Black
        temp27.TextHAlignAsString = "Left"
        temp27.TextVAlignAsString = "Middle"
        Me.lblTitreEtablissementsAutorisesAffichage.Appearance = temp27
        Me.lblTitreEtablissementsAutorisesAffichage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtablissementsAutorisesAffichage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtablissementsAutorisesAffichage.Location = New System.Drawing.Point(8, 179)
        Me.lblTitreEtablissementsAutorisesAffichage.Name = "lblTitreEtablissementsAutorisesAffichage"
        Me.lblTitreEtablissementsAutorisesAffichage.Size = New System.Drawing.Size(224, 18)
        Me.lblTitreEtablissementsAutorisesAffichage.TabIndex = 0
        Me.lblTitreEtablissementsAutorisesAffichage.Text = "Etablissements autorisés à l’affichage"
        Me.tabPageCarteJetable.Controls.Add(Me.optCarteJetableEncaissement)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreCarteJetableEncaissement)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreAccesType2CarteJetable)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreAccesType1CarteJetable)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreAccesType0CarteJetable)
        Me.tabPageCarteJetable.Controls.Add(Me.optCarteJetableBrulage)
        Me.tabPageCarteJetable.Controls.Add(Me.optCarteJetableActivation)
        Me.tabPageCarteJetable.Controls.Add(Me.optCarteJetableConsommationManuelle)
        Me.tabPageCarteJetable.Controls.Add(Me.optCarteJetableEdition)
        Me.tabPageCarteJetable.Controls.Add(Me.optCarteJetableVisualisation)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreCarteJetableBrulage)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreCarteJetableActivation)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreCarteJetableConsommationManuelle)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreCarteJetableEdition)
        Me.tabPageCarteJetable.Controls.Add(Me.lblTitreCarteJetable)
        Me.tabPageCarteJetable.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCarteJetable.Name = "tabPageCarteJetable"
        Me.tabPageCarteJetable.Size = New System.Drawing.Size(803, 272)
        temp28.BackColorDisabled = System.Drawing.Color.Transparent
        temp28.ForeColor = System.Drawing.Color.Transparent
        temp28.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCarteJetableEncaissement.Appearance = temp28
        Me.optCarteJetableEncaissement.BackColor = System.Drawing.Color.Transparent
        Me.optCarteJetableEncaissement.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCarteJetableEncaissement.CheckedIndex = 0
        temp29.DataValue = "0"
        temp29.DisplayText = ""
        temp30.DataValue = "1"
        temp30.DisplayText = ""
        temp31.DataValue = "2"
        temp31.DisplayText = ""
        Me.optCarteJetableEncaissement.Items.AddRange(New Infragistics.Win.ValueListItem() {temp29, temp30, temp31})
        Me.optCarteJetableEncaissement.ItemSpacingHorizontal = 71
        Me.optCarteJetableEncaissement.ItemSpacingVertical = 5
        Me.optCarteJetableEncaissement.Location = New System.Drawing.Point(280, 152)
        Me.optCarteJetableEncaissement.Name = "optCarteJetableEncaissement"
        Me.optCarteJetableEncaissement.Size = New System.Drawing.Size(230, 18)
        Me.optCarteJetableEncaissement.TabIndex = 8
        Me.optCarteJetableEncaissement.Text = "0"
        Me.optCarteJetableEncaissement.TextIndentation = 2
        Me.optCarteJetableEncaissement.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp32.ForeColor = System.Drawing.Color.Black
        temp32.TextHAlignAsString = "Left"
        temp32.TextVAlignAsString = "Middle"
        Me.lblTitreCarteJetableEncaissement.Appearance = temp32
        Me.lblTitreCarteJetableEncaissement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarteJetableEncaissement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCarteJetableEncaissement.Location = New System.Drawing.Point(8, 152)
        Me.lblTitreCarteJetableEncaissement.Name = "lblTitreCarteJetableEncaissement"
        Me.lblTitreCarteJetableEncaissement.Size = New System.Drawing.Size(267, 18)
        Me.lblTitreCarteJetableEncaissement.TabIndex = 7
        Me.lblTitreCarteJetableEncaissement.Text = "Cartes Jetables - Encaissement (Vente Kiosk)"
        temp33.ForeColor = System.Drawing.Color.Black
        temp33.TextHAlignAsString = "Left"
        temp33.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2CarteJetable.Appearance = temp33
        Me.lblTitreAccesType2CarteJetable.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2CarteJetable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2CarteJetable.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2CarteJetable.Name = "lblTitreAccesType2CarteJetable"
        Me.lblTitreAccesType2CarteJetable.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2CarteJetable.TabIndex = 0
        Me.lblTitreAccesType2CarteJetable.Text = "Acces Total"
        temp34.ForeColor = System.Drawing.Color.Black
        temp34.TextHAlignAsString = "Left"
        temp34.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1CarteJetable.Appearance = temp34
        Me.lblTitreAccesType1CarteJetable.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1CarteJetable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1CarteJetable.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1CarteJetable.Name = "lblTitreAccesType1CarteJetable"
        Me.lblTitreAccesType1CarteJetable.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1CarteJetable.TabIndex = 0
        Me.lblTitreAccesType1CarteJetable.Text = "Lecture Seule"
        temp35.ForeColor = System.Drawing.Color.Black
        temp35.TextHAlignAsString = "Left"
        temp35.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0CarteJetable.Appearance = temp35
        Me.lblTitreAccesType0CarteJetable.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0CarteJetable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0CarteJetable.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0CarteJetable.Name = "lblTitreAccesType0CarteJetable"
        Me.lblTitreAccesType0CarteJetable.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0CarteJetable.TabIndex = 0
        Me.lblTitreAccesType0CarteJetable.Text = "Aucun Acces"
        temp36.BackColorDisabled = System.Drawing.Color.Transparent
        temp36.ForeColor = System.Drawing.Color.Transparent
        temp36.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCarteJetableBrulage.Appearance = temp36
        Me.optCarteJetableBrulage.BackColor = System.Drawing.Color.Transparent
        Me.optCarteJetableBrulage.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCarteJetableBrulage.CheckedIndex = 0
        temp37.DataValue = "0"
        temp37.DisplayText = ""
        temp38.DataValue = "1"
        temp38.DisplayText = ""
        temp39.DataValue = "2"
        temp39.DisplayText = ""
        Me.optCarteJetableBrulage.Items.AddRange(New Infragistics.Win.ValueListItem() {temp37, temp38, temp39})
        Me.optCarteJetableBrulage.ItemSpacingHorizontal = 71
        Me.optCarteJetableBrulage.ItemSpacingVertical = 5
        Me.optCarteJetableBrulage.Location = New System.Drawing.Point(280, 128)
        Me.optCarteJetableBrulage.Name = "optCarteJetableBrulage"
        Me.optCarteJetableBrulage.Size = New System.Drawing.Size(230, 18)
        Me.optCarteJetableBrulage.TabIndex = 6
        Me.optCarteJetableBrulage.Text = "0"
        Me.optCarteJetableBrulage.TextIndentation = 2
        Me.optCarteJetableBrulage.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp40.BackColorDisabled = System.Drawing.Color.Transparent
        temp40.ForeColor = System.Drawing.Color.Transparent
        temp40.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCarteJetableActivation.Appearance = temp40
        Me.optCarteJetableActivation.BackColor = System.Drawing.Color.Transparent
        Me.optCarteJetableActivation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCarteJetableActivation.CheckedIndex = 0
        temp41.DataValue = "0"
        temp41.DisplayText = ""
        temp42.DataValue = "1"
        temp42.DisplayText = ""
        temp43.DataValue = "2"
        temp43.DisplayText = ""
        Me.optCarteJetableActivation.Items.AddRange(New Infragistics.Win.ValueListItem() {temp41, temp42, temp43})
        Me.optCarteJetableActivation.ItemSpacingHorizontal = 71
        Me.optCarteJetableActivation.ItemSpacingVertical = 5
        Me.optCarteJetableActivation.Location = New System.Drawing.Point(280, 104)
        Me.optCarteJetableActivation.Name = "optCarteJetableActivation"
        Me.optCarteJetableActivation.Size = New System.Drawing.Size(230, 18)
        Me.optCarteJetableActivation.TabIndex = 4
        Me.optCarteJetableActivation.Text = "0"
        Me.optCarteJetableActivation.TextIndentation = 2
        Me.optCarteJetableActivation.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp44.BackColorDisabled = System.Drawing.Color.Transparent
        temp44.ForeColor = System.Drawing.Color.Transparent
        temp44.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCarteJetableConsommationManuelle.Appearance = temp44
        Me.optCarteJetableConsommationManuelle.BackColor = System.Drawing.Color.Transparent
        Me.optCarteJetableConsommationManuelle.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCarteJetableConsommationManuelle.CheckedIndex = 0
        temp45.DataValue = "0"
        temp45.DisplayText = ""
        temp46.DataValue = "1"
        temp46.DisplayText = ""
        temp47.DataValue = "2"
        temp47.DisplayText = ""
        Me.optCarteJetableConsommationManuelle.Items.AddRange(New Infragistics.Win.ValueListItem() {temp45, temp46, temp47})
        Me.optCarteJetableConsommationManuelle.ItemSpacingHorizontal = 71
        Me.optCarteJetableConsommationManuelle.ItemSpacingVertical = 5
        Me.optCarteJetableConsommationManuelle.Location = New System.Drawing.Point(280, 80)
        Me.optCarteJetableConsommationManuelle.Name = "optCarteJetableConsommationManuelle"
        Me.optCarteJetableConsommationManuelle.Size = New System.Drawing.Size(230, 18)
        Me.optCarteJetableConsommationManuelle.TabIndex = 3
        Me.optCarteJetableConsommationManuelle.Text = "0"
        Me.optCarteJetableConsommationManuelle.TextIndentation = 2
        Me.optCarteJetableConsommationManuelle.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp48.BackColorDisabled = System.Drawing.Color.Transparent
        temp48.ForeColor = System.Drawing.Color.Transparent
        temp48.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCarteJetableEdition.Appearance = temp48
        Me.optCarteJetableEdition.BackColor = System.Drawing.Color.Transparent
        Me.optCarteJetableEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCarteJetableEdition.CheckedIndex = 0
        temp49.DataValue = "0"
        temp49.DisplayText = ""
        temp50.DataValue = "1"
        temp50.DisplayText = ""
        temp51.DataValue = "2"
        temp51.DisplayText = ""
        Me.optCarteJetableEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {temp49, temp50, temp51})
        Me.optCarteJetableEdition.ItemSpacingHorizontal = 71
        Me.optCarteJetableEdition.ItemSpacingVertical = 5
        Me.optCarteJetableEdition.Location = New System.Drawing.Point(280, 56)
        Me.optCarteJetableEdition.Name = "optCarteJetableEdition"
        Me.optCarteJetableEdition.Size = New System.Drawing.Size(230, 18)
        Me.optCarteJetableEdition.TabIndex = 2
        Me.optCarteJetableEdition.Text = "0"
        Me.optCarteJetableEdition.TextIndentation = 2
        Me.optCarteJetableEdition.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp52.BackColorDisabled = System.Drawing.Color.Transparent
        temp52.ForeColor = System.Drawing.Color.Transparent
        temp52.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCarteJetableVisualisation.Appearance = temp52
        Me.optCarteJetableVisualisation.BackColor = System.Drawing.Color.Transparent
        Me.optCarteJetableVisualisation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCarteJetableVisualisation.CheckedIndex = 0
        temp53.DataValue = "0"
        temp53.DisplayText = ""
        temp54.DataValue = "2"
        temp54.DisplayText = ""
        Me.optCarteJetableVisualisation.Items.AddRange(New Infragistics.Win.ValueListItem() {temp53, temp54})
        Me.optCarteJetableVisualisation.ItemSpacingHorizontal = 172
        Me.optCarteJetableVisualisation.ItemSpacingVertical = 5
        Me.optCarteJetableVisualisation.Location = New System.Drawing.Point(280, 32)
        Me.optCarteJetableVisualisation.Name = "optCarteJetableVisualisation"
        Me.optCarteJetableVisualisation.Size = New System.Drawing.Size(230, 18)
        Me.optCarteJetableVisualisation.TabIndex = 1
        Me.optCarteJetableVisualisation.Text = "0"
        Me.optCarteJetableVisualisation.TextIndentation = 2
        Me.optCarteJetableVisualisation.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        temp55.ForeColor = System.Drawing.Color.Black
        temp55.TextHAlignAsString = "Left"
        temp55.TextVAlignAsString = "Middle"
        Me.lblTitreCarteJetableBrulage.Appearance = temp55
        Me.lblTitreCarteJetableBrulage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarteJetableBrulage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCarteJetableBrulage.Location = New System.Drawing.Point(8, 128)
        Me.lblTitreCarteJetableBrulage.Name = "lblTitreCarteJetableBrulage"
        Me.lblTitreCarteJetableBrulage.Size = New System.Drawing.Size(256, 18)
        Me.lblTitreCarteJetableBrulage.TabIndex = 0
        Me.lblTitreCarteJetableBrulage.Text = "Cartes Jetables - Brûlage"
        temp56.ForeColor = System.Drawing.Color.Black
        temp56.TextHAlignAsString = "Left"
        temp56.TextVAlignAsString = "Middle"
        Me.lblTitreCarteJetableActivation.Appearance = temp56
        Me.lblTitreCarteJetableActivation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarteJetableActivation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCarteJetableActivation.Location = New System.Drawing.Point(8, 104)
        Me.lblTitreCarteJetableActivation.Name = "lblTitreCarteJetableActivation"
        Me.lblTitreCarteJetableActivation.Size = New System.Drawing.Size(256, 18)
        Me.lblTitreCarteJetableActivation.TabIndex = 0
        Me.lblTitreCarteJetableActivation.Text = "Cartes Jetables - Activation"
        temp57.ForeColor = System.Drawing.Color.Black
        temp57.TextHAlignAsString = "Left"
        temp57.TextVAlignAsString = "Middle"
        Me.lblTitreCarteJetableConsommationManuelle.Appearance = temp57
        Me.lblTitreCarteJetableConsommationManuelle.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarteJetableConsommationManuelle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCarteJetableConsommationManuelle.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreCarteJetableConsommationManuelle.Name = "lblTitreCarteJetableConsommationManuelle"
    End Sub
End Class
