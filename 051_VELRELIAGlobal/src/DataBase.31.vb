' Upgrades the PostgreSQL schema to version 44 inside one transaction on the shared connection
' Variables.BDD. UpgradeV44 installs two PL/pgSQL functions, importtables2 and importtables3, that
' pull rows from another PostgreSQL database through dblink into local tables of the same name. It
' then sets one column where it is Null, registers an application row and writes '44' into the
' VersionBDD parameter. The calls run in a fixed order: open, begin transaction, statements,
' commit, close; the first call that reports failure ends the method with False. The two functions
' are only defined here; rows are copied later, whenever they are called with a connection string.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Database

Imports VELRELIA.Message

Partial Public Class DataBase

#Region "Méthodes privées"

    ''' <summary>
    ''' Mise à niveau de la base de données en V4.4
    ''' </summary>
    Private Shared Function UpgradeV44() As Boolean

        '----- Ouverture de la BDD
        If Not Variables.BDD.Open() Then
            ' A False from Open ends the upgrade before any transaction exists, so nothing in the
            ' database has been touched yet.
            Return False
        End If

        '----- Lancement de la transaction
        If Not Variables.BDD.BeginTransaction(False) Then
            ' Every statement below runs inside this transaction, so none of the new functions,
            ' the data change, the application row or the version bump is committed unless every
            ' step before CommitTransaction succeeds.
            Return False
        End If

        ' Requete is reused for each statement: each block starts with a plain assignment that
        ' discards the previous text and then appends to it.
        Dim Requete As String

        '------------------------------------------------------------------------------------------------------------------------------
        '----- Creation de la fonction ImportTables2
        '------------------------------------------------------------------------------------------------------------------------------
        Requete = " CREATE OR REPLACE FUNCTION importtables2(character varying)"
        ' The body sits between $BODY$ dollar quotes, so its own single quotes need no doubling at
        ' this level; only the quotes inside each dblink query string are doubled.
        Requete &= "RETURNS void AS" & vbCrLf
        Requete &= "$BODY$DECLARE" & vbCrLf
        ' Connect is the first argument, a connection string passed to dblink with each remote
        ' query, so each dblink call here opens its own connection from that string.
        Requete &= "Connect ALIAS FOR $1;" & vbCrLf
        Requete &= "BEGIN" & vbCrLf
        Requete &= "-- Récupération des données de configuration établissement + comptabilité" & vbCrLf
        ' Each INSERT copies every remote row of the table into the local table of the same name
        ' with no filter, and no local rows are removed first, so the local tables hold the old
        ' rows plus the copied ones.
        Requete &= "INSERT INTO TSF_EtabInfos" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')" & vbCrLf
        ' dblink returns untyped records, so the AS Table1 list must name every remote column in
        ' the remote table's order with compatible types; SELECT * then feeds them by position
        ' into the local table, whose column order must match as well, and a column added on
        ' either side without updating this list makes the call fail.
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
        Requete &= "etabinfos_web varchar(150)," & vbCrLf
        Requete &= "etabinfos_loginservice varchar(4)," & vbCrLf
        Requete &= "etabinfos_pwdservice varchar(10)," & vbCrLf
        Requete &= "etabinfos_loginpaiement varchar(40)," & vbCrLf
        Requete &= "etabinfos_pwdpaiement varchar(40)," & vbCrLf
        Requete &= "etabinfos_contratvad varchar(50)," & vbCrLf
        Requete &= "etabinfos_lastsynchro timestamp," & vbCrLf
        Requete &= "etabinfos_synchrook bool" & vbCrLf
        Requete &= ");" & vbCrLf

        ' TSF_Etab carries etabinfos_id and is loaded after TSF_EtabInfos, keeping referenced rows
        ' ahead of the rows that point at them in case the local table enforces that link.
        Requete &= "INSERT INTO TSF_Etab" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_Etab')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "etab_id numeric," & vbCrLf
        Requete &= "etabinfos_id numeric," & vbCrLf
        Requete &= "etab_nom varchar(40)" & vbCrLf
        Requete &= ");" & vbCrLf

        ' TSF_EtabConfig, and below ZZZ_CodageCarte, RSV_Config and TSF_ExploitSelf, each carry
        ' etab_id and come after TSF_Etab for the same ordering reason.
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
        Requete &= "exploitself_nbrepasneg_elv int2," & vbCrLf
        Requete &= "exploitself_nbrepasneg_com int2," & vbCrLf
        Requete &= "exploitself_nbrepasneg_stg int2" & vbCrLf
        Requete &= ");" & vbCrLf

        ' TSF_LimiteCouvert, like TSC_Compte, TSC_Tarif and TSC_Majoration below, carries
        ' appli_id, but TSF_Appli itself is not copied by this function, so any application rows
        ' these ids refer to have to exist locally already.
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

        ' TSC_Compte is loaded before TSC_CptAffect, which links it to TSF_Etab through compte_id
        ' and etab_id.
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

        Requete &= "INSERT INTO TSC_CptAffect" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "cptaffect_id numeric," & vbCrLf
        Requete &= "etab_id numeric," & vbCrLf
        Requete &= "compte_id numeric," & vbCrLf
        Requete &= "cptaffect_application int4" & vbCrLf
        Requete &= ");" & vbCrLf

        ' TSC_Tva comes first in the chain TSC_Tva, TSC_Tarif, TSC_Prix: each table carries the id
        ' of the one before it.
        Requete &= "INSERT INTO TSC_Tva" & vbCrLf
        Requete &= "SELECT *" & vbCrLf
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tva')" & vbCrLf
        Requete &= "AS Table1(" & vbCrLf
        Requete &= "tva_id numeric," & vbCrLf
        Requete &= "tva_taux int4" & vbCrLf
        Requete &= ");" & vbCrLf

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

        ' The function returns void; its whole effect is the rows added to the local tables.
        Requete &= "RETURN;" & vbCrLf
        Requete &= "END;$BODY$" & vbCrLf
        Requete &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Ownership goes to the postgres role, which must exist on the target server for this
        ' statement to run.
        Requete &= "ALTER FUNCTION importtables2(character varying) OWNER TO postgres;" & vbCrLf

        ' The CREATE and the ALTER are sent together as one command text, so both take effect or
        ' the call reports failure.
        If Not Variables.BDD.ExecuteCommand(Requete, False) Then
            ' Return Nothing in a Boolean function yields False, so every failure path below gives
            ' the same result as the Open and BeginTransaction checks.
            Return Nothing
        End If


        '------------------------------------------------------------------------------------------------------------------------------
        '----- Creation de la fonction ImportTables3
        '------------------------------------------------------------------------------------------------------------------------------
        Requete = " CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" & vbCrLf
        ' importtables3 takes seven varchar arguments: the connection string, then DateJour,
        ' DateDebut, DateFin, AppliUsed, CptAffectUsed and AvecAide. They are either spliced into
        ' remote SQL as text or passed on to get_importwhere.
        Requete &= " RETURNS void AS" & vbCrLf
        Requete &= "$BODY$DECLARE" & vbCrLf
        Requete &= " Connect ALIAS FOR $1;" & vbCrLf
        ' The dates arrive as text and are compared on the remote side against date columns after
        ' being wrapped in quotes, so they must be in a form the remote server's date parser
        ' accepts.
        Requete &= " DateJour ALIAS FOR $2;" & vbCrLf
        Requete &= " DateDebut ALIAS FOR $3;" & vbCrLf
        Requete &= " DateFin ALIAS FOR $4;" & vbCrLf
        Requete &= " AppliUsed ALIAS FOR $5;" & vbCrLf
        Requete &= " CptAffectUsed ALIAS FOR $6;" & vbCrLf
        Requete &= " AvecAide ALIAS FOR $7;" & vbCrLf
        Requete &= "BEGIN" & vbCrLf

        ' This function loads host and card data, while importtables2 loads configuration tables;
        ' both copy rows through dblink with a column definition list in the same way.
        Requete &= " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
        Requete &= " INSERT INTO RTD_Config" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " config_id numeric," & vbCrLf
        Requete &= " config_message_prof varchar(100)," & vbCrLf
        Requete &= " config_message_tut varchar(100)," & vbCrLf
        Requete &= " config_message_sms varchar(120)" & vbCrLf
        Requete &= " );" & vbCrLf

        ' RTD_Grille is copied whole before TSF_Division, whose grille_id refers to it.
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

        ' TSF_JetDistrib is loaded ahead of TSF_Jet, which carries jetdistrib_id.
        Requete &= " INSERT INTO TSF_JetDistrib" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " jetdistrib_id numeric," & vbCrLf
        Requete &= " jetdistrib_lib varchar(20)," & vbCrLf
        Requete &= " etab_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf

        ' Only cards whose Jet_Brule and Jet_Purge are both Null are copied; the filter runs
        ' remotely inside the dblink query, so excluded rows never cross the connection.
        Requete &= " INSERT INTO TSF_Jet" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        ' The remote query string spans several VB lines; the vbCrLf breaks land inside the quoted
        ' text, where PostgreSQL reads them as whitespace.
        Requete &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        Requete &= " FROM TSF_Jet" & vbCrLf
        Requete &= " WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Requete &= " AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " jet_id numeric," & vbCrLf
        Requete &= " jetdistrib_id numeric," & vbCrLf
        Requete &= " jet_cj int8," & vbCrLf
        Requete &= " tarif_id numeric," & vbCrLf
        Requete &= " jet_active timestamp," & vbCrLf
        Requete &= " jet_brule timestamp," & vbCrLf
        Requete &= " jet_purge timestamp," & vbCrLf
        Requete &= " jet_utilisateur varchar(80)," & vbCrLf
        Requete &= " jet_memo varchar(250)," & vbCrLf
        Requete &= " tarif_mnt int4" & vbCrLf
        Requete &= " );" & vbCrLf

        Requete &= " INSERT INTO TSF_Division" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        Requete &= " FROM TSF_Division" & vbCrLf
        ' Only divisions with Division_Sortante = False are copied; rows where it is Null are left
        ' out too, because that comparison yields Null rather than true.
        Requete &= " WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " division_id numeric," & vbCrLf
        Requete &= " etab_id numeric," & vbCrLf
        Requete &= " niveau_id numeric," & vbCrLf
        Requete &= " grille_id numeric," & vbCrLf
        Requete &= " division_divcod varchar(50)," & vbCrLf
        Requete &= " division_lib varchar(20)," & vbCrLf
        Requete &= " division_sortante bool" & vbCrLf
        Requete &= " );" & vbCrLf

        ' From here on, each remote WHERE is built by calling get_importwhere locally while the
        ' outer statement runs and pasting its text result between the quotes, so it must return a
        ' complete SQL condition that is valid on the remote server for the table it is given.
        Requete &= " INSERT INTO TSF_HoteInfos" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
        Requete &= " FROM TSF_HoteInfos" & vbCrLf
        ' With a get_importwhere result C, the remote server receives SELECT TSF_HoteInfos.* FROM
        ' TSF_HoteInfos WHERE C followed by a space; an empty or Null result would leave that
        ' WHERE without a valid condition.
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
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
        Requete &= " hoteinfos_gsm_tuteur_bis varchar(15)," & vbCrLf
        Requete &= " hoteinfos_ine char(11)," & vbCrLf
        Requete &= " hoteinfos_numelv numeric," & vbCrLf
        ' No line break is appended here; the leading space of the next piece keeps the two column
        ' definitions apart.
        Requete &= " hoteinfos_loginservice varchar(20),"
        Requete &= " hoteinfos_pwdservice varchar(20)," & vbCrLf
        Requete &= " hoteinfos_autoriseservice bool," & vbCrLf
        Requete &= " hoteinfos_bloquelogin bool" & vbCrLf
        Requete &= " );" & vbCrLf

        ' TSF_Hote comes after TSF_HoteInfos, TSF_Division and TSF_Etab, all of whose ids it
        ' carries.
        Requete &= " INSERT INTO TSF_Hote" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
        Requete &= " FROM TSF_Hote" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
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
        Requete &= " hote_pwd varchar(10)," & vbCrLf
        Requete &= " hote_carte3 varchar(20)" & vbCrLf
        Requete &= " );" & vbCrLf

        ' TSF_HoteMemo and the other tables below that carry hote_id come after TSF_Hote.
        Requete &= " INSERT INTO TSF_HoteMemo" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
        Requete &= " FROM TSF_HoteMemo" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " hotememo_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " hotememo_memo1 text," & vbCrLf
        Requete &= " hotememo_memo2 text, " & vbCrLf
        Requete &= " hotememo_memo3 text " & vbCrLf
        Requete &= " );" & vbCrLf

        Requete &= " INSERT INTO TSF_Message" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
        Requete &= " FROM TSF_Message" & vbCrLf
        ' ''' || DateJour || ''' closes the remote string, appends the argument and reopens it, so
        ' with DateJour = D the remote text reads Message_Aff_Fin >= 'D'; messages whose display
        ' ends on or after D, or that have no end, are kept, provided the get_importwhere
        ' condition also holds.
        Requete &= " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
        Requete &= " OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
        Requete &= " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " message_id numeric," & vbCrLf
        Requete &= " message_lib varchar(60)," & vbCrLf
        Requete &= " message_aff_debut date," & vbCrLf
        Requete &= " message_aff_fin date," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " message_date_lecture timestamp," & vbCrLf
        Requete &= " message_acquitte boolean" & vbCrLf
        Requete &= " );" & vbCrLf

        Requete &= " INSERT INTO TSF_PlanningPresence" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
        Requete &= " FROM TSF_PlanningPresence" & vbCrLf
        ' Presence rows are kept only when their date lies between DateDebut and DateFin, both
        ' bounds included, on top of the get_importwhere condition.
        Requete &= " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
        Requete &= " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
        Requete &= " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " planningpresence_id numeric," & vbCrLf
        Requete &= " planningpresence_date date," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf

        ' TSF_Groupe is copied without a filter, so every group is in place before TSF_GroupeHote,
        ' TSF_HoteProfil and the quota and opposition rows refer to groupe_id.
        Requete &= " INSERT INTO TSF_Groupe" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " groupe_id numeric," & vbCrLf
        Requete &= " groupe_lib varchar(20)," & vbCrLf
        Requete &= " groupe_note varchar(50)" & vbCrLf
        Requete &= " );" & vbCrLf

        Requete &= " INSERT INTO TSF_GroupeHote" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
        Requete &= " FROM TSF_GroupeHote" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " groupe_id numeric," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf

        Requete &= " INSERT INTO TSF_HoteProfil" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
        Requete &= " FROM TSF_HoteProfil" & vbCrLf
        ' The inner join keeps only profiles whose host row exists remotely and brings TSF_Hote's
        ' columns into scope for the get_importwhere text; because only TSF_HoteProfil.* is
        ' selected, only the profile's own columns come back.
        Requete &= " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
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

        Requete &= " INSERT INTO TSF_Opposition" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
        Requete &= " FROM TSF_Opposition" & vbCrLf
        ' Oppositions follow the same end-date rule as messages: one whose end date falls before
        ' DateJour is skipped, and a Null end means still open.
        Requete &= " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
        Requete &= " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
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

        Requete &= " INSERT INTO TSF_Quota" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
        Requete &= " FROM TSF_Quota" & vbCrLf
        ' The LEFT JOIN keeps quotas with no card, whose Jet_Id is Null, so they can only qualify
        ' through the get_importwhere branch below.
        Requete &= " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Requete &= " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
        ' A quota passes when its end is on or after DateJour or Null, and in addition it is
        ' either tied to a card whose Jet_Brule and Jet_Purge are still Null or meets the
        ' get_importwhere condition. The first branch matches the TSF_Jet filter above, so a quota
        ' kept through it finds its card locally.
        Requete &= " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Requete &= " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & vbCrLf
        Requete &= " ) ')" & vbCrLf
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

        ' TSF_Automatic and TSF_HotePrioritaireOccas are filtered only by get_importwhere, with no
        ' date condition of their own.
        Requete &= " INSERT INTO TSF_Automatic" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
        Requete &= " FROM TSF_Automatic" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " automatic_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " automatic_debut date," & vbCrLf
        Requete &= " automatic_raison varchar(50)," & vbCrLf
        Requete &= " automatic_action int2," & vbCrLf
        Requete &= " automatic_borne int2" & vbCrLf
        Requete &= " );" & vbCrLf

        Requete &= " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
        Requete &= " FROM TSF_HotePrioritaireOccas" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " hoteprioritaireoccas_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " hoteprioritaireoccas_usage int2," & vbCrLf
        Requete &= " hoteprioritaireoccas_date date" & vbCrLf
        Requete &= " );" & vbCrLf

        ' Instead of copying balance history, this rebuilds exactly one row per host and account:
        ' the inner query unions stored balances with journal totals, and the outer query adds
        ' them up.
        Requete &= " INSERT INTO TSC_HoteCompte" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        ' The outer SELECT stamps every rebuilt row with DateJour as its date and a Null
        ' Periode_Id, whatever dates the source rows had.
        Requete &= " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & vbCrLf
        Requete &= " FROM ( " & vbCrLf
        Requete &= " " & vbCrLf
        Requete &= " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & vbCrLf
        Requete &= " FROM TSC_HoteCompte " & vbCrLf
        Requete &= " WHERE TSC_HoteCompte.Periode_Id Is Null  " & vbCrLf
        ' The snapshot branch keeps, for each host and account, the row with no Periode_Id whose
        ' date equals the newest date of that pair. The HC subquery takes that maximum over every
        ' row of the pair, including those with a Periode_Id, so a pair whose newest row has one
        ' contributes no snapshot.
        Requete &= " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & vbCrLf
        Requete &= " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & vbCrLf
        Requete &= " " & vbCrLf
        Requete &= " UNION " & vbCrLf
        Requete &= " " & vbCrLf
        ' The journal branch nets credits minus debits per host and account, with COALESCE
        ' counting a missing side as 0, and gives a Null date, so under UNION its rows never merge
        ' with snapshot rows, which all carry a date.
        Requete &= " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & vbCrLf
        Requete &= " FROM TSC_Journal " & vbCrLf
        Requete &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & vbCrLf
        Requete &= " WHERE Bfm_Id IS Null " & vbCrLf
        ' The LEFT JOIN combined with JournalCreance_Id IS Null keeps only journal rows that have
        ' no TSC_JournalCreance entry; rows with a Bfm_Id or without a host are left out as well.
        Requete &= " AND JournalCreance_Id IS Null " & vbCrLf
        Requete &= " AND Hote_Id IS NOT Null " & vbCrLf
        ' DateJour is cast to date, 23:59:59 is appended and the result is cast to timestamp, so
        ' with DateJour = D the bound is D 23:59:59; this takes in the whole day except movements
        ' stamped within its last second.
        Requete &= " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & vbCrLf
        ' This call passes a sixth argument, False, unlike every other get_importwhere call here,
        ' so it depends on a get_importwhere form that accepts that extra parameter.
        Requete &= " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & vbCrLf
        Requete &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & vbCrLf
        Requete &= " " & vbCrLf
        Requete &= " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & vbCrLf
        Requete &= " " & vbCrLf
        Requete &= " ) AS HoteCompteEpure " & vbCrLf
        Requete &= " " & vbCrLf
        ' For a pair with a latest snapshot of 500 and journal rows crediting 200 and debiting 50,
        ' the sum is 500 + 150 = 650, dated DateJour. A pair with only journal rows gets just
        ' their net, and one with only a snapshot keeps it unchanged.
        Requete &= " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & vbCrLf
        Requete &= " " & vbCrLf
        ' This list has five entries that follow the outer SELECT rather than the stored columns
        ' of TSC_HoteCompte, so it must change whenever that SELECT does.
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " compte_id numeric," & vbCrLf
        Requete &= " hote_id numeric," & vbCrLf
        Requete &= " hotecompte_solde int8," & vbCrLf
        Requete &= " hotecompte_date date," & vbCrLf
        Requete &= " periode_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf

        ' TSC_HoteTarif and TSC_HoteMajoration are filtered only by get_importwhere and carry
        ' tarif_id and majoration_id from rows that importtables2 copies.
        Requete &= " INSERT INTO TSC_HoteTarif" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
        Requete &= " FROM TSC_HoteTarif" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " tarif_id numeric," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf

        Requete &= " INSERT INTO TSC_HoteMajoration" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
        Requete &= " FROM TSC_HoteMajoration" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " majoration_id numeric," & vbCrLf
        Requete &= " hote_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf

        ' Replacement card rows are kept or dropped by get_importwhere alone; the column list ends
        ' with carteremplace_utiliseappli and must follow the remote order.
        Requete &= " INSERT INTO TSF_CarteRemplace" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
        Requete &= " FROM TSF_CarteRemplace" & vbCrLf
        Requete &= " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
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
        Requete &= " carteremplace_utiliseappli smallint " & vbCrLf
        Requete &= " );" & vbCrLf

        Requete &= " RETURN;" & vbCrLf
        Requete &= " END;$BODY$" & vbCrLf
        Requete &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' PostgreSQL identifies a function by its argument types, so the signature named here must
        ' stay identical to the one in the CREATE line, or the ALTER targets a function that does
        ' not exist.
        Requete &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf

        If Not Variables.BDD.ExecuteCommand(Requete, False) Then
            Return Nothing
        End If

        ' Existing rows with a Null hoteinfos_autoriseservice become False, and rows already
        ' holding a value are left as they are.
        Requete = "UPDATE tsf_hoteinfos SET hoteinfos_autoriseservice = False"
        Requete &= " WHERE hoteinfos_autoriseservice Is Null;" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Requete, False) Then
            Return Nothing
        End If

        ' Registers application 26 under the label BackupOnLine. If TSF_Appli refuses a second row
        ' with that id, running this upgrade on a database that already has it ends here with
        ' False, and the version stays unchanged.
        Requete = "INSERT INTO TSF_Appli "
        Requete &= vbTab & "(Appli_Id, Appli_Lib) "
        Requete &= "VALUES ("
        Requete &= " 26, "
        Requete &= vbTab & "'BackupOnLine' "
        Requete &= ")"
        If Not Variables.BDD.ExecuteCommand(Requete, False) Then
            Return Nothing
        End If

        ' The version marker is written last, so it only changes after every schema and data step
        ' has succeeded, and other sessions see '44' only once the commit goes through.
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= " SET "
        Requete &= vbTab & "Parametre_Valeur = '44' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "
        If Not Variables.BDD.ExecuteUpdate(Requete, False) Then
            Return Nothing
        End If

        ' The commit makes every change durable together; if it fails, the method returns False
        ' before the connection is closed.
        If Not Variables.BDD.CommitTransaction() Then
            Return Nothing
        End If

        ' Close runs after the commit, so a failing Close returns False even though the upgrade
        ' has already been committed.
        If Not Variables.BDD.Close() Then
            Return Nothing
        End If
        ' True is reached only when every step from Open to Close has succeeded.
        Return True
    End Function

#End Region

End Class
