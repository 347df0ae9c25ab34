' Upgrades the database structure from version 2.1 to 2.2 through the shared connection in
' Variables.BDD, inside one transaction opened at the start and committed at the end. UpgradeV22
' fixes a ServeurId table name, grants new rights to user group 1, rebuilds a unique constraint,
' creates two tables, adds two columns, and rewrites three import/cleanup functions and two views
' so they cover the new tables and columns. Each step reuses one SQL buffer and checks the Boolean
' result of the call that runs it, so any failure ends the method with False. The VersionBDD
' parameter is written to '22' as the last statement before the commit.
Imports VELRELIA.Data

Partial Public Class DataBase

    ''' <summary>
    ''' Takes no arguments and reports success only through its Boolean result. The first failing
    ''' step returns False at once, so every later step is skipped, CommitTransaction is never
    ''' reached and Close is never called on that path.
    ''' </summary>
    Private Shared Function UpgradeV22() As Boolean
        'Modification de la struct transv2.1 -> v.2.2
        '-----------------------------------
        If Not Variables.BDD.Open() Then Return False
        If Not Variables.BDD.BeginTransaction(False) Then Return False

        ' One buffer serves every step: a block starts with "Sql =" to drop the previous text and
        ' then appends with "&=". A block that started with "&=" would send the previous step's
        ' statements again.
        Dim Sql As String

        'correction bug sur ServerId
        Sql = "  UPDATE ZZZ_ServeurId "
        Sql &= " SET "
        ' PostgreSQL compares strings case-sensitively, so this matches only the 'ELRETRA_StatElretra'
        ' spelling. Rows already spelled 'ELRETRA_StatELRETRA' are untouched, so running this again
        ' changes nothing.
        Sql &= "	  ServeurId_Nom_Table = 'ELRETRA_StatELRETRA' "
        Sql &= " WHERE ServeurId_Nom_Table = 'ELRETRA_StatElretra' "
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        'Table des droits : ajout des nouveaux droits pour le groupe 1
        Sql = "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(136) & "           , " & CStr(2) & ", Null ); " & vbCrLf
        Sql &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(150) & "                     , " & CStr(2) & ", Null ); " & vbCrLf
        Sql &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(151) & "             , " & CStr(2) & ", Null ); " & vbCrLf
        Sql &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(152) & "   , " & CStr(2) & ", Null ); " & vbCrLf
        Sql &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(153) & "       , " & CStr(2) & ", Null ); " & vbCrLf
        Sql &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(154) & "   , " & CStr(2) & ", Null ); " & vbCrLf
        Sql &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(155) & ", " & CStr(2) & ", Null ); " & vbCrLf
        Sql &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(156) & "         , " & CStr(2) & ", Null ); " & vbCrLf
        Sql &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Sql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & CStr(157) & "         , " & CStr(2) & ", Null ); " & vbCrLf
        ' All nine INSERT statements, separated by semicolons and CRLF, go to the server in this
        ' single call. If any one row fails, the call returns False and the method stops.
        If Not Variables.BDD.ExecuteInsert(Sql, False) Then Return False

        ' PostgreSQL rejects DROP CONSTRAINT without IF EXISTS when the constraint is missing, so
        ' this step requires num_par_periode to exist. It is then recreated so that constat_num
        ' only has to be unique within each (periode_id, etab_id) pair.
        Sql = "  ALTER TABLE elretra_constat DROP CONSTRAINT num_par_periode;" & vbCrLf
        Sql &= " ALTER TABLE elretra_constat ADD CONSTRAINT num_par_periode UNIQUE (periode_id, etab_id, constat_num);" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        'Création de la table dans la base de données des saisies multiples (historique)
        Sql = "  CREATE TABLE elretra_saisiemultiplehisto"
        Sql &= " ("
        Sql &= "    saisiemultiplehisto_id numeric NOT NULL, "
        Sql &= "    periode_id numeric NOT NULL, "
        Sql &= "    saisiemultiplehisto_date timestamp NOT NULL, "
        Sql &= "    saisiemultiplehisto_type int2 NOT NULL, "
        Sql &= "    saisiemultiplehisto_lib varchar(250) NOT NULL, "
        Sql &= "    saisiemultiplehisto_lstcreance text NOT NULL, "
        Sql &= "    saisiemultiplehisto_param text NOT NULL,"
        Sql &= "    CONSTRAINT pk_elretra_saisiemultiplehisto PRIMARY KEY (saisiemultiplehisto_id),"
        Sql &= "	   CONSTRAINT fk_elretra_saisiemultiplehisto_tsc_periode FOREIGN KEY (periode_id)"
        Sql &= "		   REFERENCES tsc_periode (periode_id) MATCH SIMPLE"
        Sql &= "		   ON UPDATE CASCADE ON DELETE CASCADE "
        Sql &= " ) WITH OIDS;" & vbCrLf
        Sql &= " ALTER TABLE elretra_saisiemultiplehisto OWNER TO postgres;" & vbCrLf
        Sql &= " COMMENT ON COLUMN elretra_saisiemultiplehisto.periode_id IS 'Id de la periode';"
        Sql &= " COMMENT ON COLUMN elretra_saisiemultiplehisto.saisiemultiplehisto_date IS 'Date de l operation';" & vbCrLf
        Sql &= " COMMENT ON COLUMN elretra_saisiemultiplehisto.saisiemultiplehisto_type IS 'Type de l operation (0=RO, 1=Encaiss, 2=Reaffect, 3=Bourse, 4=Subv)';" & vbCrLf
        Sql &= " COMMENT ON COLUMN elretra_saisiemultiplehisto.saisiemultiplehisto_lib IS 'Texte expliquant ce que cette saisie multiple a fait';" & vbCrLf
        Sql &= " COMMENT ON COLUMN elretra_saisiemultiplehisto.saisiemultiplehisto_lstcreance IS 'Liste des Id des creances concernees';" & vbCrLf
        Sql &= " COMMENT ON COLUMN elretra_saisiemultiplehisto.saisiemultiplehisto_param IS 'Liste des parametres utiles pour annuler cette saisie multiple si besoin';" & vbCrLf
        Sql &= " CREATE UNIQUE INDEX elretra_saisiemultiplehisto_pk ON elretra_saisiemultiplehisto USING btree (saisiemultiplehisto_id);" & vbCrLf
        Sql &= " CREATE INDEX elretra_saisiemultiplehisto_fk ON elretra_saisiemultiplehisto USING btree (periode_id);" & vbCrLf
        ' CREATE TABLE fails when the table already exists, so this step, and therefore the whole
        ' upgrade, can run only once on a given database.
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        'Création de la table de limitecouvert
        Sql = "CREATE TABLE tsf_limitecouvert"
        Sql &= " ("
        Sql &= "	limitecouvert_id numeric NOT NULL,"
        Sql &= "	limitecouvert_lun integer DEFAULT 0,"
        Sql &= "	limitecouvert_mar integer DEFAULT 0,"
        Sql &= "	limitecouvert_mer integer DEFAULT 0,"
        Sql &= "	limitecouvert_jeu integer DEFAULT 0,"
        Sql &= "	limitecouvert_ven integer DEFAULT 0,"
        Sql &= "	limitecouvert_sam integer DEFAULT 0,"
        Sql &= "	limitecouvert_dim integer DEFAULT 0,"
        Sql &= "	limitecouvert_usage smallint NOT NULL,"
        Sql &= "	appli_id numeric NOT NULL,"
        Sql &= "	limitecouvert_borne smallint, "
        Sql &= "	limitecouvert_lib character varying(50), "
        Sql &= "	CONSTRAINT pk_limitecouvert PRIMARY KEY (limitecouvert_id),"
        ' appli_id must match an existing tsf_appli row. Deleting that application deletes its
        ' limit rows through the cascade.
        Sql &= "	CONSTRAINT fk_limitecouvert_appli FOREIGN KEY (appli_id)"
        Sql &= "		REFERENCES tsf_appli (appli_id) MATCH SIMPLE"
        Sql &= "		ON UPDATE CASCADE ON DELETE CASCADE"
        Sql &= " ) WITH OIDS;" & vbCrLf
        Sql &= " ALTER TABLE tsf_limitecouvert OWNER TO postgres;" & vbCrLf
        Sql &= " COMMENT ON TABLE tsf_limitecouvert IS 'Gestion de la limitation de couverts';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_id IS 'Identifiant';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_lun IS 'Limite le nombre de couvert du Lun.';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_mar IS 'Limite le nombre de couverts du Mar.';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_mer IS 'Limite le nombre de couverts du Mer.';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_jeu IS 'Limite le nombre de couverts du Jeu.';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_ven IS 'Limite le nombre de couverts du Ven.';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_sam IS 'Limite le nombre de couverts du Sam.';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_dim IS 'Limite le nombre de couverts du Dim.';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_usage IS 'Limitation sur usage';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.appli_id IS 'Application concernée';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_borne IS 'Champs de bit des bornes concernées';" & vbCrLf
        Sql &= " COMMENT ON COLUMN tsf_limitecouvert.limitecouvert_lib IS 'Remarque';" & vbCrLf
        Sql &= " CREATE UNIQUE INDEX tsf_limitecouvert_pk ON tsf_limitecouvert Using btree (limitecouvert_id);" & vbCrLf
        Sql &= " CREATE INDEX tsf_limitecouvert_fk ON tsf_limitecouvert Using btree (appli_id);" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        'Modification de la fonction deletetablesdistantes (ajout de TSF_LimiteCouvert)
        Sql = "CREATE OR REPLACE FUNCTION deletetablesdistantes() RETURNS void AS"
        Sql &= " $BODY$BEGIN" & vbCrLf
        Sql &= " DELETE FROM TSC_JournalPhotocopie;" & vbCrLf
        Sql &= " DELETE FROM RTD_Retard;" & vbCrLf
        Sql &= " DELETE FROM ACC_Passage;" & vbCrLf
        Sql &= " DELETE FROM ACC_RegroupementLecteur;" & vbCrLf
        Sql &= " DELETE FROM ACC_Regroupement;" & vbCrLf
        Sql &= " DELETE FROM ACC_HoteLecteur;" & vbCrLf
        Sql &= " DELETE FROM ACC_GroupeLecteur;" & vbCrLf
        Sql &= " DELETE FROM ACC_Lecteur;" & vbCrLf
        Sql &= " DELETE FROM TSF_Preparation;" & vbCrLf
        Sql &= " DELETE FROM RSV_Passage;" & vbCrLf
        Sql &= " DELETE FROM RSV_Reserv;" & vbCrLf
        Sql &= " DELETE FROM TSC_JournalResto;" & vbCrLf
        Sql &= " DELETE FROM TSF_RegimeDroitResto;" & vbCrLf
        Sql &= " DELETE FROM TSF_HoteDroitResto;" & vbCrLf
        Sql &= " DELETE FROM TSF_DroitRestoGrille;" & vbCrLf
        Sql &= " DELETE FROM TSF_DroitResto;" & vbCrLf
        Sql &= " DELETE FROM TSC_Journal;" & vbCrLf
        Sql &= " DELETE FROM TSC_Fqe;" & vbCrLf
        Sql &= " DELETE FROM TSC_Bfm;" & vbCrLf
        Sql &= " DELETE FROM AID_HoteAide;" & vbCrLf
        Sql &= " DELETE FROM AID_Aide;" & vbCrLf
        Sql &= " DELETE FROM AID_Source;" & vbCrLf
        Sql &= " DELETE FROM TSC_HoteMajoration;" & vbCrLf
        Sql &= " DELETE FROM TSC_HoteTarif;" & vbCrLf
        Sql &= " DELETE FROM TSC_HoteCompte;" & vbCrLf
        Sql &= " DELETE FROM TSF_HotePrioritaireOccas;" & vbCrLf
        Sql &= " DELETE FROM TSF_Automatic;" & vbCrLf
        Sql &= " DELETE FROM TSF_Quota;" & vbCrLf
        Sql &= " DELETE FROM TSF_Opposition;" & vbCrLf
        Sql &= " DELETE FROM TSF_HoteProfil;" & vbCrLf
        Sql &= " DELETE FROM TSF_GroupeHote;" & vbCrLf
        Sql &= " DELETE FROM TSF_Groupe;" & vbCrLf
        Sql &= " DELETE FROM TSF_PlanningPresence;" & vbCrLf
        Sql &= " DELETE FROM TSF_Message;" & vbCrLf
        Sql &= " DELETE FROM TSF_HoteMemo;" & vbCrLf
        Sql &= " DELETE FROM TSF_Hote;" & vbCrLf
        Sql &= " DELETE FROM TSF_HoteInfos;" & vbCrLf
        Sql &= " DELETE FROM TSF_Division;" & vbCrLf
        Sql &= " DELETE FROM TSF_Jet;" & vbCrLf
        Sql &= " DELETE FROM TSF_JetDistrib;" & vbCrLf
        Sql &= " DELETE FROM RTD_Grille;" & vbCrLf
        Sql &= " DELETE FROM RTD_Config;" & vbCrLf
        Sql &= " DELETE FROM TSC_Majoration;" & vbCrLf
        Sql &= " DELETE FROM TSC_Prix;" & vbCrLf
        Sql &= " DELETE FROM TSC_Tarif;" & vbCrLf
        Sql &= " DELETE FROM TSC_Tva;" & vbCrLf
        Sql &= " DELETE FROM TSC_CptAffect;" & vbCrLf
        Sql &= " DELETE FROM TSC_Compte;" & vbCrLf
        Sql &= " DELETE FROM TSF_ExploitSelf;" & vbCrLf
        ' TSF_LimiteCouvert is emptied before TSF_Appli, the table its appli_id foreign key points
        ' to, so its rows are already gone when the applications are deleted.
        Sql &= " DELETE FROM TSF_LimiteCouvert;" & vbCrLf
        Sql &= " DELETE FROM RSV_Config;" & vbCrLf
        Sql &= " DELETE FROM ZZZ_CodageCarte;" & vbCrLf
        Sql &= " DELETE FROM TSF_EtabConfig;" & vbCrLf
        Sql &= " DELETE FROM TSF_Etab;" & vbCrLf
        Sql &= " DELETE FROM TSF_EtabInfos;" & vbCrLf
        Sql &= " DELETE FROM TSC_Periode;" & vbCrLf
        Sql &= " DELETE FROM TSC_AnneeCivile;" & vbCrLf
        Sql &= " DELETE FROM TSF_Vacances;" & vbCrLf
        Sql &= " DELETE FROM TSC_AnneeSco;" & vbCrLf
        Sql &= " DELETE FROM TSF_UsersInGroupe;" & vbCrLf
        Sql &= " DELETE FROM TSF_User;" & vbCrLf
        Sql &= " DELETE FROM TSF_DroitGroupe;" & vbCrLf
        Sql &= " DELETE FROM TSF_GroupeUser;" & vbCrLf
        Sql &= " DELETE FROM TSF_Regime;" & vbCrLf
        Sql &= " DELETE FROM TSF_Niveau;" & vbCrLf
        Sql &= " DELETE FROM TSF_Appli;" & vbCrLf
        Sql &= " DELETE FROM ZZZ_ServeurValeur;" & vbCrLf
        Sql &= " DELETE FROM ZZZ_ServeurId;" & vbCrLf
        Sql &= " DELETE FROM ZZZ_Passerelle;" & vbCrLf
        Sql &= " DELETE FROM ZZZ_Parametre;" & vbCrLf
        Sql &= " DELETE FROM ZZZ_Config;" & vbCrLf
        Sql &= " DELETE FROM ZZZ_CarteSpecial;" & vbCrLf
        Sql &= " RETURN;" & vbCrLf
        Sql &= " END;$BODY$" & vbCrLf
        Sql &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Sql &= " ALTER FUNCTION deletetablesdistantes() OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        'Modification de la fonction importtables2 (ajout de limitecouvert)
        Sql = "CREATE OR REPLACE FUNCTION importtables2(character varying) RETURNS void AS "
        Sql &= " $BODY$DECLARE"
        ' Connect is the dblink connection string passed as the function's first argument. Every
        ' block below opens its own dblink query with it.
        Sql &= " Connect ALIAS FOR $1;" & vbCrLf
        Sql &= "  BEGIN"
        Sql &= " -- Récupération des données de configuration établissement + comptabilité"
        Sql &= " INSERT INTO TSF_EtabInfos"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')"
        ' dblink returns anonymous records, so each AS Table1(...) list declares the remote
        ' columns in order. INSERT ... SELECT * then fills the local table by position, so this
        ' order must match the local column order.
        Sql &= " AS Table1("
        Sql &= "	etabinfos_id numeric,"
        Sql &= "	etabinfos_adr1 varchar(40),"
        Sql &= "	etabinfos_adr2 varchar(40),"
        Sql &= "	etabinfos_cp char(6),"
        Sql &= "	etabinfos_ville varchar(30),"
        Sql &= "	etabinfos_tel varchar(20),"
        Sql &= "	etabinfos_fax varchar(20),"
        Sql &= "	etabinfos_num_etab char(8),"
        Sql &= "	etabinfos_academie varchar(50),"
        Sql &= "	etabinfos_departement varchar(50),"
        Sql &= "	etabinfos_zone char(1),"
        Sql &= "	etabinfos_mail varchar(50),"
        Sql &= "	etabinfos_ape varchar(10),"
        Sql &= "	etabinfos_siret varchar(20),"
        Sql &= "	etabinfos_fct_direction varchar(30),"
        Sql &= "	etabinfos_fct_gestion varchar(30),"
        Sql &= "	etabinfos_fct_autre varchar(30),"
        Sql &= "	etabinfos_nom_direction varchar(20),"
        Sql &= "	etabinfos_nom_gestion varchar(20),"
        Sql &= "	etabinfos_nom_autre varchar(20),"
        Sql &= "	etabinfos_code_pays varchar(10),"
        Sql &= "	etabinfos_note varchar(50),"
        Sql &= "	etabinfos_code_2p5 char(4),"
        Sql &= "	etabinfos_couleur int4,"
        Sql &= "	etabinfos_web varchar(150)"
        Sql &= " );" & vbCrLf
        ' Tables are copied with referenced rows first: TSF_EtabInfos before TSF_Etab, which comes
        ' before the tables that carry etab_id, so each foreign key already finds its target row.
        Sql &= " INSERT INTO TSF_Etab"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSF_Etab')"
        Sql &= " AS Table1("
        Sql &= "	etab_id numeric,"
        Sql &= "	etabinfos_id numeric,"
        Sql &= "	etab_nom varchar(40)"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSF_EtabConfig"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')"
        Sql &= " AS Table1("
        Sql &= "	etabconfig_id numeric,"
        Sql &= "	etab_id numeric,"
        Sql &= "	etabconfig_look_vacances bool,"
        Sql &= "	etabconfig_codage char(1),"
        Sql &= "	etabconfig_save_tentative bool,"
        Sql &= "	etabconfig_nb_jours_archive int2,"
        Sql &= "	etabconfig_codage_multi bool,"
        Sql &= "	etabconfig_carte2_use bool,"
        Sql &= "	etabconfig_j_ouvres int2,"
        Sql &= "	etabconfig_save_anomalie bool"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO ZZZ_CodageCarte"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')"
        Sql &= " AS Table1("
        Sql &= "	codagecarte_id numeric,"
        Sql &= "	codagecarte_codage char(1),"
        Sql &= "	codagecarte_debut int4,"
        Sql &= "	codagecarte_fin int4,"
        Sql &= "	etab_id numeric"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO RSV_Config"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM RSV_Config')"
        Sql &= " AS Table1("
        Sql &= "	config_id numeric,"
        Sql &= "	etab_id numeric,"
        Sql &= "	config_active int2,"
        Sql &= "	config_conf_elv int2,"
        Sql &= "	config_conf_com int2,"
        Sql &= "	config_conf_stg int2,"
        Sql &= "	config_save_tentative bool"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSF_ExploitSelf"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')"
        Sql &= " AS Table1("
        Sql &= "	exploitself_id numeric,"
        Sql &= "	etab_id numeric,"
        Sql &= "	exploitself_autorisations int8,"
        Sql &= "	exploitself_nbmulti_elv_arg int2,"
        Sql &= "	exploitself_nbmulti_com_arg int2,"
        Sql &= "	exploitself_nbmulti_elv_for int2,"
        Sql &= "	exploitself_nbmulti_com_for int2,"
        Sql &= "	exploitself_seuil_averto int2,"
        Sql &= "	exploitself_nbmulti_stg_arg int2,"
        Sql &= "	exploitself_nbmulti_stg_for int2,"
        Sql &= "	exploitself_save_tentative bool"
        Sql &= " );" & vbCrLf
        ' The column list repeats the order and types of tsf_limitecouvert as created above
        ' (integer is int4, smallint is int2). Because of the foreign key, each copied appli_id
        ' must already exist in the local tsf_appli when the function runs.
        Sql &= " INSERT INTO TSF_LimiteCouvert"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSF_LimiteCouvert')"
        Sql &= " AS Table1("
        Sql &= "	limitecouvert_id numeric,"
        Sql &= "	limitecouvert_lun int4,"
        Sql &= "	limitecouvert_mar int4,"
        Sql &= "	limitecouvert_mer int4,"
        Sql &= "	limitecouvert_jeu int4,"
        Sql &= "	limitecouvert_ven int4,"
        Sql &= "	limitecouvert_sam int4,"
        Sql &= "	limitecouvert_dim int4,"
        Sql &= "	limitecouvert_usage int2,"
        Sql &= "	appli_id numeric,"
        Sql &= "	limitecouvert_borne int2,"
        Sql &= "	limitecouvert_lib varchar(50)"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSC_Compte"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSC_Compte')"
        Sql &= " AS Table1("
        Sql &= "	compte_id numeric,"
        Sql &= "	compte_cpt_affect varchar(10),"
        Sql &= "	compte_lib varchar(30),"
        Sql &= "	compte_bloque bool,"
        Sql &= "	appli_id numeric"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSC_CptAffect"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')"
        Sql &= " AS Table1("
        Sql &= "	cptaffect_id numeric,"
        Sql &= "	etab_id numeric,"
        Sql &= "	compte_id numeric,"
        Sql &= "	cptaffect_application int4"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSC_Tva"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSC_Tva')"
        Sql &= " AS Table1("
        Sql &= " tva_id numeric,"
        Sql &= " tva_taux int4"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSC_Tarif"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')"
        Sql &= " AS Table1("
        Sql &= "	tarif_id numeric,"
        Sql &= "	tva_id numeric,"
        Sql &= "	appli_id numeric,"
        Sql &= "   tarif_num_tarif int2,"
        Sql &= "   tarif_lib varchar(20),"
        Sql &= "	tarif_couleur int4,"
        Sql &= "	tarif_cj bool"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSC_Prix"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSC_Prix')"
        Sql &= " AS Table1("
        Sql &= "	prix_id numeric,"
        Sql &= "	tarif_id numeric,"
        Sql &= "	prix_borne int2,"
        Sql &= "	prix_montant int4,"
        Sql &= "	prix_usage int2"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSC_Majoration"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')"
        Sql &= " AS Table1("
        Sql &= "	majoration_id numeric,"
        Sql &= "	appli_id numeric,"
        Sql &= "	majoration_lib varchar(20),"
        Sql &= "	majoration_montant int4,"
        Sql &= "	majoration_type int2,"
        Sql &= "	majoration_usage int2,"
        Sql &= "	majoration_objet numeric"
        Sql &= " );" & vbCrLf
        Sql &= " RETURN;" & vbCrLf
        Sql &= " END;$BODY$" & vbCrLf
        Sql &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Sql &= " ALTER FUNCTION importtables2(character varying) OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        'Ajout du champ lecteur_timer_ignorevacances sur acc_lecteur
        Sql = " ALTER TABLE acc_lecteur ADD COLUMN lecteur_timer_ignorevacances boolean;" & vbCrLf
        Sql &= " ALTER TABLE acc_lecteur ALTER COLUMN lecteur_timer_ignorevacances SET STORAGE PLAIN;" & vbCrLf
        ' In PostgreSQL, SET DEFAULT applies only to rows inserted later. Rows that already exist
        ' keep the NULL they got when ADD COLUMN ran, which is why the UPDATE at the end of this
        ' block is needed.
        Sql &= " ALTER TABLE acc_lecteur ALTER COLUMN lecteur_timer_ignorevacances SET DEFAULT false;" & vbCrLf
        Sql &= " COMMENT ON COLUMN acc_lecteur.lecteur_timer_ignorevacances IS 'False = tient compte des vacances sur le control annexe';" & vbCrLf

        'Modification pour le report du champs adr_pic sur les comandes de regroupement
        Sql &= " ALTER TABLE acc_regroupement ADD COLUMN regroupement_adr_pic smallint;" & vbCrLf
        Sql &= " ALTER TABLE acc_regroupement ALTER COLUMN regroupement_adr_pic SET STORAGE PLAIN;" & vbCrLf
        Sql &= " COMMENT ON COLUMN acc_regroupement.regroupement_adr_pic IS 'Adresse pic du lecteur ou l''action présent max doit être executée';" & vbCrLf

        ' Every existing reader row gets False explicitly. For example, a reader present before
        ' the upgrade had NULL in this column after the ALTER and holds False once this line runs.
        Sql &= " UPDATE ACC_Lecteur SET Lecteur_Timer_IgnoreVacances = False;" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        'Modification de la fonction importtables6 avec ACC_Lecteur_adr pic sur ACC_Regroupement
        Sql = "CREATE OR REPLACE FUNCTION importtables6(character varying, character varying)"
        Sql &= " RETURNS void AS"
        Sql &= " $BODY$DECLARE"
        Sql &= " Connect ALIAS FOR $1;" & vbCrLf
        Sql &= " DateJour ALIAS FOR $2;" & vbCrLf
        Sql &= " 	BEGIN"
        Sql &= " INSERT INTO ACC_Lecteur"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM ACC_Lecteur')"
        Sql &= " AS Table1("
        Sql &= "	lecteur_id numeric,"
        Sql &= "	lecteur_lib varchar(20),"
        Sql &= "	lecteur_note varchar(50),"
        Sql &= "	lecteur_actif bool,"
        Sql &= "	lecteur_libre bool,"
        Sql &= "	lecteur_photo varchar(100),"
        Sql &= "	lecteur_adr_pic int2,"
        Sql &= "	lecteur_type int2,"
        Sql &= "	lecteur_timer_lun varchar(96),"
        Sql &= "	lecteur_timer_mar varchar(96),"
        Sql &= "	lecteur_timer_mer varchar(96),"
        Sql &= "	lecteur_timer_jeu varchar(96),"
        Sql &= "	lecteur_timer_ven varchar(96),"
        Sql &= "	lecteur_timer_sam varchar(96),"
        Sql &= "	lecteur_timer_dim varchar(96),"
        Sql &= "	lecteur_grille_lun varchar(96),"
        Sql &= "	lecteur_grille_mar varchar(96),"
        Sql &= "	lecteur_grille_mer varchar(96),"
        Sql &= "	lecteur_grille_jeu varchar(96),"
        Sql &= "	lecteur_grille_ven varchar(96),"
        Sql &= "	lecteur_grille_sam varchar(96),"
        Sql &= "	lecteur_grille_dim varchar(96),"
        Sql &= "	lecteur_pouss_lun varchar(96),"
        Sql &= "	lecteur_pouss_mar varchar(96),"
        Sql &= "	lecteur_pouss_mer varchar(96),"
        Sql &= "	lecteur_pouss_jeu varchar(96),"
        Sql &= "	lecteur_pouss_ven varchar(96),"
        Sql &= "	lecteur_pouss_sam varchar(96),"
        Sql &= "	lecteur_pouss_dim varchar(96),"
        Sql &= "	lecteur_telecommandable bool,"
        ' lecteur_timer_ignorevacances comes last because ADD COLUMN appended it to acc_lecteur.
        ' The positional INSERT ... SELECT * only lines up when this list ends with it.
        Sql &= "	lecteur_timer_ignorevacances boolean"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO ACC_GroupeLecteur"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM ACC_GroupeLecteur')"
        Sql &= " AS Table1("
        Sql &= "	lecteur_id numeric,"
        Sql &= "	groupe_id numeric,"
        Sql &= "	groupelecteur_modifie bool,"
        Sql &= "	groupelecteur_grille_lun char(96),"
        Sql &= "	groupelecteur_grille_mar char(96),"
        Sql &= "	groupelecteur_grille_mer char(96),"
        Sql &= "	groupelecteur_grille_jeu char(96),"
        Sql &= "	groupelecteur_grille_ven char(96),"
        Sql &= "	groupelecteur_grille_sam char(96),"
        Sql &= "	groupelecteur_grille_dim char(96),"
        Sql &= "	tarif_id numeric,"
        Sql &= "	groupelecteur_debut date,"
        Sql &= "	groupelecteur_fin date"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO ACC_HoteLecteur"
        Sql &= " SELECT *"
        ' Copies host-reader links only for hosts that are not deleted, have no exit date or exit
        ' after DateJour, and either have no division or belong to a division that is not
        ' outgoing.
        Sql &= " FROM dblink(Connect, 'SELECT ACC_HoteLecteur.* "
        Sql &= " FROM ACC_HoteLecteur"
        Sql &= "	INNER JOIN TSF_Hote ON ACC_HoteLecteur.Hote_Id = TSF_Hote.Hote_Id"
        Sql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Sql &= " WHERE (TSF_Hote.Hote_Supprime = False"
        Sql &= "	AND (TSF_Hote.Hote_Date_Sortie IS Null"
        ' Inside the quoted dblink query text, each '' stands for one quote character. The lone '
        ' closes the literal so that || can splice in DateJour. The remote query therefore
        ' compares Hote_Date_Sortie with DateJour written as a quoted literal.
        Sql &= "	OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')"
        Sql &= "	AND (TSF_Hote.Division_Id IS Null"
        Sql &= "	OR TSF_Division.Division_Sortante = False))')"
        Sql &= " AS Table1("
        Sql &= "	lecteur_id numeric,"
        Sql &= "	hote_id numeric,"
        Sql &= "	hotelecteur_modifie bool,"
        Sql &= "	hotelecteur_grille_lun varchar(96),"
        Sql &= "	hotelecteur_grille_mar varchar(96),"
        Sql &= "	hotelecteur_grille_mer varchar(96),"
        Sql &= "	hotelecteur_grille_jeu varchar(96),"
        Sql &= "	hotelecteur_grille_ven varchar(96),"
        Sql &= "	hotelecteur_grille_sam varchar(96),"
        Sql &= "	hotelecteur_grille_dim varchar(96),"
        Sql &= "	tarif_id numeric,"
        Sql &= "	hotelecteur_debut date,"
        Sql &= "	hotelecteur_fin date"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO ACC_Regroupement"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM ACC_Regroupement')"
        Sql &= " AS Table1("
        Sql &= "	regroupement_id numeric,"
        Sql &= "	regroupement_lib varchar(30),"
        Sql &= "	regroupement_presentmax integer,"
        Sql &= "	regroupement_actionpresentmax smallint,"
        Sql &= "	regroupement_nbpresent integer,"
        ' regroupement_adr_pic is the column added to acc_regroupement above. It is listed last to
        ' keep the positional copy aligned with the local table.
        Sql &= "	regroupement_adr_pic smallint"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO ACC_RegroupementLecteur"
        Sql &= " SELECT *"
        Sql &= " FROM dblink(Connect, 'SELECT * FROM ACC_RegroupementLecteur')"
        Sql &= " AS Table1("
        Sql &= "	regroupement_id numeric,"
        Sql &= "	lecteur_id numeric"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO ACC_Passage"
        Sql &= " SELECT *"
        ' Copies passages that were not refused, whose host has a quota ending on or after
        ' DateJour or with no end, and whose host passes the same host filter used for
        ' ACC_HoteLecteur.
        Sql &= " FROM dblink(Connect, 'SELECT ACC_Passage.* "
        Sql &= " FROM ACC_Passage"
        Sql &= "	LEFT JOIN TSF_Hote ON ACC_Passage.Hote_Id = TSF_Hote.Hote_Id"
        Sql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Sql &= " WHERE (NOT ACC_Passage.Passage_Refus"
        Sql &= "	AND ACC_Passage.Hote_Id IN ("
        Sql &= " SELECT DISTINCT Hote_Id "
        Sql &= "	FROM TSF_Quota"
        Sql &= " WHERE (Quota_Fin >= ''' || DateJour || '''"
        Sql &= "	OR Quota_Fin IS Null)))"
        Sql &= "	AND (TSF_Hote.Hote_Supprime = False"
        Sql &= "	AND (TSF_Hote.Hote_Date_Sortie IS Null"
        Sql &= "	OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')"
        Sql &= "	AND (TSF_Hote.Division_Id IS Null"
        Sql &= "	OR TSF_Division.Division_Sortante = False))')"
        Sql &= " AS Table1("
        Sql &= "	passage_id numeric,"
        Sql &= "	hote_id numeric,"
        Sql &= "	lecteur_id numeric,"
        Sql &= "	passage_remote bool,"
        Sql &= "	passage_refus bool,"
        Sql &= "	passage_date_heure timestamp,"
        Sql &= "	passage_local bool,"
        Sql &= "	passage_num_serie numeric"
        Sql &= " );" & vbCrLf
        Sql &= " INSERT INTO TSC_JournalPhotocopie"
        Sql &= " SELECT *"
        ' A photocopy entry is copied when its journal line either is a successful passage (for a
        ' host with a current quota, or for a jet) or uses an account listed in TSC_CptAffect with
        ' no Bfm. In addition, the line must either belong to a jet that is neither burnt nor
        ' purged, or to a host that passes the host filter.
        Sql &= " FROM dblink(Connect, 'SELECT TSC_JournalPhotocopie.* "
        Sql &= " FROM(TSC_JournalPhotocopie)"
        Sql &= "	INNER JOIN TSC_Journal ON TSC_JournalPhotocopie.Journal_Id = TSC_Journal.Journal_Id"
        Sql &= "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
        Sql &= "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        Sql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Sql &= " WHERE ((TSC_Journal.Journal_Passage_Ok"
        Sql &= "	AND (TSC_Journal.Hote_Id IN ("
        Sql &= "	SELECT DISTINCT Hote_Id "
        Sql &= " FROM(TSF_Quota)"
        Sql &= " WHERE (Quota_Fin >= ''' || DateJour || '''"
        Sql &= "	OR Quota_Fin IS Null)) "
        Sql &= "	OR TSC_Journal.Jet_Id IS NOT Null))"
        Sql &= "	OR (TSC_Journal.Compte_Id IN ("
        Sql &= "	SELECT DISTINCT Compte_Id "
        Sql &= " FROM TSC_CptAffect) "
        Sql &= "	AND TSC_Journal.Bfm_Id IS Null))"
        Sql &= "	AND ((TSC_Journal.Jet_Id IS NOT Null"
        Sql &= "	AND TSF_Jet.Jet_Brule IS Null"
        Sql &= "	AND TSF_Jet.Jet_Purge IS Null)"
        Sql &= "	OR (TSF_Hote.Hote_Supprime = False"
        Sql &= "	AND (TSF_Hote.Hote_Date_Sortie IS Null"
        Sql &= "	OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')"
        Sql &= "	AND (TSF_Hote.Division_Id IS Null"
        Sql &= "	OR TSF_Division.Division_Sortante = False)))')"
        Sql &= " AS Table1("
        Sql &= "	journalphotocopie_id numeric,"
        Sql &= "	journal_id numeric,"
        Sql &= "	journalphotocopie_qte int4,"
        Sql &= "	journalphotocopie_borne int2"
        Sql &= " );" & vbCrLf
        Sql &= " RETURN;" & vbCrLf
        Sql &= " END;$BODY$"
        Sql &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Sql &= " ALTER FUNCTION importtables6(character varying, character varying) OWNER TO postgres;" & vbCrLf
        ' After this call the function text is replaced, but it runs only when some other code
        ' calls importtables6 with a connection string and a day.
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        'MAJ des views jet_vendu_consomme et jet_consomme pour le jet_utilisateur
        Sql = " CREATE OR REPLACE VIEW jet_consomme AS "
        Sql &= " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        Sql &= " FROM tsf_jet"
        Sql &= "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Sql &= "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Sql &= "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Sql &= "	JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id"
        Sql &= " WHERE NOT (EXISTS ( SELECT 1"
        Sql &= "	FROM jet_vendu"
        Sql &= "		WHERE jet_vendu.jet_id = tsf_jet.jet_id)) "
        Sql &= " AND NOT (EXISTS ( SELECT 1"
        Sql &= "	FROM jet_consomme_vendu"
        Sql &= "		WHERE jet_consomme_vendu.jet_id = tsf_jet.jet_id))"
        ' The 9 in this ORDER BY is a position in the select list: 1 jet_id, 2 etab_id, 3
        ' etab_nom, 4 jet_cj, 5 jet_active, 6 jet_brule, 7 jet_purge, 8 jet_consomme, 9 jet_vendu.
        Sql &= " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, 9, tsf_jet.jet_utilisateur;" & vbCrLf
        Sql &= " ALTER TABLE jet_consomme OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        ' jet_vendu_consomme lists the restaurant journal entries of jets that also have at least
        ' one cash-in journal entry (tsc_journalencaiss). The restaurant entry's timestamp goes in
        ' jet_vendu and jet_consomme is NULL, the opposite of jet_consomme.
        Sql = " CREATE OR REPLACE VIEW jet_vendu_consomme AS "
        Sql &= " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, tsc_journal.journal_date_heure_action AS jet_vendu, tsf_jet.jet_utilisateur"
        Sql &= " FROM tsf_jet"
        Sql &= "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Sql &= "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Sql &= "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Sql &= "	JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id"
        Sql &= " WHERE (EXISTS ( SELECT 1"
        Sql &= "	FROM tsf_jet jet"
        Sql &= "		JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id"
        Sql &= "		JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        Sql &= "			WHERE jet.jet_id = tsf_jet.jet_id))"
        Sql &= " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;" & vbCrLf
        Sql &= " ALTER TABLE jet_vendu_consomme OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        'MAJ version structure BDD
        Sql = "UPDATE ZZZ_Parametre "
        Sql &= " SET "
        Sql &= "	Parametre_Valeur = '22' "
        Sql &= "WHERE Parametre_Nom = 'VersionBDD' "
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        ' Commit comes before Close. If the commit fails, the method returns without closing the
        ' connection.
        If Not Variables.BDD.CommitTransaction() Then Return False
        If Not Variables.BDD.Close() Then Return False

        ' Reached only when every statement, the commit and the close all returned True.
        Return True
    End Function

End Class
