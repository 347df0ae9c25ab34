' Upgrades a PostgreSQL database schema to version 43 to support online payment, as one of the
' numbered upgrade functions kept in this partial class. UpgradeV43 opens the shared BDD
' connection and starts a transaction. It then sends a fixed sequence of SQL batches: new columns
' on tsf_etabinfos, tsf_hoteinfos and tsc_journalencaiss; new bodies for the dblink import
' functions importtables2 and importtables3; a new tsf_eventservice table; seed rows for an
' online-payment account and payment method; new getvalidepwd functions; and finally the
' VersionBDD parameter. Each batch must return True before the next is sent, and commit and close
' happen only after all of them pass. The import functions' column lists depend on the columns
' added earlier in the same run, so the order of batches matters.
Option Strict Off
Option Explicit On


Imports VELRELIA.Data
Imports VELRELIA.Config
Imports VELRELIA.Objet
Imports VELRELIA.Environnement
Imports VELRELIA.Protocole
Imports VELRELIA.Formulaire
Imports VELRELIA.Message
Imports VELRELIA.FileAccess
Imports VELRELIA.DateAndTimer
Imports VELRELIA.Conversion
Imports VELRELIA.Graphisme

Partial Public Class DataBase

#Region "Upgrades"

	''' <summary>
	''' Returns True only when every batch, the commit and the close succeed. Any False from BDD
	''' stops the method at that point and skips the version update, the commit and the close. It
	''' takes no arguments and keeps no state of its own, working only through the shared BDD
	''' object.
	''' </summary>
	Private Shared Function UpgradeV43() As Boolean

		' UpgradeV43
		If BDD.Open = False Then Return False
		' All schema changes, seed rows and the version marker run inside this one transaction, so
		' the version row is committed only together with the changes it describes.
		If BDD.BeginTransaction(False) = False Then Return False

		' Changements de schéma
		Dim strSql As String = ""
		' PostgreSQL appends each added column at the end of the table, in statement order.
		' importtables2 below lists these same seven columns in this order after etabinfos_web, so
		' the two places must change together.
		strSql += "ALTER TABLE tsf_etabinfos ADD COLUMN etabinfos_loginservice character varying(4);" & vbCrLf
		' Each SET STORAGE here names the storage PostgreSQL already uses by default for the
		' column's type: EXTENDED for varchar, PLAIN for timestamp and boolean, MAIN for numeric.
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_loginservice SET STORAGE EXTENDED;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_etabinfos.etabinfos_loginservice IS 'Login de connexion au Service de paiement en ligne';" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ADD COLUMN etabinfos_pwdservice character varying(10);" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_pwdservice SET STORAGE EXTENDED;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_etabinfos.etabinfos_pwdservice IS 'Mot de passe de connexion au Service de paiement en ligne';" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ADD COLUMN etabinfos_loginpaiement character varying(40);" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_loginpaiement SET STORAGE EXTENDED;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_etabinfos.etabinfos_loginpaiement IS 'Login de connexion du paiement en ligne';" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ADD COLUMN etabinfos_pwdpaiement character varying(40);" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_pwdpaiement SET STORAGE EXTENDED;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_etabinfos.etabinfos_pwdpaiement IS 'Mot de passe de connexion du paiement en ligne';" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ADD COLUMN etabinfos_contratvad character varying(50);" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_contratvad SET STORAGE EXTENDED;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_etabinfos.etabinfos_contratvad IS 'Numéro de contrat VAD du paiement en ligne';" & vbCrLf
		' Timestamp without time zone stores the synchronisation moment as given, with no zone
		' conversion on read or write.
		strSql += "ALTER TABLE tsf_etabinfos ADD COLUMN etabinfos_lastsynchro timestamp without time zone;" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_lastsynchro SET STORAGE PLAIN;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_etabinfos.etabinfos_lastsynchro IS 'Date/Heure de dernière synchro';" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ADD COLUMN etabinfos_synchrook boolean;" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_synchrook SET STORAGE PLAIN;" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_synchrook SET DEFAULT false;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_etabinfos.etabinfos_synchrook IS 'Synchro réussie';" & vbCrLf
		' ADD COLUMN without a default leaves existing rows NULL, and the later SET DEFAULT only
		' affects new inserts. This update fills those rows so the NOT NULL on the next line can
		' be applied without a constraint failure.
		strSql += "UPDATE tsf_etabinfos SET etabinfos_synchrook = False;" & vbCrLf
		strSql += "ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_synchrook SET NOT NULL;" & vbCrLf
		' The whole tsf_etabinfos batch is sent as one multi-statement command. If it fails, the
		' method returns False before any tsf_hoteinfos column is added.
		If BDD.ExecuteCommand(strSql, False) = False Then Return False
		' Plain assignment starts a fresh batch. The host login and password columns are 20
		' characters wide, unlike the establishment ones (4 and 10), and importtables3 repeats
		' these widths in its column list.
		strSql = "ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_loginservice character varying(20);" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_loginservice SET STORAGE EXTENDED;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_loginservice IS 'Login de connexion au WebService de paiement en ligne';" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_pwdservice character varying(20);" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_pwdservice SET STORAGE EXTENDED;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_pwdservice IS 'Mot de passe de connexion au WebSerive de paiement en ligne';" & vbCrLf
		' hoteinfos_autoriseservice gets a default of false but no NOT NULL in this batch. Its
		' existing rows are set to False by the update further down and again by the separate
		' update after the seed rows.
		strSql += "ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_autoriseservice boolean;" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_autoriseservice SET STORAGE PLAIN;" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_autoriseservice SET DEFAULT false;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_autoriseservice IS 'Autorisé au paiement en ligne';" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_bloquelogin boolean;" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_bloquelogin SET STORAGE PLAIN;" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_bloquelogin SET DEFAULT false;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_bloquelogin IS 'Après mise à jour sur WebService, bloque le changement de Login/Mdp';" & vbCrLf
		' The new journal column holds the identifier of a validated online payment. It is
		' nullable, so existing cash-journal rows keep NULL.
		strSql += "ALTER TABLE tsc_journalencaiss ADD COLUMN journalencaiss_paiementservice_id numeric;" & vbCrLf
		strSql += "ALTER TABLE tsc_journalencaiss ALTER COLUMN journalencaiss_paiementservice_id SET STORAGE MAIN;" & vbCrLf
		strSql += "COMMENT ON COLUMN tsc_journalencaiss.journalencaiss_paiementservice_id IS 'Identifiant du paiement en ligne validé';" & vbCrLf
		' Both updates run after the columns exist, so every existing host row gets False instead
		' of NULL. Filling hoteinfos_bloquelogin this way is required before it becomes NOT NULL
		' two lines down.
		strSql += "UPDATE tsf_hoteinfos SET hoteinfos_bloquelogin = False;" & vbCrLf
		strSql += "UPDATE tsf_hoteinfos SET hoteinfos_autoriseservice = False;" & vbCrLf
		strSql += "ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_bloquelogin SET NOT NULL;" & vbCrLf
		' If the host and journal batch fails, the import functions are left unchanged and the
		' method returns False.
		If BDD.ExecuteCommand(strSql, False) = False Then Return False

		' Pas d'insertion de valeurs par défaut
		' Mise à jour des fonctions partagées
		strSql = " CREATE OR REPLACE FUNCTION importtables2(character varying)"
		' The CREATE statement starts on the previous fragment with no line break, which still
		' parses because ")RETURNS" is valid SQL.
		strSql += "RETURNS void AS" & vbCrLf
		' The single argument, aliased Connect, is handed to dblink as the connection to the
		' remote database. Each INSERT below copies a whole remote table into the local table of
		' the same name.
		strSql += "$BODY$DECLARE" & vbCrLf
		strSql += "Connect ALIAS FOR $1;" & vbCrLf
		strSql += "BEGIN" & vbCrLf
		strSql += "-- Récupération des données de configuration établissement + comptabilité" & vbCrLf
		strSql += "INSERT INTO TSF_EtabInfos" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		' dblink returns untyped records, so each call is followed by an AS Table1(...) column
		' definition list. INSERT ... SELECT * then maps those columns by position, so the list
		' must match the remote table's and the local table's column order and types.
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "etabinfos_id numeric," & vbCrLf
		strSql += "etabinfos_adr1 varchar(40)," & vbCrLf
		strSql += "etabinfos_adr2 varchar(40)," & vbCrLf
		strSql += "etabinfos_cp char(6)," & vbCrLf
		strSql += "etabinfos_ville varchar(30)," & vbCrLf
		strSql += "etabinfos_tel varchar(20)," & vbCrLf
		strSql += "etabinfos_fax varchar(20)," & vbCrLf
		strSql += "etabinfos_num_etab char(8)," & vbCrLf
		strSql += "etabinfos_academie varchar(50)," & vbCrLf
		strSql += "etabinfos_departement varchar(50)," & vbCrLf
		strSql += "etabinfos_zone char(1)," & vbCrLf
		strSql += "etabinfos_mail varchar(50)," & vbCrLf
		strSql += "etabinfos_ape varchar(10)," & vbCrLf
		strSql += "etabinfos_siret varchar(20)," & vbCrLf
		strSql += "etabinfos_fct_direction varchar(30)," & vbCrLf
		strSql += "etabinfos_fct_gestion varchar(30)," & vbCrLf
		strSql += "etabinfos_fct_autre varchar(30)," & vbCrLf
		strSql += "etabinfos_nom_direction varchar(20)," & vbCrLf
		strSql += "etabinfos_nom_gestion varchar(20)," & vbCrLf
		strSql += "etabinfos_nom_autre varchar(20)," & vbCrLf
		strSql += "etabinfos_code_pays varchar(10)," & vbCrLf
		strSql += "etabinfos_note varchar(50)," & vbCrLf
		strSql += "etabinfos_code_2p5 char(4)," & vbCrLf
		strSql += "etabinfos_couleur int4," & vbCrLf
		strSql += "etabinfos_web varchar(150)," & vbCrLf
		' These seven entries mirror the columns added at the top of this method, with the same
		' order and lengths. The remote TSF_EtabInfos must therefore return this many columns for
		' dblink to accept the definition list.
		strSql += "etabinfos_loginservice varchar(4)," & vbCrLf
		strSql += "etabinfos_pwdservice varchar(10)," & vbCrLf
		strSql += "etabinfos_loginpaiement varchar(40)," & vbCrLf
		strSql += "etabinfos_pwdpaiement varchar(40)," & vbCrLf
		strSql += "etabinfos_contratvad varchar(50)," & vbCrLf
		strSql += "etabinfos_lastsynchro timestamp," & vbCrLf
		strSql += "etabinfos_synchrook bool" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSF_Etab" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSF_Etab')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "etab_id numeric," & vbCrLf
		strSql += "etabinfos_id numeric," & vbCrLf
		strSql += "etab_nom varchar(40)" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSF_EtabConfig" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "etabconfig_id numeric," & vbCrLf
		strSql += "etab_id numeric," & vbCrLf
		strSql += "etabconfig_look_vacances bool," & vbCrLf
		strSql += "etabconfig_codage char(1)," & vbCrLf
		strSql += "etabconfig_save_tentative bool," & vbCrLf
		strSql += "etabconfig_nb_jours_archive int2," & vbCrLf
		strSql += "etabconfig_codage_multi bool," & vbCrLf
		strSql += "etabconfig_carte2_use bool," & vbCrLf
		strSql += "etabconfig_j_ouvres int2," & vbCrLf
		strSql += "etabconfig_save_anomalie bool" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO ZZZ_CodageCarte" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "codagecarte_id numeric," & vbCrLf
		strSql += "codagecarte_codage char(1)," & vbCrLf
		strSql += "codagecarte_debut int4," & vbCrLf
		strSql += "codagecarte_fin int4," & vbCrLf
		strSql += "etab_id numeric" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO RSV_Config" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM RSV_Config')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "config_id numeric," & vbCrLf
		strSql += "etab_id numeric," & vbCrLf
		strSql += "config_active int2," & vbCrLf
		strSql += "config_conf_elv int2," & vbCrLf
		strSql += "config_conf_com int2," & vbCrLf
		strSql += "config_conf_stg int2," & vbCrLf
		strSql += "config_save_tentative bool" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSF_ExploitSelf" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "exploitself_id numeric," & vbCrLf
		strSql += "etab_id numeric," & vbCrLf
		strSql += "exploitself_autorisations int8," & vbCrLf
		strSql += "exploitself_nbmulti_elv_arg int2," & vbCrLf
		strSql += "exploitself_nbmulti_com_arg int2," & vbCrLf
		strSql += "exploitself_nbmulti_elv_for int2," & vbCrLf
		strSql += "exploitself_nbmulti_com_for int2," & vbCrLf
		strSql += "exploitself_seuil_averto int2," & vbCrLf
		strSql += "exploitself_nbmulti_stg_arg int2," & vbCrLf
		strSql += "exploitself_nbmulti_stg_for int2," & vbCrLf
		strSql += "exploitself_save_tentative bool," & vbCrLf
		strSql += "exploitself_nbrepasneg_elv int2," & vbCrLf
		strSql += "exploitself_nbrepasneg_com int2," & vbCrLf
		strSql += "exploitself_nbrepasneg_stg int2" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSF_LimiteCouvert" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSF_LimiteCouvert')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "limitecouvert_id numeric," & vbCrLf
		strSql += "limitecouvert_lun int4," & vbCrLf
		strSql += "limitecouvert_mar int4," & vbCrLf
		strSql += "limitecouvert_mer int4," & vbCrLf
		strSql += "limitecouvert_jeu int4," & vbCrLf
		strSql += "limitecouvert_ven int4," & vbCrLf
		strSql += "limitecouvert_sam int4," & vbCrLf
		strSql += "limitecouvert_dim int4," & vbCrLf
		strSql += "limitecouvert_usage int2," & vbCrLf
		strSql += "appli_id numeric," & vbCrLf
		strSql += "limitecouvert_borne int2," & vbCrLf
		strSql += "limitecouvert_lib varchar(50)" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSC_Compte" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSC_Compte')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "compte_id numeric," & vbCrLf
		strSql += "compte_cpt_affect varchar(10)," & vbCrLf
		strSql += "compte_lib varchar(30)," & vbCrLf
		strSql += "compte_bloque bool," & vbCrLf
		strSql += "appli_id numeric" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSC_CptAffect" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "cptaffect_id numeric," & vbCrLf
		strSql += "etab_id numeric," & vbCrLf
		strSql += "compte_id numeric," & vbCrLf
		strSql += "cptaffect_application int4" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSC_Tva" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSC_Tva')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "tva_id numeric," & vbCrLf
		strSql += "tva_taux int4" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSC_Tarif" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "tarif_id numeric," & vbCrLf
		strSql += "tva_id numeric," & vbCrLf
		strSql += "appli_id numeric," & vbCrLf
		strSql += "tarif_num_tarif int2," & vbCrLf
		strSql += "tarif_lib varchar(20)," & vbCrLf
		strSql += "tarif_couleur int4," & vbCrLf
		strSql += "tarif_cj bool" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSC_Prix" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSC_Prix')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "prix_id numeric," & vbCrLf
		strSql += "tarif_id numeric," & vbCrLf
		strSql += "prix_borne int2," & vbCrLf
		strSql += "prix_montant int4," & vbCrLf
		strSql += "prix_usage int2" & vbCrLf
		strSql += ");" & vbCrLf
		strSql += "INSERT INTO TSC_Majoration" & vbCrLf
		strSql += "SELECT *" & vbCrLf
		strSql += "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')" & vbCrLf
		strSql += "AS Table1(" & vbCrLf
		strSql += "majoration_id numeric," & vbCrLf
		strSql += "appli_id numeric," & vbCrLf
		strSql += "majoration_lib varchar(20)," & vbCrLf
		strSql += "majoration_montant int4," & vbCrLf
		strSql += "majoration_type int2," & vbCrLf
		strSql += "majoration_usage int2," & vbCrLf
		strSql += "majoration_objet numeric" & vbCrLf
		strSql += ");" & vbCrLf
		' The function returns void and has no exception block, so any failing INSERT raises an
		' error that aborts the whole call.
		strSql += "RETURN;" & vbCrLf
		strSql += "END;$BODY$" & vbCrLf
		strSql += "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
		' The function is owned by the postgres role rather than by whichever account runs the
		' upgrade.
		strSql += "ALTER FUNCTION importtables2(character varying) OWNER TO postgres;" & vbCrLf
		If BDD.ExecuteCommand(strSql, False) = False Then Return False
		' importtables3 takes seven varchar arguments, all aliased below. They are the dblink
		' connection, a reference date, a date range, and three values passed only to
		' get_importwhere.
		strSql = " CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" & vbCrLf
		strSql += " RETURNS void AS" & vbCrLf
		strSql += "$BODY$DECLARE" & vbCrLf
		strSql += " Connect ALIAS FOR $1;" & vbCrLf
		strSql += " DateJour ALIAS FOR $2;" & vbCrLf
		strSql += " DateDebut ALIAS FOR $3;" & vbCrLf
		strSql += " DateFin ALIAS FOR $4;" & vbCrLf
		strSql += " AppliUsed ALIAS FOR $5;" & vbCrLf
		strSql += " CptAffectUsed ALIAS FOR $6;" & vbCrLf
		strSql += " AvecAide ALIAS FOR $7;" & vbCrLf
		strSql += "BEGIN" & vbCrLf
		' Unlike importtables2, most tables here are filtered on the remote side before being
		' copied, so only rows still relevant at DateJour are imported.
		strSql += " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
		strSql += " INSERT INTO RTD_Config" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " config_id numeric," & vbCrLf
		strSql += " config_message_prof varchar(100)," & vbCrLf
		strSql += " config_message_tut varchar(100)," & vbCrLf
		strSql += " config_message_sms varchar(120)" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO RTD_Grille" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " grille_id numeric," & vbCrLf
		strSql += " grille_lun char(168)," & vbCrLf
		strSql += " grille_mar char(168)," & vbCrLf
		strSql += " grille_mer char(168)," & vbCrLf
		strSql += " grille_jeu char(168)," & vbCrLf
		strSql += " grille_ven char(168)," & vbCrLf
		strSql += " grille_sam char(168)," & vbCrLf
		strSql += " grille_dim char(168)," & vbCrLf
		strSql += " grille_lib varchar(20)" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_JetDistrib" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " jetdistrib_id numeric," & vbCrLf
		strSql += " jetdistrib_lib varchar(20)," & vbCrLf
		strSql += " etab_id numeric" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_Jet" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		' The remote query spans several lines inside one quoted string. Only disposable cards
		' that are neither burned nor purged (both timestamps NULL) are copied.
		strSql += " FROM dblink(Connect, 'SELECT * " & vbCrLf
		strSql += " FROM TSF_Jet" & vbCrLf
		strSql += " WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
		strSql += " AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " jet_id numeric," & vbCrLf
		strSql += " jetdistrib_id numeric," & vbCrLf
		strSql += " jet_cj int8," & vbCrLf
		strSql += " tarif_id numeric," & vbCrLf
		strSql += " jet_active timestamp," & vbCrLf
		strSql += " jet_brule timestamp," & vbCrLf
		strSql += " jet_purge timestamp," & vbCrLf
		strSql += " jet_utilisateur varchar(80)," & vbCrLf
		strSql += " jet_memo varchar(250)," & vbCrLf
		strSql += " tarif_mnt int4" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_Division" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT * " & vbCrLf
		strSql += " FROM TSF_Division" & vbCrLf
		' Divisions flagged as outgoing stay on the remote side.
		strSql += " WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " division_id numeric," & vbCrLf
		strSql += " etab_id numeric," & vbCrLf
		strSql += " niveau_id numeric," & vbCrLf
		strSql += " grille_id numeric," & vbCrLf
		strSql += " division_divcod varchar(50)," & vbCrLf
		strSql += " division_lib varchar(20)," & vbCrLf
		strSql += " division_sortante bool" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_HoteInfos" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
		strSql += " FROM TSF_HoteInfos" & vbCrLf
		' The WHERE clause is built at call time. The quote closes the dblink query literal, the
		' text returned by get_importwhere for this table name is concatenated in, and the literal
		' is reopened, so the remote server receives whatever condition that function produces.
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " hoteinfos_id numeric," & vbCrLf
		strSql += " hoteinfos_tel_dom varchar(20)," & vbCrLf
		strSql += " hoteinfos_tel_bur varchar(20)," & vbCrLf
		strSql += " hoteinfos_erenom varchar(30)," & vbCrLf
		strSql += " hoteinfos_erepre varchar(30)," & vbCrLf
		strSql += " hoteinfos_ereadr1 varchar(30)," & vbCrLf
		strSql += " hoteinfos_ereadr2 varchar(30)," & vbCrLf
		strSql += " hoteinfos_erelcom varchar(30)," & vbCrLf
		strSql += " hoteinfos_erecld char(6)," & vbCrLf
		strSql += " hoteinfos_elenoet char(5)," & vbCrLf
		strSql += " hoteinfos_ereno char(5)," & vbCrLf
		strSql += " hoteinfos_mail1 varchar(50)," & vbCrLf
		strSql += " hoteinfos_mail2 varchar(50)," & vbCrLf
		strSql += " hoteinfos_web varchar(50)," & vbCrLf
		strSql += " hoteinfos_identifiant varchar(15)," & vbCrLf
		strSql += " hoteinfos_annexe varchar(20)," & vbCrLf
		strSql += " hoteinfos_gsm varchar(14)," & vbCrLf
		strSql += " hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
		strSql += " hoteinfos_corres_debut date," & vbCrLf
		strSql += " hoteinfos_corres_fin date," & vbCrLf
		strSql += " hoteinfos_redoublant bool," & vbCrLf
		strSql += " hoteinfos_tag1 varchar(50)," & vbCrLf
		strSql += " hoteinfos_tag2 varchar(50)," & vbCrLf
		strSql += " hoteinfos_lastmodif date," & vbCrLf
		strSql += " hoteinfos_bookmark1 bool," & vbCrLf
		strSql += " hoteinfos_bookmark2 bool," & vbCrLf
		strSql += " hoteinfos_bookmark3 bool," & vbCrLf
		strSql += " hoteinfos_creation date," & vbCrLf
		strSql += " hoteinfos_immatriculation varchar(25)," & vbCrLf
		strSql += " hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
		strSql += " hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
		strSql += " hoteinfos_erenom_bis varchar(30)," & vbCrLf
		strSql += " hoteinfos_erepre_bis varchar(30)," & vbCrLf
		strSql += " hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
		strSql += " hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
		strSql += " hoteinfos_erecld_bis char(6)," & vbCrLf
		strSql += " hoteinfos_erelcom_bis varchar(30)," & vbCrLf
		strSql += " hoteinfos_mail2_bis varchar(50)," & vbCrLf
		strSql += " hoteinfos_gsm_tuteur_bis varchar(15)," & vbCrLf
		strSql += " hoteinfos_ine char(11)," & vbCrLf
		strSql += " hoteinfos_numelv numeric," & vbCrLf
		' The last four entries match the hoteinfos columns added earlier in this method, in the
		' same order. This fragment has no vbCrLf, but the next one starts with a space, so the
		' two definitions stay separated.
		strSql += " hoteinfos_loginservice varchar(20),"
		strSql += " hoteinfos_pwdservice varchar(20)," & vbCrLf
		strSql += " hoteinfos_autoriseservice bool," & vbCrLf
		strSql += " hoteinfos_bloquelogin bool" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_Hote" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
		strSql += " FROM TSF_Hote" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " regime_id numeric," & vbCrLf
		strSql += " division_id numeric," & vbCrLf
		strSql += " etab_id numeric," & vbCrLf
		strSql += " hoteinfos_id numeric," & vbCrLf
		strSql += " hote_elecom int2," & vbCrLf
		strSql += " hote_elenom varchar(25)," & vbCrLf
		strSql += " hote_elepre varchar(25)," & vbCrLf
		strSql += " hote_carte int4," & vbCrLf
		strSql += " hote_carte2 varchar(20)," & vbCrLf
		strSql += " hote_mode int2," & vbCrLf
		strSql += " hote_carte_pass bool," & vbCrLf
		strSql += " hote_elesexe char(1)," & vbCrLf
		strSql += " hote_photo varchar(100)," & vbCrLf
		strSql += " hote_cas_particulier bool," & vbCrLf
		strSql += " hote_naissance date," & vbCrLf
		strSql += " hote_fiche_bloque bool," & vbCrLf
		strSql += " hote_supprime bool," & vbCrLf
		strSql += " hote_cache bool," & vbCrLf
		strSql += " hote_carte_codee int4," & vbCrLf
		strSql += " hote_date_sortie date," & vbCrLf
		strSql += " hote_carte_expiration date," & vbCrLf
		strSql += " hote_pwd varchar(10)," & vbCrLf
		strSql += " hote_carte3 varchar(20)" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_HoteMemo" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
		strSql += " FROM TSF_HoteMemo" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " hotememo_id numeric," & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " hotememo_memo1 text," & vbCrLf
		strSql += " hotememo_memo2 text, " & vbCrLf
		strSql += " hotememo_memo3 text " & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_Message" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
		strSql += " FROM TSF_Message" & vbCrLf
		' Three quotes on each side of DateJour end the outer literal and leave one quote in the
		' remote query, so the date arrives as a quoted string. Messages are kept when their
		' display end is on or after DateJour, or has no end.
		strSql += " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
		strSql += " OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
		strSql += " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " message_id numeric," & vbCrLf
		strSql += " message_lib varchar(60)," & vbCrLf
		strSql += " message_aff_debut date," & vbCrLf
		strSql += " message_aff_fin date," & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " message_date_lecture timestamp," & vbCrLf
		strSql += " message_acquitte boolean" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_PlanningPresence" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
		strSql += " FROM TSF_PlanningPresence" & vbCrLf
		' Presence rows are limited to the inclusive range DateDebut to DateFin, quoted the same
		' way as DateJour.
		strSql += " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
		strSql += " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
		strSql += " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " planningpresence_id numeric," & vbCrLf
		strSql += " planningpresence_date date," & vbCrLf
		strSql += " hote_id numeric" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_Groupe" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " groupe_id numeric," & vbCrLf
		strSql += " groupe_lib varchar(20)," & vbCrLf
		strSql += " groupe_note varchar(50)" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_GroupeHote" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
		strSql += " FROM TSF_GroupeHote" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " groupe_id numeric," & vbCrLf
		strSql += " hote_id numeric" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_HoteProfil" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
		strSql += " FROM TSF_HoteProfil" & vbCrLf
		' The inner join makes TSF_Hote columns available to the get_importwhere condition, while
		' the SELECT still returns only TSF_HoteProfil columns.
		strSql += " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " hoteprofil_id numeric," & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " groupe_id numeric," & vbCrLf
		strSql += " hoteprofil_pass_max_passages int2," & vbCrLf
		strSql += " hoteprofil_pass_self_valid date," & vbCrLf
		strSql += " hoteprofil_pass_self_repas int2," & vbCrLf
		strSql += " hoteprofil_pass_acces_valid date," & vbCrLf
		strSql += " hoteprofil_reserve int2," & vbCrLf
		strSql += " hoteprofil_self int2," & vbCrLf
		strSql += " hoteprofil_general int2," & vbCrLf
		strSql += " hoteprofil_acces int2," & vbCrLf
		strSql += " hoteprofil_cafeteria int2," & vbCrLf
		strSql += " hoteprofil_forfait_module int2," & vbCrLf
		strSql += " config_id numeric," & vbCrLf
		strSql += " hoteprofil_photocopie int2," & vbCrLf
		strSql += " hoteprofil_photocopie_mntnegatif integer," & vbCrLf
		strSql += " hoteprofil_photocopie_debut date," & vbCrLf
		strSql += " hoteprofil_photocopie_fin date" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_Opposition" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
		strSql += " FROM TSF_Opposition" & vbCrLf
		strSql += " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
		strSql += " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " opposition_id numeric," & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " appli_id numeric," & vbCrLf
		strSql += " groupe_id numeric," & vbCrLf
		strSql += " opposition_debut date," & vbCrLf
		strSql += " opposition_raison varchar(50)," & vbCrLf
		strSql += " opposition_usage int2," & vbCrLf
		strSql += " opposition_borne int2," & vbCrLf
		strSql += " opposition_fin date," & vbCrLf
		strSql += " opposition_generer_par int2" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_Quota" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
		strSql += " FROM TSF_Quota" & vbCrLf
		' The LEFT JOIN keeps quotas that have no disposable card (Jet_Id NULL). When a card
		' exists, the join still exposes its burned and purged timestamps.
		strSql += " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
		strSql += " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
		' A quota still valid at DateJour is imported in either of two cases: it is tied to a live
		' disposable card, as in the TSF_Jet filter above, or it passes the get_importwhere
		' condition for TSF_Quota. The parentheses keep the OR inside the date test.
		strSql += " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
		strSql += " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & vbCrLf
		strSql += " ) ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " quota_id numeric," & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " appli_id numeric," & vbCrLf
		strSql += " groupe_id numeric," & vbCrLf
		strSql += " quota_qte int4," & vbCrLf
		strSql += " quota_mnt int4," & vbCrLf
		strSql += " quota_borne int2," & vbCrLf
		strSql += " quota_usage int2," & vbCrLf
		strSql += " quota_debut date," & vbCrLf
		strSql += " quota_fin date," & vbCrLf
		strSql += " jet_id numeric," & vbCrLf
		strSql += " quota_frequence int2" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_Automatic" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
		strSql += " FROM TSF_Automatic" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " automatic_id numeric," & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " automatic_debut date," & vbCrLf
		strSql += " automatic_raison varchar(50)," & vbCrLf
		strSql += " automatic_action int2," & vbCrLf
		strSql += " automatic_borne int2" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
		strSql += " FROM TSF_HotePrioritaireOccas" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " hoteprioritaireoccas_id numeric," & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " hoteprioritaireoccas_usage int2," & vbCrLf
		strSql += " hoteprioritaireoccas_date date" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSC_HoteCompte" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		' Balances are rebuilt rather than copied. The outer query sums, per host and account, the
		' rows from the inner UNION and casts the sum to int8. It stamps each result with DateJour
		' and leaves Periode_Id NULL. For example, a last snapshot of 500 plus credits of 300 and
		' debits of 120 gives one row with balance 680.
		strSql += " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & vbCrLf
		strSql += " FROM ( " & vbCrLf
		strSql += " " & vbCrLf
		strSql += " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & vbCrLf
		strSql += " FROM TSC_HoteCompte " & vbCrLf
		strSql += " WHERE TSC_HoteCompte.Periode_Id Is Null  " & vbCrLf
		' The first branch takes, per host and account, the snapshot rows outside any period whose
		' date equals the latest snapshot date for that pair. The correlated MAX considers every
		' snapshot of the pair, including those with a period.
		strSql += " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & vbCrLf
		strSql += " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & vbCrLf
		strSql += " " & vbCrLf
		' UNION drops rows identical in all four columns. Snapshot rows carry a date and journal
		' rows carry NULL, so the two branches cannot remove each other's rows.
		strSql += " UNION " & vbCrLf
		strSql += " " & vbCrLf
		' The second branch nets each host's journal movements per account as credit minus debit.
		' A missing credit or debit counts as zero.
		strSql += " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & vbCrLf
		strSql += " FROM TSC_Journal " & vbCrLf
		strSql += " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & vbCrLf
		' Only lines with no Bfm_Id and no matching TSC_JournalCreance row are counted; the LEFT
		' JOIN leaves JournalCreance_Id NULL for such lines. Each counted line must also belong to
		' a host.
		strSql += " WHERE Bfm_Id IS Null " & vbCrLf
		strSql += " AND JournalCreance_Id IS Null " & vbCrLf
		strSql += " AND Hote_Id IS NOT Null " & vbCrLf
		' Appending ' 23:59:59' to DateJour and casting to timestamp puts the cutoff at the last
		' second of that day, so actions recorded during DateJour are included.
		strSql += " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & vbCrLf
		' This is the only get_importwhere call in the function that passes a sixth argument,
		' False.
		strSql += " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & vbCrLf
		strSql += " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & vbCrLf
		strSql += " " & vbCrLf
		strSql += " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & vbCrLf
		strSql += " " & vbCrLf
		strSql += " ) AS HoteCompteEpure " & vbCrLf
		strSql += " " & vbCrLf
		' Grouping by host and account merges a pair's snapshot row and journal row into one. The
		' local table therefore receives at most one balance per host and account.
		strSql += " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & vbCrLf
		strSql += " " & vbCrLf
		' This definition list follows the outer SELECT's five columns, and SELECT * inserts them
		' by position into the local TSC_HoteCompte.
		strSql += " AS Table1(" & vbCrLf
		strSql += " compte_id numeric," & vbCrLf
		strSql += " hote_id numeric," & vbCrLf
		strSql += " hotecompte_solde int8," & vbCrLf
		strSql += " hotecompte_date date," & vbCrLf
		strSql += " periode_id numeric" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSC_HoteTarif" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
		strSql += " FROM TSC_HoteTarif" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " tarif_id numeric," & vbCrLf
		strSql += " hote_id numeric" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSC_HoteMajoration" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
		strSql += " FROM TSC_HoteMajoration" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " majoration_id numeric," & vbCrLf
		strSql += " hote_id numeric" & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " INSERT INTO TSF_CarteRemplace" & vbCrLf
		strSql += " SELECT *" & vbCrLf
		strSql += " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
		strSql += " FROM TSF_CarteRemplace" & vbCrLf
		strSql += " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
		strSql += " AS Table1(" & vbCrLf
		strSql += " carteremplace_id numeric, " & vbCrLf
		strSql += " hote_id numeric, " & vbCrLf
		strSql += " carteremplace_carte int4, " & vbCrLf
		strSql += " carteremplace_datedistrib timestamp, " & vbCrLf
		strSql += " carteremplace_datedebut date, " & vbCrLf
		strSql += " carteremplace_datefin date, " & vbCrLf
		strSql += " carteremplace_emploi int2, " & vbCrLf
		strSql += " carteremplace_anomalie int4, " & vbCrLf
		strSql += " carteremplace_remarque varchar(50)," & vbCrLf
		strSql += " carteremplace_utiliseappli smallint " & vbCrLf
		strSql += " );" & vbCrLf
		strSql += " RETURN;" & vbCrLf
		strSql += " END;$BODY$" & vbCrLf
		strSql += " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
		strSql += " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
		' Both import functions use CREATE OR REPLACE, so this step does not depend on whether
		' they already exist, as long as the argument and return types stay the same.
		If BDD.ExecuteCommand(strSql, False) = False Then Return False

		' Création d'une table d'évenements Web
		strSql = "CREATE TABLE tsf_eventservice" & vbCrLf
		' The new table records online payment events. Only the id, the synchronisation time and
		' the paiementok flag are NOT NULL; the flag defaults to false and eventservice_id is the
		' primary key.
		strSql += "(" & vbCrLf
		strSql += "eventservice_id numeric NOT NULL," & vbCrLf
		strSql += "eventservice_dateheure_synchro timestamp without time zone NOT NULL," & vbCrLf
		strSql += "hote_id numeric," & vbCrLf
		strSql += "eventservice_montant integer," & vbCrLf
		strSql += "appli_id smallint," & vbCrLf
		strSql += "eventservice_detail character varying(100)," & vbCrLf
		strSql += "transaction_id character varying(40)," & vbCrLf
		strSql += "eventservice_dateheure_paiement timestamp without time zone," & vbCrLf
		strSql += "paiement_id numeric," & vbCrLf
		strSql += "eventservice_paiementok boolean NOT NULL DEFAULT false," & vbCrLf
		strSql += "CONSTRAINT pk_eventservice_id PRIMARY KEY (eventservice_id)" & vbCrLf
		strSql += ")" & vbCrLf
		strSql += "WITHOUT OIDS;" & vbCrLf
		strSql += "ALTER TABLE tsf_eventservice OWNER TO postgres;" & vbCrLf
		strSql += "COMMENT ON TABLE tsf_eventservice IS 'Evénements des transactions web';" & vbCrLf
		' CREATE TABLE without IF NOT EXISTS fails if tsf_eventservice is already present, which
		' ends the upgrade here with False.
		If BDD.ExecuteCommand(strSql, False) = False Then Return False

		' Insertion de valeurs par défaut
		strSql = "INSERT INTO TSC_Compte"
		' The online-payment account uses the fixed id -2, so the other rows in this batch can
		' reference it without reading a generated key. It is created blocked (Compte_Bloque True)
		' and tied to no application (Appli_id null).
		strSql += " (Compte_Id, Compte_Cpt_Affect, Compte_Lib, Compte_Bloque, Appli_id) "
		strSql += " VALUES "
		strSql += " (-2, '51150', 'Paiement en ligne', True, null);" & vbCrLf
		' The account is linked to each establishment present in TSF_Etab when this runs;
		' establishments added later get no link from this statement.
		strSql += " INSERT INTO TSC_CompteEtab (SELECT -2, Etab_Id FROM TSF_Etab);" & vbCrLf
		' Payment method -2 points at account -2, so the account row comes first in the same
		' batch.
		strSql += "INSERT INTO TSC_MoyPaiement "
		strSql += " (MoyPaiement_Id, MoyPaiement_Lib, MoyPaiement_Abreviation, Compte_Id ) "
		strSql += " VALUES "
		strSql += " (-2, 'Paiement en ligne', 'Web', -2);" & vbCrLf
		' The seed batch goes through ExecuteInsert rather than ExecuteCommand. As with every
		' step, a False result stops the upgrade before the version is written.
		If BDD.ExecuteInsert(strSql, False) = False Then Return False

		' Mises à jour
		strSql = "UPDATE TSF_HoteInfos "
		strSql += " SET HoteInfos_AutoriseService = False;" & vbCrLf
		' This repeats, through ExecuteUpdate, the reset of HoteInfos_AutoriseService from the
		' second schema batch, leaving every host not authorised for online payment.
		If BDD.ExecuteUpdate(strSql, False) = False Then Return False

		' Mise à jour des fonctions partagées
		strSql = "DROP FUNCTION getvalidepwd();" & vbCrLf
		strSql += " CREATE OR REPLACE FUNCTION getvalidepwd()" & vbCrLf
		strSql += " RETURNS character varying AS" & vbCrLf
		strSql += " $BODY$DECLARE" & vbCrLf
		strSql += " BEGIN" & vbCrLf
		strSql += " -- Fonction qui renvoi un mot de passe non répertorié dans la base sur 5 caractères" & vbCrLf
		' The wrapper keeps the old call shape by delegating to the two-argument version with
		' length 5 and field Hote_Pwd. plpgsql resolves this call only when the wrapper runs, so
		' the wrapper can be created before its target in the same script.
		strSql += " RETURN getvalidepwd(5,'Hote_Pwd');" & vbCrLf
		strSql += " END;$BODY$" & vbCrLf
		strSql += " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
		strSql += " ALTER FUNCTION getvalidepwd() OWNER TO postgres;" & vbCrLf & vbCrLf
		' The parameter names are quoted identifiers containing spaces and accents. The body reads
		' them only through the ALIAS lines for $1 and $2.
		strSql += " CREATE OR REPLACE FUNCTION getvalidepwd(""Longueur du mot de passe renvoyé"" integer, ""Champ à comparer pour vérifier si existant""  text)" & vbCrLf
		strSql += " RETURNS character varying AS" & vbCrLf
		strSql += " $BODY$DECLARE" & vbCrLf
		strSql += " iNumAleatoire integer;" & vbCrLf
		strSql += " sPassWord varchar := '';" & vbCrLf
		strSql += " Result varchar;" & vbCrLf
		strSql += " i integer;" & vbCrLf
		strSql += " sChar char;" & vbCrLf
		' The alphabet holds 26 lowercase letters and 10 digits, 36 characters in all, and each
		' character of the result comes from it.
		strSql += " sChaine varchar := 'abcdefghijklmnopqrstuvwxyz0123456789';" & vbCrLf
		strSql += " _nbChar ALIAS FOR $1;" & vbCrLf
		strSql += " _fieldName ALIAS FOR $2;" & vbCrLf
		strSql += " BEGIN" & vbCrLf
		strSql += " -- Fonction qui renvoi un mot de passe non répertorié dans la base sur n caractères sur le champ demandé" & vbCrLf
		strSql += " LOOP" & vbCrLf
		' The inner loop appends exactly _nbChar characters. With zero or a negative length it
		' does not run, and the candidate stays empty.
		strSql += " FOR i IN 1.._nbChar LOOP" & vbCrLf
		strSql += " -- Nombre aléatoire sur la position du caractère" & vbCrLf
		' random() lies in [0,1), so 1 + trunc(random() * 36) gives a position from 1 to 36. For
		' example, random() = 0.5 gives 1 + 18 = 19, which picks 's'.
		strSql += " SELECT 1 + trunc(random() * length(sChaine)) into iNumAleatoire;" & vbCrLf
		strSql += " SELECT Substring(sChaine, iNumAleatoire, 1) into sChar;" & vbCrLf
		strSql += " sPassWord := sPassWord || sChar;" & vbCrLf
		strSql += " END LOOP;" & vbCrLf & vbCrLf
		' The field name is compared case-insensitively. For Hote_Pwd the candidate is looked up
		' in TSF_Hote, and SELECT INTO sets Result to NULL when no row matches.
		strSql += "    IF UPPER(_fieldName) = UPPER('Hote_Pwd') THEN " & vbCrLf
		strSql += " --Test si le mot de passe n'est pas déjà attribué" & vbCrLf
		strSql += " SELECT Hote_Pwd INTO Result FROM TSF_Hote WHERE Hote_Pwd = sPassWord; " & vbCrLf
		' The two TSF_HoteInfos field names take this branch and set Result through a lookup on
		' that table.
		strSql += "    ELSIF UPPER(_fieldName) = UPPER('HoteInfos_PwdService') OR UPPER(_fieldName) = UPPER('HoteInfos_LoginService')  THEN " & vbCrLf
		strSql += " --Test si le mot de passe n'est pas déjà attribué" & vbCrLf
		strSql += " SELECT _fieldName INTO Result FROM TSF_HoteInfos WHERE _fieldName = sPassWord; " & vbCrLf
		strSql += "    ELSE " & vbCrLf
		' Any other field name makes the function return an empty string at once, without
		' generating a value.
		strSql += " sPassWord := '';" & vbCrLf
		strSql += " EXIT;" & vbCrLf
		strSql += "   END IF;" & vbCrLf & vbCrLf
		strSql += " --Sortie si mot de passe non attribué  " & vbCrLf
		' The outer loop ends at the first candidate that is not found.
		strSql += " EXIT WHEN Result IS NULL;" & vbCrLf
		' After a collision the candidate is cleared, so the next pass builds a fresh value of
		' _nbChar characters instead of extending the rejected one.
		strSql += " sPassWord := '';" & vbCrLf
		strSql += " END LOOP;" & vbCrLf
		strSql += " RETURN sPassWord;" & vbCrLf
		strSql += " END;$BODY$" & vbCrLf
		strSql += " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
		strSql += " ALTER FUNCTION getvalidepwd(integer, text) OWNER TO postgres;" & vbCrLf
		strSql += " COMMENT ON FUNCTION getvalidepwd(integer, text) IS 'Renvoi un mot de passe de n caractères';" & vbCrLf
		If BDD.ExecuteCommand(strSql, False) = False Then Return False

		' Update version courante
		strSql = "UPDATE ZZZ_Parametre "
		strSql += " SET "
		' The version is stored as the text '43' in the VersionBDD row of ZZZ_Parametre. It is
		' written as the last statement before the commit, so it is committed only together with
		' everything above.
		strSql += vbTab & "Parametre_Valeur = '43' "
		strSql += "WHERE Parametre_Nom = 'VersionBDD' "
		If BDD.ExecuteUpdate(strSql, False) = False Then Return False

		' The commit is reached only when every batch returned True, and a failing commit is also
		' reported as False.
		If BDD.CommitTransaction = False Then Return False
		' The connection opened at the start is closed only on this success path.
		If BDD.Close = False Then Return False

		' True tells the caller that all version 43 changes were committed.
		Return True

	End Function

#End Region

End Class
