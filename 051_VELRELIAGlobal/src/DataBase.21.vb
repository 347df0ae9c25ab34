' Upgrades a PostgreSQL database to structure version 3.0 inside one transaction. The upgrade
' rebuilds the seven jet views and adds one rights row if it is absent. It then redefines the
' get_importwhere filter builder, recreates the four importtables functions, and records
' VersionBDD as 30. UpgradeV30 sends every statement through the shared BDD object in a fixed
' order and returns False at the first call that fails. The importtables functions copy rows from
' another database through dblink and build each remote WHERE clause by calling get_importwhere
' locally. The views are dropped before they are recreated because jet_tous reads from jet_vendu.
#Region "Imports"
Option Strict Off
Option Explicit On

#End Region

Partial Public Class DataBase

#Region "Méthodes de mise à jour de la structure - Suite"

  ''' <summary>
  ''' Runs the 3.0 upgrade as one ordered script: open, begin a transaction, rebuild the views, add
  ''' the rights row, replace the SQL functions, write the version number, commit, close. It returns
  ''' True only when every BDD call reports success. The first call that returns False makes the
  ''' method return False, and no later statement is sent, so the VersionBDD update is reached only
  ''' when all the structural changes before it succeeded.
  ''' </summary>
  Private Shared Function UpgradeV30() As Boolean
    ' **************************************************************************
    ' Mise à jour de la structure de la base pour la version 3.0
    ' **************************************************************************

    Dim Sql As String

    ' Opening the connection is the first step; if it fails, nothing is sent and the upgrade
    ' reports False.
    If Not BDD.Open Then Return False

    ' Every statement up to the version update runs inside this transaction, which is committed
    ' only near the end, so the structural changes and the new version number are stored together.
    If Not BDD.BeginTransaction(False) Then Return False
    ' The views are dropped rather than only replaced, because PostgreSQL's CREATE OR REPLACE VIEW
    ' cannot rename, retype or remove existing columns. jet_tous comes first because it selects
    ' from jet_vendu, and a view cannot be dropped while another view depends on it.
    Sql = "  DROP VIEW jet_tous;"
    Sql += " DROP VIEW jet_consomme;"
    Sql += " DROP VIEW jet_vendu_consomme;"
    Sql += " DROP VIEW jet_consomme_vendu;"
    Sql += " DROP VIEW jet_vendu;"
    Sql += " DROP VIEW jet_brule;"
    Sql += " DROP VIEW jet_active;"
    ' The seven DROP VIEW statements go in one batch without IF EXISTS, so if any of these views
    ' is missing the batch fails and the upgrade returns False.
    If Not BDD.ExecuteCommand(Sql, False) Then Return False


    ' jet_active lists jets that have never been recorded in tsc_journal and are neither burned
    ' (jet_brule) nor purged (jet_purge). The event dates and journal ids such jets cannot have
    ' are filled with typed NULLs.
    Sql = " CREATE OR REPLACE VIEW jet_active AS "
    ' All seven views expose the same twelve columns in the same order and types, so jet_tous can
    ' UNION them. The NULL::timestamp and NULL::numeric casts give the empty columns a definite
    ' type that lines up with the real timestamp and numeric columns of the other views.
    Sql += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, NULL::timestamp without time zone AS jet_brule, NULL::timestamp without time zone AS jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, NULL::numeric AS JournalEncaiss_Id"
    Sql += " FROM tsf_jet"
    Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
    Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
    ' The LEFT JOIN combined with the tsc_journal.jet_id IS NULL test keeps only jets with no
    ' journal line at all; a jet with even one journal line is left out.
    Sql += "	LEFT JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
    Sql += " WHERE tsc_journal.jet_id Is NULL And tsf_jet.jet_brule Is NULL And tsf_jet.jet_purge Is NULL"
    ' Numbers in ORDER BY are select-list positions: 6, 7, 8 and 9 are the jet_brule, jet_purge,
    ' jet_consomme and jet_vendu output columns, all NULL in this view.
    Sql += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_active, 6, 7, 8, 9, tsf_jet.jet_utilisateur, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom;"
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' jet_brule lists every burned jet, whether or not it has journal lines, with its real
    ' jet_brule date and the other event columns set to NULL.
    Sql = " CREATE OR REPLACE VIEW jet_brule AS "
    Sql += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, NULL::timestamp without time zone AS jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, NULL::numeric AS JournalEncaiss_Id"
    Sql += " FROM tsf_jet"
    Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
    Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
    ' There is no journal join and no purge test, so a jet that is both burned and purged, or
    ' burned after journal activity, still appears here.
    Sql += " WHERE Not tsf_jet.jet_brule Is NULL"
    Sql += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, 7, 8, 9, tsf_jet.jet_utilisateur, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom;"
    If Not BDD.ExecuteCommand(Sql, False) Then Return False


    ' jet_vendu yields one row per cashing journal line, meaning a tsc_journal row linked to
    ' tsc_journalencaiss, of a jet that has no restaurant journal line. jet_vendu takes its value
    ' from journal_date_heure_action, and JournalEncaiss_Id comes from the encaiss row.
    Sql = " CREATE OR REPLACE VIEW jet_vendu AS "
    Sql += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, tsc_journal.journal_date_heure_action AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, JournalEncaiss_Id"
    Sql += " FROM tsf_jet"
    Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
    Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
    ' The inner joins multiply rows: a jet with two encaiss-linked journal lines appears twice,
    ' once per line, with different jet_vendu values.
    Sql += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
    Sql += "	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
    ' The correlated NOT EXISTS compares the inner alias jet with the outer tsf_jet. A single
    ' tsc_journalresto line for the same jet removes all of that jet's rows from this view; its
    ' cashing lines then appear in jet_vendu_consomme instead.
    Sql += " WHERE NOT (EXISTS ( SELECT 1"
    Sql += " FROM tsf_jet jet"
    Sql += "	JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id"
    Sql += "	JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id"
    Sql += "		WHERE jet.jet_id = tsf_jet.jet_id))"
    ' Position 8 is the NULL jet_consomme column.
    Sql += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, 8, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;"
    If Not BDD.ExecuteCommand(Sql, False) Then Return False


    ' jet_consomme mirrors jet_vendu: one row per restaurant journal line of a jet that has no
    ' cashing line. jet_consomme comes from the action time and JournalResto_Id from the resto
    ' row.
    Sql = " CREATE OR REPLACE VIEW jet_consomme AS "
    Sql += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, JournalResto_Id, NULL::numeric AS JournalEncaiss_Id"
    Sql += " FROM tsf_jet"
    Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
    Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
    Sql += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
    Sql += "	JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id"
    ' Example: a jet with one tsc_journalresto line and no tsc_journalencaiss line gives one row
    ' here; once an encaiss line exists for it, that row moves to jet_consomme_vendu.
    Sql += " WHERE NOT (EXISTS ( SELECT 1"
    Sql += " FROM tsf_jet jet"
    Sql += "	JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id"
    Sql += "	JOIN tsc_journalencaiss ON tsc_journalencaiss.journal_id = tsc_journal.journal_id"
    Sql += "		WHERE jet.jet_id = tsf_jet.jet_id))"
    ' Position 9 is the NULL jet_vendu column.
    Sql += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, 9, tsf_jet.jet_utilisateur;"
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' jet_consomme_vendu keeps the restaurant lines of jets that also have at least one cashing
    ' line. Its columns are filled as in jet_consomme, so the cashing side shows only through the
    ' EXISTS test and not in the output.
    Sql = " CREATE OR REPLACE VIEW jet_consomme_vendu AS "
    Sql += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, JournalResto_Id, NULL::numeric AS JournalEncaiss_Id"
    Sql += " FROM tsf_jet"
    Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
    Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
    Sql += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
    Sql += "	JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id"
    ' This positive EXISTS is the complement of the NOT EXISTS in jet_consomme, so each restaurant
    ' line of a jet lands in exactly one of those two views.
    Sql += " WHERE (EXISTS ( SELECT 1"
    Sql += " FROM tsf_jet jet"
    Sql += "	JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id"
    Sql += "	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
    Sql += " WHERE jet.jet_id = tsf_jet.jet_id))"
    Sql += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;"
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' jet_vendu_consomme is the counterpart for cashing lines: one row per encaiss-linked line of
    ' a jet that also has a restaurant line. Together, jet_vendu and jet_vendu_consomme hold each
    ' cashing line exactly once.
    Sql = " CREATE OR REPLACE VIEW jet_vendu_consomme AS "
    Sql += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, tsc_journal.journal_date_heure_action AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, JournalEncaiss_Id"
    Sql += " FROM tsf_jet"
    Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
    Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
    Sql += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
    Sql += "	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
    Sql += " WHERE (EXISTS ( SELECT 1"
    Sql += "	FROM tsf_jet jet"
    Sql += "		JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id"
    Sql += "		JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id"
    Sql += "			WHERE jet.jet_id = tsf_jet.jet_id))"
    Sql += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;" & vbCrLf
    ' The owner change travels in the same string as the CREATE VIEW. PostgreSQL accepts ALTER
    ' TABLE on a view for changing its owner, and the statement needs a role named postgres to
    ' exist.
    Sql += " ALTER TABLE jet_vendu_consomme OWNER TO postgres;" & vbCrLf
    ' This batch goes through ExecuteUpdate rather than ExecuteCommand; as with every other step,
    ' a False result ends the upgrade.
    If Not BDD.ExecuteUpdate(Sql, False) Then Return False

    ' jet_tous merges three sets in the common twelve-column shape: jets with no journal line,
    ' restaurant lines without a journal_piece, and every jet_vendu row. It must be created after
    ' jet_vendu, which it reads by name.
    Sql = " CREATE OR REPLACE VIEW jet_tous AS "
    ' First branch: jets with no journal line. Unlike jet_active, there is no burned or purged
    ' filter, so burned and purged jets without journal lines are included with their dates.
    Sql += " ( SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, NULL::numeric AS JournalEncaiss_Id"
    Sql += " FROM tsf_jet"
    Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
    Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
    Sql += "	LEFT JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
    Sql += " WHERE tsc_journal.journal_id Is NULL"
    Sql += " UNION "
    ' Second branch: restaurant journal lines, whatever cashing lines the jet has. Cashing lines
    ' of jets that also have resto lines do not reach jet_tous, because the third branch reads
    ' jet_vendu, which drops such jets.
    Sql += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, JournalResto_Id, NULL::numeric AS JournalEncaiss_Id"
    Sql += " FROM tsf_jet"
    Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
    Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
    Sql += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
    Sql += "	JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id"
    ' Resto lines that carry a journal_piece value are left out of this branch and so, having no
    ' other branch, out of jet_tous.
    Sql += " WHERE tsc_journal.journal_piece IS NULL)"
    Sql += " UNION "
    ' The third branch reads the jet_vendu view, which is why jet_tous is dropped before it and
    ' created after it.
    Sql += " SELECT jet_vendu.jet_id, jet_vendu.etab_id, jet_vendu.etab_nom, jet_vendu.jet_cj, jet_vendu.jet_active, jet_vendu.jet_brule, jet_vendu.jet_purge, jet_vendu.jet_consomme, jet_vendu.jet_vendu, jet_vendu.jet_utilisateur, jet_vendu.JournalResto_Id, jet_vendu.JournalEncaiss_Id"
    Sql += "	FROM jet_vendu"
    ' UNION removes rows that are identical in all twelve columns; the result is ordered by
    ' position 5 (jet_active), then position 9 (jet_vendu).
    Sql += " ORDER BY 5, 9;"
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' Rights step: look for a TSF_DroitGroupe row with GroupeUser_Id 1 and DroitGroupe_Droit_Soft
    ' 135, and insert one only if none exists, so a database that already has it gets no
    ' duplicate.
    Dim ds As New DataSet
    ' The result is loaded into ds under the table name Droit, which the row-count test reads
    ' back; a failed select ends the upgrade.
    If Not BDD.ExecuteSelect("SELECT DroitGroupe_Id FROM TSF_DroitGroupe " _
                             & "WHERE GroupeUser_Id = 1 AND DroitGroupe_Droit_Soft = " _
                             & 135, "Droit", ds, False) Then Return False
    ' Zero rows means the right is missing; any positive count, including more than one, skips the
    ' insert.
    If ds.Tables("Droit").Rows.Count = 0 Then
      Sql = "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, " _
            & "DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
      ' The id comes from NextId('TSF_DroitGroupe'), evaluated by the database. The VB
      ' concatenation turns 135 and 2 into literal text, giving VALUES (NextId(...), 1, 135, 2,
      ' Null).
      Sql += "    VALUES (NextId('TSF_DroitGroupe'), 1, " & 135 & ", " _
             & 2 & ", Null ); " & vbCrLf
      If Not BDD.ExecuteInsert(Sql, False) Then Return False
    End If

    ' get_importwhere returns, as text, a WHERE-clause fragment that the importtables functions
    ' splice into their remote dblink queries. It chooses the join column from TableLiee and
    ' always builds the active-hote test. For the three journal tables it wraps that test in a
    ' journal rule whose first part depends on the sixth argument, InclureQuota.
    Sql = "  CREATE OR REPLACE FUNCTION get_importwhere(""varchar"", ""varchar"", ""varchar"", ""varchar"", ""varchar"", bool) " & vbCrLf
    Sql += "   RETURNS ""varchar"" AS " & vbCrLf
    Sql += " $BODY$DECLARE " & vbCrLf & vbCrLf
    ' Every input except InclureQuota is varchar and is pasted into the generated text: DateJour
    ' between quotes as a date literal, AppliUsed and CptAffectUsed inside IN (...) lists, and
    ' AvecAide as a bare boolean expression. Each must therefore already be valid SQL text for
    ' that position.
    Sql += " DateJour ALIAS FOR $1; " & vbCrLf
    Sql += " TableLiee ALIAS FOR $2; " & vbCrLf
    Sql += " AppliUsed ALIAS FOR $3; " & vbCrLf
    Sql += " CptAffectUsed ALIAS FOR $4; " & vbCrLf
    Sql += " AvecAide ALIAS FOR $5; " & vbCrLf & vbCrLf
    Sql += " InclureQuota ALIAS FOR $6; " & vbCrLf & vbCrLf
    Sql += " WhereCondition VarChar; " & vbCrLf
    Sql += " Liaison VarChar; " & vbCrLf
    Sql += " Journal VarChar; " & vbCrLf & vbCrLf
    Sql += " BEGIN " & vbCrLf & vbCrLf
    ' WhereCondition and Journal start as empty strings so the || concatenations below never meet
    ' a NULL, which would turn the whole result NULL. Liaison needs no start value because both
    ' branches of the next IF assign it.
    Sql += " WhereCondition :=''; " & vbCrLf
    Sql += " Journal := ''; " & vbCrLf & vbCrLf
    Sql += " --La table HoteInfos est lié avec HoteInfos_Id - les autres, avec Hote_Id " & vbCrLf
    ' UPPER on both sides makes the match case-insensitive. Example: TableLiee 'TSF_Message' gives
    ' 'H.Hote_Id = TSF_Message.Hote_Id', and 'TSF_HoteInfos' gives 'H.HoteInfos_Id =
    ' TSF_HoteInfos.HoteInfos_Id'. The table named must appear in the FROM of the remote query
    ' that receives the fragment.
    Sql += " IF UPPER(TableLiee) = UPPER('TSF_HoteInfos') THEN  " & vbCrLf
    Sql += "    Liaison := 'H.HoteInfos_Id = ' || TableLiee || '.HoteInfos_Id'; " & vbCrLf & vbCrLf
    Sql += " ELSE " & vbCrLf
    Sql += "    Liaison := 'H.Hote_Id = ' || TableLiee || '.Hote_Id'; " & vbCrLf & vbCrLf
    Sql += " END IF; " & vbCrLf & vbCrLf
    Sql += " -- Requete de sélection utilisée dans ImportTables... " & vbCrLf
    ' Active-hote test: an EXISTS over TSF_Hote (alias H), linked by Liaison. It keeps rows whose
    ' hote is not deleted, has no exit date or one after DateJour, and has either no division or a
    ' division not flagged Division_Sortante. The ''' sequences become single quotes in the
    ' result, so a day D gives H.Hote_Date_Sortie > 'D'.
    Sql += " WhereCondition :=  'Exists (SELECT 1 FROM TSF_Hote AS H WHERE H.Hote_Supprime = False AND ' || Liaison || ' AND (H.Hote_Date_Sortie IS Null OR H.Hote_Date_Sortie > ''' || DateJour || ''') AND (H.Division_Id Is Null OR Exists (SELECT 1 FROM TSF_Division WHERE TSF_Division.Division_Sortante = False AND H.Division_Id = TSF_Division.Division_Id)))'; " & vbCrLf & vbCrLf
    Sql += " -- Requete du Journal " & vbCrLf
    ' Only TSC_Journal, TSC_JournalResto and TSC_JournalPhotocopie get the journal rule; every
    ' other name gets the active-hote test alone. The rule names TSC_Journal columns directly, so
    ' the callers that filter resto or photocopy lines join TSC_Journal and pass 'TSC_Journal' as
    ' TableLiee.
    Sql += " IF UPPER(TableLiee) = UPPER('TSC_Journal') OR UPPER(TableLiee) = UPPER('TSC_JournalResto') OR UPPER(TableLiee) = UPPER('TSC_JournalPhotocopie')  THEN " & vbCrLf & vbCrLf
    Sql += "    Journal := '             ( '; " & vbCrLf & vbCrLf
    ' With InclureQuota, the first part accepts a journal line only when Journal_Passage_Ok is
    ' true and one of three conditions holds: the line is dated DateJour, a hote quota covers the
    ' line's date, or a jet quota covers it. Either kind of quota must belong to one of the
    ' AppliUsed applications.
    Sql += "    IF InclureQuota THEN " & vbCrLf
    Sql += "      Journal := Journal || '  ( '; " & vbCrLf
    Sql += "      Journal := Journal || '    TSC_Journal.Journal_Passage_Ok '; " & vbCrLf
    Sql += "      Journal := Journal || '    AND '; " & vbCrLf
    Sql += "      Journal := Journal || '    ( '; " & vbCrLf
    ' ::date on both sides compares calendar days only, so any time of day on DateJour matches.
    Sql += "      Journal := Journal || '      TSC_Journal.Journal_Date_Heure_Action::date = ''' || DateJour || '''::date '; " & vbCrLf
    Sql += "      Journal := Journal || '      OR '; " & vbCrLf
    ' Hote quota: a TSF_Quota row with the line's Hote_Id and an Appli_Id listed in AppliUsed that
    ' passes either the period rule or the frequency rule below.
    Sql += "      Journal := Journal || '      Exists ( SELECT 1 '; " & vbCrLf
    Sql += "      Journal := Journal || '               FROM TSF_Quota  '; " & vbCrLf
    Sql += "      Journal := Journal || '               WHERE TSC_Journal.Hote_Id = TSF_Quota.Hote_Id '; " & vbCrLf
    Sql += "      Journal := Journal || '                 AND TSF_Quota.Appli_Id IN (' || AppliUsed || ') '; " & vbCrLf
    Sql += "      Journal := Journal || '                 AND '; " & vbCrLf
    Sql += "      Journal := Journal || '                 ( '; " & vbCrLf
    Sql += "      Journal := Journal || '                   ( '; " & vbCrLf
    ' These --Quotas lines sit between plpgsql statements, not inside quoted strings, so they
    ' comment the function body and never reach the generated clause.
    Sql += "                                                  --Quotas de type Periode " & vbCrLf
    ' Period rule, used when Quota_Frequence is NULL: a NULL Quota_Debut or Quota_Fin leaves that
    ' side open. Otherwise, with start S, end E, line date L and day D, the quota passes only when
    ' S <= D, S <= L, E >= D and E >= L.
    Sql += "      Journal := Journal || '                     Quota_Frequence IS Null '; " & vbCrLf
    Sql += "      Journal := Journal || '                     AND (Quota_Debut IS Null OR (Quota_Debut <= ''' || DateJour || '''::date AND Quota_Debut <= Journal_Date_Heure_Action::date)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                     AND (Quota_Fin   IS Null OR (Quota_Fin   >= ''' || DateJour || '''::date AND Quota_Fin   >= Journal_Date_Heure_Action::date)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                   ) '; " & vbCrLf
    Sql += "      Journal := Journal || '                   OR '; " & vbCrLf
    Sql += "      Journal := Journal || '                   ( '; " & vbCrLf
    Sql += "                                                  --Quotas de type Frequence " & vbCrLf
    Sql += "      Journal := Journal || '                     Quota_Frequence IS NOT Null '; " & vbCrLf
    Sql += "      Journal := Journal || '                     AND '; " & vbCrLf
    Sql += "      Journal := Journal || '                     ( '; " & vbCrLf
    ' Frequency rule: the VB concatenation writes the codes as literal lists, here IN (1,2,3).
    ' Each group of codes gets a look-back window from CURRENT_DATE, which the remote server
    ' evaluates when it runs the clause. Codes 1-3 keep lines from yesterday on; 4-11, from 8 days
    ' back; 12, from 32; 13, from 100; 14, from 190; 15-16, from 370. Codes 0 or below match none
    ' of the groups.
    Sql += "      Journal := Journal || '                          (Quota_Frequence IN (" _
           & 1 & "," _
           & 2 & "," _
           & 3 & ")             AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 1)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence IN (" _
           & 4 & "," _
           & 5 & "," _
           & 6 & "," _
           & 7 & "," _
           & 8 & "," _
           & 9 & "," _
           & 10 & "," _
           & 11 & ") AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 8)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence = " & 12 & "                   AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 32)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence = " & 13 & "                   AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 100)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence = " & 14 & "                   AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 190)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence IN (" _
           & 15 & "," _
           & 16 & ")             AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 370)) '; " & vbCrLf
    ' Quota_Frequence 17 or above has no date bound, so such a quota admits journal lines of any
    ' age.
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence >= 17) '; " & vbCrLf
    Sql += "      Journal := Journal || '                     ) '; " & vbCrLf
    Sql += "      Journal := Journal || '                   ) '; " & vbCrLf
    Sql += "      Journal := Journal || '                 ) '; " & vbCrLf
    Sql += "      Journal := Journal || '             )  '; " & vbCrLf
    Sql += "      Journal := Journal || '      OR  '; " & vbCrLf
    ' Jet quota: the same period and frequency rules, but the quota is tied to the line's jet
    ' through Jet_Id rather than to its hote; a line whose Jet_Id is NULL never matches this
    ' branch.
    Sql += "      Journal := Journal || '      Exists ( SELECT 1 '; " & vbCrLf
    Sql += "      Journal := Journal || '               FROM TSF_Quota  '; " & vbCrLf
    Sql += "      Journal := Journal || '               WHERE TSC_Journal.Jet_Id = TSF_Quota.Jet_Id '; " & vbCrLf
    Sql += "      Journal := Journal || '                 AND TSF_Quota.Appli_Id IN (' || AppliUsed || ') '; " & vbCrLf
    Sql += "      Journal := Journal || '                 AND '; " & vbCrLf
    Sql += "      Journal := Journal || '                 ( '; " & vbCrLf
    Sql += "      Journal := Journal || '                   ( '; " & vbCrLf
    Sql += "                                                  --Quotas de type Periode " & vbCrLf
    Sql += "      Journal := Journal || '                     Quota_Frequence IS Null '; " & vbCrLf
    Sql += "      Journal := Journal || '                     AND (Quota_Debut IS Null OR (Quota_Debut <= ''' || DateJour || '''::date AND Quota_Debut <= Journal_Date_Heure_Action::date)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                     AND (Quota_Fin   IS Null OR (Quota_Fin   >= ''' || DateJour || '''::date AND Quota_Fin   >= Journal_Date_Heure_Action::date)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                   ) '; " & vbCrLf
    Sql += "      Journal := Journal || '                   OR '; " & vbCrLf
    Sql += "      Journal := Journal || '                   ( '; " & vbCrLf
    Sql += "                                                  --Quotas de type Frequence " & vbCrLf
    Sql += "      Journal := Journal || '                     Quota_Frequence IS NOT Null '; " & vbCrLf
    Sql += "      Journal := Journal || '                     AND '; " & vbCrLf
    Sql += "      Journal := Journal || '                     ( '; " & vbCrLf
    Sql += "      Journal := Journal || '                          (Quota_Frequence IN (" _
           & 1 & "," _
           & 2 & "," _
           & 3 & ")             AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 1)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence IN (" _
           & 4 & "," _
           & 5 & "," _
           & 6 & "," _
           & 7 & "," _
           & 8 & "," _
           & 9 & "," _
           & 10 & "," _
           & 11 & ") AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 8)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence = " & 12 & "                   AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 32)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence = " & 13 & "                   AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 100)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence = " & 14 & "                   AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 190)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence IN (" _
           & 15 & "," _
           & 16 & ")             AND Journal_Date_Heure_Action::date >= (CURRENT_DATE - 370)) '; " & vbCrLf
    Sql += "      Journal := Journal || '                       OR (Quota_Frequence >= 17) '; " & vbCrLf
    Sql += "      Journal := Journal || '                     ) '; " & vbCrLf
    Sql += "      Journal := Journal || '                   ) '; " & vbCrLf
    Sql += "      Journal := Journal || '                 ) '; " & vbCrLf
    Sql += "      Journal := Journal || '             )  '; " & vbCrLf
    ' These two closings end the group opened after Passage_Ok and the group opened before it,
    ' leaving the outer parenthesis from the start of Journal open for the aide clause.
    Sql += "      Journal := Journal || '    ) '; " & vbCrLf
    Sql += "      Journal := Journal || '  ) '; " & vbCrLf
    ' Without InclureQuota, the first part instead accepts lines not yet tied to a Bfm (Bfm_Id
    ' NULL) whose Compte_Id has a TSC_CptAffect row with CptAffect_Application in CptAffectUsed;
    ' Passage_Ok and quotas are not looked at.
    Sql += "    ELSE " & vbCrLf
    Sql += "      Journal := Journal || '  ( '; " & vbCrLf
    Sql += "      Journal := Journal || '    TSC_Journal.Bfm_Id IS Null  '; " & vbCrLf
    Sql += "      Journal := Journal || '    AND '; " & vbCrLf
    Sql += "      Journal := Journal || '    ( Exists ( SELECT 1 '; " & vbCrLf
    Sql += "      Journal := Journal || '               FROM TSC_CptAffect '; " & vbCrLf
    ' CptAffectUsed is pasted into IN (...), so it must be a comma-separated list; an empty value
    ' would give IN (), which PostgreSQL rejects.
    Sql += "      Journal := Journal || '               WHERE TSC_CptAffect.CptAffect_Application IN (' || CptAffectUsed || ') '; " & vbCrLf
    Sql += "      Journal := Journal || '                 AND TSC_Journal.Compte_Id = TSC_CptAffect.Compte_Id '; " & vbCrLf
    Sql += "      Journal := Journal || '              )  '; " & vbCrLf
    Sql += "      Journal := Journal || '    ) '; " & vbCrLf
    Sql += "      Journal := Journal || '  ) '; " & vbCrLf
    Sql += "    END IF; " & vbCrLf & vbCrLf
    ' Either first part is OR-ed with the aide clause. When AvecAide evaluates true, a line with
    ' an Aide_Id is kept if AID_HoteAide pairs that hote with that aide and the action time lies
    ' within the optional start and end dates.
    Sql += "    Journal := Journal || '    OR '; " & vbCrLf
    ' AvecAide is inserted verbatim: 'False' turns the clause into False AND ... and disables it,
    ' 'True' enables it, and text that is not a SQL boolean expression makes the remote query
    ' fail.
    Sql += "    Journal := Journal || '    ( ' || AvecAide || ' '; " & vbCrLf
    Sql += "    Journal := Journal || '      AND '; " & vbCrLf
    Sql += "    Journal := Journal || '      TSC_Journal.Aide_Id IS NOT Null '; " & vbCrLf
    Sql += "    Journal := Journal || '      AND '; " & vbCrLf
    Sql += "    Journal := Journal || '      Exists ( SELECT 1 '; " & vbCrLf
    Sql += "    Journal := Journal || '               FROM AID_HoteAide AS HA '; " & vbCrLf
    Sql += "    Journal := Journal || '               WHERE HA.Hote_Id = TSC_Journal.Hote_Id '; " & vbCrLf
    Sql += "    Journal := Journal || '                 AND HA.Aide_Id = TSC_Journal.Aide_Id '; " & vbCrLf
    Sql += "    Journal := Journal || '                 AND ( HA.HoteAide_Date_Debut IS Null OR HA.HoteAide_Date_Debut <= TSC_Journal.Journal_Date_Heure_Action ) '; " & vbCrLf
    Sql += "    Journal := Journal || '                 AND ( HA.HoteAide_Date_Fin   IS Null OR HA.HoteAide_Date_Fin   >= TSC_Journal.Journal_Date_Heure_Action ) '; " & vbCrLf
    Sql += "    Journal := Journal || '              )  '; " & vbCrLf
    Sql += "    Journal := Journal || '    ) '; " & vbCrLf
    Sql += "    Journal := Journal || '  ) '; " & vbCrLf
    ' The journal rule is then AND-ed with a second group: a line passes if its jet is neither
    ' burned nor purged, or if its hote passes the active-hote test built earlier. Example: given
    ' a passing first part, a line of a deleted hote paid with a live jet is kept, but the same
    ' line with a burned jet is dropped. A line without a jet depends on the hote test alone.
    Sql += "    Journal := Journal || '  AND '; " & vbCrLf
    Sql += "    Journal := Journal || '  ( '; " & vbCrLf
    Sql += "    Journal := Journal || '    ( Exists (SELECT 1 FROM TSF_Jet WHERE TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null AND TSF_Jet.Jet_Id = TSC_Journal.Jet_Id) ) '; " & vbCrLf
    Sql += "    Journal := Journal || '    OR '; " & vbCrLf
    Sql += "    Journal := Journal || '    ( '  || WhereCondition || ') '; " & vbCrLf
    Sql += "    Journal := Journal || '  ) '; " & vbCrLf & vbCrLf
    ' For journal tables, the returned text is therefore (first part OR aide) AND (live jet OR
    ' active hote), replacing the plain hote test.
    Sql += " WhereCondition := Journal; " & vbCrLf & vbCrLf
    Sql += " END IF; " & vbCrLf & vbCrLf
    ' Non-journal tables reach this point with WhereCondition still holding only the active-hote
    ' test.
    Sql += " RETURN WhereCondition; " & vbCrLf & vbCrLf
    Sql += " END; " & vbCrLf
    Sql += " $BODY$ " & vbCrLf
    ' Declared IMMUTABLE: the function reads no table and only builds text, and the CURRENT_DATE
    ' it mentions sits inside the generated string, so its result depends on its arguments alone.
    Sql += "   LANGUAGE 'plpgsql' IMMUTABLE; " & vbCrLf
    ' The full argument list tells PostgreSQL which overload to alter, here the six-argument one.
    Sql += " ALTER FUNCTION get_importwhere(""varchar"", ""varchar"", ""varchar"", ""varchar"", ""varchar"", bool) OWNER TO postgres; " & vbCrLf
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' The five-argument get_importwhere is redefined as a wrapper, so every caller that passes
    ' five arguments, including most of the import queries below, gets the quota-based journal
    ' rule.
    Sql = "  CREATE OR REPLACE FUNCTION get_importwhere(""varchar"", ""varchar"", ""varchar"", ""varchar"", ""varchar"") " & vbCrLf
    Sql += "   RETURNS ""varchar"" AS " & vbCrLf
    Sql += " $BODY$DECLARE " & vbCrLf & vbCrLf
    Sql += " DateJour ALIAS FOR $1; " & vbCrLf
    Sql += " TableLiee ALIAS FOR $2; " & vbCrLf
    Sql += " AppliUsed ALIAS FOR $3; " & vbCrLf
    Sql += " CptAffectUsed ALIAS FOR $4; " & vbCrLf
    Sql += " AvecAide ALIAS FOR $5; " & vbCrLf & vbCrLf
    Sql += " BEGIN " & vbCrLf & vbCrLf
    ' Delegates with InclureQuota True. Within these functions, only the TSC_HoteCompte balance
    ' query calls the six-argument form directly, and it passes False.
    Sql += " RETURN get_importwhere(DateJour, TableLiee, AppliUsed, CptAffectUsed, AvecAide, True); " & vbCrLf & vbCrLf
    Sql += " END; " & vbCrLf
    Sql += " $BODY$ " & vbCrLf
    Sql += "   LANGUAGE 'plpgsql' IMMUTABLE; " & vbCrLf
    Sql += " ALTER FUNCTION get_importwhere(""varchar"", ""varchar"", ""varchar"", ""varchar"", ""varchar"") OWNER TO postgres; " & vbCrLf
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' The old import functions take fewer parameters, and CREATE OR REPLACE FUNCTION only replaces
    ' a function with identical argument types, so without these drops the old versions would
    ' survive as separate overloads. No DROP uses IF EXISTS, so a database lacking one of them
    ' fails here and the upgrade returns False.
    Sql = "  DROP FUNCTION importtables3(character varying, character varying, character varying, character varying); " & vbCrLf
    Sql += " DROP FUNCTION importtables4(""varchar"", ""varchar""); " & vbCrLf
    Sql += " DROP FUNCTION importtables5(""varchar"", ""varchar""); " & vbCrLf
    Sql += " DROP FUNCTION importtables6(""varchar"", ""varchar""); " & vbCrLf
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' importtables3 copies configuration, jet, hote and account data from the database reached
    ' through Connect into local tables of the same names. It runs one INSERT ... SELECT * FROM
    ' dblink per table, in the order written, and an error in any statement aborts the whole
    ' function call.
    Sql = "CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" & vbCrLf
    Sql += " RETURNS void AS" & vbCrLf
    Sql += " $BODY$DECLARE" & vbCrLf
    ' Connect is handed to dblink as its connection argument, and DateJour is the reference day
    ' pasted into remote filters. DateDebut and DateFin bound the planning dates, and the last
    ' three arguments pass straight on to get_importwhere.
    Sql += "   Connect ALIAS FOR $1;" & vbCrLf
    Sql += "   DateJour ALIAS FOR $2;" & vbCrLf
    Sql += "   DateDebut ALIAS FOR $3;" & vbCrLf
    Sql += "   DateFin ALIAS FOR $4;" & vbCrLf
    Sql += "   AppliUsed ALIAS FOR $5;" & vbCrLf
    Sql += "   CptAffectUsed ALIAS FOR $6;" & vbCrLf
    Sql += "   AvecAide ALIAS FOR $7;" & vbCrLf
    Sql += "  BEGIN" & vbCrLf
    Sql += " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
    ' dblink returns untyped records, so each call carries an AS Table1(...) list that must match
    ' the remote columns in count, order and type. SELECT * then inserts them by position, so the
    ' local table needs the same columns in the same order; adding a column on either side means
    ' editing this list.
    Sql += " INSERT INTO RTD_Config" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " config_id numeric," & vbCrLf
    Sql += " config_message_prof varchar(100)," & vbCrLf
    Sql += " config_message_tut varchar(100)," & vbCrLf
    Sql += " config_message_sms varchar(120)" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO RTD_Grille" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " grille_id numeric," & vbCrLf
    Sql += " grille_lun char(168)," & vbCrLf
    Sql += " grille_mar char(168)," & vbCrLf
    Sql += " grille_mer char(168)," & vbCrLf
    Sql += " grille_jeu char(168)," & vbCrLf
    Sql += " grille_ven char(168)," & vbCrLf
    Sql += " grille_sam char(168)," & vbCrLf
    Sql += " grille_dim char(168)," & vbCrLf
    Sql += " grille_lib varchar(20)" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_JetDistrib" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " jetdistrib_id numeric," & vbCrLf
    Sql += " jetdistrib_lib varchar(20)," & vbCrLf
    Sql += " etab_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    ' Only jets that are neither burned nor purged on the remote side are copied, the same
    ' live-jet test the journal rule applies.
    Sql += " INSERT INTO TSF_Jet" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * " & vbCrLf
    Sql += "   FROM TSF_Jet" & vbCrLf
    Sql += "  WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
    Sql += "     AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " jet_id numeric," & vbCrLf
    Sql += " jetdistrib_id numeric," & vbCrLf
    Sql += " jet_cj int8," & vbCrLf
    Sql += " tarif_id numeric," & vbCrLf
    Sql += " jet_active timestamp," & vbCrLf
    Sql += " jet_brule timestamp," & vbCrLf
    Sql += " jet_purge timestamp," & vbCrLf
    Sql += " jet_utilisateur varchar(80)," & vbCrLf
    Sql += " jet_memo varchar(250)" & vbCrLf
    Sql += " );" & vbCrLf
    ' Divisions flagged Division_Sortante are skipped, matching the active-hote test, which
    ' accepts a hote's division only when it is not outgoing.
    Sql += " INSERT INTO TSF_Division" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * " & vbCrLf
    Sql += "   FROM TSF_Division" & vbCrLf
    Sql += "       WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " division_id numeric," & vbCrLf
    Sql += " etab_id numeric," & vbCrLf
    Sql += " niveau_id numeric," & vbCrLf
    Sql += " grille_id numeric," & vbCrLf
    Sql += " division_divcod varchar(50)," & vbCrLf
    Sql += " division_lib varchar(20)," & vbCrLf
    Sql += " division_sortante bool" & vbCrLf
    Sql += " );" & vbCrLf
    ' From here on the remote WHERE is assembled at call time: the local get_importwhere result is
    ' concatenated into the query text between ' || and || ', so the remote server receives the
    ' finished clause. For TSF_HoteInfos the clause joins through HoteInfos_Id, so an infos row is
    ' kept when an active hote points to it.
    Sql += " INSERT INTO TSF_HoteInfos" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
    Sql += "   FROM TSF_HoteInfos" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " hoteinfos_id numeric," & vbCrLf
    Sql += " hoteinfos_tel_dom varchar(20)," & vbCrLf
    Sql += " hoteinfos_tel_bur varchar(20)," & vbCrLf
    Sql += " hoteinfos_erenom varchar(30)," & vbCrLf
    Sql += " hoteinfos_erepre varchar(30)," & vbCrLf
    Sql += " hoteinfos_ereadr1 varchar(30)," & vbCrLf
    Sql += " hoteinfos_ereadr2 varchar(30)," & vbCrLf
    Sql += " hoteinfos_erelcom varchar(30)," & vbCrLf
    Sql += " hoteinfos_erecld char(6)," & vbCrLf
    Sql += " hoteinfos_elenoet char(5)," & vbCrLf
    Sql += " hoteinfos_ereno char(5)," & vbCrLf
    Sql += " hoteinfos_mail1 varchar(50)," & vbCrLf
    Sql += " hoteinfos_mail2 varchar(50)," & vbCrLf
    Sql += " hoteinfos_web varchar(50)," & vbCrLf
    Sql += " hoteinfos_identifiant varchar(15)," & vbCrLf
    Sql += " hoteinfos_annexe varchar(20)," & vbCrLf
    Sql += " hoteinfos_gsm varchar(14)," & vbCrLf
    Sql += " hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
    Sql += " hoteinfos_corres_debut date," & vbCrLf
    Sql += " hoteinfos_corres_fin date," & vbCrLf
    Sql += " hoteinfos_redoublant bool," & vbCrLf
    Sql += " hoteinfos_tag1 varchar(50)," & vbCrLf
    Sql += " hoteinfos_tag2 varchar(50)," & vbCrLf
    Sql += " hoteinfos_lastmodif date," & vbCrLf
    Sql += " hoteinfos_bookmark1 bool," & vbCrLf
    Sql += " hoteinfos_bookmark2 bool," & vbCrLf
    Sql += " hoteinfos_bookmark3 bool," & vbCrLf
    Sql += " hoteinfos_creation date," & vbCrLf
    Sql += " hoteinfos_immatriculation varchar(25)," & vbCrLf
    Sql += " hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
    Sql += " hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
    Sql += " hoteinfos_erenom_bis varchar(30)," & vbCrLf
    Sql += " hoteinfos_erepre_bis varchar(30)," & vbCrLf
    Sql += " hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
    Sql += " hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
    Sql += " hoteinfos_erecld_bis char(6)," & vbCrLf
    Sql += " hoteinfos_erelcom_bis varchar(30)," & vbCrLf
    Sql += " hoteinfos_mail2_bis varchar(50)," & vbCrLf
    Sql += " hoteinfos_gsm_tuteur_bis varchar(15)," & vbCrLf
    Sql += " hoteinfos_ine char(11)" & vbCrLf
    Sql += " );" & vbCrLf
    ' For TSF_Hote the clause reads H.Hote_Id = TSF_Hote.Hote_Id, so it keeps exactly the hotes
    ' that pass the active-hote test themselves.
    Sql += " INSERT INTO TSF_Hote" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
    Sql += "   FROM TSF_Hote" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " regime_id numeric," & vbCrLf
    Sql += " division_id numeric," & vbCrLf
    Sql += " etab_id numeric," & vbCrLf
    Sql += " hoteinfos_id numeric," & vbCrLf
    Sql += " hote_elecom int2," & vbCrLf
    Sql += " hote_elenom varchar(25)," & vbCrLf
    Sql += " hote_elepre varchar(25)," & vbCrLf
    Sql += " hote_carte int4," & vbCrLf
    Sql += " hote_carte2 varchar(20)," & vbCrLf
    Sql += " hote_mode int2," & vbCrLf
    Sql += " hote_carte_pass bool," & vbCrLf
    Sql += " hote_elesexe char(1)," & vbCrLf
    Sql += " hote_photo varchar(100)," & vbCrLf
    Sql += " hote_cas_particulier bool," & vbCrLf
    Sql += " hote_naissance date," & vbCrLf
    Sql += " hote_fiche_bloque bool," & vbCrLf
    Sql += " hote_supprime bool," & vbCrLf
    Sql += " hote_cache bool," & vbCrLf
    Sql += " hote_carte_codee int4," & vbCrLf
    Sql += " hote_date_sortie date," & vbCrLf
    Sql += " hote_carte_expiration date," & vbCrLf
    Sql += " hote_pwd varchar(10)," & vbCrLf
    Sql += " hote_carte3 varchar(20)" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_HoteMemo" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
    Sql += "   FROM TSF_HoteMemo" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " hotememo_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " hotememo_memo1 text," & vbCrLf
    Sql += " hotememo_memo2 text," & vbCrLf
    Sql += " hotememo_memo3 text" & vbCrLf
    Sql += " );" & vbCrLf
    ' Messages must also still be showing on DateJour, meaning they have no end date or one on or
    ' after that day. The ''' pairs produce a quoted DateJour inside the remote text.
    Sql += " INSERT INTO TSF_Message" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
    Sql += "   FROM TSF_Message" & vbCrLf
    Sql += "   WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
    Sql += "    OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
    Sql += "   AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " message_id numeric," & vbCrLf
    Sql += " message_lib varchar(60)," & vbCrLf
    Sql += " message_aff_debut date," & vbCrLf
    Sql += " message_aff_fin date," & vbCrLf
    Sql += " hote_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    ' Planning entries are kept from DateDebut to DateFin inclusive, both compared as quoted
    ' literals against the date column, and only for active hotes.
    Sql += " INSERT INTO TSF_PlanningPresence" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
    Sql += "   FROM TSF_PlanningPresence" & vbCrLf
    Sql += "   WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
    Sql += "          AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
    Sql += "    AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " planningpresence_id numeric," & vbCrLf
    Sql += " planningpresence_date date," & vbCrLf
    Sql += " hote_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    ' Group definitions are copied whole; only hote memberships are filtered.
    Sql += " INSERT INTO TSF_Groupe" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " groupe_id numeric," & vbCrLf
    Sql += " groupe_lib varchar(20)," & vbCrLf
    Sql += " groupe_note varchar(50)" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_GroupeHote" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
    Sql += "   FROM TSF_GroupeHote" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " groupe_id numeric," & vbCrLf
    Sql += " hote_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    ' TSF_Hote is joined in while the clause's EXISTS uses its own alias H linked to
    ' TSF_HoteProfil.Hote_Id; the inner join keeps a profile only when its hote row exists
    ' remotely.
    Sql += " INSERT INTO TSF_HoteProfil" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
    Sql += "   FROM TSF_HoteProfil" & vbCrLf
    Sql += "    INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " hoteprofil_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " groupe_id numeric," & vbCrLf
    Sql += " hoteprofil_pass_max_passages int2," & vbCrLf
    Sql += " hoteprofil_pass_self_valid date," & vbCrLf
    Sql += " hoteprofil_pass_self_repas int2," & vbCrLf
    Sql += " hoteprofil_pass_acces_valid date," & vbCrLf
    Sql += " hoteprofil_reserve int2," & vbCrLf
    Sql += " hoteprofil_self int2," & vbCrLf
    Sql += " hoteprofil_general int2," & vbCrLf
    Sql += " hoteprofil_acces int2," & vbCrLf
    Sql += " hoteprofil_cafeteria int2," & vbCrLf
    Sql += " hoteprofil_forfait_module int2," & vbCrLf
    Sql += " config_id numeric," & vbCrLf
    Sql += " hoteprofil_photocopie int2," & vbCrLf
    Sql += " hoteprofil_photocopie_mntnegatif integer," & vbCrLf
    Sql += " hoteprofil_photocopie_debut date," & vbCrLf
    Sql += " hoteprofil_photocopie_fin date" & vbCrLf
    Sql += " );" & vbCrLf
    ' Oppositions are kept when they have not ended before DateJour and their hote is active.
    Sql += " INSERT INTO TSF_Opposition" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
    Sql += "  FROM TSF_Opposition" & vbCrLf
    Sql += "  WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
    Sql += "   AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " opposition_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " appli_id numeric," & vbCrLf
    Sql += " groupe_id numeric," & vbCrLf
    Sql += " opposition_debut date," & vbCrLf
    Sql += " opposition_raison varchar(50)," & vbCrLf
    Sql += " opposition_usage int2," & vbCrLf
    Sql += " opposition_borne int2," & vbCrLf
    Sql += " opposition_fin date," & vbCrLf
    Sql += " opposition_generer_par int2" & vbCrLf
    Sql += " );" & vbCrLf
    ' Quotas that have not ended before DateJour are kept when tied to a live jet or when their
    ' hote passes the active-hote test. The LEFT JOIN lets hote quotas without a jet through;
    ' their NULL Jet_Id fails the first test, so they rely on the second.
    Sql += " INSERT INTO TSF_Quota" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
    Sql += "   FROM TSF_Quota" & vbCrLf
    Sql += "    LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
    Sql += "   WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
    Sql += "    AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
    Sql += "         OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & vbCrLf
    Sql += "        ) ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " quota_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " appli_id numeric," & vbCrLf
    Sql += " groupe_id numeric," & vbCrLf
    Sql += " quota_qte int4," & vbCrLf
    Sql += " quota_mnt int4," & vbCrLf
    Sql += " quota_borne int2," & vbCrLf
    Sql += " quota_usage int2," & vbCrLf
    Sql += " quota_debut date," & vbCrLf
    Sql += " quota_fin date," & vbCrLf
    Sql += " jet_id numeric," & vbCrLf
    Sql += " quota_frequence int2" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_Automatic" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
    Sql += "   FROM TSF_Automatic" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " automatic_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " automatic_debut date," & vbCrLf
    Sql += " automatic_raison varchar(50)," & vbCrLf
    Sql += " automatic_action int2," & vbCrLf
    Sql += " automatic_borne int2" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
    Sql += "   FROM TSF_HotePrioritaireOccas" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " hoteprioritaireoccas_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " hoteprioritaireoccas_usage int2," & vbCrLf
    Sql += " hoteprioritaireoccas_date date" & vbCrLf
    Sql += " );" & vbCrLf
    ' TSC_HoteCompte is not copied row by row: one balance per hote and account is computed
    ' remotely and stored with HoteCompte_Date set to DateJour and Periode_Id NULL.
    Sql += " INSERT INTO TSC_HoteCompte" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    ' The outer query sums HoteCompte_Solde over the inner union per hote and account and casts
    ' the total to int8, matching hotecompte_solde in the column list.
    Sql += " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & vbCrLf
    Sql += "   FROM ( " & vbCrLf & vbCrLf
    Sql += "   SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & vbCrLf
    Sql += "   FROM TSC_HoteCompte " & vbCrLf
    Sql += "   WHERE TSC_HoteCompte.Periode_Id Is Null  " & vbCrLf
    ' Snapshot part: a stored balance counts only if its Periode_Id is NULL and its date equals
    ' the latest HoteCompte_Date for that hote and account across all of its rows, including rows
    ' that carry a Periode_Id.
    Sql += "     AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & vbCrLf
    Sql += "     AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & vbCrLf & vbCrLf
    Sql += "   UNION " & vbCrLf & vbCrLf
    ' Movement part: credit minus debit over journal lines, with COALESCE treating a missing
    ' amount as 0. Example: a snapshot of 500 plus lines with credit 300 and debit 120 gives 500 +
    ' 180 = 680 for that pair.
    Sql += "   SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & vbCrLf
    Sql += "   FROM TSC_Journal " & vbCrLf
    Sql += "     LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & vbCrLf
    ' Lines already in a Bfm, lines matched to a TSC_JournalCreance row (excluded by the LEFT JOIN
    ' with JournalCreance_Id IS NULL), and lines without a hote are not counted.
    Sql += "   WHERE Bfm_Id IS Null " & vbCrLf
    Sql += "     AND JournalCreance_Id IS Null " & vbCrLf
    Sql += "     AND Hote_Id IS NOT Null " & vbCrLf
    ' The bound is the end of DateJour: the date and ' 23:59:59' are joined as text and then cast
    ' to timestamp, so every line up to that last second of the day is counted.
    Sql += "     AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & vbCrLf
    ' Calls the six-argument get_importwhere with InclureQuota False, so the counted lines follow
    ' the Bfm and CptAffectUsed rule rather than the quota rule used when journal lines are
    ' imported.
    Sql += "     AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & vbCrLf
    ' Grouping by hote and account reduces the movement part to one row per pair before the union.
    Sql += "   GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & vbCrLf & vbCrLf
    ' Snapshot rows carry their date and movement rows a NULL date, so UNION, which drops only
    ' identical rows, keeps both for a pair; the outer sum then adds them.
    Sql += "   ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & vbCrLf & vbCrLf
    Sql += "   ) AS HoteCompteEpure " & vbCrLf & vbCrLf
    ' A pair with only a snapshot or only movements still yields one row; the result holds one
    ' balance per pair.
    Sql += "   GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & vbCrLf & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " compte_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " hotecompte_solde int8," & vbCrLf
    Sql += " hotecompte_date date," & vbCrLf
    Sql += " periode_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    ' Tarif, majoration and replacement-card rows are copied for active hotes only, each linked
    ' through its own Hote_Id.
    Sql += " INSERT INTO TSC_HoteTarif" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
    Sql += "   FROM TSC_HoteTarif" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " tarif_id numeric," & vbCrLf
    Sql += " hote_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSC_HoteMajoration" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
    Sql += "   FROM TSC_HoteMajoration" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " majoration_id numeric," & vbCrLf
    Sql += " hote_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_CarteRemplace" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
    Sql += "   FROM TSF_CarteRemplace" & vbCrLf
    Sql += "   WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " carteremplace_id numeric, " & vbCrLf
    Sql += " hote_id numeric, " & vbCrLf
    Sql += " carteremplace_carte int4, " & vbCrLf
    Sql += " carteremplace_datedistrib timestamp, " & vbCrLf
    Sql += " carteremplace_datedebut date, " & vbCrLf
    Sql += " carteremplace_datefin date, " & vbCrLf
    Sql += " carteremplace_emploi int2, " & vbCrLf
    Sql += " carteremplace_anomalie int4, " & vbCrLf
    Sql += " carteremplace_remarque varchar(50)," & vbCrLf
    Sql += " carteremplace_utiliseappli smallint " & vbCrLf
    Sql += " );" & vbCrLf
    ' RETURN ends the void function; the caller learns only whether it succeeded or raised an
    ' error.
    Sql += " RETURN;" & vbCrLf
    Sql += " END;$BODY$" & vbCrLf
    Sql += " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
    Sql += " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' importtables4 copies aid configuration, Bfm and Fqe headers and journal lines, taking the
    ' same Connect, DateJour, AppliUsed, CptAffectUsed and AvecAide arguments as the other import
    ' functions.
    Sql = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
    Sql += "$BODY$DECLARE" & vbCrLf
    Sql += "Connect ALIAS FOR $1;" & vbCrLf
    Sql += "DateJour ALIAS FOR $2;" & vbCrLf
    Sql += "AppliUsed ALIAS FOR $3;" & vbCrLf
    Sql += "CptAffectUsed ALIAS FOR $4;" & vbCrLf
    Sql += "AvecAide ALIAS FOR $5;" & vbCrLf
    Sql += "BEGIN" & vbCrLf
    Sql += "-- Récupération des données de la compta + configuration aide" & vbCrLf
    ' AID_Source and AID_Aide are copied whole.
    Sql += "INSERT INTO AID_Source" & vbCrLf
    Sql += "SELECT *" & vbCrLf
    Sql += "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
    Sql += "AS Table1(" & vbCrLf
    Sql += "  source_id numeric," & vbCrLf
    Sql += "  source_lib varchar(50)," & vbCrLf
    Sql += "  compte_id numeric" & vbCrLf
    Sql += ");" & vbCrLf
    Sql += "INSERT INTO AID_Aide" & vbCrLf
    Sql += "SELECT *" & vbCrLf
    Sql += "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
    Sql += "AS Table1(" & vbCrLf
    Sql += "  aide_id numeric," & vbCrLf
    Sql += "  source_id numeric," & vbCrLf
    Sql += "  aide_usage int2," & vbCrLf
    Sql += "  aide_mnt_aide int2" & vbCrLf
    Sql += ");" & vbCrLf
    ' Aid assignments are copied when they are still running on DateJour and belong to active
    ' hotes.
    Sql += "INSERT INTO AID_HoteAide" & vbCrLf
    Sql += "SELECT *" & vbCrLf
    Sql += "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
    Sql += "	FROM AID_HoteAide" & vbCrLf
    Sql += "	WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
    Sql += "   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += "AS Table1(" & vbCrLf
    Sql += "  hote_id numeric," & vbCrLf
    Sql += "  aide_id numeric," & vbCrLf
    Sql += "  hoteaide_montant_max int2," & vbCrLf
    Sql += "  hoteaide_date_debut date," & vbCrLf
    Sql += "  hoteaide_date_fin date," & vbCrLf
    Sql += "  hoteaide_nb_repas_seuil int2" & vbCrLf
    Sql += ");" & vbCrLf
    ' Every Bfm header is copied, but the remote select replaces bfm_date with DateJour, so all
    ' copied headers carry the import day.
    Sql += "INSERT INTO TSC_Bfm" & vbCrLf
    Sql += "SELECT *" & vbCrLf
    Sql += "FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')" & vbCrLf
    Sql += "AS Table1(" & vbCrLf
    Sql += "  bfm_id numeric," & vbCrLf
    Sql += "  etab_id numeric," & vbCrLf
    Sql += "  bfm_num numeric," & vbCrLf
    Sql += "  bfm_titre varchar(50)," & vbCrLf
    Sql += "  bfm_date date," & vbCrLf
    Sql += "  bfm_user varchar(20)" & vbCrLf
    Sql += ");" & vbCrLf
    ' Fqe headers keep their own dates.
    Sql += "INSERT INTO TSC_Fqe" & vbCrLf
    Sql += "SELECT *" & vbCrLf
    Sql += "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
    Sql += "AS Table1(" & vbCrLf
    Sql += "  fqe_id numeric," & vbCrLf
    Sql += "  etab_id numeric," & vbCrLf
    Sql += "  fqe_num numeric," & vbCrLf
    Sql += "  fqe_titre varchar(50)," & vbCrLf
    Sql += "  fqe_date date," & vbCrLf
    Sql += "  fqe_user varchar(20)" & vbCrLf
    Sql += ");" & vbCrLf
    ' Journal lines go through the five-argument get_importwhere with TableLiee 'TSC_Journal', so
    ' the quota-based journal rule applies. A line is kept when it is Passage_Ok and either dated
    ' DateJour or quota-covered, or is an aide line, and it also belongs to a live jet or an
    ' active hote.
    Sql += "INSERT INTO TSC_Journal" & vbCrLf
    Sql += "SELECT *" & vbCrLf
    Sql += "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
    Sql += "  FROM TSC_Journal " & vbCrLf
    Sql += "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += "AS Table1(" & vbCrLf
    Sql += "  journal_id numeric," & vbCrLf
    Sql += "  hote_id numeric," & vbCrLf
    Sql += "  journal_piece numeric," & vbCrLf
    Sql += "  journal_num_tarif int4," & vbCrLf
    Sql += "  journal_lib_tarif varchar(50)," & vbCrLf
    Sql += "  journal_usage int2," & vbCrLf
    Sql += "  journal_mnt_credit int4," & vbCrLf
    Sql += "  journal_taux_tva int4," & vbCrLf
    Sql += "  journal_solde_avant int4," & vbCrLf
    Sql += "  journal_mode int2," & vbCrLf
    Sql += "  journal_anomalie int8," & vbCrLf
    Sql += "  journal_acte int4," & vbCrLf
    Sql += "  journal_detail varchar(50)," & vbCrLf
    Sql += "  journal_mnt_debit int4," & vbCrLf
    Sql += "  journal_date_heure timestamp," & vbCrLf
    Sql += "  journal_date_heure_action timestamp," & vbCrLf
    Sql += "  compte_id numeric," & vbCrLf
    Sql += "  journal_local bool," & vbCrLf
    Sql += "  journal_num_serie numeric," & vbCrLf
    Sql += "  aide_id numeric," & vbCrLf
    Sql += "  jet_id numeric," & vbCrLf
    Sql += "  fqe_id numeric," & vbCrLf
    Sql += "  bfm_id numeric," & vbCrLf
    Sql += "  regime_id numeric," & vbCrLf
    Sql += "  journal_passage_ok bool," & vbCrLf
    Sql += "  journal_user varchar(20)," & vbCrLf
    Sql += "  journal_majoration int2," & vbCrLf
    Sql += "  caution_id numeric" & vbCrLf
    Sql += ");" & vbCrLf
    Sql += "RETURN;" & vbCrLf
    Sql += "END;$BODY$" & vbCrLf
    Sql += "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
    Sql += "ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;" & vbCrLf
    If Not BDD.ExecuteCommand(Sql, False) Then Return False


    ' importtables5 copies restaurant rights, restaurant journal details, reservation settings,
    ' reservations and preparations.
    Sql = " CREATE OR REPLACE FUNCTION importtables5(character varying, character varying, character varying, character varying, character varying) RETURNS void AS " & vbCrLf
    Sql += " $BODY$DECLARE" & vbCrLf
    Sql += " Connect ALIAS FOR $1;" & vbCrLf
    Sql += " DateJour ALIAS FOR $2;" & vbCrLf
    Sql += " AppliUsed ALIAS FOR $3;" & vbCrLf
    Sql += " CptAffectUsed ALIAS FOR $4;" & vbCrLf
    Sql += " AvecAide ALIAS FOR $5;" & vbCrLf
    Sql += " BEGIN " & vbCrLf
    Sql += " -- Récupération des données Resto + Reserv" & vbCrLf
    ' Rights, grids, regime links, reservation settings and preparations are copied whole; only
    ' hote rights, restaurant lines and passages are filtered.
    Sql += " INSERT INTO TSF_DroitResto" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " droitresto_id numeric," & vbCrLf
    Sql += " appli_id numeric," & vbCrLf
    Sql += " droitresto_elecom int2," & vbCrLf
    Sql += " droitresto_en_service bool," & vbCrLf
    Sql += " droitresto_borne int2," & vbCrLf
    Sql += " droitresto_note varchar(50)," & vbCrLf
    Sql += " droitresto_lib varchar(50)" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_DroitRestoGrille" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " droitrestogrille_id numeric," & vbCrLf
    Sql += " droitresto_id numeric," & vbCrLf
    Sql += " droitrestogrille_semaine int2," & vbCrLf
    Sql += " droitrestogrille_usage int2," & vbCrLf
    Sql += " droitrestogrille_lun char(168)," & vbCrLf
    Sql += " droitrestogrille_mar char(168)," & vbCrLf
    Sql += " droitrestogrille_mer char(168)," & vbCrLf
    Sql += " droitrestogrille_jeu char(168)," & vbCrLf
    Sql += " droitrestogrille_ven char(168)," & vbCrLf
    Sql += " droitrestogrille_sam char(168)," & vbCrLf
    Sql += " droitrestogrille_dim char(168)" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_HoteDroitResto" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSF_HoteDroitResto.*" & vbCrLf
    Sql += "  FROM TSF_HoteDroitResto" & vbCrLf
    Sql += "  WHERE ' || get_importwhere(DateJour, 'TSF_HoteDroitResto', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " droitresto_id numeric," & vbCrLf
    Sql += " hote_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_RegimeDroitResto" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " regime_id numeric," & vbCrLf
    Sql += " droitresto_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    ' Restaurant details are filtered through the joined TSC_Journal row with TableLiee
    ' 'TSC_Journal', so they follow the same rule as the journal import in importtables4.
    Sql += " INSERT INTO TSC_JournalResto" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSC_JournalResto.* " & vbCrLf
    Sql += "   FROM TSC_JournalResto" & vbCrLf
    Sql += "     INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
    Sql += "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " journalresto_id numeric," & vbCrLf
    Sql += " journal_id numeric," & vbCrLf
    Sql += " journalresto_borne int2," & vbCrLf
    Sql += " journalresto_tag varchar(50)," & vbCrLf
    Sql += " journalresto_cft_service int2," & vbCrLf
    Sql += " journalresto_cft_ticket int2," & vbCrLf
    Sql += " journalresto_cft_plateau bool" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO RSV_Reserv" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM RSV_Reserv')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " reserv_id numeric," & vbCrLf
    Sql += " reserv_borne_reserv int2," & vbCrLf
    Sql += " reserv_elecom int2," & vbCrLf
    Sql += " reserv_borne_self int2," & vbCrLf
    Sql += " reserv_debut time," & vbCrLf
    Sql += " reserv_fin time," & vbCrLf
    Sql += " reserv_usage int2," & vbCrLf
    Sql += " reserv_pour int2," & vbCrLf
    Sql += " reserv_lib varchar(50)," & vbCrLf
    Sql += " appli_id numeric," & vbCrLf
    Sql += " reserv_jour_reserv int2" & vbCrLf
    Sql += " );" & vbCrLf
    ' Passages are kept only when Passage_Ok is true, the reservation is for DateJour or later,
    ' and the hote is active.
    Sql += " INSERT INTO RSV_Passage" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT RSV_Passage.* " & vbCrLf
    Sql += " FROM RSV_Passage" & vbCrLf
    Sql += " WHERE RSV_Passage.Passage_Ok" & vbCrLf
    Sql += " AND RSV_Passage.Passage_Reserv_Pour >= ''' || DateJour || '''" & vbCrLf
    Sql += " AND ' || get_importwhere(DateJour, 'RSV_Passage', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " passage_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " passage_usage int2," & vbCrLf
    Sql += " passage_reserv_manuel bool," & vbCrLf
    Sql += " passage_reserv_le timestamp," & vbCrLf
    Sql += " passage_reserv_pour date," & vbCrLf
    Sql += " passage_borne_self int2," & vbCrLf
    Sql += " passage_borne_reserv int2," & vbCrLf
    Sql += " appli_id numeric," & vbCrLf
    Sql += " passage_local bool," & vbCrLf
    Sql += " passage_num_serie numeric," & vbCrLf
    Sql += " passage_ok bool, " & vbCrLf
    Sql += " passage_anomalie int8" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO TSF_Preparation" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM TSF_Preparation')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " preparation_id numeric," & vbCrLf
    Sql += " preparation_date timestamp," & vbCrLf
    Sql += " preparation_reception timestamp" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " RETURN;" & vbCrLf
    Sql += " END;$BODY$" & vbCrLf
    Sql += " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
    Sql += " ALTER FUNCTION importtables5(character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
    If Not BDD.ExecuteCommand(Sql, False) Then Return False

    ' importtables6 copies readers and reader groups whole, copies reader assignments and passages
    ' for active hotes, and copies photocopy journal details.
    Sql = " CREATE OR REPLACE FUNCTION importtables6(character varying, character varying, character varying, character varying, character varying)" & vbCrLf
    Sql += " RETURNS void AS" & vbCrLf
    Sql += " $BODY$DECLARE" & vbCrLf
    Sql += " Connect ALIAS FOR $1;" & vbCrLf
    Sql += " DateJour ALIAS FOR $2;" & vbCrLf
    Sql += " AppliUsed ALIAS FOR $3;" & vbCrLf
    Sql += " CptAffectUsed ALIAS FOR $4;" & vbCrLf
    Sql += " AvecAide ALIAS FOR $5;" & vbCrLf
    Sql += " BEGIN " & vbCrLf
    Sql += " -- Récupération des données Acces + Retard + Photocopie" & vbCrLf
    ' ACC_Lecteur and the group and regroupement tables are copied unfiltered.
    Sql += " INSERT INTO ACC_Lecteur" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM ACC_Lecteur')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " lecteur_id numeric," & vbCrLf
    Sql += " lecteur_lib varchar(20)," & vbCrLf
    Sql += " lecteur_note varchar(50)," & vbCrLf
    Sql += " lecteur_actif bool," & vbCrLf
    Sql += " lecteur_libre bool," & vbCrLf
    Sql += " lecteur_photo varchar(100)," & vbCrLf
    Sql += " lecteur_adr_pic int2," & vbCrLf
    Sql += " lecteur_type int2," & vbCrLf
    Sql += " lecteur_timer_lun varchar(96)," & vbCrLf
    Sql += " lecteur_timer_mar varchar(96)," & vbCrLf
    Sql += " lecteur_timer_mer varchar(96)," & vbCrLf
    Sql += " lecteur_timer_jeu varchar(96)," & vbCrLf
    Sql += " lecteur_timer_ven varchar(96)," & vbCrLf
    Sql += " lecteur_timer_sam varchar(96)," & vbCrLf
    Sql += " lecteur_timer_dim varchar(96)," & vbCrLf
    Sql += " lecteur_grille_lun varchar(96)," & vbCrLf
    Sql += " lecteur_grille_mar varchar(96)," & vbCrLf
    Sql += " lecteur_grille_mer varchar(96)," & vbCrLf
    Sql += " lecteur_grille_jeu varchar(96)," & vbCrLf
    Sql += " lecteur_grille_ven varchar(96)," & vbCrLf
    Sql += " lecteur_grille_sam varchar(96)," & vbCrLf
    Sql += " lecteur_grille_dim varchar(96)," & vbCrLf
    Sql += " lecteur_pouss_lun varchar(96)," & vbCrLf
    Sql += " lecteur_pouss_mar varchar(96)," & vbCrLf
    Sql += " lecteur_pouss_mer varchar(96)," & vbCrLf
    Sql += " lecteur_pouss_jeu varchar(96)," & vbCrLf
    Sql += " lecteur_pouss_ven varchar(96)," & vbCrLf
    Sql += " lecteur_pouss_sam varchar(96)," & vbCrLf
    Sql += " lecteur_pouss_dim varchar(96)," & vbCrLf
    Sql += " lecteur_telecommandable bool," & vbCrLf
    Sql += " lecteur_timer_ignorevacances boolean" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO ACC_GroupeLecteur" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM ACC_GroupeLecteur')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " lecteur_id numeric," & vbCrLf
    Sql += " groupe_id numeric," & vbCrLf
    Sql += " groupelecteur_modifie bool," & vbCrLf
    Sql += " groupelecteur_grille_lun char(96)," & vbCrLf
    Sql += " groupelecteur_grille_mar char(96)," & vbCrLf
    Sql += " groupelecteur_grille_mer char(96)," & vbCrLf
    Sql += " groupelecteur_grille_jeu char(96)," & vbCrLf
    Sql += " groupelecteur_grille_ven char(96)," & vbCrLf
    Sql += " groupelecteur_grille_sam char(96)," & vbCrLf
    Sql += " groupelecteur_grille_dim char(96)," & vbCrLf
    Sql += " tarif_id numeric," & vbCrLf
    Sql += " groupelecteur_debut date," & vbCrLf
    Sql += " groupelecteur_fin date" & vbCrLf
    Sql += " );" & vbCrLf
    ' Only the reader assignments of active hotes are copied.
    Sql += " INSERT INTO ACC_HoteLecteur" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT ACC_HoteLecteur.* " & vbCrLf
    Sql += "  FROM ACC_HoteLecteur" & vbCrLf
    Sql += "  WHERE ' || get_importwhere(DateJour, 'ACC_HoteLecteur', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += "   AS Table1(" & vbCrLf
    Sql += " lecteur_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " hotelecteur_modifie bool," & vbCrLf
    Sql += " hotelecteur_grille_lun varchar(96)," & vbCrLf
    Sql += " hotelecteur_grille_mar varchar(96)," & vbCrLf
    Sql += " hotelecteur_grille_mer varchar(96)," & vbCrLf
    Sql += " hotelecteur_grille_jeu varchar(96)," & vbCrLf
    Sql += " hotelecteur_grille_ven varchar(96)," & vbCrLf
    Sql += " hotelecteur_grille_sam varchar(96)," & vbCrLf
    Sql += " hotelecteur_grille_dim varchar(96)," & vbCrLf
    Sql += " tarif_id numeric," & vbCrLf
    Sql += " hotelecteur_debut date," & vbCrLf
    Sql += " hotelecteur_fin date" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO ACC_Regroupement" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM ACC_Regroupement')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " regroupement_id numeric," & vbCrLf
    Sql += " regroupement_lib varchar(30)," & vbCrLf
    Sql += " regroupement_presentmax integer," & vbCrLf
    Sql += " regroupement_actionpresentmax smallint," & vbCrLf
    Sql += " regroupement_nbpresent integer," & vbCrLf
    Sql += " regroupement_adr_pic smallint" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " INSERT INTO ACC_RegroupementLecteur" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT * FROM ACC_RegroupementLecteur')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " regroupement_id numeric," & vbCrLf
    Sql += " lecteur_id numeric" & vbCrLf
    Sql += " );" & vbCrLf
    ' ACC_Passage has no journal rule of its own, so the quota test is written inline. A passage
    ' counts when it was not refused and a hote quota for an AppliUsed application covers
    ' Passage_Date_Heure under the period and frequency rules of get_importwhere.
    Sql += " INSERT INTO ACC_Passage" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT ACC_Passage.* " & vbCrLf
    Sql += "  FROM ACC_Passage" & vbCrLf
    Sql += "  WHERE (NOT ACC_Passage.Passage_Refus" & vbCrLf
    Sql += "         AND " & vbCrLf
    Sql += "         Exists ( SELECT 1 " & vbCrLf
    Sql += "                  FROM TSF_Quota " & vbCrLf
    Sql += "                  WHERE ACC_Passage.Hote_Id = TSF_Quota.Hote_Id " & vbCrLf
    ' AppliUsed is pasted into IN (...), so it must be a comma-separated list; an empty value
    ' would give IN (), which the remote server rejects.
    Sql += "                    AND TSF_Quota.Appli_Id IN (' || AppliUsed || ') " & vbCrLf
    Sql += "                    AND " & vbCrLf
    Sql += "                    ( " & vbCrLf
    Sql += "                      ( " & vbCrLf
    Sql += "                        --Quotas de type Periode " & vbCrLf
    Sql += "                        Quota_Frequence IS Null " & vbCrLf
    ' The period rule works as in get_importwhere, with Passage_Date_Heure taking the place of the
    ' journal action time.
    Sql += "                        AND (Quota_Debut IS Null OR (Quota_Debut <= ''' || DateJour || '''::date AND Quota_Debut <= Passage_Date_Heure::date)) " & vbCrLf
    Sql += "                        AND (Quota_Fin   IS Null OR (Quota_Fin   >= ''' || DateJour || '''::date AND Quota_Fin   >= Passage_Date_Heure::date)) " & vbCrLf
    Sql += "                      ) " & vbCrLf
    Sql += "                      OR " & vbCrLf
    Sql += "                      ( " & vbCrLf
    Sql += "                        --Quotas de type Frequence " & vbCrLf
    Sql += "                        Quota_Frequence IS NOT Null " & vbCrLf
    Sql += "                        AND " & vbCrLf
    Sql += "                        ( " & vbCrLf
    ' The windows match the journal rule and CURRENT_DATE is evaluated remotely. Example: with
    ' code 12 the bound is CURRENT_DATE - 32, so a passage from 20 days ago is kept and one from
    ' 40 days ago is not.
    Sql += "                             (Quota_Frequence IN (" _
           & 1 & "," _
           & 2 & "," _
           & 3 & ")             AND Passage_Date_Heure::date >= (CURRENT_DATE - 1)) " & vbCrLf
    Sql += "                          OR (Quota_Frequence IN (" _
           & 4 & "," _
           & 5 & "," _
           & 6 & "," _
           & 7 & "," _
           & 8 & "," _
           & 9 & "," _
           & 10 & "," _
           & 11 & ") AND Passage_Date_Heure::date >= (CURRENT_DATE - 8)) " & vbCrLf
    Sql += "                          OR (Quota_Frequence = " & 12 & "                   AND Passage_Date_Heure::date >= (CURRENT_DATE - 32)) " & vbCrLf
    Sql += "                          OR (Quota_Frequence = " & 13 & "                   AND Passage_Date_Heure::date >= (CURRENT_DATE - 100)) " & vbCrLf
    Sql += "                          OR (Quota_Frequence = " & 14 & "                   AND Passage_Date_Heure::date >= (CURRENT_DATE - 190)) " & vbCrLf
    Sql += "                          OR (Quota_Frequence IN (" _
           & 15 & "," _
           & 16 & ")             AND Passage_Date_Heure::date >= (CURRENT_DATE - 370)) " & vbCrLf
    Sql += "                          OR (Quota_Frequence >= 17) " & vbCrLf
    Sql += "                        ) " & vbCrLf
    Sql += "                      ) " & vbCrLf
    Sql += "                    ) " & vbCrLf
    Sql += "                ) " & vbCrLf
    Sql += "        )" & vbCrLf
    ' The active-hote test is AND-ed outside the quota group; unlike journal lines, passages have
    ' no live-jet alternative.
    Sql += "        AND ( ' || get_importwhere(DateJour, 'ACC_Passage', AppliUsed, CptAffectUsed, AvecAide) || ' ) ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " passage_id numeric," & vbCrLf
    Sql += " hote_id numeric," & vbCrLf
    Sql += " lecteur_id numeric," & vbCrLf
    Sql += " passage_remote bool," & vbCrLf
    Sql += " passage_refus bool," & vbCrLf
    Sql += " passage_date_heure timestamp," & vbCrLf
    Sql += " passage_local bool," & vbCrLf
    Sql += " passage_num_serie numeric" & vbCrLf
    Sql += " );" & vbCrLf
    ' Photocopy details follow their TSC_Journal line through the join and use the same journal
    ' rule.
    Sql += " INSERT INTO TSC_JournalPhotocopie" & vbCrLf
    Sql += " SELECT *" & vbCrLf
    Sql += " FROM dblink(Connect, 'SELECT TSC_JournalPhotocopie.* " & vbCrLf
    Sql += "  FROM TSC_JournalPhotocopie" & vbCrLf
    Sql += "   INNER JOIN TSC_Journal ON TSC_JournalPhotocopie.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
    Sql += "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    Sql += " AS Table1(" & vbCrLf
    Sql += " journalphotocopie_id numeric," & vbCrLf
    Sql += " journal_id numeric," & vbCrLf
    Sql += " journalphotocopie_qte int4," & vbCrLf
    Sql += " journalphotocopie_borne int2" & vbCrLf
    Sql += " );" & vbCrLf
    Sql += " RETURN;" & vbCrLf
    Sql += " END;$BODY$" & vbCrLf
    Sql += "   LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
    Sql += " ALTER FUNCTION importtables6(character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
    ' A False result here ends the upgrade before the version number is written.
    If Not BDD.ExecuteUpdate(Sql, False) Then Return False

    ' ___________________________________________________________________________________
    Sql = "UPDATE ZZZ_Parametre "
    ' VersionBDD is set to the text '30' inside the same transaction, so it is stored only if the
    ' commit that follows succeeds; if no VersionBDD row exists, the UPDATE itself changes no row.
    Sql += " SET "
    Sql += "	Parametre_Valeur = '30' "
    Sql += "WHERE Parametre_Nom = 'VersionBDD' "
    If Not BDD.ExecuteUpdate(Sql, False) Then Return False
    ' ___________________________________________________________________________________

    If Not BDD.CommitTransaction Then Return False
    ' Closing happens after a successful commit, and a False from Close still makes the method
    ' report False although the changes are already committed.
    If Not BDD.Close() Then Return False

    ' True means every step succeeded, including the commit and the close.
    Return True
  End Function

#End Region


End Class
