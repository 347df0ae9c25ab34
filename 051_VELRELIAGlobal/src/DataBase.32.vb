' Upgrades the schema and some data of the PostgreSQL database to version 45 in one call. It sends
' a fixed sequence of SQL batches through the shared BDD helper, all inside one transaction. Each
' batch is built in the Commande string and passed to ExecuteCommand or ExecuteUpdate, and the
' first call that reports failure makes the method return False, so the version stamp and the
' commit at the end are reached only when every earlier batch succeeded. The order of batches
' matters. Views are dropped before a column they read is widened, columns exist before they are
' filled or listed in import functions, the balance table and its trigger function exist before
' the trigger, and a new nullable column is filled before it is made NOT NULL.
Imports System.Math
Imports VELRELIA.Data
Imports VELRELIA.Data.Tables
Imports VELRELIA.Data.Enumerations
Imports VELRELIA.Data.Structures
Imports VELRELIA.Configuration
Imports VELRELIA.Communication.TsMsgQueries
Imports VELRELIA.BaguetteMagique

Imports VELRELIA.Fonctions
Imports Infragistics.Win.UltraWinGrid

Partial Public Class DataBase

#Region "Mise à jour de la base"

    ''' <summary>
    ''' Returns True only after every batch has run, the transaction has been committed and the
    ''' connection closed. Every step is written as If Not ... Then Return False, so any failing
    ''' step ends the method at once and the later batches, the version update and the commit are
    ''' skipped.
    ''' </summary>
    Private Shared Function UpgradeV45() As Boolean
        ' The connection must open before a transaction can start on it. A failure here returns
        ' False before anything has been sent to the database.
        If Not BDD.Open() Then Return False
        ' Every later statement, including the calls to TransformerRibEnIbanBic and
        ' Corriger__TSC_HoteCompteSolde, runs after this transaction has begun. The only
        ' CommitTransaction call sits at the very end of the method.
        If Not BDD.BeginTransaction(False) Then Return False

        ' Ajouter les champs IBanBic sur TsHoteRib (TS) et DiskTG (Recup)
        Dim Commande As String = " ALTER TABLE tsc_hoterib ADD COLUMN hoterib_bic character varying(15);" + vbCrLf
        ' STORAGE EXTENDED lets PostgreSQL compress the new text column and move long values out
        ' of line. The COMMENT ON that follows documents the column in the catalog only and has no
        ' effect on the data.
        Commande &= " ALTER TABLE tsc_hoterib ALTER COLUMN hoterib_bic SET STORAGE EXTENDED;" + vbCrLf
        Commande &= " COMMENT ON COLUMN tsc_hoterib.hoterib_bic IS 'Bank Identification Code';" + vbCrLf
        ' The three statements go to the server as one string separated by semicolons. If
        ' ExecuteCommand reports a failure for this batch, the tsc_disktg batch and everything
        ' after it never run.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False
        ' tsc_disktg receives both an iban column of length 35 and a bic column of length 15. The
        ' bic length is the same as the one just added to tsc_hoterib, so a value that fits one
        ' column fits the other.
        Commande = " ALTER TABLE tsc_disktg ADD COLUMN hoterib_iban character varying(35);" + vbCrLf
        Commande &= " ALTER TABLE tsc_disktg ALTER COLUMN hoterib_iban SET STORAGE EXTENDED;" + vbCrLf
        Commande &= " COMMENT ON COLUMN tsc_disktg.hoterib_iban IS 'International Bank Account Number';" + vbCrLf
        Commande &= " ALTER TABLE tsc_disktg ADD COLUMN hoterib_bic character varying(15);" + vbCrLf
        Commande &= " ALTER TABLE tsc_disktg ALTER COLUMN hoterib_bic SET STORAGE EXTENDED;" + vbCrLf
        Commande &= " COMMENT ON COLUMN tsc_disktg.hoterib_bic IS 'Bank Identification Code';" + vbCrLf
        ' This batch is followed by the TransformerRibEnIbanBic call. By the time that call runs,
        ' the bic columns on both tables and the iban column on tsc_disktg already exist.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        'MAJ pour les élèves ayant un RIB uniquement (pas d'IBanBic)
        If Not TransformerRibEnIbanBic(False) Then Return False

        'Ajout du champ Config_NormeSepa_IbanBic : à false, utiliser uniquement RIB, à true utiliser le couple IBanBic
        Commande = "ALTER TABLE zzz_config ADD COLUMN config_normesepa_ibanbic bool NOT NULL DEFAULT true; " + vbCrLf
        ' Because the column is NOT NULL with DEFAULT true, PostgreSQL fills every existing
        ' zzz_config row with true when the column is added. Without the default, adding a NOT
        ' NULL column to a table that already has rows would fail.
        Commande &= " COMMENT ON COLUMN zzz_config.config_normesepa_ibanbic IS 'Utiliser la norme SEPA a savoir IBAN-BIC au lieu des anciens RIB';" + vbCrLf
        ' The explicit UPDATE sets the same value the default already wrote. It leaves every
        ' configuration row with the new flag set to True after the upgrade.
        Commande &= " UPDATE zzz_config SET config_normesepa_ibanbic = True;"
        ' The new column must exist before the rewritten importtables1 below runs, because that
        ' function lists config_normesepa_ibanbic in its column definition for ZZZ_Config.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        'Nouveau format de la fonction ImporterTables1
        Commande = "CREATE OR REPLACE FUNCTION importtables1(character varying, character varying)" + vbCrLf
        ' CREATE OR REPLACE keeps the function name and its two varchar arguments, so callers that
        ' invoke importtables1 with two strings keep working while the body changes.
        Commande &= " RETURNS void AS" + vbCrLf
        ' The body is delimited by the dollar-quote tag $BODY$, so the single quotes used inside
        ' the remote queries need no escaping at the outer level.
        Commande &= " $BODY$DECLARE" + vbCrLf
        ' ALIAS FOR gives names to the positional parameters. Connect, the first argument, is the
        ' dblink connection string. Annee, the second, is compared with
        ' TSC_AnneeSco.AnneeSco_Annee_Sco when the holidays are filtered further down.
        Commande &= " Connect ALIAS FOR $1;" + vbCrLf
        Commande &= " Annee ALIAS FOR $2;" + vbCrLf
        Commande &= " BEGIN " + vbCrLf
        Commande &= " -- Récupération des données de configuration globale" + vbCrLf
        Commande &= " INSERT INTO ZZZ_CarteSpecial" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        ' dblink runs the quoted query on the database named by Connect and returns anonymous
        ' records. The AS Table1(...) list that follows is required to give those records column
        ' names and types. The list must match the remote columns in order and type, because the
        ' local INSERT ... SELECT * maps columns by position.
        Commande &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " cartespecial_carte int4," + vbCrLf
        Commande &= " cartespecial_proprietaire varchar(50)," + vbCrLf
        Commande &= " cartespecial_note varchar(150)," + vbCrLf
        Commande &= " cartespecial_mnt_debit int4," + vbCrLf
        Commande &= " cartespecial_fonction int2," + vbCrLf
        Commande &= " cartespecial_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        ' Each INSERT here appends rows to the local table and does not replace them. Every target
        ' table also appears in the TRUNCATE list of deletetablesdistantes, which is rebuilt
        ' further down.
        Commande &= " INSERT INTO ZZZ_Config" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " config_monnaie char(5)," + vbCrLf
        Commande &= " config_nb_semaine int2," + vbCrLf
        Commande &= " config_semaine_actuel int2," + vbCrLf
        Commande &= " config_caution_use bool," + vbCrLf
        Commande &= " config_langues varchar(10)," + vbCrLf
        Commande &= " config_lect_secours varchar(10)," + vbCrLf
        Commande &= " config_pcref_time varchar(50)," + vbCrLf
        Commande &= " config_prioritaire_use bool," + vbCrLf
        Commande &= " config_porte_ouverte int2," + vbCrLf
        Commande &= " config_semaine_changement int2," + vbCrLf
        Commande &= " config_pdj_debut time," + vbCrLf
        Commande &= " config_pdj_fin time," + vbCrLf
        Commande &= " config_pdj_use bool," + vbCrLf
        Commande &= " config_dej_debut time," + vbCrLf
        Commande &= " config_dej_fin time," + vbCrLf
        Commande &= " config_dej_use bool," + vbCrLf
        Commande &= " config_din_debut time," + vbCrLf
        Commande &= " config_din_fin time," + vbCrLf
        Commande &= " config_din_use bool," + vbCrLf
        Commande &= " config_coll_debut time," + vbCrLf
        Commande &= " config_coll_fin time," + vbCrLf
        Commande &= " config_coll_use bool," + vbCrLf
        Commande &= " config_gout_debut time," + vbCrLf
        Commande &= " config_gout_fin time," + vbCrLf
        Commande &= " config_gout_use bool," + vbCrLf
        Commande &= " config_id int2," + vbCrLf
        Commande &= " config_extra_use bool," + vbCrLf
        Commande &= " config_elecom2_lib varchar(15)," + vbCrLf
        ' config_normesepa_ibanbic is the last entry in this list because ALTER TABLE ADD COLUMN
        ' appends the new column at the end of zzz_config. Declaring it anywhere else would shift
        ' every later value by one position when SELECT * is mapped into the local table.
        Commande &= " config_normesepa_ibanbic bool" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO ZZZ_Parametre" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= "  parametre_nom varchar(25)," + vbCrLf
        Commande &= " parametre_valeur varchar(50)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO ZZZ_Passerelle" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " passerelle_id numeric," + vbCrLf
        Commande &= " passerelle_nom char(30)," + vbCrLf
        Commande &= " passerelle_chemin_appli char(100)," + vbCrLf
        Commande &= " passerelle_chemin_echg char(100)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO ZZZ_ServeurId" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " serveurid_nom_table varchar(50)," + vbCrLf
        Commande &= " serveurid_prochain_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO ZZZ_ServeurValeur" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " serveurvaleur_nom_valeur varchar(50)," + vbCrLf
        Commande &= " serveurvaleur_prochaine_valeur numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Appli" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_Appli')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " appli_id numeric," + vbCrLf
        Commande &= " appli_lib varchar(20)," + vbCrLf
        Commande &= " appli_azip char(10)," + vbCrLf
        Commande &= " appli_nb_bornes_used int2" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Niveau" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " niveau_id numeric," + vbCrLf
        Commande &= " niveau_lib varchar(10)," + vbCrLf
        Commande &= " categorie_id char(1)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Regime" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_Regime')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " regime_id numeric," + vbCrLf
        Commande &= " regime_lib varchar(30)," + vbCrLf
        Commande &= " regime_num int4" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_GroupeUser" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " groupeuser_id numeric," + vbCrLf
        Commande &= " groupeuser_lib varchar(50)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_DroitGroupe" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " droitgroupe_id numeric," + vbCrLf
        Commande &= " groupeuser_id numeric," + vbCrLf
        Commande &= " droitgroupe_droit_soft int4," + vbCrLf
        Commande &= " droitgroupe_type_acces int2," + vbCrLf
        Commande &= " droitgroupe_particularite varchar(50)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_User" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_User')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " user_id numeric," + vbCrLf
        Commande &= " user_nom varchar(20)," + vbCrLf
        Commande &= " user_pwd varchar(15)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_UsersInGroupe" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " groupeuser_id numeric," + vbCrLf
        Commande &= " user_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSC_AnneeSco" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " anneesco_id numeric," + vbCrLf
        Commande &= " anneesco_annee_sco char(11)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Vacances" + vbCrLf
        Commande &= " SELECT * " + vbCrLf
        ' Unlike the global tables above, TSF_Vacances is not copied in full. The remote query
        ' joins it to TSC_AnneeSco and keeps only the holidays of the school year passed in Annee.
        Commande &= " FROM dblink(Connect, 'SELECT TSF_Vacances.* " + vbCrLf
        Commande &= " FROM TSF_Vacances" + vbCrLf
        Commande &= " INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id" + vbCrLf
        ' Inside the function source, ''' || Annee || ''' closes the quoted query text, appends
        ' the value of Annee, and reopens the text with an embedded quote. For Annee = ABC, the
        ' remote server receives WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = 'ABC'.
        Commande &= " WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " vacances_id numeric," + vbCrLf
        Commande &= " anneesco_id numeric," + vbCrLf
        Commande &= " vacances_debut date," + vbCrLf
        Commande &= " vacances_lib varchar(30)," + vbCrLf
        Commande &= " vacances_vac_fixe bool," + vbCrLf
        Commande &= " vacances_ferie bool" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSC_AnneeCivile" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSC_AnneeCivile')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " anneecivile_id numeric," + vbCrLf
        Commande &= " anneecivile_lib varchar(50)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSC_Periode" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSC_Periode')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " periode_id numeric," + vbCrLf
        Commande &= " anneesco_id numeric," + vbCrLf
        Commande &= " anneecivile_id numeric," + vbCrLf
        Commande &= " periode_lib varchar(30)," + vbCrLf
        Commande &= " periode_num_trim int2," + vbCrLf
        Commande &= " periode_nbr_jours int2," + vbCrLf
        Commande &= " appli_id numeric," + vbCrLf
        Commande &= " periode_debut timestamp," + vbCrLf
        Commande &= " periode_fin timestamp" + vbCrLf
        Commande &= " );" + vbCrLf
        ' The function returns void. Its only effect is the rows inserted above, in the order
        ' written, so TSF_Vacances is loaded after TSC_AnneeSco and TSC_Periode after
        ' TSC_AnneeCivile.
        Commande &= " RETURN;" + vbCrLf
        Commande &= " END;$BODY$" + vbCrLf
        Commande &= " LANGUAGE 'plpgsql' VOLATILE;" + vbCrLf
        ' Hands ownership of the new function to the postgres role, the same owner given to every
        ' view, table and function this upgrade creates.
        Commande &= " ALTER FUNCTION importtables1(character varying, character varying) OWNER TO postgres;" + vbCrLf
        ' PL/pgSQL checks only the syntax of the body at creation. The tables and the dblink
        ' function are resolved when importtables1 is called, so this step can succeed even though
        ' no import runs now.
        If Not BDD.ExecuteUpdate(Commande, False) Then Return False

        ' Le libellé des messages passe à 255 caractères
        Commande = " ALTER TABLE tsf_message ALTER COLUMN message_lib TYPE character varying(255);" + vbCrLf
        ' The matching importtables3 body below declares message_lib as varchar(255). That
        ' declaration lines up with the width set here.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        ' Il se peut que des photos de chemin long aient été saisie, du coup il faut élargir ce champ
        ' sauf que la vue hoteself a besoin de supprimer la vue hoteexport qui fait appel à hoteself ....
        ' De plus, si il existe d'autres vues utilisant le champ, il faudra aussi la recréer...
        Commande = " DROP VIEW hoteexport;" + vbCrLf
        ' hoteexport is dropped before hoteself because, as the comment above states, it refers to
        ' hoteself. PostgreSQL refuses to drop a view that another view depends on unless CASCADE
        ' is given.
        Commande &= " DROP VIEW hoteself;" + vbCrLf
        ' PostgreSQL will not change the type of a column that a view reads, so both views must be
        ' gone before hote_photo can be widened. If another view still used hote_photo, this
        ' statement would make the batch fail.
        Commande &= " ALTER TABLE tsf_hote ALTER COLUMN hote_photo TYPE character varying(255);" + vbCrLf
        ' From here until hoteexport is recreated further down, only hoteself is rebuilt. Anything
        ' that reads hoteexport inside this transaction before that point would not find the view.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False
        ' hoteself avait une colonne Self et une colonne Resa en moins (reserve)
        ' Conséquence, changement d'ordre des colonnes par rapport à la vueinitiale
        Commande = " CREATE OR REPLACE VIEW hoteself AS " + vbCrLf
        ' The column list ends with the hoteprofil columns and hote_carte_expiration. Because
        ' CREATE OR REPLACE VIEW follows the order written here, code that reads these columns by
        ' position sees that order.
        Commande &= " SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte_codee, tsf_hote.hote_id, tsf_hote.hote_elecom,"
        Commande &= "   tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_elesexe, tsf_hote.hote_mode, tsf_hote.hote_carte_pass,"
        Commande &= "   tsf_hote.hote_cas_particulier, tsf_hote.hote_photo, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime,"
        Commande &= "   tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_divcod, "
        Commande &= "   tsf_etab.etab_id, tsf_etab.etab_nom,"
        Commande &= "   tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.hoteprofil_forfait_module, tsf_hoteprofil.hoteprofil_reserve, tsf_hote.hote_carte_expiration" + vbCrLf
        Commande &= " FROM tsf_hote" + vbCrLf
        Commande &= " LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" + vbCrLf
        Commande &= " LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id" + vbCrLf
        ' This is an inner join, unlike the other three. A host whose etab_id matches no tsf_etab
        ' row does not appear in hoteself at all.
        Commande &= " JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" + vbCrLf
        ' A LEFT JOIN keeps hosts that have no profile row, and the hoteprofil columns come back
        ' NULL for them. A host with several profile rows would appear once per profile.
        Commande &= " LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id" + vbCrLf
        ' A host with no division is kept through division_id IS NULL, and a host in a division
        ' marked sortante is dropped. If division_id is set but matches no tsf_division row,
        ' division_sortante is NULL and the host is dropped as well.
        Commande &= " WHERE tsf_division.division_sortante = false OR tsf_hote.division_id IS NULL;" + vbCrLf
        Commande &= " ALTER TABLE hoteself OWNER TO postgres;" + vbCrLf
        ' After this batch, hoteself exists again with the widened hote_photo. hoteexport stays
        ' absent until its CREATE OR REPLACE VIEW further down.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False


        'Nouveau format de la fonction ImporterTables3
        Commande = " CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" + vbCrLf
        ' The seven arguments are all character varying. Dates such as DateJour, DateDebut and
        ' DateFin arrive as text and are pasted into the remote query between quotes, where the
        ' remote server compares them with its date columns.
        Commande &= " RETURNS void AS" + vbCrLf
        ' The tag here is written without a leading space, which is harmless: PostgreSQL takes
        ' everything between the two $BODY$ markers as the function body.
        Commande &= "$BODY$DECLARE" + vbCrLf
        Commande &= " Connect ALIAS FOR $1;" + vbCrLf
        Commande &= " DateJour ALIAS FOR $2;" + vbCrLf
        Commande &= " DateDebut ALIAS FOR $3;" + vbCrLf
        Commande &= " DateFin ALIAS FOR $4;" + vbCrLf
        Commande &= " AppliUsed ALIAS FOR $5;" + vbCrLf
        Commande &= " CptAffectUsed ALIAS FOR $6;" + vbCrLf
        ' AppliUsed, CptAffectUsed and AvecAide are not read directly in the body. They are
        ' passed, together with DateJour, to get_importwhere for each host-related table.
        Commande &= " AvecAide ALIAS FOR $7;" + vbCrLf
        Commande &= "BEGIN" + vbCrLf
        Commande &= " -- Récupération des données de configuration hote + carte jetable" + vbCrLf
        Commande &= " INSERT INTO RTD_Config" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " config_id numeric," + vbCrLf
        Commande &= " config_message_prof varchar(100)," + vbCrLf
        Commande &= " config_message_tut varchar(100)," + vbCrLf
        Commande &= " config_message_sms varchar(120)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO RTD_Grille" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " grille_id numeric," + vbCrLf
        Commande &= " grille_lun char(168)," + vbCrLf
        Commande &= " grille_mar char(168)," + vbCrLf
        Commande &= " grille_mer char(168)," + vbCrLf
        Commande &= " grille_jeu char(168)," + vbCrLf
        Commande &= " grille_ven char(168)," + vbCrLf
        Commande &= " grille_sam char(168)," + vbCrLf
        Commande &= " grille_dim char(168)," + vbCrLf
        Commande &= " grille_lib varchar(20)" + vbCrLf
        Commande &= " );" + vbCrLf
        ' The distributors are copied in full before TSF_Jet, so every jetdistrib_id carried by
        ' the imported cards already has its row locally.
        Commande &= " INSERT INTO TSF_JetDistrib" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " jetdistrib_id numeric," + vbCrLf
        Commande &= " jetdistrib_lib varchar(20)," + vbCrLf
        Commande &= " etab_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Jet" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * " + vbCrLf
        Commande &= " FROM TSF_Jet" + vbCrLf
        ' Only cards with neither a burn nor a purge timestamp are copied. A card with either one
        ' set stays on the remote side.
        Commande &= " WHERE (TSF_Jet.Jet_Brule IS Null" + vbCrLf
        Commande &= " AND TSF_Jet.Jet_Purge IS Null)')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " jet_id numeric," + vbCrLf
        Commande &= " jetdistrib_id numeric," + vbCrLf
        Commande &= " jet_cj int8," + vbCrLf
        Commande &= " tarif_id numeric," + vbCrLf
        Commande &= " jet_active timestamp," + vbCrLf
        Commande &= " jet_brule timestamp," + vbCrLf
        Commande &= " jet_purge timestamp," + vbCrLf
        Commande &= " jet_utilisateur varchar(80)," + vbCrLf
        Commande &= " jet_memo varchar(250)," + vbCrLf
        Commande &= " tarif_mnt int4" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Division" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * " + vbCrLf
        Commande &= " FROM TSF_Division" + vbCrLf
        ' Only divisions not marked sortante are imported. This matches the filter hoteself
        ' applies to the local hosts.
        Commande &= " WHERE TSF_Division.Division_Sortante = False')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " division_id numeric," + vbCrLf
        Commande &= " etab_id numeric," + vbCrLf
        Commande &= " niveau_id numeric," + vbCrLf
        Commande &= " grille_id numeric," + vbCrLf
        Commande &= " division_divcod varchar(50)," + vbCrLf
        Commande &= " division_lib varchar(20)," + vbCrLf
        Commande &= " division_sortante bool" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_HoteInfos" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" + vbCrLf
        Commande &= " FROM TSF_HoteInfos" + vbCrLf
        ' get_importwhere is called locally, in the PL/pgSQL body, before dblink sends the query.
        ' Its text result is pasted after WHERE, so it must be a valid condition for the remote
        ' server on that table. The quoted table name tells it which table the condition is for.
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " hoteinfos_id numeric," + vbCrLf
        Commande &= " hoteinfos_tel_dom varchar(20)," + vbCrLf
        Commande &= " hoteinfos_tel_bur varchar(20)," + vbCrLf
        Commande &= " hoteinfos_erenom varchar(30)," + vbCrLf
        Commande &= " hoteinfos_erepre varchar(30)," + vbCrLf
        Commande &= " hoteinfos_ereadr1 varchar(30)," + vbCrLf
        Commande &= " hoteinfos_ereadr2 varchar(30)," + vbCrLf
        Commande &= " hoteinfos_erelcom varchar(30)," + vbCrLf
        Commande &= " hoteinfos_erecld char(6)," + vbCrLf
        Commande &= " hoteinfos_elenoet char(5)," + vbCrLf
        Commande &= " hoteinfos_ereno char(5)," + vbCrLf
        Commande &= " hoteinfos_mail1 varchar(50)," + vbCrLf
        Commande &= " hoteinfos_mail2 varchar(50)," + vbCrLf
        Commande &= " hoteinfos_web varchar(50)," + vbCrLf
        Commande &= " hoteinfos_identifiant varchar(15)," + vbCrLf
        Commande &= " hoteinfos_annexe varchar(20)," + vbCrLf
        Commande &= " hoteinfos_gsm varchar(14)," + vbCrLf
        Commande &= " hoteinfos_gsm_tuteur varchar(15)," + vbCrLf
        Commande &= " hoteinfos_corres_debut date," + vbCrLf
        Commande &= " hoteinfos_corres_fin date," + vbCrLf
        Commande &= " hoteinfos_redoublant bool," + vbCrLf
        Commande &= " hoteinfos_tag1 varchar(50)," + vbCrLf
        Commande &= " hoteinfos_tag2 varchar(50)," + vbCrLf
        Commande &= " hoteinfos_lastmodif date," + vbCrLf
        Commande &= " hoteinfos_bookmark1 bool," + vbCrLf
        Commande &= " hoteinfos_bookmark2 bool," + vbCrLf
        Commande &= " hoteinfos_bookmark3 bool," + vbCrLf
        Commande &= " hoteinfos_creation date," + vbCrLf
        Commande &= " hoteinfos_immatriculation varchar(25)," + vbCrLf
        Commande &= " hoteinfos_tel_dom_bis varchar(20)," + vbCrLf
        Commande &= " hoteinfos_tel_bur_bis varchar(20)," + vbCrLf
        Commande &= " hoteinfos_erenom_bis varchar(30)," + vbCrLf
        Commande &= " hoteinfos_erepre_bis varchar(30)," + vbCrLf
        Commande &= " hoteinfos_ereadr1_bis varchar(30)," + vbCrLf
        Commande &= " hoteinfos_ereadr2_bis varchar(30)," + vbCrLf
        Commande &= " hoteinfos_erecld_bis char(6)," + vbCrLf
        Commande &= " hoteinfos_erelcom_bis varchar(30)," + vbCrLf
        Commande &= " hoteinfos_mail2_bis varchar(50)," + vbCrLf
        Commande &= " hoteinfos_gsm_tuteur_bis varchar(15)," + vbCrLf
        Commande &= " hoteinfos_ine char(11)," + vbCrLf
        Commande &= " hoteinfos_numelv numeric," + vbCrLf
        Commande &= " hoteinfos_loginservice varchar(20),"
        Commande &= " hoteinfos_pwdservice varchar(20)," + vbCrLf
        Commande &= " hoteinfos_autoriseservice bool," + vbCrLf
        Commande &= " hoteinfos_bloquelogin bool" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Hote" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        ' Only TSF_Hote.* is selected, so the column list that follows must reproduce every
        ' tsf_hote column in table order. That includes hote_photo at its new width of 255 and
        ' hote_carte3 at the end.
        Commande &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" + vbCrLf
        Commande &= " FROM TSF_Hote" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " regime_id numeric," + vbCrLf
        Commande &= " division_id numeric," + vbCrLf
        Commande &= " etab_id numeric," + vbCrLf
        Commande &= " hoteinfos_id numeric," + vbCrLf
        Commande &= " hote_elecom int2," + vbCrLf
        Commande &= " hote_elenom varchar(25)," + vbCrLf
        Commande &= " hote_elepre varchar(25)," + vbCrLf
        Commande &= " hote_carte int4," + vbCrLf
        Commande &= " hote_carte2 varchar(20)," + vbCrLf
        Commande &= " hote_mode int2," + vbCrLf
        Commande &= " hote_carte_pass bool," + vbCrLf
        Commande &= " hote_elesexe char(1)," + vbCrLf
        Commande &= " hote_photo varchar(255)," + vbCrLf
        Commande &= " hote_cas_particulier bool," + vbCrLf
        Commande &= " hote_naissance date," + vbCrLf
        Commande &= " hote_fiche_bloque bool," + vbCrLf
        Commande &= " hote_supprime bool," + vbCrLf
        Commande &= " hote_cache bool," + vbCrLf
        Commande &= " hote_carte_codee int4," + vbCrLf
        Commande &= " hote_date_sortie date," + vbCrLf
        Commande &= " hote_carte_expiration date," + vbCrLf
        Commande &= " hote_pwd varchar(10)," + vbCrLf
        Commande &= " hote_carte3 varchar(20)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_HoteMemo" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" + vbCrLf
        Commande &= " FROM TSF_HoteMemo" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " hotememo_id numeric," + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " hotememo_memo1 text," + vbCrLf
        Commande &= " hotememo_memo2 text, " + vbCrLf
        Commande &= " hotememo_memo3 text " + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Message" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_Message.*" + vbCrLf
        Commande &= " FROM TSF_Message" + vbCrLf
        ' Messages are imported while their display end date is on or after DateJour, or when they
        ' have no end date. get_importwhere then narrows them further.
        Commande &= " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" + vbCrLf
        Commande &= " OR TSF_Message.Message_Aff_Fin IS Null)" + vbCrLf
        Commande &= " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " message_id numeric," + vbCrLf
        Commande &= " message_lib varchar(255)," + vbCrLf
        Commande &= " message_aff_debut date," + vbCrLf
        Commande &= " message_aff_fin date," + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " message_date_lecture timestamp," + vbCrLf
        Commande &= " message_acquitte boolean" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_PlanningPresence" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " + vbCrLf
        Commande &= " FROM TSF_PlanningPresence" + vbCrLf
        ' Both bounds are inclusive, so a presence dated exactly DateDebut or DateFin is kept. The
        ' planning range is independent of DateJour, which only feeds get_importwhere here.
        Commande &= " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" + vbCrLf
        Commande &= " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" + vbCrLf
        Commande &= " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " planningpresence_id numeric," + vbCrLf
        Commande &= " planningpresence_date date," + vbCrLf
        Commande &= " hote_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Groupe" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " groupe_id numeric," + vbCrLf
        Commande &= " groupe_lib varchar(20)," + vbCrLf
        Commande &= " groupe_note varchar(50)" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_GroupeHote" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " + vbCrLf
        Commande &= " FROM TSF_GroupeHote" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " groupe_id numeric," + vbCrLf
        Commande &= " hote_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_HoteProfil" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" + vbCrLf
        Commande &= " FROM TSF_HoteProfil" + vbCrLf
        ' The join to TSF_Hote lets the condition from get_importwhere for TSF_HoteProfil refer to
        ' host columns as well as profile columns.
        Commande &= " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " hoteprofil_id numeric," + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " groupe_id numeric," + vbCrLf
        Commande &= " hoteprofil_pass_max_passages int2," + vbCrLf
        Commande &= " hoteprofil_pass_self_valid date," + vbCrLf
        Commande &= " hoteprofil_pass_self_repas int2," + vbCrLf
        Commande &= " hoteprofil_pass_acces_valid date," + vbCrLf
        Commande &= " hoteprofil_reserve int2," + vbCrLf
        Commande &= " hoteprofil_self int2," + vbCrLf
        Commande &= " hoteprofil_general int2," + vbCrLf
        Commande &= " hoteprofil_acces int2," + vbCrLf
        Commande &= " hoteprofil_cafeteria int2," + vbCrLf
        Commande &= " hoteprofil_forfait_module int2," + vbCrLf
        Commande &= " config_id numeric," + vbCrLf
        Commande &= " hoteprofil_photocopie int2," + vbCrLf
        Commande &= " hoteprofil_photocopie_mntnegatif integer," + vbCrLf
        Commande &= " hoteprofil_photocopie_debut date," + vbCrLf
        Commande &= " hoteprofil_photocopie_fin date" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Opposition" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " + vbCrLf
        Commande &= " FROM TSF_Opposition" + vbCrLf
        ' An opposition is kept while it has not ended before DateJour, or when it has no end
        ' date. This is the same date rule used for messages and quotas.
        Commande &= " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" + vbCrLf
        Commande &= " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " opposition_id numeric," + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " appli_id numeric," + vbCrLf
        Commande &= " groupe_id numeric," + vbCrLf
        Commande &= " opposition_debut date," + vbCrLf
        Commande &= " opposition_raison varchar(50)," + vbCrLf
        Commande &= " opposition_usage int2," + vbCrLf
        Commande &= " opposition_borne int2," + vbCrLf
        Commande &= " opposition_fin date," + vbCrLf
        Commande &= " opposition_generer_par int2" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Quota" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" + vbCrLf
        Commande &= " FROM TSF_Quota" + vbCrLf
        Commande &= " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" + vbCrLf
        ' The quota must first be still valid on DateJour, meaning its end is on or after that
        ' date or it has no end. Only then is the choice below applied.
        Commande &= " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" + vbCrLf
        ' A quota passes the second test in one of two ways. It is linked to a card still live on
        ' the remote side, or it satisfies the usual host import condition. A quota on a burnt
        ' card with no host match is dropped.
        Commande &= " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" + vbCrLf
        ' The condition from get_importwhere is wrapped in its own parentheses here. Its internal
        ' OR or AND terms therefore cannot mix with the card test on the line above.
        Commande &= " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " + vbCrLf
        Commande &= " ) ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " quota_id numeric," + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " appli_id numeric," + vbCrLf
        Commande &= " groupe_id numeric," + vbCrLf
        Commande &= " quota_qte int4," + vbCrLf
        Commande &= " quota_mnt int4," + vbCrLf
        Commande &= " quota_borne int2," + vbCrLf
        Commande &= " quota_usage int2," + vbCrLf
        Commande &= " quota_debut date," + vbCrLf
        Commande &= " quota_fin date," + vbCrLf
        Commande &= " jet_id numeric," + vbCrLf
        Commande &= " quota_frequence int2" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_Automatic" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" + vbCrLf
        Commande &= " FROM TSF_Automatic" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " automatic_id numeric," + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " automatic_debut date," + vbCrLf
        Commande &= " automatic_raison varchar(50)," + vbCrLf
        Commande &= " automatic_action int2," + vbCrLf
        Commande &= " automatic_borne int2" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_HotePrioritaireOccas" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" + vbCrLf
        Commande &= " FROM TSF_HotePrioritaireOccas" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " hoteprioritaireoccas_id numeric," + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " hoteprioritaireoccas_usage int2," + vbCrLf
        Commande &= " hoteprioritaireoccas_date date" + vbCrLf
        Commande &= " );" + vbCrLf

        'Récupération des soldes d'élèves selon la date du jour de synchro
        'Calcul en fonction du solde à Null dans le futur, le solde selon la date 
        Commande &= " INSERT INTO TSC_HoteCompte" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        ' The remote query returns one row per host and account. Its balance is the SUM of the
        ' pieces gathered in the subquery below, its date is forced to DateJour, and its period is
        ' NULL. These match the five columns of TSC_HoteCompte declared in Table1.
        Commande &= " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " + vbCrLf
        Commande &= " FROM ( " + vbCrLf
        Commande &= " " + vbCrLf
        ' The first branch picks, for each host and account, the stored balance row without a
        ' period whose date is the latest for that pair. Rows tied to a period are left out.
        Commande &= " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " + vbCrLf
        Commande &= " FROM TSC_HoteCompte " + vbCrLf
        Commande &= " WHERE TSC_HoteCompte.Periode_Id Is Null  " + vbCrLf
        ' The correlated MAX compares only rows of the same host and account, so older dated
        ' balances are ignored. A pair whose dates are all NULL has a NULL MAX, the equality is
        ' never true, and the pair contributes nothing here.
        Commande &= " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " + vbCrLf
        Commande &= " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " + vbCrLf
        Commande &= " " + vbCrLf
        Commande &= " UNION " + vbCrLf
        Commande &= " " + vbCrLf
        ' The second branch totals every journal movement of the pair as credit minus debit,
        ' treating a missing amount as 0. Its date is NULL, so its rows can never equal a
        ' stored-balance row and UNION keeps both.
        Commande &= " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " + vbCrLf
        Commande &= " FROM TSC_Journal " + vbCrLf
        Commande &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " + vbCrLf
        ' Movements with a Bfm_Id, movements linked to a TSC_JournalCreance row through the left
        ' join, and movements without a host are all excluded from the total.
        Commande &= " WHERE Bfm_Id IS Null " + vbCrLf
        Commande &= " AND JournalCreance_Id IS Null " + vbCrLf
        Commande &= " AND Hote_Id IS NOT Null " + vbCrLf
        ' The date is extended with 23:59:59, so movements timed at any point on DateJour itself
        ' are counted, while movements on later days are not.
        Commande &= " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " + vbCrLf
        ' The extra False passed to get_importwhere for TSC_Journal is the only call in these
        ' functions with a sixth argument.
        Commande &= " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " + vbCrLf
        Commande &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " + vbCrLf
        Commande &= " " + vbCrLf
        Commande &= " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " + vbCrLf
        Commande &= " " + vbCrLf
        Commande &= " ) AS HoteCompteEpure " + vbCrLf
        Commande &= " " + vbCrLf
        ' Example of the outer grouping: a stored balance of 1500 together with journal lines of
        ' credit 500 and debit 200 gives 1500 + (500 - 200) = 1800, dated DateJour and inserted
        ' locally.
        Commande &= " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" + vbCrLf
        Commande &= " " + vbCrLf
        ' The Table1 list describes the grouped remote result, not the remote TSC_HoteCompte
        ' table. The result is built in the same column order as the local table so that SELECT *
        ' lines up.
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " compte_id numeric," + vbCrLf
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " hotecompte_solde int8," + vbCrLf
        Commande &= " hotecompte_date date," + vbCrLf
        Commande &= " periode_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf

        ' The remaining tables return to the simple pattern: every column of the remote table,
        ' filtered only by the get_importwhere condition for that table.
        Commande &= " INSERT INTO TSC_HoteTarif" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" + vbCrLf
        Commande &= " FROM TSC_HoteTarif" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " tarif_id numeric," + vbCrLf
        Commande &= " hote_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSC_HoteMajoration" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" + vbCrLf
        Commande &= " FROM TSC_HoteMajoration" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " majoration_id numeric," + vbCrLf
        Commande &= " hote_id numeric" + vbCrLf
        Commande &= " );" + vbCrLf
        Commande &= " INSERT INTO TSF_CarteRemplace" + vbCrLf
        Commande &= " SELECT *" + vbCrLf
        Commande &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" + vbCrLf
        Commande &= " FROM TSF_CarteRemplace" + vbCrLf
        Commande &= " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" + vbCrLf
        Commande &= " AS Table1(" + vbCrLf
        Commande &= " carteremplace_id numeric, " + vbCrLf
        Commande &= " hote_id numeric, " + vbCrLf
        Commande &= " carteremplace_carte int4, " + vbCrLf
        Commande &= " carteremplace_datedistrib timestamp, " + vbCrLf
        Commande &= " carteremplace_datedebut date, " + vbCrLf
        Commande &= " carteremplace_datefin date, " + vbCrLf
        Commande &= " carteremplace_emploi int2, " + vbCrLf
        Commande &= " carteremplace_anomalie int4, " + vbCrLf
        Commande &= " carteremplace_remarque varchar(50)," + vbCrLf
        Commande &= " carteremplace_utiliseappli smallint " + vbCrLf
        Commande &= " );" + vbCrLf
        ' As in importtables1, the inserts run in the order written. TSF_Hote is loaded before the
        ' tables that carry hote_id, such as memos, messages and profiles.
        Commande &= " RETURN;" + vbCrLf
        Commande &= " END;$BODY$" + vbCrLf
        Commande &= " LANGUAGE 'plpgsql' VOLATILE;" + vbCrLf
        Commande &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" + vbCrLf
        ' The body is only checked for syntax here. get_importwhere and the remote tables are
        ' resolved when importtables3 is run.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        ' Nouvelle table htecomptesolde avec périodes 
        Commande = " CREATE TABLE tsc_hotecomptesolde" + vbCrLf
        ' tsc_hotecomptesolde keeps one running balance per host and account. The maj_solde
        ' trigger function created just below keeps it up to date.
        Commande &= " (" + vbCrLf
        Commande &= " compte_id numeric NOT NULL, -- Identifiant du compte" + vbCrLf
        Commande &= " hote_id numeric NOT NULL, -- Identifiant hote" + vbCrLf
        ' The balance is a bigint and NOT NULL. Because of that, the trigger can treat a NULL read
        ' from this column as meaning the row does not exist.
        Commande &= " hotecomptesolde_solde bigint NOT NULL," + vbCrLf
        Commande &= " periode_id numeric, -- Id periode : utile pour les ELRETRA" + vbCrLf
        Commande &= " CONSTRAINT fk_tsc_hote_tsc_hotec_tsc_cpta FOREIGN KEY (compte_id)" + vbCrLf
        Commande &= " REFERENCES tsc_compte (compte_id) MATCH SIMPLE" + vbCrLf
        Commande &= " ON UPDATE CASCADE ON DELETE CASCADE," + vbCrLf
        Commande &= " CONSTRAINT fk_tsc_hote_tsc_hotec_tsc_periode FOREIGN KEY (periode_id)" + vbCrLf
        Commande &= " REFERENCES tsc_periode (periode_id) MATCH SIMPLE" + vbCrLf
        Commande &= " ON UPDATE CASCADE ON DELETE CASCADE," + vbCrLf
        Commande &= " CONSTRAINT fk_tsc_hote_tsc_hotec_tsf_hote FOREIGN KEY (hote_id)" + vbCrLf
        Commande &= " REFERENCES tsf_hote (hote_id) MATCH SIMPLE" + vbCrLf
        Commande &= " ON UPDATE CASCADE ON DELETE CASCADE"
        Commande &= " )" + vbCrLf
        ' WITH OIDS adds the system oid column to each row. The two kiosk tables further down are
        ' created WITHOUT OIDS instead.
        Commande &= " WITH OIDS;" + vbCrLf
        Commande &= " ALTER TABLE tsc_hotecomptesolde OWNER TO postgres;" + vbCrLf
        Commande &= " COMMENT ON COLUMN tsc_hotecomptesolde.compte_id IS 'Identifiant du compte';" + vbCrLf
        Commande &= " COMMENT ON COLUMN tsc_hotecomptesolde.hote_id IS 'Identifiant hote';" + vbCrLf
        Commande &= " COMMENT ON COLUMN tsc_hotecomptesolde.periode_id IS 'Id periode : utile pour les ELRETRA';" + vbCrLf
        ' The unique index covers compte_id, hote_id and periode_id together. The same host and
        ' account may therefore have one balance row for each distinct period.
        Commande &= " CREATE UNIQUE INDEX tsc_hotecomptesolde_pk"
        Commande &= " ON tsc_hotecomptesolde"
        Commande &= " Using btree"
        Commande &= " (compte_id, hote_id, periode_id);" + vbCrLf
        ' The three single-column indexes back lookups on each foreign key separately. The
        ' trigger, for example, searches by host and account without a period.
        Commande &= " CREATE INDEX tsc_hotecptsolde_fk"
        Commande &= " ON tsc_hotecomptesolde"
        Commande &= " Using btree"
        Commande &= " (compte_id);" + vbCrLf
        Commande &= " CREATE INDEX tsc_hotecptsolde_fk2"
        Commande &= " ON tsc_hotecomptesolde"
        Commande &= " Using btree"
        Commande &= " (hote_id);" + vbCrLf
        Commande &= " CREATE INDEX tsc_hotecptsolde_fk3"
        Commande &= " ON tsc_hotecomptesolde"
        Commande &= " Using btree"
        Commande &= " (periode_id);" + vbCrLf
        ' The table and its indexes must exist before Corriger__TSC_HoteCompteSolde runs. That
        ' call comes next, before the trigger that will write to this table is created.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False
        ' Corriger__TSC_HoteCompteSolde runs inside the same transaction. Its failure stops the
        ' upgrade before maj_solde and its trigger are created.
        If Not Corriger__TSC_HoteCompteSolde() Then Return False

        ' Nouvelle fonction maj_solde alimentant la table tsc_hotecomptesolde
        Commande = " CREATE OR REPLACE FUNCTION maj_solde()" + vbCrLf
        ' RETURNS TRIGGER lets the function be attached to tsc_journal. Because the trigger is
        ' AFTER ... FOR EACH ROW, the value it returns is ignored, and RETURN NULL does not cancel
        ' the journal change.
        Commande &= " RETURNS TRIGGER AS" + vbCrLf
        Commande &= " $BODY$" + vbCrLf
        Commande &= " DECLARE" + vbCrLf
        Commande &= " result integer;" + vbCrLf
        Commande &= " compteId numeric;" + vbCrLf
        Commande &= " hoteId numeric;" + vbCrLf
        Commande &= " debitCredit integer;" + vbCrLf
        Commande &= " BEGIN" + vbCrLf
        ' result starts at -1. Each SELECT INTO below overwrites it, and PL/pgSQL sets it to NULL
        ' when the query finds no row.
        Commande &= " result := -1; " + vbCrLf
        ' TG_OP names the statement that fired the trigger. OLD exists for DELETE, NEW for INSERT,
        ' and both for UPDATE, which is why each branch reads the record that is available.
        Commande &= " IF (TG_OP = 'DELETE') THEN" + vbCrLf
        Commande &= "   compteId := OLD.Compte_Id;" + vbCrLf
        Commande &= "   hoteId := OLD.Hote_Id;" + vbCrLf
        ' The net amount of a journal line is credit minus debit, with a missing amount counted as
        ' 0. For credit 1000 and no debit, the net is 1000.
        Commande &= "   SELECT COALESCE(OLD.Journal_Mnt_Credit,0) - COALESCE(OLD.Journal_Mnt_Debit,0) INTO debitCredit;" + vbCrLf
        ' A deleted line must undo its effect on the balance, so its net is negated. Deleting a
        ' line with debit 300 gives a net of -300, turned into +300 and added back.
        Commande &= "   debitCredit := debitCredit * -1;" + vbCrLf
        Commande &= " ELSIF  (TG_OP = 'INSERT') THEN" + vbCrLf
        Commande &= "   compteId := NEW.Compte_Id;" + vbCrLf
        Commande &= "   hoteId := NEW.Hote_Id;" + vbCrLf
        ' An inserted line adds its net directly. Inserting credit 1000 on a balance of 250 leaves
        ' 1250.
        Commande &= "   SELECT COALESCE(NEW.Journal_Mnt_Credit,0) - COALESCE(NEW.Journal_Mnt_Debit,0) INTO debitCredit;" + vbCrLf
        Commande &= " ELSIF (TG_OP = 'UPDATE') THEN" + vbCrLf
        ' The amounts are compared with <>, so an update that changes only other columns such as
        ' dates or labels leaves the balance untouched.
        Commande &= "   IF NEW.Journal_Mnt_Credit <> OLD.Journal_Mnt_Credit OR NEW.Journal_Mnt_Debit <> OLD.Journal_Mnt_Debit THEN" + vbCrLf
        Commande &= "       compteId := NEW.Compte_Id;" + vbCrLf
        Commande &= "       hoteId := NEW.Hote_Id;" + vbCrLf
        Commande &= "       SELECT COALESCE(NEW.Journal_Mnt_Credit,0) - COALESCE(NEW.Journal_Mnt_Debit,0) INTO debitCredit;" + vbCrLf
        Commande &= "   ELSE" + vbCrLf
        Commande &= "       RETURN NULL;" + vbCrLf
        Commande &= "   END IF;  " + vbCrLf
        Commande &= " END IF;" + vbCrLf
        Commande &= " -- Ne traiter que les mouvements sur des élèves, pas ceux sur les CJ" + vbCrLf
        ' Journal lines with no host, which the comment above ties to disposable cards, return
        ' before any balance lookup.
        Commande &= " IF hoteId IS NULL THEN" + vbCrLf
        Commande &= "   RETURN NULL;" + vbCrLf
        Commande &= " END IF;" + vbCrLf
        Commande &= " -- Compte de classe 4 uniquement" + vbCrLf
        ' Only accounts whose Compte_Cpt_Affect starts with 4 are tracked. For any other account
        ' the SELECT finds no row, result becomes NULL, and nothing is written.
        Commande &= " SELECT Compte_Id INTO result FROM TSC_Compte " + vbCrLf
        Commande &= "   WHERE Compte_Id = compteId AND Compte_Cpt_Affect LIKE '4%';" + vbCrLf
        Commande &= " If result IS NOT NULL Then" + vbCrLf
        Commande &= "   --Si exitant, mise à jour des données, sinon, insertion" + vbCrLf
        ' result is reused to hold the current balance. Since HoteCompteSolde_Solde is NOT NULL, a
        ' NULL here can only mean there is no row yet for this host and account.
        Commande &= "   SELECT HoteCompteSolde_Solde INTO result FROM TSC_HoteCompteSolde" + vbCrLf
        Commande &= "   WHERE Hote_Id = hoteId AND Compte_Id = compteId;" + vbCrLf
        Commande &= "   IF result IS NULL Then" + vbCrLf
        ' The insert lists only three values, so the new row gets a NULL periode_id. Balances kept
        ' by this trigger are therefore the ones without a period.
        Commande &= "       INSERT INTO TSC_HoteCompteSolde SELECT compteId, hoteId, debitCredit;" + vbCrLf
        Commande &= "   ELSE" + vbCrLf
        Commande &= "       UPDATE TSC_HoteCompteSolde SET " + vbCrLf
        ' Adding to the stored value in place keeps the balance equal to the sum of all tracked
        ' movements. A balance of 250 plus a new net of -100 becomes 150.
        Commande &= "       HoteCompteSolde_Solde = HoteCompteSolde_Solde + debitCredit" + vbCrLf
        Commande &= "       WHERE Hote_Id = hoteId AND Compte_Id = compteId; " + vbCrLf
        Commande &= "   END IF;" + vbCrLf
        Commande &= " END IF;" + vbCrLf
        Commande &= " RETURN NULL;" + vbCrLf
        Commande &= " END; " + vbCrLf
        Commande &= " $BODY$" + vbCrLf
        Commande &= " LANGUAGE 'plpgsql' VOLATILE;" + vbCrLf
        Commande &= " ALTER FUNCTION maj_solde() OWNER TO postgres;" + vbCrLf
        ' The function must exist before CREATE TRIGGER below, which names it and would fail if it
        ' were missing.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        'Trigger de mise à jour des soldes
        Commande = "CREATE TRIGGER maj_solde_trigger"
        ' AFTER means the journal row is already written when the balance is adjusted. Both happen
        ' in the same transaction, so they are committed or lost together.
        Commande &= " AFTER INSERT Or UPDATE Or DELETE"
        Commande &= " ON tsc_journal"
        ' FOR EACH ROW runs maj_solde once per journal line. A statement touching ten lines
        ' adjusts balances ten times, once per line, with its own net amount.
        Commande &= " FOR EACH ROW"
        Commande &= " EXECUTE PROCEDURE maj_solde();" + vbCrLf
        ' From here on, every journal insert, update or delete made later in this upgrade, or by
        ' the application afterwards, goes through maj_solde.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        ' La fonction doit être corrigée pour prendre en compte les nouvelles tables et la suppression de autorisehote
        Commande = "CREATE OR REPLACE FUNCTION deletetablesdistantes() " + vbCrLf
        ' The function takes no arguments and empties a fixed list of local tables. That list
        ' includes the targets of the importtables functions above.
        Commande &= " RETURNS void AS " + vbCrLf
        '        Tables ayant des Liaisons (vers Hotes, compte...) et des enregistrements
        Commande &= " $BODY$BEGIN " + vbCrLf
        ' All tables are listed in a single TRUNCATE. PostgreSQL refuses to truncate a table
        ' referenced by a foreign key unless the referencing tables are truncated in the same
        ' command, so splitting the list could make it fail.
        Commande &= " TRUNCATE " + vbCrLf
        Commande &= "	ACC_Regroupement, " + vbCrLf
        Commande &= "	ACC_RegroupementLecteur, " + vbCrLf
        Commande &= "	ACC_Lecteur, " + vbCrLf
        Commande &= "	ACC_GroupeLecteur, " + vbCrLf
        Commande &= "	ACC_HoteLecteur, " + vbCrLf
        Commande &= "	ACC_Passage, " + vbCrLf
        Commande &= "	TSF_Preparation, " + vbCrLf
        Commande &= "	TSF_DroitResto, " + vbCrLf
        Commande &= "	TSF_DroitRestoGrille, " + vbCrLf
        Commande &= "	TSF_HoteDroitResto, " + vbCrLf
        Commande &= "	TSF_RegimeDroitResto, " + vbCrLf
        Commande &= "	TSF_Groupe, " + vbCrLf
        Commande &= "	TSF_GroupeHote, " + vbCrLf
        Commande &= "	TSF_HoteProfil, " + vbCrLf
        Commande &= "	TSF_Opposition, " + vbCrLf
        Commande &= "	TSF_Quota, " + vbCrLf
        ' TSC_HoteCompteSolde is listed because it references tsc_hote and tsc_compte, which are
        ' truncated in the same statement. Leaving it out would block the truncation of those
        ' tables.
        Commande &= "	TSC_HoteCompteSolde, " + vbCrLf
        ' INT_CreationCompte, KSK_Monnayeur and KSK_MonnayeurCaisse are only created further down.
        ' The list is accepted now because PL/pgSQL resolves table names when the function runs,
        ' not when it is created.
        Commande &= "	INT_CreationCompte, " + vbCrLf
        Commande &= "	TSF_Hote, " + vbCrLf
        Commande &= "	AID_HoteAide, " + vbCrLf
        Commande &= "	BAI_FraisRetenus, " + vbCrLf
        Commande &= "	BAI_HoteBail, " + vbCrLf
        Commande &= "	TSF_CarteRemplace, " + vbCrLf
        Commande &= "	CFT_Interdit, " + vbCrLf
        Commande &= "	ELRETRA_Creance, " + vbCrLf
        Commande &= "	ELRETRA_SousCreance, " + vbCrLf
        Commande &= "	ELRETRA_Ro, " + vbCrLf
        Commande &= "	ELRETRA_BourseAttrib, " + vbCrLf
        Commande &= "	ELRETRA_ConstatCreance, " + vbCrLf
        Commande &= "	ELRETRA_Rappel, " + vbCrLf
        Commande &= "	ELRETRA_RmFixe, " + vbCrLf
        Commande &= "	ELRETRA_RmVar, " + vbCrLf
        Commande &= "	GCL_HoteTypeHote, " + vbCrLf
        Commande &= "	GCL_Pret, " + vbCrLf
        Commande &= "	TSF_Document, " + vbCrLf
        Commande &= "	TSF_Message, " + vbCrLf
        Commande &= "	TSF_PlanningPresence, " + vbCrLf
        Commande &= "	TSC_Journal, " + vbCrLf
        Commande &= "	CFT_Conso, " + vbCrLf
        Commande &= "	TSC_JournalEncaiss, " + vbCrLf
        Commande &= "	TSC_JournalCreance, " + vbCrLf
        Commande &= "	TSC_JournalPhotocopie, " + vbCrLf
        Commande &= "	TSC_JournalPrecontrol, " + vbCrLf
        Commande &= "	TSC_JournalReservation, " + vbCrLf
        Commande &= "	RSV_Passage, " + vbCrLf
        Commande &= "	RTD_Presence, " + vbCrLf
        Commande &= "	RTD_Retard, " + vbCrLf
        Commande &= "	SND_SondageHote, " + vbCrLf
        Commande &= "	ELRETRA_SubventionAttrib, " + vbCrLf
        Commande &= "	TSC_Caution, " + vbCrLf
        Commande &= "	TSC_DiskTG, " + vbCrLf
        Commande &= "	TSC_Facture, " + vbCrLf
        Commande &= "	TSC_DetailFacture, " + vbCrLf
        Commande &= "	TSC_HoteRib, " + vbCrLf
        Commande &= "	TSC_HoteCompte, " + vbCrLf
        Commande &= "	TSC_HoteMajoration, " + vbCrLf
        Commande &= "	TSC_HoteTarif, " + vbCrLf
        Commande &= "	TSC_JournalResto, " + vbCrLf
        Commande &= "	TSF_Automatic, " + vbCrLf
        Commande &= "	TSF_EventFiche, " + vbCrLf
        Commande &= "	TSF_HotePrioritaireOccas, " + vbCrLf
        Commande &= "	TSF_HoteMemo, " + vbCrLf
        Commande &= "	VOY_HoteVoyage, " + vbCrLf
        Commande &= "	KSK_Encaiss, " + vbCrLf
        Commande &= "	KSK_JetVendu, " + vbCrLf
        Commande &= "	KSK_Prelev, " + vbCrLf
        Commande &= "	TSF_HoteInfos, " + vbCrLf
        Commande &= "	RTD_Grille, " + vbCrLf
        Commande &= "	TSF_Division, " + vbCrLf
        Commande &= "	RTD_Config, " + vbCrLf
        Commande &= "	TSC_Tva, " + vbCrLf
        Commande &= "	TSC_ArticleFacture, " + vbCrLf
        Commande &= "	TSC_Tarif, " + vbCrLf
        Commande &= "	TSF_Jet, " + vbCrLf
        Commande &= "	TSC_Prix, " + vbCrLf
        Commande &= "	CFT_Article, " + vbCrLf
        Commande &= "	CFT_ArticleEcran, " + vbCrLf
        Commande &= "	TSF_EtabInfos, " + vbCrLf
        Commande &= "	TSF_Etab, " + vbCrLf
        Commande &= "	TSF_JetDistrib, " + vbCrLf
        Commande &= "	TSC_Be, " + vbCrLf
        Commande &= "	TSC_BFM, " + vbCrLf
        Commande &= "	CFT_Config, " + vbCrLf
        Commande &= "	ELRETRA_Cloture, " + vbCrLf
        Commande &= "	ELRETRA_Constat, " + vbCrLf
        Commande &= "	ELRETRA_ConstatEnCours, " + vbCrLf
        Commande &= "	ELRETRA_Forfait, " + vbCrLf
        Commande &= "	TSC_CptAffect, " + vbCrLf
        Commande &= "	TSC_Fqe, " + vbCrLf
        Commande &= "	GCL_Batiment, " + vbCrLf
        Commande &= "	GCL_Porte, " + vbCrLf
        Commande &= "	BAI_Bail, " + vbCrLf
        Commande &= "	GCL_Open, " + vbCrLf
        Commande &= "	RSV_Config, " + vbCrLf
        Commande &= "	ELRETRA_StatElretraForfait, " + vbCrLf
        Commande &= "	TSC_CompteEtab, " + vbCrLf
        Commande &= "	TSC_EtabCompta, " + vbCrLf
        Commande &= "	TSC_EtabRib, " + vbCrLf
        Commande &= "	TSF_EtabConfig, " + vbCrLf
        Commande &= "	ZZZ_CodageCarte, " + vbCrLf
        Commande &= "	TSF_ExploitSelf, " + vbCrLf
        Commande &= "	TSC_AnneeCivile, " + vbCrLf
        Commande &= "	TSC_Periode, " + vbCrLf
        Commande &= "	ELRETRA_BoursePeriode, " + vbCrLf
        Commande &= "	ELRETRA_SaisieMultipleHisto, " + vbCrLf
        Commande &= "	ELRETRA_SubventionPeriode, " + vbCrLf
        Commande &= "	TSC_AnneeSco, " + vbCrLf
        Commande &= "	TSF_Vacances, " + vbCrLf
        Commande &= "	TSF_User, " + vbCrLf
        Commande &= "	TSF_Note, " + vbCrLf
        Commande &= "	TSF_UsersInGroupe, " + vbCrLf
        Commande &= "	TSF_GroupeUser, " + vbCrLf
        Commande &= "	TSF_DroitGroupe, " + vbCrLf
        Commande &= "	TSF_Regime, " + vbCrLf
        Commande &= "	TSF_Niveau, " + vbCrLf
        Commande &= "	TSF_Appli, " + vbCrLf
        Commande &= "	TSF_LimiteCouvert, " + vbCrLf
        Commande &= "	RSV_Reserv, " + vbCrLf
        Commande &= "	TSC_Compte, " + vbCrLf
        Commande &= "	AID_Source, " + vbCrLf
        Commande &= "	AID_Aide, " + vbCrLf
        Commande &= "	TSC_MoyPaiement, " + vbCrLf
        Commande &= "	TSC_CompteValidation, " + vbCrLf
        Commande &= "	ELRETRA_EtabConfig, " + vbCrLf
        Commande &= "	ELRETRA_Source, " + vbCrLf
        Commande &= "	ELRETRA_Subvention, " + vbCrLf
        Commande &= "	ELRETRA_TypeAvance, " + vbCrLf
        Commande &= "	TSF_DroitResto, " + vbCrLf
        Commande &= "	TSF_DroitRestoGrille, " + vbCrLf
        Commande &= "	TSC_Majoration, " + vbCrLf
        Commande &= "	ACC_GroupeLecteur, " + vbCrLf
        Commande &= "	KSK_Monnayeur, " + vbCrLf
        Commande &= "	KSK_MonnayeurCaisse, " + vbCrLf
        Commande &= "	TSF_Borne, " + vbCrLf
        Commande &= "	KSK_Fonction, " + vbCrLf
        Commande &= "	ZZZ_ServeurValeur, " + vbCrLf
        Commande &= "	ZZZ_ServeurId, " + vbCrLf
        Commande &= "	ZZZ_Passerelle, " + vbCrLf
        Commande &= "	ZZZ_Parametre, " + vbCrLf
        Commande &= "	ZZZ_Config, " + vbCrLf
        ' The list ends with the global configuration tables that importtables1 refills, such as
        ' ZZZ_Config and ZZZ_CarteSpecial.
        Commande &= "	ZZZ_CarteSpecial; " + vbCrLf
        Commande &= " RETURN; " + vbCrLf
        Commande &= " END;$BODY$ " + vbCrLf
        Commande &= " LANGUAGE 'plpgsql' VOLATILE; " + vbCrLf
        Commande &= " ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; " + vbCrLf
        ' Running deletetablesdistantes before the tables it names exist would fail. After this
        ' upgrade commits, all of them exist.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        'Ajout d'un flag appli_id sur les encaissements pour connaitre la borne ou CAR qui a créée l'opération
        Commande = " ALTER TABLE tsc_journalencaiss ADD COLUMN appli_id numeric;" + vbCrLf
        ' STORAGE MAIN on a numeric column allows compression while keeping the value in the row
        ' where possible. The column is nullable, so existing encashments keep a NULL appli_id.
        Commande &= " ALTER TABLE tsc_journalencaiss ALTER COLUMN appli_id SET STORAGE MAIN;" + vbCrLf
        Commande &= " COMMENT ON COLUMN tsc_journalencaiss.appli_id IS 'Application qui a créée l''encaissement. Null = TS. ';" + vbCrLf
        ' Existing encashment rows are not updated, so they all keep NULL. By the column comment,
        ' NULL means TS.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        'Slide 427 : traitement des droits resto (refonte de divers cas) 
        Commande = " CREATE OR REPLACE VIEW hotedroitresto AS " + vbCrLf + vbCrLf
        ' The view combines two kinds of rows with UNION. Both halves give hote_elecom, hote_id,
        ' division_id, the individual right and the regime right, in that order.
        Commande &= " -- 1. Prendre les droits individuels en les associant à l'éventuel droit lié à la qualité et cela PAR APPLI ! " + vbCrLf
        ' The first half yields one row per individual right of a host, through the inner joins on
        ' tsf_hotedroitresto and tsf_droitresto.
        Commande &= " SELECT tsf_hote.hote_elecom, tsf_hote.hote_id, tsf_hote.division_id, tsf_droitresto.droitresto_id, " + vbCrLf
        Commande &= "     ( " + vbCrLf
        Commande &= "       SELECT tsf_droitresto_1.droitresto_id " + vbCrLf
        Commande &= "       FROM tsf_regime " + vbCrLf
        Commande &= "         INNER JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id " + vbCrLf
        Commande &= "         INNER JOIN tsf_droitresto tsf_droitresto_1 ON tsf_regimedroitresto.droitresto_id = tsf_droitresto_1.droitresto_id " + vbCrLf
        Commande &= "       WHERE tsf_hote.regime_id = tsf_regime.regime_id and tsf_droitresto_1.appli_id = tsf_droitresto.appli_id " + vbCrLf
        ' droitresto_id_1 is a scalar subquery. It returns the regime right of the host for the
        ' same application as the individual right, or NULL when the regime has none for that
        ' application. PostgreSQL raises an error if it finds more than one row.
        Commande &= "     ) AS droitresto_id_1 " + vbCrLf
        Commande &= " FROM tsf_hote " + vbCrLf
        Commande &= "   INNER JOIN tsf_hotedroitresto ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id " + vbCrLf
        Commande &= "   INNER JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id " + vbCrLf
        ' Hosts whose record is blocked, deleted or hidden are left out of both halves of the
        ' view.
        Commande &= " WHERE tsf_hote.hote_fiche_bloque = false AND tsf_hote.hote_supprime = false AND tsf_hote.hote_cache = false " + vbCrLf + vbCrLf
        ' UNION, not UNION ALL, so rows identical in all five columns appear only once.
        Commande &= " UNION " + vbCrLf + vbCrLf
        Commande &= " -- 2. Prendre l'éventuel droit lié à la qualité et cela PAR APPLI pour ceux et uniquement ceux qui n'avaient pas de droits individuels pour cette appli " + vbCrLf
        ' The second half puts NULL in the individual-right column and gives only the regime
        ' right. Readers of the view can tell the two cases apart by that NULL.
        Commande &= " SELECT tsf_hote.hote_elecom, tsf_hote.hote_id, tsf_hote.division_id, null as droitresto_id, tsf_droitresto_1.droitresto_id " + vbCrLf
        Commande &= " FROM tsf_hote " + vbCrLf
        Commande &= "   INNER JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id " + vbCrLf
        Commande &= "   INNER JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id " + vbCrLf
        Commande &= "   INNER JOIN tsf_droitresto tsf_droitresto_1 ON tsf_regimedroitresto.droitresto_id = tsf_droitresto_1.droitresto_id " + vbCrLf
        Commande &= " WHERE tsf_hote.hote_fiche_bloque = false AND tsf_hote.hote_supprime = false AND tsf_hote.hote_cache = false " + vbCrLf
        ' A regime right is listed for a host and application only when the host has no individual
        ' right for that application. For example, a host with an individual right for one
        ' application and a regime right for two gets one row from each half.
        Commande &= "   AND (hote_id, tsf_droitresto_1.appli_id) NOT IN (SELECT hote_id, appli_id FROM tsf_hotedroitresto INNER JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id); " + vbCrLf + vbCrLf
        Commande &= " ALTER TABLE hotedroitresto OWNER TO postgres; " + vbCrLf
        ' The view is sent through ExecuteUpdate rather than ExecuteCommand. A failure is handled
        ' the same way: the method returns False.
        If Not BDD.ExecuteUpdate(Commande, False) Then Return False

        ' Mettre à False le champ hoteinfos_autoriseservice de tous les enregistrements où il est à NULL
        ' Lorsque l'enregistrement est créé, il faut mettre le champ à true ou à false en fonction de sa valeur en interne
        Commande = "UPDATE tsf_hoteinfos SET hoteinfos_autoriseservice = False"
        ' Only NULL values are changed. Rows already set to true or false keep their value, and
        ' after this step no row holds NULL.
        Commande &= " WHERE hoteinfos_autoriseservice Is Null;" + vbCrLf
        ' importtables3 copies hoteinfos_autoriseservice as a boolean. After this update, the
        ' local rows it is compared with are never NULL.
        If Not BDD.ExecuteUpdate(Commande, False) Then Return False

        ' Ajout de la colonne Couleur dans la vue hoteexport
        ' 16171 : Colonnes Etablissements (tarifs) 
        Commande = " CREATE OR REPLACE VIEW hoteexport AS "
        ' hoteexport is recreated here, after being dropped with hoteself earlier. It exposes the
        ' host id under the name hoteexport_id, followed by the host, host info, tariff, regime,
        ' division, level and establishment columns.
        Commande &= " SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom,"
        ' hote_carte3 and hote_pwd are part of the host columns of the new view, next to the card
        ' and sex fields.
        Commande &= "   tsf_hote.hote_elepre, tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_mode, "
        Commande &= "   tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, "
        Commande &= "   tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie,"
        Commande &= "   tsf_hote.hote_carte_expiration, tsf_hote.hote_pwd, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur,"
        Commande &= "   tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2,"
        Commande &= "   tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno,"
        Commande &= "   tsf_hoteinfos.hoteinfos_ine, tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web,"
        Commande &= "   tsf_hoteinfos.hoteinfos_identifiant, tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm,"
        Commande &= "    tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, tsf_hoteinfos.hoteinfos_corres_fin,"
        Commande &= "    tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, tsf_hoteinfos.hoteinfos_lastmodif,"
        Commande &= "    tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, tsf_hoteinfos.hoteinfos_bookmark3,"
        Commande &= "    tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis,"
        Commande &= "    tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erenom_bis, tsf_hoteinfos.hoteinfos_erepre_bis,"
        Commande &= "    tsf_hoteinfos.hoteinfos_ereadr1_bis, tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis,"
        Commande &= "    tsf_hoteinfos.hoteinfos_erelcom_bis, tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis," + vbCrLf
        ' Each tariff column is a correlated scalar subquery. It joins the tariff number and label
        ' with ' - ', so tariff number 2 labelled X becomes '2 - X'. It returns NULL when the host
        ' has no tariff for that application.
        Commande &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Commande &= "       FROM tsc_tarif" + vbCrLf
        Commande &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        ' The subquery is filtered on a fixed appli_id, and the alias names the column. If a host
        ' had two tariffs for the same appli_id, the subquery would return two rows and PostgreSQL
        ' would raise an error.
        Commande &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self," + vbCrLf
        Commande &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Commande &= "       FROM tsc_tarif" + vbCrLf
        Commande &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        Commande &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet," + vbCrLf
        Commande &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
        Commande &= "       FROM tsc_tarif" + vbCrLf
        Commande &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
        Commande &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop," + vbCrLf

        ' The tariff columns sit between the host info columns and the regime columns. Readers
        ' that use column positions see them in this place.
        Commande &= "   tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, "
        Commande &= "   tsf_division.division_divcod, tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, "
        Commande &= "   tsf_niveau.niveau_lib, tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, "
        Commande &= "   tsf_etabinfos.etabinfos_id, tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, "
        Commande &= "   tsf_etabinfos.etabinfos_ville, tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab,"
        Commande &= "   tsf_etabinfos.etabinfos_academie, tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone,"
        Commande &= "   tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction,"
        Commande &= "   tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, tsf_etabinfos.etabinfos_nom_direction,"
        Commande &= "   tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, tsf_etabinfos.etabinfos_code_pays,"
        ' etabinfos_couleur is the last column. It comes from tsf_etabinfos through the
        ' establishment of the host.
        Commande &= "   tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur" + vbCrLf
        ' Every join is a LEFT JOIN, so a host with missing info, regime, division, level or
        ' establishment still appears, with NULL in the missing columns.
        Commande &= " FROM tsf_hote" + vbCrLf
        Commande &= "   LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id" + vbCrLf
        Commande &= "   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" + vbCrLf
        Commande &= "   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id" + vbCrLf
        Commande &= "   LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id" + vbCrLf
        ' tsf_niveau is reached through the division, and tsf_etabinfos through the establishment.
        ' A host without a division therefore also has NULL level columns.
        Commande &= "   LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" + vbCrLf
        Commande &= "   LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id;" + vbCrLf
        Commande &= " ALTER TABLE hoteexport OWNER TO postgres;" + vbCrLf
        ' Once this batch succeeds, both views dropped before hote_photo was widened exist again.
        If Not BDD.ExecuteUpdate(Commande, False) Then Return False

        'Creation fonction de remplacement des caractères via un tableau :
        Commande = "CREATE OR REPLACE FUNCTION changechar(lettre character varying)" + vbCrLf
        ' changechar takes one character as text and returns either its unaccented form or the
        ' input unchanged.
        Commande &= " RETURNS character varying AS" + vbCrLf
        Commande &= " $BODY$DECLARE" + vbCrLf
        Commande &= " lettre ALIAS FOR $1;" + vbCrLf
        Commande &= " carac varchar;" + vbCrLf
        Commande &= " BEGIN" + vbCrLf
        ' The CASE compares the whole argument with each single-character literal. A two-character
        ' string never matches and comes back as it is.
        Commande &= " carac := CASE Lettre" + vbCrLf
        Commande &= "   WHEN 'Ä' THEN 'A'" + vbCrLf
        Commande &= "   WHEN 'À' THEN 'A'" + vbCrLf
        Commande &= "   WHEN 'Â' THEN 'A'" + vbCrLf
        Commande &= "   WHEN 'Á' THEN 'A'" + vbCrLf
        Commande &= "   WHEN 'Ã' THEN 'A'" + vbCrLf
        Commande &= "   WHEN 'Å' THEN 'A'" + vbCrLf
        Commande &= "   WHEN 'Ç' THEN 'C'" + vbCrLf
        ' The euro sign is mapped to E in the same table as the accented E letters.
        Commande &= "   WHEN '€' THEN 'E'" + vbCrLf
        Commande &= "   WHEN 'É' THEN 'E'" + vbCrLf
        Commande &= "   WHEN 'È' THEN 'E'" + vbCrLf
        Commande &= "   WHEN 'Ê' THEN 'E'" + vbCrLf
        Commande &= "   WHEN 'Ë' THEN 'E'" + vbCrLf
        Commande &= "   WHEN 'Ï' THEN 'I'" + vbCrLf
        Commande &= "   WHEN 'Î' THEN 'I'" + vbCrLf
        Commande &= "   WHEN 'Ì' THEN 'I'" + vbCrLf
        Commande &= "   WHEN 'Ï' THEN 'I'" + vbCrLf
        Commande &= "   WHEN 'Ö' THEN 'O'" + vbCrLf
        Commande &= "   WHEN 'Ô' THEN 'O'" + vbCrLf
        Commande &= "   WHEN 'Ò' THEN 'O'" + vbCrLf
        Commande &= "   WHEN 'Ó' THEN 'O'" + vbCrLf
        Commande &= "   WHEN 'Õ' THEN 'O'" + vbCrLf
        Commande &= "   WHEN 'Ø' THEN 'O'" + vbCrLf
        Commande &= "   WHEN 'Ü' THEN 'U'" + vbCrLf
        Commande &= "   WHEN 'Û' THEN 'U'" + vbCrLf
        Commande &= "   WHEN 'Ú' THEN 'U'" + vbCrLf
        Commande &= "   WHEN 'Ù' THEN 'U'" + vbCrLf
        Commande &= "   WHEN 'ä' THEN 'a'" + vbCrLf
        Commande &= "   WHEN 'à' THEN 'a'" + vbCrLf
        Commande &= "   WHEN 'â' THEN 'a'" + vbCrLf
        Commande &= "   WHEN 'á' THEN 'a'" + vbCrLf
        Commande &= "   WHEN 'ã' THEN 'a'" + vbCrLf
        Commande &= "   WHEN 'å' THEN 'a'" + vbCrLf
        Commande &= "   WHEN 'ç' THEN 'c'" + vbCrLf
        Commande &= "   WHEN 'é' THEN 'e'" + vbCrLf
        Commande &= "   WHEN 'è' THEN 'e'" + vbCrLf
        Commande &= "   WHEN 'ê' THEN 'e'" + vbCrLf
        Commande &= "   WHEN 'ë' THEN 'e'" + vbCrLf
        Commande &= "   WHEN 'ï' THEN 'i'" + vbCrLf
        Commande &= "   WHEN 'î' THEN 'i'" + vbCrLf
        Commande &= "   WHEN 'ì' THEN 'i'" + vbCrLf
        Commande &= "   WHEN 'í' THEN 'i'" + vbCrLf
        Commande &= "   WHEN 'ö' THEN 'o'" + vbCrLf
        Commande &= "   WHEN 'ô' THEN 'o'" + vbCrLf
        Commande &= "   WHEN 'ò' THEN 'o'" + vbCrLf
        Commande &= "   WHEN 'ó' THEN 'o'" + vbCrLf
        Commande &= "   WHEN 'õ' THEN 'o'" + vbCrLf
        Commande &= "   WHEN 'ø' THEN 'o'" + vbCrLf
        Commande &= "   WHEN 'ü' THEN 'u'" + vbCrLf
        Commande &= "   WHEN 'û' THEN 'u'" + vbCrLf
        Commande &= "   WHEN 'ù' THEN 'u'" + vbCrLf
        Commande &= "   WHEN 'ú' THEN 'u'" + vbCrLf
        Commande &= "   WHEN 'ÿ' THEN 'y'" + vbCrLf
        Commande &= "   WHEN 'Ñ' THEN 'N'" + vbCrLf
        Commande &= "   WHEN 'ñ' THEN 'n'" + vbCrLf
        ' Any other value comes back unchanged: 'é' gives 'e', 'x' gives 'x', and 'ab' gives 'ab'.
        Commande &= "   ELSE lettre" + vbCrLf
        Commande &= " END;" + vbCrLf
        ' carac holds the result of the CASE. A NULL argument matches no WHEN and returns NULL
        ' through the ELSE branch.
        Commande &= " RETURN carac;" + vbCrLf
        Commande &= " END$BODY$" + vbCrLf
        Commande &= " LANGUAGE 'plpgsql' VOLATILE;" + vbCrLf
        Commande &= " ALTER FUNCTION changechar(character varying) OWNER TO postgres;" + vbCrLf
        Commande &= " COMMENT ON FUNCTION changechar(character varying) IS 'Remplace le caractère sans accent';" + vbCrLf
        ' COMMENT ON FUNCTION must name the argument types, because PostgreSQL identifies
        ' functions by name and signature.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        'Pour ne plus avoir de problème avec le solde Kiosk dans le cas des CJ
        'Ajout de la date et de l'heure de vente
        Commande = " ALTER TABLE ksk_jetvendu ADD COLUMN jetvendu_date timestamp;" + vbCrLf
        ' STORAGE PLAIN keeps the timestamp in the row without compression. The column is first
        ' added as nullable so the table can accept it while it already has rows.
        Commande &= " ALTER TABLE ksk_jetvendu ALTER COLUMN jetvendu_date SET STORAGE PLAIN;" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_jetvendu.jetvendu_date IS 'Date et heure de vente de la CJ au Kiosk';" + vbCrLf
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        ' Every existing sale row gets the same fixed date. Conversion.Convert.ToDateBDD turns
        ' that date into the SQL literal. Without this fill, the NOT NULL step below would fail on
        ' existing rows.
        Commande = " UPDATE ksk_jetvendu SET jetvendu_date = " & Conversion.Convert.ToDateBDD("2010-01-01") & ";" + vbCrLf
        ' The update has no WHERE clause, so every row of ksk_jetvendu is stamped, including any
        ' that might already have a date.
        If Not BDD.ExecuteUpdate(Commande, False) Then Return False

        ' SET NOT NULL checks the existing rows and fails if any is still NULL. It must come after
        ' the update, and after it new sales must always supply jetvendu_date.
        Commande = " ALTER TABLE ksk_jetvendu ALTER COLUMN jetvendu_date SET NOT NULL;" + vbCrLf
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        'Ajout d'index manquants
        Commande = "CREATE INDEX acc_passage_fk3 ON acc_passage USING btree (passage_num_serie);" + vbCrLf
        ' The four indexes cover the serial-number columns of the passage, journal and lateness
        ' tables, so lookups by serial number no longer need a full scan.
        Commande &= "CREATE INDEX rsv_passage_fk2 ON rsv_passage USING btree (passage_num_serie);" + vbCrLf
        Commande &= "CREATE INDEX tsc_journal_fk10 ON tsc_journal USING btree (journal_num_serie);" + vbCrLf
        Commande &= "CREATE INDEX rtd_retard_fk2 ON rtd_retard USING btree (retard_num_serie);" + vbCrLf
        ' The indexes are created in the open transaction and become visible to other sessions
        ' only after the commit at the end.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        ' Ajout d'une table pour conserver l'historique des retours d'espèce du monnayeur
        ' Retrait de la possibilité d'utiliser les boutons retour monnaie car trop dangereux : Comptabilité !
        Commande = "CREATE TABLE ksk_monnayeur" + vbCrLf
        ' ksk_monnayeur keeps, per row, one type of cash for a kiosk terminal together with its
        ' count and amount. The values of monnayeur_especetype follow the column comment.
        Commande &= " (" + vbCrLf
        Commande &= " monnayeur_id numeric NOT NULL, -- Identifiant du monnayeur" + vbCrLf
        Commande &= " monnayeur_especetype smallint, -- Type d'espèce - 5=5cts 10=10cts 0=CashBox..." + vbCrLf
        Commande &= " monnayeur_especenb integer, -- Nombre de piece ou billet selon Monnnayeur_EspeceType" + vbCrLf
        Commande &= " monnayeur_especemnt integer, -- Montant soit des tubes, cashbox, billet" + vbCrLf
        Commande &= " borne_id numeric NOT NULL, -- Identifiant de la borne associée" + vbCrLf
        ' The primary key on monnayeur_id rules out duplicate ids. The foreign key deletes a
        ' terminal's cash rows when the terminal is deleted.
        Commande &= " CONSTRAINT ksk_monnayeur_pkey PRIMARY KEY (monnayeur_id)," + vbCrLf
        Commande &= " CONSTRAINT ksk_monnayeur FOREIGN KEY (borne_id)" + vbCrLf
        Commande &= "    REFERENCES tsf_borne (borne_id) MATCH SIMPLE" + vbCrLf
        Commande &= "    ON UPDATE CASCADE ON DELETE CASCADE" + vbCrLf
        Commande &= ")" + vbCrLf
        ' WITHOUT OIDS, unlike tsc_hotecomptesolde above, so these rows carry no oid column.
        Commande &= " WITHOUT OIDS;" + vbCrLf
        Commande &= " ALTER TABLE ksk_monnayeur OWNER TO postgres;" + vbCrLf
        Commande &= " COMMENT ON TABLE ksk_monnayeur IS 'Gestion du monnayeur';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeur.monnayeur_id IS 'Identifiant du monnayeur';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeur.monnayeur_especetype IS 'Type d''espèce - 5=5cts 10=10cts 0=CashBox...';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeur.monnayeur_especenb IS 'Nombre de piece ou billet selon Monnnayeur_EspeceType';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeur.monnayeur_especemnt IS 'Montant soit des tubes, cashbox, billet';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeur.borne_id IS 'Identifiant de la borne associée';" + vbCrLf
        Commande &= "ALTER TABLE ksk_monnayeur" + vbCrLf
        Commande &= " ADD CONSTRAINT ksk_monnayeur_borne_id FOREIGN KEY (borne_id)" + vbCrLf
        Commande &= " REFERENCES tsf_borne (borne_id) MATCH SIMPLE" + vbCrLf
        Commande &= " ON UPDATE CASCADE ON DELETE CASCADE;" + vbCrLf
        ' monnayeur_fondcaisse is added to tsf_borne as a nullable integer, so existing terminals
        ' have no float value until one is set.
        Commande &= "ALTER TABLE tsf_borne ADD COLUMN monnayeur_fondcaisse integer;" + vbCrLf
        Commande &= "ALTER TABLE tsf_borne ALTER COLUMN monnayeur_fondcaisse SET STORAGE PLAIN;" + vbCrLf
        ' ksk_monnayeur and the new tsf_borne column are created in a single batch, so either both
        ' exist or the upgrade stops here.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        ' ksk_monnayeurcaisse keeps one history row per cash return, with the piece, note, tray
        ' and float amounts at that moment.
        Commande = "CREATE TABLE ksk_monnayeurcaisse" + vbCrLf
        Commande &= " (" + vbCrLf
        Commande &= " monnayeurcaisse_id numeric NOT NULL, -- Identifiant caisse monnayeur" + vbCrLf
        Commande &= " borne_id numeric, -- Identifiant de la borne associée" + vbCrLf
        Commande &= " monnayeurcaisse_dateheure timestamp without time zone NOT NULL, -- Date / heure de l'action" + vbCrLf
        Commande &= " monnayeurcaisse_mntpiece integer, -- Montant total des pièces retournées" + vbCrLf
        Commande &= " monnayeurcaisse_mntbillet integer, -- Montant total des billets" + vbCrLf
        Commande &= " monnayeurcaisse_mntbac integer, -- Montant du bac à pièces" + vbCrLf
        Commande &= " monnayeurcaisse_mntfondcaisse integer, -- Montant fond de caisse au moment de l'action" + vbCrLf
        Commande &= " CONSTRAINT ksk_monnayeurcaisse_pkey PRIMARY KEY (monnayeurcaisse_id)," + vbCrLf
        Commande &= " CONSTRAINT ksk_monnayeurcaisse_borne_id_fkey FOREIGN KEY (borne_id)" + vbCrLf
        Commande &= " REFERENCES tsf_borne (borne_id) MATCH SIMPLE" + vbCrLf
        ' Unlike ksk_monnayeur, deleting a terminal does not delete this history. ON DELETE SET
        ' NULL clears borne_id and keeps the rows, which is why borne_id is nullable here.
        Commande &= " ON UPDATE CASCADE ON DELETE SET NULL" + vbCrLf
        Commande &= " )" + vbCrLf
        Commande &= " WITHOUT OIDS;" + vbCrLf
        Commande &= " ALTER TABLE ksk_monnayeurcaisse OWNER TO postgres;" + vbCrLf
        Commande &= " COMMENT ON TABLE ksk_monnayeurcaisse IS 'Historique de retour des espèces au kiosk';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeurcaisse.monnayeurcaisse_id IS 'Identifiant caisse monnayeur';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeurcaisse.borne_id IS 'Identifiant de la borne associée';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeurcaisse.monnayeurcaisse_dateheure IS 'Date / heure de l''action';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeurcaisse.monnayeurcaisse_mntpiece IS 'Montant total des pièces retournées';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeurcaisse.monnayeurcaisse_mntbillet IS 'Montant total des billets';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeurcaisse.monnayeurcaisse_mntbac IS 'Montant du bac à pièces';" + vbCrLf
        Commande &= " COMMENT ON COLUMN ksk_monnayeurcaisse.monnayeurcaisse_mntfondcaisse IS 'Montant fond de caisse au moment de l''action';" + vbCrLf
        Commande &= "CREATE INDEX ksk_monnayeurcaisse_borne_id_fkey" + vbCrLf
        Commande &= " ON ksk_monnayeurcaisse Using btree (borne_id);" + vbCrLf
        ' The index on borne_id supports listing a terminal's history and lets PostgreSQL find the
        ' rows to set to NULL when a terminal is deleted.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        'Ajout de la table d'interfaçage pour la demande de création de compte web
        Commande = "CREATE TABLE int_creationcompte" + vbCrLf
        ' int_creationcompte stores web account requests. The name, card and mail fields are NOT
        ' NULL, while hote_id and the timestamp are optional.
        Commande &= "(" + vbCrLf
        Commande &= " creationcompte_id numeric NOT NULL," + vbCrLf
        Commande &= " etabinfos_code_2p5 numeric NOT NULL," + vbCrLf
        Commande &= " hote_elenom character varying(25) NOT NULL," + vbCrLf
        Commande &= " hote_elepre character varying(25) NOT NULL," + vbCrLf
        Commande &= " hote_carte character varying(20) NOT NULL," + vbCrLf
        Commande &= " hoteinfos_mail2 character varying(50) NOT NULL," + vbCrLf
        Commande &= " creationcompte_dateheure timestamp without time zone," + vbCrLf
        ' hote_id may stay NULL for a request not yet tied to a host. When set, the foreign key
        ' requires an existing host.
        Commande &= " hote_id numeric," + vbCrLf
        Commande &= " CONSTRAINT pk_creationcompte_id PRIMARY KEY (creationcompte_id)," + vbCrLf
        ' Deleting a host deletes its requests through the cascade. That is also why
        ' INT_CreationCompte sits in the TRUNCATE list next to TSF_Hote.
        Commande &= " CONSTRAINT int_creationcompte_hote_id_fkey FOREIGN KEY (hote_id)" + vbCrLf
        Commande &= "   REFERENCES tsf_hote (hote_id) MATCH SIMPLE" + vbCrLf
        Commande &= "   ON UPDATE CASCADE ON DELETE CASCADE" + vbCrLf
        Commande &= ")" + vbCrLf
        Commande &= "WITHOUT OIDS;" + vbCrLf
        Commande &= "ALTER TABLE int_creationcompte OWNER TO postgres;" + vbCrLf
        Commande &= "COMMENT ON TABLE int_creationcompte IS 'Demandes de créations de compte web';" + vbCrLf
        Commande &= "CREATE INDEX int_creationcompte_hote_id_fkey" + vbCrLf
        Commande &= " ON int_creationcompte Using btree (hote_id);" + vbCrLf
        ' This is the last structural change. The only remaining write is the version parameter.
        If Not BDD.ExecuteCommand(Commande, False) Then Return False

        ' Mise à jour du numéro de version de la base
        Commande = "UPDATE ZZZ_Parametre "
        Commande &= " SET "
        ' The version is set to 45 only after every batch above has succeeded, because any earlier
        ' failure returns before this line.
        Commande &= vbTab & "Parametre_Valeur = '45' "
        Commande &= "WHERE Parametre_Nom = 'VersionBDD' "
        ' The update targets the single ZZZ_Parametre row named VersionBDD. If that row were
        ' missing, no row would change.
        If Not BDD.ExecuteUpdate(Commande, False) Then Return False

        'Fin
        If Not BDD.CommitTransaction() Then Return False
        ' The connection is closed only after a successful commit. A failed commit returns False
        ' and leaves this close unreached.
        If Not BDD.Close() Then Return False
        ' True tells the caller that all the batches, the version stamp and the commit have gone
        ' through.
        Return True
    End Function

#End Region

End Class
