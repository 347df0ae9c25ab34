' Part of the cafeteria form that turns the edition tab's filter controls into SQL text, runs it
' with BDD.ExecuteSelect and hands back DataSets for reports, and also prepares the synthesis,
' absences and article tabs. The report queries all read the same shared controls: the period
' picker dtEditionPeriode, the usage checklist chkEditionUsage, the till grid grdEditionCaisse and
' a per-tab filter control. Each tab loader sets its filter control's Appli and Fichier and fills
' its lists before those controls are read. The article tab fills the shared ListTva and
' ListFamille value lists, and the article printout goes through an XML file that the report form
' then reads.
Option Strict Off

Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Conversion

Partial Public Class frmCafet
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Top-level article families. SelectListeArticleFamille replaces this list on each call and
    ''' adds a blank entry at the end.
    ''' </summary>
    Private ListFamille As Infragistics.Win.ValueList
    ''' <summary>
    ''' VAT rates with a blank entry, rebuilt by SelectListeTva each time the article tab loads.
    ''' </summary>
    Private ListTva As Infragistics.Win.ValueList


#Region "Edition d'article consommés"
    ''' <summary>
    ''' Récupération des données à éditer
    ''' </summary>
    '''
    Private Function EditionArticleConsomme() As DataSet
        ' Stays Nothing if the query fails, and the caller then gets Nothing back.
        Dim dsEditionArticle As DataSet = Nothing
        Dim strRequete As String
        Dim strListArticle As String
        Dim strListBorne As String
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowsEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim eUsage As [Global].Usage

        ' Builds a comma-separated list of the Article_Id of every checked grid row, for example
        ' "4,9,12". It stays empty when nothing is checked, and the family combos then drive the
        ' filter instead.
        strListArticle = ""
        rowsEnum = grdEditionArticle.Rows.GetEnumerator
        While rowsEnum.MoveNext
            row = rowsEnum.Current
            If grdEditionArticle.RowChecked(row) Then
                If Not strListArticle.Equals(String.Empty) Then
                    strListArticle = strListArticle & ","
                End If
                strListArticle = strListArticle & row.Cells("Article_Id").Text
            End If
        End While

        ' Journal rows may belong either to a host or to a disposable card, and both tables are
        ' left-joined. COALESCE takes the host value when there is one and otherwise the card
        ' value, so a card row shows "Carte Jetable " followed by its user in the name column.
        strRequete = "SELECT COALESCE(TSF_Hote.Hote_Id, TSF_Jet.Jet_Id) AS Hote_Id,"
        strRequete &= "	COALESCE(TSF_Hote.Hote_Elenom, 'Carte Jetable ' || TSF_Jet.Jet_Utilisateur) AS Hote_Elenom,"
        strRequete &= "	COALESCE(TSF_Hote.Hote_Elepre, '') AS Hote_Elepre, TSF_Division.Division_Divcod, "
        strRequete &= "	COALESCE(TSF_Hote.Hote_Carte, TSF_Jet.Jet_CJ) AS Hote_Carte,"
        ' The timestamp is cast to a date so that the grouping below counts articles per calendar
        ' day rather than per timestamp.
        strRequete &= "   Journal_Date_Heure_Action::date as JourPassage,"
        strRequete &= "	CASE TSF_Hote.Hote_Mode "
        ' Each Mode value goes into the SQL as its number, paired with its label from the rmMode
        ' resources, so the label is resolved in the query. A mode outside these three gives a
        ' NULL label.
        strRequete &= "		WHEN " & [Global].Mode.Enfant & " THEN '" & rmMode.GetString([Global].Mode.Enfant) & "' "
        strRequete &= "		WHEN " & [Global].Mode.Stagiaire & " THEN '" & rmMode.GetString([Global].Mode.Stagiaire) & "' "
        strRequete &= "		WHEN " & [Global].Mode.Commensal & " THEN '" & rmMode.GetString([Global].Mode.Commensal) & "' "
        strRequete &= "	END AS Hote_Mode_Lib, "
        strRequete &= "	CASE TSC_Journal.Journal_Usage "
        ' Adds one WHEN branch for every value of the Usage enum, so a new enum member gets a
        ' label without editing the query. The label comes from rmUsage.GetObject.
        For Each eUsage In [Enum].GetValues(GetType(Usage))
            strRequete &= "		WHEN " & eUsage & " THEN '" & rmUsage.GetObject(eUsage) & "' "
        Next
        strRequete &= "	END AS Journal_Usage_Lib, "
        strRequete &= "	Journal_Usage, "
        strRequete &= "	Regime_Lib,"
        ' Card rows have no host, so they take the CarteJetable code and the 'CJ' abbreviation
        ' below.
        strRequete &= "	COALESCE(Hote_Elecom," & [Global].Commensalite.CarteJetable & ") As Hote_Elecom,"
        strRequete &= "	CASE COALESCE(TSF_Hote.Hote_EleCom, " & [Global].Commensalite.CarteJetable & ") "
        strRequete &= "		WHEN " & [Global].Commensalite.Eleve & " THEN 'Elv.' "
        strRequete &= "		WHEN " & [Global].Commensalite.Commensal & " THEN 'Com.' "
        strRequete &= "		WHEN " & [Global].Commensalite.Staff & " THEN 'Stg.' "
        strRequete &= "		WHEN " & [Global].Commensalite.CarteJetable & " THEN 'CJ' "
        strRequete &= "	END AS Hote_EleCom_Lib, "
        strRequete &= "   CFT_Article.Article_Id, Coalesce(Conso_Article,'-Sans Article (Manuel)-') As Article_Lib, COALESCE(Famille_Lib, '') AS Famille_Lib, "
        ' Counts journal lines per host, day, usage and article. A journal line with no
        ' consumption row is still counted, under the manual label.
        strRequete &= "   Count(Coalesce(Conso_Article,'-Sans Article (Manuel)-')) As NbArticle "
        strRequete &= " FROM TSC_Journal "
        strRequete &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        strRequete &= "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strRequete &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strRequete &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        strRequete &= "	LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
        strRequete &= "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        strRequete &= "   LEFT JOIN CFT_Conso ON TSC_Journal.Journal_Id = CFT_Conso.Journal_Id "
        strRequete &= "   LEFT JOIN CFT_Article ON CFT_Conso.Article_Id = CFT_Article.Article_Id"
        strRequete &= "   LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id"
        strRequete &= " WHERE TSC_Journal.Journal_Passage_Ok"
        strRequete &= "	AND TSC_Journal.Journal_Acte = " & ActionResto.Restauration
        ' The range runs from midnight of the start date up to, but not including, the day after
        ' the end date, so the whole last day is included. Example: 1 to 31 March gives >= 1 March
        ' and < 1 April.
        strRequete &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtEditionPeriode.DateDebut.ToShortDateString) & " "
        strRequete &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(dtEditionPeriode.DateFin.AddDays(1).ToShortDateString) & " "

        ' A checked article list takes priority over the family combos. With both combos set, the
        ' filter is on the exact subfamily and its parent. With only the family set, it matches
        ' every subfamily of that family. A subfamily chosen without a family adds no filter.
        If strListArticle.Equals(String.Empty) Then
            If Not cboEditionFamille.Text.Equals(String.Empty) AndAlso Not cboEditionSousFamille.Text.Equals(String.Empty) Then
                strRequete &= " AND CFT_Famille.Famille_Id = " & cboEditionSousFamille.Value
                strRequete &= " AND CFT_Famille.Famille_Famille_Id = " & cboEditionFamille.Value
            ElseIf Not cboEditionFamille.Text.Equals(String.Empty) AndAlso cboEditionSousFamille.Text.Equals(String.Empty) Then
                strRequete &= " AND CFT_Famille.Famille_Famille_Id = " & cboEditionFamille.Value
            End If
        Else
            strRequete &= " AND CFT_Conso.Article_Id In (" & strListArticle & ")"
        End If

        ' Valeur returns the selection as a comma-separated list. An empty string means no till
        ' filter, and the same applies to the usage list below.
        strListBorne = grdEditionCaisse.Valeur
        If Not strListBorne.Equals(String.Empty) Then strRequete &= " AND JournalResto_Borne In (" & strListBorne & ")"
        strListBorne = chkEditionUsage.Valeur
        If Not strListBorne.Equals(String.Empty) Then strRequete &= " AND Journal_Usage IN (" & strListBorne & ") "

        ' A checked custom filter supplies its own WHERE fragment in place of the establishment
        ' restriction. Otherwise a row is kept when either its host or its card's distributor
        ' belongs to an authorised establishment.
        If filterEditionArticle.Checked Then
            strRequete &= filterEditionArticle.WhereValue
        Else
            strRequete &= " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "                'ajout 1.1.8
            strRequete &= " OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & ")) "                'ajout 1.1.8
        End If

        ' Every column that is not aggregated in the SELECT has to appear here, including the card
        ' columns and the date cast, or the query is rejected.
        strRequete &= " GROUP BY TSF_Hote.Hote_Id, TSF_Jet.Jet_Id, TSF_Jet.Jet_Utilisateur, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, "
        strRequete &= "          TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, TSF_Jet.Jet_CJ, Journal_Date_Heure_Action::date, "
        strRequete &= "	       TSF_Hote.Hote_Mode, TSC_Journal.Journal_Usage, Regime_Lib, Hote_Elecom, "
        strRequete &= "          CFT_Article.Article_Id, Conso_Article, Famille_Lib"
        strRequete &= " ORDER BY Hote_Elenom, Hote_Elepre, Hote_Id "
        ' On failure the error is shown and Nothing is returned, so callers must test for Nothing
        ' before using the DataSet.
        If Not BDD.ExecuteSelect(strRequete, "ArticleConso", dsEditionArticle) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return dsEditionArticle
    End Function

    ''' <summary>
    ''' Checks whether a usage code is in the checklist's AllValeurs list. Spaces are stripped and
    ''' each comma becomes "*", and the whole list is wrapped in "*" so that only whole codes match.
    ''' Example: "1, 3,12" becomes "*1*3*12*". Code 1 matches "*1*", but code 2 finds no "*2*" and
    ''' 12 does not match code 1.
    ''' </summary>
    Private Function IsUsageCoche(ByVal iUsage As [Global].Usage) As Boolean
        Dim strUsage As String = chkEditionUsage.AllValeurs
        strUsage = "*" & strUsage.Replace(" ", "").Replace(",", "*") & "*"
        Return strUsage.Contains("*" & iUsage & "*")
    End Function
#End Region

#Region "Edition et Synthèse"
    ''' <summary>
    ''' Points the synthesis filter at the cafeteria application and its filter file, then loads the
    ''' cashier list used by the synthesis and cash-in queries.
    ''' </summary>
    Private Sub ChargeTabPageEditionSynthese()
        filterEditionSynthese.Appli = [Global].Appli.Cafet
        filterEditionSynthese.Fichier = FilterDir & "\" & 343
        SelectListeEditionUser()
    End Sub

    Private Sub SelectListeEditionUser()
        Dim strRequete As String

        ' Shows the wait cursor while the grid loads and restores the default cursor afterwards.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        strRequete = "SELECT User_Id, User_Nom"
        strRequete = strRequete & " FROM TSF_User "
        strRequete = strRequete & " ORDER BY User_Nom "                '1.1.8
        grdEditionSyntheseUser.Charger(strRequete, Me.Name, rmLibelle)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Récupération des données à éditer
    ''' </summary>
    Private Function EditionSynthese() As DataSet
        Dim ds As DataSet = Nothing
        Dim strRequete As String
        Dim strWhere As String

        ' The WHERE clause is built once and pasted into both halves of the UNION, so the
        ' per-tariff rows and the total rows cover exactly the same journal lines.
        strWhere = RequeteWhereEditionSynthese()

        ' Lines with no consumption row are labelled by their act: self-service passages or manual
        ' entries.
        strRequete = " (SELECT Coalesce(Conso_Article, CASE Journal_Acte WHEN " & ActionResto.ConsoSelf & " THEN '-Passages Self-' ELSE '-Sans Article (Manuel)-' END) As Article_Lib, "
        strRequete &= "   Journal_Num_Tarif, Journal_Lib_Tarif, Count(Coalesce(Conso_Article, CASE Journal_Acte WHEN " & ActionResto.ConsoSelf & " THEN '-Passages Self-' ELSE '-Sans Article (Manuel)-' END)) As NbArticle,"
        ' Amounts are stored in hundredths. They are summed, divided by 100 and formatted with the
        ' locale decimal separator, so 1250 becomes 12.50. The raw integer sum is also kept for
        ' calculations in the report.
        strRequete &= "   JournalResto_Borne, To_Char(FLOAT4(Sum(Coalesce(Conso_Mnt,Journal_Mnt_Debit))) / 100, '9999990D99') As Conso_Mnt,"
        strRequete &= "   Sum(Coalesce(Conso_Mnt,Journal_Mnt_Debit)) As Conso_Mnt_Integer, "
        strRequete &= "   To_Char(FLOAT4(Sum(Article_Prix_Revient)) / 100, '9999990D99') As Article_Prix_Revient, "
        strRequete &= "   Sum(Article_Prix_Revient) As Article_Prix_Revient_Integer "
        strRequete &= " FROM TSC_Journal"
        strRequete &= "	LEFT JOIN CFT_Conso ON TSC_Journal.Journal_Id = CFT_Conso.Journal_Id "
        strRequete &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        strRequete &= "	LEFT JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id"
        strRequete &= "	LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id"
        strRequete &= "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        strRequete &= "	LEFT JOIN CFT_Article ON CFT_Conso.Article_Id = CFT_Article.Article_Id"
        strRequete &= "	LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id"
        strRequete &= strWhere
        strRequete &= " GROUP BY Article_Lib, Conso_Article, Journal_Num_Tarif, Journal_Lib_Tarif, JournalResto_Borne, Journal_Acte "
        ' The first half groups by tariff. The second half repeats the same aggregates without the
        ' tariff and marks those rows with tariff -1 and an empty label. Sorting by article, then
        ' tariff, places each article's all-tariff total before its per-tariff lines.
        strRequete &= " ) UNION ("
        strRequete &= " SELECT Coalesce(Conso_Article, CASE Journal_Acte WHEN " & ActionResto.ConsoSelf & " THEN '-Passages Self-' ELSE '-Sans Article (Manuel)-' END) As Article_Lib, "
        strRequete &= "   -1::int2 As Journal_Num_Tarif, '' As Journal_Lib_Tarif, Count(Coalesce(Conso_Article, CASE Journal_Acte WHEN " & ActionResto.ConsoSelf & " THEN '-Passages Self-' ELSE '-Sans Article (Manuel)-' END)) As NbArticle, "
        strRequete &= "   JournalResto_Borne, To_Char(FLOAT4(Sum(Coalesce(Conso_Mnt,Journal_Mnt_Debit))) / 100, '9999990D99') As Conso_Mnt, "
        strRequete &= "   Sum(Coalesce(Conso_Mnt,Journal_Mnt_Debit)) As Conso_Mnt_Integer, "
        strRequete &= "   To_Char(FLOAT4(Sum(Article_Prix_Revient)) / 100, '9999990D99') As Article_Prix_Revient, "
        strRequete &= "   Sum(Article_Prix_Revient) As Article_Prix_Revient_Integer "
        strRequete &= " FROM TSC_Journal"
        strRequete &= "	LEFT JOIN CFT_Conso ON TSC_Journal.Journal_Id = CFT_Conso.Journal_Id "
        strRequete &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        strRequete &= "	LEFT JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id"
        strRequete &= "	LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id"
        strRequete &= "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        strRequete &= "	LEFT JOIN CFT_Article ON CFT_Conso.Article_Id = CFT_Article.Article_Id"
        strRequete &= "	LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id"
        strRequete &= strWhere
        strRequete &= " GROUP BY Article_Lib, Conso_Article, JournalResto_Borne, Journal_Acte)"
        strRequete &= " ORDER BY Article_Lib, Journal_Num_Tarif "
        ' Shows the error and returns Nothing when the query fails.
        If Not BDD.ExecuteSelect(strRequete, "Article", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return ds
    End Function
    ''' <summary>
    ''' Sums cash-in amounts per timestamp and host for the cafeteria over the chosen period.
    ''' </summary>
    Private Function EditionEncaissements() As DataSet
        Dim ds As DataSet = Nothing
        Dim strListUserName As String
        Dim strRequete As String
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowsEnum As Infragistics.Win.UltraWinGrid.RowEnumerator

        ' Each checked cashier name goes through ToTxtBDD before being joined with commas, so it
        ' is inserted as an SQL text literal.
        strListUserName = ""
        rowsEnum = grdEditionSyntheseUser.Rows.GetEnumerator
        While rowsEnum.MoveNext
            row = rowsEnum.Current
            If grdEditionSyntheseUser.RowChecked(row) Then
                If Not strListUserName.Equals(String.Empty) Then
                    strListUserName = strListUserName & ","
                End If
                strListUserName = strListUserName & Convert.ToTxtBDD(row.Cells("User_Nom").Text)
            End If
        End While

        strRequete = "SELECT SUM(Journal_Mnt_Debit) AS Mnt, Journal_Date_Heure_Action As DateEncaiss,"
        strRequete &= " TSF_Hote.Hote_Id,"
        strRequete &= "	Hote_Elenom, Hote_Elepre, TSC_Journal.Division_Divcod, "
        strRequete &= "	Hote_Carte, Regime_Lib, Hote_Elecom, "
        strRequete &= "	CASE Hote_Mode "
        strRequete &= "		WHEN " & [Global].Mode.Enfant & " THEN '" & rmMode.GetString([Global].Mode.Enfant) & "' "
        strRequete &= "		WHEN " & [Global].Mode.Stagiaire & " THEN '" & rmMode.GetString([Global].Mode.Stagiaire) & "' "
        strRequete &= "		WHEN " & [Global].Mode.Commensal & " THEN '" & rmMode.GetString([Global].Mode.Commensal) & "' "
        strRequete &= "	END AS Hote_Mode "
        strRequete &= " FROM TSC_Journal"
        ' The inner join keeps only journal lines that have a cash-in record.
        strRequete &= "   INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
        strRequete &= "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        strRequete &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        strRequete &= " WHERE "
        strRequete &= " TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtEditionPeriode.DateDebut.ToShortDateString)
        strRequete &= " AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(dtEditionPeriode.DateFin.AddDays(1).ToShortDateString)
        strRequete &= " AND Appli_Id = " & [Global].Appli.Cafet
        strRequete &= " AND Journal_Acte = " & ActionResto.Encaissement
        ' When cashiers are checked, 'HYPER' is always added to the list. With no cashier checked
        ' there is no user filter.
        If Not strListUserName.Equals(String.Empty) Then strRequete &= " AND TSC_Journal.Journal_User In (" & strListUserName & ",'HYPER')"
        ' The establishment test uses only the host, so a journal line without a matching host
        ' fails the IN test and is left out.
        strRequete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "                                              'ajout 1.1.8
        strRequete &= " GROUP BY Journal_Date_Heure_Action, TSF_Hote.Hote_Id, Journal_Date_Heure_Action, Hote_Elenom, Hote_Elepre, "
        strRequete &= "   TSC_Journal.Division_Divcod, Hote_Carte, Regime_Lib, Hote_Mode, Hote_Elecom"
        strRequete &= " ORDER BY Journal_Date_Heure_Action, Hote_Elenom, Hote_Elepre"
        ' On failure the message is shown and ds is returned with whatever the call left in it.
        If Not BDD.ExecuteSelect(strRequete, "Encaiss", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return ds
    End Function

    ''' <summary>
    ''' Builds the WHERE clause, starting with " WHERE", that EditionSynthese inserts into both
    ''' halves of its query.
    ''' </summary>
    Private Function RequeteWhereEditionSynthese() As String
        Dim strRequete As String
        Dim strListBorne As String
        Dim strListUserName As String
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowsEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim strUsage As String

        strListBorne = ""
        strListUserName = ""
        ' Till numbers come from the checked rows' Caisse_Num cells and are joined with commas. An
        ' empty list means all tills.
        rowsEnum = grdEditionCaisse.Rows.GetEnumerator
        While rowsEnum.MoveNext
            row = rowsEnum.Current
            If grdEditionCaisse.RowChecked(row) Then
                If Not strListBorne.Equals(String.Empty) Then strListBorne = strListBorne & ","
                strListBorne = strListBorne & row.Cells("Caisse_Num").Text
            End If
        End While

        rowsEnum = grdEditionSyntheseUser.Rows.GetEnumerator
        While rowsEnum.MoveNext
            row = rowsEnum.Current
            If grdEditionSyntheseUser.RowChecked(row) Then
                If Not strListUserName.Equals(String.Empty) Then strListUserName = strListUserName & ","
                strListUserName = strListUserName & Convert.ToTxtBDD(row.Cells("User_Nom").Text)
            End If
        End While

        ' Uses the same end-exclusive range as the other reports: the day after the end date is
        ' the upper bound.
        strRequete = " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtEditionPeriode.DateDebut.ToShortDateString) & " "
        strRequete = strRequete & "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(dtEditionPeriode.DateFin.AddDays(1).ToShortDateString) & " "
        strUsage = chkEditionUsage.Valeur
        If Not strUsage.Equals(String.Empty) Then strRequete = strRequete & " AND Journal_Usage IN (" & strUsage & ") "
        ' Including self-service widens the act filter to both restaurant acts. Otherwise only
        ' restaurant acts are counted.
        If chkEditionSyntheseInclureSelf.Checked Then
            strRequete = strRequete & "	AND TSC_Journal.Journal_Acte IN (" & ActionResto.Restauration & "," & ActionResto.ConsoSelf & ") "
        Else
            strRequete = strRequete & "	AND TSC_Journal.Journal_Acte = " & ActionResto.Restauration & " "
        End If
        If Not strListBorne.Equals(String.Empty) Then strRequete = strRequete & " AND TSC_JournalResto.JournalResto_Borne In (" & strListBorne & ")"
        ' As in EditionEncaissements, 'HYPER' is added alongside the checked cashiers.
        If Not strListUserName.Equals(String.Empty) Then strRequete = strRequete & " AND TSC_Journal.Journal_User In (" & strListUserName & ",'HYPER')"
        ' A checked custom filter replaces the host-or-distributor establishment test.
        If filterEditionSynthese.Checked Then
            strRequete = strRequete & filterEditionSynthese.WhereValue
        Else
            strRequete = strRequete & " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            strRequete = strRequete & "   OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & ") )"
        End If

        Return strRequete
    End Function
#End Region

#Region "Absences"
    ''' <summary>
    ''' Prepares the absences tab: its filter file, the sort choices, the default period and the
    ''' usage checklist.
    ''' </summary>
    Private Sub ChargeTabPageAbsences()
        Dim ListTriAbsence As Infragistics.Win.ValueList
        Dim rmTriAbsence As Resources.ResourceManager

        filterAbsences.Appli = [Global].Appli.Cafet
        filterAbsences.Fichier = FilterDir & "\" & 344

        'TRI ACTION
        ListTriAbsence = New Infragistics.Win.ValueList
        rmTriAbsence = New Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)
        ' The -1 entry with a blank label is the "no sort" choice and is listed first. The other
        ' entries use the Tri values as keys, with labels from the Tri resources.
        ListTriAbsence.ValueListItems.Add(-1, " ")
        ListTriAbsence.ValueListItems.Add(Tri.Nom, rmTriAbsence.GetString(Tri.Nom))
        ListTriAbsence.ValueListItems.Add(Tri.Prenom, rmTriAbsence.GetString(Tri.Prenom))
        ListTriAbsence.ValueListItems.Add(Tri.Libelle, rmTriAbsence.GetString(Tri.Libelle))
        triAbsences.ValueList = ListTriAbsence

        'DATE
        dtAbsencesPeriode.InitPeriode(ControlsLook.TS_Periode.InitDate.LendemainAujourdhui)

        'USAGE
        chkAbsencesUsage.Init(Liste.ListeUsage(Appli.Cafet))
    End Sub
#End Region

#Region "Article"

    ''' <summary>
    ''' Grants the buttons according to the host modification right and opens in read mode. It then
    ''' fills the VAT and family lists before calling SelectListeArticle.
    ''' </summary>
    Private Sub ChargeTabPageArticle()
        BoutonsArticle.AccesBoutons([Global].Droit.Hote_Modification)
        BoutonsArticle.ModeEdit = ControlsLook.ModeEdit.Lecture

        SelectListeTva()
        SelectListeArticleFamille()
        SelectListeArticle()
    End Sub

    Private Sub SelectListeTva()
        Dim strRequete As String
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        strRequete = "SELECT Tva_Id, Tva_Taux "
        strRequete = strRequete & "FROM TSC_Tva "
        strRequete = strRequete & " UNION "
        ' The NULL row gives a blank choice. PostgreSQL sorts NULLs last in ascending order, so
        ' the blank comes after the rates.
        strRequete = strRequete & " SELECT Null, Null "
        strRequete = strRequete & "ORDER BY Tva_Taux ASC"
        ' Fills the value list with Tva_Id as the value and Tva_Taux as the text. The final True
        ' argument is passed on to RempliValueList.
        ListTva = [Global].Controls.RempliValueList(strRequete, "Tva_Id", "Tva_Taux", True)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Remplissage de la value list Famille
    ''' </summary>
    Private Sub SelectListeArticleFamille()
        Dim strRequete As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        strRequete = "SELECT Famille_Id, Famille_Lib "
        strRequete = strRequete & "FROM CFT_Famille "
        ' Only families with no parent are top-level families.
        strRequete = strRequete & "WHERE Famille_Famille_Id IS Null "
        strRequete = strRequete & "ORDER BY Famille_Lib "
        ListFamille.ValueListItems.Clear()
        ' Replaces the field with a new list. The blank entry is added afterwards, so it ends up
        ' last.
        ListFamille = [Global].Controls.RempliValueList(strRequete, "Famille_Id", "Famille_Lib")
        ListFamille.ValueListItems.Add(Nothing, "")
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Returns the child families with their parent id, plus one blank row. That row is produced
    ''' once per CFT_Famille row, and UNION collapses the copies into a single row. When the table
    ''' is empty, no blank row is returned.
    ''' </summary>
    Private Function SelectListeArticleSousFamille() As DataSet
        Dim dsSousFamille As DataSet = Nothing
        Dim strRequete As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        strRequete = "SELECT Famille_Id, Famille_Lib, Famille_Famille_Id "
        strRequete = strRequete & " FROM CFT_Famille "
        strRequete = strRequete & " WHERE Famille_Famille_Id Is Not Null"
        strRequete = strRequete & " UNION "
        strRequete = strRequete & " SELECT Null As Famille_Id, '' As Famille_Lib, Null As Famille_Famille_Id "
        strRequete = strRequete & " FROM CFT_Famille "
        strRequete = strRequete & " ORDER BY Famille_Lib "
        ' On failure the error is shown and whatever dsSousFamille holds is returned.
        If Not BDD.ExecuteSelect(strRequete, "SousFamille", dsSousFamille) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        Return dsSousFamille
    End Function

    Private Sub ImpressionArticleConfig()
        Dim ds As DataSet = Nothing
        Dim etat As Int32
        Dim strFichierXML As String
        Dim strTitre As String = String.Empty

        ' The report reads its data from an XML file named after the report number in EditionDir.
        strFichierXML = EditionDir & "\"
        ds = EditionArticleConfig()
        etat = 345
        strTitre = "ARTICLES CAFÉTÉRIA"
        strFichierXML = strFichierXML & etat.ToString & ".xml"

        ' A missing or empty result ends the processing and shows the "no data" message from the
        ' form's resources instead of opening an empty report.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            StopAnnulation()
            ' Deletes any previous file before writing. The schema is written with the data so the
            ' report gets the column types.
            If System.IO.File.Exists(strFichierXML) Then System.IO.File.Delete(strFichierXML)
            ds.WriteXml(strFichierXML, XmlWriteMode.WriteSchema)

            Dim frmImpression As New Crystal.frmCrystal

            ' StopTraitement is called before ShowDialog, so processing ends before the modal
            ' report window opens. The form is disposed once it closes.
            frmImpression.PrintEtat(etat, 1, strTitre)
            StopTraitement()
            frmImpression.ShowDialog()
            frmImpression.Dispose()
        Catch exp As Exception
            ' Any error while writing the file or printing ends the processing and shows the
            ' exception message.
            StopTraitement()
            MessageBox.Show(exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
End Class
