' Upgrades the PostgreSQL schema to versions 12 and 13 through two shared functions of the
' DataBase partial class, each a fixed sequence of SQL batches sent through BDD. Both functions
' open the connection, begin a transaction, send their batches in order, write their own number
' into the VersionBDD row of ZZZ_Parametre, then commit and close. Every BDD call returns a
' Boolean that is checked, and the first False ends the function with False, so later batches, the
' version write, the commit and the close are not reached. Many batches join several statements
' with vbCrLf and send them in a single ExecuteCommand call.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports VELRELIA.Message
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Environnement

Partial Public Class DataBase
#Region "Upgrade"

    ' Fonction de mise à jour de la version V12
    Private Shared Function UpgradeV12() As Boolean

        ' The connection is opened before the transaction begins because every command below goes
        ' through BDD. If either call returns False, the function returns before any SQL is sent.
        If Not BDD.Open() Then Return False
        If Not BDD.BeginTransaction(False) Then Return False

        Dim sSQL As String
        ' This single batch creates ksk_encaiss, writes its column comments and builds four
        ' indexes, all sent in the one ExecuteCommand call after the last index. The three foreign
        ' keys use ON DELETE RESTRICT, so a tsc_compte, tsc_moypaiement or tsf_hote row that still
        ' has ksk_encaiss rows cannot be deleted.
        sSQL = "CREATE TABLE ksk_encaiss"
        sSQL = sSQL & " ("
        sSQL = sSQL & " encaiss_id numeric NOT NULL,"
        sSQL = sSQL & " encaiss_mnt integer,"
        sSQL = sSQL & " compte_id numeric NOT NULL,"
        sSQL = sSQL & " encaiss_lib character varying(50),"
        sSQL = sSQL & " encaiss_etab_payeur character varying(50),"
        sSQL = sSQL & " encaiss_lieu_compens character varying(50),"
        sSQL = sSQL & " encaiss_num_chq character varying(50),"
        sSQL = sSQL & " encaiss_tireur character varying(50),"
        sSQL = sSQL & " hote_id numeric NOT NULL,"
        sSQL = sSQL & " moypaiement_id numeric NOT NULL,"
        sSQL = sSQL & " encaiss_date_heure timestamp without time zone NOT NULL,"
        sSQL = sSQL & " CONSTRAINT ksk_encaiss_pkey PRIMARY KEY (encaiss_id),"
        sSQL = sSQL & " CONSTRAINT ksk_encaiss_compte_id_fkey FOREIGN KEY (compte_id)"
        ' vbTab is the only whitespace between the closing parenthesis and REFERENCES, and between
        ' MATCH SIMPLE and ON UPDATE. The result reads "(compte_id)<tab>REFERENCES tsc_compte
        ' (compte_id) MATCH SIMPLE<tab>ON UPDATE …". Without the tab, the tokens would run
        ' together and the statement would not parse.
        sSQL = sSQL & vbTab & "REFERENCES tsc_compte (compte_id) MATCH SIMPLE"
        sSQL = sSQL & vbTab & "ON UPDATE NO ACTION ON DELETE RESTRICT,"
        sSQL = sSQL & " CONSTRAINT ksk_encaiss_moypaiement_id_fkey FOREIGN KEY (moypaiement_id)"
        sSQL = sSQL & vbTab & "REFERENCES tsc_moypaiement (moypaiement_id) MATCH SIMPLE"
        sSQL = sSQL & vbTab & "ON UPDATE NO ACTION ON DELETE RESTRICT,"
        sSQL = sSQL & " CONSTRAINT ksk_encaiss_hote_id_fkey FOREIGN KEY (hote_id)"
        sSQL = sSQL & vbTab & "REFERENCES tsf_hote (hote_id) MATCH SIMPLE"
        sSQL = sSQL & vbTab & "ON UPDATE NO ACTION ON DELETE RESTRICT"
        sSQL = sSQL & " ) "
        sSQL = sSQL & " WITHOUT OIDS;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE ksk_encaiss OWNER TO postgres;" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN ksk_encaiss.encaiss_mnt IS 'Montant du chèque';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN ksk_encaiss.compte_id IS 'Identifiant du compte (cpt crédit)';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN ksk_encaiss.encaiss_lib IS 'Commentaire sur l''opération';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN ksk_encaiss.moypaiement_id IS 'Identifiant du compte (cpt débit)';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN ksk_encaiss.encaiss_date_heure IS 'Date/Heure de dépot du chèque';" & vbCrLf
        sSQL = sSQL & " CREATE INDEX fki_compte"
        sSQL = sSQL & " ON ksk_encaiss"
        sSQL = sSQL & " Using btree"
        sSQL = sSQL & " (compte_id);" & vbCrLf
        sSQL = sSQL & " CREATE UNIQUE INDEX fki_encaiss"
        sSQL = sSQL & " ON ksk_encaiss"
        sSQL = sSQL & " Using btree"
        sSQL = sSQL & " (encaiss_id);" & vbCrLf
        sSQL = sSQL & " CREATE INDEX fki_hote"
        sSQL = sSQL & " ON ksk_encaiss"
        sSQL = sSQL & " Using btree"
        sSQL = sSQL & " (hote_id);" & vbCrLf
        sSQL = sSQL & " CREATE INDEX fki_moypaiement"
        sSQL = sSQL & " ON ksk_encaiss"
        sSQL = sSQL & " Using btree"
        sSQL = sSQL & " (moypaiement_id);" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' The application ids 19 and 20 are written as literals rather than generated, with the
        ' labels 'Acces Resto' and 'Kiosk'. Each insert is its own call, so a failure on the first
        ' means the second never runs.
        sSQL = "INSERT INTO TSF_Appli "
        sSQL = sSQL & vbTab & "(Appli_Id, Appli_Lib) "
        sSQL = sSQL & "VALUES ("
        sSQL = sSQL & " 19, "
        sSQL = sSQL & vbTab & "'Acces Resto' "
        sSQL = sSQL & ")"
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "INSERT INTO TSF_Appli"
        sSQL = sSQL & " (Appli_Id, Appli_Lib "
        sSQL = sSQL & " ) VALUES ("
        sSQL = sSQL & " 20, 'Kiosk')"
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' Only the account with Compte_Id 3 is marked blocked. No other row in TSC_Compte is
        ' touched.
        sSQL = "UPDATE TSC_Compte "
        sSQL = sSQL & "SET "
        sSQL = sSQL & vbTab & "Compte_Bloque = True "
        sSQL = sSQL & "WHERE Compte_Id = 3 "
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE tsf_hote "
        sSQL = sSQL & "ADD COLUMN hote_pwd varchar(10);"
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' DROP VIEW has no IF EXISTS, so hoteself must already exist. Otherwise this whole batch
        ' fails and the upgrade returns False, and that includes the cft_caisse, cft_config,
        ' cft_article and cft_conso changes appended after the view.
        sSQL = "DROP VIEW hoteself;" & vbCrLf
        sSQL = sSQL & " CREATE OR REPLACE VIEW hoteself AS "
        sSQL = sSQL & " SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte_codee, tsf_hote.hote_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_elesexe, tsf_hote.hote_mode, tsf_hote.hote_carte_pass, tsf_hote.hote_cas_particulier, tsf_hote.hote_photo, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_lib, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.hoteprofil_forfait_module, tsf_hoteprofil.hoteprofil_reserve"
        sSQL = sSQL & " FROM tsf_hote"
        sSQL = sSQL & " LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        sSQL = sSQL & " LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id"
        ' This is an inner join, unlike the three LEFT JOINs. A host whose etab_id matches no
        ' tsf_etab row is left out of the view.
        sSQL = sSQL & " JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        sSQL = sSQL & " LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id"
        ' A host with no division_id is kept. A host whose division has division_sortante true is
        ' dropped. A host whose division_id matches no tsf_division row gets a NULL
        ' division_sortante, matches neither branch and is also dropped.
        sSQL = sSQL & " WHERE tsf_division.division_sortante = false OR tsf_hote.division_id IS NULL;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE hoteself OWNER TO postgres;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_caisse ADD COLUMN caisse_num smallint;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_caisse ALTER COLUMN caisse_num SET STORAGE PLAIN;" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN cft_caisse.caisse_num IS 'Numéro de la caisse';" & vbCrLf
        ' After this rename, any query that still uses config_data_convive on cft_config fails.
        sSQL = sSQL & " ALTER TABLE cft_config RENAME COLUMN config_data_convive TO config_data_hote;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_article ADD COLUMN article_plateau boolean;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_article ALTER COLUMN article_plateau SET STORAGE PLAIN;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_article ALTER COLUMN article_plateau SET NOT NULL;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_article ALTER COLUMN article_plateau SET DEFAULT false;" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN cft_article.article_plateau IS 'Plateau standard';" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_conso ADD COLUMN conso_mnt integer;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_conso ALTER COLUMN conso_mnt SET STORAGE PLAIN;" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN cft_conso.conso_mnt IS 'Montant de l''article';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_rappel "
        sSQL = sSQL & vbTab & "ALTER COLUMN rappel_constat DROP NOT NULL;" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_forfait DROP COLUMN forfait_mnt_1j;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_forfait "
        sSQL = sSQL & vbTab & "ALTER COLUMN forfait_constat DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_forfait DROP COLUMN forfait_date_heure;" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_bourseattrib "
        sSQL = sSQL & vbTab & "ALTER COLUMN bourseattrib_constat DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_bourseattrib DROP COLUMN bourseattrib_date_heure;" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_bourseattrib.bourseattrib_constat IS 'Numéro de constatation';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_primeattrib "
        sSQL = sSQL & vbTab & "ALTER COLUMN primeattrib_constat DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_primeattrib DROP COLUMN primeattrib_date_heure;" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_primeattrib.primeattrib_constat IS 'Numéro de constatation';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_fondattrib "
        sSQL = sSQL & vbTab & "ALTER COLUMN fondattrib_constat DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_fondattrib DROP COLUMN fondattrib_date_heure;" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_fondattrib.fondattrib_constat IS 'Numéro de constatation';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_rmfixe DROP COLUMN rmfixe_date_heure;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_rmfixe "
        sSQL = sSQL & vbTab & "ALTER COLUMN rmfixe_constat DROP NOT NULL;" & vbCrLf
        ' PostgreSQL adds a NOT NULL column with no default only when the table has no rows. This
        ' holds here and for rmvar_num, constat_num and ro_num below, so those tables must be
        ' empty for the upgrade to go through.
        sSQL = sSQL & "ALTER TABLE elretra_rmfixe ADD COLUMN rmfixe_num int2 NOT NULL;" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_rmvar DROP COLUMN rmvar_date_heure;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_rmvar "
        sSQL = sSQL & vbTab & "ALTER COLUMN rmvar_constat DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_rmvar ADD COLUMN rmvar_num int2 NOT NULL;" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_constat ADD COLUMN constat_num int2 NOT NULL;" & vbCrLf
        ' Constatation numbers are unique within a period. Two rows with periode_id 5 and
        ' constat_num 1 are rejected, while constat_num 1 in period 5 and in period 6 is accepted.
        sSQL = sSQL & "ALTER TABLE elretra_constat ADD CONSTRAINT num_par_periode UNIQUE (periode_id, constat_num);" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_constat.constat_num IS 'Numéro de constatation : compteur remis à 1 pour chaque période et qui s''incrémente à chaque constatation de cette meme période';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' This table must exist before elretra_ro gets its foreign key to souscreance_id further down.
        sSQL = "CREATE TABLE elretra_souscreance"
        sSQL = sSQL & " ("
        sSQL = sSQL & " souscreance_id numeric NOT NULL,"
        sSQL = sSQL & " creance_id numeric NOT NULL,"
        sSQL = sSQL & " forfait_id numeric NOT NULL,"
        sSQL = sSQL & " hote_mode int2 NOT NULL,"
        sSQL = sSQL & " categorie_id char(1) NOT NULL,"
        sSQL = sSQL & " division_lib varchar(20),"
        sSQL = sSQL & " regime_lib varchar(30),"
        sSQL = sSQL & " souscreance_nb_jour int2 NOT NULL,"
        sSQL = sSQL & " souscreance_constat int2,"
        sSQL = sSQL & " souscreance_num int2 NOT NULL,"
        sSQL = sSQL & " CONSTRAINT pk_elretra_souscreance PRIMARY KEY (souscreance_id),"
        ' Deleting a créance deletes its sous-créances. Through the cascade added on elretra_ro, that
        ' also deletes their elretra_ro rows.
        sSQL = sSQL & " CONSTRAINT a_pour_creance FOREIGN KEY (creance_id)"
        sSQL = sSQL & vbTab & "REFERENCES elretra_creance (creance_id) MATCH SIMPLE"
        sSQL = sSQL & vbTab & "ON UPDATE CASCADE ON DELETE CASCADE,"
        ' Deleting or renumbering a forfait also cascades to its sous-créances, just as deleting
        ' or renumbering a créance does.
        sSQL = sSQL & " CONSTRAINT a_pour_forfait FOREIGN KEY (forfait_id)"
        sSQL = sSQL & vbTab & "REFERENCES elretra_forfait (forfait_id) MATCH SIMPLE"
        sSQL = sSQL & vbTab & "ON UPDATE CASCADE ON DELETE CASCADE"
        sSQL = sSQL & " ) "
        ' Unlike ksk_encaiss, which is created WITHOUT OIDS, this table keeps PostgreSQL row OIDs.
        sSQL = sSQL & " WITH OIDS;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE elretra_souscreance OWNER TO postgres;" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN elretra_souscreance.souscreance_id IS 'Identifiant sous-créance';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN elretra_souscreance.creance_id IS 'Identifiant créance';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN elretra_souscreance.forfait_id IS 'Identifiant forfait';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN elretra_souscreance.hote_mode IS 'Mode (0=Argent 1=Forfait)';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN elretra_souscreance.categorie_id IS 'Identifiant catégories';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN elretra_souscreance.division_lib IS 'Libellé de la division';" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN elretra_souscreance.regime_lib IS 'Libellé de la qualité';" & vbCrLf
        sSQL = sSQL & " CREATE UNIQUE INDEX pk_souscreance"
        sSQL = sSQL & " ON elretra_souscreance"
        sSQL = sSQL & " Using btree"
        sSQL = sSQL & " (souscreance_id);" & vbCrLf
        sSQL = sSQL & " CREATE INDEX fki_creance"
        sSQL = sSQL & " ON elretra_souscreance"
        sSQL = sSQL & " Using btree"
        sSQL = sSQL & " (creance_id);" & vbCrLf
        sSQL = sSQL & " CREATE INDEX fki_forfait"
        sSQL = sSQL & " ON elretra_souscreance"
        sSQL = sSQL & " Using btree"
        sSQL = sSQL & " (forfait_id);" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' These DROP CONSTRAINT statements have no IF EXISTS. The three constraint names must
        ' exist exactly as written, or the batch fails before forfait_id, elretra_forfait_id,
        ' tsc_periode_id and creance_constatation are dropped.
        sSQL = "ALTER TABLE elretra_creance DROP CONSTRAINT fk_elretra_crea_periode_c_tsc_peri;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_creance DROP CONSTRAINT fk_elretra_crea_forfait_elretra_forf;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_creance DROP CONSTRAINT fk_elretra_crea_forfait_c_elretra_forf;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_creance DROP COLUMN forfait_id;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_creance DROP COLUMN elretra_forfait_id;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_creance DROP COLUMN tsc_periode_id;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_creance DROP COLUMN creance_constatation;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_creance "
        sSQL = sSQL & vbTab & "ALTER COLUMN creance_constat DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_creance.creance_constat IS 'Numéro de constatation';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' The old foreign key to créance is dropped before the column is renamed and repointed.
        ' ADD CONSTRAINT checks existing rows, so every souscreance_id already in elretra_ro must
        ' match a elretra_souscreance row.
        sSQL = "ALTER TABLE elretra_ro DROP CONSTRAINT fk_elretra_ro_remise_d__elretra_crea;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_ro DROP COLUMN ro_origine;" & vbCrLf
        ' The rename keeps the stored values, so each former creance_id value is now read as a
        ' souscreance_id.
        sSQL = sSQL & "ALTER TABLE elretra_ro RENAME creance_id TO souscreance_id;" & vbCrLf
        ' The column ro_num is added NOT NULL with no default, so elretra_ro must have no rows at
        ' this point.
        sSQL = sSQL & "ALTER TABLE elretra_ro ADD COLUMN ro_num int2 NOT NULL;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_ro ADD CONSTRAINT a_pour_sous_creance FOREIGN KEY (souscreance_id)"
        sSQL = sSQL & vbTab & "REFERENCES elretra_souscreance (souscreance_id)"
        sSQL = sSQL & vbTab & "ON UPDATE CASCADE ON DELETE CASCADE;" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_ro.souscreance_id IS 'Identifiant sous créance';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_prelevement" & vbCrLf
        sSQL = sSQL & vbTab & "ALTER COLUMN prelevement_constat DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_prelevement.prelevement_constat IS 'Numéro de constatation';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE tsf_etabinfos " & vbCrLf
        sSQL = sSQL & vbTab & "ADD COLUMN etabinfos_web varchar(150);" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False


        ' The column tva_id is nullable. A NULL value skips the foreign key check, while a
        ' non-null value must exist in tsc_tva. Deleting a tsc_tva row that an article still
        ' references is refused because of ON DELETE NO ACTION.
        sSQL = "ALTER TABLE cft_article " & vbCrLf
        sSQL = sSQL & vbTab & "ADD COLUMN tva_id numeric;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE cft_article " & vbCrLf
        sSQL = sSQL & vbTab & "ADD CONSTRAINT fk_tva FOREIGN KEY (tva_id) " & vbCrLf
        sSQL = sSQL & vbTab & "REFERENCES tsc_tva (tva_id) " & vbCrLf
        sSQL = sSQL & vbTab & "ON UPDATE NO ACTION " & vbCrLf
        sSQL = sSQL & vbTab & "ON DELETE NO ACTION;" & vbCrLf
        sSQL = sSQL & "CREATE INDEX cft_article_fk2 " & vbCrLf
        sSQL = sSQL & vbTab & "ON cft_article " & vbCrLf
        sSQL = sSQL & vbTab & "Using btree " & vbCrLf
        sSQL = sSQL & vbTab & "(tva_id);" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        sSQL = "ALTER TABLE elretra_fondattrib "
        sSQL = sSQL & vbTab & "ALTER COLUMN fondattrib_mnt_fond DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_fondattrib "
        sSQL = sSQL & vbTab & "ADD COLUMN fondattrib_taux numeric;" & vbCrLf
        ' The primary key is dropped before fondmotif_id loses NOT NULL, because PostgreSQL
        ' refuses to drop NOT NULL on a primary-key column. The new key on (fondsource_id,
        ' periode_id, hote_id) fails if existing rows repeat a triple. For example, two rows with
        ' 1, 2, 3 that differ only in fondmotif_id would block it.
        sSQL = sSQL & "ALTER TABLE elretra_fondattrib DROP CONSTRAINT pk_elretra_fondattrib;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_fondattrib"
        sSQL = sSQL & "   ALTER COLUMN fondmotif_id DROP NOT NULL;" & vbCrLf
        sSQL = sSQL & "ALTER TABLE elretra_fondattrib ADD CONSTRAINT pk_elretra_fondattrib PRIMARY KEY (fondsource_id, periode_id, hote_id);" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_fondattrib.fondmotif_id IS 'Identifiant fond modif';" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_fondattrib.fondattrib_mnt_fond IS 'Montant du fond attribué à l''élève';" & vbCrLf
        sSQL = sSQL & "COMMENT ON COLUMN elretra_fondattrib.fondattrib_taux IS 'Taux du fond attribué à l''élève';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' The index named elretra_fondattrib_pk is rebuilt on the same three columns as the new
        ' primary key. Any statement that relies on this index name keeps working.
        sSQL = "DROP INDEX elretra_fondattrib_pk;" & vbCrLf
        sSQL = sSQL & "CREATE UNIQUE INDEX elretra_fondattrib_pk"
        sSQL = sSQL & vbTab & "ON elretra_fondattrib USING btree (fondsource_id, periode_id, hote_id);" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' The version row is written only after every schema batch above has returned True. This
        ' is the last command before CommitTransaction.
        sSQL = "UPDATE ZZZ_Parametre "
        sSQL = sSQL & " SET "
        sSQL = sSQL & vbTab & "Parametre_Valeur = '12' "
        sSQL = sSQL & "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(sSQL, False) Then Return False

        ' The commit comes before the close. If either returns False, the function reports failure
        ' even though every command succeeded.
        If Not BDD.CommitTransaction() Then Return False
        If Not BDD.Close() Then Return False

        Return True

    End Function

    ' Fonction de mise à jour de la version V13
    Private Shared Function UpgradeV13() As Boolean

        If Not BDD.Open() Then Return False
        If Not BDD.BeginTransaction(False) Then Return False

        Dim sSQL As String
        ' The old column is dropped and a new boolean is added in its place. No values are copied
        ' across, so journalresto_cft_plateau starts NULL on every existing row.
        sSQL = " ALTER TABLE tsc_journalresto DROP COLUMN journalresto_cft_plt_std;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE tsc_journalresto ADD COLUMN journalresto_cft_plateau boolean;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE tsc_journalresto ALTER COLUMN journalresto_cft_plateau SET STORAGE PLAIN;" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN tsc_journalresto.journalresto_cft_plateau IS 'Plateau standard encaissé';" & vbCrLf
        ' The column article_id is added as nullable numeric with no foreign key, so cft_conso
        ' rows are not checked against cft_article.
        sSQL = sSQL & " ALTER TABLE cft_conso ADD COLUMN article_id numeric;" & vbCrLf
        sSQL = sSQL & " ALTER TABLE cft_conso ALTER COLUMN article_id SET STORAGE MAIN;" & vbCrLf
        sSQL = sSQL & " COMMENT ON COLUMN cft_conso.article_id IS 'Identifiant de l''article (ne sert que pour une reprise ticket)';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then Return False

        ' This mirrors the version 12 step. VersionBDD becomes '13' only after the
        ' tsc_journalresto and cft_conso batch has succeeded.
        sSQL = "UPDATE ZZZ_Parametre "
        sSQL = sSQL & " SET "
        sSQL = sSQL & vbTab & "Parametre_Valeur = '13' "
        sSQL = sSQL & "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(sSQL, False) Then Return False

        If Not BDD.CommitTransaction() Then Return False
        If Not BDD.Close() Then Return False

        Return True

    End Function

#End Region

End Class
