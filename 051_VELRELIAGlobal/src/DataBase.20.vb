' Upgrades the database schema to version 29 inside one transaction. It adds an INE column to
' tsf_hoteinfos and a third card column to tsf_hote. It then rewrites the importtables3 PL/pgSQL
' function so its dblink copies carry those two columns, rebuilds the hoteexport and hotecentrale
' views to expose them, and records 29 as VersionBDD. UpgradeV29 drives everything through the
' shared Variables.BDD object: open, begin transaction, send each SQL batch in turn, commit,
' close. Any call that reports failure makes it return False at once. The view batches name
' columns created by the first two batches, so those two must run first.
Imports System.Data.OleDb

Imports VELRELIA.Environnement
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime

Partial Public Class DataBase


#Region "Maintenance de la BDD"


    '***********************************************************************************
    ' Traite la mise à jour de la BDD et des données 
    ' si nécessaire jusqu'à la version souhaitée
    Private Shared Function UpgradeV29() As Boolean
        ' The connection must be open before a transaction can start, and both calls report
        ' through a Boolean. A False from either stops the upgrade before any SQL is sent.
        If Not Variables.BDD.Open Then Return False
        ' Every batch below runs in this transaction. In PostgreSQL, ALTER TABLE, CREATE FUNCTION
        ' and DROP/CREATE VIEW are transactional, so none of the schema changes becomes visible to
        ' other sessions until CommitTransaction succeeds near the end.
        If Not Variables.BDD.BeginTransaction(False) Then Return False
        ' A single buffer is reused for every batch. Each new batch starts with a plain assignment
        ' and then appends with &=. Using &= on the first line of a later batch would resend all
        ' earlier statements with it.
        Dim Cmd_SQL As String = ""

        ' ALTER TABLE ADD COLUMN appends the column at the end of the table's column order. That
        ' is why hoteinfos_ine is the last entry of the TSF_HoteInfos column list inside
        ' importtables3 and why the local INSERT ... SELECT * lines up. Without IF NOT EXISTS,
        ' running this batch on a table that already has the column makes it fail, and the upgrade
        ' returns False.
        Cmd_SQL &= " ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_ine char(11);" & vbCrLf
        ' SET DEFAULT issued after ADD COLUMN affects only rows inserted later that omit the
        ' column. Rows already in the table keep NULL in hoteinfos_ine, so readers must handle
        ' both NULL and the empty default.
        Cmd_SQL &= " ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_ine SET DEFAULT ''::bpchar;" & vbCrLf
        ' PLAIN storage keeps the value inline, with no compression and no out-of-line storage.
        ' That suits a fixed char(11) field.
        Cmd_SQL &= " ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_ine SET STORAGE PLAIN;" & vbCrLf
        ' The comment text is a SQL literal, so any apostrophe added to it would have to be
        ' doubled ('') or it would end the string and break the whole batch.
        Cmd_SQL &= " COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_ine IS 'INE de l eleve aussi appele BEA - unique quelque soit l etab';" & vbCrLf
        ' This only attaches a description to hoteinfos_elenoet, a column that already exists; the
        ' import column list declares it as char(5).
        Cmd_SQL &= " COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_elenoet IS 'Numero de GEP ou Id Sconet - unique par etab';" & vbCrLf
        ' All five statements go to the server as one string separated by semicolons, so a failure
        ' in any of them fails the whole call.
        If Not Variables.BDD.ExecuteCommand(Cmd_SQL, False) Then Return False

        ' Same pattern for tsf_hote. hote_carte3 is appended last, which matches its position as
        ' the final entry of the TSF_Hote column list in importtables3 and keeps SELECT * aligned.
        Cmd_SQL = " ALTER TABLE tsf_hote ADD COLUMN hote_carte3 varchar(20);" & vbCrLf
        ' As with the INE column, existing host rows get NULL here; only rows inserted later
        ' without this column receive the empty-string default.
        Cmd_SQL &= " ALTER TABLE tsf_hote ALTER COLUMN hote_carte3 SET DEFAULT ''::character varying;" & vbCrLf
        Cmd_SQL &= " ALTER TABLE tsf_hote ALTER COLUMN hote_carte3 SET STORAGE PLAIN;" & vbCrLf
        Cmd_SQL &= " COMMENT ON COLUMN tsf_hote.hote_carte3 IS 'Numero de carte supplementaire - utilise pour telecommande acces';" & vbCrLf
        ' Both column additions must succeed before the views are rebuilt, because the view
        ' definitions below select hote_carte3 and hoteinfos_ine by name.
        If Not Variables.BDD.ExecuteCommand(Cmd_SQL, False) Then Return False

        ' Mise à jour de la fonction ImportTables3
        Cmd_SQL = "CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying)" & vbCrLf
        Cmd_SQL &= " RETURNS void AS" & vbCrLf
        ' Dollar quoting with $BODY$ delimits the body, so the single quotes inside it are
        ' ordinary PL/pgSQL literals and need no extra escaping at this level.
        Cmd_SQL &= " $BODY$DECLARE" & vbCrLf
        ' $1 is passed as the first argument of every dblink call, so all the INSERT blocks below
        ' read from the same remote source.
        Cmd_SQL &= "   Connect ALIAS FOR $1;" & vbCrLf
        ' DateJour is spliced as text into the remote WHERE clauses. It sets the cut-off for exit
        ' dates and for the end dates of messages, oppositions and quotas.
        Cmd_SQL &= "   DateJour ALIAS FOR $2;" & vbCrLf
        ' DateDebut and DateFin are used only to bound the TSF_PlanningPresence rows that are
        ' copied.
        Cmd_SQL &= "   DateDebut ALIAS FOR $3;" & vbCrLf
        Cmd_SQL &= "   DateFin ALIAS FOR $4;" & vbCrLf
        Cmd_SQL &= "  BEGIN" & vbCrLf
        Cmd_SQL &= " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
        ' Every block has the same shape: INSERT INTO a local table, SELECT * FROM dblink(remote
        ' query) AS Table1(column list). dblink returns untyped records, so the AS list must match
        ' the remote result column by column in count, order and compatible type. SELECT * into
        ' the local table also relies on the local column order matching that list.
        Cmd_SQL &= " INSERT INTO RTD_Config" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        ' RTD_Config, RTD_Grille, TSF_JetDistrib and TSF_Groupe are copied whole, with no date or
        ' host filter.
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " config_id numeric," & vbCrLf
        Cmd_SQL &= " config_message_prof varchar(100)," & vbCrLf
        Cmd_SQL &= " config_message_tut varchar(100)," & vbCrLf
        Cmd_SQL &= " config_message_sms varchar(120)" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO RTD_Grille" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " grille_id numeric," & vbCrLf
        Cmd_SQL &= " grille_lun char(168)," & vbCrLf
        Cmd_SQL &= " grille_mar char(168)," & vbCrLf
        Cmd_SQL &= " grille_mer char(168)," & vbCrLf
        Cmd_SQL &= " grille_jeu char(168)," & vbCrLf
        Cmd_SQL &= " grille_ven char(168)," & vbCrLf
        Cmd_SQL &= " grille_sam char(168)," & vbCrLf
        Cmd_SQL &= " grille_dim char(168)," & vbCrLf
        Cmd_SQL &= " grille_lib varchar(20)" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_JetDistrib" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " jetdistrib_id numeric," & vbCrLf
        Cmd_SQL &= " jetdistrib_lib varchar(20)," & vbCrLf
        Cmd_SQL &= " etab_id numeric" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        ' Only jets whose Jet_Brule and Jet_Purge timestamps are both NULL are copied; a jet with
        ' either one set is skipped.
        Cmd_SQL &= " INSERT INTO TSF_Jet" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        ' The remote query literal opened by 'SELECT * stays open across several VB lines until
        ' the closing ')'. The vbCrLf breaks become part of the query text that dblink sends.
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        Cmd_SQL &= "   FROM TSF_Jet" & vbCrLf
        Cmd_SQL &= "  WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Cmd_SQL &= "   AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " jet_id numeric," & vbCrLf
        Cmd_SQL &= " jetdistrib_id numeric," & vbCrLf
        Cmd_SQL &= " jet_cj int8," & vbCrLf
        Cmd_SQL &= " tarif_id numeric," & vbCrLf
        Cmd_SQL &= " jet_active timestamp," & vbCrLf
        Cmd_SQL &= " jet_brule timestamp," & vbCrLf
        Cmd_SQL &= " jet_purge timestamp," & vbCrLf
        Cmd_SQL &= " jet_utilisateur varchar(80)," & vbCrLf
        Cmd_SQL &= " jet_memo varchar(250)" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        ' Only divisions with Division_Sortante = False come across. The host filters below apply
        ' the same flag, so hosts attached to an excluded division are not imported either.
        Cmd_SQL &= " INSERT INTO TSF_Division" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        Cmd_SQL &= "   FROM TSF_Division" & vbCrLf
        Cmd_SQL &= "       WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " division_id numeric," & vbCrLf
        Cmd_SQL &= " etab_id numeric," & vbCrLf
        Cmd_SQL &= " niveau_id numeric," & vbCrLf
        Cmd_SQL &= " grille_id numeric," & vbCrLf
        Cmd_SQL &= " division_divcod varchar(50)," & vbCrLf
        Cmd_SQL &= " division_lib varchar(20)," & vbCrLf
        Cmd_SQL &= " division_sortante bool" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        ' INNER JOIN with TSF_Hote drops info rows that no host points to. Selecting
        ' TSF_HoteInfos.* keeps the result to the info columns only, despite the joins.
        Cmd_SQL &= " INSERT INTO TSF_HoteInfos" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_HoteInfos" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id" & vbCrLf
        ' The LEFT JOIN keeps hosts that have no division. For them every TSF_Division column is
        ' NULL, and they pass the filter through the Division_Id IS Null branch.
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' This is the host filter repeated in most blocks: not deleted, exit date absent or later
        ' than DateJour, and either no division or a non-exiting one. Because the exit-date test
        ' is strictly greater, a host whose exit date equals DateJour is excluded, while one
        ' leaving the following day is kept.
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' Inside the remote query literal, '' is an escaped quote. The third ' closes the literal,
        ' || DateJour || inserts the argument, and the next ''' reopens the literal with a quote.
        ' The remote server therefore receives the DateJour value wrapped in single quotes, as a
        ' date literal.
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " hoteinfos_id numeric," & vbCrLf
        Cmd_SQL &= " hoteinfos_tel_dom varchar(20)," & vbCrLf
        Cmd_SQL &= " hoteinfos_tel_bur varchar(20)," & vbCrLf
        Cmd_SQL &= " hoteinfos_erenom varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_erepre varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_ereadr1 varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_ereadr2 varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_erelcom varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_erecld char(6)," & vbCrLf
        Cmd_SQL &= " hoteinfos_elenoet char(5)," & vbCrLf
        Cmd_SQL &= " hoteinfos_ereno char(5)," & vbCrLf
        Cmd_SQL &= " hoteinfos_mail1 varchar(50)," & vbCrLf
        Cmd_SQL &= " hoteinfos_mail2 varchar(50)," & vbCrLf
        Cmd_SQL &= " hoteinfos_web varchar(50)," & vbCrLf
        Cmd_SQL &= " hoteinfos_identifiant varchar(15)," & vbCrLf
        Cmd_SQL &= " hoteinfos_annexe varchar(20)," & vbCrLf
        Cmd_SQL &= " hoteinfos_gsm varchar(14)," & vbCrLf
        Cmd_SQL &= " hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
        Cmd_SQL &= " hoteinfos_corres_debut date," & vbCrLf
        Cmd_SQL &= " hoteinfos_corres_fin date," & vbCrLf
        Cmd_SQL &= " hoteinfos_redoublant bool," & vbCrLf
        Cmd_SQL &= " hoteinfos_tag1 varchar(50)," & vbCrLf
        Cmd_SQL &= " hoteinfos_tag2 varchar(50)," & vbCrLf
        Cmd_SQL &= " hoteinfos_lastmodif date," & vbCrLf
        Cmd_SQL &= " hoteinfos_bookmark1 bool," & vbCrLf
        Cmd_SQL &= " hoteinfos_bookmark2 bool," & vbCrLf
        Cmd_SQL &= " hoteinfos_bookmark3 bool," & vbCrLf
        Cmd_SQL &= " hoteinfos_creation date," & vbCrLf
        Cmd_SQL &= " hoteinfos_immatriculation varchar(25)," & vbCrLf
        Cmd_SQL &= " hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
        Cmd_SQL &= " hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
        Cmd_SQL &= " hoteinfos_erenom_bis varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_erepre_bis varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_erecld_bis char(6)," & vbCrLf
        Cmd_SQL &= " hoteinfos_erelcom_bis varchar(30)," & vbCrLf
        Cmd_SQL &= " hoteinfos_mail2_bis varchar(50)," & vbCrLf
        Cmd_SQL &= " hoteinfos_gsm_tuteur_bis varchar(15)," & vbCrLf
        ' hoteinfos_ine closes the list, matching the column that this upgrade appends to
        ' tsf_hoteinfos.
        Cmd_SQL &= " hoteinfos_ine char(11)" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        ' TSF_Hote rows are filtered directly by the common host filter, so the hosts copied here
        ' are the same ones whose dependent rows are copied by the blocks that join on TSF_Hote.
        Cmd_SQL &= " INSERT INTO TSF_Hote" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_Hote" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " hote_id numeric," & vbCrLf
        Cmd_SQL &= " regime_id numeric," & vbCrLf
        Cmd_SQL &= " division_id numeric," & vbCrLf
        Cmd_SQL &= " etab_id numeric," & vbCrLf
        Cmd_SQL &= " hoteinfos_id numeric," & vbCrLf
        Cmd_SQL &= " hote_elecom int2," & vbCrLf
        Cmd_SQL &= " hote_elenom varchar(25)," & vbCrLf
        Cmd_SQL &= " hote_elepre varchar(25)," & vbCrLf
        Cmd_SQL &= " hote_carte int4," & vbCrLf
        Cmd_SQL &= " hote_carte2 varchar(20)," & vbCrLf
        Cmd_SQL &= " hote_mode int2," & vbCrLf
        Cmd_SQL &= " hote_carte_pass bool," & vbCrLf
        Cmd_SQL &= " hote_elesexe char(1)," & vbCrLf
        Cmd_SQL &= " hote_photo varchar(100)," & vbCrLf
        Cmd_SQL &= " hote_cas_particulier bool," & vbCrLf
        Cmd_SQL &= " hote_naissance date," & vbCrLf
        Cmd_SQL &= " hote_fiche_bloque bool," & vbCrLf
        Cmd_SQL &= " hote_supprime bool," & vbCrLf
        Cmd_SQL &= " hote_cache bool," & vbCrLf
        Cmd_SQL &= " hote_carte_codee int4," & vbCrLf
        Cmd_SQL &= " hote_date_sortie date," & vbCrLf
        Cmd_SQL &= " hote_carte_expiration date," & vbCrLf
        Cmd_SQL &= " hote_pwd varchar(10)," & vbCrLf
        ' hote_carte3 closes the list, matching the column that this upgrade appends to tsf_hote.
        Cmd_SQL &= " hote_carte3 varchar(20)" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        ' Memos, messages, presences, group links, profiles, oppositions, automatics, priority
        ' rows, accounts, tariff links, surcharges and replacement cards are all joined to
        ' TSF_Hote. Each is limited to the hosts selected by the same filter.
        Cmd_SQL &= " INSERT INTO TSF_HoteMemo" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_HoteMemo" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_HoteMemo.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " hotememo_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric," & vbCrLf
        Cmd_SQL &= " hotememo_memo1 text," & vbCrLf
        Cmd_SQL &= " hotememo_memo2 text," & vbCrLf
        Cmd_SQL &= " hotememo_memo3 text" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_Message" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_Message" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_Message.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' A message is kept when its display end is on or after DateJour, or when it has no end at
        ' all, and its host also passes the host filter. The two parenthesised groups are combined
        ' with AND.
        Cmd_SQL &= "   WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
        Cmd_SQL &= "    OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " message_id numeric," & vbCrLf
        Cmd_SQL &= " message_lib varchar(60)," & vbCrLf
        Cmd_SQL &= " message_aff_debut date," & vbCrLf
        Cmd_SQL &= " message_aff_fin date," & vbCrLf
        Cmd_SQL &= " hote_id numeric" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_PlanningPresence" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
        Cmd_SQL &= "   FROM TSF_PlanningPresence" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_PlanningPresence.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Both bounds are inclusive, so presence rows dated exactly DateDebut or DateFin are
        ' copied.
        Cmd_SQL &= "   WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
        Cmd_SQL &= "    AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " planningpresence_id numeric," & vbCrLf
        Cmd_SQL &= " planningpresence_date date," & vbCrLf
        Cmd_SQL &= " hote_id numeric" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_Groupe" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        ' Groups are copied whole, while TSF_GroupeHote below copies only the memberships of
        ' selected hosts.
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " groupe_id numeric," & vbCrLf
        Cmd_SQL &= " groupe_lib varchar(20)," & vbCrLf
        Cmd_SQL &= " groupe_note varchar(50)" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_GroupeHote" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
        Cmd_SQL &= "   FROM TSF_GroupeHote" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " groupe_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_HoteProfil" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_HoteProfil" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " hoteprofil_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric," & vbCrLf
        Cmd_SQL &= " groupe_id numeric," & vbCrLf
        Cmd_SQL &= " hoteprofil_pass_max_passages int2," & vbCrLf
        Cmd_SQL &= " hoteprofil_pass_self_valid date," & vbCrLf
        Cmd_SQL &= " hoteprofil_pass_self_repas int2," & vbCrLf
        Cmd_SQL &= " hoteprofil_pass_acces_valid date," & vbCrLf
        Cmd_SQL &= " hoteprofil_reserve int2," & vbCrLf
        Cmd_SQL &= " hoteprofil_self int2," & vbCrLf
        Cmd_SQL &= " hoteprofil_general int2," & vbCrLf
        Cmd_SQL &= " hoteprofil_acces int2," & vbCrLf
        Cmd_SQL &= " hoteprofil_cafeteria int2," & vbCrLf
        Cmd_SQL &= " hoteprofil_forfait_module int2," & vbCrLf
        Cmd_SQL &= " config_id numeric," & vbCrLf
        Cmd_SQL &= " hoteprofil_photocopie int2," & vbCrLf
        Cmd_SQL &= " hoteprofil_photocopie_mntnegatif integer," & vbCrLf
        Cmd_SQL &= " hoteprofil_photocopie_debut date," & vbCrLf
        Cmd_SQL &= " hoteprofil_photocopie_fin date" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_Opposition" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
        Cmd_SQL &= "  FROM TSF_Opposition" & vbCrLf
        Cmd_SQL &= "   INNER JOIN TSF_Hote ON TSF_Opposition.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Oppositions follow the same end-date rule as messages: Opposition_Fin on or after
        ' DateJour, or NULL.
        Cmd_SQL &= "  WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || '''" & vbCrLf
        Cmd_SQL &= "    OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
        Cmd_SQL &= "   AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "   AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "   AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "   OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " opposition_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric," & vbCrLf
        Cmd_SQL &= " appli_id numeric," & vbCrLf
        Cmd_SQL &= " groupe_id numeric," & vbCrLf
        Cmd_SQL &= " opposition_debut date," & vbCrLf
        Cmd_SQL &= " opposition_raison varchar(50)," & vbCrLf
        Cmd_SQL &= " opposition_usage int2," & vbCrLf
        Cmd_SQL &= " opposition_borne int2," & vbCrLf
        Cmd_SQL &= " opposition_fin date," & vbCrLf
        Cmd_SQL &= " opposition_generer_par int2" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_Quota" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_Quota" & vbCrLf
        ' Both joins are LEFT because a quota may be tied to a jet, to a host, or to both.
        Cmd_SQL &= "    LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Hote ON TSF_Quota.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Cmd_SQL &= "    OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
        ' A quota is kept when it has not ended and either its jet is still active or its host
        ' passes the host filter. For a quota with Jet_Id set and Hote_Id NULL, the host columns
        ' are all NULL, Hote_Supprime = False is not true, and only the jet branch can keep it.
        Cmd_SQL &= "    AND ((TSF_Quota.Jet_Id IS NOT Null" & vbCrLf
        Cmd_SQL &= "    AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Cmd_SQL &= "    AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Cmd_SQL &= "    OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " quota_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric," & vbCrLf
        Cmd_SQL &= " appli_id numeric," & vbCrLf
        Cmd_SQL &= " groupe_id numeric," & vbCrLf
        Cmd_SQL &= " quota_qte int4," & vbCrLf
        Cmd_SQL &= " quota_mnt int4," & vbCrLf
        Cmd_SQL &= " quota_borne int2," & vbCrLf
        Cmd_SQL &= " quota_usage int2," & vbCrLf
        Cmd_SQL &= " quota_debut date," & vbCrLf
        Cmd_SQL &= " quota_fin date," & vbCrLf
        Cmd_SQL &= " jet_id numeric," & vbCrLf
        Cmd_SQL &= " quota_frequence int2" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_Automatic" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_Automatic" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_Automatic.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " automatic_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric," & vbCrLf
        Cmd_SQL &= " automatic_debut date," & vbCrLf
        Cmd_SQL &= " automatic_raison varchar(50)," & vbCrLf
        Cmd_SQL &= " automatic_action int2," & vbCrLf
        Cmd_SQL &= " automatic_borne int2" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_HotePrioritaireOccas" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_HotePrioritaireOccas.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " hoteprioritaireoccas_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric," & vbCrLf
        Cmd_SQL &= " hoteprioritaireoccas_usage int2," & vbCrLf
        Cmd_SQL &= " hoteprioritaireoccas_date date" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        ' The TSC_ account, tariff and surcharge link tables use the host filter unchanged. An
        ' account row is therefore copied whenever its host is, whatever its date or period.
        Cmd_SQL &= " INSERT INTO TSC_HoteCompte" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSC_HoteCompte.*" & vbCrLf
        Cmd_SQL &= "   FROM TSC_HoteCompte" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSC_HoteCompte.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " compte_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric," & vbCrLf
        Cmd_SQL &= " hotecompte_solde int8," & vbCrLf
        Cmd_SQL &= " hotecompte_date date," & vbCrLf
        Cmd_SQL &= " periode_id numeric" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSC_HoteTarif" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
        Cmd_SQL &= "   FROM TSC_HoteTarif" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " tarif_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSC_HoteMajoration" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
        Cmd_SQL &= "   FROM TSC_HoteMajoration" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSC_HoteMajoration.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        Cmd_SQL &= " majoration_id numeric," & vbCrLf
        Cmd_SQL &= " hote_id numeric" & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        Cmd_SQL &= " INSERT INTO TSF_CarteRemplace" & vbCrLf
        Cmd_SQL &= " SELECT *" & vbCrLf
        Cmd_SQL &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
        Cmd_SQL &= "   FROM TSF_CarteRemplace" & vbCrLf
        Cmd_SQL &= "    INNER JOIN TSF_Hote ON TSF_CarteRemplace.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Cmd_SQL &= "   WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Cmd_SQL &= "    AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Cmd_SQL &= "    OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Cmd_SQL &= " AS Table1(" & vbCrLf
        ' The trailing spaces after the commas are harmless. The list still has to match the
        ' remote TSF_CarteRemplace column order exactly.
        Cmd_SQL &= " carteremplace_id numeric, " & vbCrLf
        Cmd_SQL &= " hote_id numeric, " & vbCrLf
        Cmd_SQL &= " carteremplace_carte int4, " & vbCrLf
        Cmd_SQL &= " carteremplace_datedistrib timestamp, " & vbCrLf
        Cmd_SQL &= " carteremplace_datedebut date, " & vbCrLf
        Cmd_SQL &= " carteremplace_datefin date, " & vbCrLf
        Cmd_SQL &= " carteremplace_emploi int2, " & vbCrLf
        Cmd_SQL &= " carteremplace_anomalie int4, " & vbCrLf
        Cmd_SQL &= " carteremplace_remarque varchar(50)," & vbCrLf
        Cmd_SQL &= " carteremplace_utiliseappli smallint " & vbCrLf
        Cmd_SQL &= " );" & vbCrLf
        ' The function returns void. All the INSERTs run within the single statement that calls
        ' it, so an error in any block aborts every insert of that call.
        Cmd_SQL &= " RETURN;" & vbCrLf
        Cmd_SQL &= " END;$BODY$" & vbCrLf
        ' VOLATILE is required because the function writes rows; a STABLE or IMMUTABLE marking
        ' would not fit a data-modifying body.
        Cmd_SQL &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Ownership is assigned to the postgres role, so this statement fails if that role does
        ' not exist on the server.
        Cmd_SQL &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
        ' PL/pgSQL checks only the syntax of the body at creation time. A wrong table or column
        ' name in the dblink lists therefore surfaces only when importtables3 is actually called,
        ' not during this upgrade.
        If Not Variables.BDD.ExecuteCommand(Cmd_SQL, False) Then Return False

        ' Mise à jour des vues HoteExport et HoteCentrale
        Cmd_SQL = "DROP VIEW HoteExport; " & vbCrLf
        ' These fragments are concatenated without line breaks. Each one relies on its own leading
        ' or trailing space, so removing a space would fuse two identifiers.
        Cmd_SQL &= " CREATE OR REPLACE VIEW hoteexport AS "
        Cmd_SQL &= " SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom, tsf_hote.hote_elepre, "
        ' hote_carte3 sits right after hote_carte2, which is why replacing the view in place would
        ' be rejected.
        Cmd_SQL &= "   tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_mode, tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, "
        Cmd_SQL &= "   tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, "
        Cmd_SQL &= "   tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie, "
        Cmd_SQL &= "   tsf_hote.hote_carte_expiration, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2, "
        ' hoteinfos_ine is placed after hoteinfos_ereno, again in the middle of the column list.
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno, tsf_hoteinfos.hoteinfos_ine, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web, tsf_hoteinfos.hoteinfos_identifiant, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm, tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_corres_fin, tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_lastmodif, tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_bookmark3, tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erepre_bis, tsf_hoteinfos.hoteinfos_ereadr1_bis, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis, tsf_hoteinfos.hoteinfos_erelcom_bis, "
        Cmd_SQL &= "   tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis, " & vbCrLf
        ' This is a scalar subquery that joins the tariff number and label with ' - ', so number
        ' 12 with label ABC gives "12 - ABC". It yields NULL when the host has no tariff for that
        ' appli_id. It raises an error if the host is linked to more than one tariff with the same
        ' appli_id.
        Cmd_SQL &= " (SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Cmd_SQL &= "   FROM tsc_tarif" & vbCrLf
        ' The WHERE condition on tsc_hotetarif.hote_id discards tariffs with no link row, so
        ' within these subqueries the LEFT JOIN behaves like an inner join.
        Cmd_SQL &= "    LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        Cmd_SQL &= "   WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self, "
        Cmd_SQL &= " (SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Cmd_SQL &= "   FROM tsc_tarif" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        ' This subquery has the same shape as tarif_lib_self; only the fixed appli_id differs (3
        ' here, 8 for tarif_lib_photocop).
        Cmd_SQL &= "   WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet, "
        Cmd_SQL &= " ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Cmd_SQL &= "   FROM tsc_tarif" & vbCrLf
        Cmd_SQL &= "    LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        Cmd_SQL &= " WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop, "
        ' The regime, division, level and establishment columns come from LEFT JOINs. Level is
        ' reached through the division, so a host without a division also shows NULL for every
        ' niveau column.
        Cmd_SQL &= "   tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, tsf_division.division_divcod, "
        Cmd_SQL &= "   tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, tsf_niveau.niveau_lib, "
        Cmd_SQL &= "   tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_etabinfos.etabinfos_id, "
        Cmd_SQL &= "   tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, tsf_etabinfos.etabinfos_ville, "
        Cmd_SQL &= "   tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab, tsf_etabinfos.etabinfos_academie, "
        Cmd_SQL &= "   tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone, tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, "
        Cmd_SQL &= "   tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction, tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, "
        Cmd_SQL &= "   tsf_etabinfos.etabinfos_nom_direction, tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, "
        Cmd_SQL &= "   tsf_etabinfos.etabinfos_code_pays, tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur"
        Cmd_SQL &= " FROM tsf_hote" & vbCrLf
        ' Every join in hoteexport is a LEFT JOIN, so each tsf_hote row appears at least once, and
        ' exactly once as long as each joined key matches at most one row.
        Cmd_SQL &= "   LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id"
        Cmd_SQL &= "   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        Cmd_SQL &= "   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id"
        Cmd_SQL &= "   LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id"
        Cmd_SQL &= "   LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        Cmd_SQL &= "   LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id;" & vbCrLf
        ' PostgreSQL accepts ALTER TABLE ... OWNER TO on a view. This restores the postgres owner
        ' on the object that was just recreated.
        Cmd_SQL &= " ALTER TABLE hoteexport OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Cmd_SQL, False) Then Return False

        ' hotecentrale is rebuilt with the same drop-then-create sequence, for the same reason:
        ' hote_carte3 is placed right after hote_carte2.
        Cmd_SQL = " DROP VIEW hotecentrale;" & vbCrLf
        Cmd_SQL &= " CREATE OR REPLACE VIEW hotecentrale AS "
        Cmd_SQL &= " SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_carte_codee, tsf_hote.hote_id, "
        Cmd_SQL &= "   tsf_hote.hote_elecom, tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_mode, tsf_hote.hote_carte_pass, "
        Cmd_SQL &= "   tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, "
        Cmd_SQL &= "   tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_lib, "
        Cmd_SQL &= "   tsf_etab.etab_id, tsf_etab.etab_nom, tsf_hoteprofil.hoteprofil_reserve, tsf_hoteprofil.hoteprofil_general, "
        Cmd_SQL &= "   tsf_hoteprofil.hoteprofil_acces, tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_forfait_module, "
        Cmd_SQL &= "   tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.config_id, tsf_hoteprofil.hoteprofil_photocopie, "
        Cmd_SQL &= "   tsf_hoteprofil.hoteprofil_photocopie_mntnegatif, tsf_hoteprofil.hoteprofil_photocopie_debut, "
        Cmd_SQL &= "   tsf_hoteprofil.hoteprofil_photocopie_fin"
        Cmd_SQL &= " FROM tsf_hote" & vbCrLf
        Cmd_SQL &= "   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        Cmd_SQL &= "   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id"
        ' This is a plain JOIN, unlike the others. Hosts whose etab_id matches no tsf_etab row do
        ' not appear in hotecentrale at all.
        Cmd_SQL &= "   JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        ' A host with no profile appears with NULL profile columns. A host with several
        ' tsf_hoteprofil rows appears once per profile row.
        Cmd_SQL &= "   LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id;" & vbCrLf
        Cmd_SQL &= " ALTER TABLE hotecentrale OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteUpdate(Cmd_SQL, False) Then Return False

        ' Mise à jour du paramètre VersionBDD
        Cmd_SQL = "UPDATE ZZZ_Parametre "
        Cmd_SQL &= " SET "
        ' Parametre_Valeur is set as the text literal '29'; the tab only adds whitespace to the
        ' SQL.
        Cmd_SQL &= vbTab & "Parametre_Valeur = '29' "
        Cmd_SQL &= "WHERE Parametre_Nom = 'VersionBDD' "
        If Not Variables.BDD.ExecuteUpdate(Cmd_SQL, False) Then Return False

        ' Commit makes the new columns, the function and both views permanent together. If it
        ' fails, the function returns False before reaching Close.
        If Not Variables.BDD.CommitTransaction Then Return False

        ' Fermeture de la base de données
        If Not Variables.BDD.Close Then Return False

        ' True is reached only when every open, execute, commit and close call above has reported
        ' success.
        Return True
    End Function


#End Region

End Class
