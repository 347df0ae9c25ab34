' Upgrades the PostgreSQL schema to version 4 inside a single transaction. It installs two
' PL/pgSQL functions that copy table contents from another server through dblink, adds a day
' column to RSV_Reserv, and then records '4' as the stored database version. UpgradeV4 does all of
' this through the shared Variables.BDD object, in a fixed order: open, begin a transaction, send
' each SQL text, commit, close. Every step returns False at the first failure and skips the rest.
' Each generated function first PERFORMs a preliminary routine, then runs one INSERT ... SELECT *
' FROM dblink(...) per table.
Partial Public Class DataBase

#Region "UPDATE VERSION"

#Region "4"

    ''' <summary>
    ''' Applies the version 4 changes and reports the outcome as a Boolean instead of throwing. Each
    ''' call on Variables.BDD is checked, and the first False ends the method. Being Private Shared,
    ''' it can only be called from code inside DataBase, and it keeps no state of its own. It takes
    ''' no arguments, so the connection string the two created functions need is not known here;
    ''' whoever later calls those functions supplies it. Creating a function does not run it, so no
    ''' rows are copied during this upgrade.
    ''' </summary>
    Private Shared Function UpgradeV4() As Boolean

        ' The method relies on this order: Open, BeginTransaction, the four SQL steps,
        ' CommitTransaction, Close. Each early Return False skips every later step, Close
        ' included. The caller then gets False, and the BDD object stays in whatever state the
        ' failing call left it.
        If Not Variables.BDD.Open() Then Return False
        ' All later statements run inside this one transaction. PostgreSQL treats CREATE FUNCTION,
        ' ALTER TABLE and COMMENT ON as transactional. So the two functions, the new column and
        ' the version value become visible to other sessions together at commit, rather than one
        ' at a time as each command is sent.
        If Not Variables.BDD.BeginTransaction(False) Then Return False

        ' ' Procédure d'import des tables concernées par la centrale
        Dim Command As String = "CREATE OR REPLACE FUNCTION importtablescentrale( ""varchar"") RETURNS void AS " & vbNewLine
        ' The doubled quotes in the preceding VB literal produce the SQL text
        ' importtablescentrale( "varchar"). The quoted lower-case name matches the built-in
        ' varchar type, so the function takes one varchar argument. That argument has no name of
        ' its own, which is why the body names it through ALIAS. The $BODY$ dollar quotes delimit
        ' the body, so the remote queries below can use plain single quotes without doubling them.
        ' CREATE OR REPLACE lets the statement succeed even when a function with this name and
        ' argument type already exists.
        Command &= "$BODY$DECLARE " & vbNewLine
        ' Connect is passed unchanged as the first argument of every dblink call below. dblink
        ' accepts either a libpq connection string or the name of a connection already opened with
        ' dblink_connect. With a connection string, each call opens and closes its own connection,
        ' so one run of this function can open many connections to the same source.
        Command &= "Connect ALIAS FOR $1; " & vbNewLine
        ' The body runs as one statement inside the caller's transaction, and it has no exception
        ' handler. So an error in any dblink call or INSERT aborts the function and rolls back
        ' every row this same call has already inserted. The local tables are not left holding
        ' only the first part of an import.
        Command &= "BEGIN " & vbNewLine

        ' The lines starting with -- become SQL comments inside the stored body. The vbNewLine
        ' appended to each one ends the comment. Without it, the PERFORM on the next fragment
        ' would fall inside the comment and never run.
        Command &= "-- Suppression du contenu des tables concernées par la centrale " & vbNewLine
        ' PERFORM calls DeleteTablesCentrale and discards its result, as PL/pgSQL requires when a
        ' result is unused. It comes before the first INSERT, so whatever it does to the local
        ' tables happens before any remote row arrives; moving it lower would let it act on rows
        ' already copied. PL/pgSQL resolves the routine by name when importtablescentrale runs, so
        ' it must exist by then, not when this CREATE executes.
        Command &= "PERFORM DeleteTablesCentrale(); " & vbNewLine

        Command &= "-- Récupération des tables concernées par la centrale " & vbNewLine

        ' Every block follows the same pattern. dblink runs SELECT * on the source and returns
        ' anonymous records, so the AS Table1(...) list is required to give them column names and
        ' types. The INSERT then maps columns by position, not by name. So each list must follow
        ' the local table's column order and match the remote row in column count; if the remote
        ' table returns more or fewer columns, dblink raises an error and the whole function
        ' aborts.
        Command &= "INSERT INTO ACC_Lecteur " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        ' The remote query sits in single quotes inside the dollar-quoted body, so no quote
        ' escaping is needed. Each dblink call is a separate remote query with its own snapshot.
        ' Rows added on the source between two calls can therefore show up in a child table
        ' without their parent, or the other way round. No block has a WHERE clause: each copies
        ' every row the remote table holds when its call runs.
        Command &= "FROM dblink(Connect, 'SELECT * FROM ACC_Lecteur') " & vbNewLine
        ' The alias Table1 is reused by every block. An alias is only visible within its own
        ' INSERT statement, so the repetition does not clash.
        Command &= "AS Table1( " & vbNewLine
        ' dblink fetches each value as text and converts it with the declared type's input
        ' routine. A value that does not fit its declared type raises an error: for example, a
        ' remote 70000 arriving in an int2 column, whose range ends at 32767, stops the whole
        ' import. Most identifier columns are declared numeric, which has no such fixed range.
        Command &= "  lecteur_id numeric, " & vbNewLine
        Command &= "  lecteur_lib varchar(20), " & vbNewLine
        Command &= "  lecteur_note varchar(50), " & vbNewLine
        Command &= "  lecteur_actif bool, " & vbNewLine
        Command &= "  lecteur_libre bool, " & vbNewLine
        Command &= "  lecteur_photo varchar(100), " & vbNewLine
        Command &= "  lecteur_adr_pic int2, " & vbNewLine
        Command &= "  lecteur_type int2, " & vbNewLine

        ' | CH PGM TIMER Ajout
        Command &= "  lecteur_timer_lun varchar(96), " & vbNewLine
        ' The seven timer columns sit between lecteur_type and the grille columns. Matching is
        ' positional, so the local ACC_Lecteur must hold them at exactly this place. The list
        ' totals 29 columns, and the remote ACC_Lecteur must return 29 as well.
        Command &= "  lecteur_timer_mar varchar(96), " & vbNewLine
        Command &= "  lecteur_timer_mer varchar(96), " & vbNewLine
        Command &= "  lecteur_timer_jeu varchar(96), " & vbNewLine
        Command &= "  lecteur_timer_ven varchar(96), " & vbNewLine
        Command &= "  lecteur_timer_sam varchar(96), " & vbNewLine
        Command &= "  lecteur_timer_dim varchar(96), " & vbNewLine
        ' | CH PGM TIMER Ajout

        Command &= "  lecteur_grille_lun varchar(96), " & vbNewLine
        Command &= "  lecteur_grille_mar varchar(96), " & vbNewLine
        Command &= "  lecteur_grille_mer varchar(96), " & vbNewLine
        Command &= "  lecteur_grille_jeu varchar(96), " & vbNewLine
        Command &= "  lecteur_grille_ven varchar(96), " & vbNewLine
        Command &= "  lecteur_grille_sam varchar(96), " & vbNewLine
        Command &= "  lecteur_grille_dim varchar(96), " & vbNewLine
        Command &= "  lecteur_pouss_lun varchar(96), " & vbNewLine
        Command &= "  lecteur_pouss_mar varchar(96), " & vbNewLine
        Command &= "  lecteur_pouss_mer varchar(96), " & vbNewLine
        Command &= "  lecteur_pouss_jeu varchar(96), " & vbNewLine
        Command &= "  lecteur_pouss_ven varchar(96), " & vbNewLine
        Command &= "  lecteur_pouss_sam varchar(96), " & vbNewLine
        ' The last column has no trailing comma, and the "); " on the next fragment closes both
        ' the column list and the INSERT. A stray comma here is a syntax error. The server's
        ' default body checking reports it at CREATE time, and the method then returns False.
        Command &= "  lecteur_pouss_dim varchar(96) " & vbNewLine
        Command &= "); " & vbNewLine

        ' ACC_LecteurGrille is loaded after ACC_Lecteur because its rows carry a lecteur_id. Later
        ' blocks follow the same pattern of parent first: TSF_Etab after TSF_EtabInfos, and
        ' TSF_Division after TSF_Niveau, RTD_Grille and TSF_Etab. If the local schema declares
        ' foreign keys, reordering the blocks could make an insert fail on a missing parent.
        Command &= "INSERT INTO ACC_LecteurGrille " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ACC_LecteurGrille') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  lecteurgrille_id numeric, " & vbNewLine
        Command &= "  lecteur_id numeric, " & vbNewLine
        ' The fourteen day columns here are numeric, unlike the varchar(96) strings in
        ' ACC_Lecteur. So each day holds one number rather than a string, and a non-numeric remote
        ' value fails conversion.
        Command &= "  lecteurgrille_lun numeric, " & vbNewLine
        Command &= "  lecteurgrille_mar numeric, " & vbNewLine
        Command &= "  lecteurgrille_mer numeric, " & vbNewLine
        Command &= "  lecteurgrille_jeu numeric, " & vbNewLine
        Command &= "  lecteurgrille_ven numeric, " & vbNewLine
        Command &= "  lecteurgrille_sam numeric, " & vbNewLine
        Command &= "  lecteurgrille_dim numeric, " & vbNewLine
        Command &= "  lecteurgrille_pouss_lun numeric, " & vbNewLine
        Command &= "  lecteurgrille_pouss_mar numeric, " & vbNewLine
        Command &= "  lecteurgrille_pouss_mer numeric, " & vbNewLine
        Command &= "  lecteurgrille_pouss_jeu numeric, " & vbNewLine
        Command &= "  lecteurgrille_pouss_ven numeric, " & vbNewLine
        Command &= "  lecteurgrille_pouss_sam numeric, " & vbNewLine
        Command &= "  lecteurgrille_pouss_dim numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' | CH PGM TIMER Ajout

        Command &= "INSERT INTO ACC_TimerGrille " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ACC_TimerGrille') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        ' ACC_TimerGrille has the same shape as ACC_LecteurGrille but without the pouss columns:
        ' nine columns in all, namely its id, lecteur_id and seven day values.
        Command &= "  timergrille_id numeric, " & vbNewLine
        Command &= "  lecteur_id numeric, " & vbNewLine
        Command &= "  timergrille_lun numeric, " & vbNewLine
        Command &= "  timergrille_mar numeric, " & vbNewLine
        Command &= "  timergrille_mer numeric, " & vbNewLine
        Command &= "  timergrille_jeu numeric, " & vbNewLine
        Command &= "  timergrille_ven numeric, " & vbNewLine
        Command &= "  timergrille_sam numeric, " & vbNewLine
        Command &= "  timergrille_dim numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' | CH PGM TIMER Ajout

        Command &= "INSERT INTO TSF_EtabInfos " & vbNewLine
        ' In this function, etabinfos_cp, etabinfos_num_etab, etabinfos_zone and
        ' etabinfos_code_2p5 are declared varchar. The list in importtablesself declares them
        ' char(6), char(8), char(1) and char(4). Both lists feed the same local table, and only
        ' the intermediate conversion differs: char(n) pads shorter values with spaces, varchar
        ' does not. Whether that padding survives depends on the local column's own type.
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  etabinfos_id numeric, " & vbNewLine
        Command &= "  etabinfos_adr1 varchar(40), " & vbNewLine
        Command &= "  etabinfos_adr2 varchar(40), " & vbNewLine
        Command &= "  etabinfos_cp varchar(6), " & vbNewLine
        Command &= "  etabinfos_ville varchar(30), " & vbNewLine
        Command &= "  etabinfos_tel varchar(20), " & vbNewLine
        Command &= "  etabinfos_fax varchar(20), " & vbNewLine
        Command &= "  etabinfos_num_etab varchar(8), " & vbNewLine
        Command &= "  etabinfos_academie varchar(50), " & vbNewLine
        Command &= "  etabinfos_departement varchar(50), " & vbNewLine
        Command &= "  etabinfos_zone varchar(1), " & vbNewLine
        Command &= "  etabinfos_mail varchar(50), " & vbNewLine
        Command &= "  etabinfos_ape varchar(10), " & vbNewLine
        Command &= "  etabinfos_siret varchar(20), " & vbNewLine
        Command &= "  etabinfos_fct_direction varchar(30), " & vbNewLine
        Command &= "  etabinfos_fct_gestion varchar(30), " & vbNewLine
        Command &= "  etabinfos_fct_autre varchar(30), " & vbNewLine
        Command &= "  etabinfos_nom_direction varchar(20), " & vbNewLine
        Command &= "  etabinfos_nom_gestion varchar(20), " & vbNewLine
        Command &= "  etabinfos_nom_autre varchar(20), " & vbNewLine
        Command &= "  etabinfos_code_pays varchar(10), " & vbNewLine
        Command &= "  etabinfos_note varchar(50), " & vbNewLine
        Command &= "  etabinfos_code_2p5 varchar(4), " & vbNewLine
        Command &= "  etabinfos_couleur int4 " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_Etab is a three-column table whose etabinfos_id refers to the rows loaded just
        ' above. Several later tables (TSF_Division, RSV_Config, TSC_Bfm, TSC_Fqe and others)
        ' carry etab_id, so it is loaded early.
        Command &= "INSERT INTO TSF_Etab " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Etab') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  etabinfos_id numeric, " & vbNewLine
        Command &= "  etab_nom varchar(40) " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSC_Compte, AID_Source and AID_Aide load in that order. AID_Source carries compte_id and
        ' AID_Aide carries source_id, so each one comes after the table it refers to.
        Command &= "INSERT INTO TSC_Compte " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Compte') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  compte_id numeric, " & vbNewLine
        Command &= "  compte_cpt_affect varchar(10), " & vbNewLine
        Command &= "  compte_lib varchar(30), " & vbNewLine
        Command &= "  compte_bloque bool " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO AID_Source " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM AID_Source') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  source_id numeric, " & vbNewLine
        Command &= "  source_lib varchar(50), " & vbNewLine
        Command &= "  compte_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO AID_Aide " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  aide_id numeric, " & vbNewLine
        Command &= "  source_id numeric, " & vbNewLine
        Command &= "  aide_usage int2, " & vbNewLine
        Command &= "  aide_mnt_aide int2 " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_Regime is loaded before TSF_Hote and TSC_Journal, which both carry a regime_id, and
        ' before TSF_RegimeDroitResto near the end.
        Command &= "INSERT INTO TSF_Regime " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Regime') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  regime_id numeric, " & vbNewLine
        Command &= "  regime_lib varchar(30), " & vbNewLine
        Command &= "  regime_num int4 " & vbNewLine
        Command &= "); " & vbNewLine

        ' RTD_Config and RTD_Retard are copied only by this function; importtablesself has no
        ' block for either. A change to their columns touches this text alone.
        Command &= "INSERT INTO RTD_Config " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RTD_Config') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  config_id numeric, " & vbNewLine
        Command &= "  config_message_prof varchar(100), " & vbNewLine
        Command &= "  config_message_tut varchar(100), " & vbNewLine
        Command &= "  config_message_sms varchar(120) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO RTD_Grille " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RTD_Grille') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  grille_id numeric, " & vbNewLine
        ' The char(168) day columns are fixed-length, so any shorter remote value is padded with
        ' spaces to 168 characters on conversion. RTD_Grille loads before TSF_Division, whose
        ' grille_id refers to it.
        Command &= "  grille_lun char(168), " & vbNewLine
        Command &= "  grille_mar char(168), " & vbNewLine
        Command &= "  grille_mer char(168), " & vbNewLine
        Command &= "  grille_jeu char(168), " & vbNewLine
        Command &= "  grille_ven char(168), " & vbNewLine
        Command &= "  grille_sam char(168), " & vbNewLine
        Command &= "  grille_dim char(168), " & vbNewLine
        Command &= "  grille_lib varchar(20) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Niveau " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  niveau_id numeric, " & vbNewLine
        Command &= "  niveau_lib varchar(10), " & vbNewLine
        Command &= "  niveau_cat_forfait char(1) " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_Division carries etab_id, niveau_id and grille_id, and all three tables are already
        ' loaded at this point. It must itself come before TSF_Hote, whose rows carry division_id.
        Command &= "INSERT INTO TSF_Division " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Division') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  division_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  niveau_id numeric, " & vbNewLine
        Command &= "  grille_id numeric, " & vbNewLine
        Command &= "  division_divcod varchar(50), " & vbNewLine
        Command &= "  division_lib varchar(20), " & vbNewLine
        Command &= "  division_sortante bool " & vbNewLine
        Command &= "); " & vbNewLine

        ' The TSF_HoteInfos list has 39 columns. The date columns convert through the local date
        ' input routine, so the source must send dates in a form the local server accepts.
        Command &= "INSERT INTO TSF_HoteInfos " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HoteInfos') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hoteinfos_id numeric, " & vbNewLine
        Command &= "  hoteinfos_tel_dom varchar(20), " & vbNewLine
        Command &= "  hoteinfos_tel_bur varchar(20), " & vbNewLine
        Command &= "  hoteinfos_erenom varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erepre varchar(30), " & vbNewLine
        Command &= "  hoteinfos_ereadr1 varchar(30), " & vbNewLine
        Command &= "  hoteinfos_ereadr2 varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erelcom varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erecld char(6), " & vbNewLine
        Command &= "  hoteinfos_elenoet char(5), " & vbNewLine
        Command &= "  hoteinfos_ereno char(5), " & vbNewLine
        Command &= "  hoteinfos_mail1 varchar(50), " & vbNewLine
        Command &= "  hoteinfos_mail2 varchar(50), " & vbNewLine
        Command &= "  hoteinfos_web varchar(50), " & vbNewLine
        Command &= "  hoteinfos_identifiant varchar(15), " & vbNewLine
        Command &= "  hoteinfos_annexe varchar(20), " & vbNewLine
        Command &= "  hoteinfos_gsm varchar(14), " & vbNewLine
        Command &= "  hoteinfos_gsm_tuteur varchar(15), " & vbNewLine
        Command &= "  hoteinfos_corres_debut date, " & vbNewLine
        Command &= "  hoteinfos_corres_fin date, " & vbNewLine
        Command &= "  hoteinfos_redoublant bool, " & vbNewLine
        Command &= "  hoteinfos_tag1 varchar(50), " & vbNewLine
        Command &= "  hoteinfos_tag2 varchar(50), " & vbNewLine
        Command &= "  hoteinfos_lastmodif date, " & vbNewLine
        Command &= "  hoteinfos_bookmark1 bool, " & vbNewLine
        Command &= "  hoteinfos_bookmark2 bool, " & vbNewLine
        Command &= "  hoteinfos_bookmark3 bool, " & vbNewLine
        Command &= "  hoteinfos_creation date, " & vbNewLine
        Command &= "  hoteinfos_immatriculation varchar(25), " & vbNewLine
        Command &= "  hoteinfos_tel_dom_bis varchar(20), " & vbNewLine
        Command &= "  hoteinfos_tel_bur_bis varchar(20), " & vbNewLine
        Command &= "  hoteinfos_erenom_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erepre_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_ereadr1_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_ereadr2_bis varchar(30), " & vbNewLine
        ' The _bis columns do not repeat the order of the primary ones: erecld_bis comes before
        ' erelcom_bis, while erelcom precedes erecld above. Insertion is positional, so this order
        ' must follow the local table, and it cannot be changed for symmetry.
        Command &= "  hoteinfos_erecld_bis char(6), " & vbNewLine
        Command &= "  hoteinfos_erelcom_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_mail2_bis varchar(50), " & vbNewLine
        Command &= "  hoteinfos_gsm_tuteur_bis varchar(15) " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_Hote loads after TSF_Regime, TSF_Division, TSF_Etab and TSF_HoteInfos, the four
        ' tables whose ids each host row carries. Many later blocks carry hote_id and therefore
        ' come after it.
        Command &= "INSERT INTO TSF_Hote " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Hote') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  regime_id numeric, " & vbNewLine
        Command &= "  division_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  hoteinfos_id numeric, " & vbNewLine
        Command &= "  hote_elecom int2, " & vbNewLine
        Command &= "  hote_elenom varchar(25), " & vbNewLine
        Command &= "  hote_elepre varchar(25), " & vbNewLine
        Command &= "  hote_carte int4, " & vbNewLine
        Command &= "  hote_carte2 varchar(20), " & vbNewLine
        Command &= "  hote_mode int2, " & vbNewLine
        Command &= "  hote_carte_pass bool, " & vbNewLine
        Command &= "  hote_elesexe char(1), " & vbNewLine
        Command &= "  hote_photo varchar(100), " & vbNewLine
        Command &= "  hote_cas_particulier bool, " & vbNewLine
        Command &= "  hote_naissance date, " & vbNewLine
        Command &= "  hote_fiche_bloque bool, " & vbNewLine
        Command &= "  hote_supprime bool, " & vbNewLine
        Command &= "  hote_cache bool, " & vbNewLine
        Command &= "  hote_carte_codee int4, " & vbNewLine

        ' 07/09/2012 - AutoRep V3 : Nouveau champ date de sortie
        Command &= "  hote_date_sortie date, " & vbNewLine

        ' Ajout du champ date de validité de la carte
        Command &= "  hote_carte_expiration date " & vbNewLine

        ' The list closes with hote_date_sortie and then hote_carte_expiration, 22 columns in all.
        ' So the local TSF_Hote must have these two as its last columns, in this order. The self
        ' function repeats the same 22-column list, and both texts must change together.
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Appli " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Appli') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  appli_lib varchar(20), " & vbNewLine
        Command &= "  appli_azip char(10), " & vbNewLine
        Command &= "  appli_nb_bornes_used int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Tva " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tva') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  tva_id numeric, " & vbNewLine
        Command &= "  tva_taux int4 " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSC_Tarif carries tva_id and appli_id, so it loads after TSC_Tva and TSF_Appli.
        ' ACC_HoteLecteur, TSC_HoteTarif, TSC_Prix, TSF_Jet and ACC_GroupeLecteur all carry
        ' tarif_id and come later.
        Command &= "INSERT INTO TSC_Tarif " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  tarif_id numeric, " & vbNewLine
        Command &= "  tva_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  tarif_num_tarif int2, " & vbNewLine
        Command &= "  tarif_lib varchar(20), " & vbNewLine
        Command &= "  tarif_couleur int4, " & vbNewLine
        Command &= "  tarif_cj bool " & vbNewLine
        Command &= "); " & vbNewLine

        ' ACC_HoteLecteur loads after ACC_Lecteur, TSF_Hote and TSC_Tarif, which supply its
        ' lecteur_id, hote_id and tarif_id. Its grid columns are varchar(96), while
        ' ACC_GroupeLecteur below declares the matching columns as char(96). Each list has to
        ' agree with its own remote table.
        Command &= "INSERT INTO ACC_HoteLecteur " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ACC_HoteLecteur') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  lecteur_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  hotelecteur_modifie bool, " & vbNewLine
        Command &= "  hotelecteur_grille_lun varchar(96), " & vbNewLine
        Command &= "  hotelecteur_grille_mar varchar(96), " & vbNewLine
        Command &= "  hotelecteur_grille_mer varchar(96), " & vbNewLine
        Command &= "  hotelecteur_grille_jeu varchar(96), " & vbNewLine
        Command &= "  hotelecteur_grille_ven varchar(96), " & vbNewLine
        Command &= "  hotelecteur_grille_sam varchar(96), " & vbNewLine
        Command &= "  hotelecteur_grille_dim varchar(96), " & vbNewLine
        Command &= "  tarif_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' ACC_Passage rows are copied as they stand, passage_local and passage_num_serie included.
        ' The block neither filters nor renumbers, so the local copy holds the same passage_id
        ' values as the source.
        Command &= "INSERT INTO ACC_Passage " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ACC_Passage') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  passage_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  lecteur_id numeric, " & vbNewLine
        Command &= "  passage_remote bool, " & vbNewLine
        Command &= "  passage_refus bool, " & vbNewLine
        Command &= "  passage_date_heure timestamp, " & vbNewLine
        Command &= "  passage_local bool, " & vbNewLine
        Command &= "  passage_num_serie numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' Table AID_HoteAide
        Command &= "INSERT INTO AID_HoteAide " & vbNewLine
        ' AID_HoteAide has no id column of its own. It carries hote_id and aide_id, both loaded
        ' earlier, followed by a maximum amount and a start and end date.
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM AID_HoteAide') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  aide_id numeric, " & vbNewLine
        Command &= "  hoteaide_montant_max int2, " & vbNewLine
        Command &= "  hoteaide_date_debut date, " & vbNewLine
        Command &= "  hoteaide_date_fin date " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO RSV_Config " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RSV_Config') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  config_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  config_active int2, " & vbNewLine
        Command &= "  config_conf_elv int2, " & vbNewLine
        Command &= "  config_conf_com int2, " & vbNewLine
        Command &= "  config_conf_stg int2, " & vbNewLine
        Command &= "  config_save_tentative bool " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO RTD_Retard " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RTD_Retard') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  retard_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  retard_manuel bool, " & vbNewLine
        Command &= "  retard_sms bool, " & vbNewLine
        Command &= "  retard_date_heure timestamp, " & vbNewLine
        Command &= "  retard_acquitte timestamp, " & vbNewLine
        Command &= "  retard_lettre timestamp, " & vbNewLine
        Command &= "  retard_local bool, " & vbNewLine
        Command &= "  retard_num_serie numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' This eleven-column list ends with reserv_jour_reserv, the column this same upgrade adds
        ' to the local RSV_Reserv after both functions are created. That works because the
        ' function's table references are resolved only when it runs. ADD COLUMN appends at the
        ' end, exactly where this positional list expects the column.
        Command &= "INSERT INTO RSV_Reserv " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RSV_Reserv') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  reserv_id numeric, " & vbNewLine
        Command &= "  reserv_borne_reserv int2, " & vbNewLine
        Command &= "  reserv_elecom int2, " & vbNewLine
        Command &= "  reserv_borne_self int2, " & vbNewLine
        Command &= "  reserv_debut time, " & vbNewLine
        Command &= "  reserv_fin time, " & vbNewLine
        Command &= "  reserv_usage int2, " & vbNewLine
        Command &= "  reserv_pour int2, " & vbNewLine
        Command &= "  reserv_lib varchar(50), " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  reserv_jour_reserv int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO RSV_Passage " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RSV_Passage') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  passage_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  passage_usage int2, " & vbNewLine
        Command &= "  passage_reserv_manuel bool, " & vbNewLine
        Command &= "  passage_reserv_le timestamp, " & vbNewLine
        Command &= "  passage_reserv_pour date, " & vbNewLine
        Command &= "  passage_borne_self int2, " & vbNewLine
        Command &= "  passage_borne_reserv int2, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  passage_local bool, " & vbNewLine
        Command &= "  passage_num_serie numeric, " & vbNewLine
        Command &= "  passage_ok bool, " & vbNewLine
        Command &= "  passage_anomalie int4 " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSC_Bfm and TSC_Fqe, further down, share the same six-column shape: id, etab_id, number,
        ' title, date and user. Both load before TSC_Journal, whose rows carry bfm_id and fqe_id.
        Command &= "INSERT INTO TSC_Bfm " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Bfm') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  bfm_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  bfm_num numeric, " & vbNewLine
        Command &= "  bfm_titre varchar(50), " & vbNewLine
        Command &= "  bfm_date date, " & vbNewLine
        Command &= "  bfm_user varchar(20) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_CptAffect " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        ' Ajout id
        Command &= "  cptaffect_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  compte_id numeric, " & vbNewLine
        Command &= "  cptaffect_application int4 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Fqe " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  fqe_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  fqe_num numeric, " & vbNewLine
        Command &= "  fqe_titre varchar(50), " & vbNewLine
        Command &= "  fqe_date date, " & vbNewLine
        Command &= "  fqe_user varchar(20) " & vbNewLine
        Command &= "); " & vbNewLine

        ' hotecompte_solde is int8, while the amount columns in TSC_Journal are int4. So a balance
        ' can exceed what a single journal amount column could hold.
        Command &= "INSERT INTO TSC_HoteCompte " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_HoteCompte') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  compte_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  hotecompte_solde int8, " & vbNewLine
        Command &= "  hotecompte_date date " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_HoteTarif " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_HoteTarif') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  tarif_id numeric, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_User is copied by both functions. Only importtablesself also copies TSF_GroupeUser,
        ' TSF_DroitGroupe and TSF_UsersInGroupe, which link users to groups.
        Command &= "INSERT INTO TSF_User " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_User') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  user_id numeric, " & vbNewLine
        Command &= "  user_nom varchar(20), " & vbNewLine
        Command &= "  user_pwd varchar(15) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_JetDistrib " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  jetdistrib_id numeric, " & vbNewLine
        Command &= "  jetdistrib_lib varchar(20), " & vbNewLine
        Command &= "  etab_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' This TSF_Jet list has nine columns, ending with jet_utilisateur and jet_memo, and has no
        ' hote_id. The list in importtablesself has eight, with hote_id after jet_cj and nothing
        ' after jet_purge. Both insert by position into the local TSF_Jet, so each list must agree
        ' with the local table and with the remote table of the server its function reads.
        Command &= "INSERT INTO TSF_Jet " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Jet') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  jet_id numeric, " & vbNewLine
        Command &= "  jetdistrib_id numeric, " & vbNewLine
        Command &= "  jet_cj int8, " & vbNewLine
        Command &= "  tarif_id numeric, " & vbNewLine
        Command &= "  jet_active timestamp, " & vbNewLine
        Command &= "  jet_brule timestamp, " & vbNewLine
        Command &= "  jet_purge timestamp, " & vbNewLine
        Command &= "  jet_utilisateur varchar(80), " & vbNewLine
        Command &= "  jet_memo varchar(250) " & vbNewLine
        Command &= "); " & vbNewLine

        ' The TSC_Journal list has 27 columns. It loads after every table whose id it carries:
        ' TSF_Hote, TSC_Compte, AID_Aide, TSF_Jet, TSC_Fqe, TSC_Bfm and TSF_Regime.
        ' journal_majoration is an int2 value rather than a numeric id, and TSC_Majoration loads
        ' after it.
        Command &= "INSERT INTO TSC_Journal " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Journal') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  journal_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  journal_piece int2, " & vbNewLine
        Command &= "  journal_num_tarif int4, " & vbNewLine
        Command &= "  journal_lib_tarif varchar(50), " & vbNewLine
        Command &= "  journal_usage int2, " & vbNewLine
        Command &= "  journal_mnt_credit int4, " & vbNewLine
        Command &= "  journal_taux_tva int4, " & vbNewLine
        Command &= "  journal_solde_avant int4, " & vbNewLine
        Command &= "  journal_mode int2, " & vbNewLine
        Command &= "  journal_anomalie int4, " & vbNewLine
        Command &= "  journal_acte int4, " & vbNewLine
        Command &= "  journal_detail varchar(50), " & vbNewLine
        Command &= "  journal_mnt_debit int4, " & vbNewLine
        Command &= "  journal_date_heure timestamp, " & vbNewLine
        Command &= "  journal_date_heure_action timestamp, " & vbNewLine
        Command &= "  compte_id numeric, " & vbNewLine
        Command &= "  journal_local bool, " & vbNewLine
        Command &= "  journal_num_serie numeric, " & vbNewLine
        Command &= "  aide_id numeric, " & vbNewLine
        Command &= "  jet_id numeric, " & vbNewLine
        Command &= "  fqe_id numeric, " & vbNewLine
        Command &= "  bfm_id numeric, " & vbNewLine
        Command &= "  regime_id numeric, " & vbNewLine
        Command &= "  journal_passage_ok bool, " & vbNewLine
        Command &= "  journal_user varchar(20), " & vbNewLine
        Command &= "  journal_majoration int2 " & vbNewLine
        Command &= "); " & vbNewLine

        ' Ajout JournalResto
        Command &= "INSERT INTO TSC_JournalResto " & vbNewLine
        ' TSC_JournalResto loads right after TSC_Journal because each of its rows carries a
        ' journal_id.
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_JournalResto') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  journalresto_id numeric, " & vbNewLine
        Command &= "  journal_id numeric, " & vbNewLine
        Command &= "  journalresto_borne int2, " & vbNewLine
        Command &= "  journalresto_tag varchar(50), " & vbNewLine
        Command &= "  journalresto_cft_service int2, " & vbNewLine
        Command &= "  journalresto_cft_ticket int2, " & vbNewLine
        Command &= "  journalresto_cft_plt_std int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Majoration " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  majoration_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  majoration_lib varchar(20), " & vbNewLine
        Command &= "  majoration_montant int4, " & vbNewLine
        Command &= "  majoration_type int2, " & vbNewLine
        Command &= "  majoration_usage int2, " & vbNewLine
        Command &= "  majoration_objet numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSC_Prix carries tarif_id, so it loads after TSC_Tarif. Its prix_borne and prix_usage
        ' columns are int2, so remote values must stay within the int2 range.
        Command &= "INSERT INTO TSC_Prix " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Prix') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  prix_id numeric, " & vbNewLine
        Command &= "  tarif_id numeric, " & vbNewLine
        Command &= "  prix_borne int2, " & vbNewLine
        Command &= "  prix_montant int4, " & vbNewLine
        Command &= "  prix_usage int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Automatic " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Automatic') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  automatic_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  automatic_debut date, " & vbNewLine
        Command &= "  automatic_raison varchar(50), " & vbNewLine
        Command &= "  automatic_action int2, " & vbNewLine
        Command &= "  automatic_borne int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_DroitResto " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  droitresto_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  droitresto_elecom int2, " & vbNewLine
        Command &= "  droitresto_en_service bool, " & vbNewLine
        Command &= "  droitresto_borne int2, " & vbNewLine
        Command &= "  droitresto_note varchar(50), " & vbNewLine
        Command &= "  droitresto_lib varchar(50) " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_DroitRestoGrille loads after TSF_DroitResto through droitresto_id. It holds one
        ' char(168) value per day plus a week number and a usage value, and shorter day values are
        ' padded with spaces like the RTD_Grille ones.
        Command &= "INSERT INTO TSF_DroitRestoGrille " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  droitrestogrille_id numeric, " & vbNewLine
        Command &= "  droitresto_id numeric, " & vbNewLine
        Command &= "  droitrestogrille_semaine int2, " & vbNewLine
        Command &= "  droitrestogrille_usage int2, " & vbNewLine
        Command &= "  droitrestogrille_lun char(168), " & vbNewLine
        Command &= "  droitrestogrille_mar char(168), " & vbNewLine
        Command &= "  droitrestogrille_mer char(168), " & vbNewLine
        Command &= "  droitrestogrille_jeu char(168), " & vbNewLine
        Command &= "  droitrestogrille_ven char(168), " & vbNewLine
        Command &= "  droitrestogrille_sam char(168), " & vbNewLine
        Command &= "  droitrestogrille_dim char(168) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_EtabConfig " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  etabconfig_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  etabconfig_look_vacances bool, " & vbNewLine
        Command &= "  etabconfig_codage char(1), " & vbNewLine
        Command &= "  etabconfig_save_tentative bool, " & vbNewLine
        Command &= "  etabconfig_nb_jours_archive int2, " & vbNewLine
        Command &= "  etabconfig_codage_multi bool, " & vbNewLine

        ' Carte 2 : table etabconfig : colonne etabconfig_carte2_use
        Command &= "  etabconfig_carte2_use bool, " & vbNewLine

        ' etabconfig_j_ouvres and etabconfig_save_anomalie come after etabconfig_carte2_use, which
        ' is eighth of ten columns. Because insertion is positional, the local table must have
        ' carte2_use in that eighth position, not appended after save_anomalie.
        Command &= "  etabconfig_j_ouvres int2, " & vbNewLine
        Command &= "  etabconfig_save_anomalie bool " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_ExploitSelf " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  exploitself_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  exploitself_autorisations int8, " & vbNewLine
        Command &= "  exploitself_nbmulti_elv_arg int2, " & vbNewLine
        Command &= "  exploitself_nbmulti_com_arg int2, " & vbNewLine
        Command &= "  exploitself_nbmulti_elv_for int2, " & vbNewLine
        Command &= "  exploitself_nbmulti_com_for int2, " & vbNewLine
        Command &= "  exploitself_seuil_averto int2, " & vbNewLine

        ' The two stg columns are ninth and tenth of the eleven, just before
        ' exploitself_save_tentative. The local TSF_ExploitSelf must place them the same way.
        Command &= "  exploitself_nbmulti_stg_arg int2, " & vbNewLine
        Command &= "  exploitself_nbmulti_stg_for int2, " & vbNewLine

        Command &= "  exploitself_save_tentative bool " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_Groupe loads before every table here that carries groupe_id: ACC_GroupeLecteur,
        ' TSF_GroupeHote, TSF_HoteProfil, TSF_Opposition and TSF_Quota.
        Command &= "INSERT INTO TSF_Groupe " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Groupe') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  groupe_lib varchar(20), " & vbNewLine
        Command &= "  groupe_note varchar(50) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ACC_GroupeLecteur " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ACC_GroupeLecteur') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  lecteur_id numeric, " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  groupelecteur_modifie bool, " & vbNewLine
        ' The grid columns here are char(96), not the varchar(96) used in ACC_HoteLecteur. Shorter
        ' remote values arrive padded with spaces to 96 characters.
        Command &= "  groupelecteur_grille_lun char(96), " & vbNewLine
        Command &= "  groupelecteur_grille_mar char(96), " & vbNewLine
        Command &= "  groupelecteur_grille_mer char(96), " & vbNewLine
        Command &= "  groupelecteur_grille_jeu char(96), " & vbNewLine
        Command &= "  groupelecteur_grille_ven char(96), " & vbNewLine
        Command &= "  groupelecteur_grille_sam char(96), " & vbNewLine
        Command &= "  groupelecteur_grille_dim char(96), " & vbNewLine
        Command &= "  tarif_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_GroupeHote " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeHote') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_HoteDroitResto " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HoteDroitResto') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  droitresto_id numeric, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_HoteMemo " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HoteMemo') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hotememo_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        ' The three memo columns are text, which has no length limit, so memos of any size convert
        ' without the failures a bounded varchar could raise.
        Command &= "  hotememo_memo1 text, " & vbNewLine
        Command &= "  hotememo_memo2 text, " & vbNewLine
        Command &= "  hotememo_memo3 text " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_HotePrioritaireOccas " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HotePrioritaireOccas') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hoteprioritaireoccas_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  hoteprioritaireoccas_usage int2, " & vbNewLine
        Command &= "  hoteprioritaireoccas_date date " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_HoteProfil has 15 columns and carries hote_id, groupe_id and config_id, which loaded
        ' earlier, so it comes after TSF_Hote and TSF_Groupe.
        Command &= "INSERT INTO TSF_HoteProfil " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HoteProfil') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hoteprofil_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  hoteprofil_pass_max_passages int2, " & vbNewLine
        Command &= "  hoteprofil_pass_self_valid date, " & vbNewLine
        Command &= "  hoteprofil_pass_self_repas int2, " & vbNewLine
        Command &= "  hoteprofil_pass_acces_valid date, " & vbNewLine
        Command &= "  hoteprofil_reserve int2, " & vbNewLine
        Command &= "  hoteprofil_self int2, " & vbNewLine
        Command &= "  hoteprofil_general int2, " & vbNewLine
        Command &= "  hoteprofil_acces int2, " & vbNewLine
        Command &= "  hoteprofil_cafeteria int2, " & vbNewLine
        Command &= "  hoteprofil_forfait_module int2, " & vbNewLine
        Command &= "  config_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Message " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Message') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  message_id numeric, " & vbNewLine
        Command &= "  message_lib varchar(60), " & vbNewLine
        Command &= "  message_aff_debut date, " & vbNewLine
        Command &= "  message_aff_fin date, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Opposition " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Opposition') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  opposition_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  opposition_debut date, " & vbNewLine
        Command &= "  opposition_raison varchar(50), " & vbNewLine
        Command &= "  opposition_usage int2, " & vbNewLine
        Command &= "  opposition_borne int2, " & vbNewLine
        Command &= "  opposition_fin date " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_PlanningPresence " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_PlanningPresence') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  planningpresence_id numeric, " & vbNewLine
        Command &= "  planningpresence_date date, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Quota " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Quota') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  quota_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  quota_qte int4, " & vbNewLine
        Command &= "  quota_mnt int4, " & vbNewLine
        Command &= "  quota_borne int2, " & vbNewLine
        Command &= "  quota_usage int2, " & vbNewLine
        Command &= "  quota_debut date, " & vbNewLine
        Command &= "  quota_fin date, " & vbNewLine
        ' jet_id in TSF_Quota is why this block follows TSF_Jet. TSF_Quota also carries hote_id,
        ' appli_id and groupe_id, all loaded earlier.
        Command &= "  jet_id numeric, " & vbNewLine
        Command &= "  quota_frequence int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_RegimeDroitResto " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  regime_id numeric, " & vbNewLine
        Command &= "  droitresto_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSC_AnneeSco loads right before TSF_Vacances, whose rows carry anneesco_id.
        ' anneesco_annee_sco is char(11), so shorter values arrive padded with spaces.
        Command &= "INSERT INTO TSC_AnneeSco " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  anneesco_id numeric, " & vbNewLine
        Command &= "  anneesco_annee_sco char(11) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Vacances " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Vacances') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  vacances_id numeric, " & vbNewLine
        Command &= "  anneesco_id numeric, " & vbNewLine
        Command &= "  vacances_debut date, " & vbNewLine
        Command &= "  vacances_lib varchar(30), " & vbNewLine
        Command &= "  vacances_vac_fixe bool, " & vbNewLine
        Command &= "  vacances_ferie bool " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_CarteSpecial " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  cartespecial_carte int4, " & vbNewLine
        Command &= "  cartespecial_proprietaire char(50), " & vbNewLine
        Command &= "  cartespecial_note char(150), " & vbNewLine
        Command &= "  cartespecial_mnt_debit int4, " & vbNewLine
        Command &= "  cartespecial_fonction int2, " & vbNewLine
        ' Unlike most tables here, the id column of ZZZ_CarteSpecial comes last, after five data
        ' columns. The positional match requires the local table to keep the same order.
        Command &= "  cartespecial_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_CodageCarte " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  codagecarte_id numeric, " & vbNewLine
        Command &= "  codagecarte_codage char(1), " & vbNewLine
        Command &= "  codagecarte_debut int4, " & vbNewLine
        Command &= "  codagecarte_fin int4, " & vbNewLine
        Command &= "  etab_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' ZZZ_Parametre is copied whole, with no WHERE clause. That includes any row the source
        ' holds under VersionBDD, the same parameter name UpgradeV4 sets at its end.
        Command &= "INSERT INTO ZZZ_Parametre " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  parametre_nom varchar(25), " & vbNewLine
        Command &= "  parametre_valeur varchar(50) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_Passerelle " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  passerelle_id numeric, " & vbNewLine
        Command &= "  passerelle_nom char(30), " & vbNewLine
        Command &= "  passerelle_chemin_appli char(100), " & vbNewLine
        Command &= "  passerelle_chemin_echg char(100) " & vbNewLine
        Command &= "); " & vbNewLine

        ' ZZZ_ServeurId and ZZZ_ServeurValeur below are two-column name/value tables with no id
        ' column. Both are copied whole, so their local values end up equal to the source's.
        Command &= "INSERT INTO ZZZ_ServeurId " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  serveurid_nom_table varchar(50), " & vbNewLine
        Command &= "  serveurid_prochain_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_ServeurValeur " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  serveurvaleur_nom_valeur varchar(50), " & vbNewLine
        Command &= "  serveurvaleur_prochaine_valeur numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_Config " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  config_monnaie char(5), " & vbNewLine
        Command &= "  config_nb_semaine int2, " & vbNewLine
        Command &= "  config_semaine_actuel int2, " & vbNewLine
        Command &= "  config_caution_use bool, " & vbNewLine
        Command &= "  config_langues varchar(10), " & vbNewLine
        Command &= "  config_lect_secours varchar(10), " & vbNewLine
        Command &= "  config_pcref_time varchar(50), " & vbNewLine
        Command &= "  config_prioritaire_use bool, " & vbNewLine
        Command &= "  config_porte_ouverte int2, " & vbNewLine
        Command &= "  config_semaine_changement int2, " & vbNewLine
        Command &= "  config_pdj_debut time, " & vbNewLine
        Command &= "  config_pdj_fin time, " & vbNewLine
        Command &= "  config_pdj_use bool, " & vbNewLine
        Command &= "  config_dej_debut time, " & vbNewLine
        Command &= "  config_dej_fin time, " & vbNewLine
        Command &= "  config_dej_use bool, " & vbNewLine
        Command &= "  config_din_debut time, " & vbNewLine
        Command &= "  config_din_fin time, " & vbNewLine
        Command &= "  config_din_use bool, " & vbNewLine
        Command &= "  config_coll_debut time, " & vbNewLine
        Command &= "  config_coll_fin time, " & vbNewLine
        Command &= "  config_coll_use bool, " & vbNewLine
        Command &= "  config_gout_debut time, " & vbNewLine
        Command &= "  config_gout_fin time, " & vbNewLine
        Command &= "  config_gout_use bool, " & vbNewLine
        ' ZZZ_Config ends with config_id declared int2, unlike the numeric id columns elsewhere,
        ' so a source value outside the int2 range fails conversion. The 26 columns include five
        ' time-window groups, each a start time, an end time and a use flag.
        Command &= "  config_id int2 " & vbNewLine
        Command &= "); " & vbNewLine
        ' RETURN with no value ends a function declared RETURNS void. Reaching it means every
        ' INSERT above completed.
        Command &= "RETURN; " & vbNewLine
        Command &= "END;$BODY$ " & vbNewLine
        ' The last fragment needs no vbNewLine. The quoted 'plpgsql' is accepted as the language
        ' name. VOLATILE is required in practice, because PL/pgSQL refuses INSERT statements
        ' inside functions marked STABLE or IMMUTABLE.
        Command &= "LANGUAGE 'plpgsql' VOLATILE; "

        ' Sends the whole function text as one command. If it fails, the method returns False
        ' before importtablesself, the new column or the version row are touched.
        If Not Variables.BDD.ExecuteCommand(Command, False) Then Return False

        ' ' Procédure d'import des tables concernées par le self
        Command = "CREATE OR REPLACE FUNCTION importtablesself( ""varchar"") RETURNS void AS " & vbNewLine
        ' importtablesself repeats the structure of the central function with its own table list.
        ' It has no block for the ACC_ tables, RTD_Config or RTD_Retard, and it adds
        ' TSF_GroupeUser, TSF_DroitGroupe, TSF_UsersInGroupe and TSC_HoteMajoration. The two texts
        ' are separate literals, so a column added to a table both functions copy must be added in
        ' both places.
        Command &= "$BODY$DECLARE " & vbNewLine
        Command &= "Connect ALIAS FOR $1; " & vbNewLine
        Command &= "BEGIN " & vbNewLine

        Command &= "-- Suppression du contenu des tables concernées par le self " & vbNewLine
        ' DeleteTablesSelf, a different routine from the one the central function calls, also runs
        ' before any INSERT. It too is resolved by name only when importtablesself runs.
        Command &= "PERFORM DeleteTablesSelf(); " & vbNewLine

        Command &= "-- Récupération des tables concernées par le self " & vbNewLine

        Command &= "INSERT INTO TSF_EtabInfos " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  etabinfos_id numeric, " & vbNewLine
        Command &= "  etabinfos_adr1 varchar(40), " & vbNewLine
        Command &= "  etabinfos_adr2 varchar(40), " & vbNewLine
        ' etabinfos_cp is char(6) here, and num_etab, zone and code_2p5 below are also char. So
        ' shorter source values pass through space-padded before the INSERT converts them to the
        ' local column type.
        Command &= "  etabinfos_cp char(6), " & vbNewLine
        Command &= "  etabinfos_ville varchar(30), " & vbNewLine
        Command &= "  etabinfos_tel varchar(20), " & vbNewLine
        Command &= "  etabinfos_fax varchar(20), " & vbNewLine
        Command &= "  etabinfos_num_etab char(8), " & vbNewLine
        Command &= "  etabinfos_academie varchar(50), " & vbNewLine
        Command &= "  etabinfos_departement varchar(50), " & vbNewLine
        Command &= "  etabinfos_zone char(1), " & vbNewLine
        Command &= "  etabinfos_mail varchar(50), " & vbNewLine
        Command &= "  etabinfos_ape varchar(10), " & vbNewLine
        Command &= "  etabinfos_siret varchar(20), " & vbNewLine
        Command &= "  etabinfos_fct_direction varchar(30), " & vbNewLine
        Command &= "  etabinfos_fct_gestion varchar(30), " & vbNewLine
        Command &= "  etabinfos_fct_autre varchar(30), " & vbNewLine
        Command &= "  etabinfos_nom_direction varchar(20), " & vbNewLine
        Command &= "  etabinfos_nom_gestion varchar(20), " & vbNewLine
        Command &= "  etabinfos_nom_autre varchar(20), " & vbNewLine
        Command &= "  etabinfos_code_pays varchar(10), " & vbNewLine
        Command &= "  etabinfos_note varchar(50), " & vbNewLine
        Command &= "  etabinfos_code_2p5 char(4), " & vbNewLine
        Command &= "  etabinfos_couleur int4 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Etab " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Etab') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  etabinfos_id numeric, " & vbNewLine
        Command &= "  etab_nom varchar(40) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Compte " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Compte') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  compte_id numeric, " & vbNewLine
        Command &= "  compte_cpt_affect varchar(10), " & vbNewLine
        Command &= "  compte_lib varchar(30), " & vbNewLine
        Command &= "  compte_bloque bool " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO AID_Source " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM AID_Source') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  source_id numeric, " & vbNewLine
        Command &= "  source_lib varchar(50), " & vbNewLine
        Command &= "  compte_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO AID_Aide " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  aide_id numeric, " & vbNewLine
        Command &= "  source_id numeric, " & vbNewLine
        Command &= "  aide_usage int2, " & vbNewLine
        Command &= "  aide_mnt_aide int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Regime " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Regime') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  regime_id numeric, " & vbNewLine
        Command &= "  regime_lib varchar(30), " & vbNewLine
        Command &= "  regime_num int4 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO RTD_Grille " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RTD_Grille') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  grille_id numeric, " & vbNewLine
        Command &= "  grille_lun char(168), " & vbNewLine
        Command &= "  grille_mar char(168), " & vbNewLine
        Command &= "  grille_mer char(168), " & vbNewLine
        Command &= "  grille_jeu char(168), " & vbNewLine
        Command &= "  grille_ven char(168), " & vbNewLine
        Command &= "  grille_sam char(168), " & vbNewLine
        Command &= "  grille_dim char(168), " & vbNewLine
        Command &= "  grille_lib varchar(20) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Niveau " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  niveau_id numeric, " & vbNewLine
        Command &= "  niveau_lib varchar(10), " & vbNewLine
        Command &= "  niveau_cat_forfait char(1) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Division " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Division') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  division_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  niveau_id numeric, " & vbNewLine
        Command &= "  grille_id numeric, " & vbNewLine
        Command &= "  division_divcod varchar(50), " & vbNewLine
        Command &= "  division_lib varchar(20), " & vbNewLine
        Command &= "  division_sortante bool " & vbNewLine
        Command &= "); " & vbNewLine

        ' This TSF_HoteInfos list matches the central one column for column, 39 in all, including
        ' the order of the _bis columns.
        Command &= "INSERT INTO TSF_HoteInfos " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HoteInfos') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hoteinfos_id numeric, " & vbNewLine
        Command &= "  hoteinfos_tel_dom varchar(20), " & vbNewLine
        Command &= "  hoteinfos_tel_bur varchar(20), " & vbNewLine
        Command &= "  hoteinfos_erenom varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erepre varchar(30), " & vbNewLine
        Command &= "  hoteinfos_ereadr1 varchar(30), " & vbNewLine
        Command &= "  hoteinfos_ereadr2 varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erelcom varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erecld char(6), " & vbNewLine
        Command &= "  hoteinfos_elenoet char(5), " & vbNewLine
        Command &= "  hoteinfos_ereno char(5), " & vbNewLine
        Command &= "  hoteinfos_mail1 varchar(50), " & vbNewLine
        Command &= "  hoteinfos_mail2 varchar(50), " & vbNewLine
        Command &= "  hoteinfos_web varchar(50), " & vbNewLine
        Command &= "  hoteinfos_identifiant varchar(15), " & vbNewLine
        Command &= "  hoteinfos_annexe varchar(20), " & vbNewLine
        Command &= "  hoteinfos_gsm varchar(14), " & vbNewLine
        Command &= "  hoteinfos_gsm_tuteur varchar(15), " & vbNewLine
        Command &= "  hoteinfos_corres_debut date, " & vbNewLine
        Command &= "  hoteinfos_corres_fin date, " & vbNewLine
        Command &= "  hoteinfos_redoublant bool, " & vbNewLine
        Command &= "  hoteinfos_tag1 varchar(50), " & vbNewLine
        Command &= "  hoteinfos_tag2 varchar(50), " & vbNewLine
        Command &= "  hoteinfos_lastmodif date, " & vbNewLine
        Command &= "  hoteinfos_bookmark1 bool, " & vbNewLine
        Command &= "  hoteinfos_bookmark2 bool, " & vbNewLine
        Command &= "  hoteinfos_bookmark3 bool, " & vbNewLine
        Command &= "  hoteinfos_creation date, " & vbNewLine
        Command &= "  hoteinfos_immatriculation varchar(25), " & vbNewLine
        Command &= "  hoteinfos_tel_dom_bis varchar(20), " & vbNewLine
        Command &= "  hoteinfos_tel_bur_bis varchar(20), " & vbNewLine
        Command &= "  hoteinfos_erenom_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erepre_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_ereadr1_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_ereadr2_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_erecld_bis char(6), " & vbNewLine
        Command &= "  hoteinfos_erelcom_bis varchar(30), " & vbNewLine
        Command &= "  hoteinfos_mail2_bis varchar(50), " & vbNewLine
        Command &= "  hoteinfos_gsm_tuteur_bis varchar(15) " & vbNewLine
        Command &= "); " & vbNewLine

        ' Same 22-column TSF_Hote list as the central function, ending with hote_date_sortie and
        ' hote_carte_expiration. TSF_Regime, TSF_Division, TSF_Etab and TSF_HoteInfos are already
        ' loaded here.
        Command &= "INSERT INTO TSF_Hote " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Hote') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  regime_id numeric, " & vbNewLine
        Command &= "  division_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  hoteinfos_id numeric, " & vbNewLine
        Command &= "  hote_elecom int2, " & vbNewLine
        Command &= "  hote_elenom varchar(25), " & vbNewLine
        Command &= "  hote_elepre varchar(25), " & vbNewLine
        Command &= "  hote_carte int4, " & vbNewLine
        Command &= "  hote_carte2 varchar(20), " & vbNewLine
        Command &= "  hote_mode int2, " & vbNewLine
        Command &= "  hote_carte_pass bool, " & vbNewLine
        Command &= "  hote_elesexe char(1), " & vbNewLine
        Command &= "  hote_photo varchar(100), " & vbNewLine
        Command &= "  hote_cas_particulier bool, " & vbNewLine
        Command &= "  hote_naissance date, " & vbNewLine
        Command &= "  hote_fiche_bloque bool, " & vbNewLine
        Command &= "  hote_supprime bool, " & vbNewLine
        Command &= "  hote_cache bool, " & vbNewLine
        Command &= "  hote_carte_codee int4, " & vbNewLine

        ' 06/09/2012 - AutoRep V3
        Command &= "  hote_date_sortie date, " & vbNewLine

        ' Ajout du champ date de validité de la carte
        Command &= "  hote_carte_expiration date " & vbNewLine
        Command &= "); " & vbNewLine

        ' Table AID_HoteAide
        Command &= "INSERT INTO AID_HoteAide " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM AID_HoteAide') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  aide_id numeric, " & vbNewLine
        Command &= "  hoteaide_montant_max int2, " & vbNewLine
        Command &= "  hoteaide_date_debut date, " & vbNewLine
        Command &= "  hoteaide_date_fin date " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO RSV_Config " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RSV_Config') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  config_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  config_active int2, " & vbNewLine
        Command &= "  config_conf_elv int2, " & vbNewLine
        Command &= "  config_conf_com int2, " & vbNewLine
        Command &= "  config_conf_stg int2, " & vbNewLine
        Command &= "  config_save_tentative bool " & vbNewLine
        Command &= "); " & vbNewLine

        ' In this function TSF_Appli loads after TSF_Hote and RSV_Config, but still before
        ' RSV_Reserv, RSV_Passage and TSC_Tarif, which carry appli_id.
        Command &= "INSERT INTO TSF_Appli " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Appli') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  appli_lib varchar(20), " & vbNewLine
        Command &= "  appli_azip char(10), " & vbNewLine
        Command &= "  appli_nb_bornes_used int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO RSV_Reserv " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RSV_Reserv') " & vbNewLine
        ' The extra leading spaces on this fragment and the next do not affect the SQL. What
        ' matters is the column order, which matches the central list and ends with
        ' reserv_jour_reserv.
        Command &= " AS Table1( " & vbNewLine
        Command &= " reserv_id numeric, " & vbNewLine
        Command &= "  reserv_borne_reserv int2, " & vbNewLine
        Command &= "  reserv_elecom int2, " & vbNewLine
        Command &= "  reserv_borne_self int2, " & vbNewLine
        Command &= "  reserv_debut time, " & vbNewLine
        Command &= "  reserv_fin time, " & vbNewLine
        Command &= "  reserv_usage int2, " & vbNewLine
        Command &= "  reserv_pour int2, " & vbNewLine
        Command &= "  reserv_lib varchar(50), " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  reserv_jour_reserv int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO RSV_Passage " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM RSV_Passage') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  passage_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  passage_usage int2, " & vbNewLine
        Command &= "  passage_reserv_manuel bool, " & vbNewLine
        Command &= "  passage_reserv_le timestamp, " & vbNewLine
        Command &= "  passage_reserv_pour date, " & vbNewLine
        Command &= "  passage_borne_self int2, " & vbNewLine
        Command &= "  passage_borne_reserv int2, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  passage_local bool, " & vbNewLine
        Command &= "  passage_num_serie numeric, " & vbNewLine
        Command &= "  passage_ok bool,  " & vbNewLine
        Command &= "  passage_anomalie int4  " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Bfm " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Bfm') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  bfm_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  bfm_num numeric, " & vbNewLine
        Command &= "  bfm_titre varchar(50), " & vbNewLine
        Command &= "  bfm_date date, " & vbNewLine
        Command &= "  bfm_user varchar(20) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_CptAffect " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  cptaffect_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  compte_id numeric, " & vbNewLine
        Command &= "  cptaffect_application int4 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Fqe " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  fqe_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  fqe_num numeric, " & vbNewLine
        Command &= "  fqe_titre varchar(50), " & vbNewLine
        Command &= "  fqe_date date, " & vbNewLine
        Command &= "  fqe_user varchar(20) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_HoteCompte " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_HoteCompte') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  compte_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  hotecompte_solde int8, " & vbNewLine
        Command &= "  hotecompte_date date " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSC_Tva sits later in this function than in the central one. It is still ahead of
        ' TSC_Tarif, the only table here that carries tva_id.
        Command &= "INSERT INTO TSC_Tva " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tva') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  tva_id numeric, " & vbNewLine
        Command &= "  tva_taux int4 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Tarif " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  tarif_id numeric, " & vbNewLine
        Command &= "  tva_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  tarif_num_tarif int2, " & vbNewLine
        Command &= "  tarif_lib varchar(20), " & vbNewLine
        Command &= "  tarif_couleur int4, " & vbNewLine
        Command &= "  tarif_cj bool " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_HoteTarif " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_HoteTarif') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  tarif_id numeric, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_User " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_User') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  user_id numeric, " & vbNewLine
        Command &= "  user_nom varchar(20), " & vbNewLine
        Command &= "  user_pwd varchar(15) " & vbNewLine
        Command &= "); " & vbNewLine


        ' ' CH PGM_GpsGestUser
        ' ' Lib et id groupe
        ' ' Nouvelles tables Groupe user avec Droit software / IP, Droit Lecteur et Droit facturation
        Command &= "INSERT INTO TSF_GroupeUser " & vbNewLine
        ' TSF_GroupeUser loads before TSF_DroitGroupe and TSF_UsersInGroupe, which both carry
        ' groupeuser_id. Only this function copies these three tables.
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  groupeuser_id numeric, " & vbNewLine
        Command &= "  groupeuser_lib varchar(50) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_DroitGroupe " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  droitgroupe_id numeric, " & vbNewLine
        Command &= "  groupeuser_id numeric, " & vbNewLine
        Command &= "  droitgroupe_droit_soft int4, " & vbNewLine
        Command &= "  droitgroupe_type_acces int2, " & vbNewLine
        Command &= "  droitgroupe_particularite varchar(20) " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_UsersInGroupe links groupeuser_id to user_id, so it comes after both TSF_GroupeUser
        ' and TSF_User.
        Command &= "INSERT INTO TSF_UsersInGroupe " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  groupeuser_id numeric, " & vbNewLine
        Command &= "  user_id numeric " & vbNewLine
        Command &= "); " & vbNewLine
        ' Ch PGM_GpsGestUser 

        Command &= "INSERT INTO TSF_JetDistrib " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  jetdistrib_id numeric, " & vbNewLine
        Command &= "  jetdistrib_lib varchar(20), " & vbNewLine
        Command &= "  etab_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' This TSF_Jet list has eight columns, with hote_id after jet_cj and nothing after
        ' jet_purge. TSF_Hote and TSC_Tarif are already loaded, covering its hote_id and tarif_id.
        Command &= "INSERT INTO TSF_Jet " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Jet') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  jet_id numeric, " & vbNewLine
        Command &= "  jetdistrib_id numeric, " & vbNewLine
        Command &= "  jet_cj int8, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  tarif_id numeric, " & vbNewLine
        Command &= "  jet_active timestamp, " & vbNewLine
        Command &= "  jet_brule timestamp, " & vbNewLine
        Command &= "  jet_purge timestamp " & vbNewLine
        Command &= "); " & vbNewLine

        ' Same 27-column TSC_Journal list as the central function. TSF_Jet, TSC_Fqe, TSC_Bfm,
        ' AID_Aide, TSC_Compte, TSF_Regime and TSF_Hote all load before it here too.
        Command &= "INSERT INTO TSC_Journal " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Journal') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  journal_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  journal_piece int2, " & vbNewLine
        Command &= "  journal_num_tarif int4, " & vbNewLine
        Command &= "  journal_lib_tarif varchar(50), " & vbNewLine
        Command &= "  journal_usage int2, " & vbNewLine
        Command &= "  journal_mnt_credit int4, " & vbNewLine
        Command &= "  journal_taux_tva int4, " & vbNewLine
        Command &= "  journal_solde_avant int4, " & vbNewLine
        Command &= "  journal_mode int2, " & vbNewLine
        Command &= "  journal_anomalie int4, " & vbNewLine
        Command &= "  journal_acte int4, " & vbNewLine
        Command &= "  journal_detail varchar(50), " & vbNewLine
        Command &= "  journal_mnt_debit int4, " & vbNewLine
        Command &= "  journal_date_heure timestamp, " & vbNewLine
        Command &= "  journal_date_heure_action timestamp, " & vbNewLine
        Command &= "  compte_id numeric, " & vbNewLine
        Command &= "  journal_local bool, " & vbNewLine
        Command &= "  journal_num_serie numeric, " & vbNewLine
        Command &= "  aide_id numeric, " & vbNewLine
        Command &= "  jet_id numeric, " & vbNewLine
        Command &= "  fqe_id numeric, " & vbNewLine
        Command &= "  bfm_id numeric, " & vbNewLine
        Command &= "  regime_id numeric, " & vbNewLine
        Command &= "  journal_passage_ok bool, " & vbNewLine
        Command &= "  journal_user varchar(20), " & vbNewLine
        Command &= "  journal_majoration int2 " & vbNewLine
        Command &= "); " & vbNewLine

        ' Ajout JournalResto
        Command &= "INSERT INTO TSC_JournalResto " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_JournalResto') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  journalresto_id numeric, " & vbNewLine
        Command &= "  journal_id numeric, " & vbNewLine
        Command &= "  journalresto_borne int2, " & vbNewLine
        Command &= "  journalresto_tag varchar(50), " & vbNewLine
        Command &= "  journalresto_cft_service int2, " & vbNewLine
        Command &= "  journalresto_cft_ticket int2, " & vbNewLine
        Command &= "  journalresto_cft_plt_std int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Majoration " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  majoration_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  majoration_lib varchar(20), " & vbNewLine
        Command &= "  majoration_montant int4, " & vbNewLine
        Command &= "  majoration_type int2, " & vbNewLine
        Command &= "  majoration_usage int2, " & vbNewLine
        Command &= "  majoration_objet numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSC_HoteMajoration is copied only by this function. It pairs majoration_id with hote_id,
        ' so it follows TSC_Majoration and TSF_Hote.
        Command &= "INSERT INTO TSC_HoteMajoration " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_HoteMajoration') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  majoration_id numeric, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_Prix " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Prix') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  prix_id numeric, " & vbNewLine
        Command &= "  tarif_id numeric, " & vbNewLine
        Command &= "  prix_borne int2, " & vbNewLine
        Command &= "  prix_montant int4, " & vbNewLine
        Command &= "  prix_usage int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Automatic " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Automatic') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  automatic_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  automatic_debut date, " & vbNewLine
        Command &= "  automatic_raison varchar(50), " & vbNewLine
        Command &= "  automatic_action int2, " & vbNewLine
        Command &= "  automatic_borne int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_DroitResto " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  droitresto_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  droitresto_elecom int2, " & vbNewLine
        Command &= "  droitresto_en_service bool, " & vbNewLine
        Command &= "  droitresto_borne int2, " & vbNewLine
        Command &= "  droitresto_note varchar(50), " & vbNewLine
        Command &= "  droitresto_lib varchar(50) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_DroitRestoGrille " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  droitrestogrille_id numeric, " & vbNewLine
        Command &= "  droitresto_id numeric, " & vbNewLine
        Command &= "  droitrestogrille_semaine int2, " & vbNewLine
        Command &= "  droitrestogrille_usage int2, " & vbNewLine
        Command &= "  droitrestogrille_lun char(168), " & vbNewLine
        Command &= "  droitrestogrille_mar char(168), " & vbNewLine
        Command &= "  droitrestogrille_mer char(168), " & vbNewLine
        Command &= "  droitrestogrille_jeu char(168), " & vbNewLine
        Command &= "  droitrestogrille_ven char(168), " & vbNewLine
        Command &= "  droitrestogrille_sam char(168), " & vbNewLine
        Command &= "  droitrestogrille_dim char(168) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_EtabConfig " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  etabconfig_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  etabconfig_look_vacances bool, " & vbNewLine
        Command &= "  etabconfig_codage char(1), " & vbNewLine
        Command &= "  etabconfig_save_tentative bool, " & vbNewLine
        Command &= "  etabconfig_nb_jours_archive int2, " & vbNewLine
        Command &= "  etabconfig_codage_multi bool, " & vbNewLine

        ' Carte 2 : table etabconfig : colonne etabconfig_carte2_use
        Command &= "  etabconfig_carte2_use bool, " & vbNewLine

        Command &= "  etabconfig_j_ouvres int2, " & vbNewLine
        Command &= "  etabconfig_save_anomalie bool " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_ExploitSelf " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  exploitself_id numeric, " & vbNewLine
        Command &= "  etab_id numeric, " & vbNewLine
        Command &= "  exploitself_autorisations int8, " & vbNewLine
        Command &= "  exploitself_nbmulti_elv_arg int2, " & vbNewLine
        Command &= "  exploitself_nbmulti_com_arg int2, " & vbNewLine
        Command &= "  exploitself_nbmulti_elv_for int2, " & vbNewLine
        Command &= "  exploitself_nbmulti_com_for int2, " & vbNewLine
        Command &= "  exploitself_seuil_averto int2, " & vbNewLine

        Command &= "  exploitself_nbmulti_stg_arg int2, " & vbNewLine
        Command &= "  exploitself_nbmulti_stg_for int2, " & vbNewLine

        Command &= "  exploitself_save_tentative bool " & vbNewLine
        Command &= "); " & vbNewLine

        ' TSF_Groupe is loaded here for TSF_GroupeHote, TSF_HoteProfil, TSF_Opposition and
        ' TSF_Quota. This function has no ACC_GroupeLecteur block.
        Command &= "INSERT INTO TSF_Groupe " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Groupe') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  groupe_lib varchar(20), " & vbNewLine
        Command &= "  groupe_note varchar(50) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_GroupeHote " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeHote') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_HoteDroitResto " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HoteDroitResto') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  droitresto_id numeric, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_HoteMemo " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HoteMemo') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hotememo_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  hotememo_memo1 text, " & vbNewLine
        Command &= "  hotememo_memo2 text, " & vbNewLine
        Command &= "  hotememo_memo3 text " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_HotePrioritaireOccas " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HotePrioritaireOccas') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hoteprioritaireoccas_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  hoteprioritaireoccas_usage int2, " & vbNewLine
        Command &= "  hoteprioritaireoccas_date date " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_HoteProfil " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_HoteProfil') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  hoteprofil_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  hoteprofil_pass_max_passages int2, " & vbNewLine
        Command &= "  hoteprofil_pass_self_valid date, " & vbNewLine
        Command &= "  hoteprofil_pass_self_repas int2, " & vbNewLine
        Command &= "  hoteprofil_pass_acces_valid date, " & vbNewLine
        Command &= "  hoteprofil_reserve int2, " & vbNewLine
        Command &= "  hoteprofil_self int2, " & vbNewLine
        Command &= "  hoteprofil_general int2, " & vbNewLine
        Command &= "  hoteprofil_acces int2, " & vbNewLine
        Command &= "  hoteprofil_cafeteria int2, " & vbNewLine
        Command &= "  hoteprofil_forfait_module int2, " & vbNewLine
        Command &= "  config_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Message " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Message') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  message_id numeric, " & vbNewLine
        Command &= "  message_lib varchar(60), " & vbNewLine
        Command &= "  message_aff_debut date, " & vbNewLine
        Command &= "  message_aff_fin date, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Opposition " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Opposition') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  opposition_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  opposition_debut date, " & vbNewLine
        Command &= "  opposition_raison varchar(50), " & vbNewLine
        Command &= "  opposition_usage int2, " & vbNewLine
        Command &= "  opposition_borne int2, " & vbNewLine
        Command &= "  opposition_fin date " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_PlanningPresence " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_PlanningPresence') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  planningpresence_id numeric, " & vbNewLine
        Command &= "  planningpresence_date date, " & vbNewLine
        Command &= "  hote_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Quota " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Quota') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  quota_id numeric, " & vbNewLine
        Command &= "  hote_id numeric, " & vbNewLine
        Command &= "  appli_id numeric, " & vbNewLine
        Command &= "  groupe_id numeric, " & vbNewLine
        Command &= "  quota_qte int4, " & vbNewLine
        Command &= "  quota_mnt int4, " & vbNewLine
        Command &= "  quota_borne int2, " & vbNewLine
        Command &= "  quota_usage int2, " & vbNewLine
        Command &= "  quota_debut date, " & vbNewLine
        Command &= "  quota_fin date, " & vbNewLine
        Command &= "  jet_id numeric, " & vbNewLine
        Command &= "  quota_frequence int2 " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_RegimeDroitResto " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  regime_id numeric, " & vbNewLine
        Command &= "  droitresto_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSC_AnneeSco " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  anneesco_id numeric, " & vbNewLine
        Command &= "  anneesco_annee_sco char(11) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO TSF_Vacances " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSF_Vacances') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  vacances_id numeric, " & vbNewLine
        Command &= "  anneesco_id numeric, " & vbNewLine
        Command &= "  vacances_debut date, " & vbNewLine
        Command &= "  vacances_lib varchar(30), " & vbNewLine
        Command &= "  vacances_vac_fixe bool, " & vbNewLine
        Command &= "  vacances_ferie bool " & vbNewLine
        Command &= "); " & vbNewLine

        ' ZZZ_CarteSpecial keeps its id as the last column here as well, matching the central
        ' list.
        Command &= "INSERT INTO ZZZ_CarteSpecial " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  cartespecial_carte int4, " & vbNewLine
        Command &= "  cartespecial_proprietaire char(50), " & vbNewLine
        Command &= "  cartespecial_note char(150), " & vbNewLine
        Command &= "  cartespecial_mnt_debit int4, " & vbNewLine
        Command &= "  cartespecial_fonction int2, " & vbNewLine
        Command &= "  cartespecial_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_CodageCarte " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  codagecarte_id numeric, " & vbNewLine
        Command &= "  codagecarte_codage char(1), " & vbNewLine
        Command &= "  codagecarte_debut int4, " & vbNewLine
        Command &= "  codagecarte_fin int4, " & vbNewLine
        Command &= "  etab_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_Parametre " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  parametre_nom varchar(25), " & vbNewLine
        Command &= "  parametre_valeur varchar(50) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_Passerelle " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  passerelle_id numeric, " & vbNewLine
        Command &= "  passerelle_nom char(30), " & vbNewLine
        Command &= "  passerelle_chemin_appli char(100), " & vbNewLine
        Command &= "  passerelle_chemin_echg char(100) " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_ServeurId " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  serveurid_nom_table varchar(50), " & vbNewLine
        Command &= "  serveurid_prochain_id numeric " & vbNewLine
        Command &= "); " & vbNewLine

        Command &= "INSERT INTO ZZZ_ServeurValeur " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  serveurvaleur_nom_valeur varchar(50), " & vbNewLine
        Command &= "  serveurvaleur_prochaine_valeur numeric " & vbNewLine
        Command &= "); " & vbNewLine

        ' Same 26-column ZZZ_Config list as the central function, with config_id last and declared
        ' int2.
        Command &= "INSERT INTO ZZZ_Config " & vbNewLine
        Command &= "SELECT * " & vbNewLine
        Command &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config') " & vbNewLine
        Command &= "AS Table1( " & vbNewLine
        Command &= "  config_monnaie char(5), " & vbNewLine
        Command &= "  config_nb_semaine int2, " & vbNewLine
        Command &= "  config_semaine_actuel int2, " & vbNewLine
        Command &= "  config_caution_use bool, " & vbNewLine
        Command &= "  config_langues varchar(10), " & vbNewLine
        Command &= "  config_lect_secours varchar(10), " & vbNewLine
        Command &= "  config_pcref_time varchar(50), " & vbNewLine
        Command &= "  config_prioritaire_use bool, " & vbNewLine
        Command &= "  config_porte_ouverte int2, " & vbNewLine
        Command &= "  config_semaine_changement int2, " & vbNewLine
        Command &= "  config_pdj_debut time, " & vbNewLine
        Command &= "  config_pdj_fin time, " & vbNewLine
        Command &= "  config_pdj_use bool, " & vbNewLine
        Command &= "  config_dej_debut time, " & vbNewLine
        Command &= "  config_dej_fin time, " & vbNewLine
        Command &= "  config_dej_use bool, " & vbNewLine
        Command &= "  config_din_debut time, " & vbNewLine
        Command &= "  config_din_fin time, " & vbNewLine
        Command &= "  config_din_use bool, " & vbNewLine
        Command &= "  config_coll_debut time, " & vbNewLine
        Command &= "  config_coll_fin time, " & vbNewLine
        Command &= "  config_coll_use bool, " & vbNewLine
        Command &= "  config_gout_debut time, " & vbNewLine
        Command &= "  config_gout_fin time, " & vbNewLine
        Command &= "  config_gout_use bool, " & vbNewLine
        Command &= "  config_id int2 " & vbNewLine
        Command &= "); " & vbNewLine
        Command &= "RETURN; " & vbNewLine
        Command &= "END;$BODY$ " & vbNewLine
        ' Ends the self function with the same VOLATILE plpgsql clause. The text is sent as a
        ' single command right after this.
        Command &= "LANGUAGE 'plpgsql' VOLATILE; "
        ' Fin PROCEDURE SELF

        If Not Variables.BDD.ExecuteCommand(Command, False) Then Return False

        ' 10/01/2011 - Ajout de la colonne Reserv_Jour_Reserv dans RSV_Reserv
        Command = "  ALTER TABLE RSV_Reserv ADD COLUMN Reserv_Jour_Reserv int2;" & vbNewLine
        ' Unquoted identifiers are folded to lower case, so Reserv_Jour_Reserv becomes
        ' reserv_jour_reserv, the name both dblink lists declare. Adding a column that already
        ' exists raises an error, which makes this step fail and the method return False. The
        ' column is nullable with no default, so existing rows read NULL. PLAIN is the only
        ' storage a fixed-length int2 allows, so this restates the default.
        Command &= " ALTER TABLE RSV_Reserv ALTER COLUMN Reserv_Jour_Reserv SET STORAGE PLAIN;" & vbNewLine
        ' COMMENT ON stores its text in the system catalog, where database tools show it next to
        ' the column. Single quotes inside that text would have to be doubled.
        Command &= " COMMENT ON COLUMN RSV_Reserv.Reserv_Jour_Reserv IS 'Jour de réservation (0=Dimanche 1=Lundi ...)';"
        ' The three statements are sent together in one ExecuteCommand call, so a failure in any
        ' of them shows up as this single step returning False.
        If Not Variables.BDD.ExecuteCommand(Command, False) Then Return False

        ' ' Maj de la version de la BDD
        Command = "UPDATE ZZZ_Parametre "
        ' These fragments carry no vbNewLine, only trailing spaces and a tab, which SQL treats
        ' alike as separators. The result is one line: UPDATE ZZZ_Parametre SET, a tab,
        ' Parametre_Valeur = '4' WHERE Parametre_Nom = 'VersionBDD'.
        Command &= "SET "
        ' The version is written as the string '4', matching the varchar(50) type that both import
        ' lists declare for parametre_valeur. Parametre_Valeur folds to that lower-case column
        ' name.
        Command &= vbTab & "Parametre_Valeur = '4' "
        ' The name is a string literal, so the match is exact and case-sensitive. If no row
        ' carries this name, the UPDATE matches zero rows and writes nothing; it never inserts a
        ' row.
        Command &= "WHERE Parametre_Nom = 'VersionBDD' "

        ' This is the only statement sent through ExecuteUpdate. It runs after all the DDL, so the
        ' version moves to 4 only once both functions and the new column have been sent without
        ' error.
        If Not Variables.BDD.ExecuteUpdate(Command, False) Then Return False

        ' The commit comes only after the version row is written, so the functions, the column and
        ' the version value become durable together. Any failure before this point returns False
        ' without committing.
        If Not Variables.BDD.CommitTransaction() Then Return False
        ' Close follows the commit. A False from Close makes the method report failure even though
        ' the upgrade is already committed.
        If Not Variables.BDD.Close() Then Return False
        ' True means every step, from Open through Close, succeeded.
        Return True
    End Function

#End Region

#End Region

End Class
