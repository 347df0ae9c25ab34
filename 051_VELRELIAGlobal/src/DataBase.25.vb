' Applies three successive database upgrades to a PostgreSQL schema: hourly-usage view,
' pre-control journal, rights, applications and opposition reasons. Each function opens the shared
' BDD connection, starts a transaction, runs a fixed list of SQL steps and commits. Any step that
' returns False makes the function return False at once. The last statement before the commit
' writes the new number (34, 35 or 36) into the VersionBDD parameter. Each function assumes the
' schema left by the one before it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports VELRELIA.Data
Imports VELRELIA.Message
Imports VELRELIA.Tools.TryCatch
Imports VELRELIA.Tools.Tableau
Imports VELRELIA.Protocole
Imports System.Text

Partial Public Class DataBase

#Region " Mise à jour de la base "

#Region "Fonctions de mise à jour de version "

#Region " V34 ( version V3.4.1.0 )"

    ''' <summary>
    ''' Returns True only when every step, the commit and the close all succeed. The caller can use
    ''' a False result to know that VersionBDD was not moved to 34.
    ''' </summary>
    Private Shared Function UpgradeV34() As Boolean

        ' Each step below goes through the same BDD object, so the connection must be open before
        ' the transaction starts.
        If Not BDD.Open() Then
            Return False
        End If

        ' Every following statement runs inside this one transaction. PostgreSQL DDL is
        ' transactional, so the schema changes and the version number are committed together.
        If Not BDD.BeginTransaction(False) Then
            Return False
        End If

        Dim Sql As String = ""

        'Nettoie la table en supprimant les ligne dupliquées
        'conservant une seul ligne par type de solde.
        Sql = "  DELETE FROM TSC_HoteCompte WHERE oid IN "
        Sql += "   ( "
        ' The subquery picks the smallest oid of each group, so one run deletes exactly one row
        ' per duplicated group. For example, three rows with the same host, account, period and
        ' date lose the lowest-oid row and keep two. COUNT on HoteCompte_Solde ignores null
        ' balances, so the group must hold at least two non-null balances.
        Sql += "     SELECT MIN(HC.oid) "
        Sql += "     FROM TSC_HoteCompte AS HC "
        Sql += "     GROUP BY HC.Hote_Id, HC.Hote_Id, HC.Compte_Id, HC.Periode_Id, HC.HoteCompte_Date "
        Sql += "     HAVING COUNT(HC.HoteCompte_Solde) > 1 "
        Sql += "   ) "
        If Not BDD.ExecuteDelete(Sql, False) Then
            Return False
        End If

        'Nouvelle version de la fonction PG HotePlageHoraireUsage
        'avec le JOUR_LIRE pris en compte

        'Suppression de la vue
        Sql = "  DROP VIEW hoteplagehoraireusage;"
        ' The view is dropped first because PostgreSQL's CREATE OR REPLACE VIEW cannot remove or
        ' rename existing columns. The DROP needs the view to exist, otherwise this step returns
        ' False.
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        'Création de la vue
        Sql = "  CREATE OR REPLACE VIEW hoteplagehoraireusage AS "
        ' The outer query merges the two branches of the UNION. Any row with the same host,
        ' application, usage and week is folded into one, with each day true if any source row has
        ' it true.
        Sql += " SELECT Hote_Id, Appli_Id, Usage, Semaine,"
        Sql += "   bool_or(Lundi) AS Lundi,"
        Sql += "   bool_or(Mardi) AS Mardi,"
        Sql += "   bool_or(Mercredi) AS Mercredi,"
        Sql += "   bool_or(Jeudi) AS Jeudi,"
        Sql += "   bool_or(Vendredi) AS Vendredi,"
        Sql += "   bool_or(Samedi) AS Samedi,"
        Sql += "   bool_or(Dimanche) AS Dimanche"
        Sql += " FROM"
        Sql += " ("
        Sql += "   SELECT TSF_Hote.Hote_Id, TSF_DroitResto.Appli_Id, "
        Sql += "     TSF_DroitRestoGrille.DroitRestoGrille_Usage AS Usage, "
        Sql += "     TSF_DroitRestoGrille.DroitRestoGrille_Semaine AS Semaine, "
        ' A day is allowed when two things hold. Its bit must be set in the establishment's
        ' working-day mask: Sunday is 1, Monday 2, Tuesday 4 and so on up to Saturday 64. The
        ' day's grid string must also contain a '1', and a null grid counts as '0'. For example, a
        ' mask of 126 (2+4+8+16+32+64) gives Monday to Saturday and never Sunday. With no
        ' EtabConfig row the mask is null, so no day can come out true.
        Sql += "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 2)  = 2  AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Lun, '0'::bpchar)::text, '1'::text) > 0) AS Lundi, "
        Sql += "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 4)  = 4  AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Mar, '0'::bpchar)::text, '1'::text) > 0) AS Mardi, "
        Sql += "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 8)  = 8  AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Mer, '0'::bpchar)::text, '1'::text) > 0) AS Mercredi, "
        Sql += "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 16) = 16 AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Jeu, '0'::bpchar)::text, '1'::text) > 0) AS Jeudi, "
        Sql += "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 32) = 32 AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Ven, '0'::bpchar)::text, '1'::text) > 0) AS Vendredi, "
        Sql += "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 64) = 64 AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Sam, '0'::bpchar)::text, '1'::text) > 0) AS Samedi, "
        Sql += "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 1)  = 1  AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Dim, '0'::bpchar)::text, '1'::text) > 0) AS Dimanche"
        Sql += "   FROM TSF_Hote"
        Sql += "     INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id"
        Sql += "     LEFT  JOIN TSF_EtabConfig ON TSF_Etab.Etab_Id = TSF_EtabConfig.Etab_Id"
        Sql += "     INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        Sql += "     INNER JOIN TSF_RegimeDroitResto ON TSF_Regime.Regime_Id = TSF_RegimeDroitResto.Regime_Id"
        Sql += "     LEFT  JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
        Sql += "     LEFT  JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id"
        ' This join finds an individual right of the host for the same application. The IS Null
        ' test below keeps the regime's grid only when the host has no such right, so individual
        ' rights replace the regime's rights application by application.
        Sql += "     LEFT  JOIN (TSF_HoteDroitResto INNER JOIN TSF_DroitResto AS DRH ON DRH.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id) ON (TSF_Hote.Hote_Id = TSF_HoteDroitResto.Hote_Id AND DRH.Appli_id = TSF_DroitResto.Appli_id)"
        Sql += "   WHERE TSF_DroitRestoGrille.DroitRestoGrille_Usage IS NOT NULL"
        Sql += "     AND TSF_HoteDroitResto.Hote_Id IS Null "
        Sql += "   GROUP BY TSF_Hote.Hote_Id, TSF_DroitResto.Appli_Id, TSF_DroitRestoGrille.DroitRestoGrille_Usage, TSF_DroitRestoGrille.DroitRestoGrille_Semaine"
        Sql += "   UNION"
        ' The second branch takes the grids of the rights attached directly to the host through
        ' TSF_HoteDroitResto, whatever the regime says.
        Sql += "   SELECT tsf_hote.hote_id, tsf_droitresto.appli_id, "
        Sql += "     tsf_droitrestogrille.droitrestogrille_usage AS usage, "
        Sql += "     tsf_droitrestogrille.droitrestogrille_semaine AS semaine, "
        Sql += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2)  = 2  AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, "
        Sql += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4)  = 4  AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, "
        Sql += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8)  = 8  AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, "
        Sql += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, "
        Sql += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, "
        Sql += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, "
        Sql += "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1)  = 1  AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche"
        Sql += "   FROM tsf_hote"
        Sql += "     INNER JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        Sql += "     LEFT  JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id"
        Sql += "     LEFT  JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        Sql += "     INNER JOIN tsf_hotedroitresto ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id "
        Sql += "     LEFT  JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id "
        Sql += "     LEFT  JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id"
        Sql += "   WHERE tsf_droitrestogrille.droitrestogrille_usage IS NOT NULL"
        Sql += "   GROUP BY tsf_hote.hote_id, tsf_droitresto.appli_id,tsf_droitrestogrille.droitrestogrille_usage,tsf_droitrestogrille.droitrestogrille_semaine"
        Sql += " ) AS MaTable"
        Sql += " GROUP BY Hote_Id, Appli_Id, Usage, Semaine;"
        ' The ownership change is sent in the same command string, right after the view
        ' definition.
        Sql += " ALTER TABLE hoteplagehoraireusage OWNER TO postgres;"
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        ' Journal de pre controle de passage
        Sql = "CREATE TABLE tsc_journalprecontrol"
        ' This table holds pre-control passages. It keeps a usage, a terminal, an optional host or
        ' jet, an amount and a time-zone-aware timestamp.
        Sql += " ("
        Sql += "   journalprecontrol_id numeric NOT NULL,"
        Sql += "   journalprecontrol_usage smallint NOT NULL,"
        Sql += "   journalprecontrol_borne smallint NOT NULL,"
        Sql += "   hote_id numeric,"
        Sql += "   jet_id numeric,"
        Sql += "   journalprecontrol_mnt integer,"
        Sql += "   journalprecontrol_date_heure timestamp with time zone NOT NULL,"
        Sql += " CONSTRAINT pk_tsc_journalprecontrol PRIMARY KEY (journalprecontrol_id),"
        Sql += " CONSTRAINT fk_journalprecontrol_hoteid FOREIGN KEY (hote_id)"
        Sql += "   REFERENCES tsf_hote (hote_id) MATCH SIMPLE"
        ' Because of the cascade rules, deleting or renumbering a host or a jet also deletes or
        ' updates its pre-control rows.
        Sql += "       ON UPDATE CASCADE ON DELETE CASCADE,"
        Sql += "       CONSTRAINT fk_journalprecontrol_jetid FOREIGN KEY (jet_id)"
        Sql += "   REFERENCES tsf_jet (jet_id) MATCH SIMPLE"
        Sql += "       ON UPDATE CASCADE ON DELETE CASCADE"
        Sql += " )"
        Sql += " WITHOUT OIDS;" & vbCrLf
        Sql += "   ALTER TABLE tsc_journalprecontrol OWNER TO postgres;" & vbCrLf
        Sql += "   COMMENT ON TABLE tsc_journalprecontrol IS 'Enregistre temporairement les passages lors du pré-control d''accès ';" & vbCrLf
        ' The indexes on hote_id and jet_id support lookups by the foreign keys and the cascade
        ' deletes from tsf_hote and tsf_jet.
        Sql += " CREATE INDEX tsc_journalprecontrol_hoteid"
        Sql += "   ON tsc_journalprecontrol"
        Sql += "  Using btree (hote_id);" & vbCrLf
        Sql += " CREATE INDEX tsc_journalprecontrol_jetid"
        Sql += "   ON tsc_journalprecontrol"
        Sql += " Using btree (jet_id);" & vbCrLf
        Sql += " CREATE UNIQUE INDEX tsc_journalprecontrol_pk"
        Sql += "   ON tsc_journalprecontrol"
        Sql += " Using btree (journalprecontrol_id);" & vbCrLf
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        'Passe etab_id de TSC_Be et TSc_Fqe à Null
        Sql = "  ALTER TABLE tsc_be  ALTER COLUMN etab_id DROP NOT NULL;" & vbCrLf
        ' Once etab_id is nullable, a null value stands for all establishments, as the column
        ' comments written here record.
        Sql += " ALTER TABLE tsc_fqe ALTER COLUMN etab_id DROP NOT NULL;" & vbCrLf
        Sql += " COMMENT ON COLUMN tsc_be.etab_id IS 'Null pour Tous les etab';" & vbCrLf
        Sql += " COMMENT ON COLUMN tsc_fqe.etab_id IS 'Null pour Tous les etab';" & vbCrLf
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        'Ajout d'un parametre pour configurer les BE/FQE communs
        Sql = "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) "
        ' The value is stored as the text 'False'. Readers of ZZZ_Parametre must compare it as a
        ' string, not as a boolean type.
        Sql += "    VALUES ('ConfigNumBeFqeCommun', 'False'); " & vbCrLf
        If Not BDD.ExecuteInsert(Sql, False) Then
            Return False
        End If

        'Mise a jour de la vue jet_tous
        Sql = " CREATE OR REPLACE VIEW jet_tous AS "
        ' The first branch lists jets that have no journal row at all. Their consumption date,
        ' sale date and journal ids are typed nulls, so that all three parts of the UNION have
        ' matching column types.
        Sql += " ( SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, NULL::numeric AS JournalEncaiss_Id"
        Sql += " FROM tsf_jet"
        Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Sql += "	LEFT JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Sql += " WHERE tsc_journal.journal_id Is NULL"
        Sql += " UNION "
        ' For a consumed jet, both subqueries take the encashment with the highest
        ' JournalEncaiss_Id among the journal rows of the same jet. This yields the latest sale
        ' time and its id, or null if none exists.
        Sql += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, (SELECT J.Journal_Date_Heure_Action FROM TSC_Journal AS J INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = J.Journal_Id WHERE J.Jet_Id = TSC_Journal.Jet_Id ORDER BY JournalEncaiss_Id DESC LIMIT 1)::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, JournalResto_Id, (SELECT TSC_JournalEncaiss.JournalEncaiss_Id FROM TSC_Journal AS J INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = J.Journal_Id WHERE J.Jet_Id = TSC_Journal.Jet_Id ORDER BY JournalEncaiss_Id DESC LIMIT 1)::numeric AS JournalEncaiss_Id"
        Sql += " FROM tsf_jet"
        Sql += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Sql += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Sql += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Sql += "	JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id"
        ' Only restaurant journal rows without a piece are kept in this branch; the rows of the
        ' jet_vendu view are added by the next part.
        Sql += " WHERE tsc_journal.journal_piece IS NULL)"
        Sql += " UNION "
        Sql += " SELECT jet_vendu.jet_id, jet_vendu.etab_id, jet_vendu.etab_nom, jet_vendu.jet_cj, jet_vendu.jet_active, jet_vendu.jet_brule, jet_vendu.jet_purge, jet_vendu.jet_consomme, jet_vendu.jet_vendu, jet_vendu.jet_utilisateur, jet_vendu.JournalResto_Id, jet_vendu.JournalEncaiss_Id"
        Sql += "	FROM jet_vendu"
        ' Ordinal sorting: column 5 is jet_active and column 9 is jet_vendu. Adding or moving
        ' columns in the select lists changes what these numbers sort on.
        Sql += " ORDER BY 5, 9;"
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        'Met à jour le numéro de version
        Sql = "UPDATE ZZZ_Parametre "
        Sql += " SET "
        Sql += "	Parametre_Valeur = '34' "
        Sql += "WHERE Parametre_Nom = 'VersionBDD' "
        ' The version is written last, so it is committed only together with every change above
        ' it.
        If Not BDD.ExecuteUpdate(Sql, False) Then
            Return False
        End If

        ' Close runs only after a successful commit. An early return leaves the connection state
        ' to the caller.
        If Not BDD.CommitTransaction() Then
            Return False
        End If

        If Not BDD.Close() Then
            Return False
        End If

        Return True

    End Function

#End Region

#Region " V35 ( version V3.5.0.0 )"

    ''' <summary>
    ''' Same open, transaction, steps, version, commit and close sequence as UpgradeV34, ending with
    ''' VersionBDD set to '35'.
    ''' </summary>
    Private Shared Function UpgradeV35() As Boolean

        If Not BDD.Open() Then
            Return False
        End If

        If Not BDD.BeginTransaction(False) Then
            Return False
        End If

        Dim Sql As String = ""

        'ELRETRA

        'Suppression de la clé primaire de la table et rendre le champ Forfait_Id optionnel
        Sql = "  ALTER TABLE elretra_statdrcforfait DROP CONSTRAINT pk_elretra_statdrcforfait;"
        ' The constraint is dropped before the NOT NULL. PostgreSQL refuses to drop NOT NULL on a
        ' column while it belongs to a primary key.
        Sql += " ALTER TABLE elretra_statdrcforfait ALTER COLUMN forfait_id DROP NOT NULL;" & vbCrLf
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        'Ajout de nouveaux droits
        Sql = "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        ' Adds rights 56, 75 and 73 to user group 1, each with access type 2. Each id comes from
        ' the database function NextId for TSF_DroitGroupe, called once per insert.
        Sql += "    VALUES (NextId('TSF_DroitGroupe'), 1," & 56 & ", " & 2 & ", Null ); " & vbCrLf
        Sql += "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql += "    VALUES (NextId('TSF_DroitGroupe'), 1," & 75 & ", " & 2 & ", Null ); " & vbCrLf
        Sql += "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql += "    VALUES (NextId('TSF_DroitGroupe'), 1," & 73 & ", " & 2 & ", Null ); " & vbCrLf
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        'Met à jour le numéro de version
        Sql = "UPDATE ZZZ_Parametre "
        Sql += " SET "
        Sql += "	Parametre_Valeur = '35' "
        Sql += "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(Sql, False) Then
            Return False
        End If

        If Not BDD.CommitTransaction() Then
            Return False
        End If

        If Not BDD.Close() Then
            Return False
        End If

        Return True

    End Function

#End Region

#Region " V36 ( version V3.6 )"

    ''' <summary>
    ''' Same transactional sequence as the previous upgrades, ending with VersionBDD set to '36'. It
    ''' also runs one read in the middle, used to decide which opposition reasons to insert.
    ''' </summary>
    Private Shared Function UpgradeV36() As Boolean

        'mise à jour de la base
        If Not BDD.Open() Then
            Return False
        End If

        If Not BDD.BeginTransaction(False) Then
            Return False
        End If

        Dim Sql As String = ""

        'Supprimer les doubles de TSF_DroitGroupe
        Sql = "  DELETE FROM TSF_DroitGroupe "
        Sql += " WHERE ( SELECT COUNT(DG.DroitGroupe_Id) "
        Sql += "         FROM TSF_DroitGroupe AS DG "
        Sql += "         WHERE DG.GroupeUser_Id = TSF_DroitGroupe.GroupeUser_Id "
        Sql += "           AND DG.DroitGroupe_Droit_Soft = TSF_DroitGroupe.DroitGroupe_Droit_Soft "
        ' A row is deleted when another row with the same group and the same right has a smaller
        ' id, so only the lowest id survives. For example, ids 10, 15 and 22 for one pair: 15 and
        ' 22 each have a smaller twin and go, 10 stays.
        Sql += "           AND DG.DroitGroupe_Id < TSF_DroitGroupe.DroitGroupe_Id "
        Sql += "       ) > 0 ;" & vbCrLf
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        'Ajouter une nouvelle application numéro 24
        Sql = "INSERT INTO TSF_Appli "
        Sql += "	(Appli_Id, Appli_Lib) "
        Sql += "VALUES ("
        ' The application uses the fixed id 24, not a NextId value, so code elsewhere can refer to
        ' it by that number.
        Sql += " 24, "
        Sql += "	'Version PDA' "
        Sql += ")"
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        'Modifie la valeur par defaut de EtabConfig_j_ouvres
        Sql = " ALTER TABLE tsf_etabconfig ALTER COLUMN etabconfig_j_ouvres SET DEFAULT 126;"
        ' Only the default changes: existing rows keep their mask. 126 sets the bits for Monday to
        ' Saturday in the day encoding used by hoteplagehoraireusage.
        If Not BDD.ExecuteCommand(Sql, False) Then
            Return False
        End If

        ' -------------------------------------------------------------------
        ' Ajout d'un motif d'opposition 'Maladie'
        '  + ne pas l'ajouter si déjà existant
        ' -------------------------------------------------------------------

        Dim RaisonCourante As String

        ' 1/ Préparer un tableau des raisons à vérifier
        Dim Raisons() As String = {"Carte Perdue", "Maladie", "Stage", "Vacances", "Voyage"}

        ' 2/ Lire les raisons déjà présentes
        Dim ListeRaison As DataSet = New DataSet
        ' The labels are read once, upper-cased and distinct, into an in-memory table. Rows
        ' inserted by the loop below are not added to it; the five names in Raisons are distinct,
        ' so no name is inserted twice.
        If Not BDD.ExecuteSelect("SELECT DISTINCT UPPER(OppositionRaison_Libelle) AS Raison_En_Majuscule FROM TSF_OppositionRaison", _
                                 "OppositionRaison", ListeRaison, False) Then
            Return False
        End If

        ' 3/ Insertion de chaque raison qui n'existe pas déjà
        For Each RaisonCourante In Raisons
            ' Both sides of the comparison are upper-cased, so an existing 'maladie' or 'MALADIE'
            ' prevents inserting 'Maladie'. ToTxtBDD builds the literal used in the DataTable
            ' filter.
            Dim LignesRaison() As DataRow = ListeRaison.Tables("OppositionRaison").Select("Raison_En_Majuscule = " & Conversion.Convert.ToTxtBDD(RaisonCourante.ToUpper))
            ' A reason is inserted only when no existing label matches it. Running the loop again
            ' therefore adds nothing for labels already present.
            If LignesRaison.Length = 0 Then
                Sql = "  INSERT INTO TSF_OppositionRaison (OppositionRaison_Id, OppositionRaison_Libelle) "
                ' The label is inserted with its original case, through the same ToTxtBDD
                ' conversion used for the lookup.
                Sql += "    VALUES (NextId('TSF_OppositionRaison'), " & Conversion.Convert.ToTxtBDD(RaisonCourante) & "); " & vbCrLf
                If Not BDD.ExecuteInsert(Sql, False) Then
                    Return False
                End If
            End If
        Next

        'Met à jour le numéro de version
        Sql = "UPDATE ZZZ_Parametre "
        Sql += " SET "
        Sql += "	Parametre_Valeur = '36' "
        Sql += "WHERE Parametre_Nom = 'VersionBDD' "
        ' The version number is again the last write inside the transaction.
        If Not BDD.ExecuteUpdate(Sql, False) Then
            Return False
        End If

        If Not BDD.CommitTransaction() Then
            Return False
        End If

        If Not BDD.Close() Then
            Return False
        End If

        Return True

    End Function

#End Region

#End Region

#End Region

End Class
