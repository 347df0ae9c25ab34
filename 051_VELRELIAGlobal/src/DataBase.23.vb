' Upgrades the PostgreSQL schema to version 32 inside one transaction opened on the shared BDD
' connection. It adds and backfills columns, rewrites server-side functions that empty local
' tables and re-import remote data through dblink, and rebuilds the hoteexport view. The last step
' writes '32' into ZZZ_Parametre, then commits and closes. Every step runs only if the one before
' it succeeded. The first failure returns False at once, and none of the later steps run.
Imports System.Data
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Confizenflex.Message
Imports Confizenflex.DataClass
Imports Confizenflex.Environnement
Imports Confizenflex.Conversion

Partial Public Class DataBase

#Region "Mise a jour VersionBDD 32"
    ''' <summary>
    ''' Returns True only when every statement, the commit and the close all succeed. Each SQL batch
    ''' is sent as one string, so one failing statement fails its whole batch. The method carries no
    ''' guard against running twice: the first ALTER TABLE ADD COLUMN fails when the column already
    ''' exists, which returns False.
    ''' </summary>
    Private Shared Function UpgradeV32() As Boolean
        ' The connection must be open before the transaction starts, because every later
        ' BeginTransaction, Execute and Commit call goes through this same shared BDD object.
        If Not BDD.Open Then Return False
        ' All schema and data changes below happen inside this transaction, and the VersionBDD
        ' update near the end is committed together with them.
        If Not BDD.BeginTransaction(False) Then Return False

        'CONFIG add Elecom2_lib ----------------------------------------------------------------------------------------
        Dim Command As String = ""
        ' The new column is nullable varchar(15), so existing zzz_config rows start with NULL in
        ' it.
        Command &= " ALTER TABLE zzz_config ADD COLUMN config_elecom2_lib varchar(15);" & vbCrLf
        ' SET DEFAULT only affects rows inserted later. It does not fill rows that already exist,
        ' which is why the separate UPDATE below is needed.
        Command &= " ALTER TABLE zzz_config ALTER COLUMN config_elecom2_lib SET DEFAULT ''::character varying;" & vbCrLf
        Command &= " ALTER TABLE zzz_config ALTER COLUMN config_elecom2_lib SET STORAGE PLAIN;" & vbCrLf
        Command &= " COMMENT ON COLUMN zzz_config.config_elecom2_lib IS 'Libelle du 3eme type d hote - Stagiaire par defaut';" & vbCrLf
        If Not BDD.ExecuteCommand(Command, False) Then Return False
        ' There is no WHERE clause, so every existing config row receives 'Stagiaire'. This
        ' replaces the NULL left by ADD COLUMN, because the default set above does not backfill.
        Command = " UPDATE zzz_config SET config_elecom2_lib = 'Stagiaire';" & vbCrLf
        If Not BDD.ExecuteCommand(Command, False) Then Return False

        'Supprimer le reliquat eventuel des bornes self dans les tables RSV
        Command = "  UPDATE RSV_Passage "
        ' In a SQL UPDATE, each right-hand side reads the row's values from before the update. For
        ' example, a row with Passage_Borne_Self NULL and Passage_Borne_Reserv 3 ends with Self 3
        ' and Reserv NULL. Rows that already have a non-null Self are left untouched, and a row
        ' with both columns NULL stays that way.
        Command &= " SET "
        Command &= "   Passage_Borne_Self = Passage_Borne_Reserv, "
        Command &= " " & vbTab & "Passage_Borne_Reserv = Null "
        Command &= " WHERE Passage_Borne_Self Is null "
        If Not BDD.ExecuteCommand(Command, False) Then Return False

        'Journal Facture ---------------------------------------------------------------------------------------------
        Command = "  ALTER TABLE tsc_journalresto ADD COLUMN journalresto_lib_tarif varchar(50);" & vbCrLf
        ' All three new journalresto columns are nullable. Only journalresto_lib_tarif is given a
        ' default, and like the one above it applies only to new rows.
        Command &= " ALTER TABLE tsc_journalresto ADD COLUMN journalresto_mnt_tarif int4;" & vbCrLf
        Command &= " ALTER TABLE tsc_journalresto ADD COLUMN facture_id numeric;" & vbCrLf
        Command &= " ALTER TABLE tsc_journalresto ALTER COLUMN journalresto_lib_tarif SET DEFAULT ''::character varying;" & vbCrLf
        ' Updating a facture_id in tsc_facture cascades into the journal lines. Deleting a facture
        ' sets facture_id to NULL on its journal lines instead of deleting them, so those lines
        ' outlive the invoice.
        Command &= " ALTER TABLE tsc_journalresto ADD CONSTRAINT fk_tsc_journalresto_p_tsc_facture FOREIGN KEY (facture_id) "
        Command &= "      REFERENCES tsc_facture (facture_id) ON UPDATE CASCADE ON DELETE SET NULL;" & vbCrLf
        Command &= " COMMENT ON COLUMN tsc_journalresto.journalresto_lib_tarif IS 'Libelle du tarif utilise par ce passage';" & vbCrLf
        Command &= " COMMENT ON COLUMN tsc_journalresto.journalresto_mnt_tarif IS 'Montant du tarif utilise par ce pasasge';" & vbCrLf
        Command &= " COMMENT ON COLUMN tsc_journalresto.facture_id IS 'Id de la facture rattachee a ce passage';" & vbCrLf
        ' The btree index on the new foreign-key column speeds up lookups of journal lines by
        ' invoice, including the SET NULL pass PostgreSQL runs when a facture is deleted.
        Command &= " CREATE INDEX tsc_journalresto_fk2 ON tsc_journalresto USING btree (facture_id);" & vbCrLf
        If Not BDD.ExecuteCommand(Command, False) Then Return False

        'Facture -----------------------------------------------------------------------------------------------------
        Command = "  ALTER TABLE TSC_Facture ALTER COLUMN facture_date_heure TYPE timestamp;" & vbCrLf
        ' The period bounds and VAT rate are added as nullable columns with no default, so
        ' existing invoices keep NULL in them.
        Command &= " ALTER TABLE TSC_Facture ADD COLUMN facture_date_debut date;" & vbCrLf
        Command &= " ALTER TABLE TSC_Facture ADD COLUMN facture_date_fin date;" & vbCrLf
        Command &= " ALTER TABLE TSC_Facture ADD COLUMN facture_tva int4;" & vbCrLf
        Command &= " COMMENT ON COLUMN TSC_Facture.facture_date_debut IS 'Debut de la periode concernee par cette facture';" & vbCrLf
        Command &= " COMMENT ON COLUMN TSC_Facture.facture_date_fin IS 'Fin de la periode concernee par cette facture';" & vbCrLf
        Command &= " COMMENT ON COLUMN TSC_Facture.facture_tva IS 'Taux de la tva pour cette facture';" & vbCrLf
        If Not BDD.ExecuteCommand(Command, False) Then Return False

        'DeleteTablesDistante
        Command = " CREATE OR REPLACE FUNCTION deletetablesdistantes() RETURNS void AS" & vbCrLf
        Command &= " $BODY$BEGIN" & vbCrLf
        ' The statements run in the listed order. Reordering them matters wherever a foreign key
        ' without a cascade links a table listed later to a table listed earlier.
        Command &= vbTab & "DELETE FROM TSC_JournalPhotocopie;" & vbCrLf
        Command &= vbTab & "DELETE FROM RTD_Retard;" & vbCrLf
        Command &= vbTab & "DELETE FROM ACC_Passage;" & vbCrLf
        Command &= vbTab & "DELETE FROM ACC_RegroupementLecteur;" & vbCrLf
        Command &= vbTab & "DELETE FROM ACC_Regroupement;" & vbCrLf
        Command &= vbTab & "DELETE FROM ACC_HoteLecteur;" & vbCrLf
        Command &= vbTab & "DELETE FROM ACC_GroupeLecteur;" & vbCrLf
        Command &= vbTab & "DELETE FROM ACC_Lecteur;" & vbCrLf
        Command &= vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Preparation;" & vbCrLf
        Command &= vbTab & "DELETE FROM RSV_Passage;" & vbCrLf
        Command &= vbTab & "DELETE FROM RSV_Reserv;" & vbCrLf
        ' Journal-resto rows are removed before TSC_Journal and TSC_Facture, which they reference
        ' through journal_id and the facture_id key added above.
        Command &= vbTab & "DELETE FROM TSC_JournalResto;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_RegimeDroitResto;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_HoteDroitResto;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_DroitRestoGrille;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_DroitResto;" & vbCrLf
        Command &= vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Journal;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Facture;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Fqe;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Bfm;" & vbCrLf
        Command &= vbTab & "DELETE FROM AID_HoteAide;" & vbCrLf
        Command &= vbTab & "DELETE FROM AID_Aide;" & vbCrLf
        Command &= vbTab & "DELETE FROM AID_Source;" & vbCrLf
        Command &= vbCrLf
        Command &= vbTab & "DELETE FROM TSF_CarteRemplace;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_HoteMajoration;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_HoteTarif;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_HoteCompte;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_HotePrioritaireOccas;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Automatic;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Quota;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Opposition;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_HoteProfil;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_GroupeHote;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Groupe;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_PlanningPresence;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Message;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_HoteMemo;" & vbCrLf
        ' TSF_Hote goes before TSF_HoteInfos and TSF_Division. Hote rows point to those tables
        ' through hoteinfos_id and division_id, as the view joins below show.
        Command &= vbTab & "DELETE FROM TSF_Hote;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_HoteInfos;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Division;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Jet;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_JetDistrib;" & vbCrLf
        Command &= vbTab & "DELETE FROM RTD_Grille;" & vbCrLf
        Command &= vbTab & "DELETE FROM RTD_Config;" & vbCrLf
        Command &= vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Majoration;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Prix;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Tarif;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Tva;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_CptAffect;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Compte;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_ExploitSelf;" & vbCrLf
        Command &= vbTab & "DELETE FROM RSV_Config;" & vbCrLf
        Command &= vbTab & "DELETE FROM ZZZ_CodageCarte;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_EtabConfig;" & vbCrLf
        ' TSF_Etab is emptied before TSF_EtabInfos, which it references through etabinfos_id.
        Command &= vbTab & "DELETE FROM TSF_Etab;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_EtabInfos;" & vbCrLf
        Command &= vbCrLf
        Command &= vbTab & "DELETE FROM TSC_Periode;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_AnneeCivile;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Vacances;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSC_AnneeSco;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_UsersInGroupe;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_User;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_DroitGroupe;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_GroupeUser;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Regime;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Niveau;" & vbCrLf
        Command &= vbTab & "DELETE FROM TSF_Appli;" & vbCrLf
        Command &= vbTab & "DELETE FROM ZZZ_ServeurValeur;" & vbCrLf
        Command &= vbTab & "DELETE FROM ZZZ_ServeurId;" & vbCrLf
        Command &= vbTab & "DELETE FROM ZZZ_Passerelle;" & vbCrLf
        Command &= vbTab & "DELETE FROM ZZZ_Parametre;" & vbCrLf
        ' ZZZ_Config and ZZZ_Parametre are emptied as well. This includes the VersionBDD row that
        ' this method updates at its end, so a later upgrade check would find no version row after
        ' the function runs.
        Command &= vbTab & "DELETE FROM ZZZ_Config;" & vbCrLf
        Command &= vbTab & "DELETE FROM ZZZ_CarteSpecial;" & vbCrLf
        Command &= vbCrLf
        Command &= vbTab & "RETURN;" & vbCrLf
        Command &= vbCrLf
        Command &= "END;$BODY$" & vbCrLf
        Command &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        If Not BDD.ExecuteCommand(Command, False) Then Return False

        '--------------------------- REAUTALISATION DES FONCTIONS --------------------------------------------------
        Command = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
        Command &= "$BODY$DECLARE" & vbCrLf
        Command &= "Connect ALIAS FOR $1;" & vbCrLf
        Command &= "DateJour ALIAS FOR $2;" & vbCrLf
        Command &= "AppliUsed ALIAS FOR $3;" & vbCrLf
        Command &= "CptAffectUsed ALIAS FOR $4;" & vbCrLf
        Command &= "AvecAide ALIAS FOR $5;" & vbCrLf
        Command &= "BEGIN" & vbCrLf
        Command &= "-- Récupération des données de la compta + configuration aide" & vbCrLf
        ' INSERT ... SELECT * with no column list maps fields by position. The local table's
        ' column order must therefore match the order of the AS list below.
        Command &= "INSERT INTO AID_Source" & vbCrLf
        Command &= "SELECT *" & vbCrLf
        Command &= "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
        ' dblink returns an untyped record set, so the AS clause must declare each returned
        ' column's name and type. It must match the count and order of what the remote SELECT
        ' returns, or the call fails.
        Command &= "AS Table1(" & vbCrLf
        Command &= "  source_id numeric," & vbCrLf
        Command &= "  source_lib varchar(50)," & vbCrLf
        Command &= "  compte_id numeric" & vbCrLf
        Command &= ");" & vbCrLf

        Command &= "INSERT INTO AID_Aide" & vbCrLf
        Command &= "SELECT *" & vbCrLf
        Command &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
        Command &= "AS Table1(" & vbCrLf
        Command &= "  aide_id numeric," & vbCrLf
        Command &= "  source_id numeric," & vbCrLf
        Command &= "  aide_usage int2," & vbCrLf
        Command &= "  aide_mnt_aide int2" & vbCrLf
        Command &= ");" & vbCrLf

        Command &= "INSERT INTO AID_HoteAide" & vbCrLf
        Command &= "SELECT *" & vbCrLf
        Command &= "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
        Command &= vbTab & "FROM AID_HoteAide" & vbCrLf
        ' Inside the function body, each doubled quote becomes one quote in the text sent to the
        ' remote server. For a DateJour value D, the remote query therefore reads
        ' HoteAide_Date_Fin >= 'D'. Rows with no end date are also kept.
        Command &= vbTab & "WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
        ' The text returned by get_importwhere is spliced in as a further condition at run time.
        ' The remote query is only as valid as that returned fragment.
        Command &= "   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Command &= "AS Table1(" & vbCrLf
        Command &= "  hote_id numeric," & vbCrLf
        Command &= "  aide_id numeric," & vbCrLf
        Command &= "  hoteaide_montant_max int2," & vbCrLf
        Command &= "  hoteaide_date_debut date," & vbCrLf
        Command &= "  hoteaide_date_fin date," & vbCrLf
        Command &= "  hoteaide_nb_repas_seuil int2" & vbCrLf
        Command &= ");" & vbCrLf

        Command &= "INSERT INTO TSC_Bfm" & vbCrLf
        Command &= "SELECT *" & vbCrLf
        ' bfm_date is not copied from the remote row. Every imported Bfm row gets DateJour cast to
        ' date instead.
        Command &= "FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')" & vbCrLf
        Command &= "AS Table1(" & vbCrLf
        Command &= "  bfm_id numeric," & vbCrLf
        Command &= "  etab_id numeric," & vbCrLf
        Command &= "  bfm_num numeric," & vbCrLf
        Command &= "  bfm_titre varchar(50)," & vbCrLf
        Command &= "  bfm_date date," & vbCrLf
        Command &= "  bfm_user varchar(20)" & vbCrLf
        Command &= ");" & vbCrLf

        Command &= "INSERT INTO TSC_Fqe" & vbCrLf
        Command &= "SELECT *" & vbCrLf
        Command &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
        Command &= "AS Table1(" & vbCrLf
        Command &= "  fqe_id numeric," & vbCrLf
        Command &= "  etab_id numeric," & vbCrLf
        Command &= "  fqe_num numeric," & vbCrLf
        Command &= "  fqe_titre varchar(50)," & vbCrLf
        Command &= "  fqe_date date," & vbCrLf
        Command &= "  fqe_user varchar(20)" & vbCrLf
        Command &= ");" & vbCrLf

        Command &= "INSERT INTO TSC_Facture" & vbCrLf
        Command &= "SELECT *" & vbCrLf
        Command &= "FROM dblink(Connect, 'SELECT TSC_Facture.*" & vbCrLf
        Command &= "  FROM TSC_Facture " & vbCrLf
        ' Invoices have no fixed filter of their own here. The whole WHERE clause comes from
        ' get_importwhere for 'TSC_Facture'.
        Command &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Command &= "AS Table1(" & vbCrLf
        Command &= "  facture_id numeric," & vbCrLf
        Command &= "  hote_id numeric," & vbCrLf
        Command &= "  facture_num_fact varchar(10)," & vbCrLf
        Command &= "  facture_mnt_fact int4," & vbCrLf
        Command &= "  facture_date_heure timestamp," & vbCrLf
        Command &= "  facture_date_limite date," & vbCrLf
        Command &= "  facture_mnt_regle int4," & vbCrLf
        Command &= "  facture_facture bool," & vbCrLf
        Command &= "  facture_creance bool" & vbCrLf
        Command &= ");" & vbCrLf

        ' TSC_Journal is imported with the same get_importwhere pattern. The 28 declared columns
        ' must follow the remote TSC_Journal column order.
        Command &= "INSERT INTO TSC_Journal" & vbCrLf
        Command &= "SELECT *" & vbCrLf
        Command &= "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
        Command &= "  FROM TSC_Journal " & vbCrLf
        Command &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Command &= "AS Table1(" & vbCrLf
        Command &= "  journal_id numeric," & vbCrLf
        Command &= "  hote_id numeric," & vbCrLf
        Command &= "  journal_piece numeric," & vbCrLf
        Command &= "  journal_num_tarif int4," & vbCrLf
        Command &= "  journal_lib_tarif varchar(50)," & vbCrLf
        Command &= "  journal_usage int2," & vbCrLf
        Command &= "  journal_mnt_credit int4," & vbCrLf
        Command &= "  journal_taux_tva int4," & vbCrLf
        Command &= "  journal_solde_avant int4," & vbCrLf
        Command &= "  journal_mode int2," & vbCrLf
        Command &= "  journal_anomalie int8," & vbCrLf
        Command &= "  journal_acte int4," & vbCrLf
        Command &= "  journal_detail varchar(50)," & vbCrLf
        Command &= "  journal_mnt_debit int4," & vbCrLf
        Command &= "  journal_date_heure timestamp," & vbCrLf
        Command &= "  journal_date_heure_action timestamp," & vbCrLf
        Command &= "  compte_id numeric," & vbCrLf
        Command &= "  journal_local bool," & vbCrLf
        Command &= "  journal_num_serie numeric," & vbCrLf
        Command &= "  aide_id numeric," & vbCrLf
        Command &= "  jet_id numeric," & vbCrLf
        Command &= "  fqe_id numeric," & vbCrLf
        Command &= "  bfm_id numeric," & vbCrLf
        Command &= "  regime_id numeric," & vbCrLf
        Command &= "  journal_passage_ok bool," & vbCrLf
        Command &= "  journal_user varchar(20)," & vbCrLf
        Command &= "  journal_majoration int2," & vbCrLf
        Command &= "  caution_id numeric" & vbCrLf
        Command &= ");" & vbCrLf

        Command &= "RETURN;" & vbCrLf
        Command &= "END;$BODY$" & vbCrLf
        Command &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' The function is assigned to the postgres role. The statement fails if that role does not
        ' exist on the server.
        Command &= "ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;" & vbCrLf
        If Not BDD.ExecuteCommand(Command, False) Then Return False

        'Fonction importtables5
        Command = " CREATE OR REPLACE FUNCTION importtables5(character varying, character varying, character varying, character varying, character varying) RETURNS void AS " & vbCrLf
        Command &= " $BODY$DECLARE" & vbCrLf
        Command &= " Connect ALIAS FOR $1;" & vbCrLf
        Command &= " DateJour ALIAS FOR $2;" & vbCrLf
        Command &= " AppliUsed ALIAS FOR $3;" & vbCrLf
        Command &= " CptAffectUsed ALIAS FOR $4;" & vbCrLf
        Command &= " AvecAide ALIAS FOR $5;" & vbCrLf
        Command &= " BEGIN " & vbCrLf
        Command &= " -- Récupération des données Resto + Reserv" & vbCrLf
        ' Rights, grids and regime links are copied whole with no filter. Only the host-level
        ' links in TSF_HoteDroitResto pass through get_importwhere.
        Command &= " INSERT INTO TSF_DroitResto" & vbCrLf
        Command &= " SELECT *" & vbCrLf
        Command &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto')" & vbCrLf
        Command &= " AS Table1(" & vbCrLf
        Command &= " droitresto_id numeric," & vbCrLf
        Command &= " appli_id numeric," & vbCrLf
        Command &= " droitresto_elecom int2," & vbCrLf
        Command &= " droitresto_en_service bool," & vbCrLf
        Command &= " droitresto_borne int2," & vbCrLf
        Command &= " droitresto_note varchar(50)," & vbCrLf
        Command &= " droitresto_lib varchar(50)" & vbCrLf
        Command &= " );" & vbCrLf
        Command &= " INSERT INTO TSF_DroitRestoGrille" & vbCrLf
        Command &= " SELECT *" & vbCrLf
        Command &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille')" & vbCrLf
        Command &= " AS Table1(" & vbCrLf
        Command &= " droitrestogrille_id numeric," & vbCrLf
        Command &= " droitresto_id numeric," & vbCrLf
        Command &= " droitrestogrille_semaine int2," & vbCrLf
        Command &= " droitrestogrille_usage int2," & vbCrLf
        ' Each weekday grid column is a fixed-width char(168) on both sides, so its values are
        ' padded to that length.
        Command &= " droitrestogrille_lun char(168)," & vbCrLf
        Command &= " droitrestogrille_mar char(168)," & vbCrLf
        Command &= " droitrestogrille_mer char(168)," & vbCrLf
        Command &= " droitrestogrille_jeu char(168)," & vbCrLf
        Command &= " droitrestogrille_ven char(168)," & vbCrLf
        Command &= " droitrestogrille_sam char(168)," & vbCrLf
        Command &= " droitrestogrille_dim char(168)" & vbCrLf
        Command &= " );" & vbCrLf
        Command &= " INSERT INTO TSF_HoteDroitResto" & vbCrLf
        Command &= " SELECT *" & vbCrLf
        Command &= " FROM dblink(Connect, 'SELECT TSF_HoteDroitResto.*" & vbCrLf
        Command &= "  FROM TSF_HoteDroitResto" & vbCrLf
        Command &= "  WHERE ' || get_importwhere(DateJour, 'TSF_HoteDroitResto', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Command &= " AS Table1(" & vbCrLf
        Command &= " droitresto_id numeric," & vbCrLf
        Command &= " hote_id numeric" & vbCrLf
        Command &= " );" & vbCrLf
        Command &= " INSERT INTO TSF_RegimeDroitResto" & vbCrLf
        Command &= " SELECT *" & vbCrLf
        Command &= " FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto')" & vbCrLf
        Command &= " AS Table1(" & vbCrLf
        Command &= " regime_id numeric," & vbCrLf
        Command &= " droitresto_id numeric" & vbCrLf
        Command &= " );" & vbCrLf
        Command &= " INSERT INTO TSC_JournalResto" & vbCrLf
        Command &= " SELECT *" & vbCrLf
        Command &= " FROM dblink(Connect, 'SELECT TSC_JournalResto.* " & vbCrLf
        Command &= "   FROM TSC_JournalResto" & vbCrLf
        ' Resto journal lines are filtered through their parent TSC_Journal row, using the
        ' TSC_Journal condition. This selects only lines whose journal meets the same filter used
        ' for TSC_Journal in importtables4.
        Command &= "     INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
        Command &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Command &= " AS Table1(" & vbCrLf
        Command &= " journalresto_id numeric," & vbCrLf
        Command &= " journal_id numeric," & vbCrLf
        Command &= " journalresto_borne int2," & vbCrLf
        Command &= " journalresto_tag varchar(50)," & vbCrLf
        Command &= " journalresto_cft_service int2," & vbCrLf
        Command &= " journalresto_cft_ticket int2," & vbCrLf
        Command &= " journalresto_cft_plateau bool," & vbCrLf
        ' These are the three columns added to tsc_journalresto earlier in this method. Because
        ' the remote query selects TSC_JournalResto.*, the remote table must already have them
        ' too.
        Command &= " journalresto_lib_tarif varchar(50)," & vbCrLf
        Command &= " journalresto_mnt_tarif int4," & vbCrLf
        Command &= " facture_id numeric" & vbCrLf
        Command &= " );" & vbCrLf
        Command &= " INSERT INTO RSV_Reserv" & vbCrLf
        Command &= " SELECT *" & vbCrLf
        Command &= " FROM dblink(Connect, 'SELECT * FROM RSV_Reserv')" & vbCrLf
        Command &= " AS Table1(" & vbCrLf
        Command &= " reserv_id numeric," & vbCrLf
        Command &= " reserv_borne_reserv int2," & vbCrLf
        Command &= " reserv_elecom int2," & vbCrLf
        Command &= " reserv_borne_self int2," & vbCrLf
        Command &= " reserv_debut time," & vbCrLf
        Command &= " reserv_fin time," & vbCrLf
        Command &= " reserv_usage int2," & vbCrLf
        Command &= " reserv_pour int2," & vbCrLf
        Command &= " reserv_lib varchar(50)," & vbCrLf
        Command &= " appli_id numeric," & vbCrLf
        Command &= " reserv_jour_reserv int2" & vbCrLf
        Command &= " );" & vbCrLf
        Command &= " INSERT INTO RSV_Passage" & vbCrLf
        Command &= " SELECT *" & vbCrLf
        Command &= " FROM dblink(Connect, 'SELECT RSV_Passage.* " & vbCrLf
        Command &= " FROM RSV_Passage" & vbCrLf
        ' Only remote passages flagged Passage_Ok whose Passage_Reserv_Pour falls on or after
        ' DateJour are imported, and they must also meet the get_importwhere condition.
        Command &= " WHERE RSV_Passage.Passage_Ok" & vbCrLf
        Command &= " AND RSV_Passage.Passage_Reserv_Pour >= ''' || DateJour || '''" & vbCrLf
        Command &= " AND ' || get_importwhere(DateJour, 'RSV_Passage', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        Command &= " AS Table1(" & vbCrLf
        Command &= " passage_id numeric," & vbCrLf
        Command &= " hote_id numeric," & vbCrLf
        Command &= " passage_usage int2," & vbCrLf
        Command &= " passage_reserv_manuel bool," & vbCrLf
        Command &= " passage_reserv_le timestamp," & vbCrLf
        Command &= " passage_reserv_pour date," & vbCrLf
        Command &= " passage_borne_self int2," & vbCrLf
        Command &= " passage_borne_reserv int2," & vbCrLf
        Command &= " appli_id numeric," & vbCrLf
        Command &= " passage_local bool," & vbCrLf
        Command &= " passage_num_serie numeric," & vbCrLf
        Command &= " passage_ok bool, " & vbCrLf
        Command &= " passage_anomalie int8" & vbCrLf
        Command &= " );" & vbCrLf
        ' TSF_Preparation is copied whole. Its three columns must match the remote table in order.
        Command &= " INSERT INTO TSF_Preparation" & vbCrLf
        Command &= " SELECT *" & vbCrLf
        Command &= " FROM dblink(Connect, 'SELECT * FROM TSF_Preparation')" & vbCrLf
        Command &= " AS Table1(" & vbCrLf
        Command &= " preparation_id numeric," & vbCrLf
        Command &= " preparation_date timestamp," & vbCrLf
        Command &= " preparation_reception timestamp" & vbCrLf
        Command &= " );" & vbCrLf
        Command &= " RETURN;" & vbCrLf
        Command &= " END;$BODY$" & vbCrLf
        Command &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Command &= " ALTER FUNCTION importtables5(character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
        If Not BDD.ExecuteCommand(Command, False) Then Return False

        'CREATE FUNCTION getvalidepwd
        Command &= " CREATE OR REPLACE FUNCTION getvalidepwd()"
        Command &= " RETURNS character varying AS" & vbCrLf
        Command &= "   $BODY$DECLARE" & vbCrLf
        Command &= "   iNumAleatoire integer;" & vbCrLf
        Command &= "   sPassWord varchar := '';" & vbCrLf
        Command &= "   Result varchar;" & vbCrLf
        Command &= "   i integer;" & vbCrLf
        Command &= "   sChar Char;" & vbCrLf
        Command &= "   sChaine VarChar := 'abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ';" & vbCrLf
        Command &= " BEGIN " & vbCrLf
        Command &= "  -- Fonction qui renvoi un mot de passe non répertorié dans la base sur 8 caractères" & vbCrLf
        Command &= " LOOP" & vbCrLf
        ' Each of the 8 passes appends one character chosen at random.
        Command &= "   FOR i IN 1..8 LOOP" & vbCrLf
        Command &= "       -- Nombre aléatoire sur la position du caractère" & vbCrLf
        ' random() lies in [0,1), so the position falls between 1 and 62, a valid index for
        ' Substring. For example, random() = 0.5 gives trunc(31) = 31, plus 1 = 32.
        Command &= "       SELECT 1 + trunc(random() * length(sChaine)) into iNumAleatoire;" & vbCrLf
        Command &= "       SELECT Substring(sChaine, iNumAleatoire, 1) into sChar;" & vbCrLf
        Command &= "       sPassWord := sPassWord || sChar;" & vbCrLf
        Command &= "   END LOOP;" & vbCrLf
        Command &= " --Test si le mot de passe n'est pas déjà attribué" & vbCrLf
        ' When no TSF_Hote row matches, SELECT INTO leaves Result NULL, which ends the outer loop.
        Command &= " SELECT Hote_Pwd INTO Result FROM TSF_Hote WHERE Hote_Pwd = quote_ident(sPassWord);" & vbCrLf
        Command &= " --Sortie si mot de passe non attribué" & vbCrLf
        Command &= " EXIT WHEN Result IS NULL;" & vbCrLf
        Command &= " END LOOP;" & vbCrLf
        Command &= "   RETURN sPassWord;" & vbCrLf
        Command &= " END;$BODY$" & vbCrLf
        Command &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Command &= " ALTER FUNCTION getvalidepwd() OWNER TO postgres;" & vbCrLf
        ' This batch is sent through ExecuteUpdate rather than ExecuteCommand, and a False result
        ' ends the upgrade like the other steps.
        If Not BDD.ExecuteUpdate(Command, False) Then Return False

        'Mise a jour Vue ConfizenExport ---------------------------------------------------------------------------
        Command = " DROP VIEW hoteexport;" & vbCrLf
        Command &= " CREATE OR REPLACE VIEW hoteexport AS "
        ' The host key is exposed as hoteexport_id. The remaining host and hoteinfos columns keep
        ' their table names.
        Command &= " SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom,"
        Command &= "   tsf_hote.hote_elepre, tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_mode, "
        Command &= "   tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, "
        Command &= "   tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie,"
        Command &= "   tsf_hote.hote_carte_expiration, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur,"
        Command &= "   tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2,"
        Command &= "   tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno,"
        Command &= "   tsf_hoteinfos.hoteinfos_ine, tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web,"
        Command &= "   tsf_hoteinfos.hoteinfos_identifiant, tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm,"
        Command &= "    tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, tsf_hoteinfos.hoteinfos_corres_fin,"
        Command &= "    tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, tsf_hoteinfos.hoteinfos_lastmodif,"
        Command &= "    tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, tsf_hoteinfos.hoteinfos_bookmark3,"
        Command &= "    tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis,"
        Command &= "    tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erenom_bis, tsf_hoteinfos.hoteinfos_erepre_bis,"
        Command &= "    tsf_hoteinfos.hoteinfos_ereadr1_bis, tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis,"
        Command &= "    tsf_hoteinfos.hoteinfos_erelcom_bis, tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis," & vbCrLf
        ' Each of the three scalar subqueries gives one text value per host, built as number, ' -
        ' ', label. For example, tarif number 4 with label X gives '4 - X'. The value is NULL when
        ' no tarif matches, and the query errors when more than one matches.
        Command &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Command &= "       FROM tsc_tarif" & vbCrLf
        Command &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        ' This subquery is restricted to appli_id 1 and is exposed as tarif_lib_self.
        Command &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self," & vbCrLf
        Command &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Command &= "       FROM tsc_tarif" & vbCrLf
        Command &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        ' Same construction with appli_id 3, exposed as tarif_lib_cafet.
        Command &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet," & vbCrLf
        Command &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Command &= "       FROM tsc_tarif" & vbCrLf
        Command &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        ' Same construction with appli_id 8, exposed as tarif_lib_photocop.
        Command &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop," & vbCrLf
        Command &= "   tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, "
        Command &= "   tsf_division.division_divcod, tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, "
        Command &= "   tsf_niveau.niveau_lib, tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, "
        Command &= "   tsf_etabinfos.etabinfos_id, tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, "
        Command &= "   tsf_etabinfos.etabinfos_ville, tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab,"
        Command &= "   tsf_etabinfos.etabinfos_academie, tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone,"
        Command &= "   tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction,"
        Command &= "   tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, tsf_etabinfos.etabinfos_nom_direction,"
        Command &= "   tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, tsf_etabinfos.etabinfos_code_pays,"
        Command &= "   tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur" & vbCrLf
        ' Every join is a LEFT JOIN, so each tsf_hote row appears once even when its infos,
        ' regime, division, niveau or etab is missing. The columns from the missing table come
        ' back NULL.
        Command &= " FROM tsf_hote" & vbCrLf
        Command &= "   LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id" & vbCrLf
        Command &= "   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" & vbCrLf
        Command &= "   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id" & vbCrLf
        ' Niveau is reached through the host's division, not the host itself. A host with no
        ' division therefore also gets NULL niveau columns.
        Command &= "   LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id" & vbCrLf
        Command &= "   LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" & vbCrLf
        Command &= "   LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id;" & vbCrLf
        ' Gives the rebuilt view the same postgres owner as the functions above.
        Command &= " ALTER TABLE hoteexport OWNER TO postgres;" & vbCrLf
        If Not BDD.ExecuteUpdate(Command, False) Then Return False

        '---------------------------------------------------------------------------------------------
        'MAJ VersionBDD
        Command = "UPDATE ZZZ_Parametre "
        Command &= " SET "
        Command &= vbTab & "Parametre_Valeur = '32' "
        Command &= "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(Command, False) Then Return False

        ' Nothing above becomes permanent until this commit succeeds.
        If Not BDD.CommitTransaction Then Return False
        ' The shared connection is closed even on success. A caller running several upgrades
        ' reopens it through BDD.Open at the start of the next one.
        If Not BDD.Close Then Return False
        ' True here means every step, the commit and the close all succeeded.
        Return True
    End Function
#End Region

End Class
