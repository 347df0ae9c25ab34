Partial Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée en utilisant le Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelf))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList4 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList8 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList9 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList10 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList11 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitreJournalAnomalie.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreJournalAnomalie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreJournalAnomalie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreJournalAnomalie.Location = New System.Drawing.Point(30, 215)
        Me.lblTitreJournalAnomalie.Name = "lblTitreJournalAnomalie"
        Me.lblTitreJournalAnomalie.Size = New System.Drawing.Size(57, 15)
        Me.lblTitreJournalAnomalie.TabIndex = 22
        Me.lblTitreJournalAnomalie.Text = "Anomalie"
        '
        'chkJournalAnomalieInclureTentativesPassage
        '
        Me.chkJournalAnomalieInclureTentativesPassage.AutoSize = True
        Me.chkJournalAnomalieInclureTentativesPassage.Location = New System.Drawing.Point(317, 213)
        Me.chkJournalAnomalieInclureTentativesPassage.Name = "chkJournalAnomalieInclureTentativesPassage"
        Me.chkJournalAnomalieInclureTentativesPassage.Size = New System.Drawing.Size(215, 17)
        Me.chkJournalAnomalieInclureTentativesPassage.TabIndex = 24
        Me.chkJournalAnomalieInclureTentativesPassage.Text = "Inclure les tentatives de passage"
        Me.ToolTip.SetToolTip(Me.chkJournalAnomalieInclureTentativesPassage, "En cochant cette case, les anomalies des tentatives" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de passage seront égal" & _
                "ement listées." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "En la décochant, seules les anomalie" & _
                "s des passages" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "validés seront listées.")
        Me.chkJournalAnomalieInclureTentativesPassage.UseVisualStyleBackColor = True
        '
        'cboJournalAnomalie
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboJournalAnomalie.Appearance = Appearance1
        Me.cboJournalAnomalie.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboJournalAnomalie.Location = New System.Drawing.Point(93, 211)
        Me.cboJournalAnomalie.Name = "cboJournalAnomalie"
        Me.cboJournalAnomalie.Size = New System.Drawing.Size(218, 22)
        Me.cboJournalAnomalie.TabIndex = 23
        '
        'chkTotalRepasDetailBorne
        '
        Me.chkTotalRepasDetailBorne.Location = New System.Drawing.Point(30, 141)
        Me.chkTotalRepasDetailBorne.Name = "chkTotalRepasDetailBorne"
        Me.chkTotalRepasDetailBorne.Size = New System.Drawing.Size(149, 17)
        Me.chkTotalRepasDetailBorne.TabIndex = 15
        Me.chkTotalRepasDetailBorne.Text = "Détail par borne"
        Me.chkTotalRepasDetailBorne.UseVisualStyleBackColor = True
        '
        'chkAbsRepasExclurePltStdCafeteria
        '
        Me.chkAbsRepasExclurePltStdCafeteria.AutoSize = True
        Me.chkAbsRepasExclurePltStdCafeteria.Location = New System.Drawing.Point(247, 308)
        Me.chkAbsRepasExclurePltStdCafeteria.Name = "chkAbsRepasExclurePltStdCafeteria"
        Me.chkAbsRepasExclurePltStdCafeteria.Size = New System.Drawing.Size(333, 17)
        Me.chkAbsRepasExclurePltStdCafeteria.TabIndex = 37
        Me.chkAbsRepasExclurePltStdCafeteria.Text = "Exclure les passages Cafétéria avec plateau standard"
        Me.ToolTip.SetToolTip(Me.chkAbsRepasExclurePltStdCafeteria, resources.GetString("chkAbsRepasExclurePltStdCafeteria.ToolTip"))
        Me.chkAbsRepasExclurePltStdCafeteria.UseVisualStyleBackColor = True
        Me.chkAbsRepasExclurePltStdCafeteria.Visible = False
        '
        'lblTitreNbOubliCarte
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreNbOubliCarte.Appearance = Appearance2
        Me.lblTitreNbOubliCarte.AutoSize = True
        Me.lblTitreNbOubliCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbOubliCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbOubliCarte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNbOubliCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbOubliCarte.Location = New System.Drawing.Point(570, 238)
        Me.lblTitreNbOubliCarte.Name = "lblTitreNbOubliCarte"
        Me.lblTitreNbOubliCarte.Size = New System.Drawing.Size(45, 15)
        Me.lblTitreNbOubliCarte.TabIndex = 31
        Me.lblTitreNbOubliCarte.Text = "ou plus"
        '
        'updNbOubliCarte
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.updNbOubliCarte.Appearance = Appearance4
        Me.updNbOubliCarte.Location = New System.Drawing.Point(525, 233)
        Me.updNbOubliCarte.MaskInput = "nn"
        Me.updNbOubliCarte.MaxValue = 99
        Me.updNbOubliCarte.MinValue = 1
        Me.updNbOubliCarte.Name = "updNbOubliCarte"
        Me.updNbOubliCarte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updNbOubliCarte.Size = New System.Drawing.Size(42, 22)
        Me.updNbOubliCarte.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.updNbOubliCarte.TabIndex = 30
        Me.ToolTip.SetToolTip(Me.updNbOubliCarte, "Indiquer le nombre d'oublis de carte sur la période à partir" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "duquel un hôte doit apparaî" & _
                "tre dans cette édition.")
        Me.updNbOubliCarte.Value = 1
        '
        'filterJournalPassage
        '
        Me.filterJournalPassage.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterJournalPassage.BackColor = System.Drawing.Color.Transparent
        Me.filterJournalPassage.Checked = False
        Me.filterJournalPassage.DateDebut = New Date(CType(0, Long))
        Me.filterJournalPassage.DateFin = New Date(CType(0, Long))
        Me.filterJournalPassage.Detail = True
        Me.filterJournalPassage.Etab_Id = 0
        Me.filterJournalPassage.FicheBloque = False
        Me.filterJournalPassage.FicheCache = False
        Me.filterJournalPassage.FicheSupprime = False
        Me.filterJournalPassage.Fichier = Nothing
        Me.filterJournalPassage.FiltreBorne = True
        Me.filterJournalPassage.FiltreFicheBloque = False
        Me.filterJournalPassage.FiltreFicheCache = False
        Me.filterJournalPassage.FiltreFicheSupprime = False
        Me.filterJournalPassage.FiltreHistorique = False
        Me.filterJournalPassage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterJournalPassage.Location = New System.Drawing.Point(210, 14)
        Me.filterJournalPassage.Name = "filterJournalPassage"
        Me.filterJournalPassage.Size = New System.Drawing.Size(147, 25)
        Me.filterJournalPassage.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterJournalPassage.TabIndex = 1
        Me.filterJournalPassage.WhereValue = ""
        '
        'filterJournalOubliCarte
        '
        Me.filterJournalOubliCarte.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterJournalOubliCarte.BackColor = System.Drawing.Color.Transparent
        Me.filterJournalOubliCarte.Checked = False
        Me.filterJournalOubliCarte.DateDebut = New Date(CType(0, Long))
        Me.filterJournalOubliCarte.DateFin = New Date(CType(0, Long))
        Me.filterJournalOubliCarte.Detail = True
        Me.filterJournalOubliCarte.Etab_Id = 0
        Me.filterJournalOubliCarte.FicheBloque = False
        Me.filterJournalOubliCarte.FicheCache = False
        Me.filterJournalOubliCarte.FicheSupprime = False
        Me.filterJournalOubliCarte.Fichier = Nothing
        Me.filterJournalOubliCarte.FiltreBorne = False
        Me.filterJournalOubliCarte.FiltreFicheBloque = False
        Me.filterJournalOubliCarte.FiltreFicheCache = False
        Me.filterJournalOubliCarte.FiltreFicheSupprime = False
        Me.filterJournalOubliCarte.FiltreHistorique = False
        Me.filterJournalOubliCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterJournalOubliCarte.Location = New System.Drawing.Point(210, 233)
        Me.filterJournalOubliCarte.Name = "filterJournalOubliCarte"
        Me.filterJournalOubliCarte.Size = New System.Drawing.Size(147, 25)
        Me.filterJournalOubliCarte.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterJournalOubliCarte.TabIndex = 28
        Me.filterJournalOubliCarte.WhereValue = ""
        '
        'filterTotalRepasBorne
        '
        Me.filterTotalRepasBorne.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterTotalRepasBorne.BackColor = System.Drawing.Color.Transparent
        Me.filterTotalRepasBorne.Checked = False
        Me.filterTotalRepasBorne.DateDebut = New Date(CType(0, Long))
        Me.filterTotalRepasBorne.DateFin = New Date(CType(0, Long))
        Me.filterTotalRepasBorne.Detail = True
        Me.filterTotalRepasBorne.Etab_Id = 0
        Me.filterTotalRepasBorne.FicheBloque = False
        Me.filterTotalRepasBorne.FicheCache = False
        Me.filterTotalRepasBorne.FicheSupprime = False
        Me.filterTotalRepasBorne.Fichier = Nothing
        Me.filterTotalRepasBorne.FiltreBorne = False
        Me.filterTotalRepasBorne.FiltreFicheBloque = False
        Me.filterTotalRepasBorne.FiltreFicheCache = False
        Me.filterTotalRepasBorne.FiltreFicheSupprime = False
        Me.filterTotalRepasBorne.FiltreHistorique = False
        Me.filterTotalRepasBorne.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterTotalRepasBorne.Location = New System.Drawing.Point(210, 154)
        Me.filterTotalRepasBorne.Name = "filterTotalRepasBorne"
        Me.filterTotalRepasBorne.Size = New System.Drawing.Size(147, 25)
        Me.filterTotalRepasBorne.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterTotalRepasBorne.TabIndex = 19
        Me.filterTotalRepasBorne.WhereValue = ""
        '
        'chkTotalRepasBorneRecapMois
        '
        Me.chkTotalRepasBorneRecapMois.AutoSize = True
        Me.chkTotalRepasBorneRecapMois.Location = New System.Drawing.Point(30, 173)
        Me.chkTotalRepasBorneRecapMois.Name = "chkTotalRepasBorneRecapMois"
        Me.chkTotalRepasBorneRecapMois.Size = New System.Drawing.Size(145, 17)
        Me.chkTotalRepasBorneRecapMois.TabIndex = 18
        Me.chkTotalRepasBorneRecapMois.Text = "Récapitulatif du mois"
        Me.ToolTip.SetToolTip(Me.chkTotalRepasBorneRecapMois, "Affiche le nombre de passages, par borne, de tous les jours du mois choisi")
        Me.chkTotalRepasBorneRecapMois.UseVisualStyleBackColor = True
        '
        'filterTotalRepasNiveau
        '
        Me.filterTotalRepasNiveau.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterTotalRepasNiveau.BackColor = System.Drawing.Color.Transparent
        Me.filterTotalRepasNiveau.Checked = False
        Me.filterTotalRepasNiveau.DateDebut = New Date(CType(0, Long))
        Me.filterTotalRepasNiveau.DateFin = New Date(CType(0, Long))
        Me.filterTotalRepasNiveau.Detail = True
        Me.filterTotalRepasNiveau.Etab_Id = 0
        Me.filterTotalRepasNiveau.FicheBloque = False
        Me.filterTotalRepasNiveau.FicheCache = False
        Me.filterTotalRepasNiveau.FicheSupprime = False
        Me.filterTotalRepasNiveau.Fichier = Nothing
        Me.filterTotalRepasNiveau.FiltreBorne = False
        Me.filterTotalRepasNiveau.FiltreFicheBloque = False
        Me.filterTotalRepasNiveau.FiltreFicheCache = False
        Me.filterTotalRepasNiveau.FiltreFicheSupprime = False
        Me.filterTotalRepasNiveau.FiltreHistorique = False
        Me.filterTotalRepasNiveau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterTotalRepasNiveau.Location = New System.Drawing.Point(210, 258)
        Me.filterTotalRepasNiveau.Name = "filterTotalRepasNiveau"
        Me.filterTotalRepasNiveau.Size = New System.Drawing.Size(147, 25)
        Me.filterTotalRepasNiveau.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterTotalRepasNiveau.TabIndex = 33
        Me.filterTotalRepasNiveau.WhereValue = ""
        '
        'chkAbsRepasExclureForfaitModuleJourArgent
        '
        Me.chkAbsRepasExclureForfaitModuleJourArgent.AutoSize = True
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Location = New System.Drawing.Point(30, 324)
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Name = "chkAbsRepasExclureForfaitModuleJourArgent"
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Size = New System.Drawing.Size(349, 17)
        Me.chkAbsRepasExclureForfaitModuleJourArgent.TabIndex = 38
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Text = "Exclure les jours hors forfait des hôtes au forfait modulé"
        Me.ToolTip.SetToolTip(Me.chkAbsRepasExclureForfaitModuleJourArgent, resources.GetString("chkAbsRepasExclureForfaitModuleJourArgent.ToolTip"))
        Me.chkAbsRepasExclureForfaitModuleJourArgent.UseVisualStyleBackColor = True
        Me.chkAbsRepasExclureForfaitModuleJourArgent.Visible = False
        '
        'filterJournalAnomalie
        '
        Me.filterJournalAnomalie.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterJournalAnomalie.BackColor = System.Drawing.Color.Transparent
        Me.filterJournalAnomalie.Checked = False
        Me.filterJournalAnomalie.DateDebut = New Date(CType(0, Long))
        Me.filterJournalAnomalie.DateFin = New Date(CType(0, Long))
        Me.filterJournalAnomalie.Detail = True
        Me.filterJournalAnomalie.Etab_Id = 0
        Me.filterJournalAnomalie.FicheBloque = False
        Me.filterJournalAnomalie.FicheCache = False
        Me.filterJournalAnomalie.FicheSupprime = False
        Me.filterJournalAnomalie.Fichier = Nothing
        Me.filterJournalAnomalie.FiltreBorne = False
        Me.filterJournalAnomalie.FiltreFicheBloque = False
        Me.filterJournalAnomalie.FiltreFicheCache = False
        Me.filterJournalAnomalie.FiltreFicheSupprime = False
        Me.filterJournalAnomalie.FiltreHistorique = False
        Me.filterJournalAnomalie.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterJournalAnomalie.Location = New System.Drawing.Point(210, 186)
        Me.filterJournalAnomalie.Name = "filterJournalAnomalie"
        Me.filterJournalAnomalie.Size = New System.Drawing.Size(147, 25)
        Me.filterJournalAnomalie.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterJournalAnomalie.TabIndex = 25
        Me.filterJournalAnomalie.WhereValue = ""
        '
        'chkEditionInclureCafet
        '
        Me.chkEditionInclureCafet.Location = New System.Drawing.Point(30, 83)
        Me.chkEditionInclureCafet.Name = "chkEditionInclureCafet"
        Me.chkEditionInclureCafet.Size = New System.Drawing.Size(222, 17)
        Me.chkEditionInclureCafet.TabIndex = 8
        Me.chkEditionInclureCafet.Text = "Inclure les passages Cafétéria"
        Me.chkEditionInclureCafet.UseVisualStyleBackColor = True
        '
        'filterDetailMois
        '
        Me.filterDetailMois.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterDetailMois.BackColor = System.Drawing.Color.Transparent
        Me.filterDetailMois.Checked = False
        Me.filterDetailMois.DateDebut = New Date(CType(0, Long))
        Me.filterDetailMois.DateFin = New Date(CType(0, Long))
        Me.filterDetailMois.Detail = True
        Me.filterDetailMois.Etab_Id = 0
        Me.filterDetailMois.FicheBloque = False
        Me.filterDetailMois.FicheCache = False
        Me.filterDetailMois.FicheSupprime = False
        Me.filterDetailMois.Fichier = Nothing
        Me.filterDetailMois.FiltreBorne = False
        Me.filterDetailMois.FiltreFicheBloque = False
        Me.filterDetailMois.FiltreFicheCache = False
        Me.filterDetailMois.FiltreFicheSupprime = False
        Me.filterDetailMois.FiltreHistorique = False
        Me.filterDetailMois.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterDetailMois.Location = New System.Drawing.Point(210, 39)
        Me.filterDetailMois.Name = "filterDetailMois"
        Me.filterDetailMois.Size = New System.Drawing.Size(147, 25)
        Me.filterDetailMois.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterDetailMois.TabIndex = 4
        Me.filterDetailMois.WhereValue = ""
        '
        'chkEditionInclureCJ
        '
        Me.chkEditionInclureCJ.Checked = True
        Me.chkEditionInclureCJ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEditionInclureCJ.Location = New System.Drawing.Point(540, 64)
        Me.chkEditionInclureCJ.Name = "chkEditionInclureCJ"
        Me.chkEditionInclureCJ.Size = New System.Drawing.Size(81, 48)
        Me.chkEditionInclureCJ.TabIndex = 20
        Me.chkEditionInclureCJ.Text = "Inclure les cartes jetables"
        Me.chkEditionInclureCJ.UseVisualStyleBackColor = True
        '
        'filterRecapMois
        '
        Me.filterRecapMois.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterRecapMois.BackColor = System.Drawing.Color.Transparent
        Me.filterRecapMois.Checked = False
        Me.filterRecapMois.DateDebut = New Date(CType(0, Long))
        Me.filterRecapMois.DateFin = New Date(CType(0, Long))
        Me.filterRecapMois.Detail = True
        Me.filterRecapMois.Etab_Id = 0
        Me.filterRecapMois.FicheBloque = False
        Me.filterRecapMois.FicheCache = False
        Me.filterRecapMois.FicheSupprime = False
        Me.filterRecapMois.Fichier = Nothing
        Me.filterRecapMois.FiltreBorne = True
        Me.filterRecapMois.FiltreFicheBloque = False
        Me.filterRecapMois.FiltreFicheCache = False
        Me.filterRecapMois.FiltreFicheSupprime = False
        Me.filterRecapMois.FiltreHistorique = False
        Me.filterRecapMois.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterRecapMois.Location = New System.Drawing.Point(210, 64)
        Me.filterRecapMois.Name = "filterRecapMois"
        Me.filterRecapMois.Size = New System.Drawing.Size(147, 25)
        Me.filterRecapMois.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterRecapMois.TabIndex = 9
        Me.filterRecapMois.WhereValue = ""
        '
        'cmdEditionAvis
        '
        Appearance5.TextHAlignAsString = "Center"
        Me.cmdEditionAvis.Appearance = Appearance5
        Me.cmdEditionAvis.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionAvis.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdEditionAvis.Location = New System.Drawing.Point(473, 336)
        Me.cmdEditionAvis.Name = "cmdEditionAvis"
        Me.cmdEditionAvis.Size = New System.Drawing.Size(120, 41)
        Me.cmdEditionAvis.TabIndex = 41
        Me.cmdEditionAvis.Text = "Editions des courriers aux familles ..."
        Me.cmdEditionAvis.UltraToolTipInfo = Nothing
        '
        'filterRepasConso
        '
        Me.filterRepasConso.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterRepasConso.BackColor = System.Drawing.Color.Transparent
        Me.filterRepasConso.Checked = False
        Me.filterRepasConso.DateDebut = New Date(CType(0, Long))
        Me.filterRepasConso.DateFin = New Date(CType(0, Long))
        Me.filterRepasConso.Detail = True
        Me.filterRepasConso.Etab_Id = 0
        Me.filterRepasConso.FicheBloque = False
        Me.filterRepasConso.FicheCache = False
        Me.filterRepasConso.FicheSupprime = False
        Me.filterRepasConso.Fichier = Nothing
        Me.filterRepasConso.FiltreBorne = True
        Me.filterRepasConso.FiltreFicheBloque = False
        Me.filterRepasConso.FiltreFicheCache = False
        Me.filterRepasConso.FiltreFicheSupprime = False
        Me.filterRepasConso.FiltreHistorique = False
        Me.filterRepasConso.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterRepasConso.Location = New System.Drawing.Point(210, 97)
        Me.filterRepasConso.Name = "filterRepasConso"
        Me.filterRepasConso.Size = New System.Drawing.Size(147, 25)
        Me.filterRepasConso.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterRepasConso.TabIndex = 12
        Me.filterRepasConso.WhereValue = ""
        '
        'pctEditionAccolade
        '
        Me.pctEditionAccolade.Image = CType(resources.GetObject("pctEditionAccolade.Image"), System.Drawing.Image)
        Me.pctEditionAccolade.Location = New System.Drawing.Point(522, 10)
        Me.pctEditionAccolade.Name = "pctEditionAccolade"
        Me.pctEditionAccolade.Size = New System.Drawing.Size(12, 169)
        Me.pctEditionAccolade.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctEditionAccolade.TabIndex = 61
        Me.pctEditionAccolade.TabStop = False
        '
        'filterTotalRepas
        '
        Me.filterTotalRepas.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterTotalRepas.BackColor = System.Drawing.Color.Transparent
        Me.filterTotalRepas.Checked = False
        Me.filterTotalRepas.DateDebut = New Date(CType(0, Long))
        Me.filterTotalRepas.DateFin = New Date(CType(0, Long))
        Me.filterTotalRepas.Detail = True
        Me.filterTotalRepas.Etab_Id = 0
        Me.filterTotalRepas.FicheBloque = False
        Me.filterTotalRepas.FicheCache = False
        Me.filterTotalRepas.FicheSupprime = False
        Me.filterTotalRepas.Fichier = Nothing
        Me.filterTotalRepas.FiltreBorne = True
        Me.filterTotalRepas.FiltreFicheBloque = False
        Me.filterTotalRepas.FiltreFicheCache = False
        Me.filterTotalRepas.FiltreFicheSupprime = False
        Me.filterTotalRepas.FiltreHistorique = False
        Me.filterTotalRepas.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterTotalRepas.Location = New System.Drawing.Point(210, 122)
        Me.filterTotalRepas.Name = "filterTotalRepas"
        Me.filterTotalRepas.Size = New System.Drawing.Size(147, 25)
        Me.filterTotalRepas.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterTotalRepas.TabIndex = 16
        Me.filterTotalRepas.WhereValue = ""
        '
        'chkAbsRepasInclureOpp
        '
        Me.chkAbsRepasInclureOpp.AutoSize = True
        Me.chkAbsRepasInclureOpp.Location = New System.Drawing.Point(30, 308)
        Me.chkAbsRepasInclureOpp.Name = "chkAbsRepasInclureOpp"
        Me.chkAbsRepasInclureOpp.Size = New System.Drawing.Size(201, 17)
        Me.chkAbsRepasInclureOpp.TabIndex = 36
        Me.chkAbsRepasInclureOpp.Text = "Inclure les hôtes en opposition"
        Me.ToolTip.SetToolTip(Me.chkAbsRepasInclureOpp, "En cochant cette case, les élèves en opposition" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pourront être considéés comme a" & _
                "bsents." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "En la décochant, les élèves en opposition n" & _
                "e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sont pas comptabilisés parmi les absents.")
        Me.chkAbsRepasInclureOpp.UseVisualStyleBackColor = True
        '
        'filterAbsentsRepas
        '
        Me.filterAbsentsRepas.Appli = Global.VELRELIA.Global.Appli.Front
        Me.filterAbsentsRepas.BackColor = System.Drawing.Color.Transparent
        Me.filterAbsentsRepas.Checked = False
        Me.filterAbsentsRepas.DateDebut = New Date(CType(0, Long))
        Me.filterAbsentsRepas.DateFin = New Date(CType(0, Long))
        Me.filterAbsentsRepas.Detail = True
        Me.filterAbsentsRepas.Etab_Id = 0
        Me.filterAbsentsRepas.FicheBloque = False
        Me.filterAbsentsRepas.FicheCache = False
        Me.filterAbsentsRepas.FicheSupprime = False
        Me.filterAbsentsRepas.Fichier = Nothing
        Me.filterAbsentsRepas.FiltreBorne = False
        Me.filterAbsentsRepas.FiltreFicheBloque = False
        Me.filterAbsentsRepas.FiltreFicheCache = False
        Me.filterAbsentsRepas.FiltreFicheSupprime = False
        Me.filterAbsentsRepas.FiltreHistorique = False
        Me.filterAbsentsRepas.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterAbsentsRepas.Location = New System.Drawing.Point(210, 283)
        Me.filterAbsentsRepas.Name = "filterAbsentsRepas"
        Me.filterAbsentsRepas.Size = New System.Drawing.Size(147, 25)
        Me.filterAbsentsRepas.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Standard
        Me.filterAbsentsRepas.TabIndex = 35
        Me.filterAbsentsRepas.WhereValue = ""
        '
        'cmdEditionImprimer
        '
        Appearance7.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        Me.cmdEditionImprimer.Appearance = Appearance7
        Me.cmdEditionImprimer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditionImprimer.Location = New System.Drawing.Point(255, 343)
        Me.cmdEditionImprimer.Name = "cmdEditionImprimer"
        Me.cmdEditionImprimer.Size = New System.Drawing.Size(143, 34)
        Me.cmdEditionImprimer.TabIndex = 40
        Me.cmdEditionImprimer.Text = "Imprimer en série" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sans prévisualisation"
        Me.ToolTip.SetToolTip(Me.cmdEditionImprimer, resources.GetString("cmdEditionImprimer.ToolTip"))
        '
        'chkAbsentRepas
        '
        Me.chkAbsentRepas.AutoSize = True
        Me.chkAbsentRepas.Location = New System.Drawing.Point(13, 287)
        Me.chkAbsentRepas.Name = "chkAbsentRepas"
        Me.chkAbsentRepas.Size = New System.Drawing.Size(132, 17)
        Me.chkAbsentRepas.TabIndex = 34
        Me.chkAbsentRepas.Text = "Absents aux repas"
        Me.chkAbsentRepas.UseVisualStyleBackColor = True
        '
        'chkRepasConsomme
        '
        Me.chkRepasConsomme.AutoSize = True
        Me.chkRepasConsomme.Location = New System.Drawing.Point(13, 102)
        Me.chkRepasConsomme.Name = "chkRepasConsomme"
        Me.chkRepasConsomme.Size = New System.Drawing.Size(133, 17)
        Me.chkRepasConsomme.TabIndex = 11
        Me.chkRepasConsomme.Text = "Repas consommés"
        Me.chkRepasConsomme.UseVisualStyleBackColor = True
        '
        'chkDetailMois
        '
        Me.chkDetailMois.AutoSize = True
        Me.chkDetailMois.Location = New System.Drawing.Point(13, 43)
        Me.chkDetailMois.Name = "chkDetailMois"
        Me.chkDetailMois.Size = New System.Drawing.Size(108, 17)
        Me.chkDetailMois.TabIndex = 3
        Me.chkDetailMois.Text = "Détail du mois"
        Me.chkDetailMois.UseVisualStyleBackColor = True
        '
        'chkTotalRepasNiveau
        '
        Me.chkTotalRepasNiveau.AutoSize = True
        Me.chkTotalRepasNiveau.Location = New System.Drawing.Point(13, 262)
        Me.chkTotalRepasNiveau.Name = "chkTotalRepasNiveau"
        Me.chkTotalRepasNiveau.Size = New System.Drawing.Size(155, 17)
        Me.chkTotalRepasNiveau.TabIndex = 32
        Me.chkTotalRepasNiveau.Text = "Total repas par niveau"
        Me.chkTotalRepasNiveau.UseVisualStyleBackColor = True
        '
        'chkTotalRepasBorne
        '
        Me.chkTotalRepasBorne.AutoSize = True
        Me.chkTotalRepasBorne.Location = New System.Drawing.Point(13, 158)
        Me.chkTotalRepasBorne.Name = "chkTotalRepasBorne"
        Me.chkTotalRepasBorne.Size = New System.Drawing.Size(150, 17)
        Me.chkTotalRepasBorne.TabIndex = 17
        Me.chkTotalRepasBorne.Text = "Total repas par borne"
        Me.chkTotalRepasBorne.UseVisualStyleBackColor = True
        '
        'chkTotalRepas
        '
        Me.chkTotalRepas.AutoSize = True
        Me.chkTotalRepas.Location = New System.Drawing.Point(13, 126)
        Me.chkTotalRepas.Name = "chkTotalRepas"
        Me.chkTotalRepas.Size = New System.Drawing.Size(202, 17)
        Me.chkTotalRepas.TabIndex = 14
        Me.chkTotalRepas.Text = "Total repas par Qualité et Tarif"
        Me.chkTotalRepas.UseVisualStyleBackColor = True
        '
        'chkJournalOubliCarte
        '
        Me.chkJournalOubliCarte.AutoSize = True
        Me.chkJournalOubliCarte.Location = New System.Drawing.Point(13, 237)
        Me.chkJournalOubliCarte.Name = "chkJournalOubliCarte"
        Me.chkJournalOubliCarte.Size = New System.Drawing.Size(185, 17)
        Me.chkJournalOubliCarte.TabIndex = 27
        Me.chkJournalOubliCarte.Text = "Journal des oublis de cartes"
        Me.chkJournalOubliCarte.UseVisualStyleBackColor = True
        '
        'chkJournalAnomalie
        '
        Me.chkJournalAnomalie.AutoSize = True
        Me.chkJournalAnomalie.Location = New System.Drawing.Point(13, 190)
        Me.chkJournalAnomalie.Name = "chkJournalAnomalie"
        Me.chkJournalAnomalie.Size = New System.Drawing.Size(153, 17)
        Me.chkJournalAnomalie.TabIndex = 21
        Me.chkJournalAnomalie.Text = "Journal des anomalies"
        Me.chkJournalAnomalie.UseVisualStyleBackColor = True
        '
        'chkJournalPassage
        '
        Me.chkJournalPassage.AutoSize = True
        Me.chkJournalPassage.Location = New System.Drawing.Point(13, 18)
        Me.chkJournalPassage.Name = "chkJournalPassage"
        Me.chkJournalPassage.Size = New System.Drawing.Size(148, 17)
        Me.chkJournalPassage.TabIndex = 0
        Me.chkJournalPassage.Text = "Journal des passages"
        Me.chkJournalPassage.UseVisualStyleBackColor = True
        '
        'triAbsentsRepas
        '
        Me.triAbsentsRepas.BackColor = System.Drawing.SystemColors.Control
        Me.triAbsentsRepas.DataValue = Nothing
        Me.triAbsentsRepas.DisplayText = ""
        Me.triAbsentsRepas.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triAbsentsRepas.Location = New System.Drawing.Point(365, 283)
        Me.triAbsentsRepas.Name = "triAbsentsRepas"
        Me.triAbsentsRepas.Ordre = Global.VELRELIA.Global.OrdreTri.Croissant
        Me.triAbsentsRepas.Size = New System.Drawing.Size(153, 24)
        Me.triAbsentsRepas.TabIndex = 16
        Me.triAbsentsRepas.ValueList = ValueList2
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(14, 350)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(219, 25)
        Me.cboImprimante.TabIndex = 39
        '
        'triRepasConso
        '
        Me.triRepasConso.BackColor = System.Drawing.SystemColors.Control
        Me.triRepasConso.DataValue = Nothing
        Me.triRepasConso.DisplayText = ""
        Me.triRepasConso.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triRepasConso.Location = New System.Drawing.Point(365, 98)
        Me.triRepasConso.Name = "triRepasConso"
        Me.triRepasConso.Ordre = Global.VELRELIA.Global.OrdreTri.Croissant
        Me.triRepasConso.Size = New System.Drawing.Size(153, 24)
        Me.triRepasConso.TabIndex = 13
        Me.triRepasConso.ValueList = ValueList3
        '
        'triJournalPassage
        '
        Me.triJournalPassage.BackColor = System.Drawing.SystemColors.Control
        Me.triJournalPassage.DataValue = Nothing
        Me.triJournalPassage.DisplayText = ""
        Me.triJournalPassage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triJournalPassage.Location = New System.Drawing.Point(365, 14)
        Me.triJournalPassage.Name = "triJournalPassage"
        Me.triJournalPassage.Ordre = Global.VELRELIA.Global.OrdreTri.Croissant
        Me.triJournalPassage.Size = New System.Drawing.Size(153, 24)
        Me.triJournalPassage.TabIndex = 2
        Me.triJournalPassage.ValueList = ValueList4
        '
        'triRecapMois
        '
        Me.triRecapMois.BackColor = System.Drawing.SystemColors.Control
        Me.triRecapMois.DataValue = Nothing
        Me.triRecapMois.DisplayText = ""
        Me.triRecapMois.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triRecapMois.Location = New System.Drawing.Point(365, 64)
        Me.triRecapMois.Name = "triRecapMois"
        Me.triRecapMois.Ordre = Global.VELRELIA.Global.OrdreTri.Croissant
        Me.triRecapMois.Size = New System.Drawing.Size(153, 24)
        Me.triRecapMois.TabIndex = 10
        Me.triRecapMois.ValueList = ValueList8
        '
        'triDetailMois
        '
        Me.triDetailMois.BackColor = System.Drawing.SystemColors.Control
        Me.triDetailMois.DataValue = Nothing
        Me.triDetailMois.DisplayText = ""
        Me.triDetailMois.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triDetailMois.Location = New System.Drawing.Point(365, 39)
        Me.triDetailMois.Name = "triDetailMois"
        Me.triDetailMois.Ordre = Global.VELRELIA.Global.OrdreTri.Croissant
        Me.triDetailMois.Size = New System.Drawing.Size(153, 24)
        Me.triDetailMois.TabIndex = 5
        Me.triDetailMois.ValueList = ValueList9
        Me.triDetailMois.Visible = False
        '
        'triJournalOubliCarte
        '
        Me.triJournalOubliCarte.BackColor = System.Drawing.SystemColors.Control
        Me.triJournalOubliCarte.DataValue = Nothing
        Me.triJournalOubliCarte.DisplayText = ""
        Me.triJournalOubliCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triJournalOubliCarte.Location = New System.Drawing.Point(365, 233)
        Me.triJournalOubliCarte.Name = "triJournalOubliCarte"
        Me.triJournalOubliCarte.Ordre = Global.VELRELIA.Global.OrdreTri.Croissant
        Me.triJournalOubliCarte.Size = New System.Drawing.Size(153, 24)
        Me.triJournalOubliCarte.TabIndex = 29
        Me.triJournalOubliCarte.ValueList = ValueList10
        '
        'triJournalAnomalie
        '
        Me.triJournalAnomalie.BackColor = System.Drawing.SystemColors.Control
        Me.triJournalAnomalie.DataValue = Nothing
        Me.triJournalAnomalie.DisplayText = ""
        Me.triJournalAnomalie.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triJournalAnomalie.Location = New System.Drawing.Point(365, 186)
        Me.triJournalAnomalie.Name = "triJournalAnomalie"
        Me.triJournalAnomalie.Ordre = Global.VELRELIA.Global.OrdreTri.Croissant
        Me.triJournalAnomalie.Size = New System.Drawing.Size(153, 24)
        Me.triJournalAnomalie.TabIndex = 26
        Me.triJournalAnomalie.ValueList = ValueList11
        '
        'optRecap
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance8.FontData.BoldAsString = "False"
        Me.optRecap.Appearance = Appearance8
        Me.optRecap.BackColor = System.Drawing.Color.Transparent
        Me.optRecap.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optRecap.CheckedIndex = 0
        ValueListItem3.DataValue = "mensuel"
        ValueListItem3.DisplayText = "du mois"
        ValueListItem4.DataValue = "annuel"
        ValueListItem4.DisplayText = "annuel"
        Me.optRecap.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optRecap.ItemSpacingVertical = 5
        Me.optRecap.Location = New System.Drawing.Point(84, 66)
        Me.optRecap.Name = "optRecap"
        Me.optRecap.Size = New System.Drawing.Size(127, 20)
        Me.optRecap.TabIndex = 7
        Me.optRecap.Text = "du mois"
        '
        'chkRecapMois
        '
        Me.chkRecapMois.AutoSize = True
        Me.chkRecapMois.Location = New System.Drawing.Point(13, 67)
        Me.chkRecapMois.Name = "chkRecapMois"
        Me.chkRecapMois.Size = New System.Drawing.Size(65, 17)
        Me.chkRecapMois.TabIndex = 6
        Me.chkRecapMois.Text = "Récap."
        Me.chkRecapMois.UseVisualStyleBackColor = True
        '
        'grpPeriodeEdition
        '
        Me.grpPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriodeEdition.Controls.Add(Me.tsPeriodeEdition)
        Me.grpPeriodeEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeEdition.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpPeriodeEdition.Location = New System.Drawing.Point(14, 36)
        Me.grpPeriodeEdition.Name = "grpPeriodeEdition"
        Me.grpPeriodeEdition.Size = New System.Drawing.Size(147, 114)
        Me.grpPeriodeEdition.TabIndex = 2
        Me.grpPeriodeEdition.TabStop = False
        Me.grpPeriodeEdition.Text = "Période"
        '
        'tsPeriodeEdition
        '
        Me.tsPeriodeEdition.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeEdition.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeEdition.HeureVisible = False
        Me.tsPeriodeEdition.Location = New System.Drawing.Point(9, 24)
        Me.tsPeriodeEdition.MonthPeriode = False
        Me.tsPeriodeEdition.Name = "tsPeriodeEdition"
        Me.tsPeriodeEdition.Size = New System.Drawing.Size(151, 93)
        Me.tsPeriodeEdition.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriodeEdition.TabIndex = 0
        '
        'grdRepasMois
        '
        Me.grdRepasMois.ActiveCell = Nothing
        Me.grdRepasMois.ActiveRow = Nothing
        Me.grdRepasMois.AfficheAjoutPanier = False
        Me.grdRepasMois.AfficheAucuneDonnee = False
        Me.grdRepasMois.AfficheExpand = False
        Me.grdRepasMois.AfficheExportExcel = False
        Me.grdRepasMois.AfficheExportMail = False
        Me.grdRepasMois.AfficheImprimer = False
        Me.grdRepasMois.AfficheLigneActive = False
        Me.grdRepasMois.AfficheNbLigne = False
        Me.grdRepasMois.AfficheNbSelect = False
        Me.grdRepasMois.AfficheRecherche = False
        Me.grdRepasMois.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRepasMois.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdRepasMois.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRepasMois.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRepasMois.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRepasMois.ColonneSelect = Nothing
        Me.grdRepasMois.ColToSearch = Nothing
        Me.grdRepasMois.ColumnsSortedByValue = CType(resources.GetObject("grdRepasMois.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRepasMois.CreationFilter = Nothing
        Me.grdRepasMois.DataErrorCellAppearance = Appearance9
        Me.grdRepasMois.DataSource = Nothing
        Me.grdRepasMois.DefaultRowHeight = -1
        Me.grdRepasMois.ExpandDetail = True
        Me.grdRepasMois.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRepasMois.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRepasMois.LigneActive = 0
        Me.grdRepasMois.Location = New System.Drawing.Point(647, 9)
        Me.grdRepasMois.MarqueeText = ""
        Me.grdRepasMois.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdRepasMois.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Multi
        Me.grdRepasMois.Name = "grdRepasMois"
        Me.grdRepasMois.NbSelect = 0
        Me.grdRepasMois.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRepasMois.RowSelectorWidth = 0
        Me.grdRepasMois.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRepasMois.RowSpacingBefore = -1
        Me.grdRepasMois.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRepasMois.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRepasMois.Size = New System.Drawing.Size(342, 526)
        Me.grdRepasMois.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRepasMois.TabIndex = 5
        Me.grdRepasMois.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRepasMois.ToolTipText = ""
        Me.grdRepasMois.UnSelectRow = True
        Me.grdRepasMois.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpRepasEdition
        '
        Me.grpRepasEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpRepasEdition.Controls.Add(Me.EditionUsage)
        Me.grpRepasEdition.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpRepasEdition.Location = New System.Drawing.Point(175, 36)
        Me.grpRepasEdition.Name = "grpRepasEdition"
        Me.grpRepasEdition.Size = New System.Drawing.Size(122, 114)
        Me.grpRepasEdition.TabIndex = 5
        Me.grpRepasEdition.TabStop = False
        Me.grpRepasEdition.Text = "Repas"
        '
        'EditionUsage
        '
        Me.EditionUsage.BackColor = System.Drawing.Color.Transparent
        Me.EditionUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditionUsage.Interval = 5
        Me.EditionUsage.Location = New System.Drawing.Point(11, 18)
        Me.EditionUsage.Name = "EditionUsage"
        Me.EditionUsage.Size = New System.Drawing.Size(107, 96)
        Me.EditionUsage.TabIndex = 0
        Me.EditionUsage.Valeur = ""
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(258, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Editions liées aux repas"
        '
        'tabPagePrevisionRepas
        '
        Me.tabPagePrevisionRepas.Controls.Add(Me.Label3)
        Me.tabPagePrevisionRepas.Controls.Add(Me.imgEtape4)
        Me.tabPagePrevisionRepas.Controls.Add(Me.imgEtape1)
        Me.tabPagePrevisionRepas.Controls.Add(Me.imgEtape2)
        Me.tabPagePrevisionRepas.Controls.Add(Me.imgEtape3)
        Me.tabPagePrevisionRepas.Controls.Add(Me.grpComptabiliserPrevision)
        Me.tabPagePrevisionRepas.Controls.Add(Me.cmdCalculPrevision)
        Me.tabPagePrevisionRepas.Controls.Add(Me.imgEtape5)
        Me.tabPagePrevisionRepas.Controls.Add(Me.grpPeriodePrevision)
        Me.tabPagePrevisionRepas.Controls.Add(Me.imgEtape6)
        Me.tabPagePrevisionRepas.Controls.Add(Me.grpSelectionPrevision)
        Me.tabPagePrevisionRepas.Controls.Add(Me.lblTitrePrevisionRepas)
        Me.tabPagePrevisionRepas.Controls.Add(Me.grpEditionPrevision)
        Me.tabPagePrevisionRepas.Controls.Add(Me.grdPrevisionRepas)
        Me.tabPagePrevisionRepas.Controls.Add(Me.grpInclurePrevision)
        Me.tabPagePrevisionRepas.Controls.Add(Me.grpRepasPrevision)
        Me.tabPagePrevisionRepas.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPagePrevisionRepas.Name = "tabPagePrevisionRepas"
        Me.tabPagePrevisionRepas.Size = New System.Drawing.Size(1002, 543)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(26, 506)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(331, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Le calcul tient compte des critères de sélection ci-dessus"
        '
        'imgEtape4
        '
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape4.Appearance = Appearance27
        Me.imgEtape4.BackColor = System.Drawing.Color.Transparent
    End Sub


End Class
