' Builds the report datasets for this form by composing PostgreSQL queries from the edition
' controls and running them through BDD.ExecuteSelect. EditionDetailMois counts passages per host
' and day for the month that contains tsPeriodeEdition.DateDebut, then hands the result to
' CompleterDataSetDetailMois to add the missing days. EditionRecapitulatifAnnuel counts passages
' and sums debits per usage, per host type or group, and per month over the school year.
' CompleterJoursVides adds zero-count rows so that every day and usage pair in a range is present.
' Both queries apply the same usage, disposable-card and establishment filters, and each returns
' Nothing when the query fails.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports Infragistics.Win
Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region "Variables"
#End Region

#Region "Déclaration des sous-programmes"
    ''' <summary>
    ''' For every day from dtDebut to dtFin inclusive and every usage code, adds a row with
    ''' NbPassage 0 when the first table has no row for that usage and day. The table passed in is
    ''' changed in place, and the function returns True on every path.
    ''' </summary>
    Private Function CompleterJoursVides(ByVal dtDebut As Date, _
                                         ByVal dtFin As Date, _
                                         ByVal lstUsages As String, _
                                         ByRef dsEdition As DataSet) As Boolean
        Dim dtJourPassage As Date = dtDebut
        Dim rowJourVide As DataRow
        Dim drRowsUsages() As DataRow
        Dim TSHoteElecom As String
        Dim TSBorne As String
        Dim JournalUsages() As String
        Dim LstUsage As ValueList
        Dim i As Integer
        Dim JournalUsage As String


        ' Déterminer la liste des usages
        If lstUsages.Length = 0 Then
            LstUsage = Liste.ListeUsage(Appli.TC)

            For i = 0 To LstUsage.ValueListItems.Count - 1
                If lstUsages.Length > 0 Then
                    lstUsages &= ","
                End If
                lstUsages &= LstUsage.ValueListItems(i).DataValue
            Next
        End If

        ' Each code goes unquoted into the Select filter below, so every element of the list must
        ' be numeric.
        JournalUsages = lstUsages.Split(","c)

        ' Déterminer le type du TS
        TSHoteElecom = Convert.ToTxtBDD(rmTypeHote.GetString(CStr(0)))
        TSBorne = "1"

        ' Déterminer une ligne existante 
        If dsEdition.Tables(0).Rows.Count > 0 Then
            TSHoteElecom = dsEdition.Tables(0).Rows(0)("Hote_Elecom")
            TSBorne = dsEdition.Tables(0).Rows(0)("JournalResto_Borne")
        End If

        ' dtJourPassage keeps the time of day of dtDebut. With a three-day range and usages "1,2",
        ' six day and usage pairs are checked, and a row is added only for the pairs that are
        ' missing.
        While dtJourPassage <= dtFin
            For Each JournalUsage In JournalUsages
                ' A match depends on Convert.ToDateBDD producing a literal that DataTable.Select
                ' treats as equal to the JourPassage value.
                drRowsUsages = dsEdition.Tables(0).Select("Journal_Usage = " _
                                    & JournalUsage & _
                                    " AND JourPassage = " _
                         & Convert.ToDateBDD(dtJourPassage))

                ' Créer une ligne si elle n'existe pas
                If drRowsUsages.Length = 0 Then
                    rowJourVide = dsEdition.Tables(0).NewRow
                    ' The label is the rmUsage resource string keyed by the usage code.
                    rowJourVide("Journal_Usage_Lib") = rmUsage.GetString(JournalUsage)
                    rowJourVide("Journal_Usage") = JournalUsage
                    rowJourVide("Hote_EleCom") = TSHoteElecom
                    rowJourVide("JournalResto_Borne") = TSBorne
                    rowJourVide("JourPassage") = dtJourPassage
                    rowJourVide("NbPassage") = 0
                    dsEdition.Tables(0).Rows.Add(rowJourVide)
                End If
            Next

            dtJourPassage = dtJourPassage.AddDays(1)
        End While

        Return True
    End Function
#End Region

#Region "EditionDetailMois"
    ''' <summary>
    ''' Returns Nothing when the query fails. Otherwise it returns the query result with the empty
    ''' days of the month added by CompleterDataSetDetailMois.
    ''' </summary>
    Private Function EditionDetailMois() As DataSet
        Dim SQL As String = String.Empty
        Dim dsDetailMois As New DataSet
        Dim dtDebutMois, dtFinMois As Date
        Dim NomFichierXML As String

        ' The month runs from day 1 at 00:00:00 to the last day at 23:59:59. DaysInMonth accounts
        ' for leap years, so a DateDebut in a 30-day month gives day 30 as the end.
        dtDebutMois = New Date(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month, 1, 0, 0, 0)
        dtFinMois = New Date(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month, _
                                 Date.DaysInMonth(tsPeriodeEdition.DateDebut.Year, tsPeriodeEdition.DateDebut.Month), _
                                 23, _
                                 59, _
                                 59)
        NomFichierXML = EditionDir & "\" & CStr(cstEdition.ResultatDetailMois) & ".xml"

        ' Choix des colonnes à afficher
        SQL = "SELECT "
        ' Rows without Jet_Cj are labelled by Hote_EleCom through rmTypeHote. Any row that has a
        ' Jet_Cj gets the CarteJetable label, whatever its Hote_EleCom.
        SQL += "	CASE "
        SQL += "		WHEN Hote_EleCom = " & TypeHote.NonIdentifie & " AND Jet_Cj Is Null THEN '" & rmTypeHote.GetString(CStr(TypeHote.NonIdentifie)) & "' "
        SQL += "		WHEN Hote_EleCom = " & TypeHote.IdentifieNonRenseigne & " AND Jet_Cj Is Null THEN '" & rmTypeHote.GetString(CStr(TypeHote.IdentifieNonRenseigne)) & "' "
        SQL += "		WHEN Hote_EleCom = " & TypeHote.PortableInconnu & " AND Jet_Cj Is Null THEN '" & rmTypeHote.GetString(CStr(TypeHote.PortableInconnu)) & "' "
        SQL += "   WHEN Hote_EleCom = " & TypeHote.CarteJetable & " AND Jet_Cj Is Null THEN '" & rmTypeHote.GetString(CStr(TypeHote.CarteJetable)) & "' "
        SQL += "		WHEN Jet_Cj Is Not Null THEN '" & rmTypeHote.GetString(CStr(TypeHote.CarteJetable)) & "' "

        SQL += "	END AS Hote_EleCom, "

        SQL += "	CASE "
        ' The numeric id follows the same rule as the label above, and the final ORDER BY sorts on
        ' it.
        SQL += "		WHEN Jet_Cj Is Null THEN Hote_EleCom"
        SQL += "		WHEN Jet_Cj Is Not Null THEN " & TypeHote.CarteJetable
        SQL += "	END AS Hote_Elecom_Id, "

        SQL += "TSC_Journal.Hote_ID, TSC_Journal.Jet_Id, "
        ' The day is the action date truncated to the day, and it falls back to the first day of
        ' the month when the action date is null.
        SQL += "COALESCE ( DATE_TRUNC('day', date(TSC_Journal.Journal_Date_Heure_Action)), "
        SQL += " DATE_TRUNC('day', date(" & Convert.ToDateBDD(dtDebutMois.ToString) & ") ) ) as Jour, "

        ' Le CASE empêche le comptage des cartes Jetables
        SQL += "CASE (COUNT(DISTINCT TSC_Journal.Journal_Num_Serie))"
        SQL += "WHEN NULL THEN 0 "
        ' The value kept is the number of distinct Journal_Num_Serie values in each group.
        SQL += "ELSE COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) "
        SQL += "END AS NbPassage, "

        ' Rows without a host take their name from the card number, 'Carte Jetable n°' followed by
        ' Jet_Cj, and the first-name column receives the card number as text.
        SQL += " CASE TSC_Journal.Hote_Id IS Null "
        SQL += "   WHEN False THEN TSF_Hote.Hote_EleNom "
        SQL += "   WHEN True  THEN 'Carte Jetable n°' || Jet_Cj "
        SQL += " END AS Hote_Elenom, "

        SQL += " CASE TSC_Journal.Hote_Id IS Null "
        SQL += "   WHEN False THEN TSF_Hote.Hote_ElePre "
        SQL += "   WHEN True  THEN TSF_Jet.Jet_Cj::text "
        SQL += " END AS Hote_ElePre, "

        SQL += "	CASE "
        ' The mode label comes from rmMode for Menu, Libre and Hybride, and rows with a card get
        ' the card label instead.
        SQL += "		WHEN TSC_Journal.Journal_Mode = " & ModeChoix.Menu & " AND Jet_Cj Is Null THEN '" & rmMode.GetString(CStr(ModeChoix.Menu)) & "' "
        SQL += "		WHEN TSC_Journal.Journal_Mode = " & ModeChoix.Libre & " AND Jet_Cj Is Null  THEN '" & rmMode.GetString(CStr(ModeChoix.Libre)) & "' "
        SQL += "		WHEN TSC_Journal.Journal_Mode = " & ModeChoix.Hybride & " AND Jet_Cj Is Null  THEN '" & rmMode.GetString(CStr(ModeChoix.Hybride)) & "' "
        SQL += "		WHEN Jet_Cj Is Not Null THEN '" & rmTypeHote.GetString(CStr(TypeHote.CarteJetable)) & "' "
        SQL += "	END AS Hote_Mode, "

        ' Every row comes out of the query with NoLigne equal to 0.
        SQL += " 0 AS NoLigne "

        ' From 
        SQL += "FROM TSC_Journal "

        ' Hote info
        SQL += " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        ' TSC_JournalResto
        SQL += " LEFT JOIN TSC_JournalResto ON (TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id) "

        ' TSF_Jet
        SQL += " LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        ' Left joins keep journal rows that have no host or no card. TSF_JetDistrib supplies the
        ' establishment of card rows for the authorisation filter.
        SQL += " LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "

        ' Jointure histo
        filterDetailMois.CompleteJointureHisto(SQL)

        ' Le passage doit être OK
        SQL += "WHERE TSC_Journal.Journal_Passage_Ok "

        ' uniquement les insertions
        SQL += " AND TSC_Journal.Journal_Acte = " & Acte.Insertion

        ' Filtre USAGE
        If Me.EditionUsage.Valeur.Length > 0 Then
            ' EditionUsage.Valeur is inserted as-is into an IN list, so it must be a
            ' comma-separated list of codes. An empty value leaves all usages in.
            SQL += " AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        End If

        ' Passages du mois, du premier au dernier jour
        SQL += " AND "
        SQL += "("
        SQL += " ( "
        ' Both bounds are inclusive, which covers the whole month down to its last second.
        SQL += "  TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtDebutMois.ToString) & " "
        SQL += "  AND TSC_Journal.Journal_Date_Heure_Action <= " & Convert.ToDateBDD(dtFinMois.ToString)
        SQL += " ) "
        SQL += ") "

        ' Filtrage sur les plages 
        If Not filterDetailMois.WhereValue.Length = 0 Then
            ' The range filter applies only to rows without a card. Rows with a Jet_Id pass
            ' whatever the range.
            SQL += " AND (TSC_Journal.Jet_Id Is NOT Null OR (" & filterDetailMois.WhereValue & "))"
        End If

        ' Tous les CJ ou pas tous
        If Not chkEditionInclureCJ.Checked Then
            ' When the box is unchecked, every disposable-card row is dropped.
            SQL += " AND TSC_Journal.Jet_Id IS Null "
        End If

        ' Restriction des autorisations
        If cboEditionEtab.Value <> CInt(0) Then
            ' A chosen establishment matches either the host's establishment or the card
            ' distributor's establishment. The value 0 widens the filter to every establishment
            ' returned by Autorisation.GetListEtab.
            SQL &= " AND (   TSF_Hote.Etab_Id       = " & cboEditionEtab.Value
            SQL &= "      OR TSF_JetDistrib.Etab_Id = " & cboEditionEtab.Value & ") "
        Else
            SQL &= " AND (   TSF_Hote.Etab_Id       IN (" & Autorisation.GetListEtab & ") "
            SQL &= "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")) "
        End If

        ' GROUP BY
        SQL += "GROUP BY Hote_EleCom, Hote_EleCom_ID, Jour, TSC_Journal.Hote_ID, Hote_elenom, Hote_elePre, Journal_Mode, Jet_Cj, TSC_Journal.Jet_Id "

        ' ORDER BY
        SQL += "ORDER BY Hote_EleCom_ID, Hote_elenom, Hote_elePre, Jour"

        ' A failed query returns Nothing, and the completion step is skipped.
        If Not BDD.ExecuteSelect(SQL, "DetailMois", dsDetailMois) Then
            Return Nothing
        End If

        ' pour completer data set avec les jours vides
        dsDetailMois = CompleterDataSetDetailMois(dsDetailMois, dtDebutMois)

        ' retourner le datasource
        Return dsDetailMois
    End Function

#End Region

#Region "Edition Recapitulatif Annuel"
    ''' <summary>
    ''' Sums passages and debits per usage, per month, and per host type or group over the school
    ''' year that contains tsPeriodeEdition.DateDebut. Returns Nothing when the query fails.
    ''' </summary>
    Private Function EditionRecapitulatifAnnuel() As DataSet
        Dim SQL As String = String.Empty
        Dim dsRecapAnnul As New DataSet
        Dim Selection_Groupe As Boolean
        Dim dtDebutAnnee, dtFinAnnee As Date
        Dim NomFichierEditionXML As String
        Dim uneValeur As Integer
        Dim triSelectionne As Tri


        ' determiner si selection par groupe est sélectionnée
        Selection_Groupe = False
        ' Only Tri.Usage_Groupe switches the second column to host groups; every other sort keeps
        ' the host type.
        triSelectionne = CType(triRecapMois.DataValue, Tri)
        If triSelectionne = Tri.Usage_Groupe Then
            Selection_Groupe = True
        Else
            Selection_Groupe = False
        End If

        NomFichierEditionXML = EditionDir & "\" & CStr(cstEdition.RecapitulatifAnnee) & ".xml"

        ' la requete SQL
        ' --------------
        ' select. le nom du type d'usage passé par resources
        SQL = "SELECT "

        SQL += "	CASE TSC_Journal.Journal_Usage "
        ' The CASE has one branch per value of the Usage enum. A journal usage code outside the
        ' enum gets a null label.
        For Each uneValeur In System.Enum.GetValues(GetType(Usage))
            SQL += "		WHEN " & uneValeur & " THEN '" & rmUsage.GetString(CStr(uneValeur)) & "' "
        Next
        SQL += "END AS Journal_Usage_Lib, "

        ' sélection de l'usage
        SQL += " Journal_Usage, "

        ' la deuxieme colonne dépend de la sélection choisie pour le tri
        If Selection_Groupe Then
            ' Hosts that belong to no group get id 0 and the label '* Aucun groupe *'.
            SQL += "   COALESCE(TSF_Groupe.Groupe_Id, 0) as Hote_Elecom_Id, COALESCE(TSF_Groupe.Groupe_Lib, '* Aucun groupe *') as Hote_Elecom, "
        Else
            ' le type d'hôte
            SQL += "	CASE COALESCE(TSF_Hote.Hote_Elecom, " & TypeHote.PortableInconnu & ") "
            SQL += "		WHEN " & TypeHote.NonIdentifie & " THEN '" & rmTypeHote.GetString(CStr(TypeHote.NonIdentifie)) & "' "
            SQL += "		WHEN " & TypeHote.IdentifieNonRenseigne & " THEN '" & rmTypeHote.GetString(CStr(TypeHote.IdentifieNonRenseigne)) & "' "
            SQL += "		WHEN " & TypeHote.PortableInconnu & " THEN '" & rmTypeHote.GetString(CStr(TypeHote.PortableInconnu)) & "' "
            SQL += "		WHEN " & TypeHote.CarteJetable & " THEN '" & rmTypeHote.GetString(CStr(TypeHote.CarteJetable)) & "' "
            SQL += "	END AS Hote_Elecom, "

            SQL += "	COALESCE(TSF_Hote.Hote_EleCom, " & TypeHote.PortableInconnu & ") AS Hote_Elecom_Id, "
        End If

        ' le nombre de passage par usage et par mois 
        ' le mois de l'annee scolaire , sert à l'affectation de la case en XLS
        SQL += " COUNT( TSC_Journal.Journal_Num_Serie) AS NbPassage, "

        ' le montant débité
        SQL += " SUM( TSC_Journal.Journal_Mnt_Debit) AS MntDebit, "
        ' Mois is the month number from 1 to 12, which places the value in its cell of the
        ' spreadsheet.
        SQL += " TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'MM')::int4 AS Mois "

        ' From
        SQL += "FROM TSC_Journal "
        ' The inner join keeps only journal rows that have a TSC_JournalResto row, whereas the
        ' monthly detail uses a left join.
        SQL += "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        SQL += "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "


        ' Si sélection par groupe
        If Selection_Groupe Then
            SQL += "	LEFT JOIN TSF_GroupeHote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id "
            SQL += "	LEFT JOIN TSF_Groupe ON TSF_GroupeHote.Groupe_Id = TSF_Groupe.Groupe_Id "
        End If

        ' TSF_Jet
        SQL += " LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        SQL += " LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "

        ' Jointure pour filtrage
        filterRecapMois.CompleteJointureHisto(SQL)

        ' Le passage doit être OK
        SQL += "WHERE TSC_Journal.Journal_Passage_Ok "

        ' Déterminer l'année scolaire en cours
        If tsPeriodeEdition.DateDebut.Month >= CDbl(ListParametre("MoisDebutAnneeSco").Parametre_Valeur) Then
            ' The school year starts on the first day of the MoisDebutAnneeSco month. With that
            ' parameter at 9, a DateDebut in month 10 starts the year in month 9 of the same year,
            ' while month 3 starts it in month 9 of the previous year.
            dtDebutAnnee = New Date(tsPeriodeEdition.DateDebut.Year, _
                                        ListParametre("MoisDebutAnneeSco").Parametre_Valeur, _
                                        1, _
                                        0, 0, 0)

        Else
            dtDebutAnnee = New Date(CDate(tsPeriodeEdition.DateDebut).AddYears(-1).Year, _
                                        ListParametre("MoisDebutAnneeSco").Parametre_Valeur, _
                                        1, _
                                        0, 0, 0)

        End If

        ' The end is one second before the same day one year later, so the inclusive bound covers
        ' exactly twelve months.
        dtFinAnnee = dtDebutAnnee.AddYears(+1).AddSeconds(-1)

        ' Filtre des insertions d'une année
        If chkEditionInclureCafet.Checked Then
            ' Checking the box adds Rechargement acts to the Insertion acts, which also adds their
            ' amounts to MntDebit.
            SQL += " AND TSC_Journal.Journal_Acte IN (" & Acte.Insertion & "," & Acte.Rechargement & ")"
        Else
            SQL += " AND TSC_Journal.Journal_Acte = " & Acte.Insertion & " "
        End If

        ' début et fin de l'année scolaire
        SQL += "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtDebutAnnee.ToString) & " "
        SQL += "	AND TSC_Journal.Journal_Date_Heure_Action <= " & Convert.ToDateBDD(dtFinAnnee.ToString) & " "

        ' Filtre USAGE
        If Me.EditionUsage.Valeur.Length > 0 Then
            SQL += " AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        End If

        ' Filtrage sur les distributeurs
        If Not filterRecapMois.WhereValue.Length = 0 Then
            SQL += " AND (TSC_Journal.Jet_Id Is NOT Null OR (" & filterRecapMois.WhereValue & "))"
        End If

        ' Filtrage sur les journal_borne 
        If Not filterRecapMois.WhereValueByBorneNum.Length = 0 Then
            ' The borne filter is inserted as an IN list built by filterRecapMois.
            SQL += " AND JournalResto_Borne IN (" & filterRecapMois.WhereValueByBorneNum & ")"
        End If

        ' Tous les CJ ou pas tous
        If Not chkEditionInclureCJ.Checked Then
            SQL += " AND TSC_Journal.Jet_Id Is Null "
        End If

        ' Restriction des autorisations
        If cboEditionEtab.Value <> CInt(0) Then
            SQL &= " AND (   TSF_Hote.Etab_Id       = " & cboEditionEtab.Value
            SQL &= "      OR TSF_JetDistrib.Etab_Id = " & cboEditionEtab.Value & ") "
        Else
            SQL &= " AND (   TSF_Hote.Etab_Id       IN (" & Autorisation.GetListEtab & ") "
            SQL &= "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")) "
        End If

        ' GROUPE BY
        If Selection_Groupe Then
            ' The grouping uses the month text, which matches the Mois column, so each usage and
            ' group pair gives one row per month with passages.
            SQL += "GROUP BY TSC_Journal.Journal_Usage, Journal_Usage_Lib, TSF_Groupe.Groupe_Id, TSF_Groupe.Groupe_Lib, "
            SQL += "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'MM') "
            SQL += "ORDER BY TSC_Journal.Journal_Usage, TSF_Groupe.Groupe_Lib "
        Else
            SQL += "GROUP BY TSC_Journal.Journal_Usage, Journal_Usage_Lib, TSF_Hote.Hote_Elecom, "
            SQL += "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'MM') "
            SQL += "ORDER BY TSC_Journal.Journal_Usage, TSF_Hote.Hote_Elecom "
        End If

        ' Lancer la requete SQL
        If Not BDD.ExecuteSelect(SQL, _
                                 "RecapitulatifAnnuel", _
                                 dsRecapAnnul) Then
            ' A failed query returns Nothing, and the caller must check for it.
            Return Nothing
        End If

        ' Retourner le DataSet
        Return dsRecapAnnul

    End Function
#End Region

End Class
