' Upgrades a PostgreSQL database from schema 2.x to 3.0 in one shared function, UpgradeV3. It
' opens the BDD connection, starts a transaction, and sends a fixed sequence of statements, each
' built as a string and passed to a BDD method. The sequence changes column types, adds columns,
' and redefines the importtablescentrale, importtablesself and deletetablesself PL/pgSQL
' functions, which copy tables from another database over dblink. It then creates
' tsc_hotemajoration, moves a Save_Tentative flag from TSF_EtabConfig to TSF_ExploitSelf, and
' writes version 3 into ZZZ_Parametre. The first step that reports failure returns False; only a
' full run reaches CommitTransaction, Close and True.
Imports VELRELIA.Data

Partial Public Class DataBase

#Region "Upgrade de la version 2.x a la version 3.0"

    ''' <summary>
    ''' Permet d'upgrader une V2.x vers la V3.0
    ''' </summary>
    Private Shared Function UpgradeV3() As Boolean
        ' myCommand is reused for every statement. Each step starts it with = and then extends it
        ' with += or &=. A step that began with += instead would send the previous statement's
        ' text in front of its own, so the first assignment of each step must stay a plain =.
        Dim myCommand As String
        ' Only the single SELECT on TSF_EtabConfig needs myDataSet. That SELECT runs before the
        ' Save_Tentative setting moves to TSF_ExploitSelf. The DataSet is created new just before
        ' the query, so the filled result is the only table and can be read as Tables(0).
        Dim myDataSet As DataSet
        ' myRow walks that result, and the loop issues one UPDATE per row it visits.
        Dim myRow As DataRow

        ' Open must succeed before a transaction can start. If it fails, the method has sent
        ' nothing yet and returns False at once.
        If Not BDD.Open() Then Return False
        ' Every later statement runs after this BeginTransaction and before the single
        ' CommitTransaction near the end. Each early Return False skips both CommitTransaction and
        ' Close. PostgreSQL treats DDL such as ALTER TABLE and CREATE FUNCTION as part of a
        ' transaction, the same as data changes.
        If Not BDD.BeginTransaction(False) Then Return False

        ' The rib column becomes varchar(35). PostgreSQL converts the stored values with an
        ' assignment cast. A value longer than 35 characters raises a length error, so this first
        ' ALTER fails and the method returns False before any other change is made.
        myCommand = "ALTER TABLE TSC_HoteRib " & vbCrLf
        myCommand += vbTab & "ALTER HoteRib_Rib TYPE varchar(35) "
        ' This method sends DDL and function definitions with ExecuteCommand, UPDATE with
        ' ExecuteUpdate, INSERT with ExecuteInsert and the one query with ExecuteSelect. Every
        ' call passes False as its second argument, and every Boolean result is checked the same
        ' way.
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' Passage_Reserv_Le becomes timestamp. Both import functions below declare
        ' passage_reserv_le with that same type in their RSV_Passage column lists. Every existing
        ' value must convert to timestamp, otherwise the ALTER raises an error and the method
        ' stops here.
        myCommand = "ALTER TABLE RSV_Passage " & vbCrLf
        myCommand += vbTab & "ALTER Passage_Reserv_Le TYPE timestamp "
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' ADD COLUMN appends to the end of the table, and existing rows get null. Both RSV_Passage
        ' lists in the import functions put passage_ok and passage_anomalie last, as columns 12
        ' and 13 of 13, so the column order must match. Running this upgrade a second time fails
        ' here, because ADD COLUMN without IF NOT EXISTS rejects a column that already exists.
        myCommand = "ALTER TABLE RSV_Passage " & vbCrLf
        myCommand += vbTab & "ADD COLUMN Passage_Ok bool "
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' Passage_Anomalie is int4 with no default. It stays null on every row that exists at this
        ' point, because unlike Passage_Ok nothing fills it afterwards.
        myCommand = "ALTER TABLE RSV_Passage " & vbCrLf
        myCommand += vbTab & "ADD COLUMN Passage_Anomalie int4 "
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' The UPDATE has no WHERE clause, so it sets Passage_Ok to True on every RSV_Passage row.
        ' No row that existed before the upgrade keeps the null it got from ADD COLUMN just above.
        myCommand = "UPDATE RSV_Passage "
        myCommand += "SET "
        myCommand += vbTab & "Passage_Ok = True "
        If Not BDD.ExecuteUpdate(myCommand, False) Then
            Return False
        End If

        ' importtablescentrale takes one argument. The doubled quotes in the VB string produce
        ' "varchar", a quoted type name, in the SQL. CREATE OR REPLACE works whether or not a
        ' definition already exists. PostgreSQL refuses to replace a function with a different
        ' return type, so RETURNS void has to stay as it is.
        myCommand = "CREATE OR REPLACE FUNCTION importtablescentrale( ""varchar"") RETURNS void AS " & vbCrLf
        ' The body is dollar-quoted between $BODY$ markers. Because of that, the single quotes
        ' around each remote query need no doubling. A literal $BODY$ anywhere inside the text
        ' would end the body early and break the CREATE.
        myCommand += "$BODY$DECLARE " & vbCrLf
        ' Connect is an alias for the single argument. Each dblink call below passes it as its
        ' first parameter. So the caller supplies either a libpq connection string or the name of
        ' a connection already opened with dblink_connect.
        myCommand += "Connect ALIAS FOR $1; " & vbCrLf
        myCommand += "BEGIN " & vbCrLf
        myCommand += "-- Suppression du contenu des tables concernées par la centrale " & vbCrLf
        ' PERFORM is how PL/pgSQL calls a function and discards its result. The unquoted name
        ' folds to lower case, so it resolves to deletetablescentrale. The call runs before any
        ' INSERT, so whatever it removes is gone before the copy begins.
        myCommand += "PERFORM DeleteTablesCentrale(); " & vbCrLf
        myCommand += "-- Récupération des tables concernées par la centrale " & vbCrLf
        ' Every block has the same shape: INSERT INTO a local table SELECT * FROM dblink(...) AS
        ' Table1(column list). dblink returns untyped records, so the AS list is required. It must
        ' name as many columns as the remote SELECT * returns, or dblink raises an error and the
        ' whole function call aborts. The outer SELECT * then fills the local table by position,
        ' so the list must follow the local column order too.
        myCommand += "INSERT INTO ACC_Lecteur " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        ' ACC_Lecteur is declared with 29 columns: eight scalar fields, then three runs of seven
        ' day columns (timer, grille, pouss, from lun to dim), each varchar(96). A column added to
        ' ACC_Lecteur must be added to this list at the same position. Otherwise the very first
        ' INSERT of the import fails.
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ACC_Lecteur') " & vbCrLf
        ' The alias Table1 is reused in every block. Each INSERT is its own statement, so the
        ' repeated alias never clashes.
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  lecteur_id numeric, " & vbCrLf
        myCommand += "  lecteur_lib varchar(20), " & vbCrLf
        myCommand += "  lecteur_note varchar(50), " & vbCrLf
        myCommand += "  lecteur_actif bool, " & vbCrLf
        myCommand += "  lecteur_libre bool, " & vbCrLf
        myCommand += "  lecteur_photo varchar(100), " & vbCrLf
        myCommand += "  lecteur_adr_pic int2, " & vbCrLf
        myCommand += "  lecteur_type int2, " & vbCrLf
        myCommand += "  lecteur_timer_lun varchar(96), " & vbCrLf
        myCommand += "  lecteur_timer_mar varchar(96), " & vbCrLf
        myCommand += "  lecteur_timer_mer varchar(96), " & vbCrLf
        myCommand += "  lecteur_timer_jeu varchar(96), " & vbCrLf
        myCommand += "  lecteur_timer_ven varchar(96), " & vbCrLf
        myCommand += "  lecteur_timer_sam varchar(96), " & vbCrLf
        myCommand += "  lecteur_timer_dim varchar(96), " & vbCrLf
        myCommand += "  lecteur_grille_lun varchar(96), " & vbCrLf
        myCommand += "  lecteur_grille_mar varchar(96), " & vbCrLf
        myCommand += "  lecteur_grille_mer varchar(96), " & vbCrLf
        myCommand += "  lecteur_grille_jeu varchar(96), " & vbCrLf
        myCommand += "  lecteur_grille_ven varchar(96), " & vbCrLf
        myCommand += "  lecteur_grille_sam varchar(96), " & vbCrLf
        myCommand += "  lecteur_grille_dim varchar(96), " & vbCrLf
        myCommand += "  lecteur_pouss_lun varchar(96), " & vbCrLf
        myCommand += "  lecteur_pouss_mar varchar(96), " & vbCrLf
        myCommand += "  lecteur_pouss_mer varchar(96), " & vbCrLf
        myCommand += "  lecteur_pouss_jeu varchar(96), " & vbCrLf
        myCommand += "  lecteur_pouss_ven varchar(96), " & vbCrLf
        myCommand += "  lecteur_pouss_sam varchar(96), " & vbCrLf
        myCommand += "  lecteur_pouss_dim varchar(96) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' ACC_LecteurGrille has 16 numeric columns: its id, lecteur_id, and two runs of seven day
        ' values. It is copied after ACC_Lecteur, so any foreign key on lecteur_id finds its
        ' target row already present. Most later blocks keep the same rule: a table is copied
        ' before the tables that carry its id.
        myCommand += "INSERT INTO ACC_LecteurGrille " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ACC_LecteurGrille') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  lecteurgrille_id numeric, " & vbCrLf
        myCommand += "  lecteur_id numeric, " & vbCrLf
        myCommand += "  lecteurgrille_lun numeric, " & vbCrLf
        myCommand += "  lecteurgrille_mar numeric, " & vbCrLf
        myCommand += "  lecteurgrille_mer numeric, " & vbCrLf
        myCommand += "  lecteurgrille_jeu numeric, " & vbCrLf
        myCommand += "  lecteurgrille_ven numeric, " & vbCrLf
        myCommand += "  lecteurgrille_sam numeric, " & vbCrLf
        myCommand += "  lecteurgrille_dim numeric, " & vbCrLf
        myCommand += "  lecteurgrille_pouss_lun numeric, " & vbCrLf
        myCommand += "  lecteurgrille_pouss_mar numeric, " & vbCrLf
        myCommand += "  lecteurgrille_pouss_mer numeric, " & vbCrLf
        myCommand += "  lecteurgrille_pouss_jeu numeric, " & vbCrLf
        myCommand += "  lecteurgrille_pouss_ven numeric, " & vbCrLf
        myCommand += "  lecteurgrille_pouss_sam numeric, " & vbCrLf
        myCommand += "  lecteurgrille_pouss_dim numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' ACC_TimerGrille has nine columns: its id, lecteur_id, and seven numeric day values from
        ' lun to dim.
        myCommand += "INSERT INTO ACC_TimerGrille " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ACC_TimerGrille') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  timergrille_id numeric, " & vbCrLf
        myCommand += "  lecteur_id numeric, " & vbCrLf
        myCommand += "  timergrille_lun numeric, " & vbCrLf
        myCommand += "  timergrille_mar numeric, " & vbCrLf
        myCommand += "  timergrille_mer numeric, " & vbCrLf
        myCommand += "  timergrille_jeu numeric, " & vbCrLf
        myCommand += "  timergrille_ven numeric, " & vbCrLf
        myCommand += "  timergrille_sam numeric, " & vbCrLf
        myCommand += "  timergrille_dim numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_EtabInfos has 24 columns. Here cp, num_etab, zone and code_2p5 are declared varchar,
        ' while importtablesself declares the same four as char. The declared type only shapes the
        ' value dblink returns. The INSERT then converts it to the local column's own type, and
        ' that type decides what is stored.
        myCommand += "INSERT INTO TSF_EtabInfos " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  etabinfos_id numeric, " & vbCrLf
        myCommand += "  etabinfos_adr1 varchar(40), " & vbCrLf
        myCommand += "  etabinfos_adr2 varchar(40), " & vbCrLf
        myCommand += "  etabinfos_cp varchar(6), " & vbCrLf
        myCommand += "  etabinfos_ville varchar(30), " & vbCrLf
        myCommand += "  etabinfos_tel varchar(20), " & vbCrLf
        myCommand += "  etabinfos_fax varchar(20), " & vbCrLf
        myCommand += "  etabinfos_num_etab varchar(8), " & vbCrLf
        myCommand += "  etabinfos_academie varchar(50), " & vbCrLf
        myCommand += "  etabinfos_departement varchar(50), " & vbCrLf
        myCommand += "  etabinfos_zone varchar(1), " & vbCrLf
        myCommand += "  etabinfos_mail varchar(50), " & vbCrLf
        myCommand += "  etabinfos_ape varchar(10), " & vbCrLf
        myCommand += "  etabinfos_siret varchar(20), " & vbCrLf
        myCommand += "  etabinfos_fct_direction varchar(30), " & vbCrLf
        myCommand += "  etabinfos_fct_gestion varchar(30), " & vbCrLf
        myCommand += "  etabinfos_fct_autre varchar(30), " & vbCrLf
        myCommand += "  etabinfos_nom_direction varchar(20), " & vbCrLf
        myCommand += "  etabinfos_nom_gestion varchar(20), " & vbCrLf
        myCommand += "  etabinfos_nom_autre varchar(20), " & vbCrLf
        myCommand += "  etabinfos_code_pays varchar(10), " & vbCrLf
        myCommand += "  etabinfos_note varchar(50), " & vbCrLf
        myCommand += "  etabinfos_code_2p5 varchar(4), " & vbCrLf
        myCommand += "  etabinfos_couleur int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_Etab has three columns and carries etabinfos_id. It comes right after TSF_EtabInfos
        ' so that every id it carries has already been inserted.
        myCommand += "INSERT INTO TSF_Etab " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Etab') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  etabinfos_id numeric, " & vbCrLf
        myCommand += "  etab_nom varchar(40) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_Compte (4 columns), AID_Source (3) and AID_Aide (4) form a chain. AID_Source carries
        ' compte_id and AID_Aide carries source_id, so the three are copied in that order.
        myCommand += "INSERT INTO TSC_Compte " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Compte') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  compte_id numeric, " & vbCrLf
        myCommand += "  compte_cpt_affect varchar(10), " & vbCrLf
        myCommand += "  compte_lib varchar(30), " & vbCrLf
        myCommand += "  compte_bloque bool " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO AID_Source " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM AID_Source') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  source_id numeric, " & vbCrLf
        myCommand += "  source_lib varchar(50), " & vbCrLf
        myCommand += "  compte_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO AID_Aide " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM AID_Aide') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  aide_id numeric, " & vbCrLf
        myCommand += "  source_id numeric, " & vbCrLf
        myCommand += "  aide_usage int2, " & vbCrLf
        myCommand += "  aide_mnt_aide int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_Regime has three columns: id, label and regime_num as int4. Its id is carried later
        ' by TSF_Hote, TSC_Journal and TSF_RegimeDroitResto, all copied after it.
        myCommand += "INSERT INTO TSF_Regime " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Regime') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  regime_id numeric, " & vbCrLf
        myCommand += "  regime_lib varchar(30), " & vbCrLf
        myCommand += "  regime_num int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' RTD_Config has four columns, and this centrale import is the only place that copies it.
        ' The three message columns are capped at 100, 100 and 120 characters. A longer remote
        ' value raises an error when it is read into the declared varchar type.
        myCommand += "INSERT INTO RTD_Config " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RTD_Config') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  config_id numeric, " & vbCrLf
        myCommand += "  config_message_prof varchar(100), " & vbCrLf
        myCommand += "  config_message_tut varchar(100), " & vbCrLf
        myCommand += "  config_message_sms varchar(120) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' RTD_Grille has nine columns: its id, seven char(168) day strings and a label. char(168)
        ' pads any shorter value with spaces to exactly 168 characters, so code reading these
        ' columns sees full-length strings.
        myCommand += "INSERT INTO RTD_Grille " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RTD_Grille') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  grille_id numeric, " & vbCrLf
        myCommand += "  grille_lun char(168), " & vbCrLf
        myCommand += "  grille_mar char(168), " & vbCrLf
        myCommand += "  grille_mer char(168), " & vbCrLf
        myCommand += "  grille_jeu char(168), " & vbCrLf
        myCommand += "  grille_ven char(168), " & vbCrLf
        myCommand += "  grille_sam char(168), " & vbCrLf
        myCommand += "  grille_dim char(168), " & vbCrLf
        myCommand += "  grille_lib varchar(20) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_Niveau (3 columns) comes before TSF_Division. TSF_Division carries etab_id,
        ' niveau_id and grille_id, and all three tables have been copied by the time it is
        ' inserted.
        myCommand += "INSERT INTO TSF_Niveau " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  niveau_id numeric, " & vbCrLf
        myCommand += "  niveau_lib varchar(10), " & vbCrLf
        myCommand += "  niveau_cat_forfait char(1) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_Division has seven columns ending with division_sortante bool. division_divcod is
        ' declared varchar(50), and division_lib varchar(20).
        myCommand += "INSERT INTO TSF_Division " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Division') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  division_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  niveau_id numeric, " & vbCrLf
        myCommand += "  grille_id numeric, " & vbCrLf
        myCommand += "  division_divcod varchar(50), " & vbCrLf
        myCommand += "  division_lib varchar(20), " & vbCrLf
        myCommand += "  division_sortante bool " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_HoteInfos has 39 columns, the longest list in either function. The ten _bis columns
        ' come last, so they must also be the last columns of the table on both sides. Removing
        ' any one of them means removing it from both import functions as well.
        myCommand += "INSERT INTO TSF_HoteInfos " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HoteInfos') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hoteinfos_id numeric, " & vbCrLf
        myCommand += "  hoteinfos_tel_dom varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_tel_bur varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_erenom varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erepre varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_ereadr1 varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_ereadr2 varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erelcom varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erecld char(6), " & vbCrLf
        myCommand += "  hoteinfos_elenoet char(5), " & vbCrLf
        myCommand += "  hoteinfos_ereno char(5), " & vbCrLf
        myCommand += "  hoteinfos_mail1 varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_mail2 varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_web varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_identifiant varchar(15), " & vbCrLf
        myCommand += "  hoteinfos_annexe varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_gsm varchar(14), " & vbCrLf
        myCommand += "  hoteinfos_gsm_tuteur varchar(15), " & vbCrLf
        myCommand += "  hoteinfos_corres_debut date, " & vbCrLf
        myCommand += "  hoteinfos_corres_fin date, " & vbCrLf
        myCommand += "  hoteinfos_redoublant bool, " & vbCrLf
        myCommand += "  hoteinfos_tag1 varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_tag2 varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_lastmodif date, " & vbCrLf
        myCommand += "  hoteinfos_bookmark1 bool, " & vbCrLf
        myCommand += "  hoteinfos_bookmark2 bool, " & vbCrLf
        myCommand += "  hoteinfos_bookmark3 bool, " & vbCrLf
        myCommand += "  hoteinfos_creation date, " & vbCrLf
        myCommand += "  hoteinfos_immatriculation varchar(25), " & vbCrLf
        myCommand += "  hoteinfos_tel_dom_bis varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_tel_bur_bis varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_erenom_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erepre_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_ereadr1_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_ereadr2_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erecld_bis char(6), " & vbCrLf
        myCommand += "  hoteinfos_erelcom_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_mail2_bis varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_gsm_tuteur_bis varchar(15) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_Hote has 22 columns. Its four leading ids point at TSF_Regime, TSF_Division,
        ' TSF_Etab and TSF_HoteInfos, all copied above. Every later block that carries hote_id
        ' therefore finds its host row already present. The list stores the card number twice: as
        ' int4 in hote_carte and as varchar(20) in hote_carte2.
        myCommand += "INSERT INTO TSF_Hote " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Hote') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  regime_id numeric, " & vbCrLf
        myCommand += "  division_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  hoteinfos_id numeric, " & vbCrLf
        myCommand += "  hote_elecom int2, " & vbCrLf
        myCommand += "  hote_elenom varchar(25), " & vbCrLf
        myCommand += "  hote_elepre varchar(25), " & vbCrLf
        myCommand += "  hote_carte int4, " & vbCrLf
        myCommand += "  hote_carte2 varchar(20), " & vbCrLf
        myCommand += "  hote_mode int2, " & vbCrLf
        myCommand += "  hote_carte_pass bool, " & vbCrLf
        myCommand += "  hote_elesexe char(1), " & vbCrLf
        myCommand += "  hote_photo varchar(100), " & vbCrLf
        myCommand += "  hote_cas_particulier bool, " & vbCrLf
        myCommand += "  hote_naissance date, " & vbCrLf
        myCommand += "  hote_fiche_bloque bool, " & vbCrLf
        myCommand += "  hote_supprime bool, " & vbCrLf
        myCommand += "  hote_cache bool, " & vbCrLf
        myCommand += "  hote_carte_codee int4, " & vbCrLf
        myCommand += "  hote_date_sortie date, " & vbCrLf
        myCommand += "  hote_carte_expiration date " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_Appli (4 columns) and TSC_Tva (2) come before TSC_Tarif. TSC_Tarif carries both
        ' appli_id and tva_id.
        myCommand += "INSERT INTO TSF_Appli " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Appli') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  appli_lib varchar(20), " & vbCrLf
        myCommand += "  appli_azip char(10), " & vbCrLf
        myCommand += "  appli_nb_bornes_used int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Tva " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Tva') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  tva_id numeric, " & vbCrLf
        myCommand += "  tva_taux int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_Tarif has seven columns. Its id is carried later by ACC_HoteLecteur, TSC_HoteTarif,
        ' TSF_Jet, TSC_Prix and ACC_GroupeLecteur.
        myCommand += "INSERT INTO TSC_Tarif " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  tarif_id numeric, " & vbCrLf
        myCommand += "  tva_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  tarif_num_tarif int2, " & vbCrLf
        myCommand += "  tarif_lib varchar(20), " & vbCrLf
        myCommand += "  tarif_couleur int4, " & vbCrLf
        myCommand += "  tarif_cj bool " & vbCrLf
        myCommand += "); " & vbCrLf
        ' ACC_HoteLecteur has 11 columns, with its seven day grids declared varchar(96).
        ' ACC_GroupeLecteur further down declares its grids as char(96). Values read through that
        ' group list are therefore space-padded to 96 characters before the INSERT converts them
        ' to the local type.
        myCommand += "INSERT INTO ACC_HoteLecteur " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ACC_HoteLecteur') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  lecteur_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  hotelecteur_modifie bool, " & vbCrLf
        myCommand += "  hotelecteur_grille_lun varchar(96), " & vbCrLf
        myCommand += "  hotelecteur_grille_mar varchar(96), " & vbCrLf
        myCommand += "  hotelecteur_grille_mer varchar(96), " & vbCrLf
        myCommand += "  hotelecteur_grille_jeu varchar(96), " & vbCrLf
        myCommand += "  hotelecteur_grille_ven varchar(96), " & vbCrLf
        myCommand += "  hotelecteur_grille_sam varchar(96), " & vbCrLf
        myCommand += "  hotelecteur_grille_dim varchar(96), " & vbCrLf
        myCommand += "  tarif_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' ACC_Passage has eight columns. It needs both TSF_Hote and ACC_Lecteur copied first,
        ' because it carries hote_id and lecteur_id.
        myCommand += "INSERT INTO ACC_Passage " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ACC_Passage') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  passage_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  lecteur_id numeric, " & vbCrLf
        myCommand += "  passage_remote bool, " & vbCrLf
        myCommand += "  passage_refus bool, " & vbCrLf
        myCommand += "  passage_date_heure timestamp, " & vbCrLf
        myCommand += "  passage_local bool, " & vbCrLf
        myCommand += "  passage_num_serie numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO AID_HoteAide " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM AID_HoteAide') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  aide_id numeric, " & vbCrLf
        myCommand += "  hoteaide_montant_max int2, " & vbCrLf
        myCommand += "  hoteaide_date_debut date, " & vbCrLf
        myCommand += "  hoteaide_date_fin date " & vbCrLf
        myCommand += "); " & vbCrLf
        ' RSV_Config has seven columns ending with config_save_tentative, a column this method
        ' adds only near its end. PL/pgSQL resolves tables and columns when a statement first
        ' runs, not when the function is created. So the definition is accepted now, and it works
        ' once the ALTER below has run.
        myCommand += "INSERT INTO RSV_Config " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RSV_Config') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  config_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  config_active int2, " & vbCrLf
        myCommand += "  config_conf_elv int2, " & vbCrLf
        myCommand += "  config_conf_com int2, " & vbCrLf
        myCommand += "  config_conf_stg int2, " & vbCrLf
        myCommand += "  config_save_tentative bool " & vbCrLf
        myCommand += "); " & vbCrLf
        ' RTD_Retard has nine columns, three of them timestamp: date_heure, acquitte and lettre.
        ' Each remote value must parse as a timestamp, or the read fails.
        myCommand += "INSERT INTO RTD_Retard " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RTD_Retard') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  retard_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  retard_manuel bool, " & vbCrLf
        myCommand += "  retard_sms bool, " & vbCrLf
        myCommand += "  retard_date_heure timestamp, " & vbCrLf
        myCommand += "  retard_acquitte timestamp, " & vbCrLf
        myCommand += "  retard_lettre timestamp, " & vbCrLf
        myCommand += "  retard_local bool, " & vbCrLf
        myCommand += "  retard_num_serie numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' RSV_Reserv has ten columns. reserv_debut and reserv_fin are time values, not timestamps.
        ' The last column string has no trailing vbCrLf, so ");" lands on the same line of SQL,
        ' which parses the same way.
        myCommand += "INSERT INTO RSV_Reserv " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RSV_Reserv') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  reserv_id numeric, " & vbCrLf
        myCommand += "  reserv_borne_reserv int2, " & vbCrLf
        myCommand += "  reserv_elecom int2, " & vbCrLf
        myCommand += "  reserv_borne_self int2, " & vbCrLf
        myCommand += "  reserv_debut time, " & vbCrLf
        myCommand += "  reserv_fin time, " & vbCrLf
        myCommand += "  reserv_usage int2, " & vbCrLf
        myCommand += "  reserv_pour int2, " & vbCrLf
        myCommand += "  reserv_lib varchar(50), " & vbCrLf
        myCommand += "  appli_id numeric"
        myCommand += "); " & vbCrLf
        ' RSV_Passage has 13 columns, matching the table after the ALTERs at the top of this
        ' method: passage_reserv_le as timestamp, and passage_ok and passage_anomalie as the last
        ' two.
        myCommand += "INSERT INTO RSV_Passage " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RSV_Passage') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  passage_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  passage_usage int2, " & vbCrLf
        myCommand += "  passage_reserv_manuel bool, " & vbCrLf
        myCommand += "  passage_reserv_le timestamp, " & vbCrLf
        myCommand += "  passage_reserv_pour date, " & vbCrLf
        myCommand += "  passage_borne_self int2, " & vbCrLf
        myCommand += "  passage_borne_reserv int2, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  passage_local bool, " & vbCrLf
        myCommand += "  passage_num_serie numeric, " & vbCrLf
        myCommand += "  passage_ok bool, " & vbCrLf
        myCommand += "  passage_anomalie int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_Bfm and TSC_Fqe, two blocks further on, have the same six-column shape: id, etab_id,
        ' number, title, date and user. Both carry etab_id, and TSF_Etab is already present when
        ' they are copied.
        myCommand += "INSERT INTO TSC_Bfm " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Bfm') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  bfm_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  bfm_num numeric, " & vbCrLf
        myCommand += "  bfm_titre varchar(50), " & vbCrLf
        myCommand += "  bfm_date date, " & vbCrLf
        myCommand += "  bfm_user varchar(20) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_CptAffect " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  cptaffect_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  compte_id numeric, " & vbCrLf
        myCommand += "  cptaffect_application int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Fqe " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  fqe_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  fqe_num numeric, " & vbCrLf
        myCommand += "  fqe_titre varchar(50), " & vbCrLf
        myCommand += "  fqe_date date, " & vbCrLf
        myCommand += "  fqe_user varchar(20) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_HoteCompte pairs compte_id with hote_id and has four columns. The balance is int8,
        ' while amounts in TSC_Journal are int4.
        myCommand += "INSERT INTO TSC_HoteCompte " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_HoteCompte') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  compte_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  hotecompte_solde int8, " & vbCrLf
        myCommand += "  hotecompte_date date " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_HoteTarif " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_HoteTarif') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  tarif_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_User " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_User') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  user_id numeric, " & vbCrLf
        myCommand += "  user_nom varchar(20), " & vbCrLf
        myCommand += "  user_pwd varchar(15) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_JetDistrib " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  jetdistrib_id numeric, " & vbCrLf
        myCommand += "  jetdistrib_lib varchar(20), " & vbCrLf
        myCommand += "  etab_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' In this centrale import, TSF_Jet has nine columns, ending with jet_utilisateur
        ' varchar(80) and jet_memo varchar(250), and it has no hote_id. The importtablesself list
        ' for TSF_Jet has eight columns, with hote_id after jet_cj and neither of those two. Each
        ' list must match the TSF_Jet table of the databases its own function reads from and
        ' writes to.
        myCommand += "INSERT INTO TSF_Jet " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Jet') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  jet_id numeric, " & vbCrLf
        myCommand += "  jetdistrib_id numeric, " & vbCrLf
        myCommand += "  jet_cj int8, " & vbCrLf
        myCommand += "  tarif_id numeric, " & vbCrLf
        myCommand += "  jet_active timestamp, " & vbCrLf
        myCommand += "  jet_brule timestamp, " & vbCrLf
        myCommand += "  jet_purge timestamp, " & vbCrLf
        myCommand += "  jet_utilisateur varchar(80), " & vbCrLf
        myCommand += "  jet_memo varchar(250) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_Journal has 27 columns. The last one, journal_majoration, is added by this same
        ' method just before the version update. It follows the same rule as RSV_Config: the local
        ' column only exists after that later ALTER has run.
        myCommand += "INSERT INTO TSC_Journal " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Journal') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  journal_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  journal_piece int2, " & vbCrLf
        myCommand += "  journal_num_tarif int4, " & vbCrLf
        myCommand += "  journal_lib_tarif varchar(50), " & vbCrLf
        myCommand += "  journal_usage int2, " & vbCrLf
        myCommand += "  journal_mnt_credit int4, " & vbCrLf
        myCommand += "  journal_taux_tva int4, " & vbCrLf
        myCommand += "  journal_solde_avant int4, " & vbCrLf
        myCommand += "  journal_mode int2, " & vbCrLf
        myCommand += "  journal_anomalie int4, " & vbCrLf
        myCommand += "  journal_acte int4, " & vbCrLf
        myCommand += "  journal_detail varchar(50), " & vbCrLf
        myCommand += "  journal_mnt_debit int4, " & vbCrLf
        myCommand += "  journal_date_heure timestamp, " & vbCrLf
        myCommand += "  journal_date_heure_action timestamp, " & vbCrLf
        myCommand += "  compte_id numeric, " & vbCrLf
        myCommand += "  journal_local bool, " & vbCrLf
        myCommand += "  journal_num_serie numeric, " & vbCrLf
        myCommand += "  aide_id numeric, " & vbCrLf
        myCommand += "  jet_id numeric, " & vbCrLf
        myCommand += "  fqe_id numeric, " & vbCrLf
        myCommand += "  bfm_id numeric, " & vbCrLf
        myCommand += "  regime_id numeric, " & vbCrLf
        myCommand += "  journal_passage_ok bool, " & vbCrLf
        myCommand += "  journal_user varchar(20), " & vbCrLf
        myCommand += "  journal_majoration int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_JournalResto has seven columns and carries journal_id. It is copied right after
        ' TSC_Journal.
        myCommand += "INSERT INTO TSC_JournalResto " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_JournalResto') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  journalresto_id numeric, " & vbCrLf
        myCommand += "  journal_id numeric, " & vbCrLf
        myCommand += "  journalresto_borne int2, " & vbCrLf
        myCommand += "  journalresto_tag varchar(50), " & vbCrLf
        myCommand += "  journalresto_cft_service int2, " & vbCrLf
        myCommand += "  journalresto_cft_ticket int2, " & vbCrLf
        myCommand += "  journalresto_cft_plt_std int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_Majoration has seven columns. This centrale import copies it but not
        ' TSC_HoteMajoration, which only importtablesself copies.
        myCommand += "INSERT INTO TSC_Majoration " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  majoration_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  majoration_lib varchar(20), " & vbCrLf
        myCommand += "  majoration_montant int4, " & vbCrLf
        myCommand += "  majoration_type int2, " & vbCrLf
        myCommand += "  majoration_usage int2, " & vbCrLf
        myCommand += "  majoration_objet numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_Prix has five columns and carries tarif_id. TSC_Tarif was copied earlier in the
        ' function.
        myCommand += "INSERT INTO TSC_Prix " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Prix') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  prix_id numeric, " & vbCrLf
        myCommand += "  tarif_id numeric, " & vbCrLf
        myCommand += "  prix_borne int2, " & vbCrLf
        myCommand += "  prix_montant int4, " & vbCrLf
        myCommand += "  prix_usage int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Automatic " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Automatic') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  automatic_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  automatic_debut date, " & vbCrLf
        myCommand += "  automatic_raison varchar(50), " & vbCrLf
        myCommand += "  automatic_action int2, " & vbCrLf
        myCommand += "  automatic_borne int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_DroitResto (7 columns) comes before TSF_DroitRestoGrille. TSF_DroitRestoGrille has
        ' 11 columns: its id, droitresto_id, semaine, usage and seven char(168) day strings.
        myCommand += "INSERT INTO TSF_DroitResto " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  droitresto_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  droitresto_elecom int2, " & vbCrLf
        myCommand += "  droitresto_en_service bool, " & vbCrLf
        myCommand += "  droitresto_borne int2, " & vbCrLf
        myCommand += "  droitresto_note varchar(50), " & vbCrLf
        myCommand += "  droitresto_lib varchar(50) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_DroitRestoGrille " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  droitrestogrille_id numeric, " & vbCrLf
        myCommand += "  droitresto_id numeric, " & vbCrLf
        myCommand += "  droitrestogrille_semaine int2, " & vbCrLf
        myCommand += "  droitrestogrille_usage int2, " & vbCrLf
        myCommand += "  droitrestogrille_lun char(168), " & vbCrLf
        myCommand += "  droitrestogrille_mar char(168), " & vbCrLf
        myCommand += "  droitrestogrille_mer char(168), " & vbCrLf
        myCommand += "  droitrestogrille_jeu char(168), " & vbCrLf
        myCommand += "  droitrestogrille_ven char(168), " & vbCrLf
        myCommand += "  droitrestogrille_sam char(168), " & vbCrLf
        myCommand += "  droitrestogrille_dim char(168) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_EtabConfig is declared with ten columns and no etabconfig_save_tentative_self. The
        ' list describes the table as it is after the DROP COLUMN further down, not as it is
        ' during this upgrade.
        myCommand += "INSERT INTO TSF_EtabConfig " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  etabconfig_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  etabconfig_look_vacances bool, " & vbCrLf
        myCommand += "  etabconfig_codage char(1), " & vbCrLf
        myCommand += "  etabconfig_save_tentative bool, " & vbCrLf
        myCommand += "  etabconfig_nb_jours_archive int2, " & vbCrLf
        myCommand += "  etabconfig_codage_multi bool, " & vbCrLf
        myCommand += "  etabconfig_carte2_use bool, " & vbCrLf
        myCommand += "  etabconfig_j_ouvres int2, " & vbCrLf
        myCommand += "  etabconfig_save_anomalie bool " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_ExploitSelf has 11 columns ending with exploitself_save_tentative. That is the
        ' column the migration below adds and fills from TSF_EtabConfig.
        myCommand += "INSERT INTO TSF_ExploitSelf " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  exploitself_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  exploitself_autorisations int8, " & vbCrLf
        myCommand += "  exploitself_nbmulti_elv_arg int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_com_arg int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_elv_for int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_com_for int2, " & vbCrLf
        myCommand += "  exploitself_seuil_averto int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_stg_arg int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_stg_for int2, " & vbCrLf
        myCommand += "  exploitself_save_tentative bool " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_Groupe (3 columns) must precede the group link tables. ACC_GroupeLecteur,
        ' TSF_GroupeHote, TSF_HoteProfil, TSF_Opposition and TSF_Quota all carry groupe_id.
        myCommand += "INSERT INTO TSF_Groupe " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Groupe') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  groupe_lib varchar(20), " & vbCrLf
        myCommand += "  groupe_note varchar(50) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ACC_GroupeLecteur " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ACC_GroupeLecteur') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  lecteur_id numeric, " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  groupelecteur_modifie bool, " & vbCrLf
        myCommand += "  groupelecteur_grille_lun char(96), " & vbCrLf
        myCommand += "  groupelecteur_grille_mar char(96), " & vbCrLf
        myCommand += "  groupelecteur_grille_mer char(96), " & vbCrLf
        myCommand += "  groupelecteur_grille_jeu char(96), " & vbCrLf
        myCommand += "  groupelecteur_grille_ven char(96), " & vbCrLf
        myCommand += "  groupelecteur_grille_sam char(96), " & vbCrLf
        myCommand += "  groupelecteur_grille_dim char(96), " & vbCrLf
        myCommand += "  tarif_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_GroupeHote " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeHote') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_HoteDroitResto " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HoteDroitResto') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  droitresto_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' The three TSF_HoteMemo memo columns are text. Text has no length limit, so unlike the
        ' varchar columns they never fail on long remote values.
        myCommand += "INSERT INTO TSF_HoteMemo " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HoteMemo') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hotememo_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  hotememo_memo1 text, " & vbCrLf
        myCommand += "  hotememo_memo2 text, " & vbCrLf
        myCommand += "  hotememo_memo3 text " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_HotePrioritaireOccas " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HotePrioritaireOccas') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hoteprioritaireoccas_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  hoteprioritaireoccas_usage int2, " & vbCrLf
        myCommand += "  hoteprioritaireoccas_date date " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_HoteProfil has 14 columns. hote_id and groupe_id come right after the id, and
        ' config_id is last.
        myCommand += "INSERT INTO TSF_HoteProfil " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HoteProfil') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hoteprofil_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  hoteprofil_pass_max_passages int2, " & vbCrLf
        myCommand += "  hoteprofil_pass_self_valid date, " & vbCrLf
        myCommand += "  hoteprofil_pass_self_repas int2, " & vbCrLf
        myCommand += "  hoteprofil_pass_acces_valid date, " & vbCrLf
        myCommand += "  hoteprofil_reserve int2, " & vbCrLf
        myCommand += "  hoteprofil_self int2, " & vbCrLf
        myCommand += "  hoteprofil_general int2, " & vbCrLf
        myCommand += "  hoteprofil_acces int2, " & vbCrLf
        myCommand += "  hoteprofil_cafeteria int2, " & vbCrLf
        myCommand += "  hoteprofil_forfait_module int2, " & vbCrLf
        myCommand += "  config_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Message " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Message') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  message_id numeric, " & vbCrLf
        myCommand += "  message_lib varchar(60), " & vbCrLf
        myCommand += "  message_aff_debut date, " & vbCrLf
        myCommand += "  message_aff_fin date, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Opposition " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Opposition') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  opposition_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  opposition_debut date, " & vbCrLf
        myCommand += "  opposition_raison varchar(50), " & vbCrLf
        myCommand += "  opposition_usage int2, " & vbCrLf
        myCommand += "  opposition_borne int2, " & vbCrLf
        myCommand += "  opposition_fin date " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_PlanningPresence " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_PlanningPresence') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  planningpresence_id numeric, " & vbCrLf
        myCommand += "  planningpresence_date date, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_Quota has 12 columns, including jet_id. It comes after TSF_Jet, so that id is
        ' already present.
        myCommand += "INSERT INTO TSF_Quota " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Quota') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  quota_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  quota_qte int4, " & vbCrLf
        myCommand += "  quota_mnt int4, " & vbCrLf
        myCommand += "  quota_borne int2, " & vbCrLf
        myCommand += "  quota_usage int2, " & vbCrLf
        myCommand += "  quota_debut date, " & vbCrLf
        myCommand += "  quota_fin date, " & vbCrLf
        myCommand += "  jet_id numeric, " & vbCrLf
        myCommand += "  quota_frequence int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_RegimeDroitResto " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  regime_id numeric, " & vbCrLf
        myCommand += "  droitresto_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_AnneeSco (2 columns, the year as char(11)) comes before TSF_Vacances, which carries
        ' anneesco_id.
        myCommand += "INSERT INTO TSC_AnneeSco " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  anneesco_id numeric, " & vbCrLf
        myCommand += "  anneesco_annee_sco char(11) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Vacances " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Vacances') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  vacances_id numeric, " & vbCrLf
        myCommand += "  anneesco_id numeric, " & vbCrLf
        myCommand += "  vacances_debut date, " & vbCrLf
        myCommand += "  vacances_lib varchar(30), " & vbCrLf
        myCommand += "  vacances_vac_fixe bool, " & vbCrLf
        myCommand += "  vacances_ferie bool " & vbCrLf
        myCommand += "); " & vbCrLf
        ' In ZZZ_CarteSpecial the id is the last of six columns, not the first. Any change to this
        ' list must keep that position.
        myCommand += "INSERT INTO ZZZ_CarteSpecial " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  cartespecial_carte int4, " & vbCrLf
        myCommand += "  cartespecial_proprietaire char(50), " & vbCrLf
        myCommand += "  cartespecial_note char(150), " & vbCrLf
        myCommand += "  cartespecial_mnt_debit int4, " & vbCrLf
        myCommand += "  cartespecial_fonction int2, " & vbCrLf
        myCommand += "  cartespecial_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_CodageCarte " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  codagecarte_id numeric, " & vbCrLf
        myCommand += "  codagecarte_codage char(1), " & vbCrLf
        myCommand += "  codagecarte_debut int4, " & vbCrLf
        myCommand += "  codagecarte_fin int4, " & vbCrLf
        myCommand += "  etab_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' ZZZ_Parametre is copied whole as name/value pairs. The rows it brings in are the remote
        ' database's own VersionBDD and UseMajoration values, not the ones this method writes.
        myCommand += "INSERT INTO ZZZ_Parametre " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  parametre_nom varchar(25), " & vbCrLf
        myCommand += "  parametre_valeur varchar(50) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_Passerelle " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  passerelle_id numeric, " & vbCrLf
        myCommand += "  passerelle_nom char(30), " & vbCrLf
        myCommand += "  passerelle_chemin_appli char(100), " & vbCrLf
        myCommand += "  passerelle_chemin_echg char(100) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' ZZZ_ServeurId and ZZZ_ServeurValeur are two-column name/numeric tables. Both are copied
        ' as they stand, so the local values afterwards equal the remote ones.
        myCommand += "INSERT INTO ZZZ_ServeurId " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  serveurid_nom_table varchar(50), " & vbCrLf
        myCommand += "  serveurid_prochain_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_ServeurValeur " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  serveurvaleur_nom_valeur varchar(50), " & vbCrLf
        myCommand += "  serveurvaleur_prochaine_valeur numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' ZZZ_Config has 26 columns: ten general settings, then five meal periods (pdj, dej, din,
        ' coll, gout) with a debut time, a fin time and a use flag each, and finally config_id as
        ' int2.
        myCommand += "INSERT INTO ZZZ_Config " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  config_monnaie char(5), " & vbCrLf
        myCommand += "  config_nb_semaine int2, " & vbCrLf
        myCommand += "  config_semaine_actuel int2, " & vbCrLf
        myCommand += "  config_caution_use bool, " & vbCrLf
        myCommand += "  config_langues varchar(10), " & vbCrLf
        myCommand += "  config_lect_secours varchar(10), " & vbCrLf
        myCommand += "  config_pcref_time varchar(50), " & vbCrLf
        myCommand += "  config_prioritaire_use bool, " & vbCrLf
        myCommand += "  config_porte_ouverte int2, " & vbCrLf
        myCommand += "  config_semaine_changement int2, " & vbCrLf
        myCommand += "  config_pdj_debut time, " & vbCrLf
        myCommand += "  config_pdj_fin time, " & vbCrLf
        myCommand += "  config_pdj_use bool, " & vbCrLf
        myCommand += "  config_dej_debut time, " & vbCrLf
        myCommand += "  config_dej_fin time, " & vbCrLf
        myCommand += "  config_dej_use bool, " & vbCrLf
        myCommand += "  config_din_debut time, " & vbCrLf
        myCommand += "  config_din_fin time, " & vbCrLf
        myCommand += "  config_din_use bool, " & vbCrLf
        myCommand += "  config_coll_debut time, " & vbCrLf
        myCommand += "  config_coll_fin time, " & vbCrLf
        myCommand += "  config_coll_use bool, " & vbCrLf
        myCommand += "  config_gout_debut time, " & vbCrLf
        myCommand += "  config_gout_fin time, " & vbCrLf
        myCommand += "  config_gout_use bool, " & vbCrLf
        myCommand += "  config_id int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' RETURN with no value ends a void function. Reaching it means every INSERT above
        ' succeeded, because any error aborts the call first.
        myCommand += "RETURN; " & vbCrLf
        myCommand += "END;$BODY$ " & vbCrLf
        ' VOLATILE is the category a data-changing function needs: it makes PostgreSQL run the
        ' function on every call and never reuse an earlier result.
        myCommand += "LANGUAGE 'plpgsql' VOLATILE; "
        ' This only defines the function and does not run it. A wrong column list shows up only
        ' when importtablescentrale is called.
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' importtablesself copies 58 tables with the same dblink pattern. Compared with the
        ' centrale import, it leaves out the ACC_ tables, RTD_Config, RTD_Retard and RSV_Reserv.
        ' It adds TSF_GroupeUser, TSF_DroitGroupe, TSF_UsersInGroupe and TSC_HoteMajoration.
        myCommand = "CREATE OR REPLACE FUNCTION importtablesself( ""varchar"") RETURNS void AS " & vbCrLf
        myCommand += "$BODY$DECLARE " & vbCrLf
        myCommand += "Connect ALIAS FOR $1; " & vbCrLf
        myCommand += "BEGIN " & vbCrLf
        myCommand += "-- Suppression du contenu des tables concernées par le self " & vbCrLf
        ' DeleteTablesSelf folds to deletetablesself, which this method redefines further down.
        ' The function is looked up when PERFORM runs, so importtablesself always uses the current
        ' definition. That definition empties each of the 58 tables inserted below.
        myCommand += "PERFORM DeleteTablesSelf(); " & vbCrLf
        myCommand += "-- Récupération des tables concernées par le self " & vbCrLf
        ' This TSF_EtabInfos list has the same 24 columns as the centrale one. Here cp, num_etab,
        ' zone and code_2p5 are char, so short values arrive padded to 6, 8, 1 and 4 characters.
        myCommand += "INSERT INTO TSF_EtabInfos " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  etabinfos_id numeric, " & vbCrLf
        myCommand += "  etabinfos_adr1 varchar(40), " & vbCrLf
        myCommand += "  etabinfos_adr2 varchar(40), " & vbCrLf
        myCommand += "  etabinfos_cp char(6), " & vbCrLf
        myCommand += "  etabinfos_ville varchar(30), " & vbCrLf
        myCommand += "  etabinfos_tel varchar(20), " & vbCrLf
        myCommand += "  etabinfos_fax varchar(20), " & vbCrLf
        myCommand += "  etabinfos_num_etab char(8), " & vbCrLf
        myCommand += "  etabinfos_academie varchar(50), " & vbCrLf
        myCommand += "  etabinfos_departement varchar(50), " & vbCrLf
        myCommand += "  etabinfos_zone char(1), " & vbCrLf
        myCommand += "  etabinfos_mail varchar(50), " & vbCrLf
        myCommand += "  etabinfos_ape varchar(10), " & vbCrLf
        myCommand += "  etabinfos_siret varchar(20), " & vbCrLf
        myCommand += "  etabinfos_fct_direction varchar(30), " & vbCrLf
        myCommand += "  etabinfos_fct_gestion varchar(30), " & vbCrLf
        myCommand += "  etabinfos_fct_autre varchar(30), " & vbCrLf
        myCommand += "  etabinfos_nom_direction varchar(20), " & vbCrLf
        myCommand += "  etabinfos_nom_gestion varchar(20), " & vbCrLf
        myCommand += "  etabinfos_nom_autre varchar(20), " & vbCrLf
        myCommand += "  etabinfos_code_pays varchar(10), " & vbCrLf
        myCommand += "  etabinfos_note varchar(50), " & vbCrLf
        myCommand += "  etabinfos_code_2p5 char(4), " & vbCrLf
        myCommand += "  etabinfos_couleur int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Etab " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Etab') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  etabinfos_id numeric, " & vbCrLf
        myCommand += "  etab_nom varchar(40) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Compte " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Compte') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  compte_id numeric, " & vbCrLf
        myCommand += "  compte_cpt_affect varchar(10), " & vbCrLf
        myCommand += "  compte_lib varchar(30), " & vbCrLf
        myCommand += "  compte_bloque bool " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO AID_Source " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM AID_Source') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  source_id numeric, " & vbCrLf
        myCommand += "  source_lib varchar(50), " & vbCrLf
        myCommand += "  compte_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO AID_Aide " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM AID_Aide') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  aide_id numeric, " & vbCrLf
        myCommand += "  source_id numeric, " & vbCrLf
        myCommand += "  aide_usage int2, " & vbCrLf
        myCommand += "  aide_mnt_aide int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Regime " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Regime') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  regime_id numeric, " & vbCrLf
        myCommand += "  regime_lib varchar(30), " & vbCrLf
        myCommand += "  regime_num int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO RTD_Grille " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RTD_Grille') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  grille_id numeric, " & vbCrLf
        myCommand += "  grille_lun char(168), " & vbCrLf
        myCommand += "  grille_mar char(168), " & vbCrLf
        myCommand += "  grille_mer char(168), " & vbCrLf
        myCommand += "  grille_jeu char(168), " & vbCrLf
        myCommand += "  grille_ven char(168), " & vbCrLf
        myCommand += "  grille_sam char(168), " & vbCrLf
        myCommand += "  grille_dim char(168), " & vbCrLf
        myCommand += "  grille_lib varchar(20) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Niveau " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  niveau_id numeric, " & vbCrLf
        myCommand += "  niveau_lib varchar(10), " & vbCrLf
        myCommand += "  niveau_cat_forfait char(1) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Division " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Division') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  division_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  niveau_id numeric, " & vbCrLf
        myCommand += "  grille_id numeric, " & vbCrLf
        myCommand += "  division_divcod varchar(50), " & vbCrLf
        myCommand += "  division_lib varchar(20), " & vbCrLf
        myCommand += "  division_sortante bool " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_HoteInfos " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HoteInfos') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hoteinfos_id numeric, " & vbCrLf
        myCommand += "  hoteinfos_tel_dom varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_tel_bur varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_erenom varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erepre varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_ereadr1 varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_ereadr2 varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erelcom varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erecld char(6), " & vbCrLf
        myCommand += "  hoteinfos_elenoet char(5), " & vbCrLf
        myCommand += "  hoteinfos_ereno char(5), " & vbCrLf
        myCommand += "  hoteinfos_mail1 varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_mail2 varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_web varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_identifiant varchar(15), " & vbCrLf
        myCommand += "  hoteinfos_annexe varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_gsm varchar(14), " & vbCrLf
        myCommand += "  hoteinfos_gsm_tuteur varchar(15), " & vbCrLf
        myCommand += "  hoteinfos_corres_debut date, " & vbCrLf
        myCommand += "  hoteinfos_corres_fin date, " & vbCrLf
        myCommand += "  hoteinfos_redoublant bool, " & vbCrLf
        myCommand += "  hoteinfos_tag1 varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_tag2 varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_lastmodif date, " & vbCrLf
        myCommand += "  hoteinfos_bookmark1 bool, " & vbCrLf
        myCommand += "  hoteinfos_bookmark2 bool, " & vbCrLf
        myCommand += "  hoteinfos_bookmark3 bool, " & vbCrLf
        myCommand += "  hoteinfos_creation date, " & vbCrLf
        myCommand += "  hoteinfos_immatriculation varchar(25), " & vbCrLf
        myCommand += "  hoteinfos_tel_dom_bis varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_tel_bur_bis varchar(20), " & vbCrLf
        myCommand += "  hoteinfos_erenom_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erepre_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_ereadr1_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_ereadr2_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_erecld_bis char(6), " & vbCrLf
        myCommand += "  hoteinfos_erelcom_bis varchar(30), " & vbCrLf
        myCommand += "  hoteinfos_mail2_bis varchar(50), " & vbCrLf
        myCommand += "  hoteinfos_gsm_tuteur_bis varchar(15) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' The TSF_Hote list is identical to the centrale one. Both lists have to be changed
        ' together when the table changes.
        myCommand += "INSERT INTO TSF_Hote " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Hote') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  regime_id numeric, " & vbCrLf
        myCommand += "  division_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  hoteinfos_id numeric, " & vbCrLf
        myCommand += "  hote_elecom int2, " & vbCrLf
        myCommand += "  hote_elenom varchar(25), " & vbCrLf
        myCommand += "  hote_elepre varchar(25), " & vbCrLf
        myCommand += "  hote_carte int4, " & vbCrLf
        myCommand += "  hote_carte2 varchar(20), " & vbCrLf
        myCommand += "  hote_mode int2, " & vbCrLf
        myCommand += "  hote_carte_pass bool, " & vbCrLf
        myCommand += "  hote_elesexe char(1), " & vbCrLf
        myCommand += "  hote_photo varchar(100), " & vbCrLf
        myCommand += "  hote_cas_particulier bool, " & vbCrLf
        myCommand += "  hote_naissance date, " & vbCrLf
        myCommand += "  hote_fiche_bloque bool, " & vbCrLf
        myCommand += "  hote_supprime bool, " & vbCrLf
        myCommand += "  hote_cache bool, " & vbCrLf
        myCommand += "  hote_carte_codee int4, " & vbCrLf
        myCommand += "  hote_date_sortie date, " & vbCrLf
        myCommand += "  hote_carte_expiration date " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO AID_HoteAide " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM AID_HoteAide') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  aide_id numeric, " & vbCrLf
        myCommand += "  hoteaide_montant_max int2, " & vbCrLf
        myCommand += "  hoteaide_date_debut date, " & vbCrLf
        myCommand += "  hoteaide_date_fin date " & vbCrLf
        myCommand += "); " & vbCrLf
        ' RSV_Config again ends with config_save_tentative. The column exists only once the ALTER
        ' on RSV_Config further down has run.
        myCommand += "INSERT INTO RSV_Config " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RSV_Config') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  config_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  config_active int2, " & vbCrLf
        myCommand += "  config_conf_elv int2, " & vbCrLf
        myCommand += "  config_conf_com int2, " & vbCrLf
        myCommand += "  config_conf_stg int2, " & vbCrLf
        myCommand += "  config_save_tentative bool " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Appli " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Appli') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  appli_lib varchar(20), " & vbCrLf
        myCommand += "  appli_azip char(10), " & vbCrLf
        myCommand += "  appli_nb_bornes_used int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' This RSV_Passage list has the same 13 columns as the centrale one. The double spaces
        ' after the last two types make no difference to the SQL.
        myCommand += "INSERT INTO RSV_Passage " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM RSV_Passage') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  passage_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  passage_usage int2, " & vbCrLf
        myCommand += "  passage_reserv_manuel bool, " & vbCrLf
        myCommand += "  passage_reserv_le timestamp, " & vbCrLf
        myCommand += "  passage_reserv_pour date, " & vbCrLf
        myCommand += "  passage_borne_self int2, " & vbCrLf
        myCommand += "  passage_borne_reserv int2, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  passage_local bool, " & vbCrLf
        myCommand += "  passage_num_serie numeric, " & vbCrLf
        myCommand += "  passage_ok bool,  " & vbCrLf
        myCommand += "  passage_anomalie int4  " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Bfm " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Bfm') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  bfm_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  bfm_num numeric, " & vbCrLf
        myCommand += "  bfm_titre varchar(50), " & vbCrLf
        myCommand += "  bfm_date date, " & vbCrLf
        myCommand += "  bfm_user varchar(20) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_CptAffect " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  cptaffect_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  compte_id numeric, " & vbCrLf
        myCommand += "  cptaffect_application int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Fqe " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  fqe_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  fqe_num numeric, " & vbCrLf
        myCommand += "  fqe_titre varchar(50), " & vbCrLf
        myCommand += "  fqe_date date, " & vbCrLf
        myCommand += "  fqe_user varchar(20) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_HoteCompte " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_HoteCompte') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  compte_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  hotecompte_solde int8, " & vbCrLf
        myCommand += "  hotecompte_date date " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Tva " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Tva') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  tva_id numeric, " & vbCrLf
        myCommand += "  tva_taux int4 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Tarif " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  tarif_id numeric, " & vbCrLf
        myCommand += "  tva_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  tarif_num_tarif int2, " & vbCrLf
        myCommand += "  tarif_lib varchar(20), " & vbCrLf
        myCommand += "  tarif_couleur int4, " & vbCrLf
        myCommand += "  tarif_cj bool " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_HoteTarif " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_HoteTarif') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  tarif_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_User " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_User') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  user_id numeric, " & vbCrLf
        myCommand += "  user_nom varchar(20), " & vbCrLf
        myCommand += "  user_pwd varchar(15) " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSF_GroupeUser is copied after TSF_User. TSF_DroitGroupe and TSF_UsersInGroupe follow
        ' it, since both carry groupeuser_id, and TSF_UsersInGroupe also carries user_id.
        myCommand += "INSERT INTO TSF_GroupeUser " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  groupeuser_id numeric, " & vbCrLf
        myCommand += "  groupeuser_lib varchar(50) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_DroitGroupe " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  droitgroupe_id numeric, " & vbCrLf
        myCommand += "  groupeuser_id numeric, " & vbCrLf
        myCommand += "  droitgroupe_droit_soft int4, " & vbCrLf
        myCommand += "  droitgroupe_type_acces int2, " & vbCrLf
        myCommand += "  droitgroupe_particularite varchar(20) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_UsersInGroupe " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  groupeuser_id numeric, " & vbCrLf
        myCommand += "  user_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_JetDistrib " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  jetdistrib_id numeric, " & vbCrLf
        myCommand += "  jetdistrib_lib varchar(20), " & vbCrLf
        myCommand += "  etab_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' This is the eight-column TSF_Jet variant. hote_id sits in fourth place, and there are no
        ' jet_utilisateur or jet_memo columns.
        myCommand += "INSERT INTO TSF_Jet " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Jet') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  jet_id numeric, " & vbCrLf
        myCommand += "  jetdistrib_id numeric, " & vbCrLf
        myCommand += "  jet_cj int8, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  tarif_id numeric, " & vbCrLf
        myCommand += "  jet_active timestamp, " & vbCrLf
        myCommand += "  jet_brule timestamp, " & vbCrLf
        myCommand += "  jet_purge timestamp " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Journal " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Journal') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  journal_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  journal_piece int2, " & vbCrLf
        myCommand += "  journal_num_tarif int4, " & vbCrLf
        myCommand += "  journal_lib_tarif varchar(50), " & vbCrLf
        myCommand += "  journal_usage int2, " & vbCrLf
        myCommand += "  journal_mnt_credit int4, " & vbCrLf
        myCommand += "  journal_taux_tva int4, " & vbCrLf
        myCommand += "  journal_solde_avant int4, " & vbCrLf
        myCommand += "  journal_mode int2, " & vbCrLf
        myCommand += "  journal_anomalie int4, " & vbCrLf
        myCommand += "  journal_acte int4, " & vbCrLf
        myCommand += "  journal_detail varchar(50), " & vbCrLf
        myCommand += "  journal_mnt_debit int4, " & vbCrLf
        myCommand += "  journal_date_heure timestamp, " & vbCrLf
        myCommand += "  journal_date_heure_action timestamp, " & vbCrLf
        myCommand += "  compte_id numeric, " & vbCrLf
        myCommand += "  journal_local bool, " & vbCrLf
        myCommand += "  journal_num_serie numeric, " & vbCrLf
        myCommand += "  aide_id numeric, " & vbCrLf
        myCommand += "  jet_id numeric, " & vbCrLf
        myCommand += "  fqe_id numeric, " & vbCrLf
        myCommand += "  bfm_id numeric, " & vbCrLf
        myCommand += "  regime_id numeric, " & vbCrLf
        myCommand += "  journal_passage_ok bool, " & vbCrLf
        myCommand += "  journal_user varchar(20), " & vbCrLf
        myCommand += "  journal_majoration int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_JournalResto " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_JournalResto') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  journalresto_id numeric, " & vbCrLf
        myCommand += "  journal_id numeric, " & vbCrLf
        myCommand += "  journalresto_borne int2, " & vbCrLf
        myCommand += "  journalresto_tag varchar(50), " & vbCrLf
        myCommand += "  journalresto_cft_service int2, " & vbCrLf
        myCommand += "  journalresto_cft_ticket int2, " & vbCrLf
        myCommand += "  journalresto_cft_plt_std int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Majoration " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  majoration_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  majoration_lib varchar(20), " & vbCrLf
        myCommand += "  majoration_montant int4, " & vbCrLf
        myCommand += "  majoration_type int2, " & vbCrLf
        myCommand += "  majoration_usage int2, " & vbCrLf
        myCommand += "  majoration_objet numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        ' TSC_HoteMajoration is copied right after TSC_Majoration. The local table is created a
        ' few steps below with foreign keys to tsc_majoration and tsf_hote. Both are filled
        ' earlier in this function, so each copied pair finds its parents, provided the remote
        ' pairs refer to rows that exist in those remote tables.
        myCommand += "INSERT INTO TSC_HoteMajoration " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_HoteMajoration') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  majoration_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_Prix " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_Prix') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  prix_id numeric, " & vbCrLf
        myCommand += "  tarif_id numeric, " & vbCrLf
        myCommand += "  prix_borne int2, " & vbCrLf
        myCommand += "  prix_montant int4, " & vbCrLf
        myCommand += "  prix_usage int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Automatic " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Automatic') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  automatic_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  automatic_debut date, " & vbCrLf
        myCommand += "  automatic_raison varchar(50), " & vbCrLf
        myCommand += "  automatic_action int2, " & vbCrLf
        myCommand += "  automatic_borne int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_DroitResto " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  droitresto_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  droitresto_elecom int2, " & vbCrLf
        myCommand += "  droitresto_en_service bool, " & vbCrLf
        myCommand += "  droitresto_borne int2, " & vbCrLf
        myCommand += "  droitresto_note varchar(50), " & vbCrLf
        myCommand += "  droitresto_lib varchar(50) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_DroitRestoGrille " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  droitrestogrille_id numeric, " & vbCrLf
        myCommand += "  droitresto_id numeric, " & vbCrLf
        myCommand += "  droitrestogrille_semaine int2, " & vbCrLf
        myCommand += "  droitrestogrille_usage int2, " & vbCrLf
        myCommand += "  droitrestogrille_lun char(168), " & vbCrLf
        myCommand += "  droitrestogrille_mar char(168), " & vbCrLf
        myCommand += "  droitrestogrille_mer char(168), " & vbCrLf
        myCommand += "  droitrestogrille_jeu char(168), " & vbCrLf
        myCommand += "  droitrestogrille_ven char(168), " & vbCrLf
        myCommand += "  droitrestogrille_sam char(168), " & vbCrLf
        myCommand += "  droitrestogrille_dim char(168) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_EtabConfig " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  etabconfig_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  etabconfig_look_vacances bool, " & vbCrLf
        myCommand += "  etabconfig_codage char(1), " & vbCrLf
        myCommand += "  etabconfig_save_tentative bool, " & vbCrLf
        myCommand += "  etabconfig_nb_jours_archive int2, " & vbCrLf
        myCommand += "  etabconfig_codage_multi bool, " & vbCrLf
        myCommand += "  etabconfig_carte2_use bool, " & vbCrLf
        myCommand += "  etabconfig_j_ouvres int2, " & vbCrLf
        myCommand += "  etabconfig_save_anomalie bool " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_ExploitSelf " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  exploitself_id numeric, " & vbCrLf
        myCommand += "  etab_id numeric, " & vbCrLf
        myCommand += "  exploitself_autorisations int8, " & vbCrLf
        myCommand += "  exploitself_nbmulti_elv_arg int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_com_arg int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_elv_for int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_com_for int2, " & vbCrLf
        myCommand += "  exploitself_seuil_averto int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_stg_arg int2, " & vbCrLf
        myCommand += "  exploitself_nbmulti_stg_for int2, " & vbCrLf
        myCommand += "  exploitself_save_tentative bool " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Groupe " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Groupe') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  groupe_lib varchar(20), " & vbCrLf
        myCommand += "  groupe_note varchar(50) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_GroupeHote " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeHote') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_HoteDroitResto " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HoteDroitResto') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  droitresto_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_HoteMemo " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HoteMemo') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hotememo_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  hotememo_memo1 text, " & vbCrLf
        myCommand += "  hotememo_memo2 text, " & vbCrLf
        myCommand += "  hotememo_memo3 text " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_HotePrioritaireOccas " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HotePrioritaireOccas') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hoteprioritaireoccas_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  hoteprioritaireoccas_usage int2, " & vbCrLf
        myCommand += "  hoteprioritaireoccas_date date " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_HoteProfil " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_HoteProfil') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  hoteprofil_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  hoteprofil_pass_max_passages int2, " & vbCrLf
        myCommand += "  hoteprofil_pass_self_valid date, " & vbCrLf
        myCommand += "  hoteprofil_pass_self_repas int2, " & vbCrLf
        myCommand += "  hoteprofil_pass_acces_valid date, " & vbCrLf
        myCommand += "  hoteprofil_reserve int2, " & vbCrLf
        myCommand += "  hoteprofil_self int2, " & vbCrLf
        myCommand += "  hoteprofil_general int2, " & vbCrLf
        myCommand += "  hoteprofil_acces int2, " & vbCrLf
        myCommand += "  hoteprofil_cafeteria int2, " & vbCrLf
        myCommand += "  hoteprofil_forfait_module int2, " & vbCrLf
        myCommand += "  config_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Message " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Message') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  message_id numeric, " & vbCrLf
        myCommand += "  message_lib varchar(60), " & vbCrLf
        myCommand += "  message_aff_debut date, " & vbCrLf
        myCommand += "  message_aff_fin date, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Opposition " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Opposition') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  opposition_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  opposition_debut date, " & vbCrLf
        myCommand += "  opposition_raison varchar(50), " & vbCrLf
        myCommand += "  opposition_usage int2, " & vbCrLf
        myCommand += "  opposition_borne int2, " & vbCrLf
        myCommand += "  opposition_fin date " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_PlanningPresence " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_PlanningPresence') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  planningpresence_id numeric, " & vbCrLf
        myCommand += "  planningpresence_date date, " & vbCrLf
        myCommand += "  hote_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Quota " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Quota') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  quota_id numeric, " & vbCrLf
        myCommand += "  hote_id numeric, " & vbCrLf
        myCommand += "  appli_id numeric, " & vbCrLf
        myCommand += "  groupe_id numeric, " & vbCrLf
        myCommand += "  quota_qte int4, " & vbCrLf
        myCommand += "  quota_mnt int4, " & vbCrLf
        myCommand += "  quota_borne int2, " & vbCrLf
        myCommand += "  quota_usage int2, " & vbCrLf
        myCommand += "  quota_debut date, " & vbCrLf
        myCommand += "  quota_fin date, " & vbCrLf
        myCommand += "  jet_id numeric, " & vbCrLf
        myCommand += "  quota_frequence int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_RegimeDroitResto " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  regime_id numeric, " & vbCrLf
        myCommand += "  droitresto_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSC_AnneeSco " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  anneesco_id numeric, " & vbCrLf
        myCommand += "  anneesco_annee_sco char(11) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO TSF_Vacances " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM TSF_Vacances') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  vacances_id numeric, " & vbCrLf
        myCommand += "  anneesco_id numeric, " & vbCrLf
        myCommand += "  vacances_debut date, " & vbCrLf
        myCommand += "  vacances_lib varchar(30), " & vbCrLf
        myCommand += "  vacances_vac_fixe bool, " & vbCrLf
        myCommand += "  vacances_ferie bool " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_CarteSpecial " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  cartespecial_carte int4, " & vbCrLf
        myCommand += "  cartespecial_proprietaire char(50), " & vbCrLf
        myCommand += "  cartespecial_note char(150), " & vbCrLf
        myCommand += "  cartespecial_mnt_debit int4, " & vbCrLf
        myCommand += "  cartespecial_fonction int2, " & vbCrLf
        myCommand += "  cartespecial_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_CodageCarte " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  codagecarte_id numeric, " & vbCrLf
        myCommand += "  codagecarte_codage char(1), " & vbCrLf
        myCommand += "  codagecarte_debut int4, " & vbCrLf
        myCommand += "  codagecarte_fin int4, " & vbCrLf
        myCommand += "  etab_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_Parametre " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  parametre_nom varchar(25), " & vbCrLf
        myCommand += "  parametre_valeur varchar(50) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_Passerelle " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  passerelle_id numeric, " & vbCrLf
        myCommand += "  passerelle_nom char(30), " & vbCrLf
        myCommand += "  passerelle_chemin_appli char(100), " & vbCrLf
        myCommand += "  passerelle_chemin_echg char(100) " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_ServeurId " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  serveurid_nom_table varchar(50), " & vbCrLf
        myCommand += "  serveurid_prochain_id numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_ServeurValeur " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  serveurvaleur_nom_valeur varchar(50), " & vbCrLf
        myCommand += "  serveurvaleur_prochaine_valeur numeric " & vbCrLf
        myCommand += "); " & vbCrLf
        myCommand += "INSERT INTO ZZZ_Config " & vbCrLf
        myCommand += "SELECT * " & vbCrLf
        myCommand += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config') " & vbCrLf
        myCommand += "AS Table1( " & vbCrLf
        myCommand += "  config_monnaie char(5), " & vbCrLf
        myCommand += "  config_nb_semaine int2, " & vbCrLf
        myCommand += "  config_semaine_actuel int2, " & vbCrLf
        myCommand += "  config_caution_use bool, " & vbCrLf
        myCommand += "  config_langues varchar(10), " & vbCrLf
        myCommand += "  config_lect_secours varchar(10), " & vbCrLf
        myCommand += "  config_pcref_time varchar(50), " & vbCrLf
        myCommand += "  config_prioritaire_use bool, " & vbCrLf
        myCommand += "  config_porte_ouverte int2, " & vbCrLf
        myCommand += "  config_semaine_changement int2, " & vbCrLf
        myCommand += "  config_pdj_debut time, " & vbCrLf
        myCommand += "  config_pdj_fin time, " & vbCrLf
        myCommand += "  config_pdj_use bool, " & vbCrLf
        myCommand += "  config_dej_debut time, " & vbCrLf
        myCommand += "  config_dej_fin time, " & vbCrLf
        myCommand += "  config_dej_use bool, " & vbCrLf
        myCommand += "  config_din_debut time, " & vbCrLf
        myCommand += "  config_din_fin time, " & vbCrLf
        myCommand += "  config_din_use bool, " & vbCrLf
        myCommand += "  config_coll_debut time, " & vbCrLf
        myCommand += "  config_coll_fin time, " & vbCrLf
        myCommand += "  config_coll_use bool, " & vbCrLf
        myCommand += "  config_gout_debut time, " & vbCrLf
        myCommand += "  config_gout_fin time, " & vbCrLf
        myCommand += "  config_gout_use bool, " & vbCrLf
        myCommand += "  config_id int2 " & vbCrLf
        myCommand += "); " & vbCrLf
        ' Any failed INSERT aborts the call before this RETURN. Rows inserted before the failure
        ' are then undone along with the caller's statement.
        myCommand += "RETURN; " & vbCrLf
        myCommand += "END;$BODY$ " & vbCrLf
        myCommand += "LANGUAGE 'plpgsql' VOLATILE; "
        ' This is only a definition. The column lists are checked against real tables when
        ' importtablesself first runs.
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' The primary key on (majoration_id, hote_id) allows each host/majoration pair only once,
        ' so inserting the same pair twice fails. Both foreign keys cascade. Deleting a
        ' tsc_majoration or tsf_hote row removes its pairs here, and changing a parent id rewrites
        ' the matching pairs.
        myCommand = " CREATE TABLE tsc_hotemajoration (" & vbCrLf
        myCommand += vbTab & "majoration_id numeric NOT NULL, " & vbCrLf
        myCommand += vbTab & "hote_id numeric NOT NULL, " & vbCrLf
        myCommand += " CONSTRAINT pk_tsc_hotemajoration PRIMARY KEY (majoration_id, hote_id)," & vbCrLf
        myCommand += " CONSTRAINT fk_tsc_hote_tsc_hotem_tsc_majo FOREIGN KEY (majoration_id)" & vbCrLf
        myCommand += " REFERENCES tsc_majoration (majoration_id) MATCH SIMPLE" & vbCrLf
        myCommand += " ON UPDATE CASCADE ON DELETE CASCADE," & vbCrLf
        myCommand += " CONSTRAINT fk_tsc_hote_tsc_hotem_tsf_hote FOREIGN KEY (hote_id)" & vbCrLf
        myCommand += " REFERENCES tsf_hote (hote_id) MATCH SIMPLE" & vbCrLf
        myCommand += " ON UPDATE CASCADE ON DELETE CASCADE" & vbCrLf
        ' WITH OIDS gives each row a system oid column. OWNER TO postgres hands the table to the
        ' postgres role whichever role runs the upgrade, which requires the connected role to be
        ' allowed to assign that owner.
        myCommand += " ) WITH OIDS;" & vbCrLf
        myCommand += " ALTER TABLE tsc_hotemajoration OWNER TO postgres;" & vbCrLf
        ' Two single-column btree indexes cover majoration_id and hote_id separately, which
        ' supports lookups and cascades from either parent. The unique index that follows covers
        ' the same pair as the primary key.
        myCommand += " CREATE INDEX tsc_hotemajoration_fk" & vbCrLf
        myCommand += " ON tsc_hotemajoration" & vbCrLf
        myCommand += " Using btree" & vbCrLf
        myCommand += " (majoration_id);" & vbCrLf
        myCommand += " CREATE INDEX tsc_hotemajoration_fk2" & vbCrLf
        myCommand += " ON tsc_hotemajoration" & vbCrLf
        myCommand += " Using btree" & vbCrLf
        myCommand += " (hote_id);" & vbCrLf
        myCommand += " CREATE UNIQUE INDEX tsc_hotemajoration_pk" & vbCrLf
        myCommand += "  ON tsc_hotemajoration" & vbCrLf
        myCommand += " Using btree" & vbCrLf
        myCommand += " (majoration_id, hote_id);"
        ' The whole block goes out as one command holding several semicolon-separated statements.
        ' If any of them fails, ExecuteCommand reports failure and the method returns False.
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' deletetablesself empties the same 58 tables importtablesself fills, plus
        ' TSF_Preparation. Neither import function inserts into TSF_Preparation, so it stays empty
        ' after an import. The order is largely the reverse of the import order: tables carrying
        ' ids go first, and TSF_Etab and TSF_EtabInfos go last.
        myCommand = "CREATE OR REPLACE FUNCTION deletetablesself() RETURNS void AS " & vbCrLf
        myCommand += "$BODY$BEGIN " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Preparation; " & vbCrLf
        myCommand += vbTab & "DELETE FROM ZZZ_Config; " & vbCrLf
        myCommand += vbTab & "DELETE FROM ZZZ_ServeurValeur; " & vbCrLf
        myCommand += vbTab & "DELETE FROM ZZZ_ServeurId; " & vbCrLf
        myCommand += vbTab & "DELETE FROM ZZZ_Passerelle; " & vbCrLf
        myCommand += vbTab & "DELETE FROM ZZZ_Parametre; " & vbCrLf
        myCommand += vbTab & "DELETE FROM ZZZ_CodageCarte; " & vbCrLf
        myCommand += vbTab & "DELETE FROM ZZZ_CarteSpecial; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Vacances; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_AnneeSco; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_UsersInGroupe; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_GroupeUser; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_DroitGroupe; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_RegimeDroitResto; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Quota; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_PlanningPresence; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Opposition; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Message; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_HoteProfil; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_HotePrioritaireOccas; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_HoteMemo; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_HoteDroitResto; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_GroupeHote; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Groupe; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_ExploitSelf; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_EtabConfig; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_DroitRestoGrille; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_DroitResto; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Automatic; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_Prix; " & vbCrLf
        ' TSC_Majoration is deleted before TSC_HoteMajoration. The foreign key created above
        ' cascades, so this DELETE already removes every pair that points at a deleted majoration.
        ' For example, majoration 5 linked to hosts 12 and 13 takes both pairs with it, and the
        ' next DELETE clears whatever remains.
        myCommand += vbTab & "DELETE FROM TSC_Majoration; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_HoteMajoration; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_JournalResto; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_Journal; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Jet; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_JetDistrib; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_User; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_HoteTarif; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_Tarif; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_Tva; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_HoteCompte; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_Fqe; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_CptAffect; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_Bfm; " & vbCrLf
        myCommand += vbTab & "DELETE FROM RSV_Passage; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Appli; " & vbCrLf
        myCommand += vbTab & "DELETE FROM RSV_Config; " & vbCrLf
        myCommand += vbTab & "DELETE FROM AID_HoteAide; " & vbCrLf
        ' TSF_Hote is removed only after the tables carrying hote_id that come before it. Through
        ' the cascading key, any tsc_hotemajoration rows still present would also go with it.
        myCommand += vbTab & "DELETE FROM TSF_Hote; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_HoteInfos; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Division; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Niveau; " & vbCrLf
        myCommand += vbTab & "DELETE FROM RTD_Grille; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Regime; " & vbCrLf
        myCommand += vbTab & "DELETE FROM AID_Aide; " & vbCrLf
        myCommand += vbTab & "DELETE FROM AID_Source; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSC_Compte; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_Etab; " & vbCrLf
        myCommand += vbTab & "DELETE FROM TSF_EtabInfos; " & vbCrLf
        myCommand += vbTab & "RETURN; " & vbCrLf
        myCommand += "END;$BODY$ " & vbCrLf
        ' The definition is replaced in place. importtablesself calls it by name, so the new
        ' deletion list takes effect for every later import without changing that function.
        myCommand += "LANGUAGE 'plpgsql' VOLATILE; "
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' The Save_Tentative flag moves from TSF_EtabConfig to TSF_ExploitSelf in three ordered
        ' steps: add the new column, copy the values per establishment, then drop the old column.
        ' Dropping first would lose the values. Adding after the copy would leave the UPDATEs
        ' nothing to set.
        myCommand = "ALTER TABLE TSF_ExploitSelf " & vbCrLf
        myCommand += vbTab & "ADD COLUMN ExploitSelf_Save_Tentative bool "
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' This reads every TSF_EtabConfig row, and each row produces one UPDATE. If several rows
        ' share an Etab_Id, their updates run in the order the rows come back, and the last one
        ' decides the stored value.
        myCommand = "SELECT EtabConfig_Save_Tentative_Self, Etab_Id "
        myCommand += "FROM TSF_EtabConfig"
        myDataSet = New DataSet
        ' "Etab" is the table name passed to ExecuteSelect. The loop reads the result through
        ' Tables(0) rather than by that name.
        If Not BDD.ExecuteSelect(myCommand, "Etab", myDataSet, False) Then
            Return False
        End If
        For Each myRow In myDataSet.Tables(0).Rows
            myCommand = "UPDATE TSF_ExploitSelf "
            myCommand += "SET "
            ' Both values are joined into the SQL as text. A row holding True and 3 gives SET
            ' ExploitSelf_Save_Tentative = True WHERE Etab_Id = 3. PostgreSQL reads True as a
            ' boolean literal.
            myCommand &= " ExploitSelf_Save_Tentative = " & myRow("EtabConfig_Save_Tentative_Self") & " "
            myCommand &= "WHERE Etab_Id = " & myRow("Etab_Id") & " "
            ' A TSF_ExploitSelf row whose Etab_Id has no TSF_EtabConfig row is never updated. It
            ' keeps the null that ADD COLUMN gave it.
            If Not BDD.ExecuteUpdate(myCommand, False) Then
                Return False
            End If
        Next

        ' The drop must come after the loop, since the UPDATEs read the old column's values
        ' through the DataSet. The TSF_EtabConfig import lists already leave this column out.
        myCommand = "ALTER TABLE TSF_EtabConfig " & vbCrLf
        myCommand += vbTab & "DROP COLUMN EtabConfig_Save_Tentative_Self "
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' The new RSV_Config column is null on every existing row, and nothing fills it here. It
        ' becomes the seventh and last column that both RSV_Config import lists expect.
        myCommand = "ALTER TABLE RSV_Config " & vbCrLf
        myCommand += vbTab & "ADD COLUMN Config_Save_Tentative bool "
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' The value is stored as the string 'False', not a boolean. Per the import lists,
        ' Parametre_Valeur is varchar(50).
        myCommand = "INSERT INTO ZZZ_Parametre "
        myCommand += vbTab & "(Parametre_Nom, Parametre_Valeur) "
        myCommand += "VALUES ( "
        myCommand += " 'UseMajoration', "
        myCommand += " 'False') "
        If Not BDD.ExecuteInsert(myCommand, False) Then
            Return False
        End If

        ' This command holds three statements. The first adds journal_majoration as an int2
        ' column, null on existing rows. The second sets its storage to PLAIN, which keeps values
        ' inline and uncompressed. The third records a description for the column in the catalog.
        ' The column lands last, where both TSC_Journal import lists expect it.
        myCommand = "ALTER TABLE tsc_journal ADD COLUMN journal_majoration int2;" & vbCrLf
        myCommand += " ALTER TABLE tsc_journal ALTER COLUMN journal_majoration SET STORAGE PLAIN;" & vbCrLf
        myCommand += " COMMENT ON COLUMN tsc_journal.journal_majoration IS 'Enum de la majoration';"
        If Not BDD.ExecuteCommand(myCommand, False) Then
            Return False
        End If

        ' The version row is written only after every earlier step has returned True. If
        ' VersionBDD shows 3, everything above it in this method succeeded.
        myCommand = "UPDATE ZZZ_Parametre "
        myCommand += "SET "
        myCommand += vbTab & "Parametre_Valeur = '3' "
        myCommand += "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(myCommand, False) Then
            Return False
        End If

        ' A failed commit returns False before Close. Nothing in this method runs after that
        ' point.
        If Not BDD.CommitTransaction() Then
            Return False
        End If

        ' Close runs after a successful commit. A failed Close still returns False even though the
        ' schema changes are already committed, so False alone does not mean the database is still
        ' at 2.x.
        If Not BDD.Close Then Return False

        ' True means all 16 fixed statements succeeded, plus one UPDATE per TSF_EtabConfig row.
        ' With two such rows, that is 18 statements, and the commit and Close succeeded as well.
        Return True

    End Function

#End Region

End Class
