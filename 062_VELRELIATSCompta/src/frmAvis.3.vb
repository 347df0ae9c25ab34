' Builds the data behind the account-situation notices for the chosen period and accounts. Four
' PostgreSQL queries fill one DataSet: per-host totals (Solde), per-day grouped lines (AvisConso),
' individual payment lines (DetailEncaiss) and article sales (DetailArticleAVendre). Every query
' applies the same date window, the same account selection, and either the user filter or the
' default host restrictions. The rows are then filled in memory with column counts, detail flags,
' opening and closing balances and a spacer text. Solde is then linked to AvisConso and
' DetailEncaiss on Hote_Id and bound to grdAvis. Any query failure or cancellation jumps to Fin,
' which only restores the cursor.
#Region "Imports"
Imports System.Windows.Forms
Imports System.Drawing.Printing

Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports VELRELIA.Data
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.Passe
#End Region

Partial Public Class frmAvis
    Inherits FormTS

    ''' <summary>
    ''' The queries must run in this order because the later in-memory steps look up the four tables
    ''' by name in the shared DataSet. Each step checks TraitementAnnule so a cancellation stops the
    ''' work between queries and between rows.
    ''' </summary>
    Private Sub SelectListeSituation()
        '********* DEFINITION DES VARIABLES *************
        Dim Requete As String = String.Empty
        ' One DataSet receives all four result tables, so the relations built at the end can join
        ' them.
        Dim DS As New DataSet
        Dim Compte_IdList As String


        ' Récupération de la liste des Id de compte pour la requete		
        Compte_IdList = grdCompteSituation.Valeur
        ' When nothing is selected in the account grid, every account it lists is used.
        ' Compte_IdList is then a comma-separated list pasted into IN (...) clauses.
        If Compte_IdList = String.Empty Then Compte_IdList = grdCompteSituation.AllValeur

        '********* RECUPERATION DES DONNEES DE LA SITUATION *************                        
        Requete = "SELECT True::Boolean As select, H1.Hote_Id, H1.Hote_Elenom, H1.Hote_Elepre, TSF_Division.Division_Divcod, Regime_Lib, "
        ' COALESCE turns a sum over only null amounts into 0, so the balance arithmetic later
        ' never meets DBNull.
        Requete &= "   COALESCE(Sum(Journal_Mnt_Debit),0) As Debit, COALESCE(Sum(Journal_Mnt_Credit),0) As Credit,"
        Requete &= "    0::numeric As Solde_Avant, 0::numeric As Solde_Apres,"
        Requete &= "    0::text As Solde_Avant_Mnt, "
        ' Amounts are stored as integer hundredths; dividing by 100 gives the displayed value, and
        ' D in the PostgreSQL format is the locale decimal separator. For example, 12345 is shown
        ' as 123,45 or 123.45 depending on the locale.
        Requete &= "   TO_CHAR(FLOAT4(COALESCE(Sum(Journal_Mnt_Debit),0))/100, '99990D99') As Debit_Mnt, TO_CHAR(FLOAT4(COALESCE(Sum(Journal_Mnt_Credit),0))/100, '99990D99') As Credit_Mnt,"
        Requete &= "   0::text As Solde_Apres_Mnt, "
        Requete &= " TSF_Etab.Etab_Nom, "
        Requete &= " TSF_EtabInfos.EtabInfos_Adr1, "
        Requete &= " TSF_EtabInfos.EtabInfos_Adr2, "
        Requete &= " TSF_EtabInfos.EtabInfos_Cp, "
        Requete &= " TSF_EtabInfos.EtabInfos_Ville "
        Requete &= " FROM TSF_Hote As H1"
        Requete &= "   INNER JOIN TSF_Etab ON H1.Etab_Id = TSF_Etab.Etab_Id"
        Requete &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        ' The inner joins keep only hosts that have at least one qualifying journal line, so a
        ' host with no movement in the period gets no Solde row.
        Requete &= "   INNER JOIN TSC_Journal ON  TSC_Journal.Hote_Id = H1.Hote_Id"
        Requete &= "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id"
        ' These are left joins so that hosts without a regime or a division are kept, with null
        ' labels.
        Requete &= "   LEFT JOIN TSF_Regime ON H1.Regime_Id = TSF_Regime.Regime_Id "
        Requete &= "   LEFT JOIN TSF_Division ON H1.Division_Id = TSF_Division.Division_Id"
        Requete &= " WHERE"
        ' The end bound is strict and taken one day after DateFin, so every time on the last day
        ' is included. For a period from the 1st to the 31st, the window is >= the 1st at 00:00
        ' and < the next day at 00:00.
        Requete &= "   ((TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString)
        Requete &= "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & ")"
        Requete &= " )"
        ' Only accounts whose Compte_Cpt_Affect begins with 4 are counted.
        Requete &= "   AND Compte_Cpt_Affect like '4%'"
        ' Journal lines for the RepriseMontantDu and Facture acts are left out of the totals.
        Requete &= "   AND TSC_Journal.Journal_Acte NOT IN (" & Acte.RepriseMontantDu & "," & Acte.Facture & ") "
        ' A non-empty user filter replaces all the default host restrictions in the Else branch.
        If filterAvisSituation.WhereValue.Length Then
            ' The first 26 characters of the filter text are dropped, and the rest is opened as a
            ' correlated EXISTS clause.
            Requete &= " AND Exists (" & filterAvisSituation.WhereValue.Substring(26)
            ' This text goes in before the last two characters of the query so that it lands
            ' inside the filter's EXISTS. There it ties the filter's TSF_Hote to the H1 alias used
            ' by this query.
            Requete = Requete.Insert(Requete.Length - 2, "AND H1.Hote_Id = TSF_Hote.Hote_Id")
        Else
            ' Without a user filter, deleted, hidden and blocked hosts are excluded.
            Requete &= "AND Hote_Supprime = False "
            Requete &= "AND Hote_Cache = False "
            Requete &= "AND Hote_Fiche_Bloque = False "

            ' Ajout de l'option d'affichage des stagiaires
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                ' Trainees are excluded unless the UseStagiaire parameter is true.
                Requete &= "AND Hote_Elecom <> " & Elecom.Stagiaire & " "
            End If

            ' Unless the bVisuDivisionSortante setting is on, hosts in a division marked as
            ' outgoing are dropped. Hosts without any division are kept.
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                Requete &= "AND ((H1.Division_Id IS NOT Null "
                Requete &= "	AND TSF_Division.Division_Sortante = False) "
                Requete &= "	OR H1.Division_Id IS Null) "
            End If

            ' verifie si accees a la saisie de tous les etablissements
            Requete &= " AND H1.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If

        ' An empty IN () list would be invalid SQL, so an empty account grid is turned into an
        ' equality with -99 instead.
        If grdCompteSituation.Rows.Count = 0 Then
            Requete &= " AND TSC_Journal.Compte_Id = " & (-99)
        Else
            Requete &= " AND TSC_Journal.Compte_Id IN (" & Compte_IdList & ") "
        End If

        ' Every non-aggregated column in the select list is repeated here, which gives one Solde
        ' row per host.
        Requete &= " GROUP BY H1.Hote_Id, H1.Hote_Elenom, H1.Hote_Elepre, TSF_Division.Division_Divcod, Regime_Lib, "
        Requete &= "   TSF_Etab.Etab_Nom, TSF_EtabInfos.EtabInfos_Adr1, TSF_EtabInfos.EtabInfos_Adr2,"
        Requete &= "   TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville "
        Requete &= " ORDER BY Hote_Elenom, Hote_Elepre "

        '  si erreur SELECT , MESSAGE ET QUITTE
        If Variables.BDD.ExecuteSelect(Requete, "Solde", DS) = False Then
            ' On a query error, the database message is shown and Fin is reached without binding
            ' the grid.
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' If the user cancelled, the next query is skipped.
        If TraitementAnnule Then GoTo Fin


        '********* RECUPERATION DES DONNEES DE LA CONSO *************
        Requete = " SELECT  H1.Hote_Id,"
        ' Lines are grouped per calendar day, act, piece and usage, so several journal lines of
        ' the same kind on one day give a single row.
        Requete &= " Date(TSC_Journal.Journal_Date_Heure_Action) as DateAction,  "
        Requete &= " Sum(Journal_Mnt_Debit) As Debit, Sum(Journal_Mnt_Credit) As Credit, Journal_Piece,"
        Requete &= " TO_CHAR(FLOAT4(Sum(Journal_Mnt_Debit))/100, '99990D99') As Debit_Mnt, TO_CHAR(FLOAT4(Sum(Journal_Mnt_Credit))/100, '99990D99') As Credit_Mnt,"
        ' NbPassage counts the distinct Journal_Num_Serie values in each group.
        Requete &= " CASE (COUNT(DISTINCT TSC_Journal.Journal_Num_Serie))"
        Requete &= "   WHEN NULL THEN 0 ELSE COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) "
        Requete &= " END AS NbPassage, "
        Requete &= " H1.Hote_EleNom, H1.Hote_ElePre, TSF_Division.Division_DivCod, "
        Requete &= " H1.Hote_Carte, Regime_Lib, "
        Requete &= " CASE H1.Hote_Mode "
        ' Mode and act labels are read from resources and written into the SQL as literals, so the
        ' database returns ready-to-display text.
        Requete &= "   WHEN " & Mode.Individu & " THEN '" & rmMode.GetString(Mode.Individu) & "' "
        Requete &= "   WHEN " & Mode.Groupe & " THEN '" & rmMode.GetString(Mode.Groupe) & "' "
        Requete &= "   WHEN " & Mode.Stagiaire & " THEN '" & rmMode.GetString(Mode.Stagiaire) & "' "
        Requete &= " END AS Hote_Mode, "
        Requete &= " CASE Journal_Acte"
        Requete &= "   WHEN " & Acte.Consommation & " THEN '" & rmActe.GetString(Acte.Consommation) & "' "
        Requete &= "   WHEN " & Acte.Encaissement & " THEN '" & rmActe.GetString(Acte.Encaissement) & "' "
        Requete &= "   WHEN " & Acte.Chambre & " THEN '" & rmActe.GetString(Acte.Chambre) & "' "
        ' Article sales get a fixed 'Vente (B)' label instead of a resource string.
        Requete &= "   WHEN " & Acte.VenteArticle & " THEN 'Vente (B)'"
        Requete &= " END AS Journal_Acte_Lib, "
        Requete &= " Journal_Acte,"
        Requete &= " CASE "
        ' For article sales, the usage label becomes an article count taken from the ConsoArticle
        ' subquery: '1 article' when there is one and 'n articles' when there are more.
        Requete &= "   WHEN TSC_Journal.Journal_Acte = " & Acte.VenteArticle & " AND ConsoArticle.NbArticles = 1 THEN '1 article' "
        Requete &= "   WHEN TSC_Journal.Journal_Acte = " & Acte.VenteArticle & " AND ConsoArticle.NbArticles > 1 THEN NbArticles || ' articles' "
        Requete &= "   ELSE CASE TSC_Journal.Journal_Usage "
        ' For every other line, one WHEN branch is generated per value of the Usage enum, which
        ' labels the line by its usage.
        For Each i As Usage In [Enum].GetValues(GetType(Usage))
            Requete &= "      WHEN " & i & " THEN '" & rmUsageAbrev.GetString(i) & "' "
        Next
        ' When the usage matches no branch, the line falls back to an abbreviation for each Acte
        ' value.
        Requete &= "          ELSE CASE TSC_Journal.Journal_Acte "
        For Each i As Acte In [Enum].GetValues(GetType(Acte))
            Requete &= "             WHEN " & i & " THEN '" & rmActeAbrev.GetString(i) & "' "
        Next
        ' 'Encaiss.' is the label when neither the usage nor the act matches.
        Requete &= "                 ELSE 'Encaiss.'"

        Requete &= "               END "
        Requete &= "        END "
        Requete &= " END AS Journal_Usage_Lib, "
        Requete &= " Journal_Usage,"
        Requete &= " TSF_HoteInfos.HoteInfos_EreNom, "
        Requete &= " TSF_HoteInfos.HoteInfos_ErePre, "
        Requete &= " TSF_HoteInfos.HoteInfos_EreAdr1, "
        Requete &= " TSF_HoteInfos.HoteInfos_EreAdr2, "
        Requete &= " TSF_HoteInfos.HoteInfos_EreCld, "
        Requete &= " TSF_HoteInfos.HoteInfos_ErelCom, "
        ' These three columns start as placeholders, and the loop over AvisConso fills them for
        ' each row.
        Requete &= " 0::integer AS NbColonnesAvis, "
        Requete &= " False::boolean AS HasDetailEncaiss, "
        Requete &= " False::boolean AS HasDetailArticleAVendre "
        Requete &= " FROM TSF_Hote As H1"
        Requete &= "   INNER JOIN TSC_Journal ON  TSC_Journal.Hote_Id = H1.Hote_Id"
        Requete &= "   LEFT JOIN TSF_Division ON H1.Division_Id = TSF_Division.Division_Id"
        Requete &= "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id"
        Requete &= "   INNER JOIN TSF_HoteInfos ON  H1.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        Requete &= "   LEFT JOIN TSF_Regime ON H1.Regime_Id = TSF_Regime.Regime_Id "

        ' Recuperation du nbre d'articles :
        Requete &= "   LEFT JOIN ("
        ' NbArticles counts ART_Conso rows per host over the whole period, not per day or per
        ' account. As a result, every article-sale row of one host shows the same count.
        Requete &= "     SELECT J.Hote_Id, COUNT(ART_Conso.Conso_Id) AS NbArticles "
        Requete &= "     FROM TSC_Journal J "
        Requete &= "       INNER JOIN ART_Conso ON ART_Conso.Journal_Id = J.Journal_Id "
        ' The subquery repeats the outer date window so that it only counts articles sold in the
        ' period.
        Requete &= "   WHERE ((J.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString)
        Requete &= "       AND J.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & ")"
        Requete &= "   )  "
        Requete &= "   GROUP BY J.Hote_Id "
        Requete &= "   ) AS ConsoArticle ON ConsoArticle.Hote_Id = H1.Hote_Id "

        Requete &= " WHERE"
        ' The date, account-class and act rules here are the same as in the Solde query, so both
        ' tables cover the same journal lines.
        Requete &= "   ((TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString)
        Requete &= "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & ")"
        Requete &= ")  "
        Requete &= "   AND Compte_Cpt_Affect like '4%'"
        Requete &= "   AND TSC_Journal.Journal_Acte NOT IN (" & Acte.RepriseMontantDu & "," & Acte.Facture & ") "
        ' The filter is applied the same way as in the Solde query: the text after the first 26
        ' characters is correlated to H1 inside EXISTS.
        If filterAvisSituation.WhereValue.Length Then
            Requete &= " AND Exists (" & filterAvisSituation.WhereValue.Substring(26)
            ' This string starts with a space, unlike the Solde version, so it does not run into
            ' the filter text before it.
            Requete = Requete.Insert(Requete.Length - 2, " AND H1.Hote_Id = TSF_Hote.Hote_Id")
        Else
            Requete &= " AND Hote_Supprime = False "
            Requete &= " AND Hote_Cache = False "
            Requete &= " AND Hote_Fiche_Bloque = False "

            ' Ajout de l'option d'affichage des stagiaires
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                Requete &= " AND Hote_Elecom <> " & Elecom.Stagiaire & " "
            End If

            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                Requete &= " AND ((H1.Division_Id IS NOT Null "
                Requete &= "	AND TSF_Division.Division_Sortante = False) "
                Requete &= "	OR H1.Division_Id IS Null) "
            End If

            ' verifie si accees a la saisie de tous les etablissements
            Requete &= " AND H1.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

            ' verifie si accees a la saisie de tous les etablissements
            Requete &= " AND H1.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        ' The -99 equality again stands in for an empty account list.
        If grdCompteSituation.Rows.Count = 0 Then
            Requete &= " AND TSC_Journal.Compte_Id = " & (-99)
        Else
            Requete &= " AND TSC_Journal.Compte_Id IN (" & Compte_IdList & ") "
        End If
        ' The output aliases Journal_Usage_Lib and Journal_Acte_Lib can be used in GROUP BY,
        ' because PostgreSQL accepts output column names there.
        Requete &= " GROUP BY  DateAction, H1.Hote_ID, Journal_Acte, Journal_Piece, Hote_Elenom, Regime_Lib,"
        Requete &= "   Journal_Usage, Hote_elePre, Hote_Mode, TSF_Division.Division_Divcod, Hote_Carte, HoteInfos_EreNom, HoteInfos_Erepre,"
        Requete &= "    HoteInfos_EreAdr1, HoteInfos_EreAdr2, HoteInfos_EreCld, HoteInfos_ErelCom, Journal_Usage_Lib, Journal_Acte_Lib"
        ' Rows are sorted by name and then by Hote_Id, so two hosts with the same name do not get
        ' their days mixed together.
        Requete &= " ORDER BY Hote_Elenom, Hote_ElePre, H1.Hote_Id, DateAction"

        '  si erreur SELECT , MESSAGE ET QUITTE
        If Variables.BDD.ExecuteSelect(Requete, "AvisConso", DS) = False Then
            ' A failure here leaves Solde loaded but unbound, because the jump to Fin skips the
            ' binding.
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If TraitementAnnule Then GoTo Fin

        '********* RECUPERATION DES DONNEES DE LA SITUATION *************            
        Requete = " SELECT  TSF_Hote.Hote_Id,"
        ' The payment details are not aggregated, so each qualifying journal line gives one row.
        Requete &= " Date(TSC_Journal.Journal_Date_Heure_Action) as DateAction,  "
        ' Debit is read per line; the IS NOT Null condition below drops lines that carry no debit
        ' amount.
        Requete &= " Journal_Mnt_Debit As Debit, "
        Requete &= " TO_CHAR(FLOAT4(Journal_Mnt_Debit)/100, '99990D99') As Debit_Mnt, "
        Requete &= " CASE Journal_Acte "
        ' A Reglement line shows its account label as the means of payment, and a Cheque line
        ' shows the fixed text 'Prélèvement'.
        Requete &= "   WHEN " & Acte.Reglement & " THEN Compte_Lib "
        Requete &= "   WHEN " & Acte.Cheque & " THEN 'Prélèvement' "
        Requete &= " END As Moyen_Paiement "
        Requete &= " FROM TSF_Hote "
        Requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Requete &= "   INNER JOIN TSC_Journal ON  TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        Requete &= "   INNER JOIN TSC_JournalEncaiss ON  TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        Requete &= "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        ' This query has no alias, so it uses the same day-inclusive window directly on
        ' TSC_Journal.
        Requete &= " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString)
        Requete &= "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString)
        ' Only Reglement and Cheque acts count as payments here.
        Requete &= "   AND TSC_Journal.Journal_Acte IN (" & Acte.Reglement & "," & Acte.Cheque & ") "
        Requete &= "   AND TSC_Journal.Journal_Mnt_Debit IS NOT Null "
        If filterAvisSituation.WhereValue.Length Then
            ' The full filter text is appended unchanged here, because this query names the table
            ' TSF_Hote directly and needs no correlation.
            Requete &= filterAvisSituation.WhereValue
        Else
            Requete &= "AND Hote_Supprime = False "
            Requete &= "AND Hote_Cache = False "
            Requete &= "AND Hote_Fiche_Bloque = False "

            ' Ajout de l'option d'affichage des stagiaires
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                Requete &= "AND Hote_Elecom <> " & Elecom.Stagiaire & " "
            End If

            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                Requete &= "AND ((TSF_Hote.Division_Id IS NOT Null "
                Requete &= "	AND TSF_Division.Division_Sortante = False) "
                Requete &= "	OR TSF_Hote.Division_Id IS Null) "
            End If

            'Verifie si l'acces est autorise à tous les etablissements
            Requete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If

        If grdCompteSituation.Rows.Count = 0 Then
            Requete &= " AND TSC_Journal.Compte_Id = " & (-99)
        Else
            ' A payment line is kept when any journal line of the same piece uses a selected
            ' account, even when the payment line's own Compte_Id is not in the list.
            Requete &= " AND EXISTS ( "
            Requete &= "              SELECT J.Journal_Id "
            Requete &= "              FROM TSC_Journal AS J "
            Requete &= "              WHERE J.Journal_Piece = TSC_Journal.Journal_Piece "
            Requete &= "                AND J.Compte_Id IN (" & Compte_IdList & ") "
            Requete &= "            ) "
        End If

        ' Sorting by host and day keeps each host's payments together for the DetailEncaiss
        ' relation.
        Requete &= " ORDER BY Hote_Id, DateAction"

        '  si erreur SELECT , MESSAGE ET QUITTE
        If Variables.BDD.ExecuteSelect(Requete, "DetailEncaiss", DS) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If TraitementAnnule Then GoTo Fin


        '********* RECUPERATION DES DETAILS DES ARTICLES A VENDRE *************            
        Requete = " SELECT  TSF_Hote.Hote_Id, "
        ' Article sales are grouped per host, day and article.
        Requete &= " Date(TSC_Journal.Journal_Date_Heure_Action) as DateAction, "
        Requete &= " ART_Conso.Article_Id, "
        Requete &= " ART_Article.Article_Nom, "
        ' Conso_Qte counts the consumption rows, and Conso adds up their sale prices in
        ' hundredths. For example, three rows at 150 give a quantity of 3, a total of 450, and a
        ' display of 4,50.
        Requete &= " COUNT(ART_Conso.Conso_Id) AS Conso_Qte, "
        Requete &= " SUM(ART_Conso.Conso_Prix_Vente) As Conso, "
        Requete &= " TO_CHAR(FLOAT4(SUM(ART_Conso.Conso_Prix_Vente))/100, '99990D99') As Conso_Mnt, "
        ' This column starts null and only receives text for hosts that have payment details and
        ' fewer than 8 notice columns.
        Requete &= " Null::text AS EspaceAuDessusPourEncaiss "
        Requete &= " FROM TSF_Hote "
        Requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Requete &= "   INNER JOIN TSC_Journal ON  TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        Requete &= "   INNER JOIN ART_Conso ON  TSC_Journal.Journal_Id = ART_Conso.Journal_Id "
        Requete &= "   INNER JOIN ART_Article ON  ART_Article.Article_Id = ART_Conso.Article_Id "
        Requete &= " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString)
        Requete &= "   AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString)
        ' Only VenteArticle journal lines are read, matching the article-count labels in
        ' AvisConso.
        Requete &= "   AND TSC_Journal.Journal_Acte = " & Acte.VenteArticle
        Requete &= "   AND TSC_Journal.Journal_Mnt_Debit IS NOT Null "
        If filterAvisSituation.WhereValue.Length Then
            ' As in the payment query, the filter text is appended whole because the table is
            ' TSF_Hote without an alias.
            Requete &= filterAvisSituation.WhereValue
        Else
            Requete &= "AND Hote_Supprime = False "
            Requete &= "AND Hote_Cache = False "
            Requete &= "AND Hote_Fiche_Bloque = False "

            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                Requete &= "AND Hote_Elecom <> " & Elecom.Stagiaire & " "
            End If

            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                Requete &= "AND ((TSF_Hote.Division_Id IS NOT Null "
                Requete &= "	AND TSF_Division.Division_Sortante = False) "
                Requete &= "	OR TSF_Hote.Division_Id IS Null) "
            End If

            'Verifie si l'acces est autorise à tous les etablissements
            Requete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If

        ' The account selection is matched through the piece, the same way as for payments.
        If grdCompteSituation.Rows.Count = 0 Then
            Requete &= " AND TSC_Journal.Compte_Id = " & (-99)
        Else
            Requete &= " AND EXISTS ( "
            Requete &= "              SELECT J.Journal_Id "
            Requete &= "              FROM TSC_Journal AS J "
            Requete &= "              WHERE J.Journal_Piece = TSC_Journal.Journal_Piece "
            Requete &= "                AND J.Compte_Id IN (" & Compte_IdList & ") "
            Requete &= "            ) "
        End If
        ' Article_Nom is grouped together with Article_Id so that it can appear in the select
        ' list.
        Requete &= " GROUP BY TSF_Hote.Hote_Id, Date(TSC_Journal.Journal_Date_Heure_Action), ART_Conso.Article_Id, ART_Article.Article_Nom "
        Requete &= " ORDER BY Hote_Id, DateAction"

        '  si erreur SELECT , MESSAGE ET QUITTE
        If Variables.BDD.ExecuteSelect(Requete, "DetailArticleAVendre", DS) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If TraitementAnnule Then GoTo Fin


        '********* BOUCLE SUR LE DATASET POUR CALCULER LES INFOS COMPLEMENTAIRES *************                        
        Dim dRow As DataRow
        ' This holds the number of AvisConso rows before the per-row loop below.
        Dim NbLigneAvis As Integer = DS.Tables("AvisConso").Rows.Count
        Dim NbColonne As Integer

        ' Calcul du nbre de colonne
        For Each oRow As DataRow In DS.Tables("AvisConso").Rows
            ' The count is rebuilt from zero for each row, although every row of the same host
            ' ends up with the same value.
            NbColonne = 0
            Dim ColonneLue As String = ""
            Dim NomColonne As String
            Dim ColonneCollecinnee As DataRow()
            ' All AvisConso rows of the current host are gathered, including the current row
            ' itself.
            ColonneCollecinnee = DS.Tables("AvisConso").Select("Hote_Id = " & oRow("Hote_Id"))
            For i = 0 To ColonneCollecinnee.Length - 1
                dRow = ColonneCollecinnee(i)
                ' An act and usage-label pair is wrapped in *** markers, so one key cannot be
                ' mistaken for part of another inside the accumulated string.
                NomColonne = "***" & dRow("Journal_Acte") & "+" & dRow("Journal_Usage_Lib") & "***"
                ' Each new pair adds one column. For example, (Consommation, X), (Consommation, X)
                ' and (Encaissement, Y) give NbColonne = 2.
                If ColonneLue.Contains(NomColonne) = False Then
                    ColonneLue &= NomColonne
                    NbColonne += 1
                End If
            Next
            ' The distinct-pair count is stored on every row of the host.
            oRow("NbColonnesAvis") = NbColonne
            ' The flags record whether the host has payment rows and article-sale rows, so the
            ' display can show or hide those sections.
            oRow("HasDetailEncaiss") = (DS.Tables("DetailEncaiss").Select("Hote_Id = " & oRow("Hote_Id"))).Length > 0
            oRow("HasDetailArticleAVendre") = (DS.Tables("DetailArticleAVendre").Select("Hote_Id = " & oRow("Hote_Id"))).Length > 0
            ' Cancellation is checked inside the loop because this loop scans the table once for
            ' each row.
            If TraitementAnnule Then GoTo Fin
        Next
        If TraitementAnnule Then GoTo Fin


        Dim PourcentageAvancement As Decimal
        ' ajouter les colonnes " debit_mnt_avant" "solde_avant" 
        PourcentageAvancement = 0
        ' The progress bar is reset and shown before the balance loop, which calls
        ' Journal.GetSolde once per host.
        grdAvis.ProgressBar.Position = 0
        grdAvis.ProgressBar.Visible = True
        For Each dRow In DS.Tables("Solde").Rows

            ' The opening balance comes from Journal.GetSolde at DateDebut, restricted to the same
            ' account list as the queries.
            Dim Solde_Avant As Integer = Journal.GetSolde(dRow("Hote_Id"), tsPeriode.DateDebut, False, Compte_IdList)
            ' The closing balance is the opening balance plus credits minus debits, all in
            ' hundredths. For example, 1500 + 2000 - 500 = 3000.
            Dim Solde_Apres As Integer = Solde_Avant + dRow("Credit") - dRow("Debit")
            dRow("Solde_Avant") = Solde_Avant
            dRow("Solde_Apres") = Solde_Apres

            ' The text columns receive the converted amounts, while the numeric columns keep the
            ' raw integers.
            dRow("Solde_Avant_Mnt") = Conversion.Convert.AmountToDecimal(Solde_Avant)
            dRow("Solde_Apres_Mnt") = Conversion.Convert.AmountToDecimal(Solde_Apres)

            ' Each host adds an equal share of 100. With 4 hosts the bar reads 25.0%, 50.0%, 75.0%
            ' and 100.0%.
            PourcentageAvancement += 100 / DS.Tables("Solde").Rows.Count
            grdAvis.ProgressBar.Position = PourcentageAvancement
            grdAvis.ProgressBar.LabelMessage = PourcentageAvancement.ToString("0.0") & "%"
            If TraitementAnnule Then GoTo Fin
        Next dRow


        If TraitementAnnule Then GoTo Fin

        For Each oRow As DataRow In DS.Tables("DetailArticleAVendre").Rows
            ' The notice column count is read from the host's first AvisConso row, which carries
            ' the same count as the host's other rows. Spacer text is only built when that count
            ' is under 8.
            If DS.Tables("AvisConso").Select("Hote_Id = " & oRow("Hote_Id"))(0)("NbColonnesAvis") < 8 Then

                ' The number of payment rows for the host sets how many middle lines the spacer
                ' needs.
                Dim nbLigneTotal As Integer = DS.Tables("DetailEncaiss").Select("Hote_Id = " & oRow("Hote_Id")).Length()
                If nbLigneTotal > 0 Then

                    ' The spacer has 4 fixed lines above, one "Ligne n" line per payment row, and
                    ' 2 fixed lines below. For 3 payment rows that gives 4 + 3 + 2 = 9 lines.
                    Dim separateur As String = "Dessus 1" & vbCrLf & "Dessus 2" & vbCrLf & "Dessus 3" & vbCrLf & "Dessus 4"
                    For I = 1 To nbLigneTotal
                        separateur &= vbCr & vbLf & "Ligne " & I
                    Next
                    ' vbCr & vbLf produces the same line break as vbCrLf, so all the lines split
                    ' the same way.
                    separateur &= vbCr & vbLf & "Dessous 1" & vbCrLf & "Dessous 2"
                    ' Every article-sale row of a qualifying host gets the same spacer text.
                    oRow("EspaceAuDessusPourEncaiss") = separateur
                End If
            End If
            If TraitementAnnule Then GoTo Fin
        Next

        If TraitementAnnule Then GoTo Fin
        'poser relation pour les deux tables
        Dim dCol1, dCol2, dCol3 As DataColumn
        ' propriété *ParentColumns* de l'objet *Relation*
        dCol1 = DS.Tables("Solde").Columns("Hote_Id")
        ' propriété *ChildColumns* de l'objet *Relation*
        dCol2 = DS.Tables("AvisConso").Columns("Hote_Id")
        ' The last argument is False, so no unique constraint is put on Solde.Hote_Id and no
        ' foreign key is enforced. AvisConso rows whose host is missing from Solde are still
        ' accepted.
        Dim ChildRelation As New DataRelation("rel", dCol1, dCol2, False)
        ' The relation name "rel" links each host's Solde row to its daily AvisConso rows.
        DS.Relations.Add(ChildRelation)

        dCol1 = DS.Tables("Solde").Columns("Hote_Id")
        ' propriété *ChildColumns* de l'objet *Relation*
        dCol3 = DS.Tables("DetailEncaiss").Columns("Hote_Id")
        ' The relation "relB" links Solde to DetailEncaiss in the same way. DetailArticleAVendre
        ' gets no relation and is only reached by table name.
        Dim SecondChildRelation As New DataRelation("relB", dCol1, dCol3, False)
        DS.Relations.Add(SecondChildRelation)

        If TraitementAnnule Then GoTo Fin

        ' Remplissage des lignes
        grdAvis.DataSource = DS
        ' UpdateData is called after the DataSet and its relations are complete, and
        ' ModifGridAvisSituation then adjusts the grid that results.
        grdAvis.UpdateData()

        ' Modification de la grille
        ModifGridAvisSituation()

Fin:
        ' Fin is reached after success, a query error and a cancellation alike, so the cursor is
        ' always set back to normal.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
End Class
