' Upgrades a PostgreSQL database to schema version 42 in one shared method. It opens the
' connection through BDD and begins a transaction. It then sends a fixed sequence of SQL batches,
' each built by string concatenation and passed to one of BDD's Execute methods. The batches
' rename and widen division columns, redefine the PL/pgSQL functions that copy rows from a remote
' base through dblink, rebuild four views, add TVA and jet columns, seed a TVA row and create a
' kiosk transaction table. The first call that reports failure makes the method return False, and
' every later step is skipped, including the commit and close. Order matters wherever a later
' statement reads a column or row created by an earlier one, and the version marker is written
' only after all other steps have succeeded.
Imports System.Data.OleDb
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Ressources
Imports VELRELIA.DateTime
Imports VELRELIA.Validation
Imports VELRELIA.Message
Imports VELRELIA.DataClass

Partial Public Class DataBase

#Region "Mise à jour"

    ''' <summary>
    ''' Returns True only when every batch, the call to Journal.MajJournalClasse4CJ, the commit and
    ''' the close have all reported success. Any False result leaves the remaining statements
    ''' unsent, and this method never calls CommitTransaction or Close in that case.
    ''' </summary>
    Private Shared Function UpgradeV42() As Boolean

        ' Nothing is attempted when the connection cannot be opened; the method returns False
        ' before any transaction exists.
        If Not BDD.Open() Then Return False

        ' The transaction is begun once, before the first statement. Every batch below is issued
        ' inside it, up to the single CommitTransaction near the end.
        If Not BDD.BeginTransaction(False) Then Return False

        ' Reused for every batch. Each block starts with "Sql =" rather than "&=" so that
        ' statements already executed are not sent again; turning that first assignment into an
        ' append would replay the previous batch.
        Dim Sql As String

        ' Modif requete 2127
        Sql = "ALTER TABLE TSC_Journal RENAME COLUMN division_lib TO division_divcod;" & vbNewLine
        ' The same column is renamed in three tables so that later SQL in this upgrade can refer
        ' to division_divcod everywhere. This includes the journal update function and the dblink
        ' column list of importtables4.
        Sql &= "ALTER TABLE ELRETRA_Creance RENAME COLUMN division_lib TO division_divcod;" & vbNewLine
        Sql &= "ALTER TABLE ELRETRA_SousCreance RENAME COLUMN division_lib TO division_divcod;" & vbNewLine
        ' The TYPE changes use the new column name, so they must stay after the three RENAME
        ' statements in the same batch. Otherwise the old name would no longer match.
        Sql &= "ALTER TABLE TSC_Journal ALTER division_divcod TYPE character varying(50);" & vbNewLine
        Sql &= "ALTER TABLE ELRETRA_Creance ALTER division_divcod TYPE character varying(50);" & vbNewLine
        Sql &= "ALTER TABLE ELRETRA_SousCreance ALTER division_divcod TYPE character varying(50);" & vbNewLine
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Modif requete 2127
        Sql = " CREATE OR REPLACE FUNCTION  division_dans_journal(journal_id numeric) RETURNS void AS " & vbNewLine
        ' Defines a function that copies, onto one TSC_Journal row, the division_divcod of the
        ' division linked to that row's host. The division is found by going from
        ' TSC_Journal.Hote_Id to TSF_Hote and then to TSF_Division. Dollar quoting ($BODY$) lets
        ' the body hold single quotes without doubling them.
        Sql &= "  $BODY$ " & vbNewLine
        Sql &= " BEGIN " & vbNewLine
        Sql &= "     UPDATE TSC_Journal " & vbNewLine
        Sql &= "     SET " & vbNewLine
        Sql &= "         division_divcod = (SELECT TSF_Division.division_divcod " & vbNewLine
        Sql &= "                            FROM TSF_Division " & vbNewLine
        Sql &= "                            INNER JOIN TSF_Hote ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & vbNewLine
        Sql &= "                            WHERE TSC_Journal.Hote_Id = TSF_Hote.Hote_Id) " & vbNewLine
        ' $1 is the journal_id argument, so at most the row with that id is touched. A row whose
        ' Hote_Id is null is left unchanged. A host with no matching division makes the subquery
        ' yield null, and division_divcod is then set to null.
        Sql &= "     WHERE TSC_Journal.Hote_Id IS NOT NULL AND TSC_Journal.Journal_Id = $1; " & vbNewLine
        Sql &= " END ; " & vbNewLine
        Sql &= "  $BODY$ " & vbNewLine
        Sql &= "  LANGUAGE 'plpgsql' ; " & vbNewLine
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Fonction importtables4 : Modif requete 1993.
        Sql = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") RETURNS void AS" & vbNewLine
        ' importtables4 takes five varchar arguments, named through ALIAS. It fills local tables
        ' by running queries on the remote base reached through the connection string Connect.
        ' dblink returns untyped records, so each call is followed by an AS column list. That list
        ' is positional and must match the remote result column for column; a column added to a
        ' source table needs the list here updated as well.
        Sql &= "$BODY$DECLARE" & vbNewLine
        Sql &= "Connect ALIAS FOR $1;" & vbNewLine
        Sql &= "DateJour ALIAS FOR $2;" & vbNewLine
        Sql &= "AppliUsed ALIAS FOR $3;" & vbNewLine
        Sql &= "CptAffectUsed ALIAS FOR $4;" & vbNewLine
        Sql &= "AvecAide ALIAS FOR $5;" & vbNewLine
        Sql &= "BEGIN" & vbNewLine
        Sql &= "-- Récupération des données de la compta + configuration aide" & vbNewLine
        Sql &= "INSERT INTO AID_Source" & vbNewLine
        Sql &= "SELECT *" & vbNewLine
        Sql &= "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbNewLine
        Sql &= "AS Table1(" & vbNewLine
        Sql &= "  source_id numeric," & vbNewLine
        Sql &= "  source_lib varchar(50)," & vbNewLine
        Sql &= "  compte_id numeric" & vbNewLine
        Sql &= ");" & vbNewLine
        Sql &= "INSERT INTO AID_Aide" & vbNewLine
        Sql &= "SELECT *" & vbNewLine
        Sql &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbNewLine
        Sql &= "AS Table1(" & vbNewLine
        Sql &= "  aide_id numeric," & vbNewLine
        Sql &= "  source_id numeric," & vbNewLine
        Sql &= "  aide_usage int2," & vbNewLine
        Sql &= "  aide_mnt_aide int2" & vbNewLine
        Sql &= ");" & vbNewLine
        Sql &= "INSERT INTO AID_HoteAide" & vbNewLine
        Sql &= "SELECT *" & vbNewLine
        Sql &= "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbNewLine
        Sql &= vbTab & "FROM AID_HoteAide" & vbNewLine
        ' Inside the quoted remote query, '' is an escaped quote. So ''' closes the literal with a
        ' quote, and the DateJour value is concatenated in, wrapped in quotes on the remote side.
        ' Rows are kept when their end date is on or after DateJour or when they have no end date.
        Sql &= vbTab & "WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbNewLine
        ' The text returned by get_importwhere is spliced in as raw SQL. It therefore has to form
        ' a valid boolean condition for the table named in its second argument, or the remote
        ' query fails and the whole import function raises an error.
        Sql &= "   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= "AS Table1(" & vbNewLine
        Sql &= "  hote_id numeric," & vbNewLine
        Sql &= "  aide_id numeric," & vbNewLine
        Sql &= "  hoteaide_montant_max int2," & vbNewLine
        Sql &= "  hoteaide_date_debut date," & vbNewLine
        Sql &= "  hoteaide_date_fin date," & vbNewLine
        Sql &= "  hoteaide_nb_repas_seuil int2" & vbNewLine
        Sql &= ");" & vbNewLine
        Sql &= "INSERT INTO TSC_Bfm" & vbNewLine
        Sql &= "SELECT *" & vbNewLine
        ' The remote bfm_date is not copied. The query projects DateJour cast to date in its
        ' place, so every imported TSC_Bfm row carries the import day as its date.
        Sql &= "FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')" & vbNewLine
        Sql &= "AS Table1(" & vbNewLine
        Sql &= "  bfm_id numeric," & vbNewLine
        Sql &= "  etab_id numeric," & vbNewLine
        Sql &= "  bfm_num numeric," & vbNewLine
        Sql &= "  bfm_titre varchar(50)," & vbNewLine
        Sql &= "  bfm_date date," & vbNewLine
        Sql &= "  bfm_user varchar(20)" & vbNewLine
        Sql &= ");" & vbNewLine
        Sql &= "INSERT INTO TSC_Fqe" & vbNewLine
        Sql &= "SELECT *" & vbNewLine
        Sql &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbNewLine
        Sql &= "AS Table1(" & vbNewLine
        Sql &= "  fqe_id numeric," & vbNewLine
        Sql &= "  etab_id numeric," & vbNewLine
        Sql &= "  fqe_num numeric," & vbNewLine
        Sql &= "  fqe_titre varchar(50)," & vbNewLine
        Sql &= "  fqe_date date," & vbNewLine
        Sql &= "  fqe_user varchar(20)" & vbNewLine
        Sql &= ");" & vbNewLine
        Sql &= "INSERT INTO TSC_Facture" & vbNewLine
        Sql &= "SELECT *" & vbNewLine
        Sql &= "FROM dblink(Connect, 'SELECT TSC_Facture.*" & vbNewLine
        Sql &= "  FROM TSC_Facture " & vbNewLine
        ' Invoices and journal lines carry no date filter of their own here; which rows come
        ' across depends entirely on the condition produced by get_importwhere.
        Sql &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= "AS Table1(" & vbNewLine
        Sql &= "  facture_id numeric," & vbNewLine
        Sql &= "  hote_id numeric," & vbNewLine
        Sql &= "  facture_num_fact varchar(10)," & vbNewLine
        Sql &= "  facture_mnt_fact int4," & vbNewLine
        Sql &= "  facture_date_heure timestamp," & vbNewLine
        Sql &= "  facture_date_limite date," & vbNewLine
        Sql &= "  facture_mnt_regle int4," & vbNewLine
        Sql &= "  facture_facture bool," & vbNewLine
        Sql &= "  facture_creance bool," & vbNewLine
        Sql &= "  facture_date_debut date," & vbNewLine
        Sql &= "  facture_date_fin date," & vbNewLine
        Sql &= "  facture_tva int4," & vbNewLine
        Sql &= "  facture_titre varchar(50)" & vbNewLine
        Sql &= ");" & vbNewLine
        Sql &= "INSERT INTO TSC_Journal" & vbNewLine
        Sql &= "SELECT *" & vbNewLine
        Sql &= "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbNewLine
        Sql &= "  FROM TSC_Journal " & vbNewLine
        Sql &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= "AS Table1(" & vbNewLine
        Sql &= "  journal_id numeric," & vbNewLine
        Sql &= "  hote_id numeric," & vbNewLine
        Sql &= "  journal_piece numeric," & vbNewLine
        Sql &= "  journal_num_tarif int4," & vbNewLine
        Sql &= "  journal_lib_tarif varchar(50)," & vbNewLine
        Sql &= "  journal_usage int2," & vbNewLine
        Sql &= "  journal_mnt_credit int4," & vbNewLine
        Sql &= "  journal_taux_tva int4," & vbNewLine
        Sql &= "  journal_solde_avant int4," & vbNewLine
        Sql &= "  journal_mode int2," & vbNewLine
        Sql &= "  journal_anomalie int8," & vbNewLine
        Sql &= "  journal_acte int4," & vbNewLine
        Sql &= "  journal_detail varchar(50)," & vbNewLine
        Sql &= "  journal_mnt_debit int4," & vbNewLine
        Sql &= "  journal_date_heure timestamp," & vbNewLine
        Sql &= "  journal_date_heure_action timestamp," & vbNewLine
        Sql &= "  compte_id numeric," & vbNewLine
        Sql &= "  journal_local bool," & vbNewLine
        Sql &= "  journal_num_serie numeric," & vbNewLine
        Sql &= "  aide_id numeric," & vbNewLine
        Sql &= "  jet_id numeric," & vbNewLine
        Sql &= "  fqe_id numeric," & vbNewLine
        Sql &= "  bfm_id numeric," & vbNewLine
        Sql &= "  regime_id numeric," & vbNewLine
        Sql &= "  journal_passage_ok bool," & vbNewLine
        Sql &= "  journal_user varchar(20)," & vbNewLine
        Sql &= "  journal_majoration int2," & vbNewLine
        Sql &= "  caution_id numeric," & vbNewLine
        ' Named division_divcod to match the column renamed at the start of this upgrade. Because
        ' both the remote SELECT TSC_Journal.* and the local INSERT ... SELECT * are positional,
        ' local and remote TSC_Journal must have their columns in this same order.
        Sql &= "  division_divcod varchar(20)" & vbNewLine
        Sql &= ");" & vbNewLine
        Sql &= "RETURN;" & vbNewLine
        Sql &= "END;$BODY$" & vbNewLine
        Sql &= "LANGUAGE 'plpgsql' VOLATILE;" & vbNewLine
        Sql &= "ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;" & vbNewLine
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Modif requete 5583.
        Sql = " DROP VIEW hotecentrale;" & vbNewLine
        ' CREATE OR REPLACE VIEW cannot drop or reorder existing columns, so the view is dropped
        ' first and then rebuilt with its new column list. DROP VIEW has no IF EXISTS here, so the
        ' batch errors if the view is absent.
        Sql &= " CREATE OR REPLACE VIEW hotecentrale AS "
        Sql &= " SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_carte_codee, tsf_hote.hote_id, "
        Sql &= "   tsf_hote.hote_elecom, tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_mode, tsf_hote.hote_carte_pass, "
        Sql &= "   tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, "
        Sql &= "   tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_divcod, "
        Sql &= "   tsf_etab.etab_id, tsf_etab.etab_nom, tsf_hoteprofil.hoteprofil_reserve, tsf_hoteprofil.hoteprofil_general, "
        Sql &= "   tsf_hoteprofil.hoteprofil_acces, tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_forfait_module, "
        Sql &= "   tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.config_id, tsf_hoteprofil.hoteprofil_photocopie, "
        Sql &= "   tsf_hoteprofil.hoteprofil_photocopie_mntnegatif, tsf_hoteprofil.hoteprofil_photocopie_debut, "
        Sql &= "   tsf_hoteprofil.hoteprofil_photocopie_fin"
        ' Segments without vbNewLine all begin with a space, which keeps keywords such as FROM and
        ' LEFT JOIN separated once the string is concatenated.
        Sql &= " FROM tsf_hote" & vbNewLine
        Sql &= "   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        Sql &= "   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id"
        ' This join is an inner join, unlike the others, so hosts whose etab_id has no matching
        ' TSF_Etab row are left out of the view.
        Sql &= "   JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        Sql &= "   LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id"
        ' The WHERE clause turns the division LEFT JOIN into a filter. It keeps hosts whose
        ' division is not flagged as leaving, and hosts with no division at all. A host whose
        ' division_id points at a missing division row has a null division_sortante and a non-null
        ' division_id, so it is excluded.
        Sql &= " WHERE tsf_division.division_sortante = false OR tsf_hote.division_id IS NULL;" & vbNewLine
        Sql &= " ALTER TABLE hotecentrale OWNER TO postgres;" & vbNewLine
        If Not BDD.ExecuteUpdate(Sql, False) Then Return False

        ' Modif requete 5583.
        Sql = " DROP VIEW hoteself;" & vbNewLine
        ' Rebuilt in the same way as hotecentrale, with the same joins and filter. Its column list
        ' differs: it adds sex, photo and card expiration, and leaves out hote_carte3 and the
        ' photocopy profile fields.
        Sql &= " CREATE OR REPLACE VIEW hoteself AS " & vbNewLine
        Sql &= " SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte_codee, tsf_hote.hote_id, tsf_hote.hote_elecom,"
        Sql &= "   tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_elesexe, tsf_hote.hote_mode, tsf_hote.hote_carte_pass,"
        Sql &= "   tsf_hote.hote_cas_particulier, tsf_hote.hote_photo, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime,"
        Sql &= "   tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_divcod, "
        Sql &= "   tsf_etab.etab_id, tsf_etab.etab_nom,"
        Sql &= "   tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.hoteprofil_forfait_module, tsf_hoteprofil.hoteprofil_reserve, tsf_hote.hote_carte_expiration" & vbNewLine
        Sql &= " FROM tsf_hote" & vbNewLine
        Sql &= " LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" & vbNewLine
        Sql &= " LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id" & vbNewLine
        Sql &= " JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" & vbNewLine
        Sql &= " LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id" & vbNewLine
        Sql &= " WHERE tsf_division.division_sortante = false OR tsf_hote.division_id IS NULL;" & vbNewLine
        Sql &= " ALTER TABLE hoteself OWNER TO postgres;" & vbNewLine
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Update 6221
        Sql = "  UPDATE TSC_HoteRib "
        ' Clears the principal-RIB flag only on rows where HoteRib_Cmc7 is True. Rows where it is
        ' False or null keep their current flag.
        Sql &= " SET "
        Sql &= "   HoteRib_Rib_Principal = False "
        Sql &= " WHERE HoteRib_Cmc7 = True; "
        If Not BDD.ExecuteUpdate(Sql, False) Then Return False

        ' Modif requetes 5388 / 6226
        Sql = "ALTER TABLE tsf_jet ADD COLUMN tarif_mnt int4;" & vbNewLine
        ' tarif_mnt is appended as the last column of tsf_jet. This has to happen before the
        ' cjself view is recreated further down, because CREATE VIEW checks that tsf_jet.tarif_mnt
        ' exists. The new importtables3 also lists tarif_mnt last for TSF_Jet to match this
        ' position.
        Sql &= " ALTER TABLE tsf_jet ALTER COLUMN tarif_mnt SET STORAGE PLAIN;" & vbNewLine
        Sql &= " COMMENT ON COLUMN tsf_jet.tarif_mnt IS 'Montant du tarif de cette CJ';"
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Modif requetes 5388 / 6226
        Sql = "CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" & vbNewLine
        ' importtables3 takes seven varchar arguments. DateDebut and DateFin are used only to
        ' bound TSF_PlanningPresence; every other filter uses DateJour and get_importwhere.
        Sql &= " RETURNS void AS" & vbNewLine
        Sql &= "$BODY$DECLARE" & vbNewLine
        Sql &= " Connect ALIAS FOR $1;" & vbNewLine
        Sql &= " DateJour ALIAS FOR $2;" & vbNewLine
        Sql &= " DateDebut ALIAS FOR $3;" & vbNewLine
        Sql &= " DateFin ALIAS FOR $4;" & vbNewLine
        Sql &= " AppliUsed ALIAS FOR $5;" & vbNewLine
        Sql &= " CptAffectUsed ALIAS FOR $6;" & vbNewLine
        Sql &= " AvecAide ALIAS FOR $7;" & vbNewLine
        Sql &= "BEGIN" & vbNewLine
        Sql &= " -- Récupération des données de configuration hote + carte jetable" & vbNewLine
        Sql &= " INSERT INTO RTD_Config" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        ' RTD_Config, RTD_Grille, TSF_JetDistrib and TSF_Groupe are copied whole, without any
        ' WHERE clause on the remote side.
        Sql &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " config_id numeric," & vbNewLine
        Sql &= " config_message_prof varchar(100)," & vbNewLine
        Sql &= " config_message_tut varchar(100)," & vbNewLine
        Sql &= " config_message_sms varchar(120)" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO RTD_Grille" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " grille_id numeric," & vbNewLine
        Sql &= " grille_lun char(168)," & vbNewLine
        Sql &= " grille_mar char(168)," & vbNewLine
        Sql &= " grille_mer char(168)," & vbNewLine
        Sql &= " grille_jeu char(168)," & vbNewLine
        Sql &= " grille_ven char(168)," & vbNewLine
        Sql &= " grille_sam char(168)," & vbNewLine
        Sql &= " grille_dim char(168)," & vbNewLine
        Sql &= " grille_lib varchar(20)" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_JetDistrib" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " jetdistrib_id numeric," & vbNewLine
        Sql &= " jetdistrib_lib varchar(20)," & vbNewLine
        Sql &= " etab_id numeric" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_Jet" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT * " & vbNewLine
        Sql &= " FROM TSF_Jet" & vbNewLine
        Sql &= " WHERE (TSF_Jet.Jet_Brule IS Null" & vbNewLine
        Sql &= " AND TSF_Jet.Jet_Purge IS Null)')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " jet_id numeric," & vbNewLine
        Sql &= " jetdistrib_id numeric," & vbNewLine
        Sql &= " jet_cj int8," & vbNewLine
        Sql &= " tarif_id numeric," & vbNewLine
        Sql &= " jet_active timestamp," & vbNewLine
        Sql &= " jet_brule timestamp," & vbNewLine
        Sql &= " jet_purge timestamp," & vbNewLine
        Sql &= " jet_utilisateur varchar(80)," & vbNewLine
        Sql &= " jet_memo varchar(250)," & vbNewLine
        ' This column list ends with tarif_mnt because the ALTER TABLE above appended it after
        ' jet_memo. The remote TSF_Jet must have the same layout, since the query uses SELECT *.
        ' Only jets with neither a burn time nor a purge time are imported.
        Sql &= " tarif_mnt int4" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_Division" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT * " & vbNewLine
        Sql &= " FROM TSF_Division" & vbNewLine
        ' Only divisions not flagged as leaving are imported, which matches the filter used by the
        ' hotecentrale and hoteself views.
        Sql &= " WHERE TSF_Division.Division_Sortante = False')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " division_id numeric," & vbNewLine
        Sql &= " etab_id numeric," & vbNewLine
        Sql &= " niveau_id numeric," & vbNewLine
        Sql &= " grille_id numeric," & vbNewLine
        Sql &= " division_divcod varchar(50)," & vbNewLine
        Sql &= " division_lib varchar(20)," & vbNewLine
        Sql &= " division_sortante bool" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_HoteInfos" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbNewLine
        Sql &= " FROM TSF_HoteInfos" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " hoteinfos_id numeric," & vbNewLine
        Sql &= " hoteinfos_tel_dom varchar(20)," & vbNewLine
        Sql &= " hoteinfos_tel_bur varchar(20)," & vbNewLine
        Sql &= " hoteinfos_erenom varchar(30)," & vbNewLine
        Sql &= " hoteinfos_erepre varchar(30)," & vbNewLine
        Sql &= " hoteinfos_ereadr1 varchar(30)," & vbNewLine
        Sql &= " hoteinfos_ereadr2 varchar(30)," & vbNewLine
        Sql &= " hoteinfos_erelcom varchar(30)," & vbNewLine
        Sql &= " hoteinfos_erecld char(6)," & vbNewLine
        Sql &= " hoteinfos_elenoet char(5)," & vbNewLine
        Sql &= " hoteinfos_ereno char(5)," & vbNewLine
        Sql &= " hoteinfos_mail1 varchar(50)," & vbNewLine
        Sql &= " hoteinfos_mail2 varchar(50)," & vbNewLine
        Sql &= " hoteinfos_web varchar(50)," & vbNewLine
        Sql &= " hoteinfos_identifiant varchar(15)," & vbNewLine
        Sql &= " hoteinfos_annexe varchar(20)," & vbNewLine
        Sql &= " hoteinfos_gsm varchar(14)," & vbNewLine
        Sql &= " hoteinfos_gsm_tuteur varchar(15)," & vbNewLine
        Sql &= " hoteinfos_corres_debut date," & vbNewLine
        Sql &= " hoteinfos_corres_fin date," & vbNewLine
        Sql &= " hoteinfos_redoublant bool," & vbNewLine
        Sql &= " hoteinfos_tag1 varchar(50)," & vbNewLine
        Sql &= " hoteinfos_tag2 varchar(50)," & vbNewLine
        Sql &= " hoteinfos_lastmodif date," & vbNewLine
        Sql &= " hoteinfos_bookmark1 bool," & vbNewLine
        Sql &= " hoteinfos_bookmark2 bool," & vbNewLine
        Sql &= " hoteinfos_bookmark3 bool," & vbNewLine
        Sql &= " hoteinfos_creation date," & vbNewLine
        Sql &= " hoteinfos_immatriculation varchar(25)," & vbNewLine
        Sql &= " hoteinfos_tel_dom_bis varchar(20)," & vbNewLine
        Sql &= " hoteinfos_tel_bur_bis varchar(20)," & vbNewLine
        Sql &= " hoteinfos_erenom_bis varchar(30)," & vbNewLine
        Sql &= " hoteinfos_erepre_bis varchar(30)," & vbNewLine
        Sql &= " hoteinfos_ereadr1_bis varchar(30)," & vbNewLine
        Sql &= " hoteinfos_ereadr2_bis varchar(30)," & vbNewLine
        Sql &= " hoteinfos_erecld_bis char(6)," & vbNewLine
        Sql &= " hoteinfos_erelcom_bis varchar(30)," & vbNewLine
        Sql &= " hoteinfos_mail2_bis varchar(50)," & vbNewLine
        Sql &= " hoteinfos_gsm_tuteur_bis varchar(15)," & vbNewLine
        Sql &= " hoteinfos_ine char(11)," & vbNewLine
        Sql &= " hoteinfos_numelv numeric" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_Hote" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbNewLine
        Sql &= " FROM TSF_Hote" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " regime_id numeric," & vbNewLine
        Sql &= " division_id numeric," & vbNewLine
        Sql &= " etab_id numeric," & vbNewLine
        Sql &= " hoteinfos_id numeric," & vbNewLine
        Sql &= " hote_elecom int2," & vbNewLine
        Sql &= " hote_elenom varchar(25)," & vbNewLine
        Sql &= " hote_elepre varchar(25)," & vbNewLine
        Sql &= " hote_carte int4," & vbNewLine
        Sql &= " hote_carte2 varchar(20)," & vbNewLine
        Sql &= " hote_mode int2," & vbNewLine
        Sql &= " hote_carte_pass bool," & vbNewLine
        Sql &= " hote_elesexe char(1)," & vbNewLine
        Sql &= " hote_photo varchar(100)," & vbNewLine
        Sql &= " hote_cas_particulier bool," & vbNewLine
        Sql &= " hote_naissance date," & vbNewLine
        Sql &= " hote_fiche_bloque bool," & vbNewLine
        Sql &= " hote_supprime bool," & vbNewLine
        Sql &= " hote_cache bool," & vbNewLine
        Sql &= " hote_carte_codee int4," & vbNewLine
        Sql &= " hote_date_sortie date," & vbNewLine
        Sql &= " hote_carte_expiration date," & vbNewLine
        Sql &= " hote_pwd varchar(10)," & vbNewLine
        Sql &= " hote_carte3 varchar(20)" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_HoteMemo" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbNewLine
        Sql &= " FROM TSF_HoteMemo" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " hotememo_id numeric," & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " hotememo_memo1 text," & vbNewLine
        Sql &= " hotememo_memo2 text, " & vbNewLine
        Sql &= " hotememo_memo3 text " & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_Message" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbNewLine
        Sql &= " FROM TSF_Message" & vbNewLine
        ' Messages are kept when their display end is on or after DateJour or unset, and they must
        ' also satisfy get_importwhere.
        Sql &= " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbNewLine
        Sql &= " OR TSF_Message.Message_Aff_Fin IS Null)" & vbNewLine
        Sql &= " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " message_id numeric," & vbNewLine
        Sql &= " message_lib varchar(60)," & vbNewLine
        Sql &= " message_aff_debut date," & vbNewLine
        Sql &= " message_aff_fin date," & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " message_date_lecture timestamp," & vbNewLine
        Sql &= " message_acquitte boolean" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_PlanningPresence" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbNewLine
        Sql &= " FROM TSF_PlanningPresence" & vbNewLine
        ' Both bounds are inclusive. With DateDebut and DateFin on the same day, only that day's
        ' planning rows are copied.
        Sql &= " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbNewLine
        Sql &= " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbNewLine
        Sql &= " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " planningpresence_id numeric," & vbNewLine
        Sql &= " planningpresence_date date," & vbNewLine
        Sql &= " hote_id numeric" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_Groupe" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " groupe_id numeric," & vbNewLine
        Sql &= " groupe_lib varchar(20)," & vbNewLine
        Sql &= " groupe_note varchar(50)" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_GroupeHote" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbNewLine
        Sql &= " FROM TSF_GroupeHote" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " groupe_id numeric," & vbNewLine
        Sql &= " hote_id numeric" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_HoteProfil" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbNewLine
        Sql &= " FROM TSF_HoteProfil" & vbNewLine
        ' The inner join drops profiles with no matching remote TSF_Hote row. It also puts
        ' TSF_Hote columns in scope for the spliced condition.
        Sql &= " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " hoteprofil_id numeric," & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " groupe_id numeric," & vbNewLine
        Sql &= " hoteprofil_pass_max_passages int2," & vbNewLine
        Sql &= " hoteprofil_pass_self_valid date," & vbNewLine
        Sql &= " hoteprofil_pass_self_repas int2," & vbNewLine
        Sql &= " hoteprofil_pass_acces_valid date," & vbNewLine
        Sql &= " hoteprofil_reserve int2," & vbNewLine
        Sql &= " hoteprofil_self int2," & vbNewLine
        Sql &= " hoteprofil_general int2," & vbNewLine
        Sql &= " hoteprofil_acces int2," & vbNewLine
        Sql &= " hoteprofil_cafeteria int2," & vbNewLine
        Sql &= " hoteprofil_forfait_module int2," & vbNewLine
        Sql &= " config_id numeric," & vbNewLine
        Sql &= " hoteprofil_photocopie int2," & vbNewLine
        Sql &= " hoteprofil_photocopie_mntnegatif integer," & vbNewLine
        Sql &= " hoteprofil_photocopie_debut date," & vbNewLine
        Sql &= " hoteprofil_photocopie_fin date" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_Opposition" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbNewLine
        Sql &= " FROM TSF_Opposition" & vbNewLine
        ' Oppositions follow the same rule as aid assignments: their end date must be on or after
        ' DateJour or null, and they must also satisfy get_importwhere.
        Sql &= " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & vbNewLine
        Sql &= " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " opposition_id numeric," & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " appli_id numeric," & vbNewLine
        Sql &= " groupe_id numeric," & vbNewLine
        Sql &= " opposition_debut date," & vbNewLine
        Sql &= " opposition_raison varchar(50)," & vbNewLine
        Sql &= " opposition_usage int2," & vbNewLine
        Sql &= " opposition_borne int2," & vbNewLine
        Sql &= " opposition_fin date," & vbNewLine
        Sql &= " opposition_generer_par int2" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_Quota" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbNewLine
        Sql &= " FROM TSF_Quota" & vbNewLine
        ' The LEFT JOIN keeps quotas without a jet. For those quotas the Jet_Id IS NOT Null branch
        ' is false, so they are imported only through get_importwhere.
        Sql &= " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbNewLine
        Sql &= " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & vbNewLine
        ' A quota passes when its end date is not past DateJour and one of two cases holds. Either
        ' it is tied to a jet that is neither burned nor purged, or it matches get_importwhere. A
        ' quota on a burned jet can therefore still come across through the second case.
        Sql &= " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & vbNewLine
        Sql &= " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & vbNewLine
        Sql &= " ) ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " quota_id numeric," & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " appli_id numeric," & vbNewLine
        Sql &= " groupe_id numeric," & vbNewLine
        Sql &= " quota_qte int4," & vbNewLine
        Sql &= " quota_mnt int4," & vbNewLine
        Sql &= " quota_borne int2," & vbNewLine
        Sql &= " quota_usage int2," & vbNewLine
        Sql &= " quota_debut date," & vbNewLine
        Sql &= " quota_fin date," & vbNewLine
        Sql &= " jet_id numeric," & vbNewLine
        Sql &= " quota_frequence int2" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_Automatic" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbNewLine
        Sql &= " FROM TSF_Automatic" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " automatic_id numeric," & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " automatic_debut date," & vbNewLine
        Sql &= " automatic_raison varchar(50)," & vbNewLine
        Sql &= " automatic_action int2," & vbNewLine
        Sql &= " automatic_borne int2" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_HotePrioritaireOccas" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbNewLine
        Sql &= " FROM TSF_HotePrioritaireOccas" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " hoteprioritaireoccas_id numeric," & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " hoteprioritaireoccas_usage int2," & vbNewLine
        Sql &= " hoteprioritaireoccas_date date" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSC_HoteCompte" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        ' Imports one balance per host and account. The result is the sum of the latest stored
        ' balance and the unclosed journal movements, stamped with DateJour as its date and a null
        ' Periode_Id.
        Sql &= " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & vbNewLine
        Sql &= " FROM ( " & vbNewLine
        Sql &= " " & vbNewLine
        Sql &= " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & vbNewLine
        Sql &= " FROM TSC_HoteCompte " & vbNewLine
        Sql &= " WHERE TSC_HoteCompte.Periode_Id Is Null  " & vbNewLine
        ' The MAX date is taken over all rows of the host and account pair, including rows that
        ' have a Periode_Id. If that latest row has a Periode_Id, the pair contributes no
        ' snapshot, and only its journal sum counts.
        Sql &= " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & vbNewLine
        Sql &= " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & vbNewLine
        Sql &= " " & vbNewLine
        ' UNION removes duplicate rows. The journal branch always carries a null date, so it never
        ' merges with a snapshot row; two identical snapshot rows for one pair, however, are
        ' counted once.
        Sql &= " UNION " & vbNewLine
        Sql &= " " & vbNewLine
        ' Each journal line adds its credit minus its debit, with nulls treated as 0. Lines with a
        ' Bfm_Id, lines linked to a TSC_JournalCreance row, and lines without a host are left out.
        Sql &= " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & vbNewLine
        Sql &= " FROM TSC_Journal " & vbNewLine
        Sql &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & vbNewLine
        Sql &= " WHERE Bfm_Id IS Null " & vbNewLine
        Sql &= " AND JournalCreance_Id IS Null " & vbNewLine
        Sql &= " AND Hote_Id IS NOT Null " & vbNewLine
        ' DateJour is cast to a date and extended with 23:59:59, so every action up to that second
        ' of the import day is included.
        Sql &= " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & vbNewLine
        ' Only here is get_importwhere called with a sixth argument, False.
        Sql &= " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & vbNewLine
        Sql &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & vbNewLine
        Sql &= " " & vbNewLine
        ' This ordering sits inside the derived table and has no effect on the SUM computed by the
        ' outer query.
        Sql &= " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & vbNewLine
        Sql &= " " & vbNewLine
        Sql &= " ) AS HoteCompteEpure " & vbNewLine
        Sql &= " " & vbNewLine
        ' Example: a snapshot balance of 1000 plus journal lines of credit 300, credit 50 and
        ' debit 120 gives 1000 + 230 = 1230 for that pair. A pair with journal lines but no
        ' snapshot still gets a row holding just its journal sum.
        Sql &= " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & vbNewLine
        Sql &= " " & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " compte_id numeric," & vbNewLine
        Sql &= " hote_id numeric," & vbNewLine
        Sql &= " hotecompte_solde int8," & vbNewLine
        Sql &= " hotecompte_date date," & vbNewLine
        Sql &= " periode_id numeric" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSC_HoteTarif" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbNewLine
        Sql &= " FROM TSC_HoteTarif" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " tarif_id numeric," & vbNewLine
        Sql &= " hote_id numeric" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSC_HoteMajoration" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbNewLine
        Sql &= " FROM TSC_HoteMajoration" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " majoration_id numeric," & vbNewLine
        Sql &= " hote_id numeric" & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " INSERT INTO TSF_CarteRemplace" & vbNewLine
        Sql &= " SELECT *" & vbNewLine
        Sql &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbNewLine
        Sql &= " FROM TSF_CarteRemplace" & vbNewLine
        Sql &= " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        Sql &= " AS Table1(" & vbNewLine
        Sql &= " carteremplace_id numeric, " & vbNewLine
        Sql &= " hote_id numeric, " & vbNewLine
        Sql &= " carteremplace_carte int4, " & vbNewLine
        Sql &= " carteremplace_datedistrib timestamp, " & vbNewLine
        Sql &= " carteremplace_datedebut date, " & vbNewLine
        Sql &= " carteremplace_datefin date, " & vbNewLine
        Sql &= " carteremplace_emploi int2, " & vbNewLine
        Sql &= " carteremplace_anomalie int4, " & vbNewLine
        Sql &= " carteremplace_remarque varchar(50)," & vbNewLine
        Sql &= " carteremplace_utiliseappli smallint " & vbNewLine
        Sql &= " );" & vbNewLine
        Sql &= " RETURN;" & vbNewLine
        Sql &= " END;$BODY$" & vbNewLine
        Sql &= " LANGUAGE 'plpgsql' VOLATILE;" & vbNewLine
        Sql &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbNewLine
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Runs between the redefinition of importtables3 and the rebuild of cjself. If it returns
        ' False, the remaining views, the TVA changes, the kiosk table and the version marker are
        ' all skipped.
        If Not Journal.MajJournalClasse4CJ() Then Return False

        ' Modif requetes 5388 / 6226
        Sql = " DROP VIEW cjself;" & vbNewLine
        ' Every join in cjself is an inner join. A jet appears only when it has a distributor, an
        ' establishment, a tarif and at least one quota. A jet with several quotas appears once
        ' per quota.
        Sql &= " CREATE OR REPLACE VIEW cjself AS "
        Sql &= " SELECT tsf_jet.jet_id, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, "
        Sql &= "   tsf_jet.jet_utilisateur, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_quota.quota_qte, tsc_tarif.tarif_num_tarif, "
        Sql &= "   tsc_tarif.tarif_lib, tsf_jet.tarif_mnt, tsf_quota.quota_usage"
        Sql &= " FROM tsf_jet"
        Sql &= "   JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Sql &= "   JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Sql &= "   JOIN tsc_tarif ON tsf_jet.tarif_id = tsc_tarif.tarif_id"
        Sql &= "   JOIN tsf_quota ON tsf_jet.jet_id = tsf_quota.jet_id;"
        Sql &= " ALTER TABLE cjself OWNER TO postgres;" & vbNewLine
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Modif requetes 5388 / 6226
        Sql = " DROP VIEW jet_tous;" & vbNewLine
        ' jet_tous lists every jet of every distributor, with no burn or purge filter. Its
        ' correlated subqueries pick, per jet, the journal data attached to the most recent
        ' restaurant and cash entries.
        Sql &= " CREATE OR REPLACE VIEW jet_tous AS " & vbNewLine
        Sql &= " SELECT jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, jet.jet_cj, jet.jet_active, jet.jet_brule, jet.jet_purge, "
        ' The latest consumption is the one with the highest journalresto_id, not the latest
        ' timestamp. The column is null when the jet has no restaurant journal entry.
        Sql &= " ( SELECT j.journal_date_heure_action" & vbNewLine
        Sql &= "   FROM tsc_journal j" & vbNewLine
        Sql &= "       JOIN tsc_journalresto ON j.journal_id = tsc_journalresto.journal_id" & vbNewLine
        Sql &= "   WHERE j.jet_id = jet.jet_id" & vbNewLine
        Sql &= "       ORDER BY tsc_journalresto.journalresto_id DESC" & vbNewLine
        Sql &= "   LIMIT 1) AS jet_consomme," & vbNewLine
        Sql &= " ( SELECT j.journal_date_heure_action" & vbNewLine
        Sql &= "   FROM tsc_journal j" & vbNewLine
        Sql &= "       JOIN tsc_journalencaiss ON tsc_journalencaiss.journal_id = j.journal_id" & vbNewLine
        Sql &= "   WHERE(j.jet_id = jet.jet_id)" & vbNewLine
        Sql &= "       ORDER BY tsc_journalencaiss.journalencaiss_id DESC" & vbNewLine
        Sql &= "   LIMIT 1) AS jet_vendu, " & vbNewLine
        Sql &= " CASE" & vbNewLine
        ' Only an empty-string user is replaced by the journal_user of the jet's highest
        ' journal_id. A null jet_utilisateur makes the comparison null, so it falls to ELSE and
        ' stays null.
        Sql &= "   WHEN jet.jet_utilisateur::text = ''::text THEN ( SELECT j.journal_user"
        Sql &= "       FROM tsc_journal j"
        Sql &= "           WHERE(j.jet_id = jet.jet_id)"
        Sql &= "       ORDER BY j.journal_id DESC"
        Sql &= "       LIMIT 1)" & vbNewLine
        Sql &= "   ELSE jet.jet_utilisateur" & vbNewLine
        Sql &= " END AS jet_utilisateur, " & vbNewLine
        ' These two columns return the highest restaurant and cash entry ids for the jet, or null
        ' when there is none.
        Sql &= " ( SELECT tsc_journalresto.journalresto_id" & vbNewLine
        Sql &= "   FROM tsc_journal j" & vbNewLine
        Sql &= "       JOIN tsc_journalresto ON j.journal_id = tsc_journalresto.journal_id" & vbNewLine
        Sql &= "   WHERE(j.jet_id = jet.jet_id)" & vbNewLine
        Sql &= "       ORDER BY tsc_journalresto.journalresto_id DESC" & vbNewLine
        Sql &= "   LIMIT 1) AS journalresto_id, " & vbNewLine
        Sql &= " ( SELECT tsc_journalencaiss.journalencaiss_id" & vbNewLine
        Sql &= "   FROM tsc_journal j" & vbNewLine
        Sql &= "       JOIN tsc_journalencaiss ON tsc_journalencaiss.journal_id = j.journal_id" & vbNewLine
        Sql &= "   WHERE j.jet_id = jet.jet_id" & vbNewLine
        Sql &= "       ORDER BY tsc_journalencaiss.journalencaiss_id DESC" & vbNewLine
        Sql &= "   LIMIT 1) AS journalencaiss_id" & vbNewLine
        Sql &= " FROM tsf_jet jet" & vbNewLine
        Sql &= "   JOIN tsf_jetdistrib ON jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id" & vbNewLine
        Sql &= "   JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id" & vbNewLine
        ' The view itself orders its rows by card number.
        Sql &= " ORDER BY jet.jet_cj;" & vbNewLine
        Sql &= " ALTER TABLE jet_tous OWNER TO postgres;" & vbNewLine
        If Not BDD.ExecuteUpdate(Sql, False) Then Return False

        ' Modif requete 6525
        Sql = "INSERT INTO ZZZ_ServeurId "
        ' Records 3 as ServeurId_Prochain_Id for TSC_Tva, one past the Tva_Id 2 inserted by the
        ' next batch.
        Sql &= " (ServeurId_Nom_Table, ServeurId_Prochain_Id ) "
        Sql &= " VALUES "
        Sql &= " ('TSC_Tva', 3);"
        If Not BDD.ExecuteInsert(Sql, False) Then Return False

        ' Modif requete 6525
        Sql = "INSERT INTO TSC_Tva "
        Sql &= " (Tva_Id, Tva_Taux) "
        Sql &= " VALUES "
        ' The rate is stored as the integer 550 under Tva_Id 2. The UPDATE in the same batch then
        ' points every article that has no Tva_Id at this new row, so the insert has to come
        ' first.
        Sql &= " (2, 550);" & vbNewLine
        Sql &= "UPDATE CFT_Article "
        Sql &= " SET Tva_Id = 2 WHERE Tva_Id Is Null;"
        If Not BDD.ExecuteUpdate(Sql, False) Then Return False

        ' Modif requete 6525
        Sql = "ALTER TABLE cft_conso ADD COLUMN tva_taux integer;" & vbNewLine
        ' tva_taux is added to cft_conso as a nullable integer, with no default and no backfill.
        ' Existing consumption rows keep null.
        Sql &= " ALTER TABLE cft_conso ALTER COLUMN tva_taux SET STORAGE PLAIN;" & vbNewLine
        Sql &= " COMMENT ON COLUMN cft_conso.tva_taux IS 'Taux de la TVA appliqué';" & vbNewLine
        Sql &= " ALTER TABLE cft_config ADD COLUMN config_imprimetva boolean;" & vbNewLine
        Sql &= " ALTER TABLE cft_config ALTER COLUMN config_imprimetva SET STORAGE PLAIN;" & vbNewLine
        Sql &= " COMMENT ON COLUMN cft_config.config_imprimetva IS 'Imprime la TVA';" & vbNewLine
        ' The new flag is filled with False on every existing row before SET NOT NULL. Reversing
        ' the two steps would fail on the null values. Since no default is set, later inserts must
        ' supply a value.
        Sql &= " UPDATE cft_config SET config_imprimetva = False;" & vbNewLine
        Sql &= " ALTER TABLE cft_config ALTER COLUMN config_imprimetva SET NOT NULL;" & vbNewLine

        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Modif requete 6460
        Sql = " CREATE OR REPLACE FUNCTION dernierefiche(int4, int4)" & vbNewLine
        ' dernierefiche returns a label for the host with the given EleCom number in the given
        ' establishment, or an empty string when none is found. Only hosts that have a matching
        ' TSF_HoteInfos row can be found, because of the inner join.
        Sql &= "   RETURNS ""varchar"" AS" & vbNewLine
        Sql &= " $BODY$DECLARE" & vbNewLine
        Sql &= " EleCom ALIAS FOR $1;" & vbNewLine
        Sql &= " EtabId ALIAS FOR $2;" & vbNewLine

        Sql &= " Hote varchar;" & vbNewLine

        Sql &= " BEGIN" & vbNewLine
        ' The label is last name, space, first name, then " (card)" when Hote_Carte is above 0.
        ' With Hote_Carte 1234 the label ends in " (1234)". A card of 0, a negative card or a null
        ' card adds nothing. A null last or first name makes the whole label null, and it is then
        ' returned as an empty string.
        Sql &= "     SELECT TSF_Hote.Hote_EleNom || ' ' ||  TSF_Hote.Hote_ElePre || (CASE Hote_Carte > 0 WHEN True THEN ' (' || Hote_Carte || ')' ELSE '' END) INTO Hote" & vbNewLine
        Sql &= "     FROM TSF_Hote " & vbNewLine
        Sql &= "         INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id " & vbNewLine
        Sql &= "     WHERE TSF_Hote.Hote_EleCom = EleCom " & vbNewLine
        Sql &= "     AND TSF_Hote.Etab_Id = EtabId" & vbNewLine
        ' When several hosts share the number, the most recent HoteInfos_Creation wins, and ties
        ' go to the highest HoteInfos_Id. In a DESC ordering PostgreSQL sorts nulls first, so a
        ' host with a null creation date is chosen before any dated one.
        Sql &= "     ORDER BY TSF_HoteInfos.HoteInfos_Creation DESC, TSF_HoteInfos.HoteInfos_Id DESC" & vbNewLine
        Sql &= "     LIMIT 1;" & vbNewLine
        Sql &= vbNewLine
        ' SELECT INTO leaves Hote null when no row matches, so this check turns a missing host, or
        ' a null label, into an empty string.
        Sql &= "     IF Hote IS Null THEN" & vbNewLine
        Sql &= "         Hote := '';" & vbNewLine
        Sql &= vbNewLine
        Sql &= "     END IF;" & vbNewLine
        Sql &= vbNewLine

        Sql &= "     RETURN Hote;" & vbNewLine


        Sql &= " END;$BODY$" & vbNewLine
        Sql &= "   LANGUAGE 'plpgsql' VOLATILE;" & vbNewLine
        Sql &= " ALTER FUNCTION dernierefiche(int4, int4) OWNER TO postgres;" & vbNewLine
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Create requete 6532
        Sql = "CREATE TABLE ksk_transaction"
        ' Creates the kiosk transaction table. Only the id, kiosk IP, timestamp, payment method,
        ' type and success flag are NOT NULL; the amounts and card or coin fields may be null.
        Sql &= " ("
        Sql &= " transaction_id numeric NOT NULL,"
        Sql &= " transaction_ip_kiosk character varying(40) NOT NULL,"
        Sql &= " hote_nomprenom character varying(100),"
        Sql &= " jet_cj int4,"
        Sql &= " transaction_borne int2,"
        Sql &= " transaction_date_heure timestamp without time zone NOT NULL,"
        Sql &= " transaction_moypaiement int2 NOT NULL,"
        Sql &= " transaction_type int2 NOT NULL,"
        Sql &= " transaction_montant integer,"
        Sql &= " transaction_ok bool NOT NULL,"
        Sql &= " transaction_montantarendre integer,"
        Sql &= " transaction_detail character varying(100),"
        Sql &= " transaction_cbnumtransaction int4,"
        Sql &= " transaction_cbnumremise int4,"
        Sql &= " transaction_cbnumautorisation int4,"
        Sql &= " transaction_monnayeurmntinsere integer,"
        Sql &= " transaction_monnayeurmntrendu integer,"
        ' transaction_id is the primary key, so inserting a row with an existing id fails.
        Sql &= " CONSTRAINT ksk_transaction_pkey PRIMARY KEY (transaction_id)"
        Sql &= " ) "
        Sql &= " WITHOUT OIDS;" & vbNewLine
        Sql &= " ALTER TABLE ksk_transaction OWNER TO postgres;" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_ip_kiosk IS 'Adresse IP du Kiosk';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.hote_nomprenom IS 'hote si connecte';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.jet_cj IS 'Num CJ si distribuee';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_borne IS 'Num de borne de ce Kiosk';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_date_heure IS 'Date de la saisie de la transaction';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_moypaiement IS 'Enum : CB ou Monnayeur';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_type IS 'Enum : Vente de CJ ou Encaiss TS ...';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_montant IS 'Montant de la transaction';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_ok IS 'True si la transaction a ete realisee avec succes';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_montantarendre IS 'Montant restant a rendre';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_detail IS 'Commentaire sur la transaction';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_cbnumtransaction IS 'CB : Num de transaction de la teletransmission';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_cbnumremise IS 'CB : Num de remise de la teletransmission';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_cbnumautorisation IS 'CB : Num d autorisation de la teletransmission';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_monnayeurmntinsere IS 'Monnayeur : Montant insere';" & vbNewLine
        Sql &= " COMMENT ON COLUMN ksk_transaction.transaction_monnayeurmntrendu IS 'Monnayeur : Montant rendu';" & vbNewLine
        If Not BDD.ExecuteCommand(Sql, False) Then Return False

        ' Mise à jour de la table de paramètre
        Sql = "UPDATE ZZZ_Parametre "
        Sql &= " SET "
        ' Marks the base as version 42 in ZZZ_Parametre. It is the last statement before the
        ' commit, so it runs only after every earlier step has reported success.
        Sql &= vbTab & "Parametre_Valeur = '42' "
        Sql &= "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(Sql, False) Then Return False

        ' The commit comes before the close. A failure in either makes the method return False
        ' even though all statements were executed.
        If Not BDD.CommitTransaction() Then Return False
        If Not BDD.Close() Then Return False

        ' Reached only when the connection was opened, every step succeeded, and the commit and
        ' close both reported success.
        Return True

    End Function

#End Region

End Class
