' Runs a collective manual self-service debit and loads the Edition tab: its report filters, sort
' lists, combos and a month grid of passages per day and per usage. The debit handles every entry
' of DMM.Values inside one database transaction, with a progress bar and a cancellation check,
' then shows a report built from objEvent. ChargeTabPageEdition detaches three event handlers,
' sets up the controls, restores saved selections and loads the month grid once before reattaching
' the handlers. ChargementRepasMois2 starts a BeginUpdate on grdRepasMois that only miseEnForme
' ends, so the two must run as a pair.
#Region " Imports "
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.Affichage

Imports Infragistics.Shared
Imports Infragistics.Win

#End Region

Partial Public Class frmSelf
    Inherits FormTS
#Region " Variable "
#End Region

#Region " Contrôles "
#End Region

#Region " Déclaration ... "
    ''' <summary>
    ''' Calls InsertSelfPassage once for each entry of DMM.Values, all in one transaction.
    ''' Cancellation and rollback or close failures all reach FinTraitement. Only a successful
    ''' commit clears Transaction, so every other path after BeginTransaction rolls back there.
    ''' DMM.Succes becomes True only after both commit and close succeed.
    ''' </summary>
    Private Sub DebitManuelCollectif()
        Dim ok As Boolean = True
        Dim Transaction As Boolean = False
        Dim Avancement As Decimal
        ' Every InsertSelfPassage call receives this report object, and its Rtf is shown in
        ' frmRapport when the run ends with ok still True.
        Dim objEvent As New clsRapport

        ' If the connection cannot be opened, Transaction stays False, so FinTraitement attempts
        ' no rollback or close.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Not BDD.BeginTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Set straight after BeginTransaction so that any later exit path through
                ' FinTraitement rolls the work back.
                Transaction = True
                grdHistoResto.ProgressBar.Position = 0
                grdHistoResto.ProgressBar.Visible = True
                Avancement = 0
                Dim i As Integer
                ' TraitementAnnule is checked before each host; on cancel the loop jumps to
                ' FinTraitement with ok False, which skips the event log, the commit and the
                ' report.
                For i = 0 To DMM.Values.Length - 1
                    If TraitementAnnule Then
                        ok = False
                        GoTo FinTraitement
                    Else
                        InsertSelfPassage(DMM.Values(i), objEvent)
                        ' Each host adds 100 / count to the progress. With 8 hosts each step adds
                        ' 12.5, so the label reads "12.5%", "25.0%" and so on up to "100.0%".
                        Avancement += 100 / (DMM.Values.Length)
                        grdHistoResto.ProgressBar.Position = Avancement
                        grdHistoResto.ProgressBar.LabelMessage = Avancement.ToString("0.0") & "%"
                    End If
                Next

                ' The event is logged only when there was at least one host. The text is plural
                ' unless DMM.Nombre is 1; for example, Nombre 2 over 5 hosts gives "Débit de 2
                ' passages au self sur 5 hôtes".
                If DMM.Values.Length > 0 Then
                    Evenement.SetEvenSoft(Acte.DebitManuelSelf,
                        "Débit de " & DMM.Nombre & " passage" & IIf(DMM.Nombre = 1, "", "s") &
                        " au self sur " & DMM.Values.Length.ToString & " hôtes pour le " &
                        rmUsage.GetString(DMM.Usage) & " du " & DMM.Date_Action.ToShortDateString)
                End If

                ' Cancellation is checked again after the loop, so a cancel that arrives after the
                ' last host still leads to a rollback instead of a commit.
                If TraitementAnnule Then
                    ok = False
                Else
                    ' If the commit fails, Transaction stays True and FinTraitement tries a
                    ' rollback and a close.
                    If Not BDD.CommitTransaction() Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' Cleared before Close so that FinTraitement neither rolls back committed
                        ' work nor closes the connection a second time.
                        Transaction = False
                        If Not BDD.Close() Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            DMM.Succes = True
                        End If
                    End If
                End If
            End If
        End If

' Common exit for every path. It hides the progress bar, then rolls back and closes any
' transaction still open. If either step fails, the method calls StopTraitement and returns
' without showing a report.
FinTraitement:
        grdHistoResto.ProgressBar.Visible = False
        If Transaction Then
            If Not BDD.RollbackTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If

            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

        ' The report is shown only when the run was not cancelled; StopAnnulation comes before the
        ' report window opens.
        If ok Then
            StopAnnulation()
            Dim Rapport As New frmRapport
            Rapport.AfficheRapport(objEvent.Rtf)
        End If

        ' Reached on every path that does not return early from the rollback or close checks.
        StopTraitement()
    End Sub
#End Region

#Region " Edition "
    ''' <summary>
    ''' Chargement du Repas par mois ... 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChargeTabPageEdition()
        ' The handlers are detached first so that the value changes made below, including
        ' restoring the saved selection, do not run them. They are reattached only after the
        ' single grid load at the end.
        RemoveHandler cboEditionEtab.RowSelected, AddressOf cboEditionEtab_RowSelected
        RemoveHandler tsPeriodeEdition.ValueChanged, AddressOf tsPeriodeEdition_ValueChanged
        RemoveHandler chkEditionInclureCJ.CheckedChanged, AddressOf chkEditionInclureCJ_CheckedChanged

        Autorisation.AccesTab(Droit.TabEdition, tabSelf.Tabs("Edition"))

        ' The period must be set before InitFiltreEdition, which copies its DateDebut and DateFin
        ' into each report filter.
        tsPeriodeEdition.InitPeriode(TS_Periode.InitDate.DebutMoisAnnee)
        EditionUsage.Init()
        InitFiltreEdition()
        cboEditionEtab.InitTous()
        InitTriEdition()
        InitComboEdition()
        cboImprimante.Charger()

        'Gestion des CJ
        If CBool(ListParametre("UseCarteJetable").Parametre_Valeur) Then
            chkEditionInclureCJ.Visible = True
            pctEditionAccolade.Visible = True
        Else
            ' When disposable cards are not used, the checkbox is hidden but forced to checked, so
            ' ChargementRepasMois2 still adds its TSF_JetDistrib clause.
            chkEditionInclureCJ.Visible = False
            chkEditionInclureCJ.Checked = True
            pctEditionAccolade.Visible = False
        End If

        'Gestion du Module cafétéria
        If ListAppli(Appli.Cafet).IsActivate Then
            chkEditionInclureCafet.Visible = True
            chkAbsRepasExclurePltStdCafeteria.Visible = True
        Else
            ' With the cafeteria module off, both options are hidden and also unchecked, so a
            ' saved or earlier checked state does not carry over.
            chkEditionInclureCafet.Visible = False
            chkEditionInclureCafet.Checked = False
            chkAbsRepasExclurePltStdCafeteria.Visible = False
            chkAbsRepasExclurePltStdCafeteria.Checked = False
        End If

        'Gestion du forfait module et jour argent
        If CBool(ListParametre("UseForfaitModule").Parametre_Valeur) Then
            chkAbsRepasExclureForfaitModuleJourArgent.Visible = True
        Else
            ' The same rule applies here: an option that is hidden is also forced to unchecked.
            chkAbsRepasExclureForfaitModuleJourArgent.Visible = False
            chkAbsRepasExclureForfaitModuleJourArgent.Checked = False
        End If

        'Selection des valeurs sauvegardees
        Dim Sauvegarde As New Edition.XMLEdit(Variables.EditionDir & "\" & 100)
        Sauvegarde.ReadSelect(tabPageEdition)

        ' The month grid is loaded once here, while the three handlers are still detached.
        ChargementRepasMois()
        AddHandler cboEditionEtab.RowSelected, AddressOf cboEditionEtab_RowSelected
        AddHandler tsPeriodeEdition.ValueChanged, AddressOf tsPeriodeEdition_ValueChanged
        AddHandler chkEditionInclureCJ.CheckedChanged, AddressOf chkEditionInclureCJ_CheckedChanged
    End Sub
    Private Sub ControlDateFiltre()

    End Sub

    ''' <summary>
    ''' Remplissage du contrôle cboAnomalie ... 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitComboEdition()

        ' The sorted anomaly list gets a "Toutes" entry with value -1 at index 0, and that entry
        ' is selected by default.
        Dim vlListe As New ValueList
        vlListe = TrierValueList(Liste.ListeAnomalie)

        vlListe.ValueListItems.Insert(0, New ValueListItem(-1, "Toutes"))
        VELRELIA.Global.Controls.RempliCombo(vlListe, cboJournalAnomalie)
        cboJournalAnomalie.Value = -1
    End Sub

    ''' <summary>
    ''' Remplissage du chemin pour les filtres ... 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitFiltreEdition()
        ' Gives each report filter the Edition period and the historical flag, then points it at
        ' its own file under FilterDir. filterAbsentsRepas receives only a file path here, with no
        ' period.
        Dim vChemin As String = Variables.FilterDir & "\"
        Dim nBornes As Integer
        'Edition
        filterJournalPassage.DateDebut = tsPeriodeEdition.DateDebut
        filterJournalPassage.DateFin = tsPeriodeEdition.DateFin
        filterJournalPassage.FiltreHistorique = True
        filterJournalAnomalie.DateDebut = tsPeriodeEdition.DateDebut
        filterJournalAnomalie.DateFin = tsPeriodeEdition.DateFin
        filterJournalAnomalie.FiltreHistorique = True
        filterJournalOubliCarte.DateDebut = tsPeriodeEdition.DateDebut
        filterJournalOubliCarte.DateFin = tsPeriodeEdition.DateFin
        filterJournalOubliCarte.FiltreHistorique = True
        filterTotalRepas.DateDebut = tsPeriodeEdition.DateDebut
        filterTotalRepas.DateFin = tsPeriodeEdition.DateFin
        filterTotalRepas.FiltreHistorique = True
        filterTotalRepasNiveau.DateDebut = tsPeriodeEdition.DateDebut
        filterTotalRepasNiveau.DateFin = tsPeriodeEdition.DateFin
        filterTotalRepasNiveau.FiltreHistorique = True
        filterTotalRepasBorne.DateDebut = tsPeriodeEdition.DateDebut
        filterTotalRepasBorne.DateFin = tsPeriodeEdition.DateFin
        filterTotalRepasBorne.FiltreHistorique = True
        filterDetailMois.DateDebut = tsPeriodeEdition.DateDebut
        filterDetailMois.DateFin = tsPeriodeEdition.DateFin
        filterDetailMois.FiltreHistorique = True
        filterRecapMois.DateDebut = tsPeriodeEdition.DateDebut
        filterRecapMois.DateFin = tsPeriodeEdition.DateFin
        filterRecapMois.FiltreHistorique = True
        filterRepasConso.DateDebut = tsPeriodeEdition.DateDebut
        filterRepasConso.DateFin = tsPeriodeEdition.DateFin
        filterRepasConso.FiltreHistorique = True

        filterJournalPassage.Fichier = vChemin & Filtres.JournalPassage
        filterJournalAnomalie.Fichier = vChemin & Filtres.JournalAnomalie
        filterJournalOubliCarte.Fichier = vChemin & Filtres.JournalOubliCarte
        filterTotalRepas.Fichier = vChemin & Filtres.TotalRepas
        filterTotalRepasNiveau.Fichier = vChemin & Filtres.TotalRepasNiveau
        filterTotalRepasBorne.Fichier = vChemin & Filtres.TotalRepasBorne
        filterDetailMois.Fichier = vChemin & Filtres.DetailMois
        filterRecapMois.Fichier = vChemin & Filtres.RecapMois
        filterRepasConso.Fichier = vChemin & Filtres.RepasConso
        filterAbsentsRepas.Fichier = vChemin & Filtres.AbsentsRepas

        ' The terminal filter is turned on for three filters only when Self uses more than one
        ' terminal; a count of 1 or 0 leaves it off.
        nBornes = ListAppli(Appli.Self).Appli_Nb_Bornes_Used

        filterJournalPassage.FiltreBorne = nBornes > 1
        filterRepasConso.FiltreBorne = filterJournalPassage.FiltreBorne
        filterTotalRepas.FiltreBorne = filterJournalPassage.FiltreBorne


    End Sub

    ''' <summary>
    ''' Each sort combo gets its own new ValueList. Every list starts with a blank -1 entry,
    ''' followed by sort values whose text comes from the Tri resources.
    ''' </summary>
    Private Sub InitTriEdition()
        Dim rmTri As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)
        Dim vl As ValueList

        'Journal Passage
        vl = New ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.Date_Croissant, rmTri.GetString(Tri.Date_Croissant))
        vl.ValueListItems.Add(Tri.Date_Decroissant, rmTri.GetString(Tri.Date_Decroissant))
        vl.ValueListItems.Add(Tri.Lecteur, rmTri.GetString(Tri.Lecteur))

        triJournalPassage.ValueList = vl

        vl = New ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.Date_Croissant, rmTri.GetString(Tri.Date_Croissant))
        vl.ValueListItems.Add(Tri.Date_Decroissant, rmTri.GetString(Tri.Date_Decroissant))
        vl.ValueListItems.Add(Tri.Lecteur, rmTri.GetString(Tri.Lecteur))

        triJournalAnomalie.ValueList = vl

        vl = New ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.Date_Croissant, rmTri.GetString(Tri.Date_Croissant))
        vl.ValueListItems.Add(Tri.Date_Decroissant, rmTri.GetString(Tri.Date_Decroissant))

        triJournalOubliCarte.ValueList = vl

        vl = New ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.Date_Croissant, rmTri.GetString(Tri.Date_Croissant))
        vl.ValueListItems.Add(Tri.Date_Decroissant, rmTri.GetString(Tri.Date_Decroissant))
        vl.ValueListItems.Add(Tri.Lecteur, rmTri.GetString(Tri.Lecteur))

        triDetailMois.ValueList = vl

        ' The monthly recap offers week-start orders in both directions, plus date descending.
        vl = New ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.SemaineDebut_Croissant, rmTri.GetString(Tri.SemaineDebut_Croissant))
        vl.ValueListItems.Add(Tri.SemaineDebut_Decroissant, rmTri.GetString(Tri.SemaineDebut_Decroissant))
        vl.ValueListItems.Add(Tri.Date_Decroissant, rmTri.GetString(Tri.Date_Decroissant))

        triRecapMois.ValueList = vl

        vl = New ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.Date_Croissant, rmTri.GetString(Tri.Date_Croissant))
        vl.ValueListItems.Add(Tri.Date_Decroissant, rmTri.GetString(Tri.Date_Decroissant))
        vl.ValueListItems.Add(Tri.Nb_Repas_Consecutifs, rmTri.GetString(Tri.Nb_Repas_Consecutifs))

        triRepasConso.ValueList = vl

        vl = New ValueList
        vl.ValueListItems.Add(-1, " ")
        vl.ValueListItems.Add(Tri.Date_Croissant, rmTri.GetString(Tri.Date_Croissant))
        vl.ValueListItems.Add(Tri.Date_Decroissant, rmTri.GetString(Tri.Date_Decroissant))
        triAbsentsRepas.ValueList = vl

    End Sub

    ''' <summary>
    ''' Shows the wait cursor; ChargementRepasMois2 puts back the default cursor at its end.
    ''' </summary>
    Private Sub ChargementRepasMois()
        Cursor.Current = Curseur(Affichage.Curseurs.Attente)
        ChargementRepasMois2()
    End Sub

    ''' <summary>
    ''' Builds a DataTable for the month of tsPeriodeEdition.DateDebut, with one row per day and one
    ''' Int32 column per Self usage. The table is filled from a grouped count query, then a total
    ''' row is added to grdRepasMois.
    ''' </summary>
    Private Sub ChargementRepasMois2()

        Dim dt As New DataTable
        Dim hashTotal As Hashtable
        Dim i As Integer
        Dim Jour As Date
        Dim vlUsage As ValueList
        Dim nbPassage As Integer
        Dim Ligne As DataRow
        Dim ligneInter As Infragistics.Win.UltraWinGrid.UltraGridRow

        Dim select_usage As String
        Dim usage, requete As String

        'Pour le total général
        select_usage = ""

        'Remetre a zero le grid,sinon lors de la 2ème récupération des données le nombre de colonne ajouté est toujours le même donc, des computes (somme) erronées
        grdRepasJour.Clear()

        ' The Self usage list sets both the grid columns and the IN list of the query, so columns
        ' and counted usages always match.
        vlUsage = Liste.ListeUsage(Appli.Self)
        'Réinit les colonnes du grid
        dt.Columns.Add("Jour", GetType(System.String))
        dt.Columns.Add("Date", GetType(System.DateTime))

        'Ajoute les colones
        hashTotal = New Hashtable
        ' Each usage value becomes a column name and a key in hashTotal starting at 0. Its value
        ' is also appended to select_usage; usages 1, 2 and 3 give "1,2,3".
        For i = 0 To vlUsage.ValueListItems.Count - 1
            usage = vlUsage.ValueListItems(i).DataValue

            dt.Columns.Add(usage, GetType(System.Int32))
            dt.Columns(dt.Columns.Count - 1).Caption = vlUsage.ValueListItems(i).DisplayText

            If select_usage.Length > 0 Then select_usage = select_usage & ","
            select_usage = select_usage & usage
            hashTotal.Add(usage, 0)
        Next

        'Récupération des passages par jour ...
        Dim RecherDate As Date = tsPeriodeEdition.DateDebut
        'Resultat
        requete = "SELECT COUNT(TSC_Journal.Journal_Num_Serie) AS NbPassage, Date(Journal_Date_Heure_Action) As Jour, Journal_Usage "
        requete = requete & "FROM TSC_Journal "
        requete = requete & "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        requete = requete & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        requete = requete & "   LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        requete = requete & "   LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        requete = requete & "WHERE Journal_Passage_Ok "
        requete = requete & " AND Journal_Acte = " & Acte.DebitSortiSelf & " "
        requete = requete & "	AND Journal_Usage IN (" & select_usage & ") "
        ' The range covers the whole month of DateDebut: from the 1st, inclusive, to the 1st of
        ' the next month, exclusive. AddMonths carries December over into January of the following
        ' year.
        requete = requete & "	AND Journal_Date_Heure_Action >= " & ToDateBDD(New Date(RecherDate.Year, RecherDate.Month, 1).ToString) & " "
        requete = requete & "	AND Journal_Date_Heure_Action < " & ToDateBDD(New Date(RecherDate.AddMonths(1).Year, RecherDate.AddMonths(1).Month, 1).ToString) & " "

        'Si un etab est sélectionné
        If cboEditionEtab.Value <> 0 Then
            'Si on prend en compte les carte jetable
            requete &= " AND (TSF_Hote.Etab_Id = " & cboEditionEtab.Value

            ' With disposable cards included, a passage also counts when the card's distributor
            ' belongs to the establishment, even if no host matches.
            If chkEditionInclureCJ.Checked Then
                requete &= " OR TSF_JetDistrib.Etab_Id = " & cboEditionEtab.Value
            End If
            requete = requete & " )"
        Else
            'Filtre sur tous les etablissements ou je suis autorisé
            requete = requete & " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

            If chkEditionInclureCJ.Checked Then
                requete = requete & " OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            End If

            requete = requete & " )"
        End If

        requete = requete & " GROUP BY Jour, Journal_Usage"
        requete = requete & " ORDER BY Jour, Journal_Usage"


        Dim dsDeb As New DataSet

        ' If the query fails, the method returns with the grid already cleared and the cursor not
        ' reset here.
        If Not BDD.ExecuteSelect(requete, "NbPassage", dsDeb) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim drSerie() As DataRow
        Dim ht2 As Hashtable
        ' A row is created for every calendar day, so days without passages keep DBNull cells.
        ' Query rows are matched by comparing their Jour value with the day's string form.
        For i = 1 To Date.DaysInMonth(RecherDate.Year, RecherDate.Month)
            Jour = New Date(RecherDate.Year, RecherDate.Month, i)
            Ligne = dt.NewRow
            Ligne("Jour") = Jour.ToString("ddd dd")
            Ligne("Date") = Jour
            drSerie = dsDeb.Tables(0).Select("Jour= '" & Jour.ToString() & "'")
            For Each dr As DataRow In drSerie
                nbPassage = CInt(dr("NbPassage"))
                usage = dr("Journal_Usage")
                Ligne(usage) = nbPassage
                ' ht2 refers to the same Hashtable as hashTotal, so this adds to the running total
                ' for that usage; 40 on one day and 35 on another give 75.
                ht2 = hashTotal
                ht2(usage) += nbPassage

            Next
            dt.Rows.Add(Ligne)
        Next
        'Définition de la source
        grdRepasMois.BeginUpdate()
        ' The BeginUpdate just above suspends grid painting until miseEnForme calls EndUpdate.
        grdRepasMois.DataSource = dt
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = grdRepasMois.Bands(0)

        Dim jourActuel As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        ' Add new unbound row
        ligneInter = grdRepasMois.Bands(0).AddNew()
        ligneInter.Cells("Jour").Value = rmMessage.GetString(Name & ".Total")
        'Style de la grid
        Dim largeurColonne As Integer = CInt((grdRepasMois.Width - UltraGridBand1.Columns("Jour").MinWidth) / vlUsage.ValueListItems.Count - 1)
        Dim itemVl As ValueListItem
        ' Rows with a date get Sunday colouring, and the row whose day of year equals today's is
        ' kept. The row without a date receives the column widths and the per-usage totals.
        For Each ligneInter In grdRepasMois.Rows
            If Not IsDBNull(ligneInter.Cells("Date").Value) Then
                Jour = ligneInter.Cells("Date").Value
                If Jour.DayOfWeek = DayOfWeek.Sunday Then
                    ligneInter.Cells("Jour").Appearance.ForeColor = Color.Red
                    ligneInter.Cells("Jour").Row.Appearance.BackColor = Color.LightGray
                End If
                If Jour.DayOfYear = Now.DayOfYear Then jourActuel = ligneInter
            Else
                For Each itemVl In vlUsage.ValueListItems
                    usage = itemVl.DataValue.ToString
                    UltraGridBand1.Columns(usage).Width = largeurColonne
                    grdRepasMois.Rows(grdRepasMois.Rows.Count - 1).Cells(usage).Value = hashTotal(usage)
                Next
            End If
            ligneInter.Height = 16
        Next

        ' Pushes the cell values written into the grid back to its data source before the layout
        ' is finished.
        grdRepasMois.UpdateData()

        miseEnForme()

        Cursor.Current = Curseur(Affichage.Curseurs.Defaut)
    End Sub

    Private Sub miseEnForme()

        ' When called from another thread, the method queues itself on the form's thread with
        ' BeginInvoke and returns.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New delegateMiseEnForme(AddressOf miseEnForme))
        Else

            Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = grdRepasMois.Bands(0)
            Dim jourActuel As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
            If jourActuel IsNot Nothing Then
                jourActuel.Activated = True
                jourActuel.Selected = True
            End If
            'Changement de texte
            grdRepasMois.Text = tsPeriodeEdition.DateDebut.ToString("MMMM yyyy")
            grdRepasMois.RowSelectors = DefaultableBoolean.False
            'largeur des colonnes
            UltraGridBand1.Columns("Date").Hidden = True
            grdRepasMois.Pyjama()
            grdRepasMois.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            UltraGridBand1.Columns("Jour").MinWidth = 60
            UltraGridBand1.Columns("Jour").Width = 60


            UltraGridBand1.Override.CellAppearance.TextHAlign = HAlign.Right
            ' The index of the last row, the total row, is passed as a string to ColorLigne.
            grdRepasMois.ColorLigne(CStr(grdRepasMois.Rows.Count - 1), Color.LavenderBlush)

            'ScrolInto
            grdRepasMois.ActiveRowScrollRegion.ScrollRowIntoView(grdRepasMois.Rows(0))
            ' Closes the BeginUpdate started in ChargementRepasMois2; the grid repaints only from
            ' this point on.
            grdRepasMois.EndUpdate()

        End If
    End Sub

#End Region

End Class
