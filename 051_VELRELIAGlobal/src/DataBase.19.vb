' Upgrades a PostgreSQL database to structure version 28 inside one transaction opened through the
' shared Variables.BDD object. It widens two anomaly columns to int8, adds negative-meal counters
' and an opposition origin column, and backfills them with 0. It then recreates the plpgsql
' functions importtables2 to importtables6, which copy configuration, host, accounting,
' restaurant, reservation and access rows from another database through dblink, keeping only rows
' still tied to active hosts or live cards at a given day. Finally it rebuilds the hoteexport
' view, registers application rows 22 and 23 when absent, and writes '28' as VersionBDD. Any
' failed step returns False before the commit.
Partial Public Class DataBase

#Region "Méthodes"

#Region "Accès aux données"
    ''' <summary>
    ''' Runs every upgrade step in a fixed order and returns True only after CommitTransaction and
    ''' Close both succeed. Each step is guarded by "If Not ... Then Return False", so the first
    ''' failing call stops the method. No later statement runs, and CommitTransaction is not
    ''' reached. The schema changes come before the function bodies because those bodies declare the
    ''' new int8 and added columns in their dblink column lists. The version number is written last,
    ''' so it changes only together with everything else.
    ''' </summary>
    Private Shared Function UpgradeV28() As Boolean
        ' Holds the result of the existence checks on TSF_Appli near the end; it is the only
        ' DataSet used here.
        Dim ds As DataSet
        Dim Requete As String

        ' Opening the connection must come first, because every later call on Variables.BDD,
        ' including BeginTransaction, works on it.
        If Not Variables.BDD.Open Then Return False
        ' Every statement below is sent after this call and before CommitTransaction. PostgreSQL
        ' allows ALTER TABLE, CREATE FUNCTION and DROP VIEW inside a transaction, so the structure
        ' changes can become permanent together with the data updates at the commit.
        If Not Variables.BDD.BeginTransaction(False) Then Return False

        '### Modifications de la structure de la BDD avant transfert des données dans RooteBDD ###
        ' - jounal_anomalie passe de int4 à int8 (table tsc_journal + passage)
        Requete = " ALTER TABLE tsc_journal ALTER COLUMN journal_anomalie TYPE int8;" & vbCrLf
        Requete &= "ALTER TABLE rsv_passage ALTER COLUMN passage_anomalie TYPE int8;" & vbCrLf
        ' The type change from int4 to int8 must happen before the import functions are recreated.
        ' Their dblink lists declare journal_anomalie and passage_anomalie as int8. The statements
        ' are sent as one string separated by semicolons, so one call covers both tables.
        If Not Variables.BDD.ExecuteCommand(Requete, False) Then Return False
        ' - 4 nouveaux champs à saisir pour la gestion des repas négatifs
        Requete = " ALTER TABLE tsf_exploitself ADD COLUMN exploitself_nbrepasneg_elv smallint;" & vbCrLf
        ' smallint is a fixed-length type, and PostgreSQL always stores such types plainly. This
        ' statement only makes that explicit. The same pattern is repeated for the other two
        ' counters and for opposition_generer_par.
        Requete &= " ALTER TABLE tsf_exploitself ALTER COLUMN exploitself_nbrepasneg_elv SET STORAGE PLAIN;" & vbCrLf
        ' In PostgreSQL, setting a default after ADD COLUMN affects only rows inserted later. Rows
        ' already in tsf_exploitself keep NULL in the new column until the UPDATE at the end of
        ' this batch.
        Requete &= " ALTER TABLE tsf_exploitself ALTER COLUMN exploitself_nbrepasneg_elv SET DEFAULT 0;" & vbCrLf
        Requete &= " COMMENT ON COLUMN tsf_exploitself.exploitself_nbrepasneg_elv IS 'Nombre de repas autorisé en négatif pour les élèves';" & vbCrLf
        Requete &= " ALTER TABLE tsf_exploitself ADD COLUMN exploitself_nbrepasneg_com smallint;" & vbCrLf
        Requete &= " ALTER TABLE tsf_exploitself ALTER COLUMN exploitself_nbrepasneg_com SET STORAGE PLAIN;" & vbCrLf
        Requete &= " ALTER TABLE tsf_exploitself ALTER COLUMN exploitself_nbrepasneg_com SET DEFAULT 0;" & vbCrLf
        Requete &= " COMMENT ON COLUMN tsf_exploitself.exploitself_nbrepasneg_com IS 'Nombre de repas autorisé en négatif pour les commensaux';" & vbCrLf
        Requete &= " ALTER TABLE tsf_exploitself ADD COLUMN exploitself_nbrepasneg_stg smallint;" & vbCrLf
        Requete &= " ALTER TABLE tsf_exploitself ALTER COLUMN exploitself_nbrepasneg_stg SET STORAGE PLAIN;" & vbCrLf
        Requete &= " ALTER TABLE tsf_exploitself ALTER COLUMN exploitself_nbrepasneg_stg SET DEFAULT 0;" & vbCrLf
        Requete &= " COMMENT ON COLUMN tsf_exploitself.exploitself_nbrepasneg_stg IS 'Nombre de repas autorisé en négatif pour les stagiaires';" & vbCrLf
        ' This backfill gives every existing exploitself row 0 in the three new counters. Without
        ' it, the rows present before the upgrade would hold NULL while new rows get the default
        ' 0.
        Requete &= " UPDATE tsf_exploitself SET " & _
                    "   exploitself_nbrepasneg_elv = 0, exploitself_nbrepasneg_com = 0, exploitself_nbrepasneg_stg = 0;" & vbCrLf
        ' The whole batch of ADD COLUMN, storage, default, comment and UPDATE statements for
        ' tsf_exploitself is sent in one call. A failure anywhere in it stops the method here.
        If Not Variables.BDD.ExecuteUpdate(Requete, False) Then Return False
        ' - champ opposition_generer_par
        Requete = " ALTER TABLE tsf_opposition ADD COLUMN opposition_generer_par smallint;" & vbCrLf
        Requete &= " ALTER TABLE tsf_opposition ALTER COLUMN opposition_generer_par SET STORAGE PLAIN;" & vbCrLf
        Requete &= " ALTER TABLE tsf_opposition ALTER COLUMN opposition_generer_par SET DEFAULT 0;" & vbCrLf
        ' The doubled quote in l''opposition is the SQL escape for one apostrophe inside the
        ' comment literal. Only the database column comment carries this description of the
        ' values.
        Requete &= " COMMENT ON COLUMN tsf_opposition.opposition_generer_par IS 'Enum identifiant la provenance de l''opposition (insérée depuis TS = 0, KIOSK = 1...)';" & vbCrLf
        ' This is the same backfill reason as for the exploitself counters: existing oppositions
        ' would otherwise keep NULL, because SET DEFAULT does not rewrite existing rows.
        Requete &= " UPDATE tsf_opposition SET opposition_generer_par = 0;" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Requete, False) Then Return False

        '### Modifications des fonctions d'import de données dans RooteBDD ###
        ' - fonction importtables2 (ajout des tables de compta + config TSF aidée gérées ou gérables par TS et reprises par l'administrateur)
        Requete = " CREATE OR REPLACE FUNCTION importtables2(character varying)"
        Requete &= "RETURNS void AS" & vbCrLf
        ' The body is dollar-quoted with $BODY$. Single quotes inside it therefore need no
        ' escaping at this outer level. Only the quotes of the dblink query strings, which are
        ' plpgsql literals, are doubled.
        Requete &= "$BODY$DECLARE" & vbCrLf
        ' The function is declared with an unnamed argument, so ALIAS FOR $1 gives the positional
        ' parameter a name. Connect is passed unchanged as the connection argument of every dblink
        ' call in the body.
        Requete &= "Connect ALIAS FOR $1;" & vbCrLf
        Requete &= "BEGIN" & vbCrLf
        Requete &= "-- Récupération des données de configuration établissement + comptabilité" & vbCrLf
        'Récupération de la table TSF_EtabInfos
        Requete &= "INSERT INTO TSF_EtabInfos" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        ' dblink returns a set of untyped records. The AS clause with its column definitions is
        ' what gives PostgreSQL the row type; without it the query does not parse.
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "etabinfos_id numeric," & vbCrLf
        Requete &= "etabinfos_adr1 varchar(40)," & vbCrLf
        Requete &= "etabinfos_adr2 varchar(40)," & vbCrLf
        Requete &= "etabinfos_cp char(6)," & vbCrLf
        Requete &= "etabinfos_ville varchar(30)," & vbCrLf
        Requete &= "etabinfos_tel varchar(20)," & vbCrLf
        Requete &= "etabinfos_fax varchar(20)," & vbCrLf
        Requete &= "etabinfos_num_etab char(8)," & vbCrLf
        Requete &= "etabinfos_academie varchar(50)," & vbCrLf
        Requete &= "etabinfos_departement varchar(50)," & vbCrLf
        Requete &= "etabinfos_zone char(1)," & vbCrLf
        Requete &= "etabinfos_mail varchar(50)," & vbCrLf
        Requete &= "etabinfos_ape varchar(10)," & vbCrLf
        Requete &= "etabinfos_siret varchar(20)," & vbCrLf
        Requete &= "etabinfos_fct_direction varchar(30)," & vbCrLf
        Requete &= "etabinfos_fct_gestion varchar(30)," & vbCrLf
        Requete &= "etabinfos_fct_autre varchar(30)," & vbCrLf
        Requete &= "etabinfos_nom_direction varchar(20)," & vbCrLf
        Requete &= "etabinfos_nom_gestion varchar(20)," & vbCrLf
        Requete &= "etabinfos_nom_autre varchar(20)," & vbCrLf
        Requete &= "etabinfos_code_pays varchar(10)," & vbCrLf
        Requete &= "etabinfos_note varchar(50)," & vbCrLf
        Requete &= "etabinfos_code_2p5 char(4)," & vbCrLf
        Requete &= "etabinfos_couleur int4," & vbCrLf
        Requete &= "etabinfos_web varchar(150)" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSF_Etab
        Requete &= "INSERT INTO TSF_Etab" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_Etab')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "etab_id numeric," & vbCrLf
        Requete &= "etabinfos_id numeric," & vbCrLf
        Requete &= "etab_nom varchar(40)" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSF_EtabConfig
        Requete &= "INSERT INTO TSF_EtabConfig" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "etabconfig_id numeric," & vbCrLf
        Requete &= "etab_id numeric," & vbCrLf
        Requete &= "etabconfig_look_vacances bool," & vbCrLf
        Requete &= "etabconfig_codage char(1)," & vbCrLf
        Requete &= "etabconfig_save_tentative bool," & vbCrLf
        Requete &= "etabconfig_nb_jours_archive int2," & vbCrLf
        Requete &= "etabconfig_codage_multi bool," & vbCrLf
        Requete &= "etabconfig_carte2_use bool," & vbCrLf
        Requete &= "etabconfig_j_ouvres int2," & vbCrLf
        Requete &= "etabconfig_save_anomalie bool" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table ZZZ_CodageCarte
        Requete &= "INSERT INTO ZZZ_CodageCarte" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "codagecarte_id numeric," & vbCrLf
        Requete &= "codagecarte_codage char(1)," & vbCrLf
        Requete &= "codagecarte_debut int4," & vbCrLf
        Requete &= "codagecarte_fin int4," & vbCrLf
        Requete &= "etab_id numeric" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table RSV_Config
        Requete &= "INSERT INTO RSV_Config" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM RSV_Config')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "config_id numeric," & vbCrLf
        Requete &= "etab_id numeric," & vbCrLf
        Requete &= "config_active int2," & vbCrLf
        Requete &= "config_conf_elv int2," & vbCrLf
        Requete &= "config_conf_com int2," & vbCrLf
        Requete &= "config_conf_stg int2," & vbCrLf
        Requete &= "config_save_tentative bool" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSF_ExploitSelf
        Requete &= "INSERT INTO TSF_ExploitSelf" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "exploitself_id numeric," & vbCrLf
        Requete &= "etab_id numeric," & vbCrLf
        Requete &= "exploitself_autorisations int8," & vbCrLf
        Requete &= "exploitself_nbmulti_elv_arg int2," & vbCrLf
        Requete &= "exploitself_nbmulti_com_arg int2," & vbCrLf
        Requete &= "exploitself_nbmulti_elv_for int2," & vbCrLf
        Requete &= "exploitself_nbmulti_com_for int2," & vbCrLf
        Requete &= "exploitself_seuil_averto int2," & vbCrLf
        Requete &= "exploitself_nbmulti_stg_arg int2," & vbCrLf
        Requete &= "exploitself_nbmulti_stg_for int2," & vbCrLf
        Requete &= "exploitself_save_tentative bool," & vbCrLf
        ' These three int2 entries are the columns just added to tsf_exploitself. The source
        ' database must already have them too, because the remote SELECT * must return the same
        ' column count as this list.
        Requete &= "exploitself_nbrepasneg_elv int2," & vbCrLf
        Requete &= "exploitself_nbrepasneg_com int2," & vbCrLf
        Requete &= "exploitself_nbrepasneg_stg int2" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSF_LimiteCouvert
        Requete &= "INSERT INTO TSF_LimiteCouvert" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_LimiteCouvert')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "limitecouvert_id numeric," & vbCrLf
        Requete &= "limitecouvert_lun int4," & vbCrLf
        Requete &= "limitecouvert_mar int4," & vbCrLf
        Requete &= "limitecouvert_mer int4," & vbCrLf
        Requete &= "limitecouvert_jeu int4," & vbCrLf
        Requete &= "limitecouvert_ven int4," & vbCrLf
        Requete &= "limitecouvert_sam int4," & vbCrLf
        Requete &= "limitecouvert_dim int4," & vbCrLf
        Requete &= "limitecouvert_usage int2," & vbCrLf
        Requete &= "appli_id numeric," & vbCrLf
        Requete &= "limitecouvert_borne int2," & vbCrLf
        Requete &= "limitecouvert_lib varchar(50)" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_Compte
        Requete &= "INSERT INTO TSC_Compte" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Compte')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "compte_id numeric," & vbCrLf
        Requete &= "compte_cpt_affect varchar(10)," & vbCrLf
        Requete &= "compte_lib varchar(30)," & vbCrLf
        Requete &= "compte_bloque bool," & vbCrLf
        Requete &= "appli_id numeric" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_CptAffect
        Requete &= "INSERT INTO TSC_CptAffect" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "cptaffect_id numeric," & vbCrLf
        Requete &= "etab_id numeric," & vbCrLf
        Requete &= "compte_id numeric," & vbCrLf
        Requete &= "cptaffect_application int4" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_Tva
        Requete &= "INSERT INTO TSC_Tva" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tva')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "tva_id numeric," & vbCrLf
        Requete &= "tva_taux int4" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_Tarif
        Requete &= "INSERT INTO TSC_Tarif" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "tarif_id numeric," & vbCrLf
        Requete &= "tva_id numeric," & vbCrLf
        Requete &= "appli_id numeric," & vbCrLf
        Requete &= "tarif_num_tarif int2," & vbCrLf
        Requete &= "tarif_lib varchar(20)," & vbCrLf
        Requete &= "tarif_couleur int4," & vbCrLf
        Requete &= "tarif_cj bool" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_Prix
        Requete &= "INSERT INTO TSC_Prix" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Prix')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "prix_id numeric," & vbCrLf
        Requete &= "tarif_id numeric," & vbCrLf
        Requete &= "prix_borne int2," & vbCrLf
        Requete &= "prix_montant int4," & vbCrLf
        Requete &= "prix_usage int2" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_Majoration
        Requete &= "INSERT INTO TSC_Majoration" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "majoration_id numeric," & vbCrLf
        Requete &= "appli_id numeric," & vbCrLf
        Requete &= "majoration_lib varchar(20)," & vbCrLf
        Requete &= "majoration_montant int4," & vbCrLf
        Requete &= "majoration_type int2," & vbCrLf
        Requete &= "majoration_usage int2," & vbCrLf
        Requete &= "majoration_objet numeric" & vbCrLf
        Requete &= ");" & vbCrLf
        ' The function returns void, so RETURN only ends the body. The function creates no data of
        ' its own; its whole effect is the inserts above.
        Requete &= "RETURN;" & vbCrLf
        Requete &= "END;$BODY$" & vbCrLf
        Requete &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Sets the owner of the recreated function to the postgres role. That role must exist on
        ' the server for this statement, and so this step, to succeed.
        Requete &= "ALTER FUNCTION importtables2(character varying) OWNER TO postgres;" & vbCrLf
        ' Sending CREATE OR REPLACE replaces any earlier body of importtables2 with the same
        ' argument list. Running the upgrade a second time therefore redefines the function
        ' instead of failing on it.
        If Not Variables.BDD.ExecuteCommand(Requete, False) Then Return False

        ' - fonction importtables3
        Requete = "CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying)" & vbCrLf
        Requete &= " RETURNS void AS" & vbCrLf
        Requete &= " $BODY$DECLARE" & vbCrLf
        Requete &= "   Connect ALIAS FOR $1;" & vbCrLf
        Requete &= "   DateJour ALIAS FOR $2;" & vbCrLf
        Requete &= "   DateDebut ALIAS FOR $3;" & vbCrLf
        Requete &= "   DateFin ALIAS FOR $4;" & vbCrLf
        Requete &= "  BEGIN" & vbCrLf
        Requete &= " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
        'Récupération de la table RTD_Config
        Requete &= " INSERT INTO RTD_Config" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " config_id numeric," & vbCrLf
        Requete &= " config_message_prof varchar(100)," & vbCrLf
        Requete &= " config_message_tut varchar(100)," & vbCrLf
        Requete &= " config_message_sms varchar(120)" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table RTD_Grille
        Requete &= " INSERT INTO RTD_Grille" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " grille_id numeric," & vbCrLf
        Requete &= " grille_lun char(168)," & vbCrLf
        Requete &= " grille_mar char(168)," & vbCrLf
        Requete &= " grille_mer char(168)," & vbCrLf
        Requete &= " grille_jeu char(168)," & vbCrLf
        Requete &= " grille_ven char(168)," & vbCrLf
        Requete &= " grille_sam char(168)," & vbCrLf
        Requete &= " grille_dim char(168)," & vbCrLf
        Requete &= " grille_lib varchar(20)" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_JetDistrib
        Requete &= " INSERT INTO TSF_JetDistrib" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " jetdistrib_id numeric," & vbCrLf
        Requete &= " jetdistrib_lib varchar(20)," & vbCrLf
        Requete &= " etab_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Jet
        Requete &= " INSERT INTO TSF_Jet" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        Requete &= "   FROM TSF_Jet" & vbCrLf
        Requete &= "  WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Requete &= "   AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " jet_id numeric," & vbCrLf
        Requete &= " jetdistrib_id numeric," & vbCrLf
        Requete &= " jet_cj int8," & vbCrLf
        Requete &= " tarif_id numeric," & vbCrLf
        Requete &= " jet_active timestamp," & vbCrLf
        Requete &= " jet_brule timestamp," & vbCrLf
        Requete &= " jet_purge timestamp," & vbCrLf
        Requete &= " jet_utilisateur varchar(80)," & vbCrLf
        Requete &= " jet_memo varchar(250)" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Division
        Requete &= " INSERT INTO TSF_Division" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        Requete &= "   FROM TSF_Division" & vbCrLf
        ' Divisions flagged Division_Sortante are left behind. Every host filter below drops hosts
        ' attached to such a division, so imported hosts never point to a division that was not
        ' imported.
        Requete &= "       WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " division_id numeric," & vbCrLf
        Requete &= " etab_id numeric," & vbCrLf
        Requete &= " niveau_id numeric," & vbCrLf
        Requete &= " grille_id numeric," & vbCrLf
        Requete &= " division_divcod varchar(50)," & vbCrLf
        Requete &= " division_lib varchar(20)," & vbCrLf
        Requete &= " division_sortante bool" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération des données Hote + Hotelecteur + DroitResto + HoteAide + Compte A et Automatic
        'Récupération de la table TSF_HoteInfos
        Requete &= " INSERT INTO TSF_HoteInfos" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
        Requete &= "   FROM TSF_HoteInfos" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id" & vbCrLf
        ' A LEFT JOIN keeps hosts that have no division. For them Division_Id IS Null is true, so
        ' the Division_Sortante test is not needed to pass them.
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' This is how a PL/pgSQL value is spliced into the remote query text. The three quotes
        ' close the literal with one quote character inside it, || DateJour || appends the
        ' argument, and the next three quotes reopen the literal with another quote. If DateJour
        ' holds D, the server receives "Hote_Date_Sortie > 'D')". A host with no exit date, or one
        ' leaving after D, is kept.
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " hoteinfos_id numeric," & vbCrLf
        Requete &= " hoteinfos_tel_dom varchar(20)," & vbCrLf
        Requete &= " hoteinfos_tel_bur varchar(20)," & vbCrLf
        Requete &= " hoteinfos_erenom varchar(30)," & vbCrLf
        Requete &= " hoteinfos_erepre varchar(30)," & vbCrLf
        Requete &= " hoteinfos_ereadr1 varchar(30)," & vbCrLf
        Requete &= " hoteinfos_ereadr2 varchar(30)," & vbCrLf
        Requete &= " hoteinfos_erelcom varchar(30)," & vbCrLf
        Requete &= " hoteinfos_erecld char(6)," & vbCrLf
        Requete &= " hoteinfos_elenoet char(5)," & vbCrLf
        Requete &= " hoteinfos_ereno char(5)," & vbCrLf
        Requete &= " hoteinfos_mail1 varchar(50)," & vbCrLf
        Requete &= " hoteinfos_mail2 varchar(50)," & vbCrLf
        Requete &= " hoteinfos_web varchar(50)," & vbCrLf
        Requete &= " hoteinfos_identifiant varchar(15)," & vbCrLf
        Requete &= " hoteinfos_annexe varchar(20)," & vbCrLf
        Requete &= " hoteinfos_gsm varchar(14)," & vbCrLf
        Requete &= " hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
        Requete &= " hoteinfos_corres_debut date," & vbCrLf
        Requete &= " hoteinfos_corres_fin date," & vbCrLf
        Requete &= " hoteinfos_redoublant bool," & vbCrLf
        Requete &= " hoteinfos_tag1 varchar(50)," & vbCrLf
        Requete &= " hoteinfos_tag2 varchar(50)," & vbCrLf
        Requete &= " hoteinfos_lastmodif date," & vbCrLf
        Requete &= " hoteinfos_bookmark1 bool," & vbCrLf
        Requete &= " hoteinfos_bookmark2 bool," & vbCrLf
        Requete &= " hoteinfos_bookmark3 bool," & vbCrLf
        Requete &= " hoteinfos_creation date," & vbCrLf
        Requete &= " hoteinfos_immatriculation varchar(25)," & vbCrLf
        Requete &= " hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
        Requete &= " hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
        Requete &= " hoteinfos_erenom_bis varchar(30)," & vbCrLf
        Requete &= " hoteinfos_erepre_bis varchar(30)," & vbCrLf
        Requete &= " hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
        Requete &= " hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
        Requete &= " hoteinfos_erecld_bis char(6)," & vbCrLf
        Requete &= " hoteinfos_erelcom_bis varchar(30)," & vbCrLf
        Requete &= " hoteinfos_mail2_bis varchar(50)," & vbCrLf
        Requete &= " hoteinfos_gsm_tuteur_bis varchar(15)" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Hote
        Requete &= " INSERT INTO TSF_Hote" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
        Requete &= "   FROM TSF_Hote" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " regime_id numeric," & vbCrLf
        Requete &= " division_id numeric," & vbCrLf
        Requete &= " etab_id numeric," & vbCrLf
        Requete &= " hoteinfos_id numeric," & vbCrLf
        Requete &= " hote_elecom int2," & vbCrLf
        Requete &= " hote_elenom varchar(25)," & vbCrLf
        Requete &= " hote_elepre varchar(25)," & vbCrLf
        Requete &= " hote_carte int4," & vbCrLf
        Requete &= " hote_carte2 varchar(20)," & vbCrLf
        Requete &= " hote_mode int2," & vbCrLf
        Requete &= " hote_carte_pass bool," & vbCrLf
        Requete &= " hote_elesexe char(1)," & vbCrLf
        Requete &= " hote_photo varchar(100)," & vbCrLf
        Requete &= " hote_cas_particulier bool," & vbCrLf
        Requete &= " hote_naissance date," & vbCrLf
        Requete &= " hote_fiche_bloque bool," & vbCrLf
        Requete &= " hote_supprime bool," & vbCrLf
        Requete &= " hote_cache bool," & vbCrLf
        Requete &= " hote_carte_codee int4," & vbCrLf
        Requete &= " hote_date_sortie date," & vbCrLf
        Requete &= " hote_carte_expiration date," & vbCrLf
        Requete &= " hote_pwd varchar(10)" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_HoteMemo
        Requete &= " INSERT INTO TSF_HoteMemo" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
        Requete &= "   FROM TSF_HoteMemo" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_HoteMemo.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " hotememo_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " hotememo_memo1 text," & vbCrLf
        Requete &= " hotememo_memo2 text," & vbCrLf
        Requete &= " hotememo_memo3 text" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Message
        Requete &= " INSERT INTO TSF_Message" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
        Requete &= "   FROM TSF_Message" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_Message.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Messages whose display end is on or after DateJour, or that have no end, are kept. The
        ' host filter is then applied on top with AND, so an open-ended message for a deleted host
        ' is still dropped.
        Requete &= "   WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "    OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " message_id numeric," & vbCrLf
        Requete &= " message_lib varchar(60)," & vbCrLf
        Requete &= " message_aff_debut date," & vbCrLf
        Requete &= " message_aff_fin date," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_PlanningPresence
        Requete &= " INSERT INTO TSF_PlanningPresence" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
        Requete &= "   FROM TSF_PlanningPresence" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_PlanningPresence.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Both bounds are inclusive. With DateDebut A and DateFin B, a planning row dated A or B
        ' is copied, and one dated the day before A is not. Only this table uses these two
        ' arguments.
        Requete &= "   WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
        Requete &= "    AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " planningpresence_id numeric," & vbCrLf
        Requete &= " planningpresence_date date," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Groupe
        Requete &= " INSERT INTO TSF_Groupe" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " groupe_id numeric," & vbCrLf
        Requete &= " groupe_lib varchar(20)," & vbCrLf
        Requete &= " groupe_note varchar(50)" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_GroupeHote
        Requete &= " INSERT INTO TSF_GroupeHote" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
        Requete &= "   FROM TSF_GroupeHote" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " groupe_id numeric," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_HoteProfil
        Requete &= " INSERT INTO TSF_HoteProfil" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
        Requete &= "   FROM TSF_HoteProfil" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " hoteprofil_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " groupe_id numeric," & vbCrLf
        Requete &= " hoteprofil_pass_max_passages int2," & vbCrLf
        Requete &= " hoteprofil_pass_self_valid date," & vbCrLf
        Requete &= " hoteprofil_pass_self_repas int2," & vbCrLf
        Requete &= " hoteprofil_pass_acces_valid date," & vbCrLf
        Requete &= " hoteprofil_reserve int2," & vbCrLf
        Requete &= " hoteprofil_self int2," & vbCrLf
        Requete &= " hoteprofil_general int2," & vbCrLf
        Requete &= " hoteprofil_acces int2," & vbCrLf
        Requete &= " hoteprofil_cafeteria int2," & vbCrLf
        Requete &= " hoteprofil_forfait_module int2," & vbCrLf
        Requete &= " config_id numeric," & vbCrLf
        Requete &= " hoteprofil_photocopie int2," & vbCrLf
        Requete &= " hoteprofil_photocopie_mntnegatif integer," & vbCrLf
        Requete &= " hoteprofil_photocopie_debut date," & vbCrLf
        Requete &= " hoteprofil_photocopie_fin date" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Opposition
        Requete &= " INSERT INTO TSF_Opposition" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
        Requete &= "  FROM TSF_Opposition" & vbCrLf
        Requete &= "   INNER JOIN TSF_Hote ON TSF_Opposition.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Oppositions are kept when their end date is on or after DateJour, or when they have no
        ' end, and the host passes the host filter. The column list ends with
        ' opposition_generer_par, the column added at the start of this method.
        Requete &= "  WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "    OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
        Requete &= "   AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "   AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "   AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "   OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " opposition_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " appli_id numeric," & vbCrLf
        Requete &= " groupe_id numeric," & vbCrLf
        Requete &= " opposition_debut date," & vbCrLf
        Requete &= " opposition_raison varchar(50)," & vbCrLf
        Requete &= " opposition_usage int2," & vbCrLf
        Requete &= " opposition_borne int2," & vbCrLf
        Requete &= " opposition_fin date," & vbCrLf
        Requete &= " opposition_generer_par int2" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Quota
        Requete &= " INSERT INTO TSF_Quota" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
        Requete &= "   FROM TSF_Quota" & vbCrLf
        ' Both joins are LEFT JOINs because a quota can hang on a card (Jet_Id) or on a host, and
        ' the other side is then NULL.
        Requete &= "    LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Hote ON TSF_Quota.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "    OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
        ' A quota that has not expired is kept if it belongs to a live card or to a host that
        ' passes the host filter. Example: Jet_Id NULL and Hote_Id 5, with host 5 not deleted and
        ' no exit date. The first branch fails on Jet_Id IS NOT Null and the second is true, so
        ' the row is copied. If both ids are NULL, TSF_Hote.Hote_Supprime is NULL, "= False"
        ' yields NULL, and the row is dropped.
        Requete &= "    AND ((TSF_Quota.Jet_Id IS NOT Null" & vbCrLf
        Requete &= "    AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Requete &= "    AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Requete &= "    OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " quota_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " appli_id numeric," & vbCrLf
        Requete &= " groupe_id numeric," & vbCrLf
        Requete &= " quota_qte int4," & vbCrLf
        Requete &= " quota_mnt int4," & vbCrLf
        Requete &= " quota_borne int2," & vbCrLf
        Requete &= " quota_usage int2," & vbCrLf
        Requete &= " quota_debut date," & vbCrLf
        Requete &= " quota_fin date," & vbCrLf
        Requete &= " jet_id numeric," & vbCrLf
        Requete &= " quota_frequence int2" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Automatic
        Requete &= " INSERT INTO TSF_Automatic" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
        Requete &= "   FROM TSF_Automatic" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_Automatic.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " automatic_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " automatic_debut date," & vbCrLf
        Requete &= " automatic_raison varchar(50)," & vbCrLf
        Requete &= " automatic_action int2," & vbCrLf
        Requete &= " automatic_borne int2" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_HotePrioritaireOccas
        Requete &= " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
        Requete &= "   FROM TSF_HotePrioritaireOccas" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_HotePrioritaireOccas.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " hoteprioritaireoccas_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " hoteprioritaireoccas_usage int2," & vbCrLf
        Requete &= " hoteprioritaireoccas_date date" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSC_HoteCompte
        Requete &= " INSERT INTO TSC_HoteCompte" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSC_HoteCompte.*" & vbCrLf
        Requete &= "   FROM TSC_HoteCompte" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSC_HoteCompte.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " compte_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        ' The balance is read as int8 from the remote side. The local TSC_HoteCompte column must
        ' accept that type, because the insert maps by position.
        Requete &= " hotecompte_solde int8," & vbCrLf
        Requete &= " hotecompte_date date," & vbCrLf
        Requete &= " periode_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSC_HoteTarif
        Requete &= " INSERT INTO TSC_HoteTarif" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
        Requete &= "   FROM TSC_HoteTarif" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " tarif_id numeric," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSC_HoteMajoration
        Requete &= " INSERT INTO TSC_HoteMajoration" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
        Requete &= "   FROM TSC_HoteMajoration" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSC_HoteMajoration.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " majoration_id numeric," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_CarteRemplace
        Requete &= " INSERT INTO TSF_CarteRemplace" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
        Requete &= "   FROM TSF_CarteRemplace" & vbCrLf
        Requete &= "    INNER JOIN TSF_Hote ON TSF_CarteRemplace.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " carteremplace_id numeric, " & vbCrLf
        Requete &= " hote_id numeric, " & vbCrLf
        Requete &= " carteremplace_carte int4, " & vbCrLf
        Requete &= " carteremplace_datedistrib timestamp, " & vbCrLf
        Requete &= " carteremplace_datedebut date, " & vbCrLf
        Requete &= " carteremplace_datefin date, " & vbCrLf
        Requete &= " carteremplace_emploi int2, " & vbCrLf
        Requete &= " carteremplace_anomalie int4, " & vbCrLf
        Requete &= " carteremplace_remarque varchar(50)," & vbCrLf
        ' carteremplace_utiliseappli is the last column of the remote TSF_CarteRemplace. As with
        ' the other lists, a column count or order that differs from the remote table makes dblink
        ' raise an error.
        Requete &= " carteremplace_utiliseappli smallint " & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " RETURN;" & vbCrLf
        Requete &= " END;$BODY$" & vbCrLf
        Requete &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Requete &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
        ' A failure here leaves importtables2 already redefined in the same transaction. The
        ' method returns without reaching the commit.
        If Not Variables.BDD.ExecuteCommand(Requete, False) Then Return False

        ' - fonction importtables4
        Requete = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
        Requete &= "$BODY$DECLARE" & vbCrLf
        Requete &= "Connect ALIAS FOR $1;" & vbCrLf
        Requete &= "DateJour ALIAS FOR $2;" & vbCrLf
        Requete &= "BEGIN" & vbCrLf
        Requete &= "-- Récupération des données de la compta + configuration aide" & vbCrLf
        'Récupération de la table AID_Source
        Requete &= "INSERT INTO AID_Source" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  source_id numeric," & vbCrLf
        Requete &= "  source_lib varchar(50)," & vbCrLf
        Requete &= "  compte_id numeric" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table AID_Aide
        Requete &= "INSERT INTO AID_Aide" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  aide_id numeric," & vbCrLf
        Requete &= "  source_id numeric," & vbCrLf
        Requete &= "  aide_usage int2," & vbCrLf
        Requete &= "  aide_mnt_aide int2" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table AID_HoteAide
        Requete &= "INSERT INTO AID_HoteAide" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
        Requete &= "	FROM AID_HoteAide" & vbCrLf
        Requete &= "		INNER JOIN TSF_Hote ON AID_HoteAide.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' A host aid is kept when its end date is on or after DateJour, or it has no end date, and
        ' its host passes the host filter.
        Requete &= "	WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "		OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
        Requete &= "	AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  hote_id numeric," & vbCrLf
        Requete &= "  aide_id numeric," & vbCrLf
        Requete &= "  hoteaide_montant_max int2," & vbCrLf
        Requete &= "  hoteaide_date_debut date," & vbCrLf
        Requete &= "  hoteaide_date_fin date," & vbCrLf
        Requete &= "  hoteaide_nb_repas_seuil int2" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_Bfm
        Requete &= "INSERT INTO TSC_Bfm" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Bfm')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  bfm_id numeric," & vbCrLf
        Requete &= "  etab_id numeric," & vbCrLf
        Requete &= "  bfm_num numeric," & vbCrLf
        Requete &= "  bfm_titre varchar(50)," & vbCrLf
        Requete &= "  bfm_date date," & vbCrLf
        Requete &= "  bfm_user varchar(20)" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_Fqe
        Requete &= "INSERT INTO TSC_Fqe" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  fqe_id numeric," & vbCrLf
        Requete &= "  etab_id numeric," & vbCrLf
        Requete &= "  fqe_num numeric," & vbCrLf
        Requete &= "  fqe_titre varchar(50)," & vbCrLf
        Requete &= "  fqe_date date," & vbCrLf
        Requete &= "  fqe_user varchar(20)" & vbCrLf
        Requete &= ");" & vbCrLf
        'Récupération de la table TSC_Journal
        Requete &= "INSERT INTO TSC_Journal" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
        Requete &= "	FROM TSC_Journal" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' A journal row is kept if both of two conditions hold. First: either it is a successful
        ' passage whose host has an unexpired quota or whose card is set, or its account is listed
        ' in TSC_CptAffect and it has no Bfm_Id. Second: its card is live or its host passes the
        ' host filter. Example: a successful passage of host 5 with an open quota, host 5 active,
        ' gives true AND true, so it is kept. The same row with Passage_Ok false and a Bfm_Id
        ' gives false in the first condition, so it is dropped.
        Requete &= "	WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        Requete &= "		AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        ' These subqueries sit inside the dblink text, so they read the remote TSF_Quota and
        ' TSC_CptAffect, not the local copies imported by the earlier functions.
        Requete &= "			SELECT DISTINCT Hote_Id " & vbCrLf
        Requete &= "			FROM TSF_Quota " & vbCrLf
        Requete &= "			WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "				OR Quota_Fin IS Null)) " & vbCrLf
        Requete &= "		OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        Requete &= "		OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        Requete &= "			SELECT DISTINCT Compte_Id " & vbCrLf
        Requete &= "			FROM TSC_CptAffect) " & vbCrLf
        Requete &= "			AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        Requete &= "	AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        Requete &= "		AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Requete &= "		AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Requete &= "		OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "			AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "				OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "			AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "				OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "  journal_id numeric," & vbCrLf
        Requete &= "  hote_id numeric," & vbCrLf
        Requete &= "  journal_piece numeric," & vbCrLf
        Requete &= "  journal_num_tarif int4," & vbCrLf
        Requete &= "  journal_lib_tarif varchar(50)," & vbCrLf
        Requete &= "  journal_usage int2," & vbCrLf
        Requete &= "  journal_mnt_credit int4," & vbCrLf
        Requete &= "  journal_taux_tva int4," & vbCrLf
        Requete &= "  journal_solde_avant int4," & vbCrLf
        Requete &= "  journal_mode int2," & vbCrLf
        ' This matches the type change made at the start of the method. The remote journal table
        ' must also have journal_anomalie as int8, or the declared type would not fit the value
        ' read.
        Requete &= "  journal_anomalie int8," & vbCrLf
        Requete &= "  journal_acte int4," & vbCrLf
        Requete &= "  journal_detail varchar(50)," & vbCrLf
        Requete &= "  journal_mnt_debit int4," & vbCrLf
        Requete &= "  journal_date_heure timestamp," & vbCrLf
        Requete &= "  journal_date_heure_action timestamp," & vbCrLf
        Requete &= "  compte_id numeric," & vbCrLf
        Requete &= "  journal_local bool," & vbCrLf
        Requete &= "  journal_num_serie numeric," & vbCrLf
        Requete &= "  aide_id numeric," & vbCrLf
        Requete &= "  jet_id numeric," & vbCrLf
        Requete &= "  fqe_id numeric," & vbCrLf
        Requete &= "  bfm_id numeric," & vbCrLf
        Requete &= "  regime_id numeric," & vbCrLf
        Requete &= "  journal_passage_ok bool," & vbCrLf
        Requete &= "  journal_user varchar(20)," & vbCrLf
        Requete &= "  journal_majoration int2," & vbCrLf
        Requete &= "  caution_id numeric" & vbCrLf
        Requete &= ");" & vbCrLf
        Requete &= "RETURN;" & vbCrLf
        Requete &= "END;$BODY$" & vbCrLf
        Requete &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Requete &= "ALTER FUNCTION importtables4(""varchar"",  ""varchar"") OWNER TO postgres;" & vbCrLf
        ' This is the same owner and replacement behaviour as for importtables2, here with the
        ' quoted "varchar" signature.
        If Not Variables.BDD.ExecuteCommand(Requete, False) Then Return False

        ' - fonction importtables5
        Requete = " CREATE OR REPLACE FUNCTION importtables5(character varying, character varying) RETURNS void AS " & vbCrLf
        Requete &= " $BODY$DECLARE" & vbCrLf
        Requete &= " Connect ALIAS FOR $1;" & vbCrLf
        Requete &= " DateJour ALIAS FOR $2;" & vbCrLf
        Requete &= " BEGIN " & vbCrLf
        Requete &= " -- Récupération des données Resto + Reserv" & vbCrLf
        'Récupération de la table TSF_DroitResto
        Requete &= " INSERT INTO TSF_DroitResto" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " droitresto_id numeric," & vbCrLf
        Requete &= " appli_id numeric," & vbCrLf
        Requete &= " droitresto_elecom int2," & vbCrLf
        Requete &= " droitresto_en_service bool," & vbCrLf
        Requete &= " droitresto_borne int2," & vbCrLf
        Requete &= " droitresto_note varchar(50)," & vbCrLf
        Requete &= " droitresto_lib varchar(50)" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_DroitRestoGrille
        Requete &= " INSERT INTO TSF_DroitRestoGrille" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " droitrestogrille_id numeric," & vbCrLf
        Requete &= " droitresto_id numeric," & vbCrLf
        Requete &= " droitrestogrille_semaine int2," & vbCrLf
        Requete &= " droitrestogrille_usage int2," & vbCrLf
        Requete &= " droitrestogrille_lun char(168)," & vbCrLf
        Requete &= " droitrestogrille_mar char(168)," & vbCrLf
        Requete &= " droitrestogrille_mer char(168)," & vbCrLf
        Requete &= " droitrestogrille_jeu char(168)," & vbCrLf
        Requete &= " droitrestogrille_ven char(168)," & vbCrLf
        Requete &= " droitrestogrille_sam char(168)," & vbCrLf
        Requete &= " droitrestogrille_dim char(168)" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_HoteDroitResto
        Requete &= " INSERT INTO TSF_HoteDroitResto" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HoteDroitResto.*" & vbCrLf
        Requete &= " FROM TSF_HoteDroitResto" & vbCrLf
        Requete &= " INNER JOIN TSF_Hote ON TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= " WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= " AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= " OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= " AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= " OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " droitresto_id numeric," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_RegimeDroitResto
        Requete &= " INSERT INTO TSF_RegimeDroitResto" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " regime_id numeric," & vbCrLf
        Requete &= " droitresto_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSC_JournalResto
        Requete &= " INSERT INTO TSC_JournalResto" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSC_JournalResto.* " & vbCrLf
        Requete &= " FROM TSC_JournalResto" & vbCrLf
        ' The INNER JOIN to TSC_Journal, followed by the journal filter repeated word for word,
        ' keeps restaurant details exactly for the journals importtables4 keeps. If the journal
        ' rule is changed, it has to be changed identically here and in the photocopy journal
        ' import, or details would be imported without their journal.
        Requete &= " INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
        Requete &= " LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Requete &= " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= " WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        Requete &= " AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        Requete &= " SELECT DISTINCT Hote_Id " & vbCrLf
        Requete &= " FROM TSF_Quota" & vbCrLf
        Requete &= " WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= " OR Quota_Fin IS Null)) " & vbCrLf
        Requete &= " OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        Requete &= " OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        Requete &= " SELECT DISTINCT Compte_Id " & vbCrLf
        Requete &= " FROM TSC_CptAffect) " & vbCrLf
        Requete &= " AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        Requete &= " AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        Requete &= " AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Requete &= " AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Requete &= " OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= " AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= " OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= " AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= " OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " journalresto_id numeric," & vbCrLf
        Requete &= " journal_id numeric," & vbCrLf
        Requete &= " journalresto_borne int2," & vbCrLf
        Requete &= " journalresto_tag varchar(50)," & vbCrLf
        Requete &= " journalresto_cft_service int2," & vbCrLf
        Requete &= " journalresto_cft_ticket int2," & vbCrLf
        Requete &= " journalresto_cft_plateau bool" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table RSV_Reserv
        Requete &= " INSERT INTO RSV_Reserv" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM RSV_Reserv')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " reserv_id numeric," & vbCrLf
        Requete &= " reserv_borne_reserv int2," & vbCrLf
        Requete &= " reserv_elecom int2," & vbCrLf
        Requete &= " reserv_borne_self int2," & vbCrLf
        Requete &= " reserv_debut time," & vbCrLf
        Requete &= " reserv_fin time," & vbCrLf
        Requete &= " reserv_usage int2," & vbCrLf
        Requete &= " reserv_pour int2," & vbCrLf
        Requete &= " reserv_lib varchar(50)," & vbCrLf
        Requete &= " appli_id numeric," & vbCrLf
        Requete &= " reserv_jour_reserv int2" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table RSV_Passage
        Requete &= " INSERT INTO RSV_Passage" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT RSV_Passage.* " & vbCrLf
        Requete &= " FROM RSV_Passage" & vbCrLf
        Requete &= " INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Only successful reservations made for DateJour or later are kept, and only when their
        ' host passes the host filter. Passage_Ok is a bool used directly as the condition.
        Requete &= " WHERE RSV_Passage.Passage_Ok" & vbCrLf
        Requete &= " AND RSV_Passage.Passage_Reserv_Pour >= ''' || DateJour || '''" & vbCrLf
        Requete &= " AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= " AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= " OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= " AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= " OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " passage_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " passage_usage int2," & vbCrLf
        Requete &= " passage_reserv_manuel bool," & vbCrLf
        Requete &= " passage_reserv_le timestamp," & vbCrLf
        Requete &= " passage_reserv_pour date," & vbCrLf
        Requete &= " passage_borne_self int2," & vbCrLf
        Requete &= " passage_borne_reserv int2," & vbCrLf
        Requete &= " appli_id numeric," & vbCrLf
        Requete &= " passage_local bool," & vbCrLf
        Requete &= " passage_num_serie numeric," & vbCrLf
        Requete &= " passage_ok bool, " & vbCrLf
        ' This matches the int8 change made to rsv_passage.passage_anomalie at the start of the
        ' method.
        Requete &= " passage_anomalie int8" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSF_Preparation
        Requete &= " INSERT INTO TSF_Preparation" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_Preparation')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " preparation_id numeric," & vbCrLf
        Requete &= " preparation_date timestamp," & vbCrLf
        Requete &= " preparation_reception timestamp" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " RETURN;" & vbCrLf
        Requete &= " END;$BODY$" & vbCrLf
        Requete &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Requete &= " ALTER FUNCTION importtables5(character varying, character varying) OWNER TO postgres;" & vbCrLf
        ' This is a separate call, so a failure here leaves importtables2 to importtables4 already
        ' redefined in the same uncommitted transaction.
        If Not Variables.BDD.ExecuteCommand(Requete, False) Then Return False

        ' - fonction importtables6
        Requete = " CREATE OR REPLACE FUNCTION importtables6(character varying, character varying)" & vbCrLf
        Requete &= " RETURNS void AS" & vbCrLf
        Requete &= " $BODY$DECLARE" & vbCrLf
        Requete &= " Connect ALIAS FOR $1;" & vbCrLf
        Requete &= " DateJour ALIAS FOR $2;" & vbCrLf
        Requete &= " BEGIN " & vbCrLf
        Requete &= " -- Récupération des données Acces + Retard + Photocopie" & vbCrLf
        'Récupération de la table ACC_Lecteur
        Requete &= " INSERT INTO ACC_Lecteur" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ACC_Lecteur')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " lecteur_id numeric," & vbCrLf
        Requete &= " lecteur_lib varchar(20)," & vbCrLf
        Requete &= " lecteur_note varchar(50)," & vbCrLf
        Requete &= " lecteur_actif bool," & vbCrLf
        Requete &= " lecteur_libre bool," & vbCrLf
        Requete &= " lecteur_photo varchar(100)," & vbCrLf
        Requete &= " lecteur_adr_pic int2," & vbCrLf
        Requete &= " lecteur_type int2," & vbCrLf
        Requete &= " lecteur_timer_lun varchar(96)," & vbCrLf
        Requete &= " lecteur_timer_mar varchar(96)," & vbCrLf
        Requete &= " lecteur_timer_mer varchar(96)," & vbCrLf
        Requete &= " lecteur_timer_jeu varchar(96)," & vbCrLf
        Requete &= " lecteur_timer_ven varchar(96)," & vbCrLf
        Requete &= " lecteur_timer_sam varchar(96)," & vbCrLf
        Requete &= " lecteur_timer_dim varchar(96)," & vbCrLf
        Requete &= " lecteur_grille_lun varchar(96)," & vbCrLf
        Requete &= " lecteur_grille_mar varchar(96)," & vbCrLf
        Requete &= " lecteur_grille_mer varchar(96)," & vbCrLf
        Requete &= " lecteur_grille_jeu varchar(96)," & vbCrLf
        Requete &= " lecteur_grille_ven varchar(96)," & vbCrLf
        Requete &= " lecteur_grille_sam varchar(96)," & vbCrLf
        Requete &= " lecteur_grille_dim varchar(96)," & vbCrLf
        Requete &= " lecteur_pouss_lun varchar(96)," & vbCrLf
        Requete &= " lecteur_pouss_mar varchar(96)," & vbCrLf
        Requete &= " lecteur_pouss_mer varchar(96)," & vbCrLf
        Requete &= " lecteur_pouss_jeu varchar(96)," & vbCrLf
        Requete &= " lecteur_pouss_ven varchar(96)," & vbCrLf
        Requete &= " lecteur_pouss_sam varchar(96)," & vbCrLf
        Requete &= " lecteur_pouss_dim varchar(96)," & vbCrLf
        Requete &= " lecteur_telecommandable bool," & vbCrLf
        Requete &= " lecteur_timer_ignorevacances boolean" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table ACC_GroupeLecteur
        Requete &= " INSERT INTO ACC_GroupeLecteur" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ACC_GroupeLecteur')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " lecteur_id numeric," & vbCrLf
        Requete &= " groupe_id numeric," & vbCrLf
        Requete &= " groupelecteur_modifie bool," & vbCrLf
        Requete &= " groupelecteur_grille_lun char(96)," & vbCrLf
        Requete &= " groupelecteur_grille_mar char(96)," & vbCrLf
        Requete &= " groupelecteur_grille_mer char(96)," & vbCrLf
        Requete &= " groupelecteur_grille_jeu char(96)," & vbCrLf
        Requete &= " groupelecteur_grille_ven char(96)," & vbCrLf
        Requete &= " groupelecteur_grille_sam char(96)," & vbCrLf
        Requete &= " groupelecteur_grille_dim char(96)," & vbCrLf
        Requete &= " tarif_id numeric," & vbCrLf
        Requete &= " groupelecteur_debut date," & vbCrLf
        Requete &= " groupelecteur_fin date" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table ACC_HoteLecteur
        Requete &= " INSERT INTO ACC_HoteLecteur" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT ACC_HoteLecteur.* " & vbCrLf
        Requete &= "  FROM ACC_HoteLecteur" & vbCrLf
        Requete &= "   INNER JOIN TSF_Hote ON ACC_HoteLecteur.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "  WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "   AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "   OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "   AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "   OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= "   AS Table1(" & vbCrLf
        Requete &= " lecteur_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " hotelecteur_modifie bool," & vbCrLf
        Requete &= " hotelecteur_grille_lun varchar(96)," & vbCrLf
        Requete &= " hotelecteur_grille_mar varchar(96)," & vbCrLf
        Requete &= " hotelecteur_grille_mer varchar(96)," & vbCrLf
        Requete &= " hotelecteur_grille_jeu varchar(96)," & vbCrLf
        Requete &= " hotelecteur_grille_ven varchar(96)," & vbCrLf
        Requete &= " hotelecteur_grille_sam varchar(96)," & vbCrLf
        Requete &= " hotelecteur_grille_dim varchar(96)," & vbCrLf
        Requete &= " tarif_id numeric," & vbCrLf
        Requete &= " hotelecteur_debut date," & vbCrLf
        Requete &= " hotelecteur_fin date" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table ACC_Regroupement
        Requete &= " INSERT INTO ACC_Regroupement" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ACC_Regroupement')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " regroupement_id numeric," & vbCrLf
        Requete &= " regroupement_lib varchar(30)," & vbCrLf
        Requete &= " regroupement_presentmax integer," & vbCrLf
        Requete &= " regroupement_actionpresentmax smallint," & vbCrLf
        Requete &= " regroupement_nbpresent integer," & vbCrLf
        Requete &= " regroupement_adr_pic smallint" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table ACC_RegroupementLecteur
        Requete &= " INSERT INTO ACC_RegroupementLecteur" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ACC_RegroupementLecteur')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " regroupement_id numeric," & vbCrLf
        Requete &= " lecteur_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table ACC_Passage
        Requete &= " INSERT INTO ACC_Passage" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT ACC_Passage.* " & vbCrLf
        Requete &= "  FROM ACC_Passage" & vbCrLf
        Requete &= "   LEFT JOIN TSF_Hote ON ACC_Passage.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' An access passage is kept when it was not refused, its host has an unexpired quota on
        ' the remote side, and the host passes the host filter. The LEFT JOIN does not let
        ' host-less passages through, because a NULL Hote_Id never matches IN.
        Requete &= "  WHERE (NOT ACC_Passage.Passage_Refus" & vbCrLf
        Requete &= "   AND ACC_Passage.Hote_Id IN (" & vbCrLf
        Requete &= "   SELECT DISTINCT Hote_Id " & vbCrLf
        Requete &= "    FROM TSF_Quota " & vbCrLf
        Requete &= "     WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "      OR Quota_Fin IS Null)))" & vbCrLf
        Requete &= "      AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "      AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "      OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "      AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "      OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " passage_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " lecteur_id numeric," & vbCrLf
        Requete &= " passage_remote bool," & vbCrLf
        Requete &= " passage_refus bool," & vbCrLf
        Requete &= " passage_date_heure timestamp," & vbCrLf
        Requete &= " passage_local bool," & vbCrLf
        Requete &= " passage_num_serie numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        'Récupération de la table TSC_JournalPhotocopie
        Requete &= " INSERT INTO TSC_JournalPhotocopie" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSC_JournalPhotocopie.* " & vbCrLf
        Requete &= "  FROM TSC_JournalPhotocopie" & vbCrLf
        Requete &= "   INNER JOIN TSC_Journal ON TSC_JournalPhotocopie.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
        Requete &= "   LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Requete &= "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Requete &= "  WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        Requete &= "   AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        Requete &= "    SELECT DISTINCT Hote_Id " & vbCrLf
        Requete &= "     FROM TSF_Quota " & vbCrLf
        Requete &= "    WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= "     OR Quota_Fin IS Null)) " & vbCrLf
        Requete &= "     OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        Requete &= "     OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        Requete &= "       SELECT DISTINCT Compte_Id " & vbCrLf
        Requete &= "        FROM TSC_CptAffect) " & vbCrLf
        Requete &= "      AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        Requete &= "      AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        Requete &= "      AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Requete &= "      AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Requete &= "      OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Requete &= "      AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Requete &= "      OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Requete &= "      AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Requete &= "      OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " journalphotocopie_id numeric," & vbCrLf
        Requete &= " journal_id numeric," & vbCrLf
        Requete &= " journalphotocopie_qte int4," & vbCrLf
        Requete &= " journalphotocopie_borne int2" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " RETURN;" & vbCrLf
        Requete &= " END;$BODY$" & vbCrLf
        Requete &= "   LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Requete &= " ALTER FUNCTION importtables6(character varying, character varying) OWNER TO postgres;" & vbCrLf
        ' This is the last of the function definitions. Unlike the other four, it is sent through
        ' ExecuteUpdate, and its result is checked the same way.
        If Not Variables.BDD.ExecuteUpdate(Requete, False) Then Return False

        ' - Modification de la vue d'export hote dans SFFixe
        Requete = "DROP VIEW HoteExport; " & vbCrLf
        ' The view text is built from fragments without line breaks. Each fragment relies on its
        ' own leading spaces, or on the trailing comma or space of the one before, to keep the
        ' words apart.
        Requete &= " CREATE OR REPLACE VIEW hoteexport AS "
        Requete &= " SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom, tsf_hote.hote_elepre, "
        Requete &= "   tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_mode, tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, "
        Requete &= "   tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, "
        Requete &= "   tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie, "
        Requete &= "   tsf_hote.hote_carte_expiration, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur, "
        Requete &= "   tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2, "
        Requete &= "   tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno, "
        Requete &= "   tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web, tsf_hoteinfos.hoteinfos_identifiant, "
        Requete &= "   tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm, tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, "
        Requete &= "   tsf_hoteinfos.hoteinfos_corres_fin, tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, "
        Requete &= "   tsf_hoteinfos.hoteinfos_lastmodif, tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, "
        Requete &= "   tsf_hoteinfos.hoteinfos_bookmark3, tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis, "
        Requete &= "   tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erepre_bis, tsf_hoteinfos.hoteinfos_ereadr1_bis, "
        Requete &= "   tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis, tsf_hoteinfos.hoteinfos_erelcom_bis, "
        Requete &= "   tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis, " & vbCrLf
        ' Each scalar subquery builds "number - label" from the host's tariff. Example:
        ' tarif_num_tarif 2 and tarif_lib Forfait give '2 - Forfait'. The WHERE on
        ' tsc_hotetarif.hote_id keeps only tariffs linked to the current host. If none matches,
        ' the column is NULL. If more than one tariff of the same appli_id is linked to a host,
        ' PostgreSQL raises an error for that row.
        Requete &= " (SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Requete &= "   FROM tsc_tarif" & vbCrLf
        Requete &= "    LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        ' The three subqueries differ only in the appli_id they filter on. Their results go to
        ' tarif_lib_self, tarif_lib_cafet and tarif_lib_photocop respectively.
        Requete &= "   WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self, "
        Requete &= " (SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Requete &= "   FROM tsc_tarif" & vbCrLf
        Requete &= "    LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        Requete &= "   WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet, "
        Requete &= " ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Requete &= "   FROM tsc_tarif" & vbCrLf
        Requete &= "    LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        Requete &= " WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop, "
        ' Regime, division, level, establishment and establishment info columns come from the LEFT
        ' JOINs below. niveau_cat_forfait is tsf_niveau.categorie_id renamed.
        Requete &= "   tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, tsf_division.division_divcod, "
        Requete &= "   tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, tsf_niveau.niveau_lib, "
        Requete &= "   tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_etabinfos.etabinfos_id, "
        Requete &= "   tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, tsf_etabinfos.etabinfos_ville, "
        Requete &= "   tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab, tsf_etabinfos.etabinfos_academie, "
        Requete &= "   tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone, tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, "
        Requete &= "   tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction, tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, "
        Requete &= "   tsf_etabinfos.etabinfos_nom_direction, tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, "
        Requete &= "   tsf_etabinfos.etabinfos_code_pays, tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur"
        ' Every join is a LEFT JOIN, so the view has one row per tsf_hote row, including hosts
        ' without info, regime, division or establishment. For those, the joined columns are NULL.
        Requete &= " FROM tsf_hote" & vbCrLf
        Requete &= "   LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id"
        Requete &= "   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        Requete &= "   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id"
        Requete &= "   LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id"
        Requete &= "   LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        Requete &= "   LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id;" & vbCrLf
        ' In PostgreSQL, ALTER TABLE may be used on a view for OWNER TO, so this hands the
        ' recreated view to the postgres role.
        Requete &= " ALTER TABLE hoteexport OWNER TO postgres;" & vbCrLf
        ' The DROP, the CREATE and the owner change go in one call, so the view is never left
        ' dropped without being recreated in the same transaction.
        If Not Variables.BDD.ExecuteUpdate(Requete, False) Then Return False

        ' - Ajout des 2 nouvelles applis (22 à acces cafet's + 23 a editeur rtf)
        ds = New DataSet
        ' Checking for the row first makes the insert depend on its absence. A database that
        ' already has application 22 is left unchanged, and the upgrade can run again without a
        ' duplicate insert.
        If Not Variables.BDD.ExecuteSelect("SELECT Appli_Id FROM TSF_Appli WHERE Appli_Id = 22", "Appli", ds, False) Then Return False
        ' Zero rows means the id is missing, so it is inserted. Any row found skips the insert.
        If ds.Tables("Appli").Rows.Count = 0 Then
            Requete = " INSERT INTO TSF_Appli"
            Requete &= " (Appli_Id, Appli_Lib, Appli_Azip, Appli_Nb_Bornes_Used"
            Requete &= " ) VALUES ("
            ' Appli_Azip receives an empty string and Appli_Nb_Bornes_Used receives NULL, in the
            ' order of the column list written just above.
            Requete &= " 22, 'Accès Cafétéria','', Null);" & vbCrLf
            If Not Variables.BDD.ExecuteUpdate(Requete, False) Then Return False
        End If
        ' ds is reset before the second check, which reads ds.Tables("Appli") again. That read
        ' therefore depends on ExecuteSelect leaving a DataSet in ds.
        ds = Nothing
        ' This is the same existence check and conditional insert as above, for application 23.
        If Not Variables.BDD.ExecuteSelect("SELECT Appli_Id FROM TSF_Appli WHERE Appli_Id = 23", "Appli", ds, False) Then Return False
        If ds.Tables("Appli").Rows.Count = 0 Then
            Requete = " INSERT INTO TSF_Appli"
            Requete &= " (Appli_Id, Appli_Lib, Appli_Azip, Appli_Nb_Bornes_Used"
            Requete &= " ) VALUES ("
            Requete &= " 23, 'Editeur RTF','', Null);" & vbCrLf
            If Not Variables.BDD.ExecuteUpdate(Requete, False) Then Return False
        End If

        ' - Changement de la version de la base de données
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= " SET "
        ' Parametre_Valeur is written as the text '28', not as a number.
        Requete &= "	Parametre_Valeur = '28' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "
        If Not Variables.BDD.ExecuteUpdate(Requete, False) Then Return False

        ' Si on est là c'est que tout s'est bien passé !
        If Not Variables.BDD.CommitTransaction() Then Return False
        ' Close is checked too, so a committed upgrade still reports False if the connection fails
        ' to close.
        If Not Variables.BDD.Close Then Return False

        ' Reached only when every statement, the commit and the close all succeeded.
        Return True
    End Function
#End Region

#End Region

End Class
