' Applies successive PostgreSQL schema upgrades, each moving the model one version forward, from 6
' to 9. Every Upgrade method follows the same path through the shared BDD helper: open, begin a
' transaction, run DDL and function definitions as text commands, set the 'VersionBDD' row of
' ZZZ_Parametre to its own number, commit and close. The version row is written last, inside the
' same transaction as the schema changes. The first failing call makes the method return False at
' once, so no later statement, commit or close runs. The upgrades build on objects left by earlier
' versions; for example, UpgradeV8 drops the two-argument grillehebdo and renames
' niveau_cat_forfait.
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Validation
Imports VELRELIA.Message

Partial Public Class DataBase

#Region "Procedures"
#Region "MaJ modele"

    ''' <summary>
    ''' Rebuilds the hoteself view, adds the lecteur_telecommandable flag to acc_lecteur, and
    ''' defines importtables6, which copies access, group, passage and photocopy rows from another
    ''' database through dblink. It then records version 6.
    ''' </summary>
    Private Shared Function UpgradeV6() As Boolean
        ' Requete is rebuilt for each step; statements joined with vbCrLf and separated by
        ' semicolons are sent together in one ExecuteCommand call.
        Dim Requete As String

        ' Ouverture de la bdd
        If Not BDD.Open() Then Return False

        ' Démarage de la transaction
        If Not BDD.BeginTransaction(False) Then Return False

        ' PostgreSQL's CREATE OR REPLACE VIEW cannot change an existing view's columns except by
        ' appending, so dropping first frees the new SELECT from matching the old one. Plain DROP
        ' VIEW requires hoteself to exist already.
        Requete = " DROP VIEW hoteself;" & vbCrLf
        Requete &= " CREATE OR REPLACE VIEW hoteself AS "
        ' The regime, division and hoteprofil columns come from left joins, so they are null for
        ' hosts without a matching row.
        Requete &= " SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte_codee, tsf_hote.hote_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_elesexe, tsf_hote.hote_mode, tsf_hote.hote_carte_pass, tsf_hote.hote_cas_particulier, tsf_hote.hote_photo, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_lib, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_forfait_module, tsf_hoteprofil.hoteprofil_reserve"
        Requete &= " FROM tsf_hote"
        Requete &= " LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        Requete &= " LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id"
        ' This is an inner join, so a host whose etab_id matches no tsf_etab row is left out of
        ' the view entirely.
        Requete &= " JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        Requete &= " LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id"
        ' Keeps hosts with no division or with a division whose division_sortante is false. A host
        ' with a division_id but no matching tsf_division row gets a null division_sortante and is
        ' excluded, because null = false is not true.
        Requete &= " WHERE tsf_division.division_sortante = false OR tsf_hote.division_id IS NULL;" & vbCrLf
        ' PostgreSQL accepts ALTER TABLE ... OWNER on a view; this gives the new view to the
        ' postgres role.
        Requete &= " ALTER TABLE hoteself OWNER TO postgres;"

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' The new column is appended after the existing acc_lecteur columns. importtables6 below
        ' depends on that position, because its column list for ACC_Lecteur ends with
        ' lecteur_telecommandable and the rows are inserted with SELECT *.
        Requete = " ALTER TABLE acc_lecteur ADD COLUMN lecteur_telecommandable bool;" & vbCrLf
        ' The default is set after the column is added, so rows already present keep null and only
        ' rows inserted later get false.
        Requete &= " ALTER TABLE acc_lecteur ALTER COLUMN lecteur_telecommandable SET STORAGE PLAIN;" & vbCrLf
        Requete &= " ALTER TABLE acc_lecteur ALTER COLUMN lecteur_telecommandable SET DEFAULT false;"

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' importtables6 takes two arguments. $1 is passed to dblink as the connection to the
        ' source database, and $2 is a date string spliced into the remote filters. Each INSERT
        ' copies rows from the remote table of the same name into the local one, in the order
        ' written.
        Requete = "CREATE OR REPLACE FUNCTION importtables6(""varchar"",""varchar"") RETURNS void AS" & vbCrLf
        Requete &= "$BODY$DECLARE" & vbCrLf
        Requete &= "Connect ALIAS FOR $1;" & vbCrLf
        Requete &= "DateJour ALIAS FOR $2;" & vbCrLf
        Requete &= "BEGIN" & vbCrLf
        Requete &= "-- Récupération des données Acces + Retard + Photocopie" & vbCrLf
        Requete &= "INSERT INTO ACC_Lecteur" & vbCrLf
        ' dblink returns anonymous records, so each call needs an AS Table1(...) column definition
        ' list. Its names, types and order must match the remote SELECT, and with SELECT * they
        ' must also match the local table's column order.
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ACC_Lecteur')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  lecteur_id numeric," & vbCrLf
        Requete &= "  lecteur_lib varchar(20)," & vbCrLf
        Requete &= "  lecteur_note varchar(50)," & vbCrLf
        Requete &= "  lecteur_actif bool," & vbCrLf
        Requete &= "  lecteur_libre bool," & vbCrLf
        Requete &= "  lecteur_photo varchar(100)," & vbCrLf
        Requete &= "  lecteur_adr_pic int2," & vbCrLf
        Requete &= "  lecteur_type int2," & vbCrLf
        Requete &= "  lecteur_timer_lun varchar(96)," & vbCrLf
        Requete &= "  lecteur_timer_mar varchar(96)," & vbCrLf
        Requete &= "  lecteur_timer_mer varchar(96)," & vbCrLf
        Requete &= "  lecteur_timer_jeu varchar(96)," & vbCrLf
        Requete &= "  lecteur_timer_ven varchar(96)," & vbCrLf
        Requete &= "  lecteur_timer_sam varchar(96)," & vbCrLf
        Requete &= "  lecteur_timer_dim varchar(96)," & vbCrLf
        Requete &= "  lecteur_grille_lun varchar(96)," & vbCrLf
        Requete &= "  lecteur_grille_mar varchar(96)," & vbCrLf
        Requete &= "  lecteur_grille_mer varchar(96)," & vbCrLf
        Requete &= "  lecteur_grille_jeu varchar(96)," & vbCrLf
        Requete &= "  lecteur_grille_ven varchar(96)," & vbCrLf
        Requete &= "  lecteur_grille_sam varchar(96)," & vbCrLf
        Requete &= "  lecteur_grille_dim varchar(96)," & vbCrLf
        Requete &= "  lecteur_pouss_lun varchar(96)," & vbCrLf
        Requete &= "  lecteur_pouss_mar varchar(96)," & vbCrLf
        Requete &= "  lecteur_pouss_mer varchar(96)," & vbCrLf
        Requete &= "  lecteur_pouss_jeu varchar(96)," & vbCrLf
        Requete &= "  lecteur_pouss_ven varchar(96)," & vbCrLf
        Requete &= "  lecteur_pouss_sam varchar(96)," & vbCrLf
        Requete &= "  lecteur_pouss_dim varchar(96)," & vbCrLf
        Requete &= "  lecteur_telecommandable bool" & vbCrLf
        Requete &= ");" & vbCrLf
        Requete &= "INSERT INTO ACC_GroupeLecteur" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ACC_GroupeLecteur')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  lecteur_id numeric," & vbCrLf
        Requete &= "  groupe_id numeric," & vbCrLf
        Requete &= "  groupelecteur_modifie bool," & vbCrLf
        Requete &= "  groupelecteur_grille_lun char(96)," & vbCrLf
        Requete &= "  groupelecteur_grille_mar char(96)," & vbCrLf
        Requete &= "  groupelecteur_grille_mer char(96)," & vbCrLf
        Requete &= "  groupelecteur_grille_jeu char(96)," & vbCrLf
        Requete &= "  groupelecteur_grille_ven char(96)," & vbCrLf
        Requete &= "  groupelecteur_grille_sam char(96)," & vbCrLf
        Requete &= "  groupelecteur_grille_dim char(96)," & vbCrLf
        Requete &= "  tarif_id numeric," & vbCrLf
        Requete &= "  groupelecteur_debut date," & vbCrLf
        Requete &= "  groupelecteur_fin date" & vbCrLf
        Requete &= ");" & vbCrLf
        Requete &= "INSERT INTO ACC_HoteLecteur" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        ' Only reader rights of hosts still present are copied: not deleted, with no exit date or
        ' an exit date after DateJour, and without a division or in one whose Division_Sortante is
        ' false. The INNER JOIN drops rights whose host is absent from TSF_Hote.
        Requete &= "FROM dblink(Connect, 'SELECT ACC_HoteLecteur.* " & vbCrLf
        Requete &= "	FROM ACC_HoteLecteur" & vbCrLf
        Requete &= "		INNER JOIN TSF_Hote ON ACC_HoteLecteur.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' Inside the plpgsql literal, ''' yields an embedded quote and then closes the literal.
        ' The remote query therefore receives DateJour as a quoted value: a DateJour of X becomes
        ' Hote_Date_Sortie > 'X'.
        Requete &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  lecteur_id numeric," & vbCrLf
        Requete &= "  hote_id numeric," & vbCrLf
        Requete &= "  hotelecteur_modifie bool," & vbCrLf
        Requete &= "  hotelecteur_grille_lun varchar(96)," & vbCrLf
        Requete &= "  hotelecteur_grille_mar varchar(96)," & vbCrLf
        Requete &= "  hotelecteur_grille_mer varchar(96)," & vbCrLf
        Requete &= "  hotelecteur_grille_jeu varchar(96)," & vbCrLf
        Requete &= "  hotelecteur_grille_ven varchar(96)," & vbCrLf
        Requete &= "  hotelecteur_grille_sam varchar(96)," & vbCrLf
        Requete &= "  hotelecteur_grille_dim varchar(96)," & vbCrLf
        Requete &= "  tarif_id numeric," & vbCrLf
        Requete &= "  hotelecteur_debut date," & vbCrLf
        Requete &= "  hotelecteur_fin date" & vbCrLf
        Requete &= ");" & vbCrLf
        Requete &= "INSERT INTO ACC_Regroupement" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ACC_Regroupement')" & vbCrLf
        Requete &= "  AS Table1(" & vbCrLf
        Requete &= "  regroupement_id numeric," & vbCrLf
        Requete &= "  regroupement_lib varchar(30)," & vbCrLf
        Requete &= "  regroupement_presentmax integer," & vbCrLf
        Requete &= "  regroupement_actionpresentmax smallint," & vbCrLf
        Requete &= "  regroupement_nbpresent integer" & vbCrLf
        Requete &= ");" & vbCrLf
        Requete &= "INSERT INTO ACC_RegroupementLecteur" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ACC_RegroupementLecteur')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  regroupement_id numeric," & vbCrLf
        Requete &= "  lecteur_id numeric" & vbCrLf
        Requete &= ");" & vbCrLf
        Requete &= "INSERT INTO ACC_Passage" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT ACC_Passage.* " & vbCrLf
        Requete &= "	FROM ACC_Passage" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Hote ON ACC_Passage.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' A passage is copied only when Passage_Refus is false and its host has a TSF_Quota row
        ' ending on or after DateJour, or with no end. The host must also pass the same presence
        ' filter used for reader rights. A missing host gives a null Hote_Supprime and fails the
        ' test, so the LEFT JOIN acts like an inner one here.
        Requete &= "	WHERE (NOT ACC_Passage.Passage_Refus" & vbCrLf
        Requete &= "		AND ACC_Passage.Hote_Id IN (" & vbCrLf
        Requete &= "			SELECT DISTINCT Hote_Id " & vbCrLf
        Requete &= "			FROM TSF_Quota " & vbCrLf
        Requete &= "			WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "				OR Quota_Fin IS Null)))" & vbCrLf
        Requete &= "	AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "			AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "				OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "			AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "				OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  passage_id numeric," & vbCrLf
        Requete &= "  hote_id numeric," & vbCrLf
        Requete &= "  lecteur_id numeric," & vbCrLf
        Requete &= "  passage_remote bool," & vbCrLf
        Requete &= "  passage_refus bool," & vbCrLf
        Requete &= "  passage_date_heure timestamp," & vbCrLf
        Requete &= "  passage_local bool," & vbCrLf
        Requete &= "  passage_num_serie numeric" & vbCrLf
        Requete &= ");" & vbCrLf
        Requete &= "INSERT INTO TSC_JournalPhotocopie" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT TSC_JournalPhotocopie.* " & vbCrLf
        Requete &= "	FROM TSC_JournalPhotocopie" & vbCrLf
        Requete &= "		INNER JOIN TSC_Journal ON TSC_JournalPhotocopie.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' A photocopy line is kept in two cases. In the first, its journal entry has
        ' Journal_Passage_Ok and either a host with a current quota or a Jet_Id set. In the
        ' second, its Compte_Id is in TSC_CptAffect and Bfm_Id is null.
        Requete &= "	WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        Requete &= "		AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        Requete &= "			SELECT DISTINCT Hote_Id " & vbCrLf
        Requete &= "			FROM TSF_Quota " & vbCrLf
        Requete &= "			WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "				OR Quota_Fin IS Null)) " & vbCrLf
        Requete &= "		OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        Requete &= "		OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        Requete &= "			SELECT DISTINCT Compte_Id " & vbCrLf
        Requete &= "			FROM TSC_CptAffect) " & vbCrLf
        Requete &= "			AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        ' In addition, the entry must reference either a Jet with Jet_Brule and Jet_Purge both
        ' null, or a host passing the presence filter.
        Requete &= "	AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        Requete &= "		AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Requete &= "		AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Requete &= "		OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "			AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "				OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "			AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "				OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  journalphotocopie_id numeric," & vbCrLf
        Requete &= "  journal_id numeric," & vbCrLf
        Requete &= "  journalphotocopie_qte int4," & vbCrLf
        Requete &= "  journalphotocopie_borne int2" & vbCrLf
        Requete &= ");" & vbCrLf
        Requete &= "RETURN;" & vbCrLf
        Requete &= "END;$BODY$" & vbCrLf
        Requete &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' PostgreSQL identifies functions by name and argument types, so the owner change repeats
        ' the two varchar arguments.
        Requete &= "ALTER FUNCTION importtables6(""varchar"",""varchar"") OWNER TO postgres;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' Mise à jour de la version de la bdd
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= "SET "
        Requete &= vbTab & "Parametre_Valeur = '6' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "

        ' Because this UPDATE runs in the upgrade's transaction, a failing CommitTransaction
        ' leaves the stored version and the schema changes unapplied together.
        If Not BDD.ExecuteUpdate(Requete, False) Then Return False

        ' Validation de la transaction
        If Not BDD.CommitTransaction() Then Return False

        ' Fermeture de la bdd
        If Not BDD.Close() Then Return False

        ' Renvois du succés
        Return True

    End Function

    ''' <summary>
    ''' Adds a text joining function and a group_concat aggregate built on it, then records version
    ''' 7.
    ''' </summary>
    Private Shared Function UpgradeV7() As Boolean
        Dim Requete As String

        ' Ouverture de la bdd
        If Not BDD.Open() Then Return False

        ' Démarage de la transaction
        If Not BDD.BeginTransaction(False) Then Return False

        ' concat adds ', ' only when the first argument is non-empty: concat('', 'x') gives 'x'
        ' and concat('x', 'y') gives 'x, y'. This lets it serve as the step function of an
        ' aggregate whose state starts empty. CREATE FUNCTION without OR REPLACE requires that no
        ' concat(text, text) exists in the target schema.
        Requete = "CREATE FUNCTION concat (text, text) RETURNS text AS $$" & vbCrLf
        Requete &= "  DECLARE" & vbCrLf
        Requete &= "    t text;" & vbCrLf
        Requete &= "  BEGIN" & vbCrLf
        Requete &= "    IF  character_length($1) > 0 THEN" & vbCrLf
        Requete &= "      t = $1 ||', '|| $2;" & vbCrLf
        Requete &= "    ELSE" & vbCrLf
        Requete &= "      t = $2;" & vbCrLf
        Requete &= "    END IF;" & vbCrLf
        Requete &= "    RETURN t;" & vbCrLf
        Requete &= "  END;" & vbCrLf
        Requete &= "$$ LANGUAGE plpgsql;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' This uses the old aggregate syntax: basetype is the input type, stype the running state
        ' and initcond the starting state. Over 'a', 'b', 'c' the state goes '' to 'a' to 'a, b'
        ' to 'a, b, c', in the order rows reach the aggregate. With no rows the result is ''
        ' rather than null.
        Requete = "CREATE AGGREGATE group_concat (" & vbCrLf
        Requete &= "    sfunc = concat," & vbCrLf
        Requete &= "    basetype = text," & vbCrLf
        Requete &= "    stype = text," & vbCrLf
        Requete &= "    initcond = ''" & vbCrLf
        Requete &= ");" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' Mise à jour de la version de la bdd
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= "SET "
        Requete &= vbTab & "Parametre_Valeur = '7' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "

        ' The version write follows the aggregate, which depends on concat, so the version moves
        ' only after both exist.
        If Not BDD.ExecuteUpdate(Requete, False) Then Return False

        ' Validation de la transaction
        If Not BDD.CommitTransaction() Then Return False

        ' Fermeture de la bdd
        If Not BDD.Close() Then Return False

        ' Renvois du succés
        Return True

    End Function

    ''' <summary>
    ''' Replaces grillehebdo with a version filtered by application and adds config_extra_use to
    ''' zzz_config. It then loads four categories, links tsf_niveau's category column to them
    ''' through a foreign key, and records version 8.
    ''' </summary>
    Private Shared Function UpgradeV8() As Boolean
        Dim Requete As String

        ' Ouverture de la bdd
        If Not BDD.Open() Then Return False

        ' Démarage de la transaction
        If Not BDD.BeginTransaction(False) Then Return False

        ' PostgreSQL overloads functions by argument list, so creating the three-argument
        ' grillehebdo alone would leave the two-argument one in place. This DROP requires that old
        ' signature to exist.
        Requete = "DROP FUNCTION grillehebdo(hote_id int4, usage int4); " & vbCrLf
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' The function returns a record of seven booleans, lundi to dimanche, for host $1, usage
        ' $2 and application $3. Callers using it in FROM need a column definition list, as with
        ' any function returning record.
        Requete = "CREATE OR REPLACE FUNCTION grillehebdo(hote_id int4, usage int4, appli int4) " & vbCrLf
        Requete &= "  RETURNS record AS " & vbCrLf
        Requete &= "$BODY$DECLARE " & vbCrLf
        Requete &= "PlanningSemaine RECORD; " & vbCrLf
        Requete &= "BEGIN " & vbCrLf
        ' etabconfig_j_ouvres is tested as a day bitmask: 1 dimanche, 2 lundi, 4 mardi, 8
        ' mercredi, 16 jeudi, 32 vendredi, 64 samedi. For example, 62 = 2+4+8+16+32 lets Monday to
        ' Friday through, while 62 & 64 = 0 and 62 & 1 = 0 make samedi and dimanche false. bool_or
        ' then merges the several joined rows for one host, and a day is true if any row
        ' qualifies.
        Requete &= "SELECT bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_lun, tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, " & vbCrLf
        ' COALESCE prefers the host's own grid (tsf_droitrestogrille_1) over the regime's grid. If
        ' neither exists, '0' is used, position finds no '1', and the day is false.
        Requete &= "	bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_mar, tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, " & vbCrLf
        Requete &= "	bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_mer, tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, " & vbCrLf
        Requete &= "	bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_jeu, tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, " & vbCrLf
        Requete &= "	bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_ven, tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, " & vbCrLf
        Requete &= "	bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_sam, tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, " & vbCrLf
        Requete &= "	bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1 AND ""position""(COALESCE(tsf_droitrestogrille_1.droitrestogrille_dim, tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche " & vbCrLf
        Requete &= "	INTO PlanningSemaine " & vbCrLf
        Requete &= "FROM tsf_hote " & vbCrLf
        Requete &= "	LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id " & vbCrLf
        Requete &= "	LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id " & vbCrLf
        Requete &= "	LEFT JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id " & vbCrLf
        Requete &= "	LEFT JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id " & vbCrLf
        Requete &= "	LEFT JOIN tsf_droitresto ON tsf_regimedroitresto.droitresto_id = tsf_droitresto.droitresto_id " & vbCrLf
        ' The Appli_Id test sits in the join condition rather than in WHERE, so a right belonging
        ' to another application becomes null columns instead of removing the host row.
        Requete &= "		AND tsf_droitresto.Appli_Id = $3 " & vbCrLf
        Requete &= "	LEFT JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id " & vbCrLf
        ' The parenthesised join attaches the host's own rights together with their application
        ' filter and grid. A host with no own rights keeps its row, with tsf_droitrestogrille_1
        ' null.
        Requete &= "	LEFT JOIN (tsf_hotedroitresto " & vbCrLf
        Requete &= "		LEFT JOIN tsf_droitresto tsf_droitresto_1 ON tsf_hotedroitresto.droitresto_id = tsf_droitresto_1.droitresto_id " & vbCrLf
        Requete &= "			AND tsf_droitresto_1.Appli_Id = $3 " & vbCrLf
        Requete &= "		LEFT JOIN tsf_droitrestogrille tsf_droitrestogrille_1 ON tsf_droitresto_1.droitresto_id = tsf_droitrestogrille_1.droitresto_id) " & vbCrLf
        Requete &= "	ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id " & vbCrLf
        ' Every joined row must have each grid either matching usage $2 or absent. A combination
        ' in which the regime grid has another usage is therefore dropped, even when the host's
        ' grid matches.
        Requete &= "WHERE (tsf_droitrestogrille.droitrestogrille_usage = $2 " & vbCrLf
        Requete &= "		OR tsf_droitrestogrille.droitrestogrille_usage IS NULL) " & vbCrLf
        Requete &= "	AND (tsf_droitrestogrille_1.droitrestogrille_usage = $2 " & vbCrLf
        Requete &= "		OR tsf_droitrestogrille_1.droitrestogrille_usage IS NULL) " & vbCrLf
        Requete &= "AND tsf_hote.hote_id = $1 " & vbCrLf
        ' Grouping by hote_id, with the filter on a single hote_id, gives at most one row for
        ' SELECT INTO.
        Requete &= "GROUP BY tsf_hote.hote_id, tsf_hote.hote_elenom, tsf_hote.hote_elepre; " & vbCrLf
        Requete &= "RETURN PlanningSemaine; " & vbCrLf
        Requete &= "END; " & vbCrLf
        Requete &= "$BODY$ " & vbCrLf
        Requete &= "  LANGUAGE 'plpgsql' VOLATILE; " & vbCrLf
        Requete &= "ALTER FUNCTION grillehebdo(hote_id int4, usage int4, appli int4) OWNER TO postgres; " & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' NOT NULL together with DEFAULT false in one statement fills existing rows with false, so
        ' the constraint holds immediately.
        Requete = "ALTER TABLE zzz_config " & vbCrLf
        Requete &= vbTab & "ADD COLUMN config_extra_use bool NOT NULL DEFAULT false; " & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' The categories are inserted before the foreign key is added, because adding it checks
        ' every existing non-null categorie_id against elretra_categorie. Unquoted identifiers
        ' fold to lower case, so ELRETRA_categorie and elretra_categorie name the same table.
        Requete = "INSERT INTO ELRETRA_categorie (categorie_id, categorie_lib, categorie_designation) VALUES ('A', 'Collège', '6ème, 5ème');" & vbCrLf
        Requete &= "INSERT INTO ELRETRA_categorie (categorie_id, categorie_lib, categorie_designation) VALUES ('B', 'Normale', '4ème, 3ème, 2nd, 1ère, Term');" & vbCrLf
        Requete &= "INSERT INTO ELRETRA_categorie (categorie_id, categorie_lib, categorie_designation) VALUES ('S', 'Post Bac', 'Bac+1, Bac+2');" & vbCrLf
        Requete &= "INSERT INTO ELRETRA_categorie (categorie_id, categorie_lib, categorie_designation) VALUES ('R', 'Réserve', 'Divisions sortantes');" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' Dropping the named check constraint leaves the foreign key added below as the only rule
        ' on the column's values.
        Requete = "ALTER TABLE tsf_niveau DROP CONSTRAINT ckc_niveau_cat_forfai_tsf_nive;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' The rename keeps the stored data, so existing values must be 'A', 'B', 'S', 'R' or null
        ' for the next constraint to be accepted.
        Requete = "ALTER TABLE tsf_niveau RENAME niveau_cat_forfait  TO categorie_id;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' ON UPDATE CASCADE carries a changed categorie_id into tsf_niveau, and ON DELETE RESTRICT
        ' refuses to delete a category that is still referenced.
        Requete = "ALTER TABLE tsf_niveau ADD CONSTRAINT a_pour_categorie FOREIGN KEY (categorie_id) REFERENCES elretra_categorie (categorie_id)    ON UPDATE CASCADE ON DELETE RESTRICT;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' PostgreSQL does not index the referencing side of a foreign key by itself. This index
        ' serves lookups by categorie_id, including the checks run when a category is updated or
        ' deleted.
        Requete = "CREATE INDEX tsf_niveau_fk" & vbCrLf
        Requete &= "ON tsf_niveau" & vbCrLf
        Requete &= " USING btree (categorie_id);" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' Mise à jour de la version de la bdd
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= "SET "
        Requete &= vbTab & "Parametre_Valeur = '8' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "

        If Not BDD.ExecuteUpdate(Requete, False) Then Return False

        ' Validation de la transaction
        If Not BDD.CommitTransaction() Then Return False

        ' Fermeture de la bdd
        If Not BDD.Close() Then Return False

        ' Renvois du succés
        Return True

    End Function

    ''' <summary>
    ''' Adds caution_id to tsc_disktg and tsc_journal, each with an index, plus a foreign key to
    ''' tsc_caution on tsc_journal only. It then removes caution_id from tsc_journalencaiss and
    ''' records version 9.
    ''' </summary>
    Private Shared Function UpgradeV9() As Boolean
        Dim Requete As String

        ' Ouverture de la bdd
        If Not BDD.Open() Then Return False

        ' Démarage de la transaction
        If Not BDD.BeginTransaction(False) Then Return False

        ' The column is added nullable with no default, so existing rows get null; this table gets
        ' an index but no foreign key.
        Requete = "ALTER TABLE tsc_disktg " & vbCrLf
        Requete &= vbTab & "ADD COLUMN caution_id numeric;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        Requete = "CREATE INDEX tsc_disktg_caution_id_fk" & vbCrLf
        Requete &= "ON tsc_disktg" & vbCrLf
        Requete &= " USING btree (caution_id);" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False


        Requete = "ALTER TABLE tsc_journal" & vbCrLf
        Requete &= vbTab & "ADD COLUMN caution_id numeric;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' Every row has a null caution_id at this point, so the constraint is satisfied as soon as
        ' it is added. RESTRICT on update and delete refuses to change or remove a tsc_caution row
        ' that a journal entry still references.
        Requete = "ALTER TABLE tsc_journal" & vbCrLf
        Requete &= vbTab & "ADD CONSTRAINT fk_caution FOREIGN KEY (caution_id)" & vbCrLf
        Requete &= vbTab & "REFERENCES tsc_caution (caution_id)" & vbCrLf
        Requete &= vbTab & "ON UPDATE RESTRICT" & vbCrLf
        Requete &= vbTab & "ON DELETE RESTRICT;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        Requete = "CREATE INDEX tsc_journal_fk9" & vbCrLf
        Requete &= vbTab & "ON tsc_journal" & vbCrLf
        Requete &= vbTab & "USING btree" & vbCrLf
        Requete &= vbTab & "(caution_id);" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' DROP COLUMN without CASCADE fails if a view or constraint depends on the column, and the
        ' method then returns False before the version update.
        Requete = "ALTER TABLE tsc_journalencaiss " & vbCrLf
        Requete &= vbTab & "DROP COLUMN caution_id;" & vbCrLf

        ' Execution de la requete
        If Not BDD.ExecuteCommand(Requete, False) Then Return False

        ' Mise à jour de la version de la bdd
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= "SET "
        Requete &= vbTab & "Parametre_Valeur = '9' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "

        ' As in the earlier upgrades, the version becomes 9 only together with the column and
        ' constraint changes above, when the commit succeeds.
        If Not BDD.ExecuteUpdate(Requete, False) Then Return False

        ' Validation de la transaction
        If Not BDD.CommitTransaction() Then Return False

        ' Fermeture de la bdd
        If Not BDD.Close() Then Return False

        ' Renvois du succés
        Return True

    End Function
#End Region

#End Region

End Class 'DataBase
