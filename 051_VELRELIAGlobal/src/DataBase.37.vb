' Upgrades the application's PostgreSQL schema to version 50 inside one transaction on the shared
' Variables.BDD connection. UpgradeV50 fills a single StringBuilder with one batch of SQL at a
' time, sends it through ExecuteCommand, ExecuteUpdate or ExecuteInsert, and then empties the
' builder for the next batch. The batches rebuild two views, add columns, tables and constraints,
' and redefine the dblink import functions, the remote truncation function and the balance trigger
' function. They also seed a few rows and finally set the VersionBDD parameter to 50. A batch that
' reports failure makes the function return False at once, so later batches, the commit and the
' close never run.
Imports VELRELIA.Config
Imports System.Text
Imports VELRELIA.Ressources
Imports VELRELIA.DataClass
Imports VELRELIA.Conversion
Imports VELRELIA.Protocole

Imports System.Data.SqlTypes
Imports System.Drawing
Imports Infragistics.Win


Partial Public Class DataBase

#Region "Mise à niveau de BDD en V50"

#Region "Méthodes privées"

    ''' <summary>
    ''' Returns True only after every batch has run, the transaction has been committed and the
    ''' connection closed. The order of the batches matters: importtables2 copies TSF_Regime with
    ''' the two columns added in the second batch. The version row is updated last, so the new
    ''' number is committed together with the changes it describes.
    ''' </summary>
    Private Shared Function UpgradeV50() As Boolean

        ' One buffer is reused for every batch. Each batch is sent with ToString and then emptied
        ' with Remove(0, Length). If a clear were skipped, the previous statements would be sent
        ' again in front of the next ones.
        Dim sRequete As New StringBuilder

        ' Opening the connection and starting the transaction come first, so every following batch
        ' runs inside the same transaction. If either call fails, nothing has been sent and the
        ' function returns False.
        If Not Variables.BDD.Open Then Return False
        If Not Variables.BDD.BeginTransaction(False) Then Return False

        ' The view is dropped before it is recreated because PostgreSQL's CREATE OR REPLACE VIEW
        ' cannot remove or reorder existing columns. Without IF EXISTS, the DROP raises an error
        ' when no HoteExport view exists. Append adds no line break, so each fragment starts with
        ' a space to keep SQL tokens apart.
        sRequete.AppendLine("DROP VIEW HoteExport;")
        sRequete.Append("CREATE OR REPLACE VIEW hoteexport AS ")
        ' hote_id is exposed as hoteexport_id. The remaining plain columns come from tsf_hote and,
        ' through the LEFT JOINs at the end, from tsf_hoteinfos, so a host without an infos row
        ' still appears with NULL infos columns.
        sRequete.Append(" SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom,")
        sRequete.Append(" tsf_hote.hote_elepre, tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_mode, ")
        sRequete.Append(" tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, ")
        sRequete.Append(" tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie,")
        sRequete.Append(" tsf_hote.hote_carte_expiration, tsf_hote.hote_pwd, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_ine, tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_identifiant, tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, tsf_hoteinfos.hoteinfos_corres_fin,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, tsf_hoteinfos.hoteinfos_lastmodif,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, tsf_hoteinfos.hoteinfos_bookmark3,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erenom_bis, tsf_hoteinfos.hoteinfos_erepre_bis,")
        sRequete.Append(" tsf_hoteinfos.hoteinfos_ereadr1_bis, tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis,")
        ' This fragment has no leading space, but the previous one ends with a comma, so the
        ' column list stays valid. AppendLine here ends the plain column list before the computed
        ' balance columns.
        sRequete.AppendLine("tsf_hoteinfos.hoteinfos_erelcom_bis, tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis,")
        ' Each solde_ column is a scalar subquery that returns the host's stored balance for one
        ' account. The inner subquery picks the account assigned to an application code chosen
        ' from hote_elecom, and keeps only accounts whose compte_cpt_affect starts with 4 (~~ is
        ' PostgreSQL's LIKE). For solde_self, hote_elecom 0 gives code 10, 1 gives 12 and 2 gives
        ' 11. Any other value gives NULL, the equality never holds, and the column is NULL.
        sRequete.AppendLine(" ( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sRequete.Append(" FROM tsc_hotecomptesolde")
        ' The outer subquery must find at most one tsc_hotecomptesolde row for the host and
        ' account, or PostgreSQL raises an error when the view is read. When no row matches, the
        ' column is NULL rather than zero.
        sRequete.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sRequete.Append(" FROM tsc_cptaffect")
        sRequete.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sRequete.Append(" WHERE tsc_cptaffect.cptaffect_application =")
        sRequete.Append(" CASE tsf_hote.hote_elecom")
        sRequete.Append(" WHEN 0 THEN 10")
        sRequete.Append(" WHEN 1 THEN 12")
        sRequete.Append(" WHEN 2 THEN 11")
        sRequete.Append(" ELSE NULL::integer")
        ' Accounts are also limited to the host's own establishment through tsc_cptaffect.etab_id,
        ' so one application code can lead to different accounts in different establishments. If
        ' one establishment has two matching rows for a code, LIMIT 1 keeps whichever row the
        ' query returns first.
        sRequete.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sRequete.AppendLine(" LIMIT 1))) AS solde_self,")
        ' Same lookup as solde_self, using the 20 series of codes. A host with hote_elecom 1
        ' matches cptaffect_application 22, and one with 2 matches 21.
        sRequete.Append("( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sRequete.Append(" FROM tsc_hotecomptesolde")
        sRequete.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sRequete.Append(" FROM tsc_cptaffect")
        sRequete.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sRequete.Append(" WHERE tsc_cptaffect.cptaffect_application =")
        sRequete.Append(" CASE tsf_hote.hote_elecom")
        sRequete.Append(" WHEN 0 THEN 20")
        sRequete.Append(" WHEN 1 THEN 22")
        sRequete.Append(" WHEN 2 THEN 21")
        sRequete.Append(" ELSE NULL::integer")
        sRequete.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sRequete.AppendLine(" LIMIT 1))) AS solde_cafet,")
        ' Same lookup, using the 30 series. Every series maps hote_elecom 0, 1 and 2 to the
        ' offsets 0, 2 and 1. Adding another balance column therefore means choosing a new base
        ' code and repeating that mapping.
        sRequete.Append("( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sRequete.Append(" FROM tsc_hotecomptesolde")
        sRequete.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sRequete.Append(" FROM tsc_cptaffect")
        sRequete.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sRequete.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        sRequete.Append(" CASE tsf_hote.hote_elecom")
        sRequete.Append(" WHEN 0 THEN 30")
        sRequete.Append(" WHEN 1 THEN 32")
        sRequete.Append(" WHEN 2 THEN 31")
        sRequete.Append(" ELSE NULL::integer")
        sRequete.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sRequete.AppendLine(" LIMIT 1))) AS solde_photocopie,")
        ' Same lookup, using the 50 series, for solde_acces.
        sRequete.Append(" (SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sRequete.Append(" FROM tsc_hotecomptesolde")
        sRequete.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sRequete.Append(" FROM tsc_cptaffect")
        sRequete.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sRequete.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        sRequete.Append(" CASE tsf_hote.hote_elecom")
        sRequete.Append(" WHEN 0 THEN 50")
        sRequete.Append(" WHEN 1 THEN 52")
        sRequete.Append(" WHEN 2 THEN 51")
        sRequete.Append(" ELSE NULL::integer")
        sRequete.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sRequete.AppendLine(" LIMIT 1))) AS solde_acces,")
        ' Same lookup, using the 80 series, for solde_article. For example, hote_elecom 2 selects
        ' application code 81.
        sRequete.Append(" (SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sRequete.Append(" FROM tsc_hotecomptesolde")
        sRequete.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sRequete.Append(" FROM tsc_cptaffect")
        sRequete.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sRequete.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        sRequete.Append(" CASE tsf_hote.hote_elecom")
        sRequete.Append(" WHEN 0 THEN 80")
        sRequete.Append(" WHEN 1 THEN 82")
        sRequete.Append(" WHEN 2 THEN 81")
        sRequete.Append(" ELSE NULL::integer")
        sRequete.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sRequete.AppendLine(" LIMIT 1))) AS solde_article,")
        ' Each tarif_lib_ column joins the tariff number, the separator ' - ' and the tariff
        ' label, so number 3 with label Normal gives '3 - Normal'. The WHERE on
        ' tsc_hotetarif.hote_id keeps only tariffs assigned to this host. appli_id 1, 3 and 8 feed
        ' the self, cafet and photocop aliases. If a host has two tariffs with the same appli_id,
        ' the scalar subquery returns two rows and PostgreSQL rejects the query.
        sRequete.Append(" ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        sRequete.AppendLine(" FROM tsc_tarif")
        sRequete.Append(" LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        sRequete.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self,")
        sRequete.Append("   ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        sRequete.AppendLine("      FROM tsc_tarif")
        sRequete.Append("          LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        sRequete.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet,")
        sRequete.Append("   ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        sRequete.AppendLine("      FROM tsc_tarif")
        sRequete.Append("          LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        sRequete.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop,")
        ' Regime, division, level, establishment and establishment-info columns come from the LEFT
        ' JOINs below. tsf_niveau is reached through the division, so a host without a division
        ' also gets NULL level columns.
        sRequete.Append("  tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, ")
        sRequete.Append("  tsf_division.division_divcod, tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, ")
        sRequete.Append("  tsf_niveau.niveau_lib, tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, ")
        sRequete.Append("  tsf_etabinfos.etabinfos_id, tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, ")
        sRequete.Append("  tsf_etabinfos.etabinfos_ville, tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab,")
        sRequete.Append("  tsf_etabinfos.etabinfos_academie, tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone,")
        sRequete.Append("  tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction,")
        sRequete.Append("  tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, tsf_etabinfos.etabinfos_nom_direction,")
        sRequete.Append("  tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, tsf_etabinfos.etabinfos_code_pays,")
        sRequete.AppendLine("  tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur,")
        ' Bank details come only from the RIB row flagged hoterib_rib_principal. A host with no
        ' such row keeps its line, with NULL bank and payer columns. A host with several principal
        ' rows would have its line repeated once per row.
        sRequete.AppendLine("  tsc_hoterib.hoterib_rib, tsc_hoterib.hoterib_iban, tsc_hoterib.hoterib_bic, tsc_hoterib.hoterib_titulaire, tsc_etabpayeur.etabpayeur_lib")
        ' tsf_hote drives the view, so each host appears once as long as every LEFT JOIN finds at
        ' most one row. The semicolon after the last join ends CREATE VIEW before the ALTER TABLE
        ' statement.
        sRequete.AppendLine(" FROM tsf_hote")
        sRequete.AppendLine("  LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id")
        sRequete.AppendLine("  LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id")
        sRequete.AppendLine("  LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id")
        sRequete.AppendLine("  LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id")
        sRequete.AppendLine("  LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id")
        sRequete.AppendLine("  LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id")
        sRequete.AppendLine("  LEFT JOIN tsc_hoterib ON (tsc_hoterib.hote_id = tsf_hote.hote_id AND hoterib_rib_principal)")
        sRequete.AppendLine("  LEFT JOIN tsc_etabpayeur ON tsc_hoterib.etabpayeur_id = tsc_etabpayeur.etabpayeur_id;")
        sRequete.AppendLine(" ALTER TABLE hoteexport OWNER TO postgres;")
        ' If this batch fails, the function returns False here and none of the following batches
        ' run.
        If Not Variables.BDD.ExecuteCommand(sRequete.ToString, False) Then Return False

        ' Empties the buffer so the next batch starts from nothing.
        sRequete.Remove(0, sRequete.Length)

        ' Modification des tables
        sRequete.AppendLine("ALTER TABLE tsf_regime ADD COLUMN regime_defaut_mode int2;")
        ' Adds a default mode and a default self tariff to each regime. ON UPDATE CASCADE carries
        ' a changed tarif_id into the regime. ON DELETE RESTRICT stops a tariff that is some
        ' regime's default from being deleted. Existing regimes get NULL in both new columns,
        ' which the foreign key accepts.
        sRequete.AppendLine("ALTER TABLE tsf_regime ADD COLUMN regime_defaut_tarif_self numeric;")
        sRequete.AppendLine("ALTER TABLE tsf_regime ADD CONSTRAINT fk_tsf_regime_tarif FOREIGN KEY (regime_defaut_tarif_self) REFERENCES tsc_tarif (tarif_id) ON UPDATE CASCADE ON DELETE RESTRICT;")
        sRequete.AppendLine("COMMENT ON COLUMN tsf_regime.regime_defaut_mode IS 'Mode par défaut associé à cette qualité';")
        sRequete.AppendLine("COMMENT ON COLUMN tsf_regime.regime_defaut_tarif_self IS 'Tarif Self par défaut associé à cette qualité';")

        ' These columns must exist before importtables2 runs, because that function copies
        ' TSF_Regime with a five-column list that includes them.
        If Not Variables.BDD.ExecuteCommand(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Fonction d'import pour l'établissement
        sRequete.AppendLine("CREATE OR REPLACE FUNCTION importtables1(character varying, character varying)")
        ' importtables1 takes a dblink connection string and a school-year label, aliased Connect
        ' and Annee. It copies global configuration, users and calendar rows from the remote
        ' database into the local tables of the same name. It returns void and runs in the
        ' caller's transaction, so one failing insert aborts the whole call.
        sRequete.AppendLine(" RETURNS void AS")
        sRequete.AppendLine(" $BODY$DECLARE")
        sRequete.AppendLine(" Connect ALIAS FOR $1;")
        sRequete.AppendLine(" Annee ALIAS FOR $2;")
        sRequete.AppendLine(" BEGIN ")

        ' Récupération des données de configuration globale
        sRequete.AppendLine(" -- Récupération des données de configuration globale")
        ' dblink returns untyped records, so each remote query needs the AS Table1(...) column
        ' definition list. That list must match the remote SELECT * in count and order. The local
        ' INSERT ... SELECT * also relies on the local table having the same column order.
        sRequete.AppendLine(" INSERT INTO ZZZ_CarteSpecial")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" cartespecial_carte int4,")
        sRequete.AppendLine(" cartespecial_proprietaire varchar(50),")
        sRequete.AppendLine(" cartespecial_note varchar(150),")
        sRequete.AppendLine(" cartespecial_mnt_debit int4,")
        sRequete.AppendLine(" cartespecial_fonction int2,")
        sRequete.AppendLine(" cartespecial_id numeric")
        sRequete.AppendLine(" );")

        ' ZZZ_Config is copied with twenty-nine columns. Adding a column to ZZZ_Config on either
        ' side without updating this list makes dblink report a row-type mismatch when the
        ' function runs.
        sRequete.AppendLine(" INSERT INTO ZZZ_Config")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" config_monnaie char(5),")
        sRequete.AppendLine(" config_nb_semaine int2,")
        sRequete.AppendLine(" config_semaine_actuel int2,")
        sRequete.AppendLine(" config_caution_use bool,")
        sRequete.AppendLine(" config_langues varchar(10),")
        sRequete.AppendLine(" config_lect_secours varchar(10),")
        sRequete.AppendLine(" config_pcref_time varchar(50),")
        sRequete.AppendLine(" config_prioritaire_use bool,")
        sRequete.AppendLine(" config_porte_ouverte int2,")
        sRequete.AppendLine(" config_semaine_changement int2,")
        sRequete.AppendLine(" config_pdj_debut time,")
        sRequete.AppendLine(" config_pdj_fin time,")
        sRequete.AppendLine(" config_pdj_use bool,")
        sRequete.AppendLine(" config_dej_debut time,")
        sRequete.AppendLine(" config_dej_fin time,")
        sRequete.AppendLine(" config_dej_use bool,")
        sRequete.AppendLine(" config_din_debut time,")
        sRequete.AppendLine(" config_din_fin time,")
        sRequete.AppendLine(" config_din_use bool,")
        sRequete.AppendLine(" config_coll_debut time,")
        sRequete.AppendLine(" config_coll_fin time,")
        sRequete.AppendLine(" config_coll_use bool,")
        sRequete.AppendLine(" config_gout_debut time,")
        sRequete.AppendLine(" config_gout_fin time,")
        sRequete.AppendLine(" config_gout_use bool,")
        sRequete.AppendLine(" config_id int2,")
        sRequete.AppendLine(" config_extra_use bool,")
        sRequete.AppendLine(" config_elecom2_lib varchar(15),")
        sRequete.AppendLine(" config_normesepa_ibanbic bool")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO ZZZ_Parametre")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine("  parametre_nom varchar(25),")
        sRequete.AppendLine(" parametre_valeur varchar(50)")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO ZZZ_Passerelle")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" passerelle_id numeric,")
        sRequete.AppendLine(" passerelle_nom char(30),")
        sRequete.AppendLine(" passerelle_chemin_appli char(100),")
        sRequete.AppendLine(" passerelle_chemin_echg char(100)")
        sRequete.AppendLine(" );")

        ' The rows holding serveurid_prochain_id and serveurvaleur_prochaine_valeur are copied
        ' exactly as they are stored on the remote side.
        sRequete.AppendLine(" INSERT INTO ZZZ_ServeurId")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" serveurid_nom_table varchar(50),")
        sRequete.AppendLine(" serveurid_prochain_id numeric")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO ZZZ_ServeurValeur")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" serveurvaleur_nom_valeur varchar(50),")
        sRequete.AppendLine(" serveurvaleur_prochaine_valeur numeric")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSF_Appli")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Appli')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" appli_id numeric,")
        sRequete.AppendLine(" appli_lib varchar(20),")
        sRequete.AppendLine(" appli_azip char(10),")
        sRequete.AppendLine(" appli_nb_bornes_used int2")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSF_Niveau")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" niveau_id numeric,")
        sRequete.AppendLine(" niveau_lib varchar(10),")
        sRequete.AppendLine(" categorie_id char(1)")
        sRequete.AppendLine(" );")

        ' Groups are inserted before TSF_DroitGroupe, and users before TSF_UsersInGroupe. As a
        ' result, rows that carry a groupeuser_id or user_id are inserted after the rows with
        ' those ids.
        sRequete.AppendLine(" INSERT INTO TSF_GroupeUser")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" groupeuser_id numeric,")
        sRequete.AppendLine(" groupeuser_lib varchar(50)")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSF_DroitGroupe")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" droitgroupe_id numeric,")
        sRequete.AppendLine(" groupeuser_id numeric,")
        sRequete.AppendLine(" droitgroupe_droit_soft int4,")
        sRequete.AppendLine(" droitgroupe_type_acces int2,")
        sRequete.AppendLine(" droitgroupe_particularite varchar(50)")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSF_User")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_User')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" user_id numeric,")
        sRequete.AppendLine(" user_nom varchar(20),")
        sRequete.AppendLine(" user_pwd varchar(15),")
        sRequete.AppendLine(" hote_id numeric")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSF_UsersInGroupe")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" groupeuser_id numeric,")
        sRequete.AppendLine(" user_id numeric")
        sRequete.AppendLine(" );")

        ' Récupération année scolaire et vacances
        sRequete.AppendLine(" INSERT INTO TSC_AnneeSco")
        ' Every school year is copied, but only the holidays of the year named by Annee are
        ' copied.
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" anneesco_id numeric,")
        sRequete.AppendLine(" anneesco_annee_sco char(11)")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSF_Vacances")
        sRequete.AppendLine(" SELECT * ")
        ' The remote query text is built by concatenation, and ''' inside the plpgsql literal
        ' yields one single quote. For Annee = X, the query sent through dblink ends with
        ' AnneeSco_Annee_Sco = 'X'. The join on TSC_AnneeSco runs on the remote side, before any
        ' row reaches this database.
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Vacances.* ")
        sRequete.AppendLine(" FROM TSF_Vacances")
        sRequete.AppendLine(" INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id")
        sRequete.AppendLine(" WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" vacances_id numeric,")
        sRequete.AppendLine(" anneesco_id numeric,")
        sRequete.AppendLine(" vacances_debut date,")
        sRequete.AppendLine(" vacances_lib varchar(30),")
        sRequete.AppendLine(" vacances_vac_fixe bool,")
        sRequete.AppendLine(" vacances_ferie bool")
        sRequete.AppendLine(" );")

        'périodes
        sRequete.AppendLine(" INSERT INTO TSC_AnneeCivile")
        ' Civil years are copied before TSC_Periode, whose rows carry anneecivile_id and
        ' anneesco_id values. Every period is copied, whatever the value of Annee.
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_AnneeCivile')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" anneecivile_id numeric,")
        sRequete.AppendLine(" anneecivile_lib varchar(50)")
        sRequete.AppendLine(" );")


        sRequete.AppendLine(" INSERT INTO TSC_Periode")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Periode')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" periode_id numeric,")
        sRequete.AppendLine(" anneesco_id numeric,")
        sRequete.AppendLine(" anneecivile_id numeric,")
        sRequete.AppendLine(" periode_lib varchar(30),")
        sRequete.AppendLine(" periode_num_trim int2,")
        sRequete.AppendLine(" periode_nbr_jours int2,")
        sRequete.AppendLine(" appli_id numeric,")
        sRequete.AppendLine(" periode_debut timestamp,")
        sRequete.AppendLine(" periode_fin timestamp")
        sRequete.AppendLine(" );")

        ' A bare RETURN ends the void function. The body is quoted with $BODY$, so the single
        ' quotes inside it need no extra doubling in the VB strings.
        sRequete.AppendLine(" RETURN;")
        sRequete.AppendLine(" END;$BODY$")
        sRequete.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        sRequete.AppendLine(" ALTER FUNCTION importtables1(character varying, character varying) OWNER TO postgres;")

        If Not Variables.BDD.ExecuteUpdate(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Fonction d'import pour l'établissement
        sRequete.AppendLine("CREATE OR REPLACE FUNCTION importtables2(character varying)")
        ' importtables2 takes only the connection string. It copies establishment data, accounting
        ' settings, accounts, tariffs, prices, regimes and surcharges from the remote database.
        ' Unlike importtables1, it applies no year filter.
        sRequete.AppendLine(" RETURNS void AS")
        sRequete.AppendLine(" $BODY$DECLARE")
        sRequete.AppendLine(" Connect ALIAS FOR $1;")
        sRequete.AppendLine(" BEGIN")

        ' Récupération des données de configuration établissement + comptabilité
        sRequete.AppendLine(" -- Récupération des données de configuration établissement + comptabilité")
        ' Establishment infos are inserted before TSF_Etab, whose rows carry etabinfos_id.
        ' TSF_Etab in turn is inserted before the tables that carry etab_id.
        sRequete.AppendLine(" INSERT INTO TSF_EtabInfos")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" etabinfos_id numeric,")
        sRequete.AppendLine(" etabinfos_adr1 varchar(40),")
        sRequete.AppendLine(" etabinfos_adr2 varchar(40),")
        sRequete.AppendLine(" etabinfos_cp char(6),")
        sRequete.AppendLine(" etabinfos_ville varchar(30),")
        sRequete.AppendLine(" etabinfos_tel varchar(20),")
        sRequete.AppendLine(" etabinfos_fax varchar(20),")
        sRequete.AppendLine(" etabinfos_num_etab char(8),")
        sRequete.AppendLine(" etabinfos_academie varchar(50),")
        sRequete.AppendLine(" etabinfos_departement varchar(50),")
        sRequete.AppendLine(" etabinfos_zone char(1),")
        sRequete.AppendLine(" etabinfos_mail varchar(50),")
        sRequete.AppendLine(" etabinfos_ape varchar(10),")
        sRequete.AppendLine(" etabinfos_siret varchar(20),")
        sRequete.AppendLine(" etabinfos_fct_direction varchar(30),")
        sRequete.AppendLine(" etabinfos_fct_gestion varchar(30),")
        sRequete.AppendLine(" etabinfos_fct_autre varchar(30),")
        sRequete.AppendLine(" etabinfos_nom_direction varchar(20),")
        sRequete.AppendLine(" etabinfos_nom_gestion varchar(20),")
        sRequete.AppendLine(" etabinfos_nom_autre varchar(20),")
        sRequete.AppendLine(" etabinfos_code_pays varchar(10),")
        sRequete.AppendLine(" etabinfos_note varchar(50),")
        sRequete.AppendLine(" etabinfos_code_2p5 char(4),")
        sRequete.AppendLine(" etabinfos_couleur int4,")
        sRequete.AppendLine(" etabinfos_web varchar(150),")
        sRequete.AppendLine(" etabinfos_loginservice varchar(4),")
        sRequete.AppendLine(" etabinfos_pwdservice varchar(10),")
        sRequete.AppendLine(" etabinfos_loginpaiement varchar(40),")
        sRequete.AppendLine(" etabinfos_pwdpaiement varchar(40),")
        sRequete.AppendLine(" etabinfos_contratvad varchar(50),")
        sRequete.AppendLine(" etabinfos_lastsynchro timestamp,")
        sRequete.AppendLine(" etabinfos_synchrook bool")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSF_Etab")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Etab')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" etab_id numeric,")
        sRequete.AppendLine(" etabinfos_id numeric,")
        sRequete.AppendLine(" etab_nom varchar(40)")
        sRequete.AppendLine(" );")

        ' Establishment configuration, accounting settings, card coding ranges, reservation
        ' settings and self settings each carry an etab_id, and are copied after TSF_Etab.
        sRequete.AppendLine(" INSERT INTO TSF_EtabConfig")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" etabconfig_id numeric,")
        sRequete.AppendLine(" etab_id numeric,")
        sRequete.AppendLine(" etabconfig_look_vacances bool,")
        sRequete.AppendLine(" etabconfig_codage char(1),")
        sRequete.AppendLine(" etabconfig_save_tentative bool,")
        sRequete.AppendLine(" etabconfig_nb_jours_archive int2,")
        sRequete.AppendLine(" etabconfig_codage_multi bool,")
        sRequete.AppendLine(" etabconfig_carte2_use bool,")
        sRequete.AppendLine(" etabconfig_j_ouvres int2,")
        sRequete.AppendLine(" etabconfig_save_anomalie bool")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSC_EtabCompta")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_EtabCompta')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" etabcompta_id numeric,")
        sRequete.AppendLine(" etab_id numeric,")
        sRequete.AppendLine(" etabcompta_num_be int4,")
        sRequete.AppendLine(" etabcompta_visa_be text,")
        sRequete.AppendLine(" etabcompta_num_fqe int4,")
        sRequete.AppendLine(" etabcompta_visa_fqe text,")
        sRequete.AppendLine(" etabcompta_num_fact int4,")
        sRequete.AppendLine(" etabcompta_visa_fact text,")
        sRequete.AppendLine(" etabcompta_num_bfm int4,")
        sRequete.AppendLine(" etabcompta_visa_bfm text,")
        sRequete.AppendLine(" etabcompta_delai_exig int2,")
        sRequete.AppendLine(" etabcompta_cpt_cpy bool,")
        sRequete.AppendLine(" etabcompta_taux_particip int2,")
        sRequete.AppendLine(" etabcompta_max_versement int4,")
        sRequete.AppendLine(" etabcompta_rmp_due bool,")
        sRequete.AppendLine(" etabcompta_remb_seuil_bas int4,")
        sRequete.AppendLine(" etabcompta_remb_seuil_haut int4,")
        sRequete.AppendLine(" etabcompta_visa_remb_disktg text,")
        sRequete.AppendLine(" etabcompta_visa_prelev_disktg text")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO ZZZ_CodageCarte")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" codagecarte_id numeric,")
        sRequete.AppendLine(" codagecarte_codage char(1),")
        sRequete.AppendLine(" codagecarte_debut int4,")
        sRequete.AppendLine(" codagecarte_fin int4,")
        sRequete.AppendLine(" etab_id numeric")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO RSV_Config")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RSV_Config')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" config_id numeric,")
        sRequete.AppendLine(" etab_id numeric,")
        sRequete.AppendLine(" config_active int2,")
        sRequete.AppendLine(" config_conf_elv int2,")
        sRequete.AppendLine(" config_conf_com int2,")
        sRequete.AppendLine(" config_conf_stg int2,")
        sRequete.AppendLine(" config_save_tentative bool")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSF_ExploitSelf")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" exploitself_id numeric,")
        sRequete.AppendLine(" etab_id numeric,")
        sRequete.AppendLine(" exploitself_autorisations int8,")
        sRequete.AppendLine(" exploitself_nbmulti_elv_arg int2,")
        sRequete.AppendLine(" exploitself_nbmulti_com_arg int2,")
        sRequete.AppendLine(" exploitself_nbmulti_elv_for int2,")
        sRequete.AppendLine(" exploitself_nbmulti_com_for int2,")
        sRequete.AppendLine(" exploitself_seuil_averto int2,")
        sRequete.AppendLine(" exploitself_nbmulti_stg_arg int2,")
        sRequete.AppendLine(" exploitself_nbmulti_stg_for int2,")
        sRequete.AppendLine(" exploitself_save_tentative bool,")
        sRequete.AppendLine(" exploitself_nbrepasneg_elv int2,")
        sRequete.AppendLine(" exploitself_nbrepasneg_com int2,")
        sRequete.AppendLine(" exploitself_nbrepasneg_stg int2")
        sRequete.AppendLine(" );")

        ' TSF_LimiteCouvert is copied with the seven weekday columns, lun through dim, followed by
        ' the usage, appli_id, borne and label columns in remote order.
        sRequete.AppendLine(" INSERT INTO TSF_LimiteCouvert")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_LimiteCouvert')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" limitecouvert_id numeric,")
        sRequete.AppendLine(" limitecouvert_lun int4,")
        sRequete.AppendLine(" limitecouvert_mar int4,")
        sRequete.AppendLine(" limitecouvert_mer int4,")
        sRequete.AppendLine(" limitecouvert_jeu int4,")
        sRequete.AppendLine(" limitecouvert_ven int4,")
        sRequete.AppendLine(" limitecouvert_sam int4,")
        sRequete.AppendLine(" limitecouvert_dim int4,")
        sRequete.AppendLine(" limitecouvert_usage int2,")
        sRequete.AppendLine(" appli_id numeric,")
        sRequete.AppendLine(" limitecouvert_borne int2,")
        sRequete.AppendLine(" limitecouvert_lib varchar(50)")
        sRequete.AppendLine(" );")

        ' Accounts come before TSC_CptAffect, which links an account to an establishment and an
        ' application code. Those codes are the cptaffect_application values that the hoteexport
        ' balance columns search for.
        sRequete.AppendLine(" INSERT INTO TSC_Compte")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Compte')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" compte_id numeric,")
        sRequete.AppendLine(" compte_cpt_affect varchar(10),")
        sRequete.AppendLine(" compte_lib varchar(30),")
        sRequete.AppendLine(" compte_bloque bool,")
        sRequete.AppendLine(" appli_id numeric")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSC_CptAffect")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" cptaffect_id numeric,")
        sRequete.AppendLine(" etab_id numeric,")
        sRequete.AppendLine(" compte_id numeric,")
        sRequete.AppendLine(" cptaffect_application int4")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSC_Tva")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Tva')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" tva_id numeric,")
        sRequete.AppendLine(" tva_taux int4")
        sRequete.AppendLine(" );")

        ' TSC_Tva is copied before TSC_Tarif, and TSC_Tarif before TSC_Prix, following the tva_id
        ' and tarif_id each row carries.
        sRequete.AppendLine(" INSERT INTO TSC_Tarif")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" tarif_id numeric,")
        sRequete.AppendLine(" tva_id numeric,")
        sRequete.AppendLine(" appli_id numeric,")
        sRequete.AppendLine(" tarif_num_tarif int2,")
        sRequete.AppendLine(" tarif_lib varchar(20),")
        sRequete.AppendLine(" tarif_couleur int4,")
        sRequete.AppendLine(" tarif_cj bool")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" INSERT INTO TSC_Prix")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Prix')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" prix_id numeric,")
        sRequete.AppendLine(" tarif_id numeric,")
        sRequete.AppendLine(" prix_borne int2,")
        sRequete.AppendLine(" prix_montant int4,")
        sRequete.AppendLine(" prix_usage int2")
        sRequete.AppendLine(" );")

        ' TSF_Regime is copied after TSC_Tarif, so every regime_defaut_tarif_self value already
        ' exists locally when the new, non-deferred foreign key checks it. The list includes the
        ' two columns added earlier in this upgrade, so the remote database must have them too.
        sRequete.AppendLine(" INSERT INTO TSF_Regime")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Regime')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" regime_id numeric,")
        sRequete.AppendLine(" regime_lib varchar(30),")
        sRequete.AppendLine(" regime_num int4,")
        sRequete.AppendLine(" regime_defaut_mode int2,")
        sRequete.AppendLine(" regime_defaut_tarif_self numeric")
        sRequete.AppendLine(" );")

        ' majoration_autoforcer_anomalie_self is the last of eight columns, and its position must
        ' match the remote TSC_Majoration.
        sRequete.AppendLine(" INSERT INTO TSC_Majoration")
        sRequete.AppendLine(" SELECT *")
        sRequete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')")
        sRequete.AppendLine(" AS Table1(")
        sRequete.AppendLine(" majoration_id numeric,")
        sRequete.AppendLine(" appli_id numeric,")
        sRequete.AppendLine(" majoration_lib varchar(20),")
        sRequete.AppendLine(" majoration_montant int4,")
        sRequete.AppendLine(" majoration_type int2,")
        sRequete.AppendLine(" majoration_usage int2,")
        sRequete.AppendLine(" majoration_objet numeric,")
        sRequete.AppendLine(" majoration_autoforcer_anomalie_self boolean")
        sRequete.AppendLine(" );")

        sRequete.AppendLine(" RETURN;")
        sRequete.AppendLine(" END;$BODY$")
        sRequete.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        sRequete.AppendLine(" ALTER FUNCTION importtables2(character varying) OWNER TO postgres;")

        If Not Variables.BDD.ExecuteCommand(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Modif de contrainte
        sRequete.AppendLine("ALTER TABLE tsc_hotecomptesolde DROP CONSTRAINT fk_tsc_hote_tsc_hotec_tsc_cpta;")
        ' The three foreign keys of tsc_hotecomptesolde are dropped by their old names and
        ' recreated under new names with ON UPDATE CASCADE and ON DELETE CASCADE. With these keys,
        ' deleting an account, a period or a host deletes that item's balance rows. If a
        ' constraint with an old name is missing, its DROP fails and the whole batch fails with
        ' it.
        sRequete.AppendLine("ALTER TABLE tsc_hotecomptesolde DROP CONSTRAINT fk_tsc_hote_tsc_hotec_tsc_periode;")
        sRequete.AppendLine("ALTER TABLE tsc_hotecomptesolde DROP CONSTRAINT fk_tsc_hote_tsc_hotec_tsf_hote;")
        sRequete.AppendLine("ALTER TABLE tsc_hotecomptesolde ADD CONSTRAINT fk_tsc_hote_tsc_hotecs_tsc_cpta FOREIGN KEY (compte_id) REFERENCES tsc_compte (compte_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;")
        sRequete.AppendLine("ALTER TABLE tsc_hotecomptesolde ADD CONSTRAINT fk_tsc_hote_tsc_hotecs_tsc_periode FOREIGN KEY (periode_id) REFERENCES tsc_periode (periode_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;")
        sRequete.AppendLine("ALTER TABLE tsc_hotecomptesolde ADD CONSTRAINT fk_tsc_hote_tsc_hotecs_tsf_hote FOREIGN KEY (hote_id) REFERENCES tsf_hote (hote_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;")

        ' All six ALTER statements run in one call, so when the batch succeeds the table already
        ' has every new constraint.
        If Not Variables.BDD.ExecuteCommand(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Gestion d'un PC Serveur
        sRequete.AppendLine("ALTER TABLE zzz_pc ADD COLUMN pc_serveur boolean;")
        ' pc_serveur is added, set to PLAIN storage and given a default of false. In PostgreSQL, a
        ' SET DEFAULT issued after ADD COLUMN only affects later inserts, so rows already in
        ' zzz_pc still hold NULL at this point.
        sRequete.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_serveur SET STORAGE PLAIN;")
        sRequete.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_serveur SET DEFAULT false;")

        If Not Variables.BDD.ExecuteCommand(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Existing rows are set to False before NOT NULL is applied. Running the two statements
        ' the other way round would make SET NOT NULL fail on the NULLs left by the previous
        ' batch.
        sRequete.AppendLine("UPDATE zzz_pc SET Pc_Serveur = False;")
        sRequete.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_serveur SET NOT NULL;")

        If Not Variables.BDD.ExecuteCommand(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Marks as server the zzz_pc row whose address matches the database server. An exception
        ' raised while reading the setting, resolving the address or running the update is caught
        ' and ignored, and the upgrade carries on. A False result from ExecuteUpdate still ends
        ' the upgrade.
        Try
            Dim sIpServeurBDD As String = Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1")
            If sIpServeurBDD = "127.0.0.1" Then sIpServeurBDD = Environnement.Environnement.GetIpAdresse
            ' Single quotes in the address are doubled so the value stays one SQL literal. If no
            ' row matches, no PC is flagged and every pc_serveur stays False.
            sRequete.AppendLine("UPDATE zzz_pc SET Pc_Serveur = True WHERE Pc_IpAddress = '" & Replace(sIpServeurBDD, "'", "''") & "';")
            If Not Variables.BDD.ExecuteUpdate(sRequete.ToString, False) Then Return False
            sRequete.Remove(0, sRequete.Length)
        Catch ex As Exception

        End Try

        ' ZZZ_ConfigCharlemagne
        sRequete.AppendLine(" CREATE TABLE zzz_configcharlemagne")
        ' zzz_configcharlemagne is created without a primary key. Every column except the two
        ' last-synchro timestamps is NOT NULL, so a row needs a PC name, both file paths, a delay,
        ' a badge option, a flag, an establishment list and an export account. ON DELETE RESTRICT
        ' stops the referenced tsc_compte row from being deleted.
        sRequete.AppendLine(" (")
        sRequete.AppendLine("   configcharlemagne_pc varchar(50) NOT NULL, ")
        sRequete.AppendLine("   configcharlemagne_importfichierxml varchar(256) NOT NULL, ")
        sRequete.AppendLine("   configcharlemagne_importlastsynchrook timestamp, ")
        sRequete.AppendLine("   configcharlemagne_importdelaijourssynchro integer NOT NULL, ")
        sRequete.AppendLine("   configcharlemagne_importchampbadge int2 NOT NULL, ")
        sRequete.AppendLine("   configcharlemagne_importtraitercommensaux boolean NOT NULL, ")
        sRequete.AppendLine("   configcharlemagne_importetablissements varchar(128) NOT NULL, ")
        sRequete.AppendLine("   configcharlemagne_exportfichiertxt varchar(256) NOT NULL, ")
        sRequete.AppendLine("   configcharlemagne_exportlastsynchrook timestamp, ")
        sRequete.AppendLine("   configcharlemagne_exportcomptepaiement_id numeric NOT NULL,")
        sRequete.AppendLine("   CONSTRAINT fk_zzz_configcharlemagne__tsc_compte FOREIGN KEY (configcharlemagne_exportcomptepaiement_id) REFERENCES tsc_compte (compte_id) ON UPDATE CASCADE ON DELETE RESTRICT ")
        sRequete.AppendLine(" ) ")
        sRequete.AppendLine(" WITHOUT OIDS;")
        sRequete.AppendLine(" ALTER TABLE zzz_configcharlemagne OWNER TO postgres;")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_pc IS 'Nom du PC en charge de la liaison avec Charlemagne';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_importfichierxml IS 'Chemin vers le fichier XML a importer';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_importlastsynchrook IS 'Date du dernier import reussi';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_importdelaijourssynchro IS 'Delai en jours entre 2 synchro en import';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_importchampbadge IS 'Que faire du champ badge du fichier XML';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_importtraitercommensaux IS 'Importer aussi les commensaux du fichier XML';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_importetablissements IS 'Liste des Id des etablissements a importer';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_exportfichiertxt IS 'Chemin vers le fichier TXT a generer';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_exportlastsynchrook IS 'Date du dernier export reussi';")
        sRequete.AppendLine(" COMMENT ON COLUMN zzz_configcharlemagne.configcharlemagne_exportcomptepaiement_id IS 'Compte de paiement à utiliser pout encaisser les montants exportés dans les factures';")

        If Not Variables.BDD.ExecuteCommand(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' deletetablesdistantes (ajout des tables nouvelles)
        sRequete.AppendLine("CREATE OR REPLACE FUNCTION deletetablesdistantes() ")
        ' deletetablesdistantes empties every listed table with one TRUNCATE. PostgreSQL refuses
        ' to truncate a table that a foreign key references unless the referencing table is
        ' truncated in the same command. A referencing table left out of the list therefore makes
        ' the call fail. CREATE OR REPLACE is enough here because the function keeps the same name
        ' and takes no arguments.
        sRequete.AppendLine(" RETURNS void AS ")
        sRequete.AppendLine(" $BODY$BEGIN ")
        sRequete.AppendLine(" TRUNCATE ")
        sRequete.AppendLine("	ACC_Regroupement, ")
        sRequete.AppendLine("	ACC_RegroupementLecteur, ")
        sRequete.AppendLine("	ACC_Lecteur, ")
        sRequete.AppendLine("	ACC_GroupeLecteur, ")
        sRequete.AppendLine("	ACC_HoteLecteur, ")
        sRequete.AppendLine("	ACC_Passage, ")
        sRequete.AppendLine("	TSF_Preparation, ")
        sRequete.AppendLine("	TSF_DroitResto, ")
        sRequete.AppendLine("	TSF_DroitRestoGrille, ")
        sRequete.AppendLine("	TSF_HoteDroitResto, ")
        sRequete.AppendLine("	TSF_RegimeDroitResto, ")
        sRequete.AppendLine("	TSF_Groupe, ")
        sRequete.AppendLine("	TSF_GroupeHote, ")
        sRequete.AppendLine("	TSF_HoteProfil, ")
        sRequete.AppendLine("	TSF_Opposition, ")
        sRequete.AppendLine("	TSF_Quota, ")
        ' TSC_HoteCompteSolde is cleared in the same command as TSC_Journal. TRUNCATE fires no
        ' row-level DELETE triggers, so no trigger running maj_solde reacts to the rows removed
        ' here.
        sRequete.AppendLine("	TSC_HoteCompteSolde, ")
        sRequete.AppendLine("	INT_CreationCompte, ")
        sRequete.AppendLine("	WEB_SelfPassage, ")
        sRequete.AppendLine("	WEB_VisionConfig, ")
        sRequete.AppendLine("	WEB_SelfConfig, ")
        sRequete.AppendLine("	WEB_UserFiltres, ")
        sRequete.AppendLine("	TSF_Hote, ")
        sRequete.AppendLine("	AID_HoteAide, ")
        sRequete.AppendLine("	BAI_FraisRetenus, ")
        sRequete.AppendLine("	BAI_HoteBail, ")
        sRequete.AppendLine("	TSF_CarteRemplace, ")
        sRequete.AppendLine("	CFT_Interdit, ")
        sRequete.AppendLine("	ELRETRA_Creance, ")
        sRequete.AppendLine("	ELRETRA_SousCreance, ")
        sRequete.AppendLine("	ELRETRA_Ro, ")
        sRequete.AppendLine("	ELRETRA_BourseAttrib, ")
        sRequete.AppendLine("	ELRETRA_ConstatCreance, ")
        sRequete.AppendLine("	ELRETRA_Rappel, ")
        sRequete.AppendLine("	ELRETRA_RmFixe, ")
        sRequete.AppendLine("	ELRETRA_RmVar, ")
        sRequete.AppendLine("	GCL_HoteTypeHote, ")
        sRequete.AppendLine("	GCL_Pret, ")
        sRequete.AppendLine("	TSF_Document, ")
        sRequete.AppendLine("	TSF_Message, ")
        sRequete.AppendLine("	TSF_PlanningPresence, ")
        sRequete.AppendLine("	TSC_Journal, ")
        sRequete.AppendLine("	CFT_Conso, ")
        sRequete.AppendLine("	ART_Conso, ")
        sRequete.AppendLine("	TSC_JournalEncaiss, ")
        sRequete.AppendLine("	TSC_JournalCreance, ")
        sRequete.AppendLine("	TSC_JournalPhotocopie, ")
        sRequete.AppendLine("	TSC_JournalPrecontrol, ")
        sRequete.AppendLine("	TSC_JournalReservation, ")
        sRequete.AppendLine("	RSV_Passage, ")
        sRequete.AppendLine("	RTD_Presence, ")
        sRequete.AppendLine("	RTD_RetardMotif, ")
        sRequete.AppendLine("	RTD_Retard, ")
        sRequete.AppendLine("	SND_SondageHote, ")
        sRequete.AppendLine("	ELRETRA_SubventionAttrib, ")
        sRequete.AppendLine("	TSC_Caution, ")
        sRequete.AppendLine("	TSC_DiskTG, ")
        sRequete.AppendLine("	TSC_Facture, ")
        sRequete.AppendLine("	TSC_DetailFacture, ")
        sRequete.AppendLine("	TSC_HoteRib, ")
        sRequete.AppendLine("	TSC_HoteCompte, ")
        sRequete.AppendLine("	TSC_HoteMajoration, ")
        sRequete.AppendLine("	TSC_HoteTarif, ")
        sRequete.AppendLine("	TSC_JournalResto, ")
        sRequete.AppendLine("	TSF_Automatic, ")
        sRequete.AppendLine("	TSF_EventFiche, ")
        sRequete.AppendLine("	TSF_HotePrioritaireOccas, ")
        sRequete.AppendLine("	TSF_HoteMemo, ")
        sRequete.AppendLine("	VOY_HoteVoyage, ")
        sRequete.AppendLine("	KSK_Encaiss, ")
        sRequete.AppendLine("	KSK_JetVendu, ")
        sRequete.AppendLine("	KSK_Prelev, ")
        sRequete.AppendLine("	TSF_HoteInfos, ")
        sRequete.AppendLine("	RTD_Grille, ")
        sRequete.AppendLine("	TSF_Division, ")
        sRequete.AppendLine("	RTD_Config, ")
        sRequete.AppendLine("	TSC_Tva, ")
        sRequete.AppendLine("	BAI_ArticleFacture, ")
        sRequete.AppendLine("	TSC_Tarif, ")
        sRequete.AppendLine("	TSF_Jet, ")
        sRequete.AppendLine("	TSC_Prix, ")
        sRequete.AppendLine("	CFT_Article, ")
        sRequete.AppendLine("	CFT_ArticleEcran, ")
        ' CAN_Config references ART_Article, so both tables appear in the list. The plpgsql body
        ' is only resolved when the function runs, so listing CAN_Config before its CREATE TABLE
        ' later in this upgrade is accepted.
        sRequete.AppendLine("	CAN_Config, ")
        sRequete.AppendLine("	ART_Article, ")
        sRequete.AppendLine("	TSF_HistoDivision,")
        sRequete.AppendLine("	TSF_HistoTarif,")
        sRequete.AppendLine("	TSF_EtabInfos, ")
        sRequete.AppendLine("	TSF_Etab, ")
        sRequete.AppendLine("	TSF_JetDistrib, ")
        sRequete.AppendLine("	TSC_Be, ")
        sRequete.AppendLine("	TSC_BFM, ")
        sRequete.AppendLine("	CFT_Config, ")
        sRequete.AppendLine("	ELRETRA_Cloture, ")
        sRequete.AppendLine("	ELRETRA_Constat, ")
        sRequete.AppendLine("	ELRETRA_ConstatEnCours, ")
        sRequete.AppendLine("	ELRETRA_Forfait, ")
        sRequete.AppendLine("	TSC_CptAffect, ")
        sRequete.AppendLine("	TSC_Fqe, ")
        sRequete.AppendLine("	GCL_Batiment, ")
        sRequete.AppendLine("	GCL_Porte, ")
        sRequete.AppendLine("	BAI_Bail, ")
        sRequete.AppendLine("	GCL_Open, ")
        sRequete.AppendLine("	RSV_Config, ")
        sRequete.AppendLine("	ELRETRA_StatElretraForfait, ")
        sRequete.AppendLine("	TSC_CompteEtab, ")
        sRequete.AppendLine("	TSC_EtabCompta, ")
        sRequete.AppendLine("	TSC_EtabRib, ")
        sRequete.AppendLine("	TSF_EtabConfig, ")
        sRequete.AppendLine("	ZZZ_CodageCarte, ")
        sRequete.AppendLine("	TSF_ExploitSelf, ")
        sRequete.AppendLine("	TSC_AnneeCivile, ")
        sRequete.AppendLine("	ELRETRA_SubventionVarTranche_Regime, ")
        sRequete.AppendLine("	ELRETRA_SubventionVarTranche, ")
        sRequete.AppendLine("	TSC_Periode, ")
        sRequete.AppendLine("	ELRETRA_BoursePeriode, ")
        sRequete.AppendLine("	ELRETRA_SaisieMultipleHisto, ")
        sRequete.AppendLine("	ELRETRA_SubventionPeriode, ")
        sRequete.AppendLine("	TSC_AnneeSco, ")
        sRequete.AppendLine("	TSF_Vacances, ")
        sRequete.AppendLine("	TSF_User, ")
        sRequete.AppendLine("	TSF_Note, ")
        sRequete.AppendLine("	TSF_UsersInGroupe, ")
        sRequete.AppendLine("	TSF_GroupeUser, ")
        sRequete.AppendLine("	TSF_DroitGroupe, ")
        sRequete.AppendLine("	TSF_Regime, ")
        sRequete.AppendLine("	TSF_Niveau, ")
        sRequete.AppendLine("	TSF_Appli, ")
        sRequete.AppendLine("	TSF_LimiteCouvert, ")
        sRequete.AppendLine("	RSV_Reserv, ")
        sRequete.AppendLine("	TSC_Compte, ")
        sRequete.AppendLine("	TSC_Bareme, ")
        sRequete.AppendLine("	AID_Source, ")
        sRequete.AppendLine("	AID_Aide, ")
        sRequete.AppendLine("	TSC_MoyPaiement, ")
        sRequete.AppendLine("	TSC_CompteValidation, ")
        sRequete.AppendLine("	ELRETRA_EtabConfig, ")
        sRequete.AppendLine("	ELRETRA_Source, ")
        sRequete.AppendLine("	ELRETRA_Subvention, ")
        sRequete.AppendLine("	ELRETRA_TypeAvance, ")
        sRequete.AppendLine("	TSF_DroitResto, ")
        sRequete.AppendLine("	TSF_DroitRestoGrille, ")
        sRequete.AppendLine("	TSC_Majoration, ")
        sRequete.AppendLine("	ACC_GroupeLecteur, ")
        sRequete.AppendLine("	KSK_Monnayeur, ")
        sRequete.AppendLine("	KSK_MonnayeurCaisse, ")
        sRequete.AppendLine("	TSF_Borne, ")
        sRequete.AppendLine("	KSK_Fonction, ")
        sRequete.AppendLine("	ZZZ_ServeurValeur, ")
        sRequete.AppendLine("	ZZZ_ServeurId, ")
        sRequete.AppendLine("	ZZZ_Passerelle, ")
        sRequete.AppendLine("	ZZZ_Parametre, ")
        sRequete.AppendLine("	ZZZ_Config, ")
        sRequete.AppendLine("	ZZZ_ConfigOmtLvs, ")
        ' ZZZ_ConfigCharlemagne, created a few batches earlier, has to be listed because it
        ' references TSC_Compte, which is also truncated.
        sRequete.AppendLine("	ZZZ_ConfigCharlemagne, ")
        sRequete.AppendLine("	ZZZ_CarteSpecial; ")
        sRequete.AppendLine(" RETURN; ")
        sRequete.AppendLine(" END;$BODY$ ")
        sRequete.AppendLine(" LANGUAGE 'plpgsql' VOLATILE; ")
        sRequete.AppendLine(" ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; ")

        If Not Variables.BDD.ExecuteUpdate(sRequete.ToString, False) Then Return False
        sRequete.Remove(0, sRequete.Length)

        ' Registers application id 31 in TSF_Appli with only its id and label, so the other
        ' columns take their defaults.
        sRequete.AppendLine(" INSERT INTO TSF_Appli (Appli_Id, Appli_Lib) ")
        sRequete.AppendLine(" VALUES (31, 'Charlemagne')")

        If Not Variables.BDD.ExecuteUpdate(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Correction d'une vue
        sRequete.AppendLine("DROP VIEW hotetarifprix;")

        ' hotetarifprix is rebuilt with inner joins, giving one row per price of each tariff
        ' assigned to a host. A host with one tariff holding three tsc_prix rows gets three rows,
        ' and a tariff with no price rows drops out. The DROP comes first for the same column-list
        ' reason as hoteexport.
        sRequete.AppendLine("CREATE OR REPLACE VIEW hotetarifprix AS ")
        sRequete.AppendLine(" SELECT tsc_hotetarif.hote_id, tsc_tarif.appli_id, tsc_tarif.tarif_num_tarif, ")
        sRequete.AppendLine("    tsc_tarif.tarif_lib, tsc_prix.prix_usage, tsc_prix.prix_borne, ")
        sRequete.AppendLine("    tsc_prix.prix_montant, tsc_tarif.tarif_id")
        sRequete.AppendLine(" FROM tsc_hotetarif")
        sRequete.AppendLine(" JOIN tsc_tarif ON tsc_hotetarif.tarif_id = tsc_tarif.tarif_id")
        sRequete.AppendLine(" JOIN tsc_prix ON tsc_tarif.tarif_id = tsc_prix.tarif_id;")
        sRequete.AppendLine("ALTER TABLE hotetarifprix OWNER TO postgres;")

        If Not Variables.BDD.ExecuteUpdate(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Parametre_Valeur is a varchar, so the new UseCantineGeree switch is stored as the string
        ' 'False'.
        sRequete.AppendLine("INSERT INTO ZZZ_Parametre ")
        sRequete.AppendLine("	(Parametre_Nom, Parametre_Valeur) ")
        sRequete.AppendLine("VALUES ( ")
        sRequete.AppendLine(" 'UseCantineGeree', ")
        sRequete.AppendLine(" 'False'); ")

        If Not Variables.BDD.ExecuteInsert(sRequete.ToString, False) Then Return False
        sRequete.Remove(0, sRequete.Length)

        ' Cantine gérée
        sRequete.AppendLine(" CREATE TABLE can_config")
        ' can_config holds an article reference and a logo path and is created without a primary
        ' key. Its article_id must exist in art_article, and ON DELETE RESTRICT blocks deleting an
        ' article that is still referenced.
        sRequete.AppendLine(" (")
        sRequete.AppendLine("   article_id numeric, ")
        sRequete.AppendLine("   config_logo varchar(255), ")
        sRequete.AppendLine("   CONSTRAINT fk_can_config__art_article FOREIGN KEY (article_id) REFERENCES art_article (article_id) ON UPDATE CASCADE ON DELETE RESTRICT ")
        sRequete.AppendLine(" ) ")
        sRequete.AppendLine(" WITHOUT OIDS;")
        sRequete.AppendLine(" ALTER TABLE can_config OWNER TO postgres;")
        sRequete.AppendLine(" COMMENT ON COLUMN can_config.article_id IS 'Identifiant de l article à débiter pour les repas non consommés des absents';")
        sRequete.AppendLine(" COMMENT ON COLUMN can_config.config_logo IS 'Chemin vers le logo de la cantine geree (ELIOR ...)';")

        If Not Variables.BDD.ExecuteCommand(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Alimentation de la cantine gérée (tables générales)
        sRequete.AppendLine("INSERT INTO CAN_Config (article_id, config_logo) VALUES (Null, Null); ")

        ' A single row with both columns NULL is inserted. The foreign key does not check a NULL
        ' article_id, so the insert succeeds while no article is set.
        If Not Variables.BDD.ExecuteInsert(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' Modif de fonction un trigger
        sRequete.AppendLine("CREATE OR REPLACE FUNCTION maj_solde()")
        ' maj_solde is a trigger function that adjusts TSC_HoteCompteSolde by credit minus debit
        ' for each host and class-4 account. It computes an amount for the old row and one for the
        ' new row, treating a NULL credit or debit as 0. It adds the negated old amount to the old
        ' pair's balance and the new amount to the new pair's balance, inserting a balance row
        ' when none exists.
        sRequete.AppendLine("  RETURNS trigger AS")
        sRequete.AppendLine("$BODY$")
        sRequete.AppendLine("DECLARE")
        sRequete.AppendLine("")
        sRequete.AppendLine("result integer;")
        sRequete.AppendLine("")
        sRequete.AppendLine("oldCompteId numeric := NULL;")
        sRequete.AppendLine("oldHoteId numeric := NULL;")
        sRequete.AppendLine("oldDebitCredit integer := 0;")
        sRequete.AppendLine("")
        sRequete.AppendLine("newCompteId numeric := NULL;")
        sRequete.AppendLine("newHoteId numeric := NULL;")
        sRequete.AppendLine("newDebitCredit integer := 0;")
        sRequete.AppendLine("")
        sRequete.AppendLine("BEGIN")
        ' result starts at -1, but each SELECT INTO below overwrites it. A SELECT INTO that finds
        ' no row sets it to NULL, and the IS NOT NULL tests depend on that.
        sRequete.AppendLine("result := -1; ")
        sRequete.AppendLine("")
        ' On DELETE, only the old side is filled. A deleted row with debit 120 and credit NULL
        ' gives oldDebitCredit 0 - 120 = -120. That value is later negated to +120, so the balance
        ' gets the amount back.
        sRequete.AppendLine("IF (TG_OP = 'DELETE') THEN")
        sRequete.AppendLine("  oldCompteId := OLD.Compte_Id;")
        sRequete.AppendLine("  oldHoteId := OLD.Hote_Id;")
        sRequete.AppendLine("  SELECT COALESCE(OLD.Journal_Mnt_Credit,0) - COALESCE(OLD.Journal_Mnt_Debit,0) INTO oldDebitCredit;")
        sRequete.AppendLine("")
        ' On INSERT, only the new side is filled, so only the new pair's balance changes. For
        ' example, credit 500 with debit NULL adds 500.
        sRequete.AppendLine("ELSIF  (TG_OP = 'INSERT') THEN")
        sRequete.AppendLine("  newCompteId := NEW.Compte_Id;")
        sRequete.AppendLine("  newHoteId := NEW.Hote_Id;")
        sRequete.AppendLine("  SELECT COALESCE(NEW.Journal_Mnt_Credit,0) - COALESCE(NEW.Journal_Mnt_Debit,0) INTO newDebitCredit;")
        sRequete.AppendLine("")
        sRequete.AppendLine("ELSIF (TG_OP = 'UPDATE') THEN")
        sRequete.AppendLine("   oldCompteId := OLD.Compte_Id;")
        sRequete.AppendLine("   oldHoteId := OLD.Hote_Id;")
        sRequete.AppendLine("   SELECT COALESCE(OLD.Journal_Mnt_Credit,0) - COALESCE(OLD.Journal_Mnt_Debit,0) INTO oldDebitCredit;")
        sRequete.AppendLine("")
        sRequete.AppendLine("   newCompteId := NEW.Compte_Id;")
        sRequete.AppendLine("   newHoteId := NEW.Hote_Id;")
        sRequete.AppendLine("   SELECT COALESCE(NEW.Journal_Mnt_Credit,0) - COALESCE(NEW.Journal_Mnt_Debit,0) INTO newDebitCredit;")
        sRequete.AppendLine("")
        ' An update that changes neither the host, the account nor the amount leaves the balances
        ' untouched. If any compared value is NULL, the equality is not true and execution
        ' continues. The NULL side is then skipped by the IS NOT NULL checks further down.
        sRequete.AppendLine("   IF oldCompteId = newCompteId AND oldHoteId = newHoteId AND oldDebitCredit = newDebitCredit THEN")
        sRequete.AppendLine("       RETURN NULL;")
        sRequete.AppendLine("   END IF;")
        sRequete.AppendLine("")
        ' When only the amount changes, the update becomes one adjustment on the new side. Credit
        ' 500 changed to 300 gives newDebitCredit 300 - 500 = -200 and clears the old side, so one
        ' UPDATE of -200 replaces a -500 and a +500 on the same row. When the host or account
        ' changes, the old pair loses the old amount and the new pair gains the new one.
        sRequete.AppendLine("   IF oldCompteId = newCompteId AND oldHoteId = newHoteId THEN")
        sRequete.AppendLine("     -- Il faut simplement prevoir une modification de la difference")
        sRequete.AppendLine("     oldHoteId := NULL;")
        sRequete.AppendLine("     oldCompteId := NULL;")
        sRequete.AppendLine("     newDebitCredit := newDebitCredit - oldDebitCredit;")
        sRequete.AppendLine("     oldDebitCredit := 0;")
        sRequete.AppendLine("   END IF;")
        sRequete.AppendLine("")
        sRequete.AppendLine("END IF;")
        sRequete.AppendLine("")
        ' The old amount is negated here, once for all three operations, so both branches below
        ' only ever add to a balance.
        sRequete.AppendLine("oldDebitCredit := oldDebitCredit * -1;")
        sRequete.AppendLine("")
        sRequete.AppendLine("-- Ne traiter que les mouvements reels sur des élèves, pas ceux sur les CJ")
        ' A side is skipped when its host or account is NULL or its amount is zero. This also
        ' covers an old side cleared by the same-pair case above.
        sRequete.AppendLine("IF oldHoteId IS NOT NULL AND oldCompteId IS NOT NULL AND oldDebitCredit <> 0 THEN")
        sRequete.AppendLine("")
        sRequete.AppendLine("  -- Compte de classe 4 uniquement")
        ' Only accounts whose Compte_Cpt_Affect starts with 4 are tracked. A movement on any other
        ' account changes no balance.
        sRequete.AppendLine("  SELECT Compte_Id INTO result FROM TSC_Compte ")
        sRequete.AppendLine("  WHERE Compte_Id = oldCompteId AND Compte_Cpt_Affect LIKE '4%';")
        sRequete.AppendLine("")
        sRequete.AppendLine("  If result IS NOT NULL Then")
        sRequete.AppendLine("    --Si exitant, mise à jour des données, sinon, insertion")
        ' The existing balance is read into result to choose between INSERT and UPDATE. The INSERT
        ' supplies values by position as account, host, amount, so it relies on those being the
        ' first three columns of TSC_HoteCompteSolde.
        sRequete.AppendLine("    SELECT HoteCompteSolde_Solde INTO result FROM TSC_HoteCompteSolde")
        sRequete.AppendLine("    WHERE Hote_Id = oldHoteId AND Compte_Id = oldCompteId;")
        sRequete.AppendLine("")
        sRequete.AppendLine("    IF result IS NULL Then")
        sRequete.AppendLine("        INSERT INTO TSC_HoteCompteSolde SELECT oldCompteId, oldHoteId, oldDebitCredit;")
        sRequete.AppendLine("    ELSE")
        sRequete.AppendLine("        UPDATE TSC_HoteCompteSolde SET ")
        sRequete.AppendLine("        HoteCompteSolde_Solde = HoteCompteSolde_Solde + oldDebitCredit")
        sRequete.AppendLine("        WHERE Hote_Id = oldHoteId AND Compte_Id = oldCompteId; ")
        sRequete.AppendLine("    END IF;")
        sRequete.AppendLine("")
        sRequete.AppendLine("  END IF;")
        sRequete.AppendLine("")
        sRequete.AppendLine("END IF;")
        sRequete.AppendLine("")
        ' The new side follows the same steps as the old side, but adds the amount without
        ' negating it.
        sRequete.AppendLine("IF newHoteId IS NOT NULL AND newCompteId IS NOT NULL AND newDebitCredit <> 0 THEN")
        sRequete.AppendLine("")
        sRequete.AppendLine("  -- Compte de classe 4 uniquement")
        sRequete.AppendLine("  SELECT Compte_Id INTO result FROM TSC_Compte ")
        sRequete.AppendLine("  WHERE Compte_Id = newCompteId AND Compte_Cpt_Affect LIKE '4%';")
        sRequete.AppendLine("")
        sRequete.AppendLine("  If result IS NOT NULL Then")
        sRequete.AppendLine("    --Si exitant, mise à jour des données, sinon, insertion")
        sRequete.AppendLine("    SELECT HoteCompteSolde_Solde INTO result FROM TSC_HoteCompteSolde")
        sRequete.AppendLine("    WHERE Hote_Id = newHoteId AND Compte_Id = newCompteId;")
        sRequete.AppendLine("")
        sRequete.AppendLine("    IF result IS NULL Then")
        sRequete.AppendLine("        INSERT INTO TSC_HoteCompteSolde SELECT newCompteId, newHoteId, newDebitCredit;")
        sRequete.AppendLine("    ELSE")
        sRequete.AppendLine("        UPDATE TSC_HoteCompteSolde SET ")
        sRequete.AppendLine("        HoteCompteSolde_Solde = HoteCompteSolde_Solde + newDebitCredit")
        sRequete.AppendLine("        WHERE Hote_Id = newHoteId AND Compte_Id = newCompteId; ")
        sRequete.AppendLine("    END IF;")
        sRequete.AppendLine("")
        sRequete.AppendLine("  END IF;")
        sRequete.AppendLine("")
        sRequete.AppendLine("END IF;")
        sRequete.AppendLine("")
        ' Every path that reaches the end of the function returns NULL.
        sRequete.AppendLine("RETURN NULL;")
        sRequete.AppendLine("END; ")
        sRequete.AppendLine("$BODY$")
        sRequete.AppendLine("  LANGUAGE plpgsql VOLATILE;")
        sRequete.AppendLine("ALTER FUNCTION maj_solde()")
        sRequete.AppendLine("  OWNER TO postgres;")

        If Not Variables.BDD.ExecuteUpdate(sRequete.ToString, False) Then Return False
        sRequete.Remove(0, sRequete.Length)

        ' Maj de la version de la base 
        sRequete.Append("UPDATE ZZZ_Parametre")
        ' VersionBDD is set to 50 only after every earlier batch has succeeded. Because this runs
        ' in the same transaction, the stored version and the schema change together at commit.
        sRequete.Append(" SET Parametre_Valeur = '50'")
        sRequete.Append(" WHERE Parametre_Nom = 'VersionBDD';")

        If Not Variables.BDD.ExecuteUpdate(sRequete.ToString, False) Then Return False

        sRequete.Remove(0, sRequete.Length)

        ' -- FIN --
        If Not Variables.BDD.CommitTransaction Then Return False
        ' The commit makes all the batches permanent together. The close is checked as well, so a
        ' failed close makes the function return False even though the commit has already
        ' succeeded.
        If Not Variables.BDD.Close Then Return False

        Return True
    End Function


#End Region

#End Region

End Class
