' Brings the PostgreSQL database reached through Variables.BDD up to schema versions 10 and 11,
' one shared method per version. Each method keeps the same fixed order: open the connection,
' begin a transaction, run its statements, write the new number into the VersionBDD row of
' ZZZ_Parametre, commit, then close. A step that reports failure makes the method return False at
' once, so later steps are skipped. Because the version write comes after every other statement
' and before the commit, it is never committed without them. Version 10 only defines two
' dblink-based import functions; version 11 changes tables and data.
Option Strict Off
Option Explicit On 

Imports System.Data
Imports System.Data.Common
Imports System.Data.Odbc
Imports System.Threading

Partial Public Class DataBase

#Region "Database functions - General"

    ''' <summary>
    ''' Returns True only when every call, commit and close included, has reported success; False
    ''' means the run stopped at the first failing call and nothing after it ran.
    ''' </summary>
    Private Shared Function UpgradeV10() As Boolean

        '=======================================================================================================================
        'PASSAGE A LA VERSION V10
        '=======================================================================================================================

        If Not Variables.BDD.Open Then
            Return False
        End If

        ' All statements below share this one transaction. PostgreSQL treats CREATE FUNCTION as
        ' transactional, so the two functions and the new version number become visible together
        ' at commit.
        If Not Variables.BDD.BeginTransaction(False) Then
            Return False
        End If

        ' One string buffer is rebuilt for each statement; every block starts with a plain
        ' assignment so text from the previous statement never leaks into the next.
        Dim sSQL As String = ""

        'Fonction d'import des données de configuration globale
        sSQL = "CREATE OR REPLACE FUNCTION importtables1( ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
        ' importtables1 takes two varchar arguments, named Connect and Annee by the aliases below.
        ' Connect is passed to dblink as its connection, and each INSERT copies the rows returned
        ' by the remote query into the local table of the same name.
        sSQL += "$BODY$DECLARE" & vbCrLf
        sSQL += "Connect ALIAS FOR $1;" & vbCrLf
        sSQL += "Annee ALIAS FOR $2;" & vbCrLf
        sSQL += "BEGIN" & vbCrLf
        sSQL += "-- Récupération des données de configuration globale" & vbCrLf
        ' These inserts add to whatever the local tables already hold; nothing in the function
        ' deletes or merges rows first, so it is meant for tables that are being filled.
        sSQL += "INSERT INTO ZZZ_CarteSpecial" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')" & vbCrLf
        ' dblink returns untyped records, so each AS Table1(...) list must give the remote columns
        ' in the order the remote SELECT * returns them. The local SELECT * then inserts by
        ' position, so the local table's column order must match the same list.
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  cartespecial_carte int4," & vbCrLf
        sSQL += "  cartespecial_proprietaire char(50)," & vbCrLf
        sSQL += "  cartespecial_note char(150)," & vbCrLf
        sSQL += "  cartespecial_mnt_debit int4," & vbCrLf
        sSQL += "  cartespecial_fonction int2," & vbCrLf
        sSQL += "  cartespecial_id numeric" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO ZZZ_Config" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  config_monnaie char(5)," & vbCrLf
        sSQL += "  config_nb_semaine int2," & vbCrLf
        sSQL += "  config_semaine_actuel int2," & vbCrLf
        sSQL += "  config_caution_use bool," & vbCrLf
        sSQL += "  config_langues varchar(10)," & vbCrLf
        sSQL += "  config_lect_secours varchar(10)," & vbCrLf
        sSQL += "  config_pcref_time varchar(50)," & vbCrLf
        sSQL += "  config_prioritaire_use bool," & vbCrLf
        sSQL += "  config_porte_ouverte int2," & vbCrLf
        sSQL += "  config_semaine_changement int2," & vbCrLf
        sSQL += "  config_pdj_debut time," & vbCrLf
        sSQL += "  config_pdj_fin time," & vbCrLf
        sSQL += "  config_pdj_use bool," & vbCrLf
        sSQL += "  config_dej_debut time," & vbCrLf
        sSQL += "  config_dej_fin time," & vbCrLf
        sSQL += "  config_dej_use bool," & vbCrLf
        sSQL += "  config_din_debut time," & vbCrLf
        sSQL += "  config_din_fin time," & vbCrLf
        sSQL += "  config_din_use bool," & vbCrLf
        sSQL += "  config_coll_debut time," & vbCrLf
        sSQL += "  config_coll_fin time," & vbCrLf
        sSQL += "  config_coll_use bool," & vbCrLf
        sSQL += "  config_gout_debut time," & vbCrLf
        sSQL += "  config_gout_fin time," & vbCrLf
        sSQL += "  config_gout_use bool," & vbCrLf
        sSQL += "  config_id int2," & vbCrLf
        sSQL += "  config_extra_use bool" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO ZZZ_Parametre" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  parametre_nom varchar(25)," & vbCrLf
        sSQL += "  parametre_valeur varchar(50)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO ZZZ_Passerelle" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  passerelle_id numeric," & vbCrLf
        sSQL += "  passerelle_nom char(30)," & vbCrLf
        sSQL += "  passerelle_chemin_appli char(100)," & vbCrLf
        sSQL += "  passerelle_chemin_echg char(100)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO ZZZ_ServeurId" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  serveurid_nom_table varchar(50)," & vbCrLf
        sSQL += "  serveurid_prochain_id numeric" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO ZZZ_ServeurValeur" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  serveurvaleur_nom_valeur varchar(50)," & vbCrLf
        sSQL += "  serveurvaleur_prochaine_valeur numeric" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSF_Appli" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSF_Appli')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  appli_id numeric," & vbCrLf
        sSQL += "  appli_lib varchar(20)," & vbCrLf
        sSQL += "  appli_azip char(10)," & vbCrLf
        sSQL += "  appli_nb_bornes_used int2" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSF_Niveau" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  niveau_id numeric," & vbCrLf
        sSQL += "  niveau_lib varchar(10)," & vbCrLf
        sSQL += "  categorie_id char(1)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSF_Regime" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSF_Regime')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  regime_id numeric," & vbCrLf
        sSQL += "  regime_lib varchar(30)," & vbCrLf
        sSQL += "  regime_num int4" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSF_GroupeUser" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  groupeuser_id numeric," & vbCrLf
        sSQL += "  groupeuser_lib varchar(50)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSF_DroitGroupe" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  droitgroupe_id numeric," & vbCrLf
        sSQL += "  groupeuser_id numeric," & vbCrLf
        sSQL += "  droitgroupe_droit_soft int4," & vbCrLf
        sSQL += "  droitgroupe_type_acces int2," & vbCrLf
        sSQL += "  droitgroupe_particularite varchar(20)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSF_User" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSF_User')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  user_id numeric," & vbCrLf
        sSQL += "  user_nom varchar(20)," & vbCrLf
        sSQL += "  user_pwd varchar(15)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSF_UsersInGroupe" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  groupeuser_id numeric," & vbCrLf
        sSQL += "  user_id numeric" & vbCrLf
        sSQL += ");" & vbCrLf
        ' Only TSC_AnneeSco and TSF_Vacances are filtered by Annee; every other table in this
        ' function is copied whole.
        sSQL += "INSERT INTO TSC_AnneeSco" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * " & vbCrLf
        sSQL += vbTab & "FROM TSC_AnneeSco" & vbCrLf
        ' Inside the $BODY$ text the doubled quotes are escapes, so the remote query gets Annee
        ' wrapped in single quotes. With Annee = X, the dblink text ends with WHERE
        ' AnneeSco_Annee_Sco = 'X'.
        sSQL += vbTab & "WHERE AnneeSco_Annee_Sco = ''' || Annee || '''')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  anneesco_id numeric," & vbCrLf
        sSQL += "  anneesco_annee_sco char(11)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSF_Vacances" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT TSF_Vacances.* " & vbCrLf
        sSQL += vbTab & "FROM TSF_Vacances" & vbCrLf
        ' The join keeps only holidays whose school year carries the label Annee, the same year
        ' just copied into TSC_AnneeSco, so their anneesco_id values match that row.
        sSQL += vbTab & vbTab & "INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id" & vbCrLf
        sSQL += vbTab & "WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  vacances_id numeric," & vbCrLf
        sSQL += "  anneesco_id numeric," & vbCrLf
        sSQL += "  vacances_debut date," & vbCrLf
        sSQL += "  vacances_lib varchar(30)," & vbCrLf
        sSQL += "  vacances_vac_fixe bool," & vbCrLf
        sSQL += "  vacances_ferie bool" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "RETURN;" & vbCrLf
        sSQL += "END;$BODY$" & vbCrLf
        sSQL += "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Creating the function does not run it. plpgsql checks only the body's syntax at this
        ' point, so a missing table or a missing dblink shows up only when the function is called.
        If Not Variables.BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Fonction d'import des données de la compta et de la configuration des aides
        sSQL = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
        ' importtables4 has the same shape as importtables1, but its second argument, DateJour, is
        ' spliced into the remote queries as a quoted literal and compared with date columns. It
        ' must therefore be text that the remote server reads as a date.
        sSQL += "$BODY$DECLARE" & vbCrLf
        sSQL += "Connect ALIAS FOR $1;" & vbCrLf
        sSQL += "DateJour ALIAS FOR $2;" & vbCrLf
        sSQL += "BEGIN" & vbCrLf
        sSQL += "-- Récupération des données de la compta + configuration aide" & vbCrLf
        ' AID_Source, AID_Aide, TSC_Bfm and TSC_Fqe are copied whole; only AID_HoteAide and
        ' TSC_Journal are filtered.
        sSQL += "INSERT INTO AID_Source" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  source_id numeric," & vbCrLf
        sSQL += "  source_lib varchar(50)," & vbCrLf
        sSQL += "  compte_id numeric" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO AID_Aide" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  aide_id numeric," & vbCrLf
        sSQL += "  source_id numeric," & vbCrLf
        sSQL += "  aide_usage int2," & vbCrLf
        sSQL += "  aide_mnt_aide int2" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO AID_HoteAide" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
        sSQL += vbTab & "FROM AID_HoteAide" & vbCrLf
        sSQL += vbTab & vbTab & "INNER JOIN TSF_Hote ON AID_HoteAide.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        ' LEFT JOIN keeps hosts that have no division; the Division_Id IS Null test below then
        ' accepts them instead of comparing a NULL Division_Sortante.
        sSQL += vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' An aid row is kept while its end date is on or after DateJour or empty. Its host must be
        ' current: not flagged deleted, exit date empty or after DateJour, and no division or a
        ' division not marked outgoing. With DateJour = D, an aid ending on D is kept, but a host
        ' whose exit date is D is dropped, because exit uses > while aid end uses >=.
        sSQL += vbTab & "WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || '''" & vbCrLf
        sSQL += vbTab & vbTab & "OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
        sSQL += vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        sSQL += vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        sSQL += vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  hote_id numeric," & vbCrLf
        sSQL += "  aide_id numeric," & vbCrLf
        sSQL += "  hoteaide_montant_max int2," & vbCrLf
        sSQL += "  hoteaide_date_debut date," & vbCrLf
        sSQL += "  hoteaide_date_fin date" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSC_Bfm" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSC_Bfm')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  bfm_id numeric," & vbCrLf
        sSQL += "  etab_id numeric," & vbCrLf
        sSQL += "  bfm_num numeric," & vbCrLf
        sSQL += "  bfm_titre varchar(50)," & vbCrLf
        sSQL += "  bfm_date date," & vbCrLf
        sSQL += "  bfm_user varchar(20)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSC_Fqe" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  fqe_id numeric," & vbCrLf
        sSQL += "  etab_id numeric," & vbCrLf
        sSQL += "  fqe_num numeric," & vbCrLf
        sSQL += "  fqe_titre varchar(50)," & vbCrLf
        sSQL += "  fqe_date date," & vbCrLf
        sSQL += "  fqe_user varchar(20)" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "INSERT INTO TSC_Journal" & vbCrLf
        sSQL += "SELECT *" & vbCrLf
        sSQL += "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
        sSQL += vbTab & "FROM TSC_Journal" & vbCrLf
        ' Left joins keep journal rows with no jet or no host, and their joined columns come back
        ' NULL. A row without a host can pass the second condition group only through the jet
        ' branch, and a row without a jet only through the host branch.
        sSQL += vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        sSQL += vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        sSQL += vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' First group: a successful passage whose host has a quota ending on or after DateJour or
        ' open-ended, or a successful passage with a jet; or else an account listed in
        ' TSC_CptAffect with no Bfm yet. Second group: a jet with Jet_Brule and Jet_Purge both
        ' empty, or a current host under the same rules as for AID_HoteAide.
        sSQL += vbTab & "WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        sSQL += vbTab & vbTab & "AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "SELECT DISTINCT Hote_Id " & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "FROM TSF_Quota " & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & vbTab & "OR Quota_Fin IS Null)) " & vbCrLf
        sSQL += vbTab & vbTab & "OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        sSQL += vbTab & vbTab & "OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "SELECT DISTINCT Compte_Id " & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "FROM TSC_CptAffect) " & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        sSQL += vbTab & "AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        sSQL += vbTab & vbTab & "AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        sSQL += vbTab & vbTab & "AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        sSQL += vbTab & vbTab & "OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        sSQL += vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        sSQL += "AS Table1(" & vbCrLf
        sSQL += "  journal_id numeric," & vbCrLf
        sSQL += "  hote_id numeric," & vbCrLf
        sSQL += "  journal_piece int2," & vbCrLf
        sSQL += "  journal_num_tarif int4," & vbCrLf
        sSQL += "  journal_lib_tarif varchar(50)," & vbCrLf
        sSQL += "  journal_usage int2," & vbCrLf
        sSQL += "  journal_mnt_credit int4," & vbCrLf
        sSQL += "  journal_taux_tva int4," & vbCrLf
        sSQL += "  journal_solde_avant int4," & vbCrLf
        sSQL += "  journal_mode int2," & vbCrLf
        sSQL += "  journal_anomalie int4," & vbCrLf
        sSQL += "  journal_acte int4," & vbCrLf
        sSQL += "  journal_detail varchar(50)," & vbCrLf
        sSQL += "  journal_mnt_debit int4," & vbCrLf
        sSQL += "  journal_date_heure timestamp," & vbCrLf
        sSQL += "  journal_date_heure_action timestamp," & vbCrLf
        sSQL += "  compte_id numeric," & vbCrLf
        sSQL += "  journal_local bool," & vbCrLf
        sSQL += "  journal_num_serie numeric," & vbCrLf
        sSQL += "  aide_id numeric," & vbCrLf
        sSQL += "  jet_id numeric," & vbCrLf
        sSQL += "  fqe_id numeric," & vbCrLf
        sSQL += "  bfm_id numeric," & vbCrLf
        sSQL += "  regime_id numeric," & vbCrLf
        sSQL += "  journal_passage_ok bool," & vbCrLf
        sSQL += "  journal_user varchar(20)," & vbCrLf
        sSQL += "  journal_majoration int2," & vbCrLf
        sSQL += "  caution_id numeric" & vbCrLf
        sSQL += ");" & vbCrLf
        sSQL += "RETURN;" & vbCrLf
        sSQL += "END;$BODY$" & vbCrLf
        sSQL += "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Both function definitions must succeed before the version row is touched; a failure here
        ' leaves the version write unreached.
        If Not Variables.BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        ' The version is stored as text. It is written last so it is committed only together with
        ' the definitions above.
        sSQL = "UPDATE ZZZ_Parametre "
        sSQL += "SET "
        sSQL += vbTab & "Parametre_Valeur = '10' "
        sSQL += "WHERE Parametre_Nom = 'VersionBDD' "
        If Not Variables.BDD.ExecuteUpdate(sSQL, False) Then
            Return False
        End If

        If Not Variables.BDD.CommitTransaction Then
            Return False
        End If
        ' Close runs only after a successful commit, so a False from Close still leaves the
        ' upgrade committed.
        If Not Variables.BDD.Close Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Expects a database at version 10 in which tsc_periode, tsf_appli, cft_caisse, cft_article,
    ''' cft_articlecaisse, tsc_disktg and TSC_Compte exist. Any missing one makes its statement fail
    ''' and the method return False.
    ''' </summary>
    Private Shared Function UpgradeV11() As Boolean

        '=======================================================================================================================
        'PASSAGE DE LA VERSION V10 A LA VERSION V11
        '=======================================================================================================================

        If Not Variables.BDD.Open Then
            Return False
        End If

        If Not Variables.BDD.BeginTransaction(False) Then
            Return False
        End If

        Dim sSQL As String = ""

        'Ajout du champ appli_id à la table des plages
        sSQL = "ALTER TABLE tsc_periode ADD COLUMN appli_id numeric NOT NULL;" & vbCrLf
        ' PostgreSQL refuses to add a NOT NULL column with no default to a table that already
        ' holds rows, so this step succeeds only while tsc_periode is empty.
        If Not Variables.BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If
        ' The column must exist before this constraint can name it, hence the separate earlier
        ' statement. RESTRICT on both actions means a tsf_appli row still used by a period can be
        ' neither deleted nor renumbered.
        sSQL = "ALTER TABLE tsc_periode ADD CONSTRAINT fk_periode_appli FOREIGN KEY (appli_id) REFERENCES tsf_appli (appli_id) " & _
                    "   ON UPDATE RESTRICT ON DELETE RESTRICT;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If
        ' The index on the new foreign-key column serves lookups of periods by application and the
        ' RESTRICT checks made when tsf_appli rows change.
        sSQL = "CREATE INDEX tsc_periode_fk3" & vbCrLf & _
                "ON tsc_periode" & vbCrLf & _
                " USING btree (appli_id);" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If
        ' cft_ecran must be created before cft_articleecran, whose foreign key references it.
        ' Deleting a cft_caisse row cascades to its screens and, through the next table's cascade,
        ' to their button assignments.
        sSQL = " CREATE TABLE cft_ecran " & _
               " (" & _
               " ecran_id numeric NOT NULL, " & _
               " ecran_num smallint NOT NULL, " & _
               " ecran_lib character varying(50), " & _
               " caisse_id numeric NOT NULL, " & _
               " CONSTRAINT cft_ecran_pkey PRIMARY KEY (ecran_id)," & _
               " CONSTRAINT cft_ecran_ecran_id_fkey FOREIGN KEY (caisse_id)" & _
               " REFERENCES cft_caisse (caisse_id) MATCH SIMPLE" & _
               " ON UPDATE NO ACTION ON DELETE CASCADE" & _
               " ) " & _
               " WITHOUT OIDS;" & vbCrLf
        sSQL += " ALTER TABLE cft_ecran OWNER TO postgres;" & vbCrLf
        sSQL += " COMMENT ON COLUMN cft_ecran.ecran_id IS 'Identifiant de l''écran';" & vbCrLf
        sSQL += " COMMENT ON COLUMN cft_ecran.ecran_num IS 'Numéro de l''écran';" & vbCrLf
        sSQL += " COMMENT ON COLUMN cft_ecran.ecran_lib IS 'Libellé de l''écran';" & vbCrLf
        sSQL += " COMMENT ON COLUMN cft_ecran.caisse_id IS 'Clé étrangère de CFT_Caisse';" & vbCrLf
        ' These fragments carry no line break, so the leading space on each piece is what keeps
        ' the words apart once they are joined.
        sSQL += " CREATE INDEX fk_cft_caisse"
        sSQL += " ON cft_ecran"
        sSQL += " Using btree (caisse_id);" & vbCrLf
        sSQL += " CREATE INDEX fk_cft_ecran"
        sSQL += " ON cft_ecran"
        sSQL += " Using btree (ecran_id);" & vbCrLf
        ' The table, owner, column comments and indexes go as one multi-statement string in a
        ' single call, so one False covers the whole batch.
        If Not Variables.BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If
        ' The old cft_articlecaisse is dropped with its rows; nothing in this method copies them
        ' into cft_articleecran.
        sSQL = "DROP TABLE cft_articlecaisse;" & vbCrLf
        ' Each row places one article on one screen at a button index. Deleting the screen or the
        ' article removes the row, and a change of article_id cascades into it. Unlike cft_ecran,
        ' this table is created WITH OIDS.
        sSQL += " CREATE TABLE cft_articleecran" & _
               " (" & _
               " article_id numeric NOT NULL, " & _
               " articleecran_index_bouton smallint NOT NULL," & _
               " articleecran_id numeric NOT NULL, " & _
               " ecran_id numeric NOT NULL, " & _
               " CONSTRAINT cft_articleecran_pkey PRIMARY KEY (articleecran_id)," & _
               " CONSTRAINT cft_articleecran_ecran_id_fkey FOREIGN KEY (ecran_id)" & _
               " REFERENCES cft_ecran (ecran_id) MATCH SIMPLE" & _
               " ON UPDATE NO ACTION ON DELETE CASCADE," & _
               " CONSTRAINT fk_cft_arti_cft_artic_cft_arti FOREIGN KEY (article_id)" & _
               " REFERENCES cft_article (article_id) MATCH SIMPLE" & _
               " ON UPDATE CASCADE ON DELETE CASCADE" & _
               " ) " & _
               " WITH OIDS;" & vbCrLf
        sSQL += " ALTER TABLE cft_articleecran OWNER TO postgres;" & vbCrLf
        sSQL += " COMMENT ON COLUMN cft_articleecran.article_id IS 'Identifiant article';" & vbCrLf
        sSQL += " COMMENT ON COLUMN cft_articleecran.articleecran_id IS 'Identifiant ArticleEcran';" & vbCrLf
        sSQL += " COMMENT ON COLUMN cft_articleecran.ecran_id IS 'Clé étrangère de CFT_Ecran';" & vbCrLf
        sSQL += " CREATE INDEX cft_articlecaisse_fk"
        sSQL += " ON cft_articleecran"
        sSQL += " Using btree (article_id);" & vbCrLf
        sSQL += " CREATE INDEX fk_cft_articleecran"
        sSQL += " ON cft_articleecran"
        sSQL += " Using btree (ecran_id);" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        sSQL = "ALTER TABLE tsc_disktg " & vbCrLf & _
               vbTab & "ADD COLUMN disktg_mnt_degradation int4;" & vbCrLf
        ' The new amount column is nullable with no default, so existing tsc_disktg rows simply
        ' get NULL and this step works on filled tables.
        If Not Variables.BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Pre initialisation des comptes bloqués (mais par bloquable) (cf Demande B028)
        sSQL = "UPDATE TSC_Compte"
        ' Only the accounts with ids 1 and 2 are touched; every other account keeps its current
        ' Compte_Bloque value.
        sSQL = sSQL & " SET "
        sSQL = sSQL & vbTab & "Compte_Bloque = TRUE "
        sSQL = sSQL & "WHERE Compte_Id = 1 OR Compte_Id = 2 "
        If Not Variables.BDD.ExecuteUpdate(sSQL, False) Then
            Return False
        End If

        ' The bump to 11 follows every schema and data change above, so it is committed only
        ' together with them.
        sSQL = "UPDATE ZZZ_Parametre "
        sSQL += " SET "
        sSQL += vbTab & "Parametre_Valeur = '11' "
        sSQL += "WHERE Parametre_Nom = 'VersionBDD' "
        If Not Variables.BDD.ExecuteUpdate(sSQL, False) Then
            Return False
        End If

        ' The commit is the point at which all V11 changes and the new version number take effect
        ' at once; Close is attempted only after it succeeds.
        If Not Variables.BDD.CommitTransaction Then
            Return False
        End If
        If Not Variables.BDD.Close Then
            Return False
        End If

        Return True

    End Function

#End Region

End Class
