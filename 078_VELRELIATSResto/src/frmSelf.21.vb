' Builds the statistics charts of frmSelf from restaurant journal passages. Each routine builds a
' SQL SELECT over TSC_Journal and TSC_JournalResto, runs it through Variables.BDD.ExecuteSelect
' into a DataSet, reshapes the result into a new DataTable and binds that table to chartStat.
' Every query reads the same inputs from the form: the period in tsPeriodeStat, the usage in
' optUsageStat, and either the filter text of filtreStat or the establishment list from
' Autorisation.GetListEtab. The daily routines emit one row per calendar day of the period and
' write zero where the query returned nothing. The two intraday routines use only the start day
' and emit one row per 5-minute slot between the bounds set by InitDateHeureStat. Each routine
' polls TraitementAnnule between rows and returns as soon as it is set, and most of them switch to
' the wait cursor and end with StopTraitement and the default cursor.
Imports VELRELIA.Forms
Imports VELRELIA.Passe
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Fonctions
Imports VELRELIA.Enumeration
Imports VELRELIA.DateTime
Imports VELRELIA.Conversion
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Data
Imports Infragistics.UltraChart.Shared.Styles

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region "Propriétés"
#End Region

#Region "Méthodes privées"
#Region "Statistiques"
    ''' <summary>
    ''' Counts distinct Journal_Num_Serie per day for each TypeHote category and lays them out as
    ''' one row per day and one column per category. It adds a total annotation to a day when
    ''' several categories contributed, and it wires a custom tooltip to the same table.
    ''' </summary>
    Private Sub StatRepasConsommes()
        Dim dDateDebut As Date
        Dim dDateFin As Date
        Dim bdsDonnees As New DataSet
        Dim tbl As DataTable
        Dim row As DataRow
        Dim htLabel As Hashtable
        Dim iTotalLigne As Integer
        Dim iTotalColonne As Integer
        Dim dtCourant As Date
        Dim sSelect As String = String.Empty

        ' The SQL lower bound is moved back to the first day of the start month at midnight, so
        ' the query can return days before tsPeriodeStat.DateDebut. The day loop below reads only
        ' days from DateDebut on, so those earlier rows are fetched but never placed in the table.
        dDateDebut = New Date(tsPeriodeStat.DateDebut.Year, tsPeriodeStat.DateDebut.Month, 1, 0, 0, 0)
        ' The upper bound is the end date at 23:59:59, so passages at any time on the last day
        ' pass the inclusive <= test.
        dDateFin = New Date(tsPeriodeStat.DateFin.Year, tsPeriodeStat.DateFin.Month, tsPeriodeStat.DateFin.Day, 23, 59, 59)

        ' Changemennt du curseur
        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        ' Réccupération du total d'élèves
        sSelect = " SELECT "
        ' After the LEFT JOIN, a journal row with no matching TSF_Hote row yields NULL here.
        ' COALESCE files that row under the CARTE_JETABLE code, so it is counted in that column
        ' instead of being lost.
        sSelect &= vbTab & "COALESCE(TSF_Hote.Hote_EleCom, " & CInt(TypeHote.CARTE_JETABLE) & ") AS Hote_EleCom, "
        sSelect &= " CASE Hote_Elecom "
        ' Each WHEN embeds the text that rmTypeHote.GetString returns for the type code. Any code
        ' other than the three listed falls into the ELSE text.
        sSelect &= "   WHEN " & CInt(TypeHote.ELEVE) & " THEN '" & rmTypeHote.GetString(CInt(TypeHote.ELEVE)) & "'"
        sSelect &= "   WHEN " & CInt(TypeHote.COMMENSAL) & " THEN '" & rmTypeHote.GetString(CInt(TypeHote.COMMENSAL)) & "'"
        sSelect &= "   WHEN " & CInt(TypeHote.STAGIAIRE) & " THEN '" & rmTypeHote.GetString(CInt(TypeHote.STAGIAIRE)) & "'"
        sSelect &= "   ELSE '" & rmTypeHote.GetString(CInt(TypeHote.CARTE_JETABLE)) & "'"
        sSelect &= " END AS Elecom_Lib,"
        ' DISTINCT on Journal_Num_Serie counts each serial once per group, so repeated journal
        ' rows for the same serial on the same day and in the same category add only one.
        sSelect &= vbTab & "COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage, "
        sSelect &= vbTab & "DATE(Journal_Date_Heure_Action) AS Jour "
        sSelect &= "FROM TSC_Journal "
        sSelect &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        ' Conditions shared by every query here: the passage flag is true, the action time lies
        ' inside the bounds, and Journal_Usage equals the value chosen in optUsageStat.
        sSelect &= "WHERE TSC_Journal.Journal_Passage_Ok "
        sSelect &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(dDateDebut.ToString) & " "
        sSelect &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action <= " & ToDateBDD(dDateFin.ToString) & " "
        sSelect &= vbTab & "AND TSC_Journal.Journal_Usage = " & optUsageStat.Valeur & " "
        ' Both branches open parentheses that the shared line after the If closes. The final text
        ' is either (filter OR (Jet_Id IS NOT Null AND distributor establishment in list)) or
        ' (host establishment in list OR (distributor establishment in list)). Changing either
        ' branch means rebalancing the three closing parentheses there.
        If filtreStat.WhereValue.Length <> 0 Then
            ' Substring(4) drops the first four characters of the filter text so the condition can
            ' sit right after the opening parenthesis.
            sSelect &= " AND (" & filtreStat.WhereValue.Substring(4) ' substring pour ne pas prendre le AND en début de condition
            sSelect &= vbTab & vbTab & "OR (TSC_Journal.Jet_Id IS NOT Null AND "
        Else
            sSelect &= " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sSelect &= " OR ("
        End If
        ' Closes, in order, the IN list, the inner OR group and the outer group opened in the
        ' branch above.
        sSelect &= " TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & "))) "
        ' Grouping by category and day gives at most one result row per pair, which is why the
        ' lookups below read only rowTemp(0).
        sSelect &= "GROUP BY Hote_Elecom, Jour "

        ' On failure the error text of Variables.BDD is shown and the chart keeps its previous
        ' data. StopTraitement and the cursor reset at the end still run.
        If Not Variables.BDD.ExecuteSelect(sSelect, "RepasConsommes", bdsDonnees) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If TraitementAnnule Then Exit Sub

            tbl = New DataTable("Repas")

            tbl.Columns.Add("Jour", GetType(String))
            tbl.Columns.Add("Eleves", GetType(Integer))
            tbl.Columns.Add("Commensaux", GetType(Integer))
            ' The Stagiaires and Cartes Jetables columns exist only when their parameter is true.
            ' The filling code tests the same parameters before writing, because writing to a
            ' column that was never added would throw.
            If CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
                tbl.Columns.Add("Stagiaires", GetType(Integer))
            End If
            If CBool(Variables.ListParametre("UseCarteJetable").Parametre_Valeur) Then
                tbl.Columns.Add("Cartes Jetables", GetType(Integer))
            End If

            ' iTotalLigne sums the counts of the current day, and iTotalColonne counts how many
            ' categories had a result row for that day. Both are reset after each day.
            iTotalLigne = 0
            iTotalColonne = 0
            ' The loop starts from the unadjusted start date, not dDateDebut, and adds one row per
            ' day up to and including DateFin.
            dtCourant = tsPeriodeStat.DateDebut

            While dtCourant <= tsPeriodeStat.DateFin

                row = tbl.NewRow

                ' The label holds the abbreviated weekday name and the day of the month in the
                ' current culture. The month is not part of it, so two days of a period longer
                ' than a month can share a label.
                row("Jour") = dtCourant.ToString("ddd d")

                ' When the query returned no rows at all, the Else branch sets every present
                ' column to 0 without any lookup.
                If bdsDonnees.Tables("RepasConsommes").Rows.Count > 0 Then

                    ' Looks up the pair of day and category in the query result. The day is
                    ' formatted as dd/MM/yy for the comparison with the Jour column.
                    Dim rowTemp() As DataRow = bdsDonnees.Tables("RepasConsommes").Select("Jour = '" & dtCourant.ToString("dd/MM/yy") & "' AND Hote_EleCom = " & CInt(TypeHote.ELEVE))

                    If rowTemp.Length > 0 Then
                        ' Example: a day with 120 Eleves, 15 Commensaux and nothing else ends with
                        ' iTotalLigne 135 and iTotalColonne 2.
                        row("Eleves") = rowTemp(0)("NbPassage")
                        iTotalLigne += rowTemp(0)("NbPassage")
                        iTotalColonne += 1
                    Else
                        row("Eleves") = 0
                    End If

                    rowTemp = bdsDonnees.Tables("RepasConsommes").Select("Jour = '" & dtCourant.ToString("dd/MM/yy") & "' AND Hote_EleCom = " & CInt(TypeHote.COMMENSAL))

                    If rowTemp.Length > 0 Then
                        row("Commensaux") = rowTemp(0)("NbPassage")
                        iTotalLigne += rowTemp(0)("NbPassage")
                        iTotalColonne += 1
                    Else
                        row("Commensaux") = 0
                    End If

                    If CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
                        rowTemp = bdsDonnees.Tables("RepasConsommes").Select("Jour = '" & dtCourant.ToString("dd/MM/yy") & "' AND Hote_EleCom = " & CInt(TypeHote.STAGIAIRE))

                        If rowTemp.Length > 0 Then
                            row("Stagiaires") = rowTemp(0)("NbPassage")
                            iTotalLigne += rowTemp(0)("NbPassage")
                            iTotalColonne += 1
                        Else
                            row("Stagiaires") = 0
                        End If
                    End If

                    If CBool(Variables.ListParametre("UseCarteJetable").Parametre_Valeur) Then
                        rowTemp = bdsDonnees.Tables("RepasConsommes").Select("Jour = '" & dtCourant.ToString("dd/MM/yy") & "' AND Hote_EleCom = " & CInt(TypeHote.CARTE_JETABLE))

                        If rowTemp.Length > 0 Then
                            row("Cartes Jetables") = rowTemp(0)("NbPassage")
                            iTotalLigne += rowTemp(0)("NbPassage")
                            iTotalColonne += 1
                        Else
                            row("Cartes Jetables") = 0
                        End If
                    End If
                Else
                    row("Eleves") = 0
                    row("Commensaux") = 0
                    If CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
                        row("Stagiaires") = 0
                    End If
                    If CBool(Variables.ListParametre("UseCarteJetable").Parametre_Valeur) Then
                        row("Cartes Jetables") = 0
                    End If
                End If


                tbl.Rows.Add(row)

                dtCourant = dtCourant.AddDays(1)

                ' A total is drawn only when the day's sum is nonzero and more than one category
                ' reported. The 135 from the example gets a label, but a day with only Eleves gets
                ' none. The row index is that of the row just added, and the column index comes
                ' from the column count, so it moves when the optional columns are present.
                If iTotalLigne <> 0 AndAlso iTotalColonne > 1 Then
                    chartStat.Annotations.Add(GetLabelBox(iTotalLigne, tbl.Rows.Count - 1, tbl.Columns.Count - 2))
                End If
                iTotalLigne = 0
                iTotalColonne = 0

                ' Cancellation returns at once, before the chart is bound and before
                ' StopTraitement and the cursor reset at the end.
                If TraitementAnnule Then Exit Sub
            End While

            chartStat.DataSource = tbl
            chartStat.DataBind()

            ' The tooltip format string "<MY_DATA>" refers to the key registered here. The key and
            ' the format string must stay identical for CustomToolTipChart to supply the tooltip
            ' text.
            htLabel = New Hashtable
            htLabel.Add("MY_DATA", New CustomToolTipChart(tbl))

            chartStat.LabelHash = htLabel

            chartStat.Tooltips.Format = TooltipStyle.Custom
            chartStat.Tooltips.FormatString = "<MY_DATA>"
        End If

        ' Retour du curseur
        StopTraitement()
        Cursor.Current = Affichage.Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Counts distinct passages per day for each JournalResto_Borne, with one column per borne from
    ''' B1 to Bn and one row per day of the period. Unlike the other routines, it neither changes
    ''' the cursor nor calls StopTraitement.
    ''' </summary>
    Private Sub StatBornes()
        Dim dDateDebut As Date
        Dim dDateFin As Date
        Dim sSelect As String = String.Empty
        Dim bdsDonnees As New DataSet
        Dim tbl As DataTable
        Dim iNiveau As Integer
        Dim dtCourant As Date
        Dim iNbBornes As Integer
        Dim row As DataRow
        Dim rowTbl() As DataRow

        ' Uses the same bounds as StatRepasConsommes: the first day of the start month at midnight
        ' through the end date at 23:59:59.
        dDateDebut = New Date(tsPeriodeStat.DateDebut.Year, tsPeriodeStat.DateDebut.Month, 1, 0, 0, 0)
        dDateFin = New Date(tsPeriodeStat.DateFin.Year, tsPeriodeStat.DateFin.Month, tsPeriodeStat.DateFin.Day, 23, 59, 59)


        ' TO_CHAR turns the day into DD/MM/YY text, the same pattern the lookup below builds with
        ' dtCourant.ToString("dd/MM/yy"). Days are therefore matched as strings.
        sSelect = " SELECT TSC_JournalResto.JournalResto_Borne, COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage, TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour "
        sSelect &= "FROM TSC_Journal "
        sSelect &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        sSelect &= "WHERE TSC_Journal.Journal_Passage_Ok "
        sSelect &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(dDateDebut.ToString) & " "
        sSelect &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action <= " & ToDateBDD(dDateFin.ToString) & " "
        sSelect &= vbTab & "AND TSC_Journal.Journal_Usage = " & optUsageStat.Valeur & " "
        ' Uses the same parenthesis scheme as StatRepasConsommes: the line after the If closes
        ' what both branches open.
        If filtreStat.WhereValue.Length <> 0 Then
            sSelect &= " AND (" & filtreStat.WhereValue.Substring(4) ' substring pour ne pas prendre le AND en début de condition
            sSelect &= vbTab & vbTab & "OR (TSC_Journal.Jet_Id IS NOT Null AND "
        Else
            sSelect &= " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sSelect &= "   OR ("
        End If
        sSelect &= " TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & "))) "
        sSelect &= "GROUP BY TSC_JournalResto.JournalResto_Borne, Jour "

        ' A failed query shows the error and leaves the routine immediately, so the chart keeps
        ' its previous data.
        If Not Variables.BDD.ExecuteSelect(sSelect, "Bornes", bdsDonnees) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If TraitementAnnule Then Exit Sub

        tbl = New DataTable("Borne")

        ' The number of borne columns is read from the entry at index 1 of Variables.ListAppli.
        ' With 3 the table gets B1, B2 and B3, and result rows for any other borne number have no
        ' column and are ignored.
        iNbBornes = Variables.ListAppli(1).Appli_Nb_Bornes_Used

        tbl.Columns.Add("Jour", GetType(String))

        For iNiveau = 1 To iNbBornes
            tbl.Columns.Add("B" & iNiveau.ToString, GetType(Integer))
        Next

        dtCourant = tsPeriodeStat.DateDebut

        While dtCourant <= tsPeriodeStat.DateFin

            row = tbl.NewRow

            row("Jour") = dtCourant.ToString("ddd d")

            If bdsDonnees.Tables("Bornes").Rows.Count > 0 Then
                For iNiveau = 1 To iNbBornes
                    ' GROUP BY gives at most one result row per borne and day, so only rowTbl(0)
                    ' is read. A missing pair gives 0.
                    rowTbl = bdsDonnees.Tables("Bornes").Select("Jour = '" & dtCourant.ToString("dd/MM/yy") & "' AND JournalResto_Borne = " & iNiveau)
                    If rowTbl.Length > 0 Then
                        row("B" & iNiveau.ToString) = rowTbl(0)("NbPassage")
                    Else
                        row("B" & iNiveau.ToString) = 0
                    End If
                Next
            Else
                For iNiveau = 1 To iNbBornes
                    row("B" & iNiveau.ToString) = 0
                Next
            End If

            tbl.Rows.Add(row)

            dtCourant = dtCourant.AddDays(1)

            If TraitementAnnule Then Exit Sub
        End While

        chartStat.DataSource = tbl
        chartStat.DataBind()

    End Sub

    ''' <summary>
    ''' Counts distinct passages per borne on the start day only and sums them into 5-minute slots
    ''' whose bounds come from InitDateHeureStat. A Borne column is added for each borne when it
    ''' first appears.
    ''' </summary>
    Private Sub StatBornesParHeures()
        Dim sSelect As String = String.Empty
        Dim bdsDonnees As New DataSet
        Dim tbl As DataTable
        Dim row As DataRow
        Dim rowTemp() As DataRow
        Dim sChamps As String

        ' Changemennt du curseur
        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        ' Réccupération des passages groupés par heure
        sSelect = " SELECT TSC_JournalResto.JournalResto_Borne, COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage, Journal_Date_Heure_Action"
        sSelect &= " FROM TSC_Journal "
        sSelect &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        sSelect &= " WHERE TSC_Journal.Journal_Passage_Ok "
        ' Only the date part of the period start is compared, so DateFin plays no role in this
        ' statistic.
        sSelect &= vbTab & "AND Date(TSC_Journal.Journal_Date_Heure_Action) = Date(" & ToDateBDD(tsPeriodeStat.DateDebut.ToString) & ") "
        sSelect &= vbTab & "AND TSC_Journal.Journal_Usage = " & optUsageStat.Valeur & " "
        If filtreStat.WhereValue.Length <> 0 Then
            sSelect &= " AND (" & filtreStat.WhereValue.Substring(4) ' substring pour ne pas prendre le AND en début de condition
            sSelect &= vbTab & vbTab & "OR (TSC_Journal.Jet_Id IS NOT Null AND "
        Else
            sSelect &= " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sSelect &= "   OR ("
        End If
        sSelect &= " TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & "))) "
        ' Grouping on the exact timestamp keeps one row per borne and instant, so NbPassage is a
        ' count per instant here. The 5-minute totals are built in memory below.
        sSelect &= " GROUP BY TSC_JournalResto.JournalResto_Borne, Journal_Date_Heure_Action "
        sSelect &= " ORDER BY Journal_Date_Heure_Action"


        If Not Variables.BDD.ExecuteSelect(sSelect, "Passage", bdsDonnees) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Gestion du Table pour le résultat
            tbl = New DataTable

            ' InitDateHeureStat replaces both values when the query returned rows. When it
            ' returned none, the loop never runs and the chart is not rebound.
            Dim dtActuel As Date = Now
            Dim dtMax As Date = Now

            tbl.Columns.Add("Heure", GetType(String))   ' On ajoute tout de suite la colonne Heure

            If bdsDonnees.Tables("Passage").Rows.Count > 0 Then

                ' Trouve l'heure max et min
                InitDateHeureStat(dtActuel, dtMax, bdsDonnees.Tables("Passage"))

                ' Création du résultat
                While dtActuel <= dtMax

                    ' On récupère les enregistrements de la période
                    rowTemp = bdsDonnees.Tables("Passage").Select("Journal_Date_Heure_Action >= " & ToDateBDD(dtActuel.AddMinutes(-5)) & " AND Journal_Date_Heure_Action < " & ToDateBDD(dtActuel))

                    ' Traitement des valeurs
                    row = tbl.NewRow

                    ' Each slot row is labelled with its end time. Through the filter above, it
                    ' holds passages from five minutes before dtActuel up to but not including
                    ' dtActuel, so the 11:30 row covers 11:25:00 to just before 11:30.
                    row("Heure") = dtActuel.ToShortTimeString

                    ' SiDbNull turns a still-empty cell into 0 before adding, so several instants
                    ' of the same borne in one slot accumulate. Borne 2 with 3 passages at 11:26
                    ' and 4 at 11:28 gives Borne2 = 7 in the 11:30 row.
                    For Each row2 As DataRow In rowTemp
                        ' Name de la colonne
                        sChamps = "Borne" & row2("JournalResto_Borne").ToString

                        ' On ajoute la colonne correspondant au poste
                        If Not tbl.Columns.Contains(sChamps) Then
                            ' Columns are created lazily in order of first appearance. Rows built
                            ' before a column existed keep DBNull in it, so a borne with no
                            ' passage in a slot shows as an empty cell rather than 0.
                            tbl.Columns.Add(sChamps, GetType(Integer))
                        End If

                        ' On ajoute le nb de Passage au total
                        row(sChamps) = SiDbNull(row(sChamps), RetourDbNull.Zero) + CInt(row2("NbPassage"))
                    Next

                    tbl.Rows.Add(row)

                    ' Ajout des 5 minute
                    dtActuel = dtActuel.AddMinutes(5)
                    ' Cancellation leaves before the chart is bound and also skips StopTraitement
                    ' and the cursor reset.
                    If TraitementAnnule Then Exit Sub
                End While

                chartStat.DataSource = tbl
                chartStat.DataBind()
            End If
        End If

        ' Retour du curseur
        StopTraitement()
        Cursor.Current = Affichage.Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Builds the same 5-minute slot table as StatBornesParHeures for the start day. It then turns
    ''' each nonzero count into a mean interval between passages for that borne and blanks values
    ''' above the spnStatEcrete threshold.
    ''' </summary>
    Private Sub StatMoyenne()
        Dim dDateDebut As Date
        Dim sSelect As String = String.Empty
        Dim bdsDonnees As New DataSet
        Dim dtActuel As Date
        Dim dtMax As Date
        Dim tbl As DataTable
        Dim row As DataRow
        Dim rowTemp() As DataRow
        Dim sChamps As String
        Dim dbPassageMoyen As Double

        ' Système de récultation des passages moyens est:
        ' On récupère le passage toutes les 5 minutes, on vérifie tous les posts.

        dDateDebut = tsPeriodeStat.DateDebut

        ' Changemennt du curseur
        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        ' Réccupération des passages groupés par heure
        sSelect = " SELECT TSC_JournalResto.JournalResto_Borne, COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS NbPassage, Journal_Date_Heure_Action"
        sSelect &= " FROM TSC_Journal "
        sSelect &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sSelect &= vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        sSelect &= " WHERE TSC_Journal.Journal_Passage_Ok "
        sSelect &= vbTab & "AND Date(TSC_Journal.Journal_Date_Heure_Action) = Date(" & ToDateBDD(tsPeriodeStat.DateDebut.ToString) & ") "
        sSelect &= vbTab & "AND TSC_Journal.Journal_Usage = " & optUsageStat.Valeur & " "
        If filtreStat.WhereValue.Length <> 0 Then
            sSelect &= " AND (" & filtreStat.WhereValue.Substring(4) ' substring pour ne pas prendre le AND en début de condition
            sSelect &= vbTab & vbTab & "OR (TSC_Journal.Jet_Id IS NOT Null AND "
        Else
            sSelect &= " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sSelect &= "   OR ("
        End If
        sSelect &= " TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & "))) "
        sSelect &= " GROUP BY TSC_JournalResto.JournalResto_Borne, Journal_Date_Heure_Action "
        sSelect &= " ORDER BY Journal_Date_Heure_Action"

        If Not Variables.BDD.ExecuteSelect(sSelect, "Passage", bdsDonnees) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Gestion du Table pour le résultat
            tbl = New DataTable
            ' InitDateHeureStat overwrites both values when rows exist. With no rows the table
            ' keeps only its Heure column and the chart is not rebound.
            dtActuel = Now
            dtMax = Now
            sChamps = ""

            tbl.Columns.Add("Heure", GetType(String))   ' On ajoute tout de suite la colonne Heure

            If bdsDonnees.Tables("Passage").Rows.Count > 0 Then

                ' Trouve l'heure max et min
                InitDateHeureStat(dtActuel, dtMax, bdsDonnees.Tables("Passage"))

                ' Création du résultat
                While dtActuel <= dtMax

                    ' On récupère les enregistrements de la période
                    rowTemp = bdsDonnees.Tables("Passage").Select("Journal_Date_Heure_Action >= " & ToDateBDD(dtActuel.AddMinutes(-5)) & " AND Journal_Date_Heure_Action < " & ToDateBDD(dtActuel), "Journal_Date_Heure_Action")

                    ' Traitement des valeurs
                    row = tbl.NewRow

                    row("Heure") = dtActuel.ToShortTimeString

                    For Each row2 As DataRow In rowTemp
                        ' Name de la colonne
                        sChamps = "Borne" & row2("JournalResto_Borne").ToString

                        ' On ajoute la colonne correspondant au poste
                        If Not tbl.Columns.Contains(sChamps) Then
                            ' The columns are Double because the summed counts are replaced by the
                            ' quotient computed below.
                            tbl.Columns.Add(sChamps, GetType(Double))
                        End If

                        ' On ajoute le nb de Passage au total
                        row(sChamps) = SiDbNull(row(sChamps), RetourDbNull.Zero) + CInt(row2("NbPassage"))
                    Next

                    ' On ajoute le Nb Max de Passage pour la tranche d'heure
                    For Each col As DataColumn In tbl.Columns
                        ' Only the current row is converted. Cells still at DBNull, meaning the
                        ' borne was silent in this slot, are skipped, and the zero test keeps the
                        ' division from running on 0.
                        If col.ColumnName.StartsWith("Borne") Then
                            If Not IsDBNull(row(col.ColumnName)) Then
                                If row(col.ColumnName) <> 0 Then
                                    ' 300 is the number of seconds in the 5-minute slot, so the
                                    ' result is the mean number of seconds per passage. For
                                    ' example, 20 passages give 15.
                                    dbPassageMoyen = 300 / row(col.ColumnName)
                                    ' A value above spnStatEcrete.Value becomes DBNull and drops
                                    ' out of the chart. With a threshold of 60, 4 passages give 75
                                    ' and are blanked, while 5 passages give exactly 60 and are
                                    ' kept.
                                    row(col.ColumnName) = IIf(dbPassageMoyen <= spnStatEcrete.Value, dbPassageMoyen, DBNull.Value)
                                End If
                            End If
                        End If
                    Next

                    tbl.Rows.Add(row)

                    ' Ajout des 5 minute
                    dtActuel = dtActuel.AddMinutes(5)

                    ' Cancellation leaves before binding and skips StopTraitement and the cursor
                    ' reset.
                    If TraitementAnnule Then Exit Sub
                End While

                chartStat.DataSource = tbl
                chartStat.DataBind()
            End If
        End If

        ' Retour du curseur
        StopTraitement()
        Cursor.Current = Affichage.Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Counts, per day of the period, the distinct journal serials whose Journal_Anomalie has the
    ''' bit of the 8192 mask set. The result is one row per day with an Oublis column.
    ''' </summary>
    Private Sub StatOublisCartes()
        Dim dDateDebut As Date
        Dim dDateFin As Date
        Dim bdsDonnees As New DataSet
        Dim tbl As DataTable
        Dim sSelect As String = String.Empty
        Dim row As DataRow
        Dim tblRow() As DataRow
        Dim dtCourant As Date

        ' Uses the same bounds as the other daily routines: the first day of the start month
        ' through the end date at 23:59:59.
        dDateDebut = New Date(tsPeriodeStat.DateDebut.Year, tsPeriodeStat.DateDebut.Month, 1, 0, 0, 0)
        dDateFin = New Date(tsPeriodeStat.DateFin.Year, tsPeriodeStat.DateFin.Month, tsPeriodeStat.DateFin.Day, 23, 59, 59)

        ' Changemennt du curseur
        Cursor.Current = Affichage.Curseur(Curseurs.Attente)

        sSelect = " SELECT COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) As NbPassage, TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour "
        sSelect &= "FROM TSC_Journal "
        sSelect &= "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        ' The INNER JOIN on TSF_Hote keeps only journal rows linked to a host, which is why the
        ' establishment filter here has no Jet branch.
        sSelect &= "INNER JOIN TSF_Hote ON TSC_Journal.Hote_ID = TSF_Hote.Hote_ID "
        sSelect &= "WHERE TSC_Journal.Journal_Passage_Ok "
        sSelect &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(dDateDebut.ToString) & " "
        sSelect &= "AND TSC_Journal.Journal_Date_Heure_Action <= " & ToDateBDD(dDateFin.ToString) & " "
        sSelect &= "AND TSC_Journal.Journal_Usage = " & optUsageStat.Valeur & " "
        sSelect &= "AND TSC_Journal.Journal_Anomalie > 0 "
        ' The bitwise AND with the mask equals the mask only when that bit is set, whatever other
        ' bits Journal_Anomalie holds. The > 0 test above already rules out zero.
        sSelect &= "AND (TSC_Journal.Journal_Anomalie & " & 8192.0 & " = " & 8192.0 & ") "
        ' Unlike the other routines, this one appends the filter text whole, leading AND included,
        ' because no parenthesis is opened before it.
        If filtreStat.WhereValue.Length <> 0 Then
            sSelect &= filtreStat.WhereValue
        Else
            sSelect &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        ' Grouping by day alone yields at most one result row per day, so the lookup below reads
        ' only tblRow(0).
        sSelect &= "GROUP BY Jour "

        ' Execution du Select
        If Not Variables.BDD.ExecuteSelect(sSelect, "OubliCarte", bdsDonnees) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If TraitementAnnule Then Exit Sub

            ' Génération d'un table
            tbl = New DataTable("OubliCarte")

            tbl.Columns.Add("Jour", GetType(String))
            tbl.Columns.Add("Oublis", GetType(Integer))

            ' Parcours des jours pour construction du tableau
            dtCourant = tsPeriodeStat.DateDebut

            While dtCourant <= tsPeriodeStat.DateFin

                row = tbl.NewRow

                row("Jour") = dtCourant.ToString("ddd d")

                ' When the query returned no rows, every day gets 0 without a lookup.
                If bdsDonnees.Tables("OubliCarte").Rows.Count > 0 Then

                    ' The day is matched as dd/MM/yy text against the Jour column produced by
                    ' TO_CHAR in the query.
                    tblRow = bdsDonnees.Tables("OubliCarte").Select("Jour = '" & dtCourant.ToString("dd/MM/yy") & "'")

                    If tblRow.Length > 0 Then
                        row("Oublis") = tblRow(0)("NbPassage")
                    Else
                        row("Oublis") = 0
                    End If
                Else
                    row("Oublis") = 0
                End If

                tbl.Rows.Add(row)

                dtCourant = dtCourant.AddDays(1)

                If TraitementAnnule Then Exit Sub
            End While

            ' Génération du graph
            chartStat.DataSource = tbl
            ' Binding happens only after every day of the period has been added, so a cancelled
            ' run never shows a partial table.
            chartStat.DataBind()
        End If

        ' Retour du curseur
        StopTraitement()
        Cursor.Current = Affichage.Curseur(Curseurs.Defaut)
    End Sub

#End Region

#End Region
End Class
