' Upgrades the PostgreSQL schema to version 51 through one routine, UpgradeV51, which runs every
' change inside a single transaction on the BDD connection. It moves login, password and
' synchronisation fields out of tsf_etabinfos and tsf_hoteinfos into two new tables,
' int_etabespacenum and int_hoteespacenum. It adds SEPA tables and columns, rebuilds the
' hoteexport view, and redefines the server-side functions that import remote tables, truncate
' them, generate passwords and resynchronise id counters. Each step writes SQL into one reused
' StringBuilder, executes it, then empties the builder, and two fill steps are handed to Data. The
' order is fixed: create a table, register its id counter, copy rows from the old columns, drop
' those columns, and write the version number just before the commit.
Imports Database
Imports System.Text
Imports System.Windows.Forms
Imports Config.CConfigCharlemagne
Imports System.Collections.Generic
Imports System.Threading
Imports System.Data
Imports Config.CConfigOmtLvs


Partial Public Class DataBase

#Region "Upgrade V51"

    ''' <summary>
    ''' Returns True only after every statement below has run, the transaction has been committed
    ''' and the connection closed. The first step that reports failure makes it return False at
    ''' once, so later steps, the version update and CommitTransaction are never reached. The steps
    ''' cannot be repeated: a second run against a database that already carries these changes fails
    ''' at the first CREATE TABLE.
    ''' </summary>
    Private Shared Function UpgradeV51() As Boolean

        ' One builder holds only the SQL of the current step. Each step ends with Cmd.Remove(0,
        ' Cmd.Length) to empty it, and leaving out one of those calls would make the next step
        ' resend the previous statements in front of its own.
        Dim Cmd As New System.Text.StringBuilder

        '*******
        'Connexion à la base 
        If Not BDD.Open() Then
            Return False
        End If

        ' Everything from here to CommitTransaction runs in one transaction. PostgreSQL applies
        ' CREATE, ALTER, DROP and CREATE FUNCTION transactionally, so the new tables, the dropped
        ' columns and the replaced functions all become visible together at the commit.
        If Not BDD.BeginTransaction(False) Then
            Return False
        End If

        'Création de la table int_etabespacenum
        'Etat : Fait
        Cmd.AppendLine("CREATE TABLE int_etabespacenum")
        Cmd.AppendLine("(")
        Cmd.AppendLine("etabespacenum_id numeric NOT NULL,")
        Cmd.AppendLine("etab_id numeric NOT NULL,")
        Cmd.AppendLine("etabespacenum_login character varying(4) DEFAULT ''::character varying,")
        Cmd.AppendLine("etabespacenum_pwd character varying(20) DEFAULT ''::character varying,")
        Cmd.AppendLine("etabespacenum_synchrook boolean NOT NULL DEFAULT false,")
        Cmd.AppendLine("etabespacenum_datelastsynchro timestamp without time zone,")
        Cmd.AppendLine("etabespacenum_bornereserv int2,")
        Cmd.AppendLine("etabespacenum_autorisepaiement boolean NOT NULL DEFAULT false,")
        Cmd.AppendLine("etabespacenum_autorisereserv boolean NOT NULL DEFAULT false,")
        Cmd.AppendLine("CONSTRAINT int_etabespacenum_pkey PRIMARY KEY (etabespacenum_id),")
        Cmd.AppendLine("CONSTRAINT int_etabespacenum_tsf_etab FOREIGN KEY (etab_id)")
        Cmd.AppendLine("REFERENCES tsf_etab (etab_id) MATCH SIMPLE")
        Cmd.AppendLine("ON UPDATE CASCADE ON DELETE CASCADE")
        Cmd.AppendLine(")")
        Cmd.AppendLine("WITHOUT OIDS;")
        Cmd.AppendLine("ALTER TABLE int_etabespacenum OWNER TO postgres;")
        Cmd.AppendLine("CREATE INDEX fki_etabespacenum_tsf_etab")
        Cmd.AppendLine("ON int_etabespacenum")
        Cmd.AppendLine("USING btree")
        Cmd.AppendLine("(etab_id);")
        ' The whole multi-statement text (CREATE TABLE, ALTER OWNER, CREATE INDEX) goes to the
        ' server in a single ExecuteCommand call. A failure returns False here.
        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Migration des id courants suite à la création de la table int_etabespacenum
        '------------------------------------------------------------------------------------
        'Etat : Fait
        Cmd.AppendLine("INSERT INTO ZZZ_ServeurId (ServeurId_Nom_Table, ServeurId_Prochain_Id) VALUES ('INT_EtabEspaceNum', 1); ")
        If Not BDD.ExecuteInsert(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Remplissage de la table int_etabespacenum
        'Etat : Fait + service transfert + service import + création
        Cmd.AppendLine("INSERT INTO Int_EtabEspaceNum")
        Cmd.AppendLine("(SELECT NextId('INT_EtabEspaceNum'), Etab_Id, EtabInfos_LoginService As EtabEspaceNum_Login,")
        Cmd.AppendLine("EtabInfos_PwdService As EtabEspaceNum_Pwd, EtabInfos_SynchroOk As EtabEspaceNum_SynchroOk,")
        Cmd.AppendLine("EtabInfos_LastSynchro As EtabEspaceNum_DateLastSynchro,")
        Cmd.AppendLine("NULL As etabespacenum_bornereserv,")
        ' AutorisePaiement is True only when both the old login and the old password are
        ' non-empty. If either is NULL, the comparison yields NULL, which does not match WHEN
        ' True, so the ELSE gives False. For example, login 'ab12' with password '' gives False,
        ' and the same login with password 'x' gives True.
        Cmd.AppendLine("(CASE EtabInfos_LoginService <> '' AND EtabInfos_PwdService <> '' WHEN True THEN True ELSE False END) As EtabEspaceNum_AutorisePaiement,")
        Cmd.AppendLine("False As EtabEspaceNum_AutoriseReserv")
        Cmd.AppendLine("FROM TSF_Etab")
        Cmd.AppendLine("INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id")
        Cmd.AppendLine(")")
        If Not BDD.ExecuteInsert(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Suppression des champs dans tsf_etabinfos
        'Etat : Fait + service import
        Cmd.AppendLine("ALTER TABLE tsf_etabinfos DROP COLUMN etabinfos_loginservice;")
        Cmd.AppendLine("ALTER TABLE tsf_etabinfos DROP COLUMN etabinfos_pwdservice;")
        Cmd.AppendLine("ALTER TABLE tsf_etabinfos DROP COLUMN etabinfos_loginpaiement;")
        Cmd.AppendLine("ALTER TABLE tsf_etabinfos DROP COLUMN etabinfos_pwdpaiement;")
        Cmd.AppendLine("ALTER TABLE tsf_etabinfos DROP COLUMN etabinfos_contratvad;")
        Cmd.AppendLine("ALTER TABLE tsf_etabinfos DROP COLUMN etabinfos_lastsynchro;")
        Cmd.AppendLine("ALTER TABLE tsf_etabinfos DROP COLUMN etabinfos_synchrook;")
        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Ajout de la table etabespacenum à la fonction importTables2
        'Etat : Fait + service import
        Cmd.AppendLine("CREATE OR REPLACE FUNCTION importtables2(character varying)")
        Cmd.AppendLine(" RETURNS void AS")
        Cmd.AppendLine(" $BODY$DECLARE")
        Cmd.AppendLine(" Connect ALIAS FOR $1;")
        Cmd.AppendLine(" BEGIN")
        Cmd.AppendLine(" -- Récupération des données de configuration établissement + comptabilité")
        ' The TSF_EtabInfos list ends at etabinfos_web and no longer names the seven columns
        ' dropped above. Both databases must therefore share that layout, since dblink raises an
        ' error when the remote result has a different column count than the definition list.
        Cmd.AppendLine(" INSERT INTO TSF_EtabInfos")
        Cmd.AppendLine(" SELECT *")
        ' These configuration blocks copy the remote tables whole, with no WHERE clause, unlike
        ' most blocks of importtables3.
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" etabinfos_id numeric,")
        Cmd.AppendLine(" etabinfos_adr1 varchar(40),")
        Cmd.AppendLine(" etabinfos_adr2 varchar(40),")
        Cmd.AppendLine(" etabinfos_cp char(6),")
        Cmd.AppendLine(" etabinfos_ville varchar(30),")
        Cmd.AppendLine(" etabinfos_tel varchar(20),")
        Cmd.AppendLine(" etabinfos_fax varchar(20),")
        Cmd.AppendLine(" etabinfos_num_etab char(8),")
        Cmd.AppendLine(" etabinfos_academie varchar(50),")
        Cmd.AppendLine(" etabinfos_departement varchar(50),")
        Cmd.AppendLine(" etabinfos_zone char(1),")
        Cmd.AppendLine(" etabinfos_mail varchar(50),")
        Cmd.AppendLine(" etabinfos_ape varchar(10),")
        Cmd.AppendLine(" etabinfos_siret varchar(20),")
        Cmd.AppendLine(" etabinfos_fct_direction varchar(30),")
        Cmd.AppendLine(" etabinfos_fct_gestion varchar(30),")
        Cmd.AppendLine(" etabinfos_fct_autre varchar(30),")
        Cmd.AppendLine(" etabinfos_nom_direction varchar(20),")
        Cmd.AppendLine(" etabinfos_nom_gestion varchar(20),")
        Cmd.AppendLine(" etabinfos_nom_autre varchar(20),")
        Cmd.AppendLine(" etabinfos_code_pays varchar(10),")
        Cmd.AppendLine(" etabinfos_note varchar(50),")
        Cmd.AppendLine(" etabinfos_code_2p5 char(4),")
        Cmd.AppendLine(" etabinfos_couleur int4,")
        Cmd.AppendLine(" etabinfos_web varchar(150)")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_Etab")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Etab')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" etabinfos_id numeric,")
        Cmd.AppendLine(" etab_nom varchar(40)")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_EtabConfig")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" etabconfig_id numeric,")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" etabconfig_look_vacances bool,")
        Cmd.AppendLine(" etabconfig_codage char(1),")
        Cmd.AppendLine(" etabconfig_save_tentative bool,")
        Cmd.AppendLine(" etabconfig_nb_jours_archive int2,")
        Cmd.AppendLine(" etabconfig_codage_multi bool,")
        Cmd.AppendLine(" etabconfig_carte2_use bool,")
        Cmd.AppendLine(" etabconfig_j_ouvres int2,")
        Cmd.AppendLine(" etabconfig_save_anomalie bool")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_EtabCompta")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_EtabCompta')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" etabcompta_id numeric,")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" etabcompta_num_be int4,")
        Cmd.AppendLine(" etabcompta_visa_be text,")
        Cmd.AppendLine(" etabcompta_num_fqe int4,")
        Cmd.AppendLine(" etabcompta_visa_fqe text,")
        Cmd.AppendLine(" etabcompta_num_fact int4,")
        Cmd.AppendLine(" etabcompta_visa_fact text,")
        Cmd.AppendLine(" etabcompta_num_bfm int4,")
        Cmd.AppendLine(" etabcompta_visa_bfm text,")
        Cmd.AppendLine(" etabcompta_delai_exig int2,")
        Cmd.AppendLine(" etabcompta_cpt_cpy bool,")
        Cmd.AppendLine(" etabcompta_taux_particip int2,")
        Cmd.AppendLine(" etabcompta_max_versement int4,")
        Cmd.AppendLine(" etabcompta_rmp_due bool,")
        Cmd.AppendLine(" etabcompta_remb_seuil_bas int4,")
        Cmd.AppendLine(" etabcompta_remb_seuil_haut int4,")
        Cmd.AppendLine(" etabcompta_visa_remb_disktg text,")
        Cmd.AppendLine(" etabcompta_visa_prelev_disktg text")
        Cmd.AppendLine(" );")
        ' INT_EtabEspaceNum is copied after TSF_Etab because its etab_id foreign key needs the
        ' referenced tsf_etab rows to exist locally at insert time. Its definition list repeats
        ' the nine columns of the table created above, in the same order.
        Cmd.AppendLine(" INSERT INTO INT_EtabEspaceNum")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM INT_EtabEspaceNum')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" etabespacenum_id numeric,")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" etabespacenum_login varchar(4),")
        Cmd.AppendLine(" etabespacenum_pwd varchar(20),")
        Cmd.AppendLine(" etabespacenum_synchrook bool,")
        Cmd.AppendLine(" etabespacenum_datelastsynchro timestamp without time zone,")
        Cmd.AppendLine(" etabespacenum_bornereserv int2,")
        Cmd.AppendLine(" etabespacenum_autorisepaiement bool,")
        Cmd.AppendLine(" etabespacenum_autorisereserv bool")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO ZZZ_CodageCarte")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" codagecarte_id numeric,")
        Cmd.AppendLine(" codagecarte_codage char(1),")
        Cmd.AppendLine(" codagecarte_debut int4,")
        Cmd.AppendLine(" codagecarte_fin int4,")
        Cmd.AppendLine(" etab_id numeric")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO RSV_Config")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RSV_Config')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" config_id numeric,")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" config_active int2,")
        Cmd.AppendLine(" config_conf_elv int2,")
        Cmd.AppendLine(" config_conf_com int2,")
        Cmd.AppendLine(" config_conf_stg int2,")
        Cmd.AppendLine(" config_save_tentative bool")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_ExploitSelf")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" exploitself_id numeric,")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" exploitself_autorisations int8,")
        Cmd.AppendLine(" exploitself_nbmulti_elv_arg int2,")
        Cmd.AppendLine(" exploitself_nbmulti_com_arg int2,")
        Cmd.AppendLine(" exploitself_nbmulti_elv_for int2,")
        Cmd.AppendLine(" exploitself_nbmulti_com_for int2,")
        Cmd.AppendLine(" exploitself_seuil_averto int2,")
        Cmd.AppendLine(" exploitself_nbmulti_stg_arg int2,")
        Cmd.AppendLine(" exploitself_nbmulti_stg_for int2,")
        Cmd.AppendLine(" exploitself_save_tentative bool,")
        Cmd.AppendLine(" exploitself_nbrepasneg_elv int2,")
        Cmd.AppendLine(" exploitself_nbrepasneg_com int2,")
        Cmd.AppendLine(" exploitself_nbrepasneg_stg int2")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_LimiteCouvert")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_LimiteCouvert')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" limitecouvert_id numeric,")
        Cmd.AppendLine(" limitecouvert_lun int4,")
        Cmd.AppendLine(" limitecouvert_mar int4,")
        Cmd.AppendLine(" limitecouvert_mer int4,")
        Cmd.AppendLine(" limitecouvert_jeu int4,")
        Cmd.AppendLine(" limitecouvert_ven int4,")
        Cmd.AppendLine(" limitecouvert_sam int4,")
        Cmd.AppendLine(" limitecouvert_dim int4,")
        Cmd.AppendLine(" limitecouvert_usage int2,")
        Cmd.AppendLine(" appli_id numeric,")
        Cmd.AppendLine(" limitecouvert_borne int2,")
        Cmd.AppendLine(" limitecouvert_lib varchar(50)")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_Compte")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Compte')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" compte_id numeric,")
        Cmd.AppendLine(" compte_cpt_affect varchar(10),")
        Cmd.AppendLine(" compte_lib varchar(30),")
        Cmd.AppendLine(" compte_bloque bool,")
        Cmd.AppendLine(" appli_id numeric")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_CptAffect")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" cptaffect_id numeric,")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" compte_id numeric,")
        Cmd.AppendLine(" cptaffect_application int4")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_Tva")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Tva')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" tva_id numeric,")
        Cmd.AppendLine(" tva_taux int4")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_Tarif")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" tarif_id numeric,")
        Cmd.AppendLine(" tva_id numeric,")
        Cmd.AppendLine(" appli_id numeric,")
        Cmd.AppendLine(" tarif_num_tarif int2,")
        Cmd.AppendLine(" tarif_lib varchar(20),")
        Cmd.AppendLine(" tarif_couleur int4,")
        Cmd.AppendLine(" tarif_cj bool")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_Prix")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Prix')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" prix_id numeric,")
        Cmd.AppendLine(" tarif_id numeric,")
        Cmd.AppendLine(" prix_borne int2,")
        Cmd.AppendLine(" prix_montant int4,")
        Cmd.AppendLine(" prix_usage int2")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_Regime")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Regime')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" regime_id numeric,")
        Cmd.AppendLine(" regime_lib varchar(30),")
        Cmd.AppendLine(" regime_num int4,")
        Cmd.AppendLine(" regime_defaut_mode int2,")
        Cmd.AppendLine(" regime_defaut_tarif_self numeric")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_Majoration")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" majoration_id numeric,")
        Cmd.AppendLine(" appli_id numeric,")
        Cmd.AppendLine(" majoration_lib varchar(20),")
        Cmd.AppendLine(" majoration_montant int4,")
        Cmd.AppendLine(" majoration_type int2,")
        Cmd.AppendLine(" majoration_usage int2,")
        Cmd.AppendLine(" majoration_objet numeric,")
        Cmd.AppendLine(" majoration_autoforcer_anomalie_self boolean")
        Cmd.AppendLine(" );")
        ' The function only inserts and does not empty the target tables first. Rows whose primary
        ' keys already exist locally make the whole call fail.
        Cmd.AppendLine(" RETURN;")
        Cmd.AppendLine(" END;$BODY$")
        Cmd.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        Cmd.AppendLine(" ALTER FUNCTION importtables2(character varying) OWNER TO postgres;")

        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Création de la table int_hoteespacenum
        'Etat : Fait
        Cmd.AppendLine("CREATE TABLE int_hoteespacenum")
        Cmd.AppendLine("(")
        Cmd.AppendLine("hoteespacenum_id numeric NOT NULL,")
        Cmd.AppendLine("hote_id numeric NOT NULL,")
        Cmd.AppendLine("hoteespacenum_autorisepaiement boolean NOT NULL DEFAULT false,")
        Cmd.AppendLine("hoteespacenum_login character varying(20) DEFAULT ''::character varying,")
        Cmd.AppendLine("hoteespacenum_pwd character varying(20) DEFAULT ''::character varying,")
        Cmd.AppendLine("hoteespacenum_autorisereserv boolean NOT NULL DEFAULT false,")
        Cmd.AppendLine("hoteespacenum_datemailenvoye timestamp without time zone,")
        Cmd.AppendLine("hoteespacenum_dataenvoye boolean NOT NULL DEFAULT false,")
        Cmd.AppendLine("hoteespacenum_etabsynchronise boolean NOT NULL DEFAULT false,")
        Cmd.AppendLine("CONSTRAINT int_hoteespacenum_pkey PRIMARY KEY (hoteespacenum_id),")
        Cmd.AppendLine("CONSTRAINT espacenum_hote FOREIGN KEY (hote_id)")
        Cmd.AppendLine("REFERENCES tsf_hote (hote_id) MATCH SIMPLE")
        Cmd.AppendLine("ON UPDATE CASCADE ON DELETE CASCADE")
        Cmd.AppendLine(")")
        Cmd.AppendLine("WITHOUT OIDS;")
        Cmd.AppendLine("ALTER TABLE int_hoteespacenum OWNER TO postgres;")
        Cmd.AppendLine("CREATE INDEX fki_hoteespacenum_hote")
        Cmd.AppendLine("ON int_hoteespacenum")
        Cmd.AppendLine("USING btree")
        Cmd.AppendLine("(hote_id);")
        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Migration des id courants suite à la création de la table int_hoteespacenum
        'Etat : Fait
        Cmd.AppendLine("INSERT INTO ZZZ_ServeurId (ServeurId_Nom_Table, ServeurId_Prochain_Id) VALUES ('INT_HoteEspaceNum', 1); ")
        If Not BDD.ExecuteInsert(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Remplissage de la table int_hoteespacenum
        '------------------------------------------------------------------------------------
        'Etat : Fait + service transfert + création
        Cmd.AppendLine("INSERT INTO int_hoteespacenum")
        Cmd.AppendLine("(SELECT NextId('INT_HoteEspaceNum'), Hote_Id, COALESCE(HoteInfos_AutoriseService, False) AS HoteEspaceNum_AutorisePaiement,")
        Cmd.AppendLine("COALESCE(HoteInfos_LoginService,'') AS HoteEspaceNum_Login, COALESCE(HoteInfos_PwdService,'') AS HoteEspaceNum_Pwd,")
        Cmd.AppendLine("False AS HoteEspaceNum_AutoriseReserv, HoteInfos_DateEnvoiService AS HoteEspaceNum_DateMailEnvoye,")
        Cmd.AppendLine("COALESCE(HoteInfos_BloqueLogin, False) AS HoteEspaceNum_DataEnvoye , False AS HoteEspaceNum_EtabSynchronise")
        Cmd.AppendLine("FROM TSF_Hote")
        Cmd.AppendLine("INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id")
        Cmd.AppendLine(")")
        If Not BDD.ExecuteInsert(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Suppression des champs dans tsf_hoteinfos
        'Etat : Fait + service import
        Cmd.AppendLine("ALTER TABLE tsf_hoteinfos DROP COLUMN hoteinfos_loginservice;")
        Cmd.AppendLine("ALTER TABLE tsf_hoteinfos DROP COLUMN hoteinfos_pwdservice;")
        Cmd.AppendLine("ALTER TABLE tsf_hoteinfos DROP COLUMN hoteinfos_autoriseservice;")
        Cmd.AppendLine("ALTER TABLE tsf_hoteinfos DROP COLUMN hoteinfos_bloquelogin;")
        Cmd.AppendLine("ALTER TABLE tsf_hoteinfos DROP COLUMN hoteinfos_dateenvoiservice;")
        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Modification de la fonction importTables3
        'Etat : Fait + service import
        Cmd.AppendLine("CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)")
        Cmd.AppendLine(" RETURNS void AS")
        Cmd.AppendLine("$BODY$DECLARE")
        Cmd.AppendLine(" Connect ALIAS FOR $1;")
        Cmd.AppendLine(" DateJour ALIAS FOR $2;")
        Cmd.AppendLine(" DateDebut ALIAS FOR $3;")
        Cmd.AppendLine(" DateFin ALIAS FOR $4;")
        Cmd.AppendLine(" AppliUsed ALIAS FOR $5;")
        Cmd.AppendLine(" CptAffectUsed ALIAS FOR $6;")
        Cmd.AppendLine(" AvecAide ALIAS FOR $7;")
        Cmd.AppendLine("BEGIN")
        Cmd.AppendLine(" -- Récupération des données de configuration hote + carte jetable")
        ' The first four blocks copy reference tables whole. Further down, TSF_Groupe is the only
        ' other block without a WHERE condition.
        Cmd.AppendLine(" INSERT INTO RTD_Config")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_Config')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" config_id numeric,")
        Cmd.AppendLine(" config_message_prof varchar(100),")
        Cmd.AppendLine(" config_message_tut varchar(100),")
        Cmd.AppendLine(" config_message_sms varchar(120)")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO RTD_RetardMotif")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_RetardMotif')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" retardmotif_id numeric,")
        Cmd.AppendLine(" retardmotif_code varchar(20),")
        Cmd.AppendLine(" retardmotif_lib varchar(50)")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO RTD_Grille")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_Grille')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" grille_id numeric,")
        Cmd.AppendLine(" grille_lun char(168),")
        Cmd.AppendLine(" grille_mar char(168),")
        Cmd.AppendLine(" grille_mer char(168),")
        Cmd.AppendLine(" grille_jeu char(168),")
        Cmd.AppendLine(" grille_ven char(168),")
        Cmd.AppendLine(" grille_sam char(168),")
        Cmd.AppendLine(" grille_dim char(168),")
        Cmd.AppendLine(" grille_lib varchar(20)")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_JetDistrib")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" jetdistrib_id numeric,")
        Cmd.AppendLine(" jetdistrib_lib varchar(20),")
        Cmd.AppendLine(" etab_id numeric")
        Cmd.AppendLine(" );")
        ' Only TSF_Jet rows whose Jet_Brule and Jet_Purge are both NULL are copied. The TSF_Quota
        ' block below applies the same test to a joined TSF_Jet, so quotas kept through that test
        ' refer to copied rows.
        Cmd.AppendLine(" INSERT INTO TSF_Jet")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * ")
        Cmd.AppendLine(" FROM TSF_Jet")
        Cmd.AppendLine(" WHERE (TSF_Jet.Jet_Brule IS Null")
        Cmd.AppendLine(" AND TSF_Jet.Jet_Purge IS Null)')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" jet_id numeric,")
        Cmd.AppendLine(" jetdistrib_id numeric,")
        Cmd.AppendLine(" jet_cj int8,")
        Cmd.AppendLine(" tarif_id numeric,")
        Cmd.AppendLine(" jet_active timestamp,")
        Cmd.AppendLine(" jet_brule timestamp,")
        Cmd.AppendLine(" jet_purge timestamp,")
        Cmd.AppendLine(" jet_utilisateur varchar(80),")
        Cmd.AppendLine(" jet_memo varchar(250),")
        Cmd.AppendLine(" tarif_mnt int4")
        Cmd.AppendLine(" );")
        ' Only divisions with Division_Sortante = False are copied.
        Cmd.AppendLine(" INSERT INTO TSF_Division")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * ")
        Cmd.AppendLine(" FROM TSF_Division")
        Cmd.AppendLine(" WHERE TSF_Division.Division_Sortante = False')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" division_id numeric,")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" niveau_id numeric,")
        Cmd.AppendLine(" grille_id numeric,")
        Cmd.AppendLine(" division_divcod varchar(50),")
        Cmd.AppendLine(" division_lib varchar(20),")
        Cmd.AppendLine(" division_sortante bool")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_HoteInfos")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteInfos.*")
        Cmd.AppendLine(" FROM TSF_HoteInfos")
        ' The remote WHERE clause is built at call time. The quote closes the literal, the text
        ' returned by get_importwhere for this table name is concatenated, and ' ' reopens and
        ' closes the remainder. Whatever that function returns therefore becomes the condition
        ' evaluated on the remote server. The definition list above no longer names the five
        ' hoteinfos columns dropped earlier.
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" hoteinfos_id numeric,")
        Cmd.AppendLine(" hoteinfos_tel_dom varchar(20),")
        Cmd.AppendLine(" hoteinfos_tel_bur varchar(20),")
        Cmd.AppendLine(" hoteinfos_erenom varchar(30),")
        Cmd.AppendLine(" hoteinfos_erepre varchar(30),")
        Cmd.AppendLine(" hoteinfos_ereadr1 varchar(30),")
        Cmd.AppendLine(" hoteinfos_ereadr2 varchar(30),")
        Cmd.AppendLine(" hoteinfos_erelcom varchar(30),")
        Cmd.AppendLine(" hoteinfos_erecld char(6),")
        Cmd.AppendLine(" hoteinfos_elenoet char(5),")
        Cmd.AppendLine(" hoteinfos_ereno char(5),")
        Cmd.AppendLine(" hoteinfos_mail1 varchar(50),")
        Cmd.AppendLine(" hoteinfos_mail2 varchar(50),")
        Cmd.AppendLine(" hoteinfos_web varchar(50),")
        Cmd.AppendLine(" hoteinfos_identifiant varchar(15),")
        Cmd.AppendLine(" hoteinfos_annexe varchar(20),")
        Cmd.AppendLine(" hoteinfos_gsm varchar(14),")
        Cmd.AppendLine(" hoteinfos_gsm_tuteur varchar(15),")
        Cmd.AppendLine(" hoteinfos_corres_debut date,")
        Cmd.AppendLine(" hoteinfos_corres_fin date,")
        Cmd.AppendLine(" hoteinfos_redoublant bool,")
        Cmd.AppendLine(" hoteinfos_tag1 varchar(50),")
        Cmd.AppendLine(" hoteinfos_tag2 varchar(50),")
        Cmd.AppendLine(" hoteinfos_lastmodif date,")
        Cmd.AppendLine(" hoteinfos_bookmark1 bool,")
        Cmd.AppendLine(" hoteinfos_bookmark2 bool,")
        Cmd.AppendLine(" hoteinfos_bookmark3 bool,")
        Cmd.AppendLine(" hoteinfos_creation date,")
        Cmd.AppendLine(" hoteinfos_immatriculation varchar(25),")
        Cmd.AppendLine(" hoteinfos_tel_dom_bis varchar(20),")
        Cmd.AppendLine(" hoteinfos_tel_bur_bis varchar(20),")
        Cmd.AppendLine(" hoteinfos_erenom_bis varchar(30),")
        Cmd.AppendLine(" hoteinfos_erepre_bis varchar(30),")
        Cmd.AppendLine(" hoteinfos_ereadr1_bis varchar(30),")
        Cmd.AppendLine(" hoteinfos_ereadr2_bis varchar(30),")
        Cmd.AppendLine(" hoteinfos_erecld_bis char(6),")
        Cmd.AppendLine(" hoteinfos_erelcom_bis varchar(30),")
        Cmd.AppendLine(" hoteinfos_mail2_bis varchar(50),")
        Cmd.AppendLine(" hoteinfos_gsm_tuteur_bis varchar(15),")
        Cmd.AppendLine(" hoteinfos_ine char(11),")
        Cmd.AppendLine(" hoteinfos_numelv numeric,")
        Cmd.AppendLine(" hoteinfos_revenu_fiscal integer, ")
        Cmd.AppendLine(" hoteinfos_nb_enfants_charge smallint")
        Cmd.AppendLine(" );")
        ' hote_pwd is varchar(10) in this list, enough for the five-character passwords that
        ' getvalidepwd() returns.
        Cmd.AppendLine(" INSERT INTO TSF_Hote")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Hote.*")
        Cmd.AppendLine(" FROM TSF_Hote")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" regime_id numeric,")
        Cmd.AppendLine(" division_id numeric,")
        Cmd.AppendLine(" etab_id numeric,")
        Cmd.AppendLine(" hoteinfos_id numeric,")
        Cmd.AppendLine(" hote_elecom int2,")
        Cmd.AppendLine(" hote_elenom varchar(25),")
        Cmd.AppendLine(" hote_elepre varchar(25),")
        Cmd.AppendLine(" hote_carte int4,")
        Cmd.AppendLine(" hote_carte2 varchar(20),")
        Cmd.AppendLine(" hote_mode int2,")
        Cmd.AppendLine(" hote_carte_pass bool,")
        Cmd.AppendLine(" hote_elesexe char(1),")
        Cmd.AppendLine(" hote_photo varchar(255),")
        Cmd.AppendLine(" hote_cas_particulier bool,")
        Cmd.AppendLine(" hote_naissance date,")
        Cmd.AppendLine(" hote_fiche_bloque bool,")
        Cmd.AppendLine(" hote_supprime bool,")
        Cmd.AppendLine(" hote_cache bool,")
        Cmd.AppendLine(" hote_carte_codee int4,")
        Cmd.AppendLine(" hote_date_sortie date,")
        Cmd.AppendLine(" hote_carte_expiration date,")
        Cmd.AppendLine(" hote_pwd varchar(10),")
        Cmd.AppendLine(" hote_carte3 varchar(20)")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_HoteMemo")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteMemo.*")
        Cmd.AppendLine(" FROM TSF_HoteMemo")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" hotememo_id numeric,")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" hotememo_memo1 text,")
        Cmd.AppendLine(" hotememo_memo2 text, ")
        Cmd.AppendLine(" hotememo_memo3 text ")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_Message")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Message.*")
        Cmd.AppendLine(" FROM TSF_Message")
        ' Inside the PL/pgSQL literal, ''' produces a single quote in the remote query, so
        ' DateJour reaches it as a quoted literal. A message is kept when its display end is on or
        ' after that day or when it has no end.
        Cmd.AppendLine(" WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''")
        Cmd.AppendLine(" OR TSF_Message.Message_Aff_Fin IS Null)")
        Cmd.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" message_id numeric,")
        Cmd.AppendLine(" message_lib varchar(255),")
        Cmd.AppendLine(" message_aff_debut date,")
        Cmd.AppendLine(" message_aff_fin date,")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" message_date_lecture timestamp,")
        Cmd.AppendLine(" message_acquitte boolean")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_PlanningPresence")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* ")
        Cmd.AppendLine(" FROM TSF_PlanningPresence")
        ' Presence rows are limited to the closed range from DateDebut to DateFin, both bounds
        ' included, on top of the get_importwhere condition.
        Cmd.AppendLine(" WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''")
        Cmd.AppendLine(" AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')")
        Cmd.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" planningpresence_id numeric,")
        Cmd.AppendLine(" planningpresence_date date,")
        Cmd.AppendLine(" hote_id numeric")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_Groupe")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" groupe_id numeric,")
        Cmd.AppendLine(" groupe_lib varchar(20),")
        Cmd.AppendLine(" groupe_note varchar(50)")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_GroupeHote")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_GroupeHote.* ")
        Cmd.AppendLine(" FROM TSF_GroupeHote")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" groupe_id numeric,")
        Cmd.AppendLine(" hote_id numeric")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_HoteProfil")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteProfil.*")
        Cmd.AppendLine(" FROM TSF_HoteProfil")
        ' The join to TSF_Hote happens on the remote side while only TSF_HoteProfil.* is selected,
        ' so the result still matches the profile column list below.
        Cmd.AppendLine(" INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" hoteprofil_id numeric,")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" groupe_id numeric,")
        Cmd.AppendLine(" hoteprofil_pass_max_passages int2,")
        Cmd.AppendLine(" hoteprofil_pass_self_valid date,")
        Cmd.AppendLine(" hoteprofil_pass_self_repas int2,")
        Cmd.AppendLine(" hoteprofil_pass_acces_valid date,")
        Cmd.AppendLine(" hoteprofil_reserve int2,")
        Cmd.AppendLine(" hoteprofil_self int2,")
        Cmd.AppendLine(" hoteprofil_general int2,")
        Cmd.AppendLine(" hoteprofil_acces int2,")
        Cmd.AppendLine(" hoteprofil_cafeteria int2,")
        Cmd.AppendLine(" hoteprofil_forfait_module int2,")
        Cmd.AppendLine(" config_id numeric,")
        Cmd.AppendLine(" hoteprofil_photocopie int2,")
        Cmd.AppendLine(" hoteprofil_photocopie_mntnegatif integer,")
        Cmd.AppendLine(" hoteprofil_photocopie_debut date,")
        Cmd.AppendLine(" hoteprofil_photocopie_fin date")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_Opposition")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Opposition.* ")
        Cmd.AppendLine(" FROM TSF_Opposition")
        ' Same open-ended rule as for messages: an opposition is copied when its end is on or
        ' after DateJour or is NULL, and when it also passes the get_importwhere condition.
        Cmd.AppendLine(" WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)")
        Cmd.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" opposition_id numeric,")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" appli_id numeric,")
        Cmd.AppendLine(" groupe_id numeric,")
        Cmd.AppendLine(" opposition_debut date,")
        Cmd.AppendLine(" opposition_raison varchar(50),")
        Cmd.AppendLine(" opposition_usage int2,")
        Cmd.AppendLine(" opposition_borne int2,")
        Cmd.AppendLine(" opposition_fin date,")
        Cmd.AppendLine(" opposition_generer_par int2")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO RTD_Retard")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT RTD_Retard.*")
        Cmd.AppendLine(" FROM RTD_Retard")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'RTD_Retard', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1( ")
        Cmd.AppendLine("  retard_id numeric, ")
        Cmd.AppendLine("  hote_id numeric, ")
        Cmd.AppendLine("  retard_manuel bool, ")
        Cmd.AppendLine("  retard_sms bool, ")
        Cmd.AppendLine("  retard_date_heure timestamp, ")
        Cmd.AppendLine("  retard_acquitte timestamp, ")
        Cmd.AppendLine("  retard_lettre timestamp, ")
        Cmd.AppendLine("  retard_local bool, ")
        Cmd.AppendLine("  retard_num_serie numeric, ")
        Cmd.AppendLine("  retardmotif_code varchar(20),")
        Cmd.AppendLine("  retardmotif_lib varchar(50)")
        Cmd.AppendLine("); ")
        Cmd.AppendLine(" INSERT INTO TSF_Quota")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Quota.*")
        Cmd.AppendLine(" FROM TSF_Quota")
        ' A quota must still be current, meaning its end is on or after DateJour or there is no
        ' end. It must then either belong to a TSF_Jet row whose Jet_Brule and Jet_Purge are NULL,
        ' or pass the get_importwhere condition. The LEFT JOIN keeps quotas without a Jet_Id, and
        ' those can only qualify through the second branch.
        Cmd.AppendLine(" LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id")
        Cmd.AppendLine(" WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)")
        Cmd.AppendLine(" AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)")
        Cmd.AppendLine(" OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') ")
        Cmd.AppendLine(" ) ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" quota_id numeric,")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" appli_id numeric,")
        Cmd.AppendLine(" groupe_id numeric,")
        Cmd.AppendLine(" quota_qte int4,")
        Cmd.AppendLine(" quota_mnt int4,")
        Cmd.AppendLine(" quota_borne int2,")
        Cmd.AppendLine(" quota_usage int2,")
        Cmd.AppendLine(" quota_debut date,")
        Cmd.AppendLine(" quota_fin date,")
        Cmd.AppendLine(" jet_id numeric,")
        Cmd.AppendLine(" quota_frequence int2")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_Automatic")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Automatic.*")
        Cmd.AppendLine(" FROM TSF_Automatic")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" automatic_id numeric,")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" automatic_debut date,")
        Cmd.AppendLine(" automatic_raison varchar(50),")
        Cmd.AppendLine(" automatic_action int2,")
        Cmd.AppendLine(" automatic_borne int2")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_HotePrioritaireOccas")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*")
        Cmd.AppendLine(" FROM TSF_HotePrioritaireOccas")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" hoteprioritaireoccas_id numeric,")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" hoteprioritaireoccas_usage int2,")
        Cmd.AppendLine(" hoteprioritaireoccas_date date")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_HoteCompte")
        Cmd.AppendLine(" SELECT *")
        ' Instead of copying TSC_HoteCompte rows, the remote query rebuilds one balance per
        ' Hote_Id and Compte_Id, stamped with DateJour as HoteCompte_Date and with a NULL
        ' Periode_Id. The inner UNION supplies two kinds of rows, the latest snapshot without a
        ' period and a journal total, and the outer GROUP BY adds them together.
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id ")
        Cmd.AppendLine(" FROM ( ")
        Cmd.AppendLine(" ")
        Cmd.AppendLine(" SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date ")
        Cmd.AppendLine(" FROM TSC_HoteCompte ")
        Cmd.AppendLine(" WHERE TSC_HoteCompte.Periode_Id Is Null  ")
        ' The correlated MAX keeps, per Hote_Id and Compte_Id, only the row with the most recent
        ' HoteCompte_Date, so older snapshots do not add to the balance.
        Cmd.AppendLine(" AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) ")
        Cmd.AppendLine(" AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' ")
        Cmd.AppendLine(" ")
        Cmd.AppendLine(" UNION ")
        Cmd.AppendLine(" ")
        ' The journal branch takes credit minus debit, counting NULL amounts as 0. It covers
        ' entries that have a Hote_Id, no Bfm_Id and no linked TSC_JournalCreance row; the LEFT
        ' JOIN plus JournalCreance_Id IS Null keeps only unlinked entries. Its date column is NULL
        ' while snapshot rows carry a date, so UNION never merges a journal row with a snapshot
        ' row.
        Cmd.AppendLine(" SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date ")
        Cmd.AppendLine(" FROM TSC_Journal ")
        Cmd.AppendLine(" LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id ")
        Cmd.AppendLine(" WHERE Bfm_Id IS Null ")
        Cmd.AppendLine(" AND JournalCreance_Id IS Null ")
        Cmd.AppendLine(" AND Hote_Id IS NOT Null ")
        ' The upper bound is the end of DateJour. The remote side evaluates ('<DateJour>'::date ||
        ' ' 23:59:59')::timestamp, so every entry during that day is counted.
        Cmd.AppendLine(" AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp ")
        ' This call passes a sixth argument, False, which the other get_importwhere calls leave
        ' out.
        Cmd.AppendLine(" AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   ")
        Cmd.AppendLine(" GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id ")
        Cmd.AppendLine(" ")
        Cmd.AppendLine(" ORDER BY Hote_Id, Compte_Id, HoteCompte_Date ")
        Cmd.AppendLine(" ")
        Cmd.AppendLine(" ) AS HoteCompteEpure ")
        Cmd.AppendLine(" ")
        ' Worked example: a latest snapshot of 500, plus journal entries of credit 300 and debit
        ' 100 for the same Hote_Id and Compte_Id, give inner rows of 500 and 200, and the copied
        ' row has a solde of 700. With no snapshot, the journal total alone is copied; with no
        ' qualifying journal entry, the snapshot alone is copied.
        Cmd.AppendLine(" GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')")
        Cmd.AppendLine(" ")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" compte_id numeric,")
        Cmd.AppendLine(" hote_id numeric,")
        Cmd.AppendLine(" hotecompte_solde int8,")
        Cmd.AppendLine(" hotecompte_date date,")
        Cmd.AppendLine(" periode_id numeric")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_HoteTarif")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSC_HoteTarif.*")
        Cmd.AppendLine(" FROM TSC_HoteTarif")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" tarif_id numeric,")
        Cmd.AppendLine(" hote_id numeric")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSC_HoteMajoration")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*")
        Cmd.AppendLine(" FROM TSC_HoteMajoration")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" majoration_id numeric,")
        Cmd.AppendLine(" hote_id numeric")
        Cmd.AppendLine(" );")
        Cmd.AppendLine(" INSERT INTO TSF_CarteRemplace")
        Cmd.AppendLine(" SELECT *")
        Cmd.AppendLine(" FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*")
        Cmd.AppendLine(" FROM TSF_CarteRemplace")
        Cmd.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Cmd.AppendLine(" AS Table1(")
        Cmd.AppendLine(" carteremplace_id numeric, ")
        Cmd.AppendLine(" hote_id numeric, ")
        Cmd.AppendLine(" carteremplace_carte int4, ")
        Cmd.AppendLine(" carteremplace_datedistrib timestamp, ")
        Cmd.AppendLine(" carteremplace_datedebut date, ")
        Cmd.AppendLine(" carteremplace_datefin date, ")
        Cmd.AppendLine(" carteremplace_emploi int2, ")
        Cmd.AppendLine(" carteremplace_anomalie int4, ")
        Cmd.AppendLine(" carteremplace_remarque varchar(50),")
        Cmd.AppendLine(" carteremplace_utiliseappli smallint ")
        Cmd.AppendLine(" );")
        ' Like importtables2, this function only inserts and relies on the local tables not
        ' already holding the imported keys.
        Cmd.AppendLine(" RETURN;")
        Cmd.AppendLine(" END;$BODY$")
        Cmd.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        Cmd.AppendLine(" ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;")

        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Modification de la fonction getValidePwd() & getValidePwd(integer, text)
        '------------------------------------------------------------------------------------
        'Etat : Fait
        Cmd.AppendLine("DROP FUNCTION getvalidepwd();")
        Cmd.AppendLine("CREATE OR REPLACE FUNCTION getvalidepwd()")
        Cmd.AppendLine("RETURNS character varying AS")
        Cmd.AppendLine("$BODY$DECLARE")
        Cmd.AppendLine("BEGIN")
        Cmd.AppendLine("-- Fonction qui renvoi un mot de passe non répertorié dans la base sur 5 caractères")
        ' The no-argument form delegates to the two-argument one, asking for five characters
        ' checked against Hote_Pwd. It can be created first because PL/pgSQL resolves the called
        ' function only when the body runs.
        Cmd.AppendLine("RETURN getvalidepwd(5,'Hote_Pwd');")
        Cmd.AppendLine("END;$BODY$")
        Cmd.AppendLine("LANGUAGE 'plpgsql' VOLATILE;")
        Cmd.AppendLine("ALTER FUNCTION getvalidepwd() OWNER TO postgres;")
        ' VB doubles the quotes, so the SQL receives quoted parameter names containing spaces. The
        ' body never uses those names and reads the arguments through the $1 and $2 aliases
        ' declared below.
        Cmd.AppendLine("CREATE OR REPLACE FUNCTION getvalidepwd(""Longueur du mot de passe renvoyé"" integer, ""Champ à comparer pour vérifier si existant""  text)")
        Cmd.AppendLine("RETURNS character varying AS")
        Cmd.AppendLine("$BODY$DECLARE")
        Cmd.AppendLine("iNumAleatoire integer;")
        Cmd.AppendLine("sPassWord varchar := '';")
        Cmd.AppendLine("Result varchar;")
        Cmd.AppendLine("i integer;")
        Cmd.AppendLine("sChar char;")
        ' The alphabet holds 23 lowercase letters, with i, l and o absent, plus the digits 2 to 9:
        ' 31 characters in all.
        Cmd.AppendLine("sChaine varchar := 'abcdefghjkmnpqrstuvwxyz23456789';")
        Cmd.AppendLine("_nbChar ALIAS FOR $1;")
        Cmd.AppendLine("_fieldName ALIAS FOR $2;")
        Cmd.AppendLine("BEGIN")
        Cmd.AppendLine("-- Fonction qui renvoi un mot de passe non répertorié dans la base sur n caractères sur le champ demandé")
        Cmd.AppendLine("LOOP")
        Cmd.AppendLine("FOR i IN 1.._nbChar LOOP")
        Cmd.AppendLine("-- Nombre aléatoire sur la position du caractère")
        ' random() lies in [0,1), so trunc(random() * 31) ranges from 0 to 30, and adding 1 gives
        ' a valid 1-based position for Substring. For example, random() = 0.5 gives trunc(15.5) +
        ' 1 = 16, which is the letter s.
        Cmd.AppendLine("SELECT 1 + trunc(random() * length(sChaine)) into iNumAleatoire;")
        Cmd.AppendLine("SELECT Substring(sChaine, iNumAleatoire, 1) into sChar;")
        Cmd.AppendLine("sPassWord := sPassWord || sChar;")
        Cmd.AppendLine("END LOOP;")
        ' Field names are compared case-insensitively. Hote_Pwd is checked with a static query
        ' against TSF_Hote, while HoteEspaceNum_Pwd and HoteEspaceNum_Login go through the dynamic
        ' branch.
        Cmd.AppendLine("   IF UPPER(_fieldName) = UPPER('Hote_Pwd') THEN ")
        Cmd.AppendLine("--Test si le mot de passe n'est pas déjà attribué")
        Cmd.AppendLine("SELECT Hote_Pwd INTO Result FROM TSF_Hote WHERE Hote_Pwd = sPassWord; ")
        Cmd.AppendLine("   ELSIF UPPER(_fieldName) = UPPER('HoteEspaceNum_Pwd') OR UPPER(_fieldName) = UPPER('HoteEspaceNum_Login') THEN ")
        Cmd.AppendLine("--Test si le mot de passe n'est pas déjà attribué")
        ' The column name comes from the caller, so it is lowered and passed through quote_ident,
        ' and the candidate through quote_literal, before both are assembled into the EXECUTE
        ' text. When no row matches, INTO leaves Result NULL.
        Cmd.AppendLine("EXECUTE 'SELECT ' || quote_ident(lower(_fieldName)) || ' FROM INT_HoteEspaceNum WHERE ' || quote_ident(lower(_fieldName)) || ' = ' || quote_literal(sPassWord) INTO Result; ")
        ' Any other field name leaves the outer loop at once and returns an empty string.
        Cmd.AppendLine("   ELSE ")
        Cmd.AppendLine("sPassWord := '';")
        Cmd.AppendLine("EXIT;")
        Cmd.AppendLine("  END IF;")
        Cmd.AppendLine("--Sortie si mot de passe non attribué  ")
        ' A candidate is accepted only when no existing row holds it. Otherwise the buffer is
        ' emptied and a fresh candidate of the same length is drawn, with no limit on the number
        ' of attempts.
        Cmd.AppendLine("EXIT WHEN Result IS NULL;")
        Cmd.AppendLine("sPassWord := '';")
        Cmd.AppendLine("END LOOP;")
        Cmd.AppendLine("RETURN sPassWord;")
        Cmd.AppendLine("END;$BODY$")
        Cmd.AppendLine("LANGUAGE 'plpgsql' VOLATILE;")
        Cmd.AppendLine("ALTER FUNCTION getvalidepwd(integer, text) OWNER TO postgres;")
        Cmd.AppendLine("COMMENT ON FUNCTION getvalidepwd(integer, text) IS 'Renvoi un mot de passe de n caractères';")
        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        ' --
        ' -- Name: configcharlemagne_importjourforfaitmodule; Type: bool; Schema: public; Owner: postgres
        ' --
        Cmd.AppendLine("ALTER TABLE zzz_configcharlemagne ADD COLUMN configcharlemagne_importjourforfaitmodule bool DEFAULT False;")
        ' Only the exact text 'True' maps to True; 'true', 'False' or anything else maps to False.
        ' The scalar subquery needs exactly one UseForfaitModule row. With none it yields NULL and
        ' the following SET NOT NULL fails; with several, the UPDATE itself errors. Every row of
        ' zzz_configcharlemagne receives the same value.
        Cmd.AppendLine("UPDATE zzz_configcharlemagne SET configcharlemagne_importjourforfaitmodule = (SELECT CASE parametre_valeur WHEN 'True' THEN True ELSE False END FROM ZZZ_Parametre WHERE Parametre_Nom = 'UseForfaitModule');")
        Cmd.AppendLine("ALTER TABLE zzz_configcharlemagne ALTER COLUMN configcharlemagne_importjourforfaitmodule SET NOT NULL;")
        Cmd.AppendLine("COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_importjourforfaitmodule IS 'Indique si les infos de jour issues de Charlemagne servent aux jours en dehors du forfait au lieu des jours de repas prevus';")
        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Modification de la vue hoteexport
        'Etat : Fait
        Cmd.AppendLine("DROP VIEW HoteExport;")
        ' Append adds no separator, so every fragment starts or ends with a space; removing one
        ' would glue two identifiers together in the generated SQL. AppendLine appears only where
        ' a newline is harmless.
        Cmd.Append("CREATE OR REPLACE VIEW hoteexport AS ")
        Cmd.Append(" SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom,")
        Cmd.Append(" tsf_hote.hote_elepre, tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_mode, ")
        Cmd.Append(" tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, ")
        Cmd.Append(" tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie,")
        Cmd.Append(" tsf_hote.hote_carte_expiration, tsf_hote.hote_pwd, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_ine, tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_identifiant, tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, tsf_hoteinfos.hoteinfos_corres_fin,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, tsf_hoteinfos.hoteinfos_lastmodif,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, tsf_hoteinfos.hoteinfos_bookmark3,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erenom_bis, tsf_hoteinfos.hoteinfos_erepre_bis,")
        Cmd.Append(" tsf_hoteinfos.hoteinfos_ereadr1_bis, tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis,")
        Cmd.AppendLine("tsf_hoteinfos.hoteinfos_erelcom_bis, tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis,")
        Cmd.Append(" tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.hoteprofil_reserve,")
        Cmd.Append(" tsf_hoteprofil.hoteprofil_acces, tsf_hoteprofil.hoteprofil_photocopie, ")
        ' Each solde_ column is a scalar subquery. Through tsc_cptaffect for the row's etab_id, it
        ' finds the compte_id whose cptaffect_application equals the code chosen by the CASE and
        ' whose compte_cpt_affect begins with 4 (~~ is LIKE). It keeps the first such id with
        ' LIMIT 1 and returns that account's hotecomptesolde_solde for the row. No matching
        ' account, or no balance row, gives NULL.
        Cmd.AppendLine(" ( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        Cmd.Append(" FROM tsc_hotecomptesolde")
        Cmd.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        Cmd.Append(" FROM tsc_cptaffect")
        Cmd.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        Cmd.Append(" WHERE tsc_cptaffect.cptaffect_application =")
        ' hote_elecom values 0, 1 and 2 select codes 10, 12 and 11 here. Any other value yields
        ' NULL, the equality is then never true, and solde_self is NULL. The four balance columns
        ' that follow use the same pattern with codes 20/22/21, 30/32/31, 50/52/51 and 80/82/81.
        Cmd.Append(" CASE tsf_hote.hote_elecom")
        Cmd.Append(" WHEN 0 THEN 10")
        Cmd.Append(" WHEN 1 THEN 12")
        Cmd.Append(" WHEN 2 THEN 11")
        Cmd.Append(" ELSE NULL::integer")
        Cmd.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        Cmd.AppendLine(" LIMIT 1))) AS solde_self,")
        Cmd.Append("( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        Cmd.Append(" FROM tsc_hotecomptesolde")
        Cmd.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        Cmd.Append(" FROM tsc_cptaffect")
        Cmd.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        Cmd.Append(" WHERE tsc_cptaffect.cptaffect_application =")
        Cmd.Append(" CASE tsf_hote.hote_elecom")
        Cmd.Append(" WHEN 0 THEN 20")
        Cmd.Append(" WHEN 1 THEN 22")
        Cmd.Append(" WHEN 2 THEN 21")
        Cmd.Append(" ELSE NULL::integer")
        Cmd.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        Cmd.AppendLine(" LIMIT 1))) AS solde_cafet,")
        Cmd.Append("( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        Cmd.Append(" FROM tsc_hotecomptesolde")
        Cmd.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        Cmd.Append(" FROM tsc_cptaffect")
        Cmd.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        Cmd.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        Cmd.Append(" CASE tsf_hote.hote_elecom")
        Cmd.Append(" WHEN 0 THEN 30")
        Cmd.Append(" WHEN 1 THEN 32")
        Cmd.Append(" WHEN 2 THEN 31")
        Cmd.Append(" ELSE NULL::integer")
        Cmd.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        Cmd.AppendLine(" LIMIT 1))) AS solde_photocopie,")
        Cmd.Append(" (SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        Cmd.Append(" FROM tsc_hotecomptesolde")
        Cmd.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        Cmd.Append(" FROM tsc_cptaffect")
        Cmd.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        Cmd.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        Cmd.Append(" CASE tsf_hote.hote_elecom")
        Cmd.Append(" WHEN 0 THEN 50")
        Cmd.Append(" WHEN 1 THEN 52")
        Cmd.Append(" WHEN 2 THEN 51")
        Cmd.Append(" ELSE NULL::integer")
        Cmd.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        Cmd.AppendLine(" LIMIT 1))) AS solde_acces,")
        Cmd.Append(" (SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        Cmd.Append(" FROM tsc_hotecomptesolde")
        Cmd.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        Cmd.Append(" FROM tsc_cptaffect")
        Cmd.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        Cmd.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        Cmd.Append(" CASE tsf_hote.hote_elecom")
        Cmd.Append(" WHEN 0 THEN 80")
        Cmd.Append(" WHEN 1 THEN 82")
        Cmd.Append(" WHEN 2 THEN 81")
        Cmd.Append(" ELSE NULL::integer")
        Cmd.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        Cmd.AppendLine(" LIMIT 1))) AS solde_article,")
        ' Each label joins the number and the text, so tarif_num_tarif 3 with tarif_lib 'Normal'
        ' gives '3 - Normal'. The filter on tsc_hotetarif.hote_id drops unmatched rows of the LEFT
        ' JOIN. appli_id 1, 3 and 8 select the rows behind tarif_lib_self, tarif_lib_cafet and
        ' tarif_lib_photocop.
        Cmd.Append(" ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        Cmd.AppendLine(" FROM tsc_tarif")
        Cmd.Append(" LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        Cmd.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self,")
        Cmd.Append("   ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        Cmd.AppendLine("      FROM tsc_tarif")
        Cmd.Append("          LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        Cmd.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet,")
        Cmd.Append("   ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        Cmd.AppendLine("      FROM tsc_tarif")
        Cmd.Append("          LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        Cmd.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop,")
        Cmd.Append("  tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, ")
        Cmd.Append("  tsf_division.division_divcod, tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, ")
        Cmd.Append("  tsf_niveau.niveau_lib, tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, ")
        Cmd.Append("  tsf_etabinfos.etabinfos_id, tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, ")
        Cmd.Append("  tsf_etabinfos.etabinfos_ville, tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab,")
        Cmd.Append("  tsf_etabinfos.etabinfos_academie, tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone,")
        Cmd.Append("  tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction,")
        Cmd.Append("  tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, tsf_etabinfos.etabinfos_nom_direction,")
        Cmd.Append("  tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, tsf_etabinfos.etabinfos_code_pays,")
        Cmd.AppendLine("  tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur,")
        Cmd.AppendLine("  tsc_hoterib.hoterib_rib, tsc_hoterib.hoterib_iban, tsc_hoterib.hoterib_bic, tsc_hoterib.hoterib_titulaire, tsc_etabpayeur.etabpayeur_lib")
        Cmd.AppendLine(" FROM tsf_hote")
        Cmd.AppendLine("  LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id")
        Cmd.AppendLine("  LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id")
        Cmd.AppendLine("  LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id")
        Cmd.AppendLine("  LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id")
        Cmd.AppendLine("  LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id")
        Cmd.AppendLine("  LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id")
        Cmd.AppendLine("  LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id")
        ' Only RIB rows with hoterib_rib_principal true are joined. A tsf_hote row without one
        ' still appears, with NULL RIB columns and a NULL etabpayeur_lib.
        Cmd.AppendLine("  LEFT JOIN tsc_hoterib ON (tsc_hoterib.hote_id = tsf_hote.hote_id AND hoterib_rib_principal)")
        Cmd.AppendLine("  LEFT JOIN tsc_etabpayeur ON tsc_hoterib.etabpayeur_id = tsc_etabpayeur.etabpayeur_id;")
        Cmd.AppendLine(" ALTER TABLE hoteexport OWNER TO postgres;")
        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Création de la table TSC_EtabTeneurCompte
        'Etat : Fait  / Sync : fait
        Cmd.Append("CREATE TABLE tsc_etabteneurcompte")
        Cmd.Append("(")
        Cmd.Append("  etabteneurcompte_id numeric NOT NULL, ")
        Cmd.Append("  etabteneurcompte_intitule character varying(40) NOT NULL, ")
        Cmd.Append("  etabteneurcompte_iban character varying(35) NOT NULL, ")
        Cmd.Append("  etabteneurcompte_bic character varying(15) NOT NULL, ")
        Cmd.Append("  etabteneurcompte_codique character varying(7) NOT NULL, ")
        Cmd.Append("  CONSTRAINT pk_tsc_etabteneurcompte PRIMARY KEY (etabteneurcompte_id)")
        Cmd.Append(")")
        Cmd.Append("WITH OIDS;")
        Cmd.Append("ALTER TABLE tsc_etabteneurcompte OWNER TO postgres;")
        Cmd.Append("COMMENT ON COLUMN tsc_etabteneurcompte.etabteneurcompte_id IS 'Identifiant du teneur de compte';")
        Cmd.Append("COMMENT ON COLUMN tsc_etabteneurcompte.etabteneurcompte_intitule IS 'Intitule du teneur de compte';")
        Cmd.Append("COMMENT ON COLUMN tsc_etabteneurcompte.etabteneurcompte_iban IS 'IBAN du teneur de compte';")
        Cmd.Append("COMMENT ON COLUMN tsc_etabteneurcompte.etabteneurcompte_bic IS 'BIC du teneur de compte';")
        Cmd.Append("COMMENT ON COLUMN tsc_etabteneurcompte.etabteneurcompte_codique IS 'Codique du teneur de compte';")
        ' Several steps from here on use ExecuteUpdate instead of ExecuteCommand; with either
        ' call, a False return stops the upgrade.
        If Not BDD.ExecuteUpdate(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Remplissage de la table tsc_etabteneurcompte
        'Etat : Fait
        If Not Data.V51_RemplirTableEtabTeneurCompte() Then
            Return False
        End If

        'Modification de la table tsc_etabrib
        'Etat : Fait
        Cmd.Append("ALTER TABLE tsc_etabrib DROP COLUMN etabrib_lib_ccp;")
        Cmd.Append("ALTER TABLE tsc_etabrib DROP COLUMN etabrib_num_ccp;")
        Cmd.Append("ALTER TABLE tsc_etabrib ADD COLUMN etabrib_ics character varying(13);")
        Cmd.Append("ALTER TABLE tsc_etabrib ADD COLUMN etabteneurcompte_id numeric;")
        Cmd.Append("ALTER TABLE tsc_etabrib ADD CONSTRAINT fk_tsc_etabrib__tsc_etabteneurcompte FOREIGN KEY (etabteneurcompte_id) REFERENCES tsc_etabteneurcompte (etabteneurcompte_id) ON UPDATE CASCADE ON DELETE RESTRICT;")
        Cmd.Append("COMMENT ON COLUMN tsc_etabrib.etabrib_ics IS 'ICS - Identifiant Creancier Sepa est le remplacant du NNE';")
        Cmd.Append("COMMENT ON COLUMN tsc_etabrib.etabteneurcompte_id IS 'Etablissement teneur de compte, celui dont le IBAN sert entre celui du parent et celui de l etablissement';")
        If Not BDD.ExecuteUpdate(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Création de la table TSC_HoteSepa
        'Etat : Fait / Sync : Fait
        Cmd.Append("CREATE TABLE tsc_hotesepa")
        Cmd.Append("(")
        Cmd.Append("  hotesepa_id numeric NOT NULL, ")
        Cmd.Append("  hote_id numeric NOT NULL, ")
        Cmd.Append("  hotesepa_rum character varying(35), ")
        Cmd.Append("  hotesepa_datesignaturemandat date, ")
        Cmd.Append("  hotesepa_previousrum character varying(35), ")
        Cmd.Append("  hotesepa_previousintitulecreancier character varying(40), ")
        Cmd.Append("  hotesepa_previousics character varying(13), ")
        Cmd.Append("  hotesepa_previousibandebiteur character varying(35), ")
        Cmd.Append("  hotesepa_previousbicdebiteur character varying(15), ")
        Cmd.Append("  CONSTRAINT pk_tsc_hotesepa PRIMARY KEY (hotesepa_id),")
        Cmd.Append("  CONSTRAINT fk_tsc_hotesepa__tsf_hote FOREIGN KEY (hote_id) REFERENCES tsf_hote (hote_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE")
        Cmd.Append(")")
        Cmd.Append("WITH OIDS;")
        Cmd.Append("ALTER TABLE tsc_hotesepa OWNER TO postgres;")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hotesepa_id IS 'Identifiant unique';")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hote_id IS 'Id de l hote';")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hotesepa_rum IS 'RUM - Reference Unique de Mandat';")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hotesepa_datesignaturemandat IS 'Date de signature du mandat par le parent';")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hotesepa_previousrum IS 'RUM utilisee dans dernier fichier emis';")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hotesepa_previousintitulecreancier IS 'Dernier creancier utilise : intitule du teneur de compte';")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hotesepa_previousics IS 'Dernier ICS utilise';")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hotesepa_previousibandebiteur IS 'Dernier IBAN de parent utilise';")
        Cmd.Append("COMMENT ON COLUMN tsc_hotesepa.hotesepa_previousbicdebiteur IS 'Dernier BIC de parent utilise';")
        If Not BDD.ExecuteUpdate(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Remplissage de la table tsc_hotesepa
        'Etat : Fait
        If Not Data.V51_RemplirTableHoteSepa() Then
            Return False
        End If

        ' --
        ' -- Name: zzz_sepa; Type: table; Schema: public; Owner: postgres; Tablespace:
        ' --
        Cmd.AppendLine("CREATE TABLE zzz_sepa")
        Cmd.AppendLine("(")
        Cmd.AppendLine("  sepa_numreglement integer NOT NULL, ")
        Cmd.AppendLine("  sepa_sct_jour integer NOT NULL, ")
        Cmd.AppendLine("  sepa_sct_numdujour integer NOT NULL, ")
        Cmd.AppendLine("  sepa_sdd_jour integer NOT NULL, ")
        Cmd.AppendLine("  sepa_sdd_numdujour integer NOT NULL ")
        Cmd.AppendLine(")")
        Cmd.AppendLine("WITHOUT OIDS;")
        Cmd.AppendLine("ALTER TABLE zzz_sepa OWNER TO postgres;")
        Cmd.AppendLine("COMMENT ON COLUMN zzz_sepa.sepa_numreglement IS 'Numero de reglement incremente a chaque fichier (SDD ou SCT peu importe)';")
        Cmd.AppendLine("COMMENT ON COLUMN zzz_sepa.sepa_sct_jour IS 'Jour actuel pour savoir ensuite a combien on en est dans les numeros de fichier de ce jour';")
        Cmd.AppendLine("COMMENT ON COLUMN zzz_sepa.sepa_sct_numdujour IS 'Numero du prochain fichier du jour';")
        Cmd.AppendLine("COMMENT ON COLUMN zzz_sepa.sepa_sdd_jour IS 'Jour actuel pour savoir ensuite a combien on en est dans les numeros de fichier de ce jour pour les prevelements';")
        Cmd.AppendLine("COMMENT ON COLUMN zzz_sepa.sepa_sdd_numdujour IS 'Numero du prochain fichier de prelevement du jour';")
        If Not BDD.ExecuteUpdate(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        ' Remplissage de la table zzz_sepa avec la ligne unique
        Cmd.AppendLine("INSERT INTO zzz_sepa")
        Cmd.AppendLine("(")
        Cmd.AppendLine("  sepa_numreglement, ")
        Cmd.AppendLine("  sepa_sct_jour, ")
        Cmd.AppendLine("  sepa_sct_numdujour, ")
        Cmd.AppendLine("  sepa_sdd_jour, ")
        Cmd.AppendLine("  sepa_sdd_numdujour")
        Cmd.AppendLine(") VALUES (")
        Cmd.AppendLine("  1, ")
        Cmd.AppendLine("  10001, ")
        Cmd.AppendLine("  1, ")
        Cmd.AppendLine("  10001, ")
        Cmd.AppendLine("  1 ")
        Cmd.AppendLine(");")
        If Not BDD.ExecuteInsert(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        ' --
        ' -- Name: disktg_sepa_sdd_frst; Type: bool; Schema: public; Owner: postgres
        ' --
        Cmd.AppendLine("ALTER TABLE tsc_disktg ADD COLUMN disktg_sepa_sdd_frst boolean;")
        Cmd.AppendLine("ALTER TABLE tsc_disktg ADD COLUMN disktg_sepa_numreglement integer;")
        Cmd.AppendLine("ALTER TABLE tsc_disktg ADD COLUMN disktg_sepa_jour integer;")
        Cmd.AppendLine("ALTER TABLE tsc_disktg ADD COLUMN disktg_sepa_numdujour integer;")
        Cmd.AppendLine("COMMENT ON COLUMN tsc_disktg.disktg_sepa_sdd_frst IS 'Indique si c est le premier prelevement au titre de ce mandat';")
        Cmd.AppendLine("COMMENT ON COLUMN tsc_disktg.disktg_sepa_numreglement IS 'Numero de reglement de ce fichier incremente a chaque fichier (SDD ou SCT peu importe)';")
        Cmd.AppendLine("COMMENT ON COLUMN tsc_disktg.disktg_sepa_jour IS 'Jour au moment de la creation de ce fichier SEPA';")
        Cmd.AppendLine("COMMENT ON COLUMN tsc_disktg.disktg_sepa_numdujour IS 'Numero du fichier dans le jour de sa creation';")
        Cmd.AppendLine("ALTER TABLE tsc_disktg ALTER COLUMN disktg_sepa_sdd_frst SET DEFAULT false;")
        Cmd.AppendLine("UPDATE tsc_disktg SET disktg_sepa_sdd_frst = false;")
        Cmd.AppendLine("ALTER TABLE tsc_disktg ALTER COLUMN disktg_sepa_sdd_frst SET NOT NULL;")
        If Not BDD.ExecuteCommand(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Modification de la fonction DeleteTablesDistantes
        'Etat : Fait
        Cmd.AppendLine("CREATE OR REPLACE FUNCTION deletetablesdistantes() ")
        Cmd.AppendLine(" RETURNS void AS ")
        Cmd.AppendLine(" $BODY$BEGIN ")
        Cmd.AppendLine(" TRUNCATE ")
        Cmd.AppendLine("	ACC_Regroupement, ")
        Cmd.AppendLine("	ACC_RegroupementLecteur, ")
        Cmd.AppendLine("	ACC_Lecteur, ")
        Cmd.AppendLine("	ACC_GroupeLecteur, ")
        Cmd.AppendLine("	ACC_HoteLecteur, ")
        Cmd.AppendLine("	ACC_Passage, ")
        Cmd.AppendLine("	TSF_Preparation, ")
        Cmd.AppendLine("	TSF_DroitResto, ")
        Cmd.AppendLine("	TSF_DroitRestoGrille, ")
        Cmd.AppendLine("	TSF_HoteDroitResto, ")
        Cmd.AppendLine("	TSF_RegimeDroitResto, ")
        Cmd.AppendLine("	TSF_Groupe, ")
        Cmd.AppendLine("	TSF_GroupeHote, ")
        Cmd.AppendLine("	TSF_HoteProfil, ")
        Cmd.AppendLine("	TSF_Opposition, ")
        Cmd.AppendLine("	TSF_Quota, ")
        Cmd.AppendLine("	TSC_HoteCompteSolde, ")
        Cmd.AppendLine("	INT_CreationCompte, ")
        Cmd.AppendLine("	WEB_SelfPassage, ")
        Cmd.AppendLine("	WEB_VisionConfig, ")
        Cmd.AppendLine("	WEB_SelfConfig, ")
        Cmd.AppendLine("	WEB_UserFiltres, ")
        Cmd.AppendLine("	TSC_HoteSepa, ")
        Cmd.AppendLine("	INT_HoteEspaceNum, ")
        Cmd.AppendLine("	TSF_Hote, ")
        Cmd.AppendLine("	AID_HoteAide, ")
        Cmd.AppendLine("	BAI_FraisRetenus, ")
        Cmd.AppendLine("	BAI_HoteBail, ")
        Cmd.AppendLine("	TSF_CarteRemplace, ")
        Cmd.AppendLine("	CFT_Interdit, ")
        Cmd.AppendLine("	ELRETRA_Creance, ")
        Cmd.AppendLine("	ELRETRA_SousCreance, ")
        Cmd.AppendLine("	ELRETRA_Ro, ")
        Cmd.AppendLine("	ELRETRA_BourseAttrib, ")
        Cmd.AppendLine("	ELRETRA_ConstatCreance, ")
        Cmd.AppendLine("	ELRETRA_Rappel, ")
        Cmd.AppendLine("	ELRETRA_RmFixe, ")
        Cmd.AppendLine("	ELRETRA_RmVar, ")
        Cmd.AppendLine("	GCL_HoteTypeHote, ")
        Cmd.AppendLine("	GCL_Pret, ")
        Cmd.AppendLine("	TSF_Document, ")
        Cmd.AppendLine("	TSF_Message, ")
        Cmd.AppendLine("	TSF_PlanningPresence, ")
        Cmd.AppendLine("	TSC_Journal, ")
        Cmd.AppendLine("	CFT_Conso, ")
        Cmd.AppendLine("	ART_Conso, ")
        Cmd.AppendLine("	TSC_JournalEncaiss, ")
        Cmd.AppendLine("	TSC_JournalCreance, ")
        Cmd.AppendLine("	TSC_JournalPhotocopie, ")
        Cmd.AppendLine("	TSC_JournalPrecontrol, ")
        Cmd.AppendLine("	TSC_JournalReservation, ")
        Cmd.AppendLine("	RSV_Passage, ")
        Cmd.AppendLine("	RTD_Presence, ")
        Cmd.AppendLine("	RTD_RetardMotif, ")
        Cmd.AppendLine("	RTD_Retard, ")
        Cmd.AppendLine("	SND_SondageHote, ")
        Cmd.AppendLine("	ELRETRA_SubventionAttrib, ")
        Cmd.AppendLine("	TSC_Caution, ")
        Cmd.AppendLine("	TSC_DiskTG, ")
        Cmd.AppendLine("	TSC_Facture, ")
        Cmd.AppendLine("	TSC_DetailFacture, ")
        Cmd.AppendLine("	TSC_HoteRib, ")
        Cmd.AppendLine("	TSC_HoteCompte, ")
        Cmd.AppendLine("	TSC_HoteMajoration, ")
        Cmd.AppendLine("	TSC_HoteTarif, ")
        Cmd.AppendLine("	TSC_JournalResto, ")
        Cmd.AppendLine("	TSF_Automatic, ")
        Cmd.AppendLine("	TSF_EventFiche, ")
        Cmd.AppendLine("	TSF_HotePrioritaireOccas, ")
        Cmd.AppendLine("	TSF_HoteMemo, ")
        Cmd.AppendLine("	VOY_HoteVoyage, ")
        Cmd.AppendLine("	KSK_Encaiss, ")
        Cmd.AppendLine("	KSK_JetVendu, ")
        Cmd.AppendLine("	KSK_Prelev, ")
        Cmd.AppendLine("	TSF_HoteInfos, ")
        Cmd.AppendLine("	RTD_Grille, ")
        Cmd.AppendLine("	TSF_Division, ")
        Cmd.AppendLine("	RTD_Config, ")
        Cmd.AppendLine("	TSC_Tva, ")
        Cmd.AppendLine("	BAI_ArticleFacture, ")
        Cmd.AppendLine("	TSC_Tarif, ")
        Cmd.AppendLine("	TSF_Jet, ")
        Cmd.AppendLine("	TSC_Prix, ")
        Cmd.AppendLine("	CFT_Article, ")
        Cmd.AppendLine("	CFT_ArticleEcran, ")
        Cmd.AppendLine("	CAN_Config, ")
        Cmd.AppendLine("	ART_Article, ")
        Cmd.AppendLine("	TSF_HistoDivision,")
        Cmd.AppendLine("	TSF_HistoTarif,")
        Cmd.AppendLine("	TSF_EtabInfos, ")
        Cmd.AppendLine("	INT_EtabEspaceNum, ")
        Cmd.AppendLine("	TSF_Etab, ")
        Cmd.AppendLine("	TSF_JetDistrib, ")
        Cmd.AppendLine("	TSC_Be, ")
        Cmd.AppendLine("	TSC_BFM, ")
        Cmd.AppendLine("	CFT_Config, ")
        Cmd.AppendLine("	ELRETRA_Cloture, ")
        Cmd.AppendLine("	ELRETRA_Constat, ")
        Cmd.AppendLine("	ELRETRA_ConstatEnCours, ")
        Cmd.AppendLine("	ELRETRA_Forfait, ")
        Cmd.AppendLine("	TSC_CptAffect, ")
        Cmd.AppendLine("	TSC_Fqe, ")
        Cmd.AppendLine("	GCL_Batiment, ")
        Cmd.AppendLine("	GCL_Porte, ")
        Cmd.AppendLine("	BAI_Bail, ")
        Cmd.AppendLine("	GCL_Open, ")
        Cmd.AppendLine("	RSV_Config, ")
        Cmd.AppendLine("	ELRETRA_StatElretraForfait, ")
        Cmd.AppendLine("	TSC_CompteEtab, ")
        Cmd.AppendLine("	TSC_EtabCompta, ")
        Cmd.AppendLine("	TSC_EtabRib, ")
        Cmd.AppendLine("	TSC_EtabTeneurCompte, ")
        Cmd.AppendLine("	TSF_EtabConfig, ")
        Cmd.AppendLine("	ZZZ_CodageCarte, ")
        Cmd.AppendLine("	TSF_ExploitSelf, ")
        Cmd.AppendLine("	TSC_AnneeCivile, ")
        Cmd.AppendLine("	ELRETRA_SubventionVarTranche_Regime, ")
        Cmd.AppendLine("	ELRETRA_SubventionVarTranche, ")
        Cmd.AppendLine("	TSC_Periode, ")
        Cmd.AppendLine("	ELRETRA_BoursePeriode, ")
        Cmd.AppendLine("	ELRETRA_SaisieMultipleHisto, ")
        Cmd.AppendLine("	ELRETRA_SubventionPeriode, ")
        Cmd.AppendLine("	TSC_AnneeSco, ")
        Cmd.AppendLine("	TSF_Vacances, ")
        Cmd.AppendLine("	TSF_User, ")
        Cmd.AppendLine("	TSF_Note, ")
        Cmd.AppendLine("	TSF_UsersInGroupe, ")
        Cmd.AppendLine("	TSF_GroupeUser, ")
        Cmd.AppendLine("	TSF_DroitGroupe, ")
        Cmd.AppendLine("	TSF_Regime, ")
        Cmd.AppendLine("	TSF_Niveau, ")
        Cmd.AppendLine("	TSF_Appli, ")
        Cmd.AppendLine("	TSF_LimiteCouvert, ")
        Cmd.AppendLine("	RSV_Reserv, ")
        Cmd.AppendLine("	TSC_Compte, ")
        Cmd.AppendLine("	TSC_Bareme, ")
        Cmd.AppendLine("	AID_Source, ")
        Cmd.AppendLine("	AID_Aide, ")
        Cmd.AppendLine("	TSC_MoyPaiement, ")
        Cmd.AppendLine("	TSC_CompteValidation, ")
        Cmd.AppendLine("	ELRETRA_EtabConfig, ")
        Cmd.AppendLine("	ELRETRA_Source, ")
        Cmd.AppendLine("	ELRETRA_Subvention, ")
        Cmd.AppendLine("	ELRETRA_TypeAvance, ")
        Cmd.AppendLine("	TSF_DroitResto, ")
        Cmd.AppendLine("	TSF_DroitRestoGrille, ")
        Cmd.AppendLine("	TSC_Majoration, ")
        Cmd.AppendLine("	ACC_GroupeLecteur, ")
        Cmd.AppendLine("	KSK_Monnayeur, ")
        Cmd.AppendLine("	KSK_MonnayeurCaisse, ")
        Cmd.AppendLine("	TSF_Borne, ")
        Cmd.AppendLine("	KSK_Fonction, ")
        Cmd.AppendLine("	ZZZ_ServeurValeur, ")
        Cmd.AppendLine("	ZZZ_ServeurId, ")
        Cmd.AppendLine("	ZZZ_Passerelle, ")
        Cmd.AppendLine("	ZZZ_Parametre, ")
        Cmd.AppendLine("	ZZZ_Config, ")
        Cmd.AppendLine("	ZZZ_ConfigOmtLvs, ")
        Cmd.AppendLine("	ZZZ_ConfigCharlemagne, ")
        Cmd.AppendLine("	ZZZ_Sepa, ")
        ' ZZZ_Sepa is in the list too, so calling this function also empties the numbering row
        ' seeded above.
        Cmd.AppendLine("	ZZZ_CarteSpecial; ")
        Cmd.AppendLine(" RETURN; ")
        Cmd.AppendLine(" END;$BODY$ ")
        Cmd.AppendLine(" LANGUAGE 'plpgsql' VOLATILE; ")
        Cmd.AppendLine(" ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; ")
        If Not BDD.ExecuteUpdate(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Recréation de la fonction UpdateServeurId
        'Etat : Fait / Sync : ok
        Cmd.AppendLine("CREATE OR REPLACE FUNCTION updateserveurid()")
        Cmd.AppendLine("RETURNS boolean AS")
        Cmd.AppendLine("$BODY$DECLARE")
        Cmd.AppendLine("ServeurId RECORD;")
        Cmd.AppendLine("PrimaryKey VarChar;")
        Cmd.AppendLine("Id Numeric;")
        Cmd.AppendLine("TableName VarChar;")
        Cmd.AppendLine("BEGIN")
        Cmd.AppendLine("	-- Boucle sur les tables")
        Cmd.AppendLine("   FOR ServeurId IN SELECT serveurid_nom_table, serveurid_prochain_id FROM ZZZ_ServeurId LOOP")
        Cmd.AppendLine("       -- Récupération du nom de la clé primaire de la table")
        Cmd.AppendLine("       SELECT pg_attribute.attname INTO PrimaryKey")
        Cmd.AppendLine("           FROM pg_index, pg_class, pg_attribute")
        ' The stored name is cast to regclass, which folds unquoted names to lower case, so an
        ' entry such as 'INT_EtabEspaceNum' resolves to the table int_etabespacenum. A name that
        ' matches no table raises an error and ends the call.
        Cmd.AppendLine("       WHERE pg_class.oid = ServeurId.serveurid_nom_table::regclass")
        Cmd.AppendLine("           AND indrelid = pg_class.oid AND pg_attribute.attrelid = pg_class.oid")
        Cmd.AppendLine("           AND pg_attribute.attnum = any(pg_index.indkey) AND indisprimary;")
        Cmd.AppendLine()
        Cmd.AppendLine("       TableName := ServeurId.serveurid_nom_table;")
        Cmd.AppendLine("       Id:=0;")
        Cmd.AppendLine("       -- Récupération du dernier Id de la table")
        ' Dynamic SQL is needed because the key and table names are only known per row. On an
        ' empty table, max returns NULL and the counter is left unchanged.
        Cmd.AppendLine("       EXECUTE 'SELECT max( ' || PrimaryKey || ' ) FROM ' || TableName INTO Id;")
        Cmd.AppendLine()
        Cmd.AppendLine("       If Not Id Is NULL Then")
        Cmd.AppendLine("           -- Si l'ID du serveur est inf. au max. de la table, Mise à jour dans serveurId")
        ' For example, a stored next id of 1 and a table maximum of 42 raise the counter to 43 and
        ' emit a notice. A stored next id of 50 with the same maximum is left alone.
        Cmd.AppendLine("           IF Id >= ServeurId.ServeurId_Prochain_Id Then")
        Cmd.AppendLine("               Id := Id + 1;")
        Cmd.AppendLine("               RAISE NOTICE 'Update % %=>%', TableName, ServeurId.ServeurId_Prochain_Id, Id;")
        Cmd.AppendLine("               UPDATE ZZZ_ServeurId SET ServeurId_Prochain_Id = Id WHERE ServeurId_Nom_Table = TableName;")
        Cmd.AppendLine("           END IF;")
        Cmd.AppendLine("       END IF;")
        Cmd.AppendLine(" 	END LOOP;")
        Cmd.AppendLine()
        Cmd.AppendLine(" RETURN True;")
        Cmd.AppendLine()
        Cmd.AppendLine(" END;$BODY$")
        Cmd.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        Cmd.AppendLine(" ALTER FUNCTION updateserveurid() OWNER TO postgres;")
        If Not BDD.ExecuteUpdate(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        'Version de la base
        '-----------------------------------------------
        Cmd.Append("UPDATE ZZZ_Parametre")
        Cmd.Append(" SET Parametre_Valeur = '51'")
        Cmd.Append(" WHERE Parametre_Nom = 'VersionBDD';")
        If Not BDD.ExecuteUpdate(Cmd.ToString, False) Then
            Return False
        End If
        Cmd.Remove(0, Cmd.Length)

        ' Commits everything executed on this connection since BeginTransaction. If the commit
        ' fails, the function returns False without calling Close.
        If Not BDD.CommitTransaction() Then
            Return False
        End If

        If Not BDD.Close() Then
            Return False
        End If

        ' True is returned only after both the commit and the close succeeded.
        Return True

    End Function

#End Region

End Class
