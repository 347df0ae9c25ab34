' Upgrades a PostgreSQL database schema to version 20 inside one transaction opened through the
' shared BDD helper. The single method sends six SQL batches in a fixed order. First it reworks
' the key of tsc_hotecompte around a new periode_id column. It then creates or replaces three
' PL/pgSQL functions: one empties a list of tables in the current database, and two refill tables
' from another database reached through dblink. Finally it adds the ksk_prelev table and sets the
' VersionBDD parameter to 20. Each batch is built in the same string and sent before the next is
' built, and any failing call makes the method return False before the commit.
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic

Imports Ressources
Imports System.Windows.Forms

Imports VELRELIA.Alarme
Imports VELRELIA.Message
Imports VELRELIA.Technique
Imports VELRELIA.Divers
Imports VELRELIA.Passerelle
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Public Class DataBase

#Region "Essais de mise à jour"

    ''' <summary>
    ''' Returns True only after all six batches, the commit and the close succeed. Any False from
    ''' BDD ends the method at once, skipping the remaining batches, CommitTransaction and Close.
    ''' Being Private Shared, it is reached only from other code of the DataBase class. The batches
    ''' must keep their order for two reasons. The periode_id column has to exist by the time
    ''' importtables3 is run, since that function copies five positional columns into
    ''' TSC_HoteCompte. The version value is written last so that it changes in the same commit as
    ''' the schema.
    ''' </summary>
    Private Shared Function UpgradeV20() As Boolean
        ' cmd holds one SQL batch at a time. Each batch starts with a plain assignment that
        ' discards the previous text, and the rest is appended with &=, so anything appended
        ' before that assignment would be lost.
        Dim cmd As String
        'Ouvre la base de données
        If Not BDD.Open() Then Return False
        'Debut de la transaction
        If Not BDD.BeginTransaction(False) Then Return False

        ' The primary key constraint is dropped first because the row identity of tsc_hotecompte
        ' now includes periode_id; afterwards uniqueness rests only on the unique index rebuilt
        ' below. Existing rows receive NULL in the new column, and PostgreSQL unique indexes treat
        ' NULLs as distinct. So two rows (compte 1, hote 5, same date, NULL period) both pass the
        ' new index.
        cmd = "  ALTER TABLE tsc_hotecompte DROP CONSTRAINT pk_tsc_hotecompte;" & vbNewLine
        ' ADD COLUMN appends periode_id as the last column of the table. That is the position the
        ' column list of importtables3 expects for TSC_HoteCompte: compte_id, hote_id,
        ' hotecompte_solde, hotecompte_date, periode_id.
        cmd &= " ALTER TABLE tsc_hotecompte ADD COLUMN periode_id numeric;" & vbNewLine
        ' ON DELETE CASCADE makes deleting a period remove every account row tied to it, and ON
        ' UPDATE CASCADE rewrites periode_id when the period key changes. With MATCH SIMPLE on a
        ' single column, rows whose periode_id is NULL are not checked at all, which keeps the
        ' pre-existing rows valid after the column is added.
        cmd &= " ALTER TABLE tsc_hotecompte ADD CONSTRAINT fk_tsc_hote_tsc_hotec_tsc_periode FOREIGN KEY (periode_id) "
        cmd &= "   REFERENCES tsc_periode (periode_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;" & vbNewLine
        cmd &= " COMMENT ON COLUMN tsc_hotecompte.periode_id IS 'Id periode : utile pour les ELRETRA';" & vbNewLine
        ' The old index has the same name as the new one, so it must be dropped before CREATE
        ' UNIQUE INDEX, or the creation fails on a duplicate name. Without IF EXISTS, this DROP
        ' makes the whole first batch fail when no index of that name exists, and the upgrade then
        ' stops at its first step.
        cmd &= " DROP INDEX tsc_hotecompte_pk;" & vbNewLine
        ' The four-column unique index now decides which rows may coexist: one row per account,
        ' host, date and period. With compte_id as the leading column, the same index also serves
        ' lookups by account alone, or by account and host.
        cmd &= " CREATE UNIQUE INDEX tsc_hotecompte_pk ON tsc_hotecompte USING btree (compte_id, hote_id, hotecompte_date, periode_id);" & vbNewLine
        ' A separate index on periode_id lets PostgreSQL find the referencing rows quickly when a
        ' tsc_periode row is deleted or its key is updated and the cascade declared above has to
        ' run. This first batch is sent through ExecuteUpdate, whereas the function definitions
        ' below go through ExecuteCommand.
        cmd &= " CREATE INDEX tsc_hotecptaffect_fk3 ON tsc_hotecompte USING btree (periode_id);" & vbNewLine
        'Action de mise à jour
        If Not BDD.ExecuteUpdate(cmd, False) Then Return False

        'Nettoyage de la BDD
        cmd = " CREATE OR REPLACE FUNCTION deletetablesdistantes() RETURNS void AS" & vbNewLine
        ' The body of deletetablesdistantes sits between $BODY$ dollar-quote markers, so the text
        ' inside needs no doubling of single quotes. The DELETE list mostly puts rows that carry
        ' another table's id before the table they point at. For example, TSC_HoteCompte comes
        ' before TSC_Periode (the foreign key above), TSF_Quota before TSF_Jet before
        ' TSF_JetDistrib, and TSF_Hote before TSF_HoteInfos and TSF_Division. Moving a line above
        ' its parent can make the DELETE fail wherever a non-cascading foreign key links them. The
        ' function is only created here; it is not called.
        cmd &= " $BODY$BEGIN" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_JournalPhotocopie;" & vbNewLine
        cmd &= vbTab & "DELETE FROM RTD_Retard;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ACC_Passage;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ACC_RegroupementLecteur;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ACC_Regroupement;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ACC_HoteLecteur;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ACC_GroupeLecteur;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ACC_Lecteur;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Preparation;" & vbNewLine
        cmd &= vbTab & "DELETE FROM RSV_Passage;" & vbNewLine
        cmd &= vbTab & "DELETE FROM RSV_Reserv;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_JournalResto;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_RegimeDroitResto;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_HoteDroitResto;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_DroitRestoGrille;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_DroitResto;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Journal;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Fqe;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Bfm;" & vbNewLine
        cmd &= vbTab & "DELETE FROM AID_HoteAide;" & vbNewLine
        cmd &= vbTab & "DELETE FROM AID_Aide;" & vbNewLine
        cmd &= vbTab & "DELETE FROM AID_Source;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_HoteMajoration;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_HoteTarif;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_HoteCompte;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_HotePrioritaireOccas;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Automatic;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Quota;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Opposition;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_HoteProfil;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_GroupeHote;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Groupe;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_PlanningPresence;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Message;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_HoteMemo;" & vbNewLine
        ' ksk_prelev, created further down, is not in this list. Its rows are still removed when
        ' TSF_Hote or TSF_Appli is emptied, through the ON DELETE CASCADE of its two foreign keys.
        cmd &= vbTab & "DELETE FROM TSF_Hote;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_HoteInfos;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Division;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Jet;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_JetDistrib;" & vbNewLine
        cmd &= vbTab & "DELETE FROM RTD_Grille;" & vbNewLine
        cmd &= vbTab & "DELETE FROM RTD_Config;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Majoration;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Prix;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Tarif;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Tva;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_CptAffect;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Compte;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_ExploitSelf;" & vbNewLine
        cmd &= vbTab & "DELETE FROM RSV_Config;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ZZZ_CodageCarte;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_EtabConfig;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Etab;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_EtabInfos;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_Periode;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_AnneeCivile;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Vacances;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSC_AnneeSco;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_UsersInGroupe;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_User;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_DroitGroupe;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_GroupeUser;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Regime;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Niveau;" & vbNewLine
        cmd &= vbTab & "DELETE FROM TSF_Appli;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ZZZ_ServeurValeur;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ZZZ_ServeurId;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ZZZ_Passerelle;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ZZZ_Parametre;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ZZZ_Config;" & vbNewLine
        cmd &= vbTab & "DELETE FROM ZZZ_CarteSpecial;" & vbNewLine
        cmd &= vbTab & "RETURN;" & vbNewLine
        ' The closing $BODY$ tag must match the opening one exactly, or PostgreSQL keeps reading
        ' the rest of the batch as part of the function body.
        cmd &= "END;$BODY$" & vbNewLine
        ' VOLATILE is the category PostgreSQL requires for a PL/pgSQL function that writes data; a
        ' STABLE or IMMUTABLE function is refused DELETE and INSERT at run time. CREATE OR REPLACE
        ' lets this batch run again over an existing function with the same name and argument
        ' types.
        cmd &= "LANGUAGE 'plpgsql' VOLATILE;" & vbNewLine
        'Création de la fonction de nettoyage
        If Not BDD.ExecuteCommand(cmd, False) Then Return False

        ' importtables1 takes two varchar arguments: a dblink connection string and a school year
        ' label. Quoting "varchar" as an identifier still names the varchar type. The ALIAS FOR
        ' lines give the positional $1 and $2 readable names inside the body.
        cmd = "CREATE OR REPLACE FUNCTION importtables1( ""varchar"",  ""varchar"") RETURNS void AS" & vbNewLine
        cmd &= "$BODY$DECLARE" & vbNewLine
        ' Connect is passed unchanged as the first argument of every dblink call, so every table
        ' loaded by this function comes from the same remote database, in the order written.
        cmd &= "Connect ALIAS FOR $1;" & vbNewLine
        cmd &= "Annee ALIAS FOR $2;" & vbNewLine
        cmd &= "BEGIN" & vbNewLine
        ' Lines starting with -- are stored as part of the function body. Tables are filled
        ' roughly in reverse of the deletetablesdistantes order: parameters, users and school
        ' years come first, and the tables that carry their ids follow, so each referenced row is
        ' already present when its dependants arrive.
        cmd &= "-- Récupération des données de configuration globale" & vbNewLine
        cmd &= "INSERT INTO ZZZ_CarteSpecial" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        ' dblink returns untyped records, so each call is followed by an AS Table1(...) list
        ' declaring the names and types of the remote result columns. Both sides use SELECT *, so
        ' that list must match the remote table's column order and types. INSERT INTO ... SELECT *
        ' then fills the local table by position. Adding, removing or reordering a column in any
        ' of these tables requires changing the matching list here, or the function fails when it
        ' is run.
        cmd &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  cartespecial_carte int4," & vbNewLine
        cmd &= "  cartespecial_proprietaire varchar(50)," & vbNewLine
        cmd &= "  cartespecial_note varchar(150)," & vbNewLine
        cmd &= "  cartespecial_mnt_debit int4," & vbNewLine
        cmd &= "  cartespecial_fonction int2," & vbNewLine
        cmd &= "  cartespecial_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO ZZZ_Config" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  config_monnaie char(5)," & vbNewLine
        cmd &= "  config_nb_semaine int2," & vbNewLine
        cmd &= "  config_semaine_actuel int2," & vbNewLine
        cmd &= "  config_caution_use bool," & vbNewLine
        cmd &= "  config_langues varchar(10)," & vbNewLine
        cmd &= "  config_lect_secours varchar(10)," & vbNewLine
        cmd &= "  config_pcref_time varchar(50)," & vbNewLine
        cmd &= "  config_prioritaire_use bool," & vbNewLine
        cmd &= "  config_porte_ouverte int2," & vbNewLine
        cmd &= "  config_semaine_changement int2," & vbNewLine
        cmd &= "  config_pdj_debut time," & vbNewLine
        cmd &= "  config_pdj_fin time," & vbNewLine
        cmd &= "  config_pdj_use bool," & vbNewLine
        cmd &= "  config_dej_debut time," & vbNewLine
        cmd &= "  config_dej_fin time," & vbNewLine
        cmd &= "  config_dej_use bool," & vbNewLine
        cmd &= "  config_din_debut time," & vbNewLine
        cmd &= "  config_din_fin time," & vbNewLine
        cmd &= "  config_din_use bool," & vbNewLine
        cmd &= "  config_coll_debut time," & vbNewLine
        cmd &= "  config_coll_fin time," & vbNewLine
        cmd &= "  config_coll_use bool," & vbNewLine
        cmd &= "  config_gout_debut time," & vbNewLine
        cmd &= "  config_gout_fin time," & vbNewLine
        cmd &= "  config_gout_use bool," & vbNewLine
        cmd &= "  config_id int2," & vbNewLine
        cmd &= "  config_extra_use bool" & vbNewLine
        cmd &= ");" & vbNewLine
        ' ZZZ_Parametre is copied whole, including its VersionBDD row. Running
        ' deletetablesdistantes and then importtables1 therefore replaces the local version value
        ' written at the end of this method with the remote database's value.
        cmd &= "INSERT INTO ZZZ_Parametre" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  parametre_nom varchar(25)," & vbNewLine
        cmd &= "  parametre_valeur varchar(50)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO ZZZ_Passerelle" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  passerelle_id numeric," & vbNewLine
        cmd &= "  passerelle_nom char(30)," & vbNewLine
        cmd &= "  passerelle_chemin_appli char(100)," & vbNewLine
        cmd &= "  passerelle_chemin_echg char(100)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO ZZZ_ServeurId" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  serveurid_nom_table varchar(50)," & vbNewLine
        cmd &= "  serveurid_prochain_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO ZZZ_ServeurValeur" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  serveurvaleur_nom_valeur varchar(50)," & vbNewLine
        cmd &= "  serveurvaleur_prochaine_valeur numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSF_Appli is loaded before TSC_Periode, whose rows carry an appli_id. TSF_Niveau and
        ' TSF_Regime are loaded here because importtables3 later inserts divisions and hosts that
        ' carry their ids.
        cmd &= "INSERT INTO TSF_Appli" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_Appli')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  appli_id numeric," & vbNewLine
        cmd &= "  appli_lib varchar(20)," & vbNewLine
        cmd &= "  appli_azip char(10)," & vbNewLine
        cmd &= "  appli_nb_bornes_used int2" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_Niveau" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  niveau_id numeric," & vbNewLine
        cmd &= "  niveau_lib varchar(10)," & vbNewLine
        cmd &= "  categorie_id char(1)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_Regime" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_Regime')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  regime_id numeric," & vbNewLine
        cmd &= "  regime_lib varchar(30)," & vbNewLine
        cmd &= "  regime_num int4" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSF_GroupeUser is loaded before TSF_DroitGroupe and TSF_UsersInGroupe, and TSF_User
        ' before TSF_UsersInGroupe. Each link row therefore finds its group and user already
        ' inserted.
        cmd &= "INSERT INTO TSF_GroupeUser" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  groupeuser_id numeric," & vbNewLine
        cmd &= "  groupeuser_lib varchar(50)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_DroitGroupe" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  droitgroupe_id numeric," & vbNewLine
        cmd &= "  groupeuser_id numeric," & vbNewLine
        cmd &= "  droitgroupe_droit_soft int4," & vbNewLine
        cmd &= "  droitgroupe_type_acces int2," & vbNewLine
        cmd &= "  droitgroupe_particularite varchar(20)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_User" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_User')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  user_id numeric," & vbNewLine
        cmd &= "  user_nom varchar(20)," & vbNewLine
        cmd &= "  user_pwd varchar(15)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_UsersInGroupe" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  groupeuser_id numeric," & vbNewLine
        cmd &= "  user_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSC_AnneeSco is copied whole even though only one year's vacations follow. It has to
        ' contain the year whose label is passed as Annee, and TSC_Periode below keeps periods of
        ' every year.
        cmd &= "INSERT INTO TSC_AnneeSco" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  anneesco_id numeric," & vbNewLine
        cmd &= "  anneesco_annee_sco char(11)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_Vacances" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        ' Only vacations of the requested school year are fetched. The remote query is a
        ' single-quoted literal inside the dollar-quoted body, so each '' stands for one quote
        ' character. The text ''' || Annee || '''' closes the literal after a quote, concatenates
        ' Annee, then adds a literal holding one quote. With Annee = X, the remote server
        ' therefore receives AnneeSco_Annee_Sco = 'X'.
        cmd &= "FROM dblink(Connect, 'SELECT TSF_Vacances.* " & vbNewLine
        cmd &= vbTab & "FROM TSF_Vacances" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id" & vbNewLine
        cmd &= vbTab & "WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  vacances_id numeric," & vbNewLine
        cmd &= "  anneesco_id numeric," & vbNewLine
        cmd &= "  vacances_debut date," & vbNewLine
        cmd &= "  vacances_lib varchar(30)," & vbNewLine
        cmd &= "  vacances_vac_fixe bool," & vbNewLine
        cmd &= "  vacances_ferie bool" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSC_AnneeCivile" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSC_AnneeCivile')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  anneecivile_id numeric," & vbNewLine
        cmd &= "  anneecivile_lib varchar(50)" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSC_Periode is loaded after TSC_AnneeSco, TSC_AnneeCivile and TSF_Appli, the three
        ' tables its rows point at. Because of the foreign key added to tsc_hotecompte at the top,
        ' account rows with a non-NULL periode_id can only be inserted by importtables3 once
        ' importtables1 has loaded their period.
        cmd &= "INSERT INTO TSC_Periode" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSC_Periode')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  periode_id numeric," & vbNewLine
        cmd &= "  anneesco_id numeric," & vbNewLine
        cmd &= "  anneecivile_id numeric," & vbNewLine
        cmd &= "  periode_lib varchar(30)," & vbNewLine
        cmd &= "  periode_num_trim int2," & vbNewLine
        cmd &= "  periode_nbr_jours int2," & vbNewLine
        cmd &= "  appli_id numeric," & vbNewLine
        cmd &= "  periode_debut timestamp," & vbNewLine
        cmd &= "  periode_fin timestamp" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "RETURN;" & vbNewLine
        cmd &= "END;$BODY$" & vbNewLine
        cmd &= "LANGUAGE 'plpgsql' VOLATILE;" & vbNewLine
        'Action d'import des tables - Bloc 1
        If Not BDD.ExecuteCommand(cmd, False) Then Return False

        ' importtables3 takes four varchar arguments: the dblink connection string, a reference
        ' day, and a start and an end day. They stay text and are spliced into the remote query,
        ' where the remote server compares them with its date columns. Each one must therefore be
        ' written in a form that server accepts as a date.
        cmd = "CREATE OR REPLACE FUNCTION importtables3( ""varchar"", ""varchar"", ""varchar"", ""varchar"") RETURNS void AS" & vbNewLine
        cmd &= "$BODY$DECLARE" & vbNewLine
        cmd &= "Connect ALIAS FOR $1;" & vbNewLine
        cmd &= "DateJour ALIAS FOR $2;" & vbNewLine
        cmd &= "DateDebut ALIAS FOR $3;" & vbNewLine
        cmd &= "DateFin ALIAS FOR $4;" & vbNewLine
        cmd &= "BEGIN" & vbNewLine
        ' Host-linked tables below are filtered on the remote side by one predicate. The host must
        ' not be deleted (Hote_Supprime = False), must have no exit date or one strictly after
        ' DateJour, and must be in no division or in a division not flagged Division_Sortante. The
        ' predicate is repeated in every host-linked query and must stay identical everywhere, so
        ' that each copied row's Hote_Id points at a host that TSF_Hote actually received.
        cmd &= "-- Récupération des données de configuration hote + carte jetable" & vbNewLine
        cmd &= "INSERT INTO RTD_Config" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  config_id numeric," & vbNewLine
        cmd &= "  config_message_prof varchar(100)," & vbNewLine
        cmd &= "  config_message_tut varchar(100)," & vbNewLine
        cmd &= "  config_message_sms varchar(120)" & vbNewLine
        cmd &= ");" & vbNewLine
        ' RTD_Grille is loaded before TSF_Division because division rows carry a grille_id.
        cmd &= "INSERT INTO RTD_Grille" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  grille_id numeric," & vbNewLine
        cmd &= "  grille_lun char(168)," & vbNewLine
        cmd &= "  grille_mar char(168)," & vbNewLine
        cmd &= "  grille_mer char(168)," & vbNewLine
        cmd &= "  grille_jeu char(168)," & vbNewLine
        cmd &= "  grille_ven char(168)," & vbNewLine
        cmd &= "  grille_sam char(168)," & vbNewLine
        cmd &= "  grille_dim char(168)," & vbNewLine
        cmd &= "  grille_lib varchar(20)" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSF_JetDistrib is copied whole before TSF_Jet, whose rows carry jetdistrib_id.
        cmd &= "INSERT INTO TSF_JetDistrib" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  jetdistrib_id numeric," & vbNewLine
        cmd &= "  jetdistrib_lib varchar(20)," & vbNewLine
        cmd &= "  etab_id numeric" & vbNewLine
        cmd &= ");"
        cmd &= "INSERT INTO TSF_Jet" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * " & vbNewLine
        cmd &= vbTab & "FROM TSF_Jet" & vbNewLine
        ' Only jets whose Jet_Brule and Jet_Purge are both NULL are copied. TSF_Quota below
        ' re-tests the same two columns through its join, so a quota kept through its jet branch
        ' always has its jet among the rows copied here.
        cmd &= vbTab & "WHERE (TSF_Jet.Jet_Brule IS Null" & vbNewLine
        cmd &= vbTab & vbTab & "AND TSF_Jet.Jet_Purge IS Null)')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  jet_id numeric," & vbNewLine
        cmd &= "  jetdistrib_id numeric," & vbNewLine
        cmd &= "  jet_cj int8," & vbNewLine
        cmd &= "  tarif_id numeric," & vbNewLine
        cmd &= "  jet_active timestamp," & vbNewLine
        cmd &= "  jet_brule timestamp," & vbNewLine
        cmd &= "  jet_purge timestamp," & vbNewLine
        cmd &= "  jet_utilisateur varchar(80)," & vbNewLine
        cmd &= "  jet_memo varchar(250)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_Division" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * " & vbNewLine
        cmd &= vbTab & "FROM TSF_Division" & vbNewLine
        ' Divisions flagged Division_Sortante are left out. Hosts in such a division are excluded
        ' by the host predicate, so no copied host points at a division that was not copied.
        cmd &= vbTab & "WHERE TSF_Division.Division_Sortante = False')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  division_id numeric," & vbNewLine
        cmd &= "  etab_id numeric," & vbNewLine
        cmd &= "  niveau_id numeric," & vbNewLine
        cmd &= "  grille_id numeric," & vbNewLine
        cmd &= "  division_divcod varchar(50)," & vbNewLine
        cmd &= "  division_lib varchar(20)," & vbNewLine
        cmd &= "  division_sortante bool" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSF_HoteInfos is fetched through an inner join on TSF_Hote and inserted before TSF_Hote,
        ' whose rows carry hoteinfos_id; infos not linked to any kept host are not copied. Take a
        ' host with Hote_Supprime False, Hote_Date_Sortie NULL and Division_Id NULL: it passes all
        ' three tests. The same host with Hote_Date_Sortie equal to DateJour fails, because the
        ' date test is a strict greater-than.
        cmd &= "INSERT INTO TSF_HoteInfos" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbNewLine
        cmd &= vbTab & "FROM TSF_HoteInfos" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id" & vbNewLine
        ' The LEFT JOIN keeps hosts with no division. For those hosts every TSF_Division column is
        ' NULL, so Division_Sortante = False evaluates to unknown and only the Division_Id IS Null
        ' branch lets them through.
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        ' With DateJour = D, the remote text reads Hote_Date_Sortie > 'D'; the doubled quotes work
        ' as in the vacations query of importtables1.
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  hoteinfos_id numeric," & vbNewLine
        cmd &= "  hoteinfos_tel_dom varchar(20)," & vbNewLine
        cmd &= "  hoteinfos_tel_bur varchar(20)," & vbNewLine
        cmd &= "  hoteinfos_erenom varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_erepre varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_ereadr1 varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_ereadr2 varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_erelcom varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_erecld char(6)," & vbNewLine
        cmd &= "  hoteinfos_elenoet char(5)," & vbNewLine
        cmd &= "  hoteinfos_ereno char(5)," & vbNewLine
        cmd &= "  hoteinfos_mail1 varchar(50)," & vbNewLine
        cmd &= "  hoteinfos_mail2 varchar(50)," & vbNewLine
        cmd &= "  hoteinfos_web varchar(50)," & vbNewLine
        cmd &= "  hoteinfos_identifiant varchar(15)," & vbNewLine
        cmd &= "  hoteinfos_annexe varchar(20)," & vbNewLine
        cmd &= "  hoteinfos_gsm varchar(14)," & vbNewLine
        cmd &= "  hoteinfos_gsm_tuteur varchar(15)," & vbNewLine
        cmd &= "  hoteinfos_corres_debut date," & vbNewLine
        cmd &= "  hoteinfos_corres_fin date," & vbNewLine
        cmd &= "  hoteinfos_redoublant bool," & vbNewLine
        cmd &= "  hoteinfos_tag1 varchar(50)," & vbNewLine
        cmd &= "  hoteinfos_tag2 varchar(50)," & vbNewLine
        cmd &= "  hoteinfos_lastmodif date," & vbNewLine
        cmd &= "  hoteinfos_bookmark1 bool," & vbNewLine
        cmd &= "  hoteinfos_bookmark2 bool," & vbNewLine
        cmd &= "  hoteinfos_bookmark3 bool," & vbNewLine
        cmd &= "  hoteinfos_creation date," & vbNewLine
        cmd &= "  hoteinfos_immatriculation varchar(25)," & vbNewLine
        cmd &= "  hoteinfos_tel_dom_bis varchar(20)," & vbNewLine
        cmd &= "  hoteinfos_tel_bur_bis varchar(20)," & vbNewLine
        cmd &= "  hoteinfos_erenom_bis varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_erepre_bis varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_ereadr1_bis varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_ereadr2_bis varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_erecld_bis char(6)," & vbNewLine
        cmd &= "  hoteinfos_erelcom_bis varchar(30)," & vbNewLine
        cmd &= "  hoteinfos_mail2_bis varchar(50)," & vbNewLine
        cmd &= "  hoteinfos_gsm_tuteur_bis varchar(15)" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSF_Hote is inserted after the divisions and infos loaded just above and the regimes
        ' loaded by importtables1, all of which its rows point at. Every table below that joins on
        ' Hote_Id comes after it.
        cmd &= "INSERT INTO TSF_Hote" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbNewLine
        cmd &= vbTab & "FROM TSF_Hote" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  hote_id numeric," & vbNewLine
        cmd &= "  regime_id numeric," & vbNewLine
        cmd &= "  division_id numeric," & vbNewLine
        cmd &= "  etab_id numeric," & vbNewLine
        cmd &= "  hoteinfos_id numeric," & vbNewLine
        cmd &= "  hote_elecom int2," & vbNewLine
        cmd &= "  hote_elenom varchar(25)," & vbNewLine
        cmd &= "  hote_elepre varchar(25)," & vbNewLine
        cmd &= "  hote_carte int4," & vbNewLine
        cmd &= "  hote_carte2 varchar(20)," & vbNewLine
        cmd &= "  hote_mode int2," & vbNewLine
        cmd &= "  hote_carte_pass bool," & vbNewLine
        cmd &= "  hote_elesexe char(1)," & vbNewLine
        cmd &= "  hote_photo varchar(100)," & vbNewLine
        cmd &= "  hote_cas_particulier bool," & vbNewLine
        cmd &= "  hote_naissance date," & vbNewLine
        cmd &= "  hote_fiche_bloque bool," & vbNewLine
        cmd &= "  hote_supprime bool," & vbNewLine
        cmd &= "  hote_cache bool," & vbNewLine
        cmd &= "  hote_carte_codee int4," & vbNewLine
        cmd &= "  hote_date_sortie date," & vbNewLine
        cmd &= "  hote_carte_expiration date," & vbNewLine
        cmd &= "  hote_pwd varchar(10)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_HoteMemo" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbNewLine
        cmd &= vbTab & "FROM TSF_HoteMemo" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HoteMemo.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  hotememo_id numeric," & vbNewLine
        cmd &= "  hote_id numeric," & vbNewLine
        cmd &= "  hotememo_memo1 text," & vbNewLine
        cmd &= "  hotememo_memo2 text," & vbNewLine
        cmd &= "  hotememo_memo3 text" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_Message" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_Message.*" & vbNewLine
        cmd &= vbTab & "FROM TSF_Message" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_Message.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        ' Messages are kept when their end date is on or after DateJour, or absent. A message
        ' ending on DateJour is therefore still copied (>=), whereas a host leaving on DateJour is
        ' not (>).
        cmd &= vbTab & "WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbNewLine
        cmd &= vbTab & vbTab & "OR TSF_Message.Message_Aff_Fin IS Null)" & vbNewLine
        cmd &= vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  message_id numeric," & vbNewLine
        cmd &= "  message_lib varchar(60)," & vbNewLine
        cmd &= "  message_aff_debut date," & vbNewLine
        cmd &= "  message_aff_fin date," & vbNewLine
        cmd &= "  hote_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_PlanningPresence" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbNewLine
        cmd &= vbTab & "FROM TSF_PlanningPresence" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_PlanningPresence.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        ' Planning rows are kept between DateDebut and DateFin with both ends included, on top of
        ' the host predicate. With DateDebut equal to DateFin, exactly one day of planning is
        ' copied.
        cmd &= vbTab & "WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  planningpresence_id numeric," & vbNewLine
        cmd &= "  planningpresence_date date," & vbNewLine
        cmd &= "  hote_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSF_Groupe is copied whole before TSF_GroupeHote, TSF_HoteProfil, TSF_Opposition and
        ' TSF_Quota, which all carry a groupe_id.
        cmd &= "INSERT INTO TSF_Groupe" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  groupe_id numeric," & vbNewLine
        cmd &= "  groupe_lib varchar(20)," & vbNewLine
        cmd &= "  groupe_note varchar(50)" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_GroupeHote" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbNewLine
        cmd &= vbTab & "FROM TSF_GroupeHote" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  groupe_id numeric," & vbNewLine
        cmd &= "  hote_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_HoteProfil" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbNewLine
        cmd &= vbTab & "FROM TSF_HoteProfil" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  hoteprofil_id numeric," & vbNewLine
        cmd &= "  hote_id numeric," & vbNewLine
        cmd &= "  groupe_id numeric," & vbNewLine
        cmd &= "  hoteprofil_pass_max_passages int2," & vbNewLine
        cmd &= "  hoteprofil_pass_self_valid date," & vbNewLine
        cmd &= "  hoteprofil_pass_self_repas int2," & vbNewLine
        cmd &= "  hoteprofil_pass_acces_valid date," & vbNewLine
        cmd &= "  hoteprofil_reserve int2," & vbNewLine
        cmd &= "  hoteprofil_self int2," & vbNewLine
        cmd &= "  hoteprofil_general int2," & vbNewLine
        cmd &= "  hoteprofil_acces int2," & vbNewLine
        cmd &= "  hoteprofil_cafeteria int2," & vbNewLine
        cmd &= "  hoteprofil_forfait_module int2," & vbNewLine
        cmd &= "  config_id numeric," & vbNewLine
        cmd &= "  hoteprofil_photocopie int2," & vbNewLine
        cmd &= "  hoteprofil_photocopie_mntnegatif integer," & vbNewLine
        cmd &= "  hoteprofil_photocopie_debut date," & vbNewLine
        cmd &= "  hoteprofil_photocopie_fin date" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_Opposition" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbNewLine
        cmd &= vbTab & "FROM TSF_Opposition" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_Opposition.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        ' Oppositions follow the same end-date rule as messages: kept when Opposition_Fin is NULL
        ' or on or after DateJour, and only for hosts passing the host predicate.
        cmd &= vbTab & "WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || '''" & vbNewLine
        cmd &= vbTab & vbTab & "OR TSF_Opposition.Opposition_Fin IS Null)" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  opposition_id numeric," & vbNewLine
        cmd &= "  hote_id numeric," & vbNewLine
        cmd &= "  appli_id numeric," & vbNewLine
        cmd &= "  groupe_id numeric," & vbNewLine
        cmd &= "  opposition_debut date," & vbNewLine
        cmd &= "  opposition_raison varchar(50)," & vbNewLine
        cmd &= "  opposition_usage int2," & vbNewLine
        cmd &= "  opposition_borne int2," & vbNewLine
        cmd &= "  opposition_fin date" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_Quota" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbNewLine
        cmd &= vbTab & "FROM TSF_Quota" & vbNewLine
        ' Quotas use LEFT JOINs on both TSF_Jet and TSF_Hote because a quota row may carry a
        ' Jet_Id, a Hote_Id or both. A row is kept when its end date is absent or on or after
        ' DateJour, and either its jet is set and neither burnt nor purged, or its host passes the
        ' host predicate. A quota with both ids NULL fails the jet branch on Jet_Id IS NOT Null.
        ' It also fails the host branch, because Hote_Supprime is NULL after the join, so it is
        ' not copied.
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSF_Quota.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || '''" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Quota.Quota_Fin IS Null)" & vbNewLine
        cmd &= vbTab & vbTab & "AND ((TSF_Quota.Jet_Id IS NOT Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "AND TSF_Jet.Jet_Brule IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "AND TSF_Jet.Jet_Purge IS Null)" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False)))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  quota_id numeric," & vbNewLine
        cmd &= "  hote_id numeric," & vbNewLine
        cmd &= "  appli_id numeric," & vbNewLine
        cmd &= "  groupe_id numeric," & vbNewLine
        cmd &= "  quota_qte int4," & vbNewLine
        cmd &= "  quota_mnt int4," & vbNewLine
        cmd &= "  quota_borne int2," & vbNewLine
        cmd &= "  quota_usage int2," & vbNewLine
        cmd &= "  quota_debut date," & vbNewLine
        cmd &= "  quota_fin date," & vbNewLine
        cmd &= "  jet_id numeric," & vbNewLine
        cmd &= "  quota_frequence int2" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_Automatic" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbNewLine
        cmd &= vbTab & "FROM TSF_Automatic" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_Automatic.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  automatic_id numeric," & vbNewLine
        cmd &= "  hote_id numeric," & vbNewLine
        cmd &= "  automatic_debut date," & vbNewLine
        cmd &= "  automatic_raison varchar(50)," & vbNewLine
        cmd &= "  automatic_action int2," & vbNewLine
        cmd &= "  automatic_borne int2" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSF_HotePrioritaireOccas" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbNewLine
        cmd &= vbTab & "FROM TSF_HotePrioritaireOccas" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HotePrioritaireOccas.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  hoteprioritaireoccas_id numeric," & vbNewLine
        cmd &= "  hote_id numeric," & vbNewLine
        cmd &= "  hoteprioritaireoccas_usage int2," & vbNewLine
        cmd &= "  hoteprioritaireoccas_date date" & vbNewLine
        cmd &= ");" & vbNewLine
        ' All balance rows of kept hosts are copied whatever their date. The fifth declared
        ' column, periode_id, is the one added at the top of this method, so the local table must
        ' already carry it when the function runs.
        cmd &= "INSERT INTO TSC_HoteCompte" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSC_HoteCompte.*" & vbNewLine
        cmd &= vbTab & "FROM TSC_HoteCompte" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSC_HoteCompte.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  compte_id numeric," & vbNewLine
        cmd &= "  hote_id numeric," & vbNewLine
        cmd &= "  hotecompte_solde int8," & vbNewLine
        cmd &= "  hotecompte_date date," & vbNewLine
        cmd &= "  periode_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        ' TSC_HoteTarif and TSC_HoteMajoration are two-column link tables between a host and
        ' another id; only links of hosts passing the host predicate are copied.
        cmd &= "INSERT INTO TSC_HoteTarif" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbNewLine
        cmd &= vbTab & "FROM TSC_HoteTarif" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  tarif_id numeric," & vbNewLine
        cmd &= "  hote_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "INSERT INTO TSC_HoteMajoration" & vbNewLine
        cmd &= "SELECT *" & vbNewLine
        cmd &= "FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbNewLine
        cmd &= vbTab & "FROM TSC_HoteMajoration" & vbNewLine
        cmd &= vbTab & vbTab & "INNER JOIN TSF_Hote ON TSC_HoteMajoration.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        cmd &= vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbNewLine
        cmd &= vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbNewLine
        cmd &= vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbNewLine
        cmd &= vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbNewLine
        cmd &= "AS Table1(" & vbNewLine
        cmd &= "  majoration_id numeric," & vbNewLine
        cmd &= "  hote_id numeric" & vbNewLine
        cmd &= ");" & vbNewLine
        cmd &= "RETURN;" & vbNewLine
        cmd &= "END;$BODY$" & vbNewLine
        cmd &= "LANGUAGE 'plpgsql' VOLATILE;" & vbNewLine
        ' Ownership of importtables3 is given to the postgres role. The argument list repeats the
        ' four types because PostgreSQL identifies a function by its name together with its
        ' argument types.
        cmd &= "ALTER FUNCTION importtables3(""varchar"", ""varchar"", ""varchar"", ""varchar"") OWNER TO postgres;" & vbNewLine
        'Action d'import des tables - Bloc 3
        If Not BDD.ExecuteCommand(cmd, False) Then Return False

        'Ajout table prélevement
        cmd = " CREATE TABLE ksk_prelev"
        ' The column clauses of ksk_prelev are joined with tabs rather than line breaks; a tab is
        ' enough to separate SQL tokens. prelev_id is the primary key, and prelev_mnt, appli_id
        ' and hote_id are all NOT NULL, so every row names one application and one host. A plain
        ' CREATE TABLE fails if the table already exists, which ends the upgrade before the
        ' commit.
        cmd &= " ("
        cmd &= vbTab & "prelev_id numeric NOT NULL,"
        cmd &= vbTab & "prelev_mnt integer NOT NULL,"
        cmd &= vbTab & "appli_id integer NOT NULL,"
        cmd &= vbTab & "hote_id numeric NOT NULL,"
        cmd &= vbTab & "CONSTRAINT ksk_prelev_pkey PRIMARY KEY (prelev_id),"
        cmd &= vbTab & "CONSTRAINT fk_ksk_prelev_appli FOREIGN KEY (appli_id)"
        cmd &= vbTab & vbTab & "REFERENCES tsf_appli (appli_id) MATCH SIMPLE"
        cmd &= vbTab & vbTab & "ON UPDATE CASCADE ON DELETE CASCADE,"
        ' Both foreign keys cascade. Deleting a tsf_hote or tsf_appli row deletes its ksk_prelev
        ' rows, and an update of either key is carried into this table.
        cmd &= vbTab & "CONSTRAINT ksk_prelev_hote_id_fkey FOREIGN KEY (hote_id)"
        cmd &= vbTab & vbTab & "REFERENCES tsf_hote (hote_id) MATCH SIMPLE"
        cmd &= vbTab & vbTab & "ON UPDATE CASCADE ON DELETE CASCADE"
        cmd &= ") WITH OIDS;" & vbNewLine
        cmd &= " ALTER TABLE ksk_prelev OWNER TO postgres;" & vbNewLine
        cmd &= " COMMENT ON COLUMN ksk_prelev.prelev_id IS 'Identifiant prélèvement';" & vbNewLine
        cmd &= " COMMENT ON COLUMN ksk_prelev.prelev_mnt IS 'Montant à prélever';" & vbNewLine
        cmd &= " COMMENT ON COLUMN ksk_prelev.appli_id IS 'Identifiant de l''appli';" & vbNewLine
        cmd &= " COMMENT ON COLUMN ksk_prelev.hote_id IS 'Identifiant hote';" & vbNewLine
        cmd &= " CREATE UNIQUE INDEX fki_prelev"
        cmd &= vbTab & "ON ksk_prelev Using btree (prelev_id);" & vbNewLine
        ' The indexes on appli_id and hote_id let the cascades from tsf_appli and tsf_hote find
        ' the matching rows without scanning the whole table.
        cmd &= " CREATE INDEX fki_prelevappli"
        cmd &= vbTab & "ON ksk_prelev Using btree (appli_id);" & vbNewLine
        cmd &= " CREATE INDEX fki_prelevhote"
        cmd &= vbTab & "ON ksk_prelev Using btree (hote_id);" & vbNewLine
        'Action de mise à jour
        If Not BDD.ExecuteCommand(cmd, False) Then Return False

        'Mise à jour du paramètre front office pour correspondre avec la version actuel de la base
        cmd = "UPDATE ZZZ_Parametre "
        ' The version parameter is written last in the transaction, so VersionBDD reads 20 only
        ' when every earlier batch succeeded and the commit below goes through. The value is
        ' stored as text in Parametre_Valeur. If no row is named VersionBDD, the UPDATE changes
        ' nothing.
        cmd &= " SET "
        cmd &= vbTab & "Parametre_Valeur = '20' "
        cmd &= "WHERE Parametre_Nom = 'VersionBDD' "
        'Action de mise à jour
        If Not BDD.ExecuteUpdate(cmd, False) Then Return False

        ' All six batches were sent after BeginTransaction. PostgreSQL runs ALTER TABLE, CREATE
        ' INDEX, CREATE FUNCTION and CREATE TABLE inside a transaction, so this commit makes the
        ' schema change, the functions, the new table and the version value visible together. If
        ' it returns False, Close is not called and the method reports failure.
        If Not BDD.CommitTransaction() Then Return False

        ' Close is reached only after a successful commit and pairs with the Open at the top of
        ' the method.
        If Not BDD.Close() Then Return False

        ' True means the schema change, the three functions, ksk_prelev and the version value are
        ' all in place; the delete and import functions have been created but not run.
        Return True
    End Function
#End Region

End Class
