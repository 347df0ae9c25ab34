' Drives the variable-aid form's tabs: each tab is loaded the first time it is selected, and its
' Tag records that it has been loaded. The Edition tab turns the chosen report option into a
' DataSet, a report number, a title, a sort, a filter and an option table. It writes the DataSet
' to an XML file and opens it in a print preview. The Attribution tab blocks the receivables for a
' period and establishment, runs the attribution as a background job with the main progress bar,
' then unblocks them. The Raz tab only offers a simulation.
Imports VELRELIA.[Global]
Imports VELRELIA.Forms
Imports VELRELIA.Edition
Imports VELRELIA.IO
Imports VELRELIA.Crystal
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors


Partial Public Class frmSubventionVar
    Inherits FormTS

    Private Sub frmSubventionVar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every change of tab goes through this handler, which drives the lazy loading of tab
        ' contents.
        AddHandler tabSubventionVar.SelectedTabChanged, AddressOf tabSubventionVar_SelectedTabChanged
    End Sub
    Private Sub tabSubventionVar_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)
        ' A tab whose Tag is still empty or False has not been loaded yet, so it is loaded now.
        ' ChargeTabSubventionVar sets the Tag to True, so selecting the tab again does not reload
        ' it.
        If tabSubventionVar.SelectedTab.Tag Is Nothing Or tabSubventionVar.SelectedTab.Tag = False Then
            Call ChargeTabSubventionVar()
        End If

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '--------------- TAB EDITIONS 
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub cboEtabEdition_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtabEdition.ValueChanged
        ' The label of the DocumentOfficiel option depends on the selected establishment's
        ' postcode, so it is recomputed on each change of establishment.
        Call AjusterOptEdition()
    End Sub

    Private Sub cboPeriodeEdition_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriodeEdition.ValueChanged
        ' Updates the date range control used by the TotalRepasReelsPrisParQualiteTranche report
        ' so that it matches the selected period.
        If Not cboPeriodeEdition.Value Is Nothing AndAlso Not IsDBNull(cboPeriodeEdition.Value) Then
            Dim Sql As String
            Dim dsPeriode As New DataSet
            Sql = "SELECT * FROM TSC_Periode WHERE Periode_Id = " & CInt(cboPeriodeEdition.Value)
            ' A failed query shows the error but does not stop the handler; the row check below
            ' then falls through to the fallback branch.
            If Not BDD.ExecuteSelect(Sql, "Periode", dsPeriode) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' When the period row exists, its start and end become the range, so a period running
            ' from the first to the last day of a term shows exactly that span.
            If Not dsPeriode Is Nothing AndAlso dsPeriode.Tables.Count > 0 AndAlso dsPeriode.Tables("Periode").Rows.Count > 0 Then
                dtTotalRepasReelsPrisParQualiteTranche.DateDebut = dsPeriode.Tables("Periode").Rows(0).Item("Periode_Debut")
                dtTotalRepasReelsPrisParQualiteTranche.DateFin = dsPeriode.Tables("Periode").Rows(0).Item("Periode_Fin")
            Else
                ' With no period row, the range is cleared if the control has no minimum date;
                ' otherwise it runs from that minimum up to today.
                If dtTotalRepasReelsPrisParQualiteTranche.DateMin = Nothing Then
                    dtTotalRepasReelsPrisParQualiteTranche.DateDebut = Nothing
                    dtTotalRepasReelsPrisParQualiteTranche.DateFin = Nothing
                Else
                    dtTotalRepasReelsPrisParQualiteTranche.DateDebut = dtTotalRepasReelsPrisParQualiteTranche.DateMin
                    dtTotalRepasReelsPrisParQualiteTranche.DateFin = Now.Date
                End If

            End If
        End If
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Validation runs first, so a missing establishment, period or required aid stops the
        ' print before the wait cursor is set.
        If Not IsSaisieValideEdition() Then Exit Sub
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attendre)

        Dim IdEdition As Integer
        Dim Ds As DataSet
        Dim Xml As XMLEdit
        Dim FichierXml As String
        Dim NomEdition As String
        Dim OptHT As Hashtable
        Dim Tri As TS_ComboTri
        Dim Filter As String = String.Empty

        FichierXml = EditionDir & "\"
        ' The current selections of the edition tab are saved to filter file 1180.
        ' ChargeTabPageEdition reads the same file back when the tab is loaded.
        Xml = New XMLEdit(FilterDir & "\" & 1180)
        Xml.WriteSelect(tabPageEdition, False)

        ' These defaults stay in place for options that do not set them: no sort, no options and
        ' an empty filter. That decides which PrintEtat overload is used below.
        Ds = Nothing
        Tri = Nothing
        NomEdition = String.Empty
        OptHT = Nothing
        Dim bAvecRegimeDeBase As Boolean


        ' Each option sets the data builder, the report number, the sort and filter controls, and
        ' the title. Report numbers are 406 or 3401, 1181, 1183, 1190 or 1184, 1188, 1189, 1186,
        ' 1187 and 1185.
        Select Case optEdition.Value.ToString
            Case "DossiersSaisis"
                ' If the selected establishment has the DerogationRegimeDeBase specificity, report
                ' 3401 is used with no option table. Otherwise report 406 receives the
                ' bUseRevenuFiscalAuLieuDeQF flag read from the application parameters.
                bAvecRegimeDeBase = VELRELIA.Global.Collectivite.IsEtabConcerne(CInt(cboEtabEdition.Value), CollectiviteSpecificite.DerogationRegimeDeBase)
                Ds = EditionDossiersSaisis(bAvecRegimeDeBase)
                IdEdition = 406
                Tri = triDossiersSaisis
                Filter = filterDossiersSaisis.WhereValueToText
                NomEdition = "Liste des dossiers saisis"
                If bAvecRegimeDeBase Then
                    IdEdition = 3401
                Else
                    OptHT = New Hashtable
                    OptHT.Add("bUseRevenuFiscalAuLieuDeQF", CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur))
                End If
            Case "InfosFoyerManquantes"
                Ds = EditionInfosFoyerManquantes()
                ' InfosFoyerManquantes and ElevesNonAides both print with report 1181 and differ
                ' only in their data, sort, filter and title.
                IdEdition = 1181
                Tri = triInfosFoyerManquantes
                Filter = filterInfosFoyerManquantes.WhereValueToText
                NomEdition = "Liste des élèves dont la saisie n'a pas été effectuée"
            Case "ElevesNonAides"
                Ds = EditionElevesNonAides()
                IdEdition = 1181
                Tri = triElevesNonAides
                Filter = filterElevesNonAides.WhereValueToText
                NomEdition = "Liste des élèves n'ayant pas droit à l'aide '" & cboSubventionVarEdition.Text & "'"
            Case "ElevesAides"
                Ds = EditionElevesAides()
                IdEdition = 1183
                Tri = triElevesAides
                Filter = filterElevesAides.WhereValueToText
                NomEdition = "Liste des élèves auxquels une aide '" & cboSubventionVarEdition.Text & "' est accordée"
                ' The aided-pupils report also receives the revenu-fiscal/QF parameter, as the
                ' non-derogation DossiersSaisis case does.
                OptHT = New Hashtable
                OptHT.Add("bUseRevenuFiscalAuLieuDeQF", CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur))

            Case "DocumentOfficiel"
                Dim codePostal As String = Data.GetEtabCodePostal(CInt(cboEtabEdition.Value))
                ' A postcode beginning with "92", such as "92100", or a collectivity using the
                ' DerogationRegimeDeBase specificity, selects the CG92 document 1190. Any other
                ' case prints the Nord document 1184.
                If codePostal.StartsWith("92") OrElse VELRELIA.Global.Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.DerogationRegimeDeBase) Then
                    Ds = EditionDocumentOfficielCG92()
                    IdEdition = 1190
                    NomEdition = "Montant de l'aide départementale du 92"
                Else
                    Ds = EditionDocumentOfficielNordep()
                    IdEdition = 1184
                    NomEdition = "Montant de l'aide du Conseil Général du Nord"
                End If
                Tri = triDocumentOfficiel
                ' Both document variants read their visa text from 1184.rtf, whatever IdEdition
                ' was chosen above.
                Dim FichierVisaRTF As New FileRW(EditionDir & "\" & 1184 & ".rtf")
                OptHT = New Hashtable
                OptHT.Add("Visa_Rtf", FichierVisaRTF.ReadText)
            Case "TotalRepasReelsPrisParQualiteTranche"
                Ds = EditionTotalRepasReelsPrisParQualiteTranche()
                IdEdition = 1188
                NomEdition = "Nombre de repas pris"
            Case "TotalJoursForfaitParQualiteTranche"
                Ds = EditionTotalJoursForfaitParQualiteTranche()
                IdEdition = 1189
                NomEdition = "Nombre de repas facturés au forfait" & vbCrLf & "sans tenir compte des remises d'ordre"
            Case "TotalRoParQualiteTranche"
                Ds = EditionTotalRoParQualiteTranche()
                IdEdition = 1186
                NomEdition = "Nombre de repas concernés par des remises d'ordre"
            Case "ForfaitsPartiels"
                Ds = EditionForfaitsPartiels()
                IdEdition = 1187
                Tri = triForfaitsPartiels
                Filter = filterForfaitsPartiels.WhereValueToText
                NomEdition = "Liste des élèves ayant un forfait partiel"
            Case "ReversementSolidaire"
                ' TotalContribution starts at zero and is passed to EditionReversementSolidaire.
                ' Whatever value it holds afterwards is spelled out in words, in euros and
                ' centimes, for the report.
                Dim TotalContribution As Double = 0
                Ds = EditionReversementSolidaire(TotalContribution)
                IdEdition = 1185
                NomEdition = "Etat de reversement de la contribution solidaire"
                Dim FichierVisaRTF As New FileRW(EditionDir & "\" & IdEdition.ToString & ".rtf")
                OptHT = New Hashtable
                OptHT.Add("TotalToutesLettres", modFonctions.MontantEnToutesLettres(TotalContribution, "Euro", "Centime"))
                OptHT.Add("Visa_Rtf", FichierVisaRTF.ReadText)
        End Select
        ' The data file is named after the report number, for example EditionDir\1183.xml for the
        ' aided-pupils list.
        FichierXml = FichierXml & IdEdition.ToString & ".xml"
        ' An empty first table, or no DataSet at all, shows the "no data" message and prints
        ' nothing.
        If Ds Is Nothing OrElse Ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' The title gains a second line made of the establishment number and name. The
                ' third line differs by report: report 1188 shows the date range from the control,
                ' and the others show the period name.
                NomEdition = NomEdition & vbCrLf & Variables.ListEtabConfig(CLng(cboEtabEdition.Value)).EtabInfos_Num_Etab.Trim & " - " & cboEtabEdition.Texte
                If IdEdition = 1188 Then
                    NomEdition = NomEdition & vbCrLf & "Période du " & dtTotalRepasReelsPrisParQualiteTranche.DateDebut.ToShortDateString & " au " & dtTotalRepasReelsPrisParQualiteTranche.DateFin.ToShortDateString
                Else
                    NomEdition = NomEdition & vbCrLf & "Période '" & cboPeriodeEdition.Texte & "'"
                End If


                ' Any previous file for the same report is deleted before the DataSet and its
                ' schema are written.
                If System.IO.File.Exists(FichierXml) Then
                    System.IO.File.Delete(FichierXml)
                End If
                Ds.WriteXml(FichierXml, XmlWriteMode.WriteSchema)

                Dim Edition As New frmCrystal(cboImprimante.PrinterName)
                ' The overload depends on the inputs. With no sort value, the filter overload is
                ' used even when the filter is empty. With a sort and no filter, the sort overload
                ' is used. With both, the combined one is used. The totals reports never have a
                ' sort, so they always take the first path.
                If Tri Is Nothing OrElse Tri.DataValue Is Nothing Then
                    Edition.PrintEtat(IdEdition, CInt(cboEtabEdition.Value), NomEdition, Filter, OptHT)
                Else
                    If Filter = "" Then
                        Edition.PrintEtat(IdEdition, CInt(cboEtabEdition.Value), NomEdition, CType(Tri.DataValue, Tri), OptHT)
                    Else
                        Edition.PrintEtat(IdEdition, CInt(cboEtabEdition.Value), NomEdition, Filter, CType(Tri.DataValue, Tri), OptHT)
                    End If
                End If
                ' The preview is modal, and the form is disposed once the user closes it.
                Edition.ShowDialog()
                Edition.Dispose()

            Catch ex As Exception
                ' Errors while building the title, writing the XML or printing are shown to the
                ' user instead of being raised.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)
    End Sub
    Private Sub cmdEditerRTFDocumentOfficiel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTFDocumentOfficiel.Click
        Try
            ' The RTF editor path comes from the sCheminLocal configuration value, with a default
            ' folder when the key is missing.
            Dim FichierRtf As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            ' Opens, in that editor, the visa RTF file named by Lst_SubventionVarDocumentOfficiel
            ' in the edition folder.
            File.OpenRTF(FichierRtf, EditionDir & "\" & Lst_SubventionVarDocumentOfficiel & ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdEditerRTFReversementSolidaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTFReversementSolidaire.Click
        Try
            Dim FichierRtf As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            ' Same as the document button, but for the RTF file named by
            ' Lst_SubventionVarReversementSolidaire.
            File.OpenRTF(FichierRtf, EditionDir & "\" & Lst_SubventionVarReversementSolidaire & ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '--------------- TAB RAZ 
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub cmdExecuterRaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuterRaz.Click
        'Ne fait rien du tout car fonction supprimée
        msgBox.Show("Fonction non développée")
        Exit Sub
    End Sub
    Private Sub cmdSimulationRaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSimulationRaz.Click
        ' The simulation button calls SupprAide with True, while the execute button above only
        ' shows a message.
        Call SupprAide(True)
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '--------------- TAB ATTRIBUTION 
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub cmdExecuterAttribution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuterAttribution.Click

        ' Both checks run before anything is blocked, so a refusal leaves no receivables locked.
        If Not IsSaisieValideAttribution() Then Exit Sub
        If Not VerifierConfigEtInfosCreance() Then Exit Sub

        ' The success flag is reset before the job runs, so a message from an earlier run cannot
        ' appear again.
        AttribSubventionVar_RealiseeAvecSucces = False
        Dim idCreance As Integer
        ' Blocks the receivables of the period and establishment under a label naming the aid. A
        ' result of -1 means another user holds them, and the method stops with nothing to
        ' unblock.
        idCreance = VELRELIA.[Global].ELRETRA.GererBlocageCreances(CInt(cboPeriodeAttribution.Value), CInt(cboEtabAttribution.Value), "Attribution de l'aide variable '" & cboSubventionVarAttribution.Text & "'", True)
        If idCreance = -1 Then Exit Sub 'Des créances sont bloquées par un autre utilisateur

        'verifier si la période est cloturée
        If VELRELIA.[Global].ELRETRA.IsPeriodeCloturee(0, CInt(cboPeriodeAttribution.Value)) Then
            msgBox.Show("Cette période est cloturée. Impossible de modifier les créances", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' StartTraitement runs AttribSubventionVar and reports progress on the main window's
            ' progress bar.
            Call StartTraitement(AddressOf AttribSubventionVar, Variables.fMain.ProgressBar)
        End If
        ' If the job is still flagged as running at this point, it is asked to cancel, pending UI
        ' messages are processed, and the method waits five seconds before unblocking.
        If AttribSubventionVar_EnCours Then
            TraitementAnnule = True
            Application.DoEvents()
            System.Threading.Thread.Sleep(5000)
        End If

        ' If unblocking fails, the method returns here, so neither the success message nor the
        ' hiding of the progress bar happens.
        If Not VELRELIA.[Global].ELRETRA.DebloquerCreance(idCreance, True) Then Exit Sub
        ' The success message depends only on the flag being True at this point; the flag was
        ' reset to False before the job started.
        If AttribSubventionVar_RealiseeAvecSucces Then
            msgBox.Show("Attribution de l'aide variable '" & cboSubventionVarAttribution.Text & "'" & vbCrLf & "réalisée avec succès.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Variables.fMain.ProgressBar.Visible = False

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '--------------- COMMUN 
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub ModeControlSubventionVar(ByVal Saisie As Boolean)
        Dim tab As UltraTab

        ' While Saisie is True, every tab except the selected one is disabled, which keeps the
        ' user on the tab being edited. The selected tab always stays enabled.
        For Each tab In tabSubventionVar.Tabs
            If tab.Selected Then
                tab.Enabled = True
            Else
                tab.Enabled = Not Saisie
            End If
        Next

        Select Case tabSubventionVar.SelectedTab.Key
            Case "Historique"
            Case "Edition"
            Case "Raz"
            Case "Attribution"
        End Select

        ' ModeSaisie keeps the mode that was just applied to the tabs.
        ModeSaisie = Saisie
    End Sub
    Private Sub ChargeTabSubventionVar()

        ' The tab is marked as loaded before its contents are built, so a tab-change event raised
        ' during loading does not load it again.
        tabSubventionVar.SelectedTab.Tag = True
        Select Case tabSubventionVar.SelectedTab.Key
            ' Only Edition, RAZ and Attribution have loaders; selecting Historique only sets the
            ' Tag and the tab mode.
            Case "Historique"
            Case "Edition"
                Call ChargeTabPageEdition()
            Case "RAZ"
                Call ChargeTabPageRaz()
            Case "Attribution"
                Call ChargeTabPageAttribution()

        End Select

        ' Loading ends in normal mode, which enables every tab again.
        Call ModeControlSubventionVar(False)

    End Sub

    Private Sub ResetTab()
        Dim I As Integer
        ' Marks every tab for reloading on its next selection, then marks the current tab as
        ' loaded, so only the other tabs will rebuild.
        For I = 0 To tabSubventionVar.Tabs.Count - 1
            tabSubventionVar.Tabs(I).Tag = False
        Next
        tabSubventionVar.SelectedTab.Tag = True
    End Sub

    Private Sub InitComboSubventionVar(ByRef cbo As UltraCombo)
        ' The combo is filled from ListSubventionVar(True). A single aid is preselected so the
        ' user does not have to pick it.
        Call RempliCombo(ListSubventionVar(True), cbo)
        If cbo.Rows.Count = 1 Then cbo.Rows(0).Selected = True
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '--------------- COMMUN EDITION
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub ChargeTabPageEdition()
        ' Access rights for SubventionVar are applied to the tab and to both RTF edit buttons
        ' before the controls are filled.
        Call AccesTab(Droit.SubventionVar, tabSubventionVar.Tabs("Edition"))
        cmdEditerRTFDocumentOfficiel.AccesBoutons(Droit.SubventionVar)
        cmdEditerRTFReversementSolidaire.AccesBoutons(Droit.SubventionVar)
        Call InitFilter()
        Call InitTri()
        ' The combos, filters and sorts are all filled before ReadSelect applies the selections
        ' saved in file 1180 by cmdImprimer_Click.
        cboEtabEdition.Init()
        cboPeriodeEdition.Init(Appli.ELRETRA)
        Call InitComboSubventionVar(cboSubventionVarEdition)
        cboImprimante.Charger()

        Dim Xml As XMLEdit

        Xml = New XMLEdit(FilterDir & "\" & 1180)
        Xml.ReadSelect(tabPageEdition)

        ' The single-aid preselection is applied again after ReadSelect has restored the saved
        ' selections.
        If cboSubventionVarEdition.Rows.Count = 1 Then cboSubventionVarEdition.Rows(0).Selected = True

        ' Option labels are adjusted last, once the establishment combo holds its restored value.
        Call AjusterOptEdition()
    End Sub
    Private Sub AjusterOptEdition()
        Dim codePostal As String
        Try
            codePostal = Data.GetEtabCodePostal(CInt(cboEtabEdition.Value))
            ' The same postcode and specificity rule as in cmdImprimer_Click decides whether the
            ' DocumentOfficiel item is labelled for the 92 department or for the Nord.
            If codePostal.StartsWith("92") OrElse VELRELIA.Global.Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.DerogationRegimeDeBase) Then
                VELRELIA.[Global].Controls.RenommeItemDansUltraOptionSet(optEdition, "DocumentOfficiel", "Document pour le Conseil Général du 92")
            Else
                VELRELIA.[Global].Controls.RenommeItemDansUltraOptionSet(optEdition, "DocumentOfficiel", "Document pour le Conseil Général du Nord (NORDEP)")
            End If
            ' Sets the option value to itself after the item is renamed.
            optEdition.Value = optEdition.Value
        Catch
        End Try
        ' When the forfait-bareme configuration is off, the ReversementSolidaire option is removed
        ' and its RTF edit button is hidden.
        If Not VELRELIA.[Global].ELRETRA.Config_bUseForfaitBareme Then
            VELRELIA.[Global].Controls.EnleveItemDansUltraOptionSet(optEdition, "ReversementSolidaire")
            cmdEditerRTFReversementSolidaire.Visible = False
        End If
        optEdition.Refresh()
    End Sub
    Private Sub InitFilter()
        Dim Dir As String = FilterDir & "\"
        ' Each filter control saves to its own numbered file in FilterDir. DossiersSaisis uses
        ' 1191, while the other filter files match their report numbers.
        filterDossiersSaisis.Fichier = Dir & 1191

        filterInfosFoyerManquantes.Fichier = Dir & 1181
        filterElevesNonAides.Fichier = Dir & 1182
        filterElevesAides.Fichier = Dir & 1183
        filterForfaitsPartiels.Fichier = Dir & 1187
    End Sub

    Private Sub InitTri()
        Dim tmp As New ValueList
        ' Sort labels are read from the Tri resource set by key, while the list values are the Tri
        ' enumeration members. Value -1, shown as a blank, stands for no sort.
        Dim resTri As New Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)

        tmp.ValueListItems.Add(-1, " ")
        tmp.ValueListItems.Add(Tri.NumDossier, resTri.GetObject("1"))
        tmp.ValueListItems.Add(Tri.NomPrenom, resTri.GetObject("2"))
        triInfosFoyerManquantes.ValueList = tmp
        triElevesNonAides.ValueList = tmp
        triElevesAides.ValueList = tmp
        triDocumentOfficiel.ValueList = tmp
        triForfaitsPartiels.ValueList = tmp


        ' The DossiersSaisis sort also offers sorting by school year. It receives a clone of the
        ' list that includes this third entry.
        tmp.ValueListItems.Add(Tri.AnneeScolaireDossier, resTri.GetObject("15"))
        triDossiersSaisis.ValueList = tmp.Clone
    End Sub

    Private Function IsSaisieValideEdition() As Boolean
        ' The establishment and the period are always required. The aid is required only for the
        ' ElevesNonAides, ElevesAides and DocumentOfficiel options, whose data or title depends on
        ' it.
        If cboEtabEdition.Value Is Nothing Then
            msgBox.Show("Veuillez sélectionner un établissement dans la liste", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboEtabEdition.Focus()
            Return False
        End If
        If cboPeriodeEdition.Value Is Nothing Then
            msgBox.Show("Veuillez sélectionner une période dans la liste", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboPeriodeEdition.Focus()
            Return False
        End If
        If (optEdition.Value = "ElevesNonAides") OrElse (optEdition.Value = "ElevesAides") OrElse (optEdition.Value = "DocumentOfficiel") Then
            If cboSubventionVarEdition.Value Is Nothing Then
                msgBox.Show("Veuillez sélectionner une aide variable dans la liste", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSubventionVarEdition.Focus()
                Return False
            End If
        End If

        Return True
    End Function

End Class
