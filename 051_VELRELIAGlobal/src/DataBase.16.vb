' Upgrades the PostgreSQL schema to version 24 through Variables.BDD, between one BeginTransaction
' and one CommitTransaction. It adds a meal-threshold column to the host/aid link table, rebuilds
' the hoteaide view to expose that column, and redefines the importtables4 dblink copy function so
' that it carries the column. It then rebuilds the hoteplagehoraireusage view and the grillehebdo
' function, which both compute weekly meal-day flags, and finally records '24' as VersionBDD. The
' steps run in order, and the first call that returns False ends the method with False, so no
' later step runs. The view and the copy function list the new column, so the ALTER TABLE has to
' come first, and the version row is written only after every schema step has succeeded.
Option Strict Off
Option Explicit On

Imports VELRELIA.Config
Imports VELRELIA.Data
Imports VELRELIA.Donnees
Imports System.ServiceProcess
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Graphisme
Imports System.Data.OleDb

Partial Public Class DataBase

    ''' <summary>
    ''' Returns True only when every statement, the commit and the close all return True. Any False
    ''' from Variables.BDD ends the method at once, and nothing after that point runs.
    ''' </summary>
    Private Shared Function UpgradeV24() As Boolean
        'Ajout du nombre de repas en seuil pour les aides et du lien avec caution et la maintenance pour la compta

        'Ouverture base
        If Variables.BDD.Open = False Then
            ' No statement has been sent yet, so a failed open leaves the schema exactly as it
            ' was.
            Return False
        End If

        'Démarre la transaction
        If Variables.BDD.BeginTransaction(False) = False Then
            Return False
        End If

        '============== Modificatioon table et vues pour nombre de repas avant d'avoir l'aide
        Dim sSql As String
        ' The column is nullable and has no default, so existing link rows get NULL. Because it is
        ' int2, thresholds are limited to 32767.
        sSql = "  ALTER TABLE aid_hoteaide ADD COLUMN hoteaide_nb_repas_seuil int2;" & vbCrLf
        ' Inside this SQL literal an apostrophe would have to be doubled, because a single
        ' apostrophe ends the string.
        sSql = sSql & " COMMENT ON COLUMN aid_hoteaide.hoteaide_nb_repas_seuil IS 'Optionnel - Nb repas seuil avant de beneficier de l aide - compatible avec periode';" & vbCrLf
        ' The ADD COLUMN and the COMMENT are passed together in a single call, separated by CRLF,
        ' and both must succeed before the method continues.
        If Variables.BDD.ExecuteUpdate(sSql, False) = False Then
            Return False
        End If

        'UpgradeV18
        sSql = "  DROP VIEW hoteaide; " & vbCrLf

        ' The view is dropped first because the new column sits third in the select list.
        ' PostgreSQL's CREATE OR REPLACE VIEW accepts new columns only after the existing ones, so
        ' replacing the view in place would fail if the old view lacks this column. DROP VIEW
        ' without IF EXISTS fails when the view is absent.
        sSql = sSql & " CREATE OR REPLACE VIEW hoteaide AS "
        ' The view exposes the link row's own fields, the aid's source, usage and amount, the
        ' source's compte_id, and the host's etab_id.
        sSql = sSql & "  SELECT aid_hoteaide.hote_id, aid_hoteaide.aide_id, aid_hoteaide.hoteaide_nb_repas_seuil, aid_hoteaide.hoteaide_montant_max, aid_hoteaide.hoteaide_date_debut, aid_hoteaide.hoteaide_date_fin, aid_aide.source_id, aid_aide.aide_usage, aid_aide.aide_mnt_aide, aid_source.compte_id, tsf_hote.etab_id"
        sSql = sSql & "    FROM aid_hoteaide"
        ' All three joins are inner joins, so a link row whose aid, source or host is missing does
        ' not appear in the view.
        sSql = sSql & "    JOIN aid_aide ON aid_hoteaide.aide_id = aid_aide.aide_id"
        sSql = sSql & "    JOIN aid_source ON aid_aide.source_id = aid_source.source_id"
        sSql = sSql & "    JOIN tsf_hote ON aid_hoteaide.hote_id = tsf_hote.hote_id;" & vbCrLf
        ' The executing role owns the recreated view, so ownership is set back to postgres, the
        ' same owner given to the functions defined below.
        sSql = sSql & " ALTER TABLE hoteaide OWNER TO postgres;" & vbCrLf

        ' The DROP, CREATE and ALTER go in one call, and a failure of any of them returns False.
        If Variables.BDD.ExecuteCommand(sSql, False) = False Then
            Return False
        End If

        'UpgradeV14
        sSql = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
        ' The arguments are aliased Connect and DateJour. Connect is passed to dblink as its
        ' connection argument, and DateJour is the cut-off compared with end and exit dates. The
        ' doubled quotes in the VB literal produce the quoted type name "varchar", and $BODY$
        ' dollar-quotes the whole body, so only the quotes inside the dblink query strings need
        ' doubling.
        sSql = sSql & "$BODY$DECLARE" & vbCrLf
        sSql = sSql & "Connect ALIAS FOR $1;" & vbCrLf
        sSql = sSql & "DateJour ALIAS FOR $2;" & vbCrLf
        sSql = sSql & "BEGIN" & vbCrLf

        sSql = sSql & "-- Récupération des données de la compta + configuration aide" & vbCrLf
        ' Each INSERT ... SELECT * maps columns by position. The AS Table1 list must follow the
        ' remote table's column order and also match the local table's order, otherwise values
        ' land in the wrong columns or are rejected.
        sSql = sSql & "INSERT INTO AID_Source" & vbCrLf
        sSql = sSql & "SELECT *" & vbCrLf
        ' AID_Source and AID_Aide are copied in full, with no date filter.
        sSql = sSql & "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
        sSql = sSql & "AS Table1(" & vbCrLf
        sSql = sSql & "  source_id numeric," & vbCrLf
        sSql = sSql & "  source_lib varchar(50)," & vbCrLf
        sSql = sSql & "  compte_id numeric" & vbCrLf
        sSql = sSql & ");" & vbCrLf

        sSql = sSql & "INSERT INTO AID_Aide" & vbCrLf
        sSql = sSql & "SELECT *" & vbCrLf
        sSql = sSql & "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
        sSql = sSql & "AS Table1(" & vbCrLf
        sSql = sSql & "  aide_id numeric," & vbCrLf
        sSql = sSql & "  source_id numeric," & vbCrLf
        sSql = sSql & "  aide_usage int2," & vbCrLf
        sSql = sSql & "  aide_mnt_aide int2" & vbCrLf
        sSql = sSql & ");" & vbCrLf

        ' Only current links are copied. The end date must be on or after DateJour or NULL, and
        ' the host must not be deleted, must not have left by DateJour, and must either have no
        ' division or belong to a division whose Division_Sortante is False.
        sSql = sSql & "INSERT INTO AID_HoteAide" & vbCrLf
        sSql = sSql & "SELECT *" & vbCrLf
        sSql = sSql & "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
        sSql = sSql & vbTab & "FROM AID_HoteAide" & vbCrLf
        sSql = sSql & vbTab & vbTab & "INNER JOIN TSF_Hote ON AID_HoteAide.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        sSql = sSql & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Inside the remote query literal, ''' yields a quote character and then closes the
        ' literal, so DateJour is concatenated between single quotes. With DateJour = X, the
        ' remote condition reads HoteAide_Date_Fin >= 'X'.
        sSql = sSql & vbTab & "WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || '''" & vbCrLf
        sSql = sSql & vbTab & vbTab & "OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
        sSql = sSql & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        sSql = sSql & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' The exit test is strict: a host whose exit date equals DateJour is not copied. An aid
        ' end date equal to DateJour, by contrast, is still copied.
        sSql = sSql & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        sSql = sSql & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        ' TSF_Division is LEFT JOINed, so hosts without a division pass through the Division_Id IS
        ' Null branch instead of being dropped.
        sSql = sSql & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        sSql = sSql & "AS Table1(" & vbCrLf
        sSql = sSql & "  hote_id numeric," & vbCrLf
        sSql = sSql & "  aide_id numeric," & vbCrLf
        sSql = sSql & "  hoteaide_montant_max int2," & vbCrLf
        sSql = sSql & "  hoteaide_date_debut date," & vbCrLf
        sSql = sSql & "  hoteaide_date_fin date," & vbCrLf
        ' The threshold is declared last because ADD COLUMN appended it after the existing
        ' columns. The remote base must have the column too, since dblink fails when the remote
        ' row does not match the declared column list.
        sSql = sSql & "  hoteaide_nb_repas_seuil int2" & vbCrLf
        sSql = sSql & ");" & vbCrLf

        ' TSC_Bfm and TSC_Fqe are copied whole, with their etab_id, number, title, date and user
        ' columns.
        sSql = sSql & "INSERT INTO TSC_Bfm" & vbCrLf
        sSql = sSql & "SELECT *" & vbCrLf
        sSql = sSql & "FROM dblink(Connect, 'SELECT * FROM TSC_Bfm')" & vbCrLf
        sSql = sSql & "AS Table1(" & vbCrLf
        sSql = sSql & "  bfm_id numeric," & vbCrLf
        sSql = sSql & "  etab_id numeric," & vbCrLf
        sSql = sSql & "  bfm_num numeric," & vbCrLf
        sSql = sSql & "  bfm_titre varchar(50)," & vbCrLf
        sSql = sSql & "  bfm_date date," & vbCrLf
        sSql = sSql & "  bfm_user varchar(20)" & vbCrLf
        sSql = sSql & ");" & vbCrLf

        sSql = sSql & "INSERT INTO TSC_Fqe" & vbCrLf
        sSql = sSql & "SELECT *" & vbCrLf
        sSql = sSql & "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
        sSql = sSql & "AS Table1(" & vbCrLf
        sSql = sSql & "  fqe_id numeric," & vbCrLf
        sSql = sSql & "  etab_id numeric," & vbCrLf
        sSql = sSql & "  fqe_num numeric," & vbCrLf
        sSql = sSql & "  fqe_titre varchar(50)," & vbCrLf
        sSql = sSql & "  fqe_date date," & vbCrLf
        sSql = sSql & "  fqe_user varchar(20)" & vbCrLf
        sSql = sSql & ");" & vbCrLf

        ' A journal row is copied only when it meets both of the filters that follow, and the
        ' remote query builds the DateJour comparisons the same way as for the aid links.
        sSql = sSql & "INSERT INTO TSC_Journal" & vbCrLf
        sSql = sSql & "SELECT *" & vbCrLf
        sSql = sSql & "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
        sSql = sSql & vbTab & "FROM TSC_Journal" & vbCrLf
        sSql = sSql & vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        sSql = sSql & vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        sSql = sSql & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' The first filter accepts two kinds of row. One is a row with Journal_Passage_Ok true
        ' whose host has a quota ending on or after DateJour or open-ended, or whose row carries a
        ' Jet_Id. The other is a row on an account listed in TSC_CptAffect that has no Bfm_Id.
        sSql = sSql & vbTab & "WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        sSql = sSql & vbTab & vbTab & "AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & "SELECT DISTINCT Hote_Id " & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & "FROM TSF_Quota " & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & "WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & vbTab & "OR Quota_Fin IS Null)) " & vbCrLf
        sSql = sSql & vbTab & vbTab & "OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        sSql = sSql & vbTab & vbTab & "OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & "SELECT DISTINCT Compte_Id " & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & "FROM TSC_CptAffect) " & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & "AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        ' The second filter requires either a jet whose Jet_Brule and Jet_Purge are both NULL, or
        ' a host that is active under the same rules used for the aid links.
        sSql = sSql & vbTab & "AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        sSql = sSql & vbTab & vbTab & "AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        sSql = sSql & vbTab & vbTab & "AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        ' TSF_Hote is LEFT JOINed, so a journal row without a host gets NULL in this comparison
        ' and can only pass through the jet branch.
        sSql = sSql & vbTab & vbTab & "OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        sSql = sSql & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        sSql = sSql & "AS Table1(" & vbCrLf
        sSql = sSql & "  journal_id numeric," & vbCrLf
        sSql = sSql & "  hote_id numeric," & vbCrLf
        sSql = sSql & "  journal_piece numeric," & vbCrLf
        sSql = sSql & "  journal_num_tarif int4," & vbCrLf
        sSql = sSql & "  journal_lib_tarif varchar(50)," & vbCrLf
        sSql = sSql & "  journal_usage int2," & vbCrLf
        sSql = sSql & "  journal_mnt_credit int4," & vbCrLf
        sSql = sSql & "  journal_taux_tva int4," & vbCrLf
        sSql = sSql & "  journal_solde_avant int4," & vbCrLf
        sSql = sSql & "  journal_mode int2," & vbCrLf
        sSql = sSql & "  journal_anomalie int4," & vbCrLf
        sSql = sSql & "  journal_acte int4," & vbCrLf
        sSql = sSql & "  journal_detail varchar(50)," & vbCrLf
        sSql = sSql & "  journal_mnt_debit int4," & vbCrLf
        sSql = sSql & "  journal_date_heure timestamp," & vbCrLf
        sSql = sSql & "  journal_date_heure_action timestamp," & vbCrLf
        sSql = sSql & "  compte_id numeric," & vbCrLf
        sSql = sSql & "  journal_local bool," & vbCrLf
        sSql = sSql & "  journal_num_serie numeric," & vbCrLf
        sSql = sSql & "  aide_id numeric," & vbCrLf
        sSql = sSql & "  jet_id numeric," & vbCrLf
        sSql = sSql & "  fqe_id numeric," & vbCrLf
        sSql = sSql & "  bfm_id numeric," & vbCrLf
        sSql = sSql & "  regime_id numeric," & vbCrLf
        sSql = sSql & "  journal_passage_ok bool," & vbCrLf
        sSql = sSql & "  journal_user varchar(20)," & vbCrLf
        sSql = sSql & "  journal_majoration int2," & vbCrLf
        ' caution_id closes the list, so both the local and the remote TSC_Journal must end with
        ' this column for the positional insert to line up.
        sSql = sSql & "  caution_id numeric" & vbCrLf
        sSql = sSql & ");" & vbCrLf

        sSql = sSql & "RETURN;" & vbCrLf
        sSql = sSql & "END;$BODY$" & vbCrLf
        ' The function returns void and does all of its work through the INSERTs. VOLATILE is
        ' PostgreSQL's default volatility.
        sSql = sSql & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' The ALTER repeats the argument types because PostgreSQL identifies a function by its
        ' name together with its argument types.
        sSql = sSql & "ALTER FUNCTION importtables4(""varchar"",  ""varchar"") OWNER TO postgres;" & vbCrLf

        ' The function is only defined here and is not called by this method. The body's queries
        ' are checked against tables only when the function runs, so an error in them shows up at
        ' that point, not during the upgrade.
        If Variables.BDD.ExecuteCommand(sSql, False) = False Then
            Return False
        End If

        'Autres modification table et vues

        'UpgradeV14
        sSql = "  DROP VIEW hoteplagehoraireusage;"

        ' This DROP runs in its own call before the new definition, so the recreated view may
        ' change column names or types, which CREATE OR REPLACE alone would reject. Without IF
        ' EXISTS or CASCADE, the drop fails if the view is missing or another object depends on
        ' it, and the method then returns False.
        If Variables.BDD.ExecuteCommand(sSql, False) = False Then
            Return False
        End If

        ' The inner query unions two sources of meal rights: rights inherited through the host's
        ' regime, and personal rights linked directly to the host. The outer query then groups the
        ' result by host, application and usage.
        sSql = "  CREATE OR REPLACE VIEW hoteplagehoraireusage AS "
        sSql = sSql & " SELECT Hote_Id, Appli_Id, Usage,"
        sSql = sSql & "   bool_or(Lundi) AS Lundi,"
        sSql = sSql & "   bool_or(Mardi) AS Mardi,"
        sSql = sSql & "   bool_or(Mercredi) AS Mercredi,"
        sSql = sSql & "   bool_or(Jeudi) AS Jeudi,"
        sSql = sSql & "   bool_or(Vendredi) AS Vendredi,"
        sSql = sSql & "   bool_or(Samedi) AS Samedi,"
        sSql = sSql & "   bool_or(Dimanche) AS Dimanche"
        sSql = sSql & " FROM"
        sSql = sSql & " ("
        sSql = sSql & "   SELECT TSF_Hote.Hote_Id, TSF_DroitResto.Appli_Id, "
        sSql = sSql & "     TSF_DroitRestoGrille.DroitRestoGrille_Usage AS Usage, "
        ' A day is true when the establishment's opening mask has that day's bit set and the grid
        ' column contains a '1'. The bits are 1 Sunday, 2 Monday, 4 Tuesday, 8 Wednesday, 16
        ' Thursday, 32 Friday and 64 Saturday. For example, a mask of 62 = 2+4+8+16+32 covers
        ' Monday to Friday, so a '1' on Saturday still gives Samedi false.
        sSql = sSql & "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 2)  = 2  AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Lun, '0'::bpchar)::text, '1'::text) > 0) AS Lundi, "
        sSql = sSql & "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 4)  = 4  AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Mar, '0'::bpchar)::text, '1'::text) > 0) AS Mardi, "
        sSql = sSql & "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 8)  = 8  AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Mer, '0'::bpchar)::text, '1'::text) > 0) AS Mercredi, "
        sSql = sSql & "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 16) = 16 AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Jeu, '0'::bpchar)::text, '1'::text) > 0) AS Jeudi, "
        sSql = sSql & "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 32) = 32 AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Ven, '0'::bpchar)::text, '1'::text) > 0) AS Vendredi, "
        sSql = sSql & "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 64) = 64 AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Sam, '0'::bpchar)::text, '1'::text) > 0) AS Samedi, "
        sSql = sSql & "     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 1)  = 1  AND ""position""(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Dim, '0'::bpchar)::text, '1'::text) > 0) AS Dimanche"
        sSql = sSql & "   FROM TSF_Hote"
        sSql = sSql & "     INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id"
        ' When no EtabConfig row exists, the mask test is NULL and the day comes out NULL or
        ' false. bool_or ignores NULLs, so such rows cannot make a day true.
        sSql = sSql & "     LEFT  JOIN TSF_EtabConfig ON TSF_Etab.Etab_Id = TSF_EtabConfig.Etab_Id"
        sSql = sSql & "     INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        sSql = sSql & "     INNER JOIN TSF_RegimeDroitResto ON TSF_Regime.Regime_Id = TSF_RegimeDroitResto.Regime_Id"
        sSql = sSql & "     LEFT  JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
        sSql = sSql & "     LEFT  JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id"
        ' This join looks for a personal right of the host in the same application as the regime
        ' right. Combined with the Hote_Id IS Null test below, the first branch keeps regime
        ' rights only for applications in which the host has no personal right.
        sSql = sSql & "     LEFT  JOIN (TSF_HoteDroitResto INNER JOIN TSF_DroitResto AS DRH ON DRH.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id) ON (TSF_Hote.Hote_Id = TSF_HoteDroitResto.Hote_Id AND DRH.Appli_id = TSF_DroitResto.Appli_id)"
        sSql = sSql & "   WHERE TSF_DroitRestoGrille.DroitRestoGrille_Usage IS NOT NULL"
        sSql = sSql & "     AND TSF_HoteDroitResto.Hote_Id IS Null "
        sSql = sSql & "   GROUP BY TSF_Hote.Hote_Id, TSF_DroitResto.Appli_Id, TSF_DroitRestoGrille.DroitRestoGrille_Usage"
        sSql = sSql & "   UNION"
        ' The second branch reads rights only from TSF_HoteDroitResto. The regime is LEFT JOINed
        ' here but plays no part in the filter.
        sSql = sSql & "   SELECT tsf_hote.hote_id, tsf_droitresto.appli_id, "
        sSql = sSql & "     tsf_droitrestogrille.droitrestogrille_usage AS usage, "
        sSql = sSql & "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2)  = 2  AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, "
        sSql = sSql & "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4)  = 4  AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, "
        sSql = sSql & "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8)  = 8  AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, "
        sSql = sSql & "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, "
        sSql = sSql & "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, "
        sSql = sSql & "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, "
        sSql = sSql & "     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1)  = 1  AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche"
        sSql = sSql & "   FROM tsf_hote"
        sSql = sSql & "     INNER JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        sSql = sSql & "     LEFT  JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id"
        sSql = sSql & "     LEFT  JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        sSql = sSql & "     INNER JOIN tsf_hotedroitresto ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id "
        sSql = sSql & "     LEFT  JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id "
        sSql = sSql & "     LEFT  JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id"
        sSql = sSql & "   WHERE tsf_droitrestogrille.droitrestogrille_usage IS NOT NULL"
        sSql = sSql & "   GROUP BY tsf_hote.hote_id, tsf_droitresto.appli_id,tsf_droitrestogrille.droitrestogrille_usage"
        sSql = sSql & " ) AS MaTable"
        ' Because the first branch drops applications in which the host has a personal right, each
        ' host/application pair normally comes from one branch. The outer bool_or still ORs both
        ' branches when they overlap, for example when Appli_id is NULL and the exclusion equality
        ' cannot match.
        sSql = sSql & " GROUP BY Hote_Id, Appli_Id, Usage;"
        sSql = sSql & " ALTER TABLE hoteplagehoraireusage OWNER TO postgres;"

        If Variables.BDD.ExecuteCommand(sSql, False) = False Then
            Return False
        End If

        ' Computes the same seven flags as the view, but for one host ($1), usage ($2) and
        ' application ($3), and returns them as a single record. Because the return type is
        ' record, a caller using it in FROM must supply a column definition list.
        sSql = "  CREATE OR REPLACE FUNCTION grillehebdo(hote_id int4, usage int4, appli int4)" & vbCrLf
        sSql = sSql & "   RETURNS record AS" & vbCrLf
        sSql = sSql & " $BODY$DECLARE " & vbCrLf
        sSql = sSql & " PlanningSemaine RECORD; " & vbCrLf
        sSql = sSql & " BEGIN" & vbCrLf
        ' Each inner branch aggregates without GROUP BY, so it always returns exactly one row,
        ' with every flag NULL when nothing matches. UNION merges two identical all-NULL rows into
        ' one, so a host with no matching right gets NULL for every day, not false.
        sSql = sSql & " SELECT bool_or(matable.lundi) AS lundi, bool_or(matable.mardi) AS mardi, bool_or(matable.mercredi) AS mercredi, bool_or(matable.jeudi) AS jeudi, bool_or(matable.vendredi) AS vendredi, bool_or(matable.samedi) AS samedi, bool_or(matable.dimanche) AS dimanche" & vbCrLf
        sSql = sSql & " " & vbTab & "INTO PlanningSemaine " & vbCrLf
        sSql = sSql & " FROM ( " & vbCrLf
        sSql = sSql & "   SELECT bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche" & vbCrLf
        sSql = sSql & "   FROM tsf_hote" & vbCrLf
        sSql = sSql & "    JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" & vbCrLf
        sSql = sSql & "    LEFT JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id" & vbCrLf
        sSql = sSql & "    JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" & vbCrLf
        sSql = sSql & "    JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id" & vbCrLf
        sSql = sSql & "    LEFT JOIN tsf_droitresto ON tsf_regimedroitresto.droitresto_id = tsf_droitresto.droitresto_id" & vbCrLf
        sSql = sSql & "    LEFT JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id" & vbCrLf
        sSql = sSql & "    LEFT JOIN (tsf_hotedroitresto" & vbCrLf
        sSql = sSql & "    JOIN tsf_droitresto drh ON drh.droitresto_id = tsf_hotedroitresto.droitresto_id) ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id AND drh.appli_id = tsf_droitresto.appli_id" & vbCrLf
        ' The same exclusion as in the view applies here: regime rights count only where the host
        ' has no personal right in that application.
        sSql = sSql & "   WHERE tsf_droitrestogrille.droitrestogrille_usage IS NOT NULL AND tsf_hotedroitresto.hote_id IS NULL" & vbCrLf
        sSql = sSql & "    AND tsf_droitresto.appli_id = $3" & vbCrLf
        sSql = sSql & "    AND tsf_droitrestogrille.droitrestogrille_usage = $2" & vbCrLf
        sSql = sSql & "    AND tsf_hote.hote_id = $1 " & vbCrLf
        sSql = sSql & " UNION " & vbCrLf
        sSql = sSql & "   SELECT bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche" & vbCrLf
        sSql = sSql & "   FROM tsf_hote" & vbCrLf
        sSql = sSql & "    JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" & vbCrLf
        sSql = sSql & "    LEFT JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id" & vbCrLf
        sSql = sSql & "    LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" & vbCrLf
        sSql = sSql & "    JOIN tsf_hotedroitresto ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id" & vbCrLf
        sSql = sSql & "    LEFT JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id" & vbCrLf
        sSql = sSql & "    LEFT JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id" & vbCrLf
        sSql = sSql & "   WHERE tsf_droitrestogrille.droitrestogrille_usage IS NOT NULL" & vbCrLf
        sSql = sSql & "    AND tsf_droitresto.appli_id = $3" & vbCrLf
        sSql = sSql & "    AND tsf_droitrestogrille.droitrestogrille_usage = $2" & vbCrLf
        sSql = sSql & "    AND tsf_hote.hote_id = $1 " & vbCrLf
        sSql = sSql & " ) matable;" & vbCrLf
        ' When several rows exist, SELECT INTO keeps only the first. The outer aggregate always
        ' produces exactly one row, so the record is always filled.
        sSql = sSql & " RETURN PlanningSemaine; " & vbCrLf
        sSql = sSql & " END; " & vbCrLf
        sSql = sSql & " $BODY$" & vbCrLf
        sSql = sSql & "   LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' As with importtables4, the ALTER must repeat the full signature to identify the
        ' function.
        sSql = sSql & " ALTER FUNCTION grillehebdo(hote_id int4, usage int4, appli int4) OWNER TO postgres;" & vbCrLf

        ' This is the last schema step, and the version number is written only after it has
        ' succeeded.
        If Variables.BDD.ExecuteCommand(sSql, False) = False Then
            Return False
        End If

        'Modification du numéro de version
        sSql = "UPDATE ZZZ_Parametre "
        sSql = sSql & " SET "
        ' The version is stored as the text '24'. If any earlier step returned False, this UPDATE
        ' never runs, so the previous value stays in place.
        sSql = sSql & vbTab & "Parametre_Valeur = '24' "
        sSql = sSql & "WHERE Parametre_Nom = 'VersionBDD' "
        'Exécution de la requête
        If Variables.BDD.ExecuteUpdate(sSql, False) = False Then Return False

        'Commit de la transaction
        If Variables.BDD.CommitTransaction = False Then
            ' The commit must come before Close, because closing a PostgreSQL connection with a
            ' transaction still open discards the uncommitted work.
            Return False
        End If

        'Fermeture de la connexion
        If Variables.BDD.Close() = False Then
            ' This False comes after a successful commit, so the caller can receive False while
            ' the database already reports version 24.
            Return False
        End If


        ' True here means the schema changes, the version update, the commit and the close all
        ' succeeded.
        Return True
    End Function


End Class
