' Upgrades the application's PostgreSQL schema by one version inside a single transaction on
' Variables.BDD, and reports success as a Boolean. It installs or replaces three import functions:
' importtables1, importtables3 and importtables4. Each one pulls rows from another database
' through dblink into local tables of the same name. The method also creates and fills the
' tsc_compteetab link table, adds columns to zzz_pc and tsf_hoteinfos, and installs getvalidepwd.
' Every step must succeed in the order written. The first failure returns False before the
' VersionBDD marker is written and before the commit runs.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Diagnostics.Debug
Imports VELRELIA.Data
Imports VELRELIA.Log
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Ressources
Imports VELRELIA.Environnement
Imports VELRELIA.Message
Imports VELRELIA.Config
Imports VELRELIA.Protocole
Imports System.Security.Cryptography

Partial Public Class DataBase

#Region "Upgrade BDD"

#Region "V3.3"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Upgrade de la BDD 3.2 vers la version 3.3
    ''' </summary>
    ''' <returns>True si l'Opération ce correctement déroulée, false sinon</returns>
    ''' -----------------------------------------------------------------------------
    Private Shared Function UpgradeV33() As Boolean
        ' The connection must open before anything else; every later call goes through the same
        ' Variables.BDD object.
        If Variables.BDD.Open = False Then
            Return False
        End If
        ' Every statement from here to CommitTransaction runs in this one transaction, so the
        ' version marker can only be committed together with the schema changes before it.
        If Variables.BDD.BeginTransaction(False) = False Then
            Return False
        End If
        ' SQL is one reused buffer. Each block starts with a plain assignment, which drops the
        ' previous block, then grows with &=. Each block is sent in a single ExecuteCommand call.
        Dim SQL As String
        ' importtables1 takes two varchar arguments: the dblink connection string ($1, aliased
        ' Connect) and a school-year label ($2, aliased Annee). Chr(34) writes the type name as a
        ' double-quoted identifier. CREATE OR REPLACE lets this step run again over an existing
        ' definition with the same signature.
        SQL = "CREATE OR REPLACE FUNCTION importtables1( " & Chr(34) & "varchar" & Chr(34) & ",  " & Chr(34) & "varchar" & Chr(34) & ") RETURNS void AS" & vbCrLf
        ' The body is dollar-quoted with $BODY$, so the single quotes around each remote query
        ' need no escaping at this level. Quotes inside those remote query literals are still
        ' doubled ('').
        SQL &= "$BODY$DECLARE" & vbCrLf
        SQL &= "Connect ALIAS FOR $1;" & vbCrLf
        SQL &= "Annee ALIAS FOR $2;" & vbCrLf
        SQL &= "BEGIN" & vbCrLf
        SQL &= "-- Récupération des données de configuration globale" & vbCrLf
        ' INSERT ... SELECT * fills the local table by position. The column definition list below
        ' must therefore list the local table's columns in their real order and with compatible
        ' types.
        SQL &= "INSERT INTO ZZZ_CarteSpecial" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        ' dblink returns untyped records, so PostgreSQL requires the AS Table1(...) definition
        ' list. The remote SELECT * must return exactly as many columns as that list declares, or
        ' the call fails at run time.
        SQL &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  cartespecial_carte int4," & vbCrLf
        SQL &= "  cartespecial_proprietaire varchar(50)," & vbCrLf
        SQL &= "  cartespecial_note varchar(150)," & vbCrLf
        SQL &= "  cartespecial_mnt_debit int4," & vbCrLf
        SQL &= "  cartespecial_fonction int2," & vbCrLf
        SQL &= "  cartespecial_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf
        ' ZZZ_Config is copied whole. Its 28 declared columns, from config_monnaie to
        ' config_elecom2_lib, must match the local ZZZ_Config layout column for column.
        SQL &= "INSERT INTO ZZZ_Config" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  config_monnaie char(5)," & vbCrLf
        SQL &= "  config_nb_semaine int2," & vbCrLf
        SQL &= "  config_semaine_actuel int2," & vbCrLf
        SQL &= "  config_caution_use bool," & vbCrLf
        SQL &= "  config_langues varchar(10)," & vbCrLf
        SQL &= "  config_lect_secours varchar(10)," & vbCrLf
        SQL &= "  config_pcref_time varchar(50)," & vbCrLf
        SQL &= "  config_prioritaire_use bool," & vbCrLf
        SQL &= "  config_porte_ouverte int2," & vbCrLf
        SQL &= "  config_semaine_changement int2," & vbCrLf
        SQL &= "  config_pdj_debut time," & vbCrLf
        SQL &= "  config_pdj_fin time," & vbCrLf
        SQL &= "  config_pdj_use bool," & vbCrLf
        SQL &= "  config_dej_debut time," & vbCrLf
        SQL &= "  config_dej_fin time," & vbCrLf
        SQL &= "  config_dej_use bool," & vbCrLf
        SQL &= "  config_din_debut time," & vbCrLf
        SQL &= "  config_din_fin time," & vbCrLf
        SQL &= "  config_din_use bool," & vbCrLf
        SQL &= "  config_coll_debut time," & vbCrLf
        SQL &= "  config_coll_fin time," & vbCrLf
        SQL &= "  config_coll_use bool," & vbCrLf
        SQL &= "  config_gout_debut time," & vbCrLf
        SQL &= "  config_gout_fin time," & vbCrLf
        SQL &= "  config_gout_use bool," & vbCrLf
        SQL &= "  config_id int2," & vbCrLf
        SQL &= "  config_extra_use bool," & vbCrLf
        SQL &= "  config_elecom2_lib varchar(15)" & vbCrLf
        SQL &= ");" & vbCrLf

        ' The remaining configuration and reference tables up to TSC_AnneeCivile are copied in
        ' full, with no filter. Rows already present locally are not replaced; they are simply
        ' inserted again, subject to the local constraints.
        SQL &= "INSERT INTO ZZZ_Parametre" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  parametre_nom varchar(25)," & vbCrLf
        SQL &= "  parametre_valeur varchar(50)" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO ZZZ_Passerelle" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  passerelle_id numeric," & vbCrLf
        SQL &= "  passerelle_nom char(30)," & vbCrLf
        SQL &= "  passerelle_chemin_appli char(100)," & vbCrLf
        SQL &= "  passerelle_chemin_echg char(100)" & vbCrLf
        SQL &= ");" & vbCrLf

        ' ZZZ_ServeurId and ZZZ_ServeurValeur carry a name and a numeric next value each. Copying
        ' them brings the remote counters' current values across as they stand.
        SQL &= "INSERT INTO ZZZ_ServeurId" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  serveurid_nom_table varchar(50)," & vbCrLf
        SQL &= "  serveurid_prochain_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO ZZZ_ServeurValeur" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  serveurvaleur_nom_valeur varchar(50)," & vbCrLf
        SQL &= "  serveurvaleur_prochaine_valeur numeric" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSF_Appli" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_Appli')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  appli_id numeric," & vbCrLf
        SQL &= "  appli_lib varchar(20)," & vbCrLf
        SQL &= "  appli_azip char(10)," & vbCrLf
        SQL &= "  appli_nb_bornes_used int2" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSF_Niveau" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  niveau_id numeric," & vbCrLf
        SQL &= "  niveau_lib varchar(10)," & vbCrLf
        SQL &= "  categorie_id char(1)" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSF_Regime" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_Regime')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  regime_id numeric," & vbCrLf
        SQL &= "  regime_lib varchar(30)," & vbCrLf
        SQL &= "  regime_num int4" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSF_GroupeUser" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  groupeuser_id numeric," & vbCrLf
        SQL &= "  groupeuser_lib varchar(50)" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSF_DroitGroupe" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  droitgroupe_id numeric," & vbCrLf
        SQL &= "  groupeuser_id numeric," & vbCrLf
        SQL &= "  droitgroupe_droit_soft int4," & vbCrLf
        SQL &= "  droitgroupe_type_acces int2," & vbCrLf
        SQL &= "  droitgroupe_particularite varchar(20)" & vbCrLf
        SQL &= ");" & vbCrLf

        ' TSF_User rows come across with their user_pwd column as stored on the remote side.
        SQL &= "INSERT INTO TSF_User" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_User')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  user_id numeric," & vbCrLf
        SQL &= "  user_nom varchar(20)," & vbCrLf
        SQL &= "  user_pwd varchar(15)" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSF_UsersInGroupe" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  groupeuser_id numeric," & vbCrLf
        SQL &= "  user_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSC_AnneeSco" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  anneesco_id numeric," & vbCrLf
        SQL &= "  anneesco_annee_sco char(11)" & vbCrLf
        SQL &= ");" & vbCrLf

        ' TSF_Vacances is the only table in importtables1 that is filtered. It keeps the holidays
        ' whose TSC_AnneeSco row has the label passed as Annee.
        SQL &= "INSERT INTO TSF_Vacances" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT TSF_Vacances.* " & vbCrLf
        SQL &= "	FROM TSF_Vacances" & vbCrLf
        SQL &= "		INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id" & vbCrLf
        ' The sequence ''' || Annee || ''' closes the remote query literal with an embedded quote,
        ' appends Annee, then reopens it with another quote. For example, Annee = ABC makes the
        ' remote text end with AnneeSco_Annee_Sco = 'ABC'.
        SQL &= "	WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  vacances_id numeric," & vbCrLf
        SQL &= "  anneesco_id numeric," & vbCrLf
        SQL &= "  vacances_debut date," & vbCrLf
        SQL &= "  vacances_lib varchar(30)," & vbCrLf
        SQL &= "  vacances_vac_fixe bool," & vbCrLf
        SQL &= "  vacances_ferie bool" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSC_AnneeCivile" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_AnneeCivile')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  anneecivile_id numeric," & vbCrLf
        SQL &= "  anneecivile_lib varchar(50)" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSC_Periode" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Periode')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  periode_id numeric," & vbCrLf
        SQL &= "  anneesco_id numeric," & vbCrLf
        SQL &= "  anneecivile_id numeric," & vbCrLf
        SQL &= "  periode_lib varchar(30)," & vbCrLf
        SQL &= "  periode_num_trim int2," & vbCrLf
        SQL &= "  periode_nbr_jours int2," & vbCrLf
        SQL &= "  appli_id numeric," & vbCrLf
        SQL &= "  periode_debut timestamp," & vbCrLf
        SQL &= "  periode_fin timestamp" & vbCrLf
        SQL &= ");" & vbCrLf
        ' The function returns void, so a caller learns of a failure only through a raised error.
        SQL &= "RETURN;" & vbCrLf

        SQL &= "END;" & "$BODY$" & vbCrLf
        SQL &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf

        ' Installing the function does not run it. The tables are only filled when a caller later
        ' invokes importtables1 with a connection string.
        If Variables.BDD.ExecuteCommand(SQL, False) = False Then
            Return False
        End If

        ' tsc_compteetab links accounts to establishments. Its primary key (compte_id, etab_id)
        ' allows each pair only once.
        SQL = "  CREATE TABLE tsc_compteetab (" & vbCrLf
        SQL &= "	  compte_id numeric NOT NULL, " & vbCrLf
        SQL &= "	  etab_id numeric NOT NULL, " & vbCrLf
        SQL &= "   CONSTRAINT pk_tsc_compteetab PRIMARY KEY (compte_id, etab_id)," & vbCrLf
        SQL &= "   CONSTRAINT fk_tsc_compteetab_tsc_compte FOREIGN KEY (compte_id)"
        SQL &= "     REFERENCES tsc_compte (compte_id) MATCH SIMPLE"
        ' Deleting or renumbering an account cascades to its links here.
        SQL &= "     ON UPDATE CASCADE ON DELETE CASCADE," & vbCrLf
        SQL &= "   CONSTRAINT fk_tsc_compteetab_tsf_etab FOREIGN KEY (etab_id)"
        SQL &= "     REFERENCES tsf_etab (etab_id) MATCH SIMPLE"
        ' Renumbering an establishment cascades here, but deleting one is refused while any link
        ' row still references it.
        SQL &= "     ON UPDATE CASCADE ON DELETE RESTRICT" & vbCrLf
        ' The table is created WITH OIDS and handed to the postgres role, as the later functions
        ' are.
        SQL &= " ) WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE tsc_compteetab OWNER TO postgres;" & vbCrLf
        ' Two single-column btree indexes cover lookups by each foreign key on its own. A unique
        ' index repeats the primary-key pair.
        SQL &= " CREATE INDEX tsc_compteetab_fk ON tsc_compteetab Using btree (compte_id);" & vbCrLf
        SQL &= " CREATE INDEX tsc_compteetab_fk2 ON tsc_compteetab Using btree (etab_id);" & vbCrLf
        SQL &= " CREATE UNIQUE INDEX tsc_compteetab_pk ON tsc_compteetab Using btree (compte_id, etab_id);" & vbCrLf
        If Variables.BDD.ExecuteCommand(SQL, False) = False Then
            Return False
        End If

        ' This fills the new table with the cartesian product of every account and every
        ' establishment. For example, 3 TSC_Compte rows and 2 TSF_Etab rows give 6 links. It has
        ' to run after the CREATE TABLE above in the same transaction; with no accounts or no
        ' establishments it inserts nothing.
        SQL = "  INSERT INTO TSC_CompteEtab "
        SQL &= " SELECT TSC_Compte.Compte_Id, TSF_Etab.Etab_Id "
        SQL &= " FROM TSC_Compte, TSF_Etab;"
        ' The insert goes through ExecuteInsert instead of ExecuteCommand. A failure ends the
        ' upgrade like any other step.
        If Variables.BDD.ExecuteInsert(SQL, False) = False Then
            Return False
        End If

        ' zzz_pc gains three nullable columns: pc_kiosk, pc_ipaddress (up to 40 characters) and
        ' pc_macaddress (up to 17 characters). Existing rows get NULL in each. SET STORAGE fixes
        ' each column's storage strategy: PLAIN for the boolean, EXTENDED for the two varchars.
        SQL = "ALTER TABLE zzz_pc ADD COLUMN pc_kiosk boolean;" & vbCrLf
        SQL &= " ALTER TABLE zzz_pc ALTER COLUMN pc_kiosk SET STORAGE PLAIN;" & vbCrLf
        SQL &= " ALTER TABLE zzz_pc ADD COLUMN pc_ipaddress character varying(40);" & vbCrLf
        SQL &= " ALTER TABLE zzz_pc ALTER COLUMN pc_ipaddress SET STORAGE EXTENDED;" & vbCrLf
        SQL &= " ALTER TABLE zzz_pc ADD COLUMN pc_macaddress character varying(17);" & vbCrLf
        SQL &= " ALTER TABLE zzz_pc ALTER COLUMN pc_macaddress SET STORAGE EXTENDED;" & vbCrLf
        If Variables.BDD.ExecuteCommand(SQL, False) = False Then
            Return False
        End If

        ' hoteinfos_numelv is appended as the last column of tsf_hoteinfos. importtables3 below
        ' declares it last in its TSF_HoteInfos column list, so the positional SELECT * insert
        ' only lines up once this column exists locally.
        SQL = " ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_numelv numeric;" & vbCrLf
        SQL &= " ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_numelv SET STORAGE MAIN;" & vbCrLf
        ' The column comment is stored in the database catalog and can be read with the table
        ' definition.
        SQL &= " COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_numelv IS 'Indentifiant LorbeVo_V2';" & vbCrLf
        If Variables.BDD.ExecuteCommand(SQL, False) = False Then
            Return False
        End If

        ' importtables3 takes seven varchar arguments. They are the connection string, a reference
        ' day (DateJour), a date range (DateDebut, DateFin) and three switches passed straight on
        ' to get_importwhere: AppliUsed, CptAffectUsed and AvecAide. The ALTER FUNCTION at the end
        ' repeats this exact signature.
        SQL = "CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)"
        SQL &= " RETURNS void AS" & vbCrLf
        SQL &= " $BODY$DECLARE" & vbCrLf
        SQL &= " Connect ALIAS FOR $1;" & vbCrLf
        SQL &= " DateJour ALIAS FOR $2;" & vbCrLf
        SQL &= " DateDebut ALIAS FOR $3;" & vbCrLf
        SQL &= " DateFin ALIAS FOR $4;" & vbCrLf
        SQL &= " AppliUsed ALIAS FOR $5;" & vbCrLf
        SQL &= " CptAffectUsed ALIAS FOR $6;" & vbCrLf
        SQL &= " AvecAide ALIAS FOR $7;" & vbCrLf
        SQL &= " BEGIN " & vbCrLf
        SQL &= " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
        ' RTD_Config and RTD_Grille are copied whole. Each grille column is declared char(168),
        ' and the remote columns must match that type.
        SQL &= " INSERT INTO RTD_Config" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " config_id numeric," & vbCrLf
        SQL &= " config_message_prof varchar(100)," & vbCrLf
        SQL &= " config_message_tut varchar(100)," & vbCrLf
        SQL &= " config_message_sms varchar(120)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO RTD_Grille" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " grille_id numeric," & vbCrLf
        SQL &= " grille_lun char(168)," & vbCrLf
        SQL &= " grille_mar char(168)," & vbCrLf
        SQL &= " grille_mer char(168)," & vbCrLf
        SQL &= " grille_jeu char(168)," & vbCrLf
        SQL &= " grille_ven char(168)," & vbCrLf
        SQL &= " grille_sam char(168)," & vbCrLf
        SQL &= " grille_dim char(168)," & vbCrLf
        SQL &= " grille_lib varchar(20)" & vbCrLf
        SQL &= " );" & vbCrLf
        ' Every TSF_JetDistrib row is copied, but only those TSF_Jet rows whose Jet_Brule and
        ' Jet_Purge are both NULL.
        SQL &= " INSERT INTO TSF_JetDistrib" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " jetdistrib_id numeric," & vbCrLf
        SQL &= " jetdistrib_lib varchar(20)," & vbCrLf
        SQL &= " etab_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Jet" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        SQL &= " FROM TSF_Jet" & vbCrLf
        SQL &= " WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
        SQL &= " AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " jet_id numeric," & vbCrLf
        SQL &= " jetdistrib_id numeric," & vbCrLf
        SQL &= " jet_cj int8," & vbCrLf
        SQL &= " tarif_id numeric," & vbCrLf
        SQL &= " jet_active timestamp," & vbCrLf
        SQL &= " jet_brule timestamp," & vbCrLf
        SQL &= " jet_purge timestamp," & vbCrLf
        SQL &= " jet_utilisateur varchar(80)," & vbCrLf
        SQL &= " jet_memo varchar(250)" & vbCrLf
        SQL &= " );" & vbCrLf
        ' Only divisions with Division_Sortante = False are imported. The literal False sits
        ' inside the remote query text, so the remote server evaluates it.
        SQL &= " INSERT INTO TSF_Division" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        SQL &= " FROM TSF_Division" & vbCrLf
        SQL &= " WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " division_id numeric," & vbCrLf
        SQL &= " etab_id numeric," & vbCrLf
        SQL &= " niveau_id numeric," & vbCrLf
        SQL &= " grille_id numeric," & vbCrLf
        SQL &= " division_divcod varchar(50)," & vbCrLf
        SQL &= " division_lib varchar(20)," & vbCrLf
        SQL &= " division_sortante bool" & vbCrLf
        SQL &= " );" & vbCrLf

        ' From here on, most WHERE clauses are built by calling get_importwhere in the local
        ' database while the remote query string is assembled. Its text result is spliced in
        ' between ' || and || ', so the function must exist locally and must return a valid SQL
        ' condition for the named table.
        SQL &= " INSERT INTO TSF_HoteInfos" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
        SQL &= " FROM TSF_HoteInfos" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hoteinfos_id numeric," & vbCrLf
        SQL &= " hoteinfos_tel_dom varchar(20)," & vbCrLf
        SQL &= " hoteinfos_tel_bur varchar(20)," & vbCrLf
        SQL &= " hoteinfos_erenom varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erepre varchar(30)," & vbCrLf
        SQL &= " hoteinfos_ereadr1 varchar(30)," & vbCrLf
        SQL &= " hoteinfos_ereadr2 varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erelcom varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erecld char(6)," & vbCrLf
        SQL &= " hoteinfos_elenoet char(5)," & vbCrLf
        SQL &= " hoteinfos_ereno char(5)," & vbCrLf
        SQL &= " hoteinfos_mail1 varchar(50)," & vbCrLf
        SQL &= " hoteinfos_mail2 varchar(50)," & vbCrLf
        SQL &= " hoteinfos_web varchar(50)," & vbCrLf
        SQL &= " hoteinfos_identifiant varchar(15)," & vbCrLf
        SQL &= " hoteinfos_annexe varchar(20)," & vbCrLf
        SQL &= " hoteinfos_gsm varchar(14)," & vbCrLf
        SQL &= " hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
        SQL &= " hoteinfos_corres_debut date," & vbCrLf
        SQL &= " hoteinfos_corres_fin date," & vbCrLf
        SQL &= " hoteinfos_redoublant bool," & vbCrLf
        SQL &= " hoteinfos_tag1 varchar(50)," & vbCrLf
        SQL &= " hoteinfos_tag2 varchar(50)," & vbCrLf
        SQL &= " hoteinfos_lastmodif date," & vbCrLf
        SQL &= " hoteinfos_bookmark1 bool," & vbCrLf
        SQL &= " hoteinfos_bookmark2 bool," & vbCrLf
        SQL &= " hoteinfos_bookmark3 bool," & vbCrLf
        SQL &= " hoteinfos_creation date," & vbCrLf
        SQL &= " hoteinfos_immatriculation varchar(25)," & vbCrLf
        SQL &= " hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
        SQL &= " hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
        SQL &= " hoteinfos_erenom_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erepre_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erecld_bis char(6)," & vbCrLf
        SQL &= " hoteinfos_erelcom_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_mail2_bis varchar(50)," & vbCrLf
        SQL &= " hoteinfos_gsm_tuteur_bis varchar(15)," & vbCrLf
        SQL &= " hoteinfos_ine char(11)," & vbCrLf
        ' hoteinfos_numelv closes the list, matching the column added by the ALTER TABLE step
        ' earlier in this upgrade.
        SQL &= " hoteinfos_numelv numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        ' TSF_Hote is filtered through get_importwhere with the same arguments. This keeps the
        ' imported hosts consistent with the filter used for their TSF_HoteInfos rows.
        SQL &= " INSERT INTO TSF_Hote" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
        SQL &= " FROM TSF_Hote" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " regime_id numeric," & vbCrLf
        SQL &= " division_id numeric," & vbCrLf
        SQL &= " etab_id numeric," & vbCrLf
        SQL &= " hoteinfos_id numeric," & vbCrLf
        SQL &= " hote_elecom int2," & vbCrLf
        SQL &= " hote_elenom varchar(25)," & vbCrLf
        SQL &= " hote_elepre varchar(25)," & vbCrLf
        SQL &= " hote_carte int4," & vbCrLf
        SQL &= " hote_carte2 varchar(20)," & vbCrLf
        SQL &= " hote_mode int2," & vbCrLf
        SQL &= " hote_carte_pass bool," & vbCrLf
        SQL &= " hote_elesexe char(1)," & vbCrLf
        SQL &= " hote_photo varchar(100)," & vbCrLf
        SQL &= " hote_cas_particulier bool," & vbCrLf
        SQL &= " hote_naissance date," & vbCrLf
        SQL &= " hote_fiche_bloque bool," & vbCrLf
        SQL &= " hote_supprime bool," & vbCrLf
        SQL &= " hote_cache bool," & vbCrLf
        SQL &= " hote_carte_codee int4," & vbCrLf
        SQL &= " hote_date_sortie date," & vbCrLf
        SQL &= " hote_carte_expiration date," & vbCrLf
        SQL &= " hote_pwd varchar(10)," & vbCrLf
        SQL &= " hote_carte3 varchar(20)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_HoteMemo" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
        SQL &= " FROM TSF_HoteMemo" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hotememo_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " hotememo_memo1 text," & vbCrLf
        SQL &= " hotememo_memo2 text, " & vbCrLf
        SQL &= " hotememo_memo3 text " & vbCrLf
        SQL &= " );" & vbCrLf

        ' Messages are imported only if their display end is on or after DateJour, or they have no
        ' end date. The get_importwhere condition must also hold.
        SQL &= " INSERT INTO TSF_Message" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
        SQL &= " FROM TSF_Message" & vbCrLf
        SQL &= " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
        SQL &= " OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
        SQL &= " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " message_id numeric," & vbCrLf
        SQL &= " message_lib varchar(60)," & vbCrLf
        SQL &= " message_aff_debut date," & vbCrLf
        SQL &= " message_aff_fin date," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_PlanningPresence" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
        SQL &= " FROM TSF_PlanningPresence" & vbCrLf
        ' The planning range is inclusive at both ends: PlanningPresence_Date between DateDebut
        ' and DateFin. DateJour is used only inside get_importwhere here.
        SQL &= " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
        SQL &= " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
        SQL &= " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " planningpresence_id numeric," & vbCrLf
        SQL &= " planningpresence_date date," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf

        'Groupe
        SQL &= " INSERT INTO TSF_Groupe" & vbCrLf
        ' TSF_Groupe is copied in full. Only the host-to-group links in TSF_GroupeHote pass
        ' through the get_importwhere filter.
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " groupe_lib varchar(20)," & vbCrLf
        SQL &= " groupe_note varchar(50)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_GroupeHote" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
        SQL &= " FROM TSF_GroupeHote" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_HoteProfil" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
        SQL &= " FROM TSF_HoteProfil" & vbCrLf
        ' The join to TSF_Hote puts host columns in scope for the spliced condition. SELECT
        ' TSF_HoteProfil.* still returns only the profile columns that the definition list
        ' declares.
        SQL &= " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hoteprofil_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " hoteprofil_pass_max_passages int2," & vbCrLf
        SQL &= " hoteprofil_pass_self_valid date," & vbCrLf
        SQL &= " hoteprofil_pass_self_repas int2," & vbCrLf
        SQL &= " hoteprofil_pass_acces_valid date," & vbCrLf
        SQL &= " hoteprofil_reserve int2," & vbCrLf
        SQL &= " hoteprofil_self int2," & vbCrLf
        SQL &= " hoteprofil_general int2," & vbCrLf
        SQL &= " hoteprofil_acces int2," & vbCrLf
        SQL &= " hoteprofil_cafeteria int2," & vbCrLf
        SQL &= " hoteprofil_forfait_module int2," & vbCrLf
        SQL &= " config_id numeric," & vbCrLf
        SQL &= " hoteprofil_photocopie int2," & vbCrLf
        SQL &= " hoteprofil_photocopie_mntnegatif integer," & vbCrLf
        SQL &= " hoteprofil_photocopie_debut date," & vbCrLf
        SQL &= " hoteprofil_photocopie_fin date" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Opposition" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
        SQL &= " FROM TSF_Opposition" & vbCrLf
        ' An opposition is kept while its end date is on or after DateJour or is NULL. This
        ' matches the rule used for messages and for aid in importtables4.
        SQL &= " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
        SQL &= " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " opposition_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " appli_id numeric," & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " opposition_debut date," & vbCrLf
        SQL &= " opposition_raison varchar(50)," & vbCrLf
        SQL &= " opposition_usage int2," & vbCrLf
        SQL &= " opposition_borne int2," & vbCrLf
        SQL &= " opposition_fin date," & vbCrLf
        SQL &= " opposition_generer_par int2" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Quota" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
        SQL &= " FROM TSF_Quota" & vbCrLf
        ' The LEFT JOIN keeps quotas that have no jet; for those, every TSF_Jet column is NULL.
        SQL &= " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        SQL &= " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
        ' A current quota, one not ended before DateJour, is kept in either of two cases. It may
        ' be tied to a jet that is neither brule nor purge, the same rule used for the TSF_Jet
        ' import above. Otherwise it must satisfy get_importwhere. Jet-linked quotas therefore
        ' come across even for hosts the filter would exclude.
        SQL &= " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        SQL &= " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & vbCrLf
        SQL &= " ) ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " quota_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " appli_id numeric," & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " quota_qte int4," & vbCrLf
        SQL &= " quota_mnt int4," & vbCrLf
        SQL &= " quota_borne int2," & vbCrLf
        SQL &= " quota_usage int2," & vbCrLf
        SQL &= " quota_debut date," & vbCrLf
        SQL &= " quota_fin date," & vbCrLf
        SQL &= " jet_id numeric," & vbCrLf
        SQL &= " quota_frequence int2" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Automatic" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
        SQL &= " FROM TSF_Automatic" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " automatic_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " automatic_debut date," & vbCrLf
        SQL &= " automatic_raison varchar(50)," & vbCrLf
        SQL &= " automatic_action int2," & vbCrLf
        SQL &= " automatic_borne int2" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
        SQL &= " FROM TSF_HotePrioritaireOccas" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hoteprioritaireoccas_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " hoteprioritaireoccas_usage int2," & vbCrLf
        SQL &= " hoteprioritaireoccas_date date" & vbCrLf
        SQL &= " );" & vbCrLf
        ' TSC_HoteCompte is not copied row by row. One balance row per host and account is
        ' computed remotely, dated DateJour and given a NULL Periode_Id.
        SQL &= " INSERT INTO TSC_HoteCompte" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        ' The outer remote query adds up the two branches of the inner UNION for each (Hote_Id,
        ' Compte_Id) pair. DateJour is cast to date through the '''...''' quoting so each result
        ' row carries it as HoteCompte_Date.
        SQL &= " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & vbCrLf
        SQL &= " FROM ( " & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & vbCrLf
        SQL &= " FROM TSC_HoteCompte " & vbCrLf
        SQL &= " WHERE TSC_HoteCompte.Periode_Id Is Null  " & vbCrLf
        ' The first branch takes, for each host and account, the snapshot row with the latest
        ' HoteCompte_Date among rows with a NULL Periode_Id.
        SQL &= " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & vbCrLf
        SQL &= " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " UNION " & vbCrLf
        SQL &= " " & vbCrLf
        ' The second branch sums credit minus debit over matching journal lines, with missing
        ' amounts counted as 0. For example, a snapshot of 500 plus journal credits of 300 and
        ' debits of 100 gives 500 + 200 = 700. The two branches cannot merge under UNION because
        ' one carries a date and the other carries NULL.
        SQL &= " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & vbCrLf
        SQL &= " FROM TSC_Journal " & vbCrLf
        SQL &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & vbCrLf
        ' Only journal lines with no Bfm_Id and no TSC_JournalCreance row enter the sum. The LEFT
        ' JOIN leaves JournalCreance_Id NULL exactly when no such row exists.
        SQL &= " WHERE Bfm_Id IS Null " & vbCrLf
        SQL &= " AND JournalCreance_Id IS Null " & vbCrLf
        SQL &= " AND Hote_Id IS NOT Null " & vbCrLf
        ' DateJour is widened to the last second of that day. For a day D, the bound becomes
        ' (D::date || ' 23:59:59')::timestamp, so every action timestamped on D is included.
        SQL &= " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & vbCrLf
        ' This is the only get_importwhere call given a sixth argument, False. The other calls on
        ' TSC_Journal in importtables4 use the five-argument form.
        SQL &= " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & vbCrLf
        SQL &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " ) AS HoteCompteEpure " & vbCrLf
        SQL &= " " & vbCrLf
        ' The final GROUP BY merges the snapshot row and the journal row of each pair. A pair
        ' found in only one branch keeps that branch's value alone.
        SQL &= " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " compte_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " hotecompte_solde int8," & vbCrLf
        SQL &= " hotecompte_date date," & vbCrLf
        SQL &= " periode_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        ' The tariff, surcharge and replaced-card links are filtered only by get_importwhere.
        SQL &= " INSERT INTO TSC_HoteTarif" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
        SQL &= " FROM TSC_HoteTarif" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " tarif_id numeric," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSC_HoteMajoration" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
        SQL &= " FROM TSC_HoteMajoration" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " majoration_id numeric," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf

        SQL &= " INSERT INTO TSF_CarteRemplace" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
        SQL &= " FROM TSF_CarteRemplace" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " carteremplace_id numeric, " & vbCrLf
        SQL &= " hote_id numeric, " & vbCrLf
        SQL &= " carteremplace_carte int4, " & vbCrLf
        SQL &= " carteremplace_datedistrib timestamp, " & vbCrLf
        SQL &= " carteremplace_datedebut date, " & vbCrLf
        SQL &= " carteremplace_datefin date, " & vbCrLf
        SQL &= " carteremplace_emploi int2, " & vbCrLf
        SQL &= " carteremplace_anomalie int4, " & vbCrLf
        SQL &= " carteremplace_remarque varchar(50)," & vbCrLf
        SQL &= " carteremplace_utiliseappli smallint " & vbCrLf
        SQL &= " );" & vbCrLf

        SQL &= " RETURN;" & vbCrLf
        SQL &= " END;" & "$BODY$" & vbCrLf
        SQL &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Ownership goes to the postgres role. The argument list here must match the CREATE
        ' signature exactly, or the ALTER finds no function.
        SQL &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
        ' As with importtables1, this only installs the function, here together with its ownership
        ' change.
        If Variables.BDD.ExecuteCommand(SQL, False) = False Then
            Return False
        End If

        ' importtables4 takes five varchar arguments: the connection string, DateJour and the same
        ' three switches passed to get_importwhere. It has no date range.
        SQL = "CREATE OR REPLACE FUNCTION importtables4( " & Chr(34) & "varchar" & Chr(34) & ",  " & Chr(34) & "varchar" & Chr(34) & ", " & Chr(34) & "varchar" & Chr(34) & ",  " & Chr(34) & "varchar" & Chr(34) & ",  " & Chr(34) & "varchar" & Chr(34) & ") RETURNS void AS" & vbCrLf
        SQL &= "$BODY$DECLARE" & vbCrLf
        SQL &= "Connect ALIAS FOR $1;" & vbCrLf
        SQL &= "DateJour ALIAS FOR $2;" & vbCrLf
        SQL &= "AppliUsed ALIAS FOR $3;" & vbCrLf
        SQL &= "CptAffectUsed ALIAS FOR $4;" & vbCrLf
        SQL &= "AvecAide ALIAS FOR $5;" & vbCrLf
        SQL &= "BEGIN" & vbCrLf
        SQL &= "-- Récupération des données de la compta + configuration aide" & vbCrLf
        ' Aid sources and aid definitions are copied in full. Each host's aid assignments are
        ' filtered below.
        SQL &= "INSERT INTO AID_Source" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  source_id numeric," & vbCrLf
        SQL &= "  source_lib varchar(50)," & vbCrLf
        SQL &= "  compte_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO AID_Aide" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  aide_id numeric," & vbCrLf
        SQL &= "  source_id numeric," & vbCrLf
        SQL &= "  aide_usage int2," & vbCrLf
        SQL &= "  aide_mnt_aide int2" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO AID_HoteAide" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
        SQL &= "	FROM AID_HoteAide" & vbCrLf
        ' Host aid is kept while HoteAide_Date_Fin is on or after DateJour or is NULL, and the
        ' get_importwhere condition holds as well.
        SQL &= "	WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
        SQL &= "   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  hote_id numeric," & vbCrLf
        SQL &= "  aide_id numeric," & vbCrLf
        SQL &= "  hoteaide_montant_max int2," & vbCrLf
        SQL &= "  hoteaide_date_debut date," & vbCrLf
        SQL &= "  hoteaide_date_fin date," & vbCrLf
        SQL &= "  hoteaide_nb_repas_seuil int2" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_Bfm" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        ' The remote query lists the TSC_Bfm columns explicitly so that bfm_date can be replaced
        ' with DateJour cast to date. Every imported row therefore carries the reference day, not
        ' its remote date.
        SQL &= "FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  bfm_id numeric," & vbCrLf
        SQL &= "  etab_id numeric," & vbCrLf
        SQL &= "  bfm_num numeric," & vbCrLf
        SQL &= "  bfm_titre varchar(50)," & vbCrLf
        SQL &= "  bfm_date date," & vbCrLf
        SQL &= "  bfm_user varchar(20)" & vbCrLf
        SQL &= ");" & vbCrLf
        ' TSC_Fqe is copied unchanged, with its own fqe_date.
        SQL &= "INSERT INTO TSC_Fqe" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  fqe_id numeric," & vbCrLf
        SQL &= "  etab_id numeric," & vbCrLf
        SQL &= "  fqe_num numeric," & vbCrLf
        SQL &= "  fqe_titre varchar(50)," & vbCrLf
        SQL &= "  fqe_date date," & vbCrLf
        SQL &= "  fqe_user varchar(20)" & vbCrLf
        SQL &= ");" & vbCrLf
        ' Invoices and journal lines are both filtered through get_importwhere with the
        ' five-argument call.
        SQL &= "INSERT INTO TSC_Facture" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT TSC_Facture.*" & vbCrLf
        SQL &= "  FROM TSC_Facture " & vbCrLf
        SQL &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  facture_id numeric," & vbCrLf
        SQL &= "  hote_id numeric," & vbCrLf
        SQL &= "  facture_num_fact varchar(10)," & vbCrLf
        SQL &= "  facture_mnt_fact int4," & vbCrLf
        SQL &= "  facture_date_heure timestamp," & vbCrLf
        SQL &= "  facture_date_limite date," & vbCrLf
        SQL &= "  facture_mnt_regle int4," & vbCrLf
        SQL &= "  facture_facture bool," & vbCrLf
        SQL &= "  facture_creance bool," & vbCrLf
        SQL &= "  facture_date_debut date," & vbCrLf
        SQL &= "  facture_date_fin date," & vbCrLf
        SQL &= "  facture_tva int4" & vbCrLf
        SQL &= ");" & vbCrLf
        ' The TSC_Journal list declares 28 columns, ending with caution_id. They must follow the
        ' local table's column order for the positional insert to work.
        SQL &= "INSERT INTO TSC_Journal" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
        SQL &= "  FROM TSC_Journal " & vbCrLf
        SQL &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  journal_id numeric," & vbCrLf
        SQL &= "  hote_id numeric," & vbCrLf
        SQL &= "  journal_piece numeric," & vbCrLf
        SQL &= "  journal_num_tarif int4," & vbCrLf
        SQL &= "  journal_lib_tarif varchar(50)," & vbCrLf
        SQL &= "  journal_usage int2," & vbCrLf
        SQL &= "  journal_mnt_credit int4," & vbCrLf
        SQL &= "  journal_taux_tva int4," & vbCrLf
        SQL &= "  journal_solde_avant int4," & vbCrLf
        SQL &= "  journal_mode int2," & vbCrLf
        SQL &= "  journal_anomalie int8," & vbCrLf
        SQL &= "  journal_acte int4," & vbCrLf
        SQL &= "  journal_detail varchar(50)," & vbCrLf
        SQL &= "  journal_mnt_debit int4," & vbCrLf
        SQL &= "  journal_date_heure timestamp," & vbCrLf
        SQL &= "  journal_date_heure_action timestamp," & vbCrLf
        SQL &= "  compte_id numeric," & vbCrLf
        SQL &= "  journal_local bool," & vbCrLf
        SQL &= "  journal_num_serie numeric," & vbCrLf
        SQL &= "  aide_id numeric," & vbCrLf
        SQL &= "  jet_id numeric," & vbCrLf
        SQL &= "  fqe_id numeric," & vbCrLf
        SQL &= "  bfm_id numeric," & vbCrLf
        SQL &= "  regime_id numeric," & vbCrLf
        SQL &= "  journal_passage_ok bool," & vbCrLf
        SQL &= "  journal_user varchar(20)," & vbCrLf
        SQL &= "  journal_majoration int2," & vbCrLf
        SQL &= "  caution_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "RETURN;" & vbCrLf
        SQL &= "END;" & "$BODY$" & vbCrLf
        SQL &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' The owner change repeats the double-quoted "varchar" signature used when the function
        ' was created above.
        SQL &= "ALTER FUNCTION importtables4(" & Chr(34) & "varchar" & Chr(34) & ",  " & Chr(34) & "varchar" & Chr(34) & ", " & Chr(34) & "varchar" & Chr(34) & ",  " & Chr(34) & "varchar" & Chr(34) & ",  " & Chr(34) & "varchar" & Chr(34) & ") OWNER TO postgres;" & vbCrLf

        If Variables.BDD.ExecuteCommand(SQL, False) = False Then
            Return False
        End If

        ' getvalidepwd returns a random lowercase-alphanumeric string for which the TSF_Hote
        ' lookup finds no row with that Hote_Pwd.
        SQL = "CREATE OR REPLACE FUNCTION getvalidepwd()" & vbCrLf
        SQL &= " RETURNS character varying AS" & vbCrLf
        SQL &= " $BODY$DECLARE" & vbCrLf
        SQL &= "   iNumAleatoire integer;" & vbCrLf
        ' sPassWord starts as '' rather than NULL. In PostgreSQL, NULL || text yields NULL, so the
        ' concatenation would never build anything. It is not reset inside the outer LOOP, so each
        ' retry appends to the earlier characters.
        SQL &= "   sPassWord varchar := '';" & vbCrLf
        SQL &= "   Result varchar;" & vbCrLf
        SQL &= "   i integer;" & vbCrLf
        SQL &= "   sChar Char;" & vbCrLf
        ' The alphabet holds 26 letters and 10 digits, so length(sChaine) is 36.
        SQL &= "   sChaine VarChar := 'abcdefghijklmnopqrstuvwxyz0123456789';" & vbCrLf
        SQL &= " BEGIN" & vbCrLf
        SQL &= " -- Fonction qui renvoi un mot de passe non répertorié dans la base sur 5 caractères" & vbCrLf
        SQL &= " LOOP" & vbCrLf
        SQL &= "   FOR i IN 1..5 LOOP" & vbCrLf
        SQL &= "     -- Nombre aléatoire sur la position du caractère" & vbCrLf
        ' random() lies in [0, 1), so the position runs from 1 to 36. For example, random() = 0.5
        ' gives 1 + trunc(18) = 19, which selects 's'.
        SQL &= "     SELECT 1 + trunc(random() * length(sChaine)) into iNumAleatoire;" & vbCrLf
        SQL &= "     SELECT Substring(sChaine, iNumAleatoire, 1) into sChar;" & vbCrLf
        SQL &= "     sPassWord := sPassWord || sChar;" & vbCrLf
        SQL &= "   END LOOP;" & vbCrLf & vbCrLf
        SQL &= "   --Test si le mot de passe n'est pas déjà attribué" & vbCrLf
        ' SELECT INTO sets Result to NULL when no row matches. A NULL Result is the signal that
        ' the candidate is unused.
        SQL &= "   SELECT Hote_Pwd INTO Result FROM TSF_Hote WHERE Hote_Pwd = quote_ident(sPassWord);" & vbCrLf
        SQL &= "   --Sortie si mot de passe non attribué" & vbCrLf
        ' The outer loop repeats until the lookup finds no TSF_Hote row with that password. It has
        ' no attempt limit.
        SQL &= "   EXIT WHEN Result IS NULL;" & vbCrLf
        SQL &= " END LOOP;" & vbCrLf
        SQL &= " RETURN sPassWord;" & vbCrLf
        SQL &= " END;" & "$BODY$" & vbCrLf
        SQL &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        SQL &= " ALTER FUNCTION getvalidepwd() OWNER TO postgres;" & vbCrLf
        If Variables.BDD.ExecuteCommand(SQL, False) = False Then
            Return False
        End If

        ' Writing '33' to the VersionBDD parameter is the last statement in the transaction. The
        ' marker can only be committed together with every change above it.
        SQL = "UPDATE ZZZ_Parametre "
        SQL &= " SET "
        SQL &= "	Parametre_Valeur = '33' "
        SQL &= "WHERE Parametre_Nom = 'VersionBDD' "
        ' This goes through ExecuteUpdate. Its Boolean result is the only check made; the number
        ' of rows updated is not examined.
        If Variables.BDD.ExecuteUpdate(SQL, False) = False Then
            Return False
        End If

        ' Commit makes the whole upgrade visible at once. If it fails, the method returns False
        ' before Close is reached.
        If Variables.BDD.CommitTransaction() = False Then
            Return False
        End If
        ' A failed Close also returns False, even though the commit has already succeeded by this
        ' point.
        If Variables.BDD.Close = False Then
            Return False
        End If
        ' True means every step ran in order, the commit succeeded and the connection closed.
        Return True
    End Function

#End Region

#End Region

End Class
