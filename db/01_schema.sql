-- Schema of the suite's database "LorbeVo" at version 54 (ZZZ_Parametre 'VersionBDD'),
-- the version GlobalInit.GetEtatVersion expects: no upgrade runs at start-up.
-- Names are unquoted, as in the code's SQL, so they fold to lower case.

-- Next id of a table (ZZZ_ServeurId: one row per table name, read by BaguetteMagique and 054).
-- A table without a row gets one from the highest <name>_Id it holds (name: after the prefix).
CREATE FUNCTION nextid(varchar) RETURNS numeric AS $$
DECLARE
  id numeric;
BEGIN
  UPDATE zzz_serveurid SET serveurid_prochain_id = serveurid_prochain_id + 1
    WHERE lower(serveurid_nom_table) = lower($1)
    RETURNING serveurid_prochain_id - 1 INTO id;
  IF id IS NULL THEN
    EXECUTE 'SELECT COALESCE(MAX(' || substr($1, strpos($1, '_') + 1) || '_id), 0) + 1 FROM ' || $1 INTO id;
    INSERT INTO zzz_serveurid (serveurid_nom_table, serveurid_prochain_id) VALUES ($1, id + 1);
  END IF;
  RETURN id;
END $$ LANGUAGE plpgsql;

-- Next value of a named counter (ZZZ_ServeurValeur), e.g. NextValeur('Journal_Piece').
CREATE FUNCTION nextvaleur(varchar) RETURNS numeric AS $$
DECLARE
  val numeric;
BEGIN
  UPDATE zzz_serveurvaleur SET serveurvaleur_prochaine_valeur = serveurvaleur_prochaine_valeur + 1
    WHERE lower(serveurvaleur_nom_valeur) = lower($1)
    RETURNING serveurvaleur_prochaine_valeur - 1 INTO val;
  IF val IS NULL THEN
    val := 1;
    INSERT INTO zzz_serveurvaleur (serveurvaleur_nom_valeur, serveurvaleur_prochaine_valeur) VALUES ($1, 2);
  END IF;
  RETURN val;
END $$ LANGUAGE plpgsql;

-- Tables whose columns, types and order the synchronisation import functions
-- (BaguetteMagique.Maj_Function_ImportTables1..6) read with SELECT *.
CREATE TABLE zzz_cartespecial (
  cartespecial_carte int4,
  cartespecial_proprietaire varchar(50),
  cartespecial_note varchar(150),
  cartespecial_mnt_debit int4,
  cartespecial_fonction int2,
  cartespecial_id numeric
);
CREATE TABLE zzz_config (
  config_monnaie char(5),
  config_nb_semaine int2,
  config_semaine_actuel int2,
  config_caution_use bool DEFAULT false,
  config_langues varchar(10),
  config_lect_secours varchar(10),
  config_pcref_time varchar(50),
  config_prioritaire_use bool DEFAULT false,
  config_porte_ouverte int2,
  config_semaine_changement int2,
  config_pdj_debut time,
  config_pdj_fin time,
  config_pdj_use bool DEFAULT false,
  config_dej_debut time,
  config_dej_fin time,
  config_dej_use bool DEFAULT false,
  config_din_debut time,
  config_din_fin time,
  config_din_use bool DEFAULT false,
  config_coll_debut time,
  config_coll_fin time,
  config_coll_use bool DEFAULT false,
  config_gout_debut time,
  config_gout_fin time,
  config_gout_use bool DEFAULT false,
  config_id int2,
  config_extra_use bool DEFAULT false,
  config_elecom2_lib varchar(15),
  config_normesepa_ibanbic bool DEFAULT false
);
CREATE TABLE zzz_parametre (
  parametre_nom varchar(25),
  parametre_valeur varchar(50),
  PRIMARY KEY (parametre_nom)
);
CREATE TABLE zzz_passerelle (
  passerelle_id numeric,
  passerelle_nom char(30),
  passerelle_chemin_appli char(100),
  passerelle_chemin_echg char(100),
  PRIMARY KEY (passerelle_id)
);
CREATE TABLE zzz_serveurid (
  serveurid_nom_table varchar(50),
  serveurid_prochain_id numeric
);
CREATE TABLE zzz_serveurvaleur (
  serveurvaleur_nom_valeur varchar(50),
  serveurvaleur_prochaine_valeur numeric
);
CREATE TABLE tsf_appli (
  appli_id numeric,
  appli_lib varchar(20),
  appli_azip char(10),
  appli_nb_bornes_used int2,
  PRIMARY KEY (appli_id)
);
CREATE TABLE tsf_niveau (
  niveau_id numeric,
  niveau_lib varchar(10),
  categorie_id char(1),
  PRIMARY KEY (niveau_id)
);
CREATE TABLE tsf_groupeuser (
  groupeuser_id numeric,
  groupeuser_lib varchar(50),
  PRIMARY KEY (groupeuser_id)
);
CREATE TABLE tsf_droitgroupe (
  droitgroupe_id numeric,
  groupeuser_id numeric,
  droitgroupe_droit_soft int4,
  droitgroupe_type_acces int2,
  droitgroupe_particularite varchar(50),
  PRIMARY KEY (droitgroupe_id)
);
CREATE TABLE tsf_user (
  user_id numeric,
  user_nom varchar(20),
  user_pwd varchar(15),
  hote_id numeric,
  PRIMARY KEY (user_id)
);
CREATE TABLE tsf_usersingroupe (
  groupeuser_id numeric,
  user_id numeric
);
CREATE TABLE tsc_anneesco (
  anneesco_id numeric,
  anneesco_annee_sco char(11),
  PRIMARY KEY (anneesco_id)
);
CREATE TABLE tsf_vacances (
  vacances_id numeric,
  anneesco_id numeric,
  vacances_debut date,
  vacances_lib varchar(30),
  vacances_vac_fixe bool DEFAULT false,
  vacances_ferie bool DEFAULT false,
  PRIMARY KEY (vacances_id)
);
CREATE TABLE tsc_anneecivile (
  anneecivile_id numeric,
  anneecivile_lib varchar(50),
  PRIMARY KEY (anneecivile_id)
);
CREATE TABLE tsc_periode (
  periode_id numeric,
  anneesco_id numeric,
  anneecivile_id numeric,
  periode_lib varchar(30),
  periode_num_trim int2,
  periode_nbr_jours int2,
  appli_id numeric,
  periode_debut timestamp,
  periode_fin timestamp,
  PRIMARY KEY (periode_id)
);
CREATE TABLE tsf_etabinfos (
  etabinfos_id numeric,
  etabinfos_adr1 varchar(40),
  etabinfos_adr2 varchar(40),
  etabinfos_cp char(6),
  etabinfos_ville varchar(30),
  etabinfos_tel varchar(20),
  etabinfos_fax varchar(20),
  etabinfos_num_etab char(8),
  etabinfos_academie varchar(50),
  etabinfos_departement varchar(50),
  etabinfos_zone char(1),
  etabinfos_mail varchar(50),
  etabinfos_ape varchar(10),
  etabinfos_siret varchar(20),
  etabinfos_fct_direction varchar(30),
  etabinfos_fct_gestion varchar(30),
  etabinfos_fct_autre varchar(30),
  etabinfos_nom_direction varchar(20),
  etabinfos_nom_gestion varchar(20),
  etabinfos_nom_autre varchar(20),
  etabinfos_code_pays varchar(10),
  etabinfos_note varchar(50),
  etabinfos_code_2p5 char(4),
  etabinfos_couleur int4,
  etabinfos_web varchar(150),
  etabinfos_logoedition bytea,
  PRIMARY KEY (etabinfos_id)
);
CREATE TABLE tsf_etab (
  etab_id numeric,
  etabinfos_id numeric,
  etab_nom varchar(40),
  PRIMARY KEY (etab_id)
);
CREATE TABLE tsf_etabconfig (
  etabconfig_id numeric,
  etab_id numeric,
  etabconfig_look_vacances bool DEFAULT false,
  etabconfig_codage char(1),
  etabconfig_save_tentative bool DEFAULT false,
  etabconfig_nb_jours_archive int2,
  etabconfig_codage_multi bool DEFAULT false,
  etabconfig_carte2_use bool DEFAULT false,
  etabconfig_j_ouvres int2,
  etabconfig_save_anomalie bool DEFAULT false,
  PRIMARY KEY (etabconfig_id)
);
CREATE TABLE tsc_etabcompta (
  etabcompta_id numeric,
  etab_id numeric,
  etabcompta_num_be int4,
  etabcompta_visa_be text,
  etabcompta_num_fqe int4,
  etabcompta_visa_fqe text,
  etabcompta_num_fact int4,
  etabcompta_visa_fact text,
  etabcompta_num_bfm int4,
  etabcompta_visa_bfm text,
  etabcompta_delai_exig int2,
  etabcompta_cpt_cpy bool DEFAULT false,
  etabcompta_taux_particip int2,
  etabcompta_max_versement int4,
  etabcompta_rmp_due bool DEFAULT false,
  etabcompta_remb_seuil_bas int4,
  etabcompta_remb_seuil_haut int4,
  etabcompta_visa_remb_disktg text,
  etabcompta_visa_prelev_disktg text,
  PRIMARY KEY (etabcompta_id)
);
CREATE TABLE int_etabespacenum (
  etabespacenum_id numeric,
  etab_id numeric,
  etabespacenum_login varchar(4),
  etabespacenum_pwd varchar(20),
  etabespacenum_synchrook bool DEFAULT false,
  etabespacenum_datelastsynchro timestamp without time zone,
  etabespacenum_bornereserv int2,
  etabespacenum_autorisepaiement bool DEFAULT false,
  etabespacenum_autorisereserv bool DEFAULT false,
  etabespacenum_encaisselretracreanceplusancienne bool DEFAULT false,
  PRIMARY KEY (etabespacenum_id)
);
CREATE TABLE zzz_codagecarte (
  codagecarte_id numeric,
  codagecarte_codage char(1),
  codagecarte_debut varchar(8),
  codagecarte_fin varchar(8),
  etab_id numeric,
  PRIMARY KEY (codagecarte_id)
);
CREATE TABLE rsv_config (
  config_id numeric,
  etab_id numeric,
  config_active int2,
  config_conf_elv int2,
  config_conf_com int2,
  config_conf_stg int2,
  config_save_tentative bool DEFAULT false,
  PRIMARY KEY (config_id)
);
CREATE TABLE tsf_exploitself (
  exploitself_id numeric,
  etab_id numeric,
  exploitself_autorisations int8,
  exploitself_nbmulti_elv_arg int2,
  exploitself_nbmulti_com_arg int2,
  exploitself_nbmulti_elv_for int2,
  exploitself_nbmulti_com_for int2,
  exploitself_seuil_averto int2,
  exploitself_nbmulti_stg_arg int2,
  exploitself_nbmulti_stg_for int2,
  exploitself_save_tentative bool DEFAULT false,
  exploitself_nbrepasneg_elv int2,
  exploitself_nbrepasneg_com int2,
  exploitself_nbrepasneg_stg int2,
  exploitself_affichemessage bool DEFAULT false,
  PRIMARY KEY (exploitself_id)
);
CREATE TABLE tsf_limitecouvert (
  limitecouvert_id numeric,
  limitecouvert_lun int4,
  limitecouvert_mar int4,
  limitecouvert_mer int4,
  limitecouvert_jeu int4,
  limitecouvert_ven int4,
  limitecouvert_sam int4,
  limitecouvert_dim int4,
  limitecouvert_usage int2,
  appli_id numeric,
  limitecouvert_borne int2,
  limitecouvert_lib varchar(50),
  PRIMARY KEY (limitecouvert_id)
);
CREATE TABLE tsc_compte (
  compte_id numeric,
  compte_cpt_affect varchar(10),
  compte_lib varchar(30),
  compte_bloque bool DEFAULT false,
  appli_id numeric,
  PRIMARY KEY (compte_id)
);
CREATE TABLE tsc_cptaffect (
  cptaffect_id numeric,
  etab_id numeric,
  compte_id numeric,
  cptaffect_application int4,
  PRIMARY KEY (cptaffect_id)
);
CREATE TABLE tsc_tva (
  tva_id numeric,
  tva_taux int4,
  PRIMARY KEY (tva_id)
);
CREATE TABLE tsc_tarif (
  tarif_id numeric,
  tva_id numeric,
  appli_id numeric,
  tarif_num_tarif int2,
  tarif_lib varchar(20),
  tarif_couleur int4,
  tarif_cj bool DEFAULT false,
  PRIMARY KEY (tarif_id)
);
CREATE TABLE tsc_prix (
  prix_id numeric,
  tarif_id numeric,
  prix_borne int2,
  prix_montant int4,
  prix_usage int2,
  PRIMARY KEY (prix_id)
);
CREATE TABLE tsf_regime (
  regime_id numeric,
  regime_lib varchar(30),
  regime_num int4,
  regime_defaut_mode int2,
  regime_defaut_tarif_self numeric,
  PRIMARY KEY (regime_id)
);
CREATE TABLE tsc_majoration (
  majoration_id numeric,
  appli_id numeric,
  majoration_lib varchar(20),
  majoration_montant int4,
  majoration_type int2,
  majoration_usage int2,
  majoration_objet numeric,
  majoration_autoforcer_anomalie_self boolean DEFAULT false,
  PRIMARY KEY (majoration_id)
);
CREATE TABLE tsc_bareme (
  bareme_id numeric,
  bareme_lib varchar(50),
  bareme_plafond_1_enfant integer,
  bareme_plafond_2_enfants integer,
  bareme_plafond_3_enfants integer,
  bareme_plafond_4_enfants integer,
  bareme_plafond_5_enfants integer,
  bareme_plafond_enfant_supplementaire integer,
  PRIMARY KEY (bareme_id)
);
CREATE TABLE col_idftypejustqf (
  code varchar(10),
  libelle varchar(100)
);
CREATE TABLE rtd_config (
  config_id numeric,
  config_message_prof varchar(100),
  config_message_tut varchar(100),
  config_message_sms varchar(120),
  PRIMARY KEY (config_id)
);
CREATE TABLE rtd_retardmotif (
  retardmotif_id numeric,
  retardmotif_code varchar(20),
  retardmotif_lib varchar(50),
  PRIMARY KEY (retardmotif_id)
);
CREATE TABLE rtd_grille (
  grille_id numeric,
  grille_lun char(168),
  grille_mar char(168),
  grille_mer char(168),
  grille_jeu char(168),
  grille_ven char(168),
  grille_sam char(168),
  grille_dim char(168),
  grille_lib varchar(20),
  PRIMARY KEY (grille_id)
);
CREATE TABLE tsf_jetdistrib (
  jetdistrib_id numeric,
  jetdistrib_lib varchar(20),
  etab_id numeric,
  PRIMARY KEY (jetdistrib_id)
);
CREATE TABLE tsf_jet (
  jet_id numeric,
  jetdistrib_id numeric,
  jet_cj int8,
  tarif_id numeric,
  jet_active timestamp,
  jet_brule timestamp,
  jet_purge timestamp,
  jet_utilisateur varchar(80),
  jet_memo varchar(250),
  tarif_mnt int4,
  PRIMARY KEY (jet_id)
);
CREATE TABLE tsf_division (
  division_id numeric,
  etab_id numeric,
  niveau_id numeric,
  grille_id numeric,
  division_divcod varchar(50),
  division_lib varchar(20),
  division_sortante bool DEFAULT false,
  PRIMARY KEY (division_id)
);
CREATE TABLE tsf_hoteinfos (
  hoteinfos_id numeric,
  hoteinfos_tel_dom varchar(20),
  hoteinfos_tel_bur varchar(20),
  hoteinfos_erenom varchar(30),
  hoteinfos_erepre varchar(30),
  hoteinfos_ereadr1 varchar(30),
  hoteinfos_ereadr2 varchar(30),
  hoteinfos_erelcom varchar(30),
  hoteinfos_erecld char(6),
  hoteinfos_elenoet char(5),
  hoteinfos_ereno char(5),
  hoteinfos_mail1 varchar(50),
  hoteinfos_mail2 varchar(50),
  hoteinfos_web varchar(50),
  hoteinfos_identifiant varchar(15),
  hoteinfos_annexe varchar(20),
  hoteinfos_gsm varchar(14),
  hoteinfos_gsm_tuteur varchar(15),
  hoteinfos_corres_debut date,
  hoteinfos_corres_fin date,
  hoteinfos_redoublant bool DEFAULT false,
  hoteinfos_tag1 varchar(50),
  hoteinfos_tag2 varchar(50),
  hoteinfos_lastmodif date,
  hoteinfos_bookmark1 bool DEFAULT false,
  hoteinfos_bookmark2 bool DEFAULT false,
  hoteinfos_bookmark3 bool DEFAULT false,
  hoteinfos_creation date,
  hoteinfos_immatriculation varchar(25),
  hoteinfos_tel_dom_bis varchar(20),
  hoteinfos_tel_bur_bis varchar(20),
  hoteinfos_erenom_bis varchar(30),
  hoteinfos_erepre_bis varchar(30),
  hoteinfos_ereadr1_bis varchar(30),
  hoteinfos_ereadr2_bis varchar(30),
  hoteinfos_erecld_bis char(6),
  hoteinfos_erelcom_bis varchar(30),
  hoteinfos_mail2_bis varchar(50),
  hoteinfos_gsm_tuteur_bis varchar(15),
  hoteinfos_ine char(11),
  hoteinfos_numelv numeric,
  hoteinfos_revenu_fiscal integer,
  hoteinfos_nb_enfants_charge smallint,
  hoteinfos_infos_foyer_forcees bool DEFAULT false,
  hoteinfos_idcollectivite varchar(15),
  hoteinfos_typejustqf varchar(10),
  hoteinfos_nom_utilisateur varchar(40),
  hoteinfos_prenom_utilisateur varchar(40),
  hoteinfos_statut varchar(10),
  bareme_id numeric,
  hoteinfos_medical varchar,
  PRIMARY KEY (hoteinfos_id)
);
CREATE TABLE tsf_hote (
  hote_id numeric,
  regime_id numeric,
  division_id numeric,
  etab_id numeric,
  hoteinfos_id numeric,
  hote_elecom int2,
  hote_elenom varchar(25),
  hote_elepre varchar(25),
  hote_carte int4,
  hote_carte2 varchar(20),
  hote_mode int2,
  hote_carte_pass bool DEFAULT false,
  hote_elesexe char(1),
  hote_photo varchar(255),
  hote_cas_particulier bool DEFAULT false,
  hote_naissance date,
  hote_fiche_bloque bool DEFAULT false,
  hote_supprime bool DEFAULT false,
  hote_cache bool DEFAULT false,
  hote_carte_codee int4,
  hote_date_sortie date,
  hote_carte_expiration date,
  hote_pwd varchar(10),
  hote_carte3 varchar(20),
  hote_proprietaire_carte2 varchar(50),
  PRIMARY KEY (hote_id)
);
CREATE TABLE tsf_hotememo (
  hotememo_id numeric,
  hote_id numeric,
  hotememo_memo1 text,
  hotememo_memo2 text,
  hotememo_memo3 text,
  PRIMARY KEY (hotememo_id)
);
CREATE TABLE tsf_message (
  message_id numeric,
  message_lib varchar(255),
  message_aff_debut date,
  message_aff_fin date,
  hote_id numeric,
  message_date_lecture timestamp,
  message_acquitte boolean DEFAULT false,
  PRIMARY KEY (message_id)
);
CREATE TABLE tsf_planningpresence (
  planningpresence_id numeric,
  planningpresence_date date,
  hote_id numeric,
  PRIMARY KEY (planningpresence_id)
);
CREATE TABLE tsf_groupe (
  groupe_id numeric,
  groupe_lib varchar(20),
  groupe_note varchar(50),
  PRIMARY KEY (groupe_id)
);
CREATE TABLE tsf_groupehote (
  groupe_id numeric,
  hote_id numeric
);
CREATE TABLE tsf_hoteprofil (
  hoteprofil_id numeric,
  hote_id numeric,
  groupe_id numeric,
  hoteprofil_pass_max_passages int2,
  hoteprofil_pass_self_valid date,
  hoteprofil_pass_self_repas int2,
  hoteprofil_pass_acces_valid date,
  hoteprofil_reserve int2,
  hoteprofil_self int2,
  hoteprofil_general int2,
  hoteprofil_acces int2,
  hoteprofil_cafeteria int2,
  hoteprofil_forfait_module int2,
  config_id numeric,
  hoteprofil_photocopie int2,
  hoteprofil_photocopie_mntnegatif integer,
  hoteprofil_photocopie_debut date,
  hoteprofil_photocopie_fin date,
  PRIMARY KEY (hoteprofil_id)
);
CREATE TABLE tsf_opposition (
  opposition_id numeric,
  hote_id numeric,
  appli_id numeric,
  groupe_id numeric,
  opposition_debut date,
  opposition_raison varchar(50),
  opposition_usage int2,
  opposition_borne int2,
  opposition_fin date,
  opposition_generer_par int2,
  PRIMARY KEY (opposition_id)
);
CREATE TABLE rtd_retard (
  retard_id numeric,
  hote_id numeric,
  retard_manuel bool DEFAULT false,
  retard_sms bool DEFAULT false,
  retard_date_heure timestamp,
  retard_acquitte timestamp,
  retard_lettre timestamp,
  retard_local bool DEFAULT false,
  retard_num_serie numeric,
  retardmotif_code varchar(20),
  retardmotif_lib varchar(50),
  PRIMARY KEY (retard_id)
);
CREATE TABLE tsf_quota (
  quota_id numeric,
  hote_id numeric,
  appli_id numeric,
  groupe_id numeric,
  quota_qte int4,
  quota_mnt int4,
  quota_borne int2,
  quota_usage int2,
  quota_debut date,
  quota_fin date,
  jet_id numeric,
  quota_frequence int2,
  PRIMARY KEY (quota_id)
);
CREATE TABLE tsf_automatic (
  automatic_id numeric,
  hote_id numeric,
  automatic_debut date,
  automatic_raison varchar(50),
  automatic_action int2,
  automatic_borne int2,
  PRIMARY KEY (automatic_id)
);
CREATE TABLE tsf_hoteprioritaireoccas (
  hoteprioritaireoccas_id numeric,
  hote_id numeric,
  hoteprioritaireoccas_usage int2,
  hoteprioritaireoccas_date date,
  PRIMARY KEY (hoteprioritaireoccas_id)
);
CREATE TABLE tsc_hotecompte (
  compte_id numeric,
  hote_id numeric,
  hotecompte_solde int8,
  hotecompte_date date,
  periode_id numeric
);
CREATE TABLE tsc_hotetarif (
  tarif_id numeric,
  hote_id numeric
);
CREATE TABLE tsc_hotemajoration (
  majoration_id numeric,
  hote_id numeric
);
CREATE TABLE tsf_carteremplace (
  carteremplace_id numeric,
  hote_id numeric,
  carteremplace_carte int4,
  carteremplace_datedistrib timestamp,
  carteremplace_datedebut date,
  carteremplace_datefin date,
  carteremplace_emploi int2,
  carteremplace_anomalie int4,
  carteremplace_remarque varchar(50),
  carteremplace_utiliseappli smallint,
  carteremplace_imprimee boolean DEFAULT false,
  PRIMARY KEY (carteremplace_id)
);
CREATE TABLE aid_source (
  source_id numeric,
  source_lib varchar(50),
  compte_id numeric,
  PRIMARY KEY (source_id)
);
CREATE TABLE aid_aide (
  aide_id numeric,
  source_id numeric,
  aide_usage int2,
  aide_mnt_aide int2,
  bareme_id numeric,
  PRIMARY KEY (aide_id)
);
CREATE TABLE aid_hoteaide (
  hote_id numeric,
  aide_id numeric,
  hoteaide_montant_max int4,
  hoteaide_date_debut date,
  hoteaide_date_fin date,
  hoteaide_nb_repas_seuil int2
);
CREATE TABLE tsc_bfm (
  bfm_id numeric,
  etab_id numeric,
  bfm_num numeric,
  bfm_titre varchar(50),
  bfm_date date,
  bfm_user varchar(20),
  PRIMARY KEY (bfm_id)
);
CREATE TABLE tsc_fqe (
  fqe_id numeric,
  etab_id numeric,
  fqe_num numeric,
  fqe_titre varchar(50),
  fqe_date date,
  fqe_user varchar(20),
  PRIMARY KEY (fqe_id)
);
CREATE TABLE tsc_facture (
  facture_id numeric,
  hote_id numeric,
  facture_num_fact varchar(10),
  facture_mnt_fact int4,
  facture_date_heure timestamp,
  facture_date_limite date,
  facture_mnt_regle int4,
  facture_facture bool DEFAULT false,
  facture_creance bool DEFAULT false,
  facture_date_debut date,
  facture_date_fin date,
  facture_tva int4,
  facture_titre varchar(50),
  facture_coderolmre varchar(20),
  PRIMARY KEY (facture_id)
);
CREATE TABLE tsc_journal (
  journal_id numeric,
  hote_id numeric,
  journal_piece numeric,
  journal_num_tarif int4,
  journal_lib_tarif varchar(50),
  journal_usage int2,
  journal_mnt_credit int4,
  journal_taux_tva int4,
  journal_solde_avant int4,
  journal_mode int2,
  journal_anomalie int8,
  journal_acte int4,
  journal_detail varchar(50),
  journal_mnt_debit int4,
  journal_date_heure timestamp,
  journal_date_heure_action timestamp,
  compte_id numeric,
  journal_local bool DEFAULT false,
  journal_num_serie numeric,
  aide_id numeric,
  jet_id numeric,
  fqe_id numeric,
  bfm_id numeric,
  regime_id numeric,
  journal_passage_ok bool DEFAULT false,
  journal_user varchar(20),
  journal_majoration int2,
  caution_id numeric,
  division_divcod varchar(20),
  bareme_lib varchar(50),
  PRIMARY KEY (journal_id)
);
CREATE TABLE tsf_droitresto (
  droitresto_id numeric,
  appli_id numeric,
  droitresto_elecom int2,
  droitresto_en_service bool DEFAULT false,
  droitresto_borne int2,
  droitresto_note varchar(50),
  droitresto_lib varchar(50),
  PRIMARY KEY (droitresto_id)
);
CREATE TABLE tsf_droitrestogrille (
  droitrestogrille_id numeric,
  droitresto_id numeric,
  droitrestogrille_semaine int2,
  droitrestogrille_usage int2,
  droitrestogrille_lun char(168),
  droitrestogrille_mar char(168),
  droitrestogrille_mer char(168),
  droitrestogrille_jeu char(168),
  droitrestogrille_ven char(168),
  droitrestogrille_sam char(168),
  droitrestogrille_dim char(168),
  PRIMARY KEY (droitrestogrille_id)
);
CREATE TABLE tsf_hotedroitresto (
  droitresto_id numeric,
  hote_id numeric
);
CREATE TABLE tsf_regimedroitresto (
  regime_id numeric,
  droitresto_id numeric
);
CREATE TABLE tsc_journalresto (
  journalresto_id numeric,
  journal_id numeric,
  journalresto_borne int2,
  journalresto_tag varchar(50),
  journalresto_cft_service int2,
  journalresto_cft_ticket int2,
  journalresto_cft_plateau bool DEFAULT false,
  journalresto_lib_tarif varchar(50),
  journalresto_mnt_tarif int4,
  facture_id numeric,
  precommande_id numeric,
  PRIMARY KEY (journalresto_id)
);
CREATE TABLE rsv_reserv (
  reserv_id numeric,
  reserv_borne_reserv int2,
  reserv_elecom int2,
  reserv_borne_self int2,
  reserv_debut time,
  reserv_fin time,
  reserv_usage int2,
  reserv_pour int2,
  reserv_lib varchar(50),
  appli_id numeric,
  reserv_jour_reserv int2,
  PRIMARY KEY (reserv_id)
);
CREATE TABLE rsv_passage (
  passage_id numeric,
  hote_id numeric,
  passage_usage int2,
  passage_reserv_manuel bool DEFAULT false,
  passage_reserv_le timestamp,
  passage_reserv_pour date,
  passage_borne_self int2,
  passage_borne_reserv int2,
  appli_id numeric,
  passage_local bool DEFAULT false,
  passage_num_serie numeric,
  passage_ok bool DEFAULT false,
  passage_anomalie int8,
  PRIMARY KEY (passage_id)
);
CREATE TABLE tsf_preparation (
  preparation_id numeric,
  preparation_date timestamp,
  preparation_reception timestamp,
  PRIMARY KEY (preparation_id)
);
CREATE TABLE tsc_hotecomptesolde (
  compte_id numeric,
  hote_id numeric,
  hotecomptesolde_solde bigint,
  periode_id numeric
);
CREATE TABLE acc_lecteur (
  lecteur_id numeric,
  lecteur_lib varchar(20),
  lecteur_note varchar(50),
  lecteur_actif bool DEFAULT false,
  lecteur_libre bool DEFAULT false,
  lecteur_photo varchar(100),
  lecteur_adr_pic int2,
  lecteur_type int2,
  lecteur_timer_lun varchar(96),
  lecteur_timer_mar varchar(96),
  lecteur_timer_mer varchar(96),
  lecteur_timer_jeu varchar(96),
  lecteur_timer_ven varchar(96),
  lecteur_timer_sam varchar(96),
  lecteur_timer_dim varchar(96),
  lecteur_grille_lun varchar(96),
  lecteur_grille_mar varchar(96),
  lecteur_grille_mer varchar(96),
  lecteur_grille_jeu varchar(96),
  lecteur_grille_ven varchar(96),
  lecteur_grille_sam varchar(96),
  lecteur_grille_dim varchar(96),
  lecteur_pouss_lun varchar(96),
  lecteur_pouss_mar varchar(96),
  lecteur_pouss_mer varchar(96),
  lecteur_pouss_jeu varchar(96),
  lecteur_pouss_ven varchar(96),
  lecteur_pouss_sam varchar(96),
  lecteur_pouss_dim varchar(96),
  lecteur_telecommandable bool DEFAULT false,
  lecteur_timer_ignorevacances boolean DEFAULT false,
  PRIMARY KEY (lecteur_id)
);
CREATE TABLE acc_groupelecteur (
  lecteur_id numeric,
  groupe_id numeric,
  groupelecteur_modifie bool DEFAULT false,
  groupelecteur_grille_lun char(96),
  groupelecteur_grille_mar char(96),
  groupelecteur_grille_mer char(96),
  groupelecteur_grille_jeu char(96),
  groupelecteur_grille_ven char(96),
  groupelecteur_grille_sam char(96),
  groupelecteur_grille_dim char(96),
  tarif_id numeric,
  groupelecteur_debut date,
  groupelecteur_fin date
);
CREATE TABLE acc_hotelecteur (
  lecteur_id numeric,
  hote_id numeric,
  hotelecteur_modifie bool DEFAULT false,
  hotelecteur_grille_lun varchar(96),
  hotelecteur_grille_mar varchar(96),
  hotelecteur_grille_mer varchar(96),
  hotelecteur_grille_jeu varchar(96),
  hotelecteur_grille_ven varchar(96),
  hotelecteur_grille_sam varchar(96),
  hotelecteur_grille_dim varchar(96),
  tarif_id numeric,
  hotelecteur_debut date,
  hotelecteur_fin date
);
CREATE TABLE acc_regroupement (
  regroupement_id numeric,
  regroupement_lib varchar(30),
  regroupement_presentmax integer,
  regroupement_actionpresentmax smallint,
  regroupement_nbpresent integer,
  regroupement_adr_pic smallint,
  PRIMARY KEY (regroupement_id)
);
CREATE TABLE acc_regroupementlecteur (
  regroupement_id numeric,
  lecteur_id numeric
);
CREATE TABLE acc_passage (
  passage_id numeric,
  hote_id numeric,
  lecteur_id numeric,
  passage_remote bool DEFAULT false,
  passage_refus bool DEFAULT false,
  passage_date_heure timestamp,
  passage_local bool DEFAULT false,
  passage_num_serie numeric,
  PRIMARY KEY (passage_id)
);
CREATE TABLE tsc_journalphotocopie (
  journalphotocopie_id numeric,
  journal_id numeric,
  journalphotocopie_qte int4,
  journalphotocopie_borne int2,
  PRIMARY KEY (journalphotocopie_id)
);
CREATE TABLE acc_lecteurgrille (
  lecteurgrille_id numeric,
  lecteur_id numeric,
  lecteurgrille_lun numeric,
  lecteurgrille_mar numeric,
  lecteurgrille_mer numeric,
  lecteurgrille_jeu numeric,
  lecteurgrille_ven numeric,
  lecteurgrille_sam numeric,
  lecteurgrille_dim numeric,
  lecteurgrille_pouss_lun numeric,
  lecteurgrille_pouss_mar numeric,
  lecteurgrille_pouss_mer numeric,
  lecteurgrille_pouss_jeu numeric,
  lecteurgrille_pouss_ven numeric,
  lecteurgrille_pouss_sam numeric,
  lecteurgrille_pouss_dim numeric,
  PRIMARY KEY (lecteurgrille_id)
);
CREATE TABLE acc_timergrille (
  timergrille_id numeric,
  lecteur_id numeric,
  timergrille_lun numeric,
  timergrille_mar numeric,
  timergrille_mer numeric,
  timergrille_jeu numeric,
  timergrille_ven numeric,
  timergrille_sam numeric,
  timergrille_dim numeric,
  PRIMARY KEY (timergrille_id)
);

-- Tables as the schema upgrades create them (DataBase.*.vb), with the later
-- ALTER TABLE ... ADD/DROP COLUMN of the upgrades applied; foreign keys left out.
CREATE TABLE art_article (
  article_id numeric NOT NULL,
  article_code varchar(50) NOT NULL,
  article_nom varchar(50) NOT NULL,
  article_prix_vente int4 NOT NULL,
  article_prix_revient int4,
  tva_id numeric,
  CONSTRAINT pk_art_article PRIMARY KEY (article_id),
  CONSTRAINT art_article_code_unique UNIQUE (article_code)
);
CREATE TABLE art_conso (
  conso_id numeric NOT NULL,
  journal_id numeric NOT NULL,
  article_id numeric NOT NULL,
  conso_prix_vente int4 NOT NULL,
  conso_prix_revient int4,
  tva_taux int4,
  CONSTRAINT pk_art_conso PRIMARY KEY (conso_id)
);
CREATE TABLE bio_gabarit (
  gabarit_num integer NOT NULL,
  gabarit_valeurs varchar(50) NOT NULL,
  gabarit_valeurs_origine varchar(50) NOT NULL,
  gabarit_seuilrejet int2 NOT NULL,
  gabarit_droits int2 NOT NULL,
  gabarit_timezone int2 NOT NULL,
  gabarit_date_heure_svg timestamp without time zone NOT NULL,
  lecteur_lastsvg numeric,
  CONSTRAINT pk_bio_gabarit PRIMARY KEY (gabarit_num)
);
CREATE TABLE bio_lecteur (
  lecteur_id numeric NOT NULL,
  lecteur_ip varchar(40) NOT NULL,
  lecteur_pic int2,
  lecteur_borne int2 NOT NULL,
  lecteur_lib varchar(40),
  lecteur_date_heure_svg timestamp without time zone,
  lecteur_date_heure_restau timestamp without time zone,
  CONSTRAINT pk_bio_lecteur PRIMARY KEY (lecteur_id)
);
CREATE TABLE can_config (
  article_id numeric,
  config_logo varchar(255)
);
CREATE TABLE cft_articleecran (
  article_id numeric NOT NULL,
  articleecran_index_bouton smallint NOT NULL,
  articleecran_id numeric NOT NULL,
  ecran_id numeric NOT NULL,
  CONSTRAINT cft_articleecran_pkey PRIMARY KEY (articleecran_id)
);
CREATE TABLE cft_ecran (
  ecran_id numeric NOT NULL,
  ecran_num smallint NOT NULL,
  ecran_lib character varying(50),
  caisse_id numeric NOT NULL,
  CONSTRAINT cft_ecran_pkey PRIMARY KEY (ecran_id)
);
CREATE TABLE col_alsacetarifregion (
  alsacetarifregion_id numeric NOT NULL,
  alsacetarifregion_code character varying(10),
  alsacetarifregion_lib character varying(50),
  CONSTRAINT pk_col_alsacetarifregion PRIMARY KEY (alsacetarifregion_id)
);
CREATE TABLE col_alsacetarifregiontarif (
  tarif_id numeric NOT NULL,
  alsacetarifregion_id numeric NOT NULL,
  CONSTRAINT pk_alsacetarifregiontarif PRIMARY KEY (tarif_id, alsacetarifregion_id)
);
CREATE TABLE col_etabconfig (
  etabconfig_id numeric NOT NULL,
  etab_id numeric NOT NULL,
  etabconfig_collectivite smallint NOT NULL,
  etabconfig_url character varying(255) NOT NULL,
  etabconfig_login character varying(100) NOT NULL,
  etabconfig_pwd character varying(100) NOT NULL,
  CONSTRAINT pk_col_etabconfig PRIMARY KEY (etabconfig_id),
  CONSTRAINT uniq_etab_id__collectivite UNIQUE (etab_id, etabconfig_collectivite)
);
CREATE TABLE col_idfbaremetarif (
  bareme_id numeric NOT NULL,
  tarif_id numeric NOT NULL,
  CONSTRAINT pk_col_idfbaremetarif PRIMARY KEY (bareme_id)
);
CREATE TABLE col_idfconfig (
  tarif_id numeric,
  source_id numeric,
  subventionvar_id numeric,
  idfconfig_rep_dossiers character varying(255) NOT NULL DEFAULT '',
  idfconfig_rep_repaspris character varying(255) NOT NULL DEFAULT ''
);
CREATE TABLE col_idfregimeeleve (
  code character varying(10) NOT NULL,
  libelle character varying(100) NOT NULL,
  CONSTRAINT pk_col_idfregimeeleve PRIMARY KEY (code)
);
CREATE TABLE col_idfregimeeleveregime (
  code character varying(10) NOT NULL,
  regime_id numeric NOT NULL,
  nbrepasparjour integer NOT NULL,
  CONSTRAINT pk_col_idfregimeeleveregime PRIMARY KEY (code, regime_id)
);
CREATE TABLE col_idftranchetarif (
  annee integer NOT NULL,
  code character varying(10) NOT NULL,
  libelle character varying(100) NOT NULL,
  vqf integer NOT NULL,
  tft integer NOT NULL,
  tff integer NOT NULL,
  trt integer NOT NULL,
  trf integer NOT NULL,
  cse integer NOT NULL,
  crb integer NOT NULL,
  crn integer NOT NULL,
  CONSTRAINT pk_col_idftranchetarif PRIMARY KEY (annee, code)
);
CREATE TABLE elretra_baremeperiode (
  bareme_id numeric NOT NULL,
  periode_id numeric NOT NULL,
  bareme_plafond_1_enfant int4 NOT NULL,
  bareme_plafond_2_enfants int4 NOT NULL,
  bareme_plafond_3_enfants int4 NOT NULL,
  bareme_plafond_4_enfants int4 NOT NULL,
  bareme_plafond_5_enfants int4 NOT NULL,
  bareme_plafond_enfant_supplementaire int4 NOT NULL,
  CONSTRAINT pk_elretra_baremeperiode PRIMARY KEY (bareme_id, periode_id)
);
CREATE TABLE elretra_blocagecreance (
  blocagecreance_id numeric NOT NULL,
  blocagecreance_user varchar(20) NOT NULL,
  blocagecreance_date timestamp NOT NULL,
  blocagecreance_pc varchar(50) NOT NULL,
  blocagecreance_detail varchar(50),
  CONSTRAINT pk_elretra_blocagecreance PRIMARY KEY (blocagecreance_id)
);
CREATE TABLE elretra_cloture (
  etab_id numeric NOT NULL,
  periode_id numeric NOT NULL,
  cloture_user varchar(20) NOT NULL,
  cloture_date timestamp NOT NULL,
  CONSTRAINT pk_elretra_cloture PRIMARY KEY (etab_id, periode_id)
);
CREATE TABLE elretra_config (
  config_id numeric NOT NULL,
  config_bourseavantrp bool NOT NULL DEFAULT TRUE,
  config_usesubventiontaux bool NOT NULL DEFAULT true,
  config_usesubventionvar bool NOT NULL DEFAULT false,
  config_useforfaitbareme bool NOT NULL DEFAULT false,
  CONSTRAINT pk_elretra_config PRIMARY KEY (config_id)
);
CREATE TABLE elretra_constatcreance (
  constat_id numeric NOT NULL,
  creance_id numeric NOT NULL,
  CONSTRAINT pk_elretra_constatcreance PRIMARY KEY (constat_id, creance_id)
);
CREATE TABLE elretra_constatencours (
  periode_id numeric NOT NULL,
  etab_id numeric NOT NULL,
  constatencours_user varchar(20) NOT NULL,
  constatencours_pc varchar(50) NOT NULL,
  constatencours_date timestamp NOT NULL,
  CONSTRAINT pk_elretra_constatencours PRIMARY KEY (periode_id, etab_id)
);
CREATE TABLE elretra_edition (
  edition_id numeric NOT NULL,
  edition_num numeric NOT NULL,
  edition_titre varchar(50) NOT NULL,
  edition_titre_defaut varchar(50),
  CONSTRAINT pk_elretra_edition PRIMARY KEY (edition_id)
);
CREATE TABLE elretra_editiontexte (
  editiontexte_id numeric NOT NULL,
  edition_id numeric NOT NULL,
  editiontexte_lib varchar(50) NOT NULL,
  editiontexte_contenurtf text NOT NULL,
  editiontexte_position int4,
  editiontexte_condition int4,
  editiontexte_supprime bool NOT NULL DEFAULT false,
  editiontexte_contenurtf_defaut text,
  CONSTRAINT pk_elretra_editiontexte PRIMARY KEY (editiontexte_id)
);
CREATE TABLE elretra_etabconfig (
  etabconfig_id numeric NOT NULL,
  etab_id numeric NOT NULL,
  etabconfig_comptehebergement numeric NOT NULL,
  etabconfig_comptecreance numeric NOT NULL,
  etabconfig_comptecreancepassee numeric NOT NULL,
  etabconfig_comptecontentieux numeric NOT NULL,
  etabconfig_sourcebourse numeric NOT NULL,
  etabconfig_typeavancerappelencaiss numeric NOT NULL,
  CONSTRAINT pk_elretra_etabconfig PRIMARY KEY (etabconfig_id)
);
CREATE TABLE elretra_saisiemultiplehisto (
  saisiemultiplehisto_id numeric NOT NULL,
  periode_id numeric NOT NULL,
  saisiemultiplehisto_date timestamp NOT NULL,
  saisiemultiplehisto_type int2 NOT NULL,
  saisiemultiplehisto_lib varchar(250) NOT NULL,
  saisiemultiplehisto_lstcreance text NOT NULL,
  saisiemultiplehisto_param text NOT NULL,
  CONSTRAINT pk_elretra_saisiemultiplehisto PRIMARY KEY (saisiemultiplehisto_id)
);
CREATE TABLE elretra_source (
  source_id numeric NOT NULL,
  source_lib varchar(50),
  compte_id numeric NOT NULL,
  typeavance_id numeric NOT NULL,
  CONSTRAINT pk_elretra_source PRIMARY KEY (source_id)
);
CREATE TABLE elretra_souscreance (
  souscreance_id numeric NOT NULL,
  creance_id numeric NOT NULL,
  forfait_id numeric NOT NULL,
  hote_mode int2 NOT NULL,
  categorie_id char(1) NOT NULL,
  division_divcod varchar(20),
  regime_lib varchar(30),
  souscreance_nb_jour int2 NOT NULL,
  souscreance_constat int2,
  souscreance_num int2 NOT NULL,
  CONSTRAINT pk_elretra_souscreance PRIMARY KEY (souscreance_id)
);
CREATE TABLE elretra_statdrc (
  statdrc_id numeric NOT NULL,
  statdrc_lib varchar(30) NOT NULL,
  CONSTRAINT pk_elretra_statdrc PRIMARY KEY (statdrc_id)
);
CREATE TABLE elretra_statdrcforfait (
  statdrc_id numeric NOT NULL,
  forfait_id numeric NOT NULL,
  statdrcforfait_taux int4 NOT NULL,
  CONSTRAINT pk_elretra_statdrcforfait PRIMARY KEY (statdrc_id, forfait_id)
);
CREATE TABLE elretra_subvention (
  subvention_id numeric NOT NULL,
  subvention_lib varchar(50),
  subvention_lib_court char(5) NOT NULL,
  subvention_paiement_separe bool NOT NULL DEFAULT false,
  subvention_avant_rp bool NOT NULL DEFAULT true,
  subvention_remboursable bool NOT NULL DEFAULT true,
  source_id numeric NOT NULL,
  subventionvar_id numeric,
  CONSTRAINT pk_elretra_subvention PRIMARY KEY (subvention_id)
);
CREATE TABLE elretra_subventionattrib (
  subventionattrib_id numeric NOT NULL,
  creance_id numeric NOT NULL,
  subvention_id numeric NOT NULL,
  subventionmotif_id numeric NOT NULL,
  subventionattrib_mnt int4,
  subventionattrib_taux int4,
  subventionattrib_constat int2,
  subventionattrib_num int2 NOT NULL,
  subventionattrib_paiement_separe bool NOT NULL,
  subventionattrib_avant_rp bool NOT NULL,
  subventionattrib_remboursable bool NOT NULL,
  CONSTRAINT pk_elretra_subventionattrib PRIMARY KEY (subventionattrib_id)
);
CREATE TABLE elretra_subventionmotif (
  subventionmotif_id numeric NOT NULL,
  subventionmotif_lib varchar(40) NOT NULL,
  subventionmotif_supprime bool NOT NULL,
  CONSTRAINT pk_elretra_subventionmotif PRIMARY KEY (subventionmotif_id)
);
CREATE TABLE elretra_subventionperiode (
  periode_id numeric NOT NULL,
  subvention_id numeric NOT NULL,
  subventionperiode_mnt_defo numeric,
  subventionperiode_taux_defo numeric,
  subventionperiode_paiement_separe bool NOT NULL,
  subventionperiode_avant_rp bool NOT NULL,
  subventionperiode_remboursable bool NOT NULL,
  CONSTRAINT pk_elretra_subventionperiode PRIMARY KEY (periode_id, subvention_id)
);
CREATE TABLE elretra_subventionvar (
  subventionvar_id numeric NOT NULL,
  subventionvar_lib varchar(50) NOT NULL,
  subventionvar_departements varchar(50),
  subventionvar_sansexcedent bool DEFAULT false,
  CONSTRAINT pk_subventionvar PRIMARY KEY (subventionvar_id)
);
CREATE TABLE elretra_subventionvartranche (
  subventionvartranche_id numeric NOT NULL,
  subventionvartranche_lib varchar(50) NOT NULL,
  subventionvar_id numeric NOT NULL,
  subventionvartranche_base_sur_jour bool NOT NULL DEFAULT true,
  periode_id numeric NOT NULL,
  bareme_id numeric,
  subventionvartranche_mnt int4 NOT NULL,
  subventionvartranche_mnt_rp20 int4,
  subventionvartranche_mnt_rp30 int4,
  subventionvartranche_mnt_rp40 int4,
  subventionvartranche_mnt_rp100 int4,
  CONSTRAINT pk_elretra_subventionvartranche PRIMARY KEY (subventionvartranche_id)
);
CREATE TABLE elretra_subventionvartranche_regime (
  subventionvartranche_id numeric NOT NULL,
  regime_id numeric NOT NULL,
  CONSTRAINT pk_elretra_subventionvartranche_regime PRIMARY KEY (subventionvartranche_id, regime_id)
);
CREATE TABLE elretra_typeavance (
  typeavance_id numeric NOT NULL,
  typeavance_lib varchar(50),
  typeavance_num int2 NOT NULL,
  compte_id numeric NOT NULL,
  CONSTRAINT pk_elretra_typeavance PRIMARY KEY (typeavance_id)
);
CREATE TABLE int_comptesynchro (
  comptesynchro_id numeric NOT NULL,
  compte_id numeric,
  appli_id numeric,
  etab_id numeric NOT NULL,
  comptesynchro_lib character varying(30),
  CONSTRAINT int_compte_pkey PRIMARY KEY (comptesynchro_id)
);
CREATE TABLE int_creationcompte (
  creationcompte_id numeric NOT NULL,
  etabinfos_code_2p5 numeric NOT NULL,
  hote_elenom character varying(25) NOT NULL,
  hote_elepre character varying(25) NOT NULL,
  hote_carte character varying(20) NOT NULL,
  hoteinfos_mail2 character varying(50) NOT NULL,
  creationcompte_dateheure timestamp without time zone,
  hote_id numeric,
  CONSTRAINT pk_creationcompte_id PRIMARY KEY (creationcompte_id)
);
CREATE TABLE int_hoteespacenum (
  hoteespacenum_id numeric NOT NULL,
  hote_id numeric NOT NULL,
  hoteespacenum_autorisepaiement boolean NOT NULL DEFAULT false,
  hoteespacenum_login character varying(20) DEFAULT ''::character varying,
  hoteespacenum_pwd character varying(20) DEFAULT ''::character varying,
  hoteespacenum_autorisereserv boolean NOT NULL DEFAULT false,
  hoteespacenum_datemailenvoye timestamp without time zone,
  hoteespacenum_dataenvoye boolean NOT NULL DEFAULT false,
  hoteespacenum_etabsynchronise boolean NOT NULL DEFAULT false,
  CONSTRAINT int_hoteespacenum_pkey PRIMARY KEY (hoteespacenum_id)
);
CREATE TABLE int_planificateur (
  planificateur_id numeric NOT NULL,
  planificateur_heure time without time zone,
  planificateur_actif boolean NOT NULL DEFAULT false,
  planificateur_fait timestamp without time zone,
  CONSTRAINT int_planificateur_pkey PRIMARY KEY (planificateur_id)
);
CREATE TABLE ksk_bindata (
  BinData_id numeric NOT NULL,
  BinData_data bytea NOT NULL,
  BinData_filename character varying(50),
  BinData_useto smallint NOT NULL,
  CONSTRAINT ksk_bindata_pkey PRIMARY KEY (bindata_id)
);
CREATE TABLE ksk_encaiss (
  encaiss_id numeric NOT NULL,
  encaiss_mnt integer,
  compte_id numeric NOT NULL,
  encaiss_lib character varying(50),
  encaiss_etab_payeur character varying(50),
  encaiss_lieu_compens character varying(50),
  encaiss_num_chq character varying(50),
  encaiss_tireur character varying(50),
  hote_id numeric NOT NULL,
  moypaiement_id numeric NOT NULL,
  encaiss_date_heure timestamp without time zone NOT NULL,
  encaiss_borne smallint,
  CONSTRAINT ksk_encaiss_pkey PRIMARY KEY (encaiss_id)
);
CREATE TABLE ksk_fonction (
  fonction_id numeric NOT NULL,
  fonction_lun character varying(96),
  fonction_mar character varying(96),
  fonction_mer character varying(96),
  fonction_jeu character varying(96),
  fonction_ven character varying(96),
  fonction_sam character varying(96),
  fonction_dim character varying(96),
  fonction_menu smallint NOT NULL,
  borne_id numeric NOT NULL,
  CONSTRAINT ksk_kioskgrille_pkey PRIMARY KEY (fonction_id)
);
CREATE TABLE ksk_jetvendu (
  jetvendu_id numeric NOT NULL,
  jetvendu_mnt integer NOT NULL,
  hote_id numeric,
  compte_id numeric NOT NULL,
  jetvendu_borne smallint NOT NULL,
  jetvendu_date timestamp,
  CONSTRAINT ksk_jetvendu_pkey PRIMARY KEY (jetvendu_id)
);
CREATE TABLE ksk_monnayeur (
  monnayeur_id numeric NOT NULL,
  monnayeur_especetype smallint,
  monnayeur_especenb integer,
  monnayeur_especemnt integer,
  borne_id numeric NOT NULL,
  CONSTRAINT ksk_monnayeur_pkey PRIMARY KEY (monnayeur_id)
);
CREATE TABLE ksk_monnayeurcaisse (
  monnayeurcaisse_id numeric NOT NULL,
  borne_id numeric,
  monnayeurcaisse_dateheure timestamp without time zone NOT NULL,
  monnayeurcaisse_mntpiece integer,
  monnayeurcaisse_mntbillet integer,
  monnayeurcaisse_mntbac integer,
  monnayeurcaisse_mntfondcaisse integer,
  CONSTRAINT ksk_monnayeurcaisse_pkey PRIMARY KEY (monnayeurcaisse_id)
);
CREATE TABLE ksk_prelev (
  prelev_id numeric NOT NULL,
  prelev_mnt integer NOT NULL,
  hote_id numeric NOT NULL,
  compte_id numeric,
  prelev_borne smallint,
  CONSTRAINT ksk_prelev_pkey PRIMARY KEY (prelev_id)
);
CREATE TABLE ksk_transaction (
  transaction_id numeric NOT NULL,
  transaction_ip_kiosk character varying(40) NOT NULL,
  hote_nomprenom character varying(100),
  jet_cj int4,
  transaction_borne int2,
  transaction_date_heure timestamp without time zone NOT NULL,
  transaction_moypaiement int2 NOT NULL,
  transaction_type int2 NOT NULL,
  transaction_montant integer,
  transaction_ok bool NOT NULL,
  transaction_montantarendre integer,
  transaction_detail character varying(100),
  transaction_cbnumtransaction int4,
  transaction_cbnumremise int4,
  transaction_cbnumautorisation int4,
  transaction_monnayeurmntinsere integer,
  transaction_monnayeurmntrendu integer,
  CONSTRAINT ksk_transaction_pkey PRIMARY KEY (transaction_id)
);
CREATE TABLE snd_sondage (
  sondage_id numeric NOT NULL,
  sondage_titre varchar(100) NOT NULL,
  sondage_question varchar(500) NOT NULL,
  sondage_datedebut date NOT NULL,
  sondage_datefin date NOT NULL,
  sondage_anonyme bool NOT NULL DEFAULT false,
  sondage_datecreation timestamp NOT NULL,
  sondage_user varchar(20) NOT NULL,
  CONSTRAINT pk_snd_sondage PRIMARY KEY (sondage_id)
);
CREATE TABLE snd_sondagehote (
  sondage_id numeric NOT NULL,
  hote_id numeric NOT NULL,
  sondagereponse_id numeric,
  sondagehote_date timestamp,
  CONSTRAINT pk_snd_sondagehote PRIMARY KEY (sondage_id, hote_id)
);
CREATE TABLE snd_sondagereponse (
  sondagereponse_id numeric NOT NULL,
  sondage_id numeric NOT NULL,
  sondagereponse_lib varchar(500) NOT NULL,
  CONSTRAINT pk_snd_sondagereponse PRIMARY KEY (sondagereponse_id)
);
CREATE TABLE tsc_compteetab (
  compte_id numeric NOT NULL,
  etab_id numeric NOT NULL,
  CONSTRAINT pk_tsc_compteetab PRIMARY KEY (compte_id, etab_id)
);
CREATE TABLE tsc_disktg (
  disktg_id numeric NOT NULL,
  hoterib_rib character varying(35),
  hoterib_titulaire character varying(30),
  etabpayeur_lib character varying(30),
  disktg_mnt integer,
  hote_id numeric NOT NULL,
  compte_id numeric NOT NULL,
  disktg_date date,
  disktg_solde_avant integer,
  hoterib_code_paiement character varying(3),
  caution_id numeric,
  disktg_mnt_degradation int4,
  creance_id numeric,
  typeavance_id numeric,
  source_id numeric,
  disktg_prelevement boolean,
  hoterib_iban character varying(35),
  hoterib_bic character varying(15),
  disktg_sepa_sdd_frst boolean,
  disktg_sepa_numreglement integer,
  disktg_sepa_jour integer,
  disktg_sepa_numdujour integer,
  CONSTRAINT pk_tsc_disktg PRIMARY KEY (disktg_id)
);
CREATE TABLE tsc_etabteneurcompte (
  etabteneurcompte_id numeric NOT NULL,
  etabteneurcompte_intitule character varying(40) NOT NULL,
  etabteneurcompte_iban character varying(35) NOT NULL,
  etabteneurcompte_bic character varying(15) NOT NULL,
  etabteneurcompte_codique character varying(7) NOT NULL,
  CONSTRAINT pk_tsc_etabteneurcompte PRIMARY KEY (etabteneurcompte_id)
);
CREATE TABLE tsc_hotesepa (
  hotesepa_id numeric NOT NULL,
  hote_id numeric NOT NULL,
  hotesepa_rum character varying(35),
  hotesepa_datesignaturemandat date,
  hotesepa_previousrum character varying(35),
  hotesepa_previousintitulecreancier character varying(40),
  hotesepa_previousics character varying(13),
  hotesepa_previousibandebiteur character varying(35),
  hotesepa_previousbicdebiteur character varying(15),
  CONSTRAINT pk_tsc_hotesepa PRIMARY KEY (hotesepa_id)
);
CREATE TABLE tsc_impaye (
  impaye_id numeric NOT NULL,
  journal_piece integer NOT NULL,
  impaye_date_heure timestamp without time zone NOT NULL,
  impaye_acquitte timestamp without time zone,
  CONSTRAINT pk_tsc_impaye PRIMARY KEY (impaye_id)
);
CREATE TABLE tsc_journalprecontrol (
  journalprecontrol_id numeric NOT NULL,
  journalprecontrol_usage smallint NOT NULL,
  journalprecontrol_borne smallint NOT NULL,
  hote_id numeric,
  jet_id numeric,
  journalprecontrol_mnt integer,
  journalprecontrol_date_heure timestamp with time zone NOT NULL,
  CONSTRAINT pk_tsc_journalprecontrol PRIMARY KEY (journalprecontrol_id)
);
CREATE TABLE tsc_prelevconfig (
  prelevconfig_id numeric NOT NULL,
  prelevconfig_mnt_prelev numeric,
  prelevconfig_depass boolean NOT NULL DEFAULT false,
  prelevconfig_taux_prelev smallint,
  categorie_id character(1),
  regime_id numeric,
  CONSTRAINT tsc_prelevconfig_pkey PRIMARY KEY (prelevconfig_id)
);
CREATE TABLE tsf_borne (
  borne_id numeric NOT NULL,
  borne_lib character varying(20) NOT NULL,
  borne_num smallint NOT NULL,
  appli_id numeric NOT NULL,
  monnayeur_fondcaisse integer,
  monnayeur_retourmnt integer,
  monnayeur_retourtype smallint,
  CONSTRAINT tsf_borne_pkey PRIMARY KEY (borne_id)
);
CREATE TABLE tsf_eventservice (
  eventservice_id numeric NOT NULL,
  eventservice_dateheure_synchro timestamp without time zone NOT NULL,
  hote_id numeric,
  eventservice_montant integer,
  appli_id smallint,
  eventservice_detail character varying(100),
  transaction_id character varying(40),
  eventservice_dateheure_paiement timestamp without time zone,
  paiement_id numeric,
  eventservice_paiementok boolean NOT NULL DEFAULT false,
  CONSTRAINT pk_eventservice_id PRIMARY KEY (eventservice_id)
);
CREATE TABLE tsf_eventsynchro (
  eventsynchro_id numeric NOT NULL,
  eventsynchro_user varchar(20),
  eventsynchro_acte int2 NOT NULL,
  eventsynchro_date_heure timestamp NOT NULL,
  eventsynchro_ok boolean NOT NULL,
  eventsynchro_detail text,
  eventsynchro_sousacte int2,
  CONSTRAINT pk_tsf_eventsynchro PRIMARY KEY (eventsynchro_id)
);
CREATE TABLE tsf_histobareme (
  histobareme_id numeric NOT NULL,
  histobareme_lib character varying(50) NOT NULL,
  histobareme_debut date NOT NULL,
  histobareme_fin date NOT NULL,
  CONSTRAINT pk_tsf_histobareme PRIMARY KEY (histobareme_id)
);
CREATE TABLE tsf_histodivision (
  histodivision_id numeric NOT NULL,
  histodivision_divcod varchar(50) NOT NULL,
  etab_id numeric NOT NULL,
  histodivision_debut date NOT NULL,
  histodivision_fin date NOT NULL,
  CONSTRAINT pk_tsf_histodivision PRIMARY KEY (histodivision_id)
);
CREATE TABLE tsf_histotarif (
  histotarif_id numeric NOT NULL,
  histotarif_num_tarif int4 NOT NULL,
  histotarif_lib varchar(50) NOT NULL,
  histotarif_debut date NOT NULL,
  histotarif_fin date NOT NULL,
  CONSTRAINT pk_tsf_histotarif PRIMARY KEY (histotarif_id)
);
CREATE TABLE tsf_hoteinscription (
  hoteinscription_id numeric NOT NULL,
  hote_id numeric NOT NULL,
  anneesco_id numeric NOT NULL,
  regime_id numeric,
  division_divcod character varying(50),
  hoteinscription_revenu_fiscal integer,
  hoteinscription_nb_enfants_charge smallint,
  hoteinscription_infos_foyer_forcees boolean NOT NULL DEFAULT false,
  hoteinscription_typejustqf character varying(10),
  hoteinscription_nom_utilisateur character varying(40) DEFAULT ''::character varying,
  hoteinscription_prenom_utilisateur character varying(40) DEFAULT ''::character varying,
  hoteinscription_statut character varying(10),
  hoteinscription_tranchetarif character varying(10),
  CONSTRAINT pk_tsf_hoteinscription PRIMARY KEY (hoteinscription_id)
);
CREATE TABLE tsf_hotemail (
  hotemail_id numeric NOT NULL,
  hote_id numeric NOT NULL,
  hotemail_from varchar(500) NOT NULL,
  hotemail_to varchar(500) NOT NULL,
  hotemail_info varchar(500),
  hotemail_subject varchar(78) NOT NULL,
  hotemail_body varchar(4000) NOT NULL,
  hotemail_edition integer NOT NULL,
  hotemail_date timestamp without time zone NOT NULL,
  hotemail_success boolean NOT NULL DEFAULT false,
  periode_id numeric,
  CONSTRAINT tsf_hotemail_pkey PRIMARY KEY (hotemail_id)
);
CREATE TABLE web_self (
  self_id numeric NOT NULL,
  self_ipaddress varchar(40) NOT NULL,
  self_date_heure timestamp NOT NULL,
  self_usage int2,
  self_totalpassage int4 NOT NULL,
  self_updaterequis bool NOT NULL DEFAULT false,
  self_icones int4 NOT NULL DEFAULT 0,
  self_message varchar(128),
  CONSTRAINT pk_web_self PRIMARY KEY (self_id)
);
CREATE TABLE web_selfconfig (
  selfconfig_id numeric NOT NULL,
  user_id numeric NOT NULL,
  selfconfig_adresseip varchar(15),
  selfconfig_bornes int2,
  CONSTRAINT pk_web_selfconfig PRIMARY KEY (selfconfig_id)
);
CREATE TABLE web_selfpassage (
  selfpassage_id numeric NOT NULL,
  self_id numeric NOT NULL,
  selfpassage_updaterequis bool NOT NULL DEFAULT false,
  selfpassage_infol1 varchar(128),
  selfpassage_infol2 varchar(128),
  selfpassage_infol3 varchar(128),
  selfpassage_infol4 varchar(128),
  selfpassage_infol5 varchar(128),
  selfpassage_messagel1 varchar(128),
  selfpassage_messagel2 varchar(128),
  selfpassage_messagel3 varchar(128),
  selfpassage_messageperso varchar(128),
  hote_id numeric,
  jet_id numeric,
  selfpassage_photo bytea,
  selfpassage_borne int4 NOT NULL,
  selfpassage_commandeweb varchar(128),
  selfpassage_forcagepossible bool NOT NULL DEFAULT false,
  selfpassage_forcagelabel varchar(128),
  CONSTRAINT pk_web_selfpassage PRIMARY KEY (selfpassage_id)
);
CREATE TABLE web_userfiltres (
  userfiltres_id numeric NOT NULL,
  user_id numeric NOT NULL,
  userfiltres_numfiltre int4,
  userfiltres_etatcheckbox bool,
  userfiltres_filtres bytea,
  CONSTRAINT pk_web_userfiltres PRIMARY KEY (userfiltres_id)
);
CREATE TABLE web_userpreferences (
  user_id numeric,
  userpreferences_id numeric NOT NULL,
  userpreferences_key text,
  userpreferences_value text,
  CONSTRAINT pk_web_uerspreferences PRIMARY KEY (userpreferences_id)
);
CREATE TABLE web_visionconfig (
  visionconfig_id numeric NOT NULL,
  user_id numeric NOT NULL,
  afficher_eleves bool,
  afficher_commensaux bool,
  afficher_stagiaires bool,
  afficher_jetables bool,
  afficher_pendule bool,
  afficher_reserv bool,
  afficher_reservdetail bool,
  afficher_repas bool,
  afficher_repasdetail bool,
  valeur_zoom int2,
  delai_refresh int2,
  fond_pendule varchar(6),
  texte_pendule varchar(6),
  fond_repas varchar(6),
  texte_repas varchar(6),
  fond_reserv varchar(6),
  texte_reserv varchar(6),
  CONSTRAINT pk_web_visionconfig PRIMARY KEY (visionconfig_id)
);
CREATE TABLE zzz_configcarteregion (
  configcarteregion_urlftp character varying(256),
  configcarteregion_login character varying(128),
  configcarteregion_pwd character varying(128),
  configcarteregion_format smallint NOT NULL DEFAULT 0
);
CREATE TABLE zzz_configcharlemagne (
  configcharlemagne_pc varchar(50) NOT NULL,
  configcharlemagne_importfichierxml varchar(256) NOT NULL,
  configcharlemagne_importlastsynchrook timestamp,
  configcharlemagne_importdelaijourssynchro integer NOT NULL,
  configcharlemagne_importchampbadge int2 NOT NULL,
  configcharlemagne_importtraitercommensaux boolean NOT NULL,
  configcharlemagne_importetablissements varchar(128) NOT NULL,
  configcharlemagne_exportfichiertxt varchar(256) NOT NULL,
  configcharlemagne_exportlastsynchrook timestamp,
  configcharlemagne_exportcomptepaiement_id numeric NOT NULL,
  configcharlemagne_importjourforfaitmodule bool DEFAULT False
);
CREATE TABLE zzz_configomtlvs (
  configomtlvs_login varchar(128) NOT NULL,
  configomtlvs_pwd varchar(128) NOT NULL,
  configomtlvs_url varchar(256) NOT NULL,
  configomtlvs_codeapplication varchar(128) NOT NULL
);
CREATE TABLE zzz_pccfg (
  pccfg_id numeric NOT NULL,
  pc_nom varchar(50) NOT NULL,
  pccfg_nom varchar(128) NOT NULL,
  pccfg_date_modif timestamp without time zone NOT NULL,
  pccfg_data bytea NOT NULL,
  CONSTRAINT pk_zzz_pccfg PRIMARY KEY (pccfg_id)
);
CREATE TABLE zzz_sepa (
  sepa_numreglement integer NOT NULL,
  sepa_sct_jour integer NOT NULL,
  sepa_sct_numdujour integer NOT NULL,
  sepa_sdd_jour integer NOT NULL,
  sepa_sdd_numdujour integer NOT NULL
);

-- Tables that no upgrade creates nor imports: columns as the code's SQL reads and writes them
-- (text lengths left open).
CREATE TABLE zzz_pc (
  pc_nom varchar NOT NULL PRIMARY KEY,
  pc_self bool DEFAULT false,
  pc_centrale bool DEFAULT false,
  pc_connexion timestamp,
  pc_kiosk bool DEFAULT false,
  pc_ipaddress varchar,
  pc_macaddress varchar,
  pc_serveur bool DEFAULT false,
  pc_raspberry bool DEFAULT false,
  pc_box bool DEFAULT false
);
CREATE TABLE tsf_note (
  note_id numeric PRIMARY KEY,
  user_id_cree numeric,
  user_id_destine numeric,
  note_date_heure timestamp,
  note_texte text,
  note_rappel timestamp,
  note_acquitte bool DEFAULT false
);
CREATE TABLE tsf_eventsoft (
  eventsoft_id numeric PRIMARY KEY,
  eventsoft_user varchar,
  eventsoft_acte int4,
  eventsoft_detail varchar,
  eventsoft_date_heure timestamp
);
CREATE TABLE tsf_eventfiche (
  eventfiche_id numeric PRIMARY KEY,
  hote_id numeric,
  eventfiche_user varchar,
  eventfiche_acte int4,
  eventfiche_detail varchar,
  eventfiche_date_heure timestamp,
  eventfiche_cj int4,
  eventfiche_montant int4,
  periode_id numeric
);
CREATE TABLE tsc_journalencaiss (
  journalencaiss_id numeric PRIMARY KEY,
  voyage_id numeric,
  journal_id numeric,
  journalencaiss_etab_payeur varchar,
  journalencaiss_lieu_compens varchar,
  journalencaiss_num_chq varchar,
  journalencaiss_tireur varchar,
  be_id numeric,
  journalencaiss_num_fact varchar,
  journalencaiss_num_remb varchar,
  journalencaiss_tag varchar,
  journalencaiss_paiementservice_id numeric,
  appli_id numeric,
  journalencaiss_borne smallint,
  journalencaiss_sepa_sdd_frst bool,
  journalencaiss_sepa_rum varchar
);
CREATE TABLE tsf_oppositionraison (
  oppositionraison_id numeric PRIMARY KEY,
  oppositionraison_libelle varchar
);
CREATE TABLE tsc_hoterib (
  hoterib_id numeric PRIMARY KEY,
  hote_id numeric,
  hoterib_titulaire varchar,
  hoterib_rib varchar,
  hoterib_etab_payeur varchar,
  hoterib_lieu_compens varchar,
  etabpayeur_id numeric,
  lieucompens_id numeric,
  hoterib_code_paiement int2,
  hoterib_rib_principal bool DEFAULT false,
  hoterib_cmc7 bool DEFAULT false,
  hoterib_autoriseprelev bool DEFAULT false,
  hoterib_iban varchar,
  hoterib_bic varchar
);
CREATE TABLE tsc_etabpayeur (
  etabpayeur_id numeric PRIMARY KEY,
  etabpayeur_lib varchar,
  etabpayeur_code_banque varchar,
  etabpayeur_bic varchar,
  etabpayeur_logo bytea,
  etabpayeur_chemin varchar,
  etabpayeur_select_logo bool DEFAULT false,
  etabpayeur_actif bool DEFAULT true
);
CREATE TABLE tsc_lieucompens (
  lieucompens_id numeric PRIMARY KEY,
  lieucompens_lib varchar,
  lieucompens_cp varchar,
  lieucompens_actif bool DEFAULT true
);
CREATE TABLE tsc_etabrib (
  etabrib_id numeric PRIMARY KEY,
  etab_id numeric,
  etabrib_nom_remet varchar,
  etabrib_bdf_remet varchar,
  etabrib_bdf_guichet varchar,
  etabrib_num_tresor varchar,
  etabrib_lib_tresor varchar,
  etabrib_num_nne varchar,
  etabrib_ordonat varchar,
  etabrib_comptable varchar,
  etabrib_iban varchar,
  etabrib_bic varchar,
  etabrib_ics varchar,
  etabteneurcompte_id numeric,
  etabrib_typecompte int2 DEFAULT 0
);
CREATE TABLE tsc_moypaiement (
  moypaiement_id numeric PRIMARY KEY,
  moypaiement_lib varchar,
  moypaiement_abreviation varchar,
  compte_id numeric
);
CREATE TABLE tsc_caution (
  caution_id numeric PRIMARY KEY,
  hote_id numeric,
  appli_id numeric,
  caution_usage int2,
  caution_encaisse bool,
  caution_rendue bool,
  caution_encaisse_img bytea,
  caution_rendue_img bytea,
  caution_date_prevue date,
  caution_date_enreg timestamp
);
CREATE TABLE cft_config (
  config_id numeric PRIMARY KEY,
  etab_id numeric,
  config_num_releve int4 DEFAULT 0,
  config_num_ticket int4 DEFAULT 0,
  config_entete text,
  config_pied text,
  config_coupe_total bool DEFAULT false,
  config_data_etab bool DEFAULT false,
  config_data_hote bool DEFAULT false,
  config_imprimetva bool DEFAULT false,
  config_pointsfidelite bool DEFAULT false,
  config_pointsfidelitemax int4 DEFAULT 0,
  config_synchro_sol bool DEFAULT false,
  config_stocks bool DEFAULT false
);
CREATE TABLE pro_config (
  config_id numeric PRIMARY KEY,
  etab_id numeric,
  config_versionpronote varchar,
  config_accesstoken text,
  config_dateaccesstoken timestamp,
  config_activesynchro bool DEFAULT false,
  config_dateaffectationjours timestamp,
  config_dateprevisionnel timestamp,
  config_dateremonteepresences timestamp
);
CREATE TABLE gcl_pret (
  clef_id numeric NOT NULL,
  hote_id numeric NOT NULL,
  caution_id numeric,
  pret_debut date,
  pret_fin date,
  pret_note varchar,
  PRIMARY KEY (clef_id, hote_id)
);
CREATE TABLE tsf_document (
  document_id numeric PRIMARY KEY,
  hote_id numeric,
  document_type int2,
  document_fichier varchar,
  document_commentaire varchar
);
CREATE TABLE tsc_journalcreance (
  journalcreance_id numeric PRIMARY KEY,
  journal_id numeric,
  creance_id numeric,
  journalcreance_constat int4,
  journalcreance_tag varchar,
  source_id numeric,
  typeavance_id numeric
);
CREATE TABLE elretra_categorie (
  categorie_id char(1) PRIMARY KEY,
  categorie_lib varchar,
  categorie_designation varchar
);
CREATE TABLE cft_famille (
  famille_id numeric PRIMARY KEY,
  famille_famille_id numeric,
  famille_lib varchar,
  famille_rang int2
);
CREATE TABLE elretra_forfait (
  forfait_id numeric PRIMARY KEY,
  etab_id numeric,
  periode_id numeric,
  regime_id numeric,
  categorie_id char(1),
  forfait_nb_jour int2,
  forfait_mnt_forfait int4,
  forfait_mnt_1jro numeric,
  forfait_constat int2,
  forfait_id_precedent numeric,
  forfait_avec_bareme bool DEFAULT false,
  bareme_id numeric,
  forfait_mnt_1j_reversement_solidaire int4
);
CREATE TABLE elretra_creance (
  creance_id numeric PRIMARY KEY,
  hote_id numeric,
  periode_id numeric,
  creance_lib varchar,
  creance_modif timestamp,
  creance_constat int2,
  creance_contentieux int4,
  creance_au_contentieux bool DEFAULT false,
  creance_contentieux_benef int4,
  creance_compte_benef numeric,
  creance_avis_detail text,
  creance_relance1 timestamp,
  creance_relance2 timestamp,
  creance_relance3 timestamp,
  creance_id_prec numeric,
  creance_revenu_fiscal_float float8,
  hote_mode int2,
  categorie_id char(1),
  niveau_id int2,
  division_divcod varchar,
  regime_lib varchar,
  forfait_id numeric,
  etab_id numeric,
  compte_id numeric,
  blocagecreance_id numeric,
  creance_coderolmre varchar,
  creance_revenu_fiscal int4,
  creance_nb_enfants_charge int2,
  creance_infos_foyer_forcees bool DEFAULT false,
  creance_typejustqf varchar,
  creance_nom_utilisateur varchar DEFAULT '',
  creance_prenom_utilisateur varchar DEFAULT '',
  creance_statut varchar,
  bareme_id numeric
);
CREATE TABLE elretra_bourse (
  bourse_id numeric PRIMARY KEY,
  bourse_code_gep varchar,
  bourse_lib varchar,
  bourse_lib_court varchar,
  bourse_part int4,
  bourse_nb_parttaux int2,
  bourse_paiement_separe bool DEFAULT false,
  bourse_avant_rp bool DEFAULT true
);
CREATE TABLE elretra_bourseattrib (
  bourseattrib_id numeric PRIMARY KEY,
  creance_id numeric,
  bourse_id numeric,
  bourseattrib_nb_part numeric,
  bourseattrib_nb_jour int4,
  bourseattrib_mnt_bourse_eleve int4,
  bourseattrib_constat int2,
  bourseattrib_paiement_separe bool DEFAULT false,
  bourseattrib_avant_rp bool DEFAULT true
);
CREATE TABLE elretra_bourseperiode (
  bourse_id numeric,
  periode_id numeric,
  bourseperiode_mnt_defo int4,
  bourseperiode_nb_jours int4,
  bourseperiode_paiement_separe bool DEFAULT false,
  bourseperiode_avant_rp bool DEFAULT true,
  bourseperiode_integrable bool DEFAULT false
);
CREATE TABLE elretra_constat (
  constat_id numeric PRIMARY KEY,
  periode_id numeric,
  etab_id numeric,
  constat_lib varchar,
  constat_date_heure timestamp,
  constat_ref varchar,
  constat_num int2,
  constat_reconstat bool DEFAULT false,
  constat_filtre text DEFAULT 'Sans Filtre',
  constat_total_forfait int4,
  constat_total_ro int4,
  constat_total_bourse int4,
  constat_total_aide_avant_rp int4,
  constat_total_rp int4,
  constat_total_aide_apres_rp int4,
  constat_total_a_verser int4,
  constat_total_du_par int4,
  constat_total_non_deductible int4
);
CREATE TABLE elretra_rappel (
  rappel_id numeric PRIMARY KEY,
  creance_id numeric,
  rappel_lib varchar,
  rappel_famille int2,
  rappel_mnt_rappel int4,
  rappel_constat int2,
  subvention_id numeric,
  rappel_motif varchar,
  rappel_paiement_separe bool DEFAULT false,
  rappel_avant_rp bool DEFAULT true
);
CREATE TABLE elretra_rmvar (
  rmvar_id numeric PRIMARY KEY,
  creance_id numeric,
  rmvar_lib varchar,
  rmvar_taux int4,
  rmvar_constat int2,
  rmvar_num int2
);
CREATE TABLE elretra_ro (
  ro_id numeric PRIMARY KEY,
  souscreance_id numeric,
  ro_mnt_ro int4,
  ro_motif_ro varchar,
  ro_jour int4,
  ro_constat int2,
  ro_num int2
);
CREATE TABLE elretra_romotif (
  romotif_id numeric PRIMARY KEY,
  romotif_lib varchar,
  romotif_actif bool DEFAULT true
);
CREATE TABLE elretra_statelretra (
  statelretra_id numeric PRIMARY KEY,
  statelretra_lib varchar
);
CREATE TABLE elretra_statelretraforfait (
  statelretra_id numeric,
  forfait_id numeric,
  statelretraforfait_taux int4
);
CREATE TABLE cft_article (
  article_id numeric PRIMARY KEY,
  famille_id numeric,
  tva_id numeric,
  article_nom varchar,
  article_lib varchar,
  article_code varchar,
  article_nb_points int4,
  article_note varchar,
  article_prix_revient int4,
  article_back_color int4,
  article_fore_color int4,
  article_font_size int2,
  article_icon bytea,
  article_detache bool DEFAULT false,
  article_clavier int4,
  article_article_du_jour int4 DEFAULT 127,
  article_offert bool DEFAULT false,
  article_stock int4,
  article_precommandable bool DEFAULT false
);
CREATE TABLE cft_caisse (
  caisse_id numeric PRIMARY KEY,
  caisse_lib varchar,
  caisse_num smallint,
  caisse_ouvert bool DEFAULT false
);
CREATE TABLE cft_conso (
  conso_id numeric PRIMARY KEY,
  journal_id numeric,
  article_id numeric,
  conso_article varchar,
  conso_mnt integer,
  conso_prix_revient integer,
  conso_nb_point int4,
  conso_qte int4 DEFAULT 1,
  conso_conso_id numeric,
  tva_taux integer
);
CREATE TABLE cft_formule (
  formule_id numeric PRIMARY KEY,
  article_id numeric,
  formule_plateau bool DEFAULT false
);
CREATE TABLE cft_formulearticle (
  formule_id numeric,
  article_id numeric
);
CREATE TABLE cft_precommande (
  precommande_id numeric PRIMARY KEY,
  precommande_num int4,
  passage_id numeric
);
CREATE TABLE cft_precommandearticle (
  precommandearticle_id numeric PRIMARY KEY,
  precommande_id numeric,
  article_id numeric,
  quantite int4,
  formule_id numeric,
  article_offert bool DEFAULT false
);
CREATE TABLE gcl_batiment (
  batiment_id numeric PRIMARY KEY,
  etab_id numeric,
  batiment_lib varchar
);
CREATE TABLE gcl_porte (
  porte_id numeric PRIMARY KEY,
  batiment_id numeric,
  porte_lib varchar,
  porte_etage varchar,
  porte_note varchar,
  porte_serrure_nom varchar,
  porte_serrure_ref varchar,
  porte_serrure_dim varchar,
  porte_serrure_note varchar
);
CREATE TABLE gcl_categorieclef (
  categorieclef_id numeric PRIMARY KEY,
  categorieclef_lib varchar
);
CREATE TABLE gcl_fournisseurclef (
  fournisseurclef_id numeric PRIMARY KEY,
  fournisseurclef_lib varchar,
  fournisseurclef_adr1 varchar,
  fournisseurclef_adr2 varchar,
  fournisseurclef_cp varchar,
  fournisseurclef_ville varchar,
  fournisseurclef_tel varchar,
  fournisseurclef_fax varchar,
  fournisseurclef_interloc varchar,
  fournisseurclef_note varchar
);
CREATE TABLE gcl_familleclef (
  familleclef_id numeric PRIMARY KEY,
  fournisseurclef_id numeric,
  categorieclef_id numeric,
  familleclef_lib varchar,
  familleclef_aspect varchar,
  familleclef_lieu varchar,
  familleclef_reference varchar,
  familleclef_quantite int4,
  familleclef_prix int4,
  familleclef_note varchar
);
CREATE TABLE gcl_clef (
  clef_id numeric PRIMARY KEY,
  familleclef_id numeric,
  clef_etat int2
);
CREATE TABLE gcl_open (
  familleclef_id numeric,
  porte_id numeric
);
CREATE TABLE bai_bail (
  bail_id numeric PRIMARY KEY,
  bail_lib varchar,
  bail_usage int2,
  bail_capacite int4,
  bail_numero varchar,
  porte_id numeric,
  bail_disktg bool DEFAULT false
);
CREATE TABLE bai_hotebail (
  bail_id numeric,
  hote_id numeric,
  caution_id numeric
);
CREATE TABLE bai_articlefacture (
  articlefacture_id numeric PRIMARY KEY,
  tva_id numeric,
  articlefacture_designation varchar,
  articlefacture_reference varchar,
  articlefacture_mnt int4
);
CREATE TABLE bai_fraisretenus (
  fraisretenus_id numeric PRIMARY KEY,
  caution_id numeric,
  hote_id numeric,
  fraisretenus_lib varchar,
  fraisretenus_mnt int4,
  fraisretenus_date date
);
CREATE TABLE tsc_be (
  be_id numeric PRIMARY KEY,
  etab_id numeric,
  be_num int4,
  be_titre varchar,
  be_date date,
  be_user varchar
);
CREATE TABLE tsc_or (
  or_id numeric PRIMARY KEY,
  etab_id numeric,
  or_num int4,
  or_date date,
  or_visa varchar,
  or_user varchar,
  bfm_id numeric
);
CREATE TABLE tsc_journalreservation (
  journalreservation_id numeric PRIMARY KEY,
  journal_id numeric,
  journalreservation_borne int2,
  journalreservation_tag varchar,
  journalreservation_rsv_penalite int4,
  passage_id numeric
);
CREATE TABLE col_talsavoconfig (
  etabconfig_id numeric PRIMARY KEY,
  talsavoconfig_codeidentification varchar,
  talsavoconfig_numdocument int4 DEFAULT 0,
  talsavoconfig_reserv bool DEFAULT false,
  talsavoconfig_conso bool DEFAULT false,
  talsavoconfig_paiement bool DEFAULT false,
  talsavoconfig_bornereserv int2
);
CREATE TABLE col_talsavohote (
  hote_id numeric PRIMARY KEY,
  talsavohote_login varchar,
  talsavohote_pwd varchar,
  talsavohote_reserv bool DEFAULT false,
  talsavohote_datedataenvoye timestamp
);
CREATE TABLE acc_grilletype (
  grilletype_id numeric PRIMARY KEY,
  grilletype_lib varchar,
  grilletype_grille_lun varchar(96),
  grilletype_grille_mar varchar(96),
  grilletype_grille_mer varchar(96),
  grilletype_grille_jeu varchar(96),
  grilletype_grille_ven varchar(96),
  grilletype_grille_sam varchar(96),
  grilletype_grille_dim varchar(96)
);
CREATE TABLE elretra_rmfixe (
  rmfixe_id numeric PRIMARY KEY,
  creance_id numeric,
  rmfixe_constat int2,
  rmfixe_num int2
);
CREATE TABLE syn_partenaire (
  partenaire_id numeric PRIMARY KEY,
  nom varchar
);
CREATE TABLE syn_hotecorrespondance (
  hote_id numeric,
  partenaire_id numeric,
  hote_id_partenaire varchar
);

-- Columns that the code's SQL reads and writes beyond the upgrades' lists.
ALTER TABLE tsc_etabcompta ADD COLUMN etabcompta_num_or int4, ADD COLUMN etabcompta_visa_or text;
ALTER TABLE tsc_journal ADD COLUMN or_id numeric;
ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_nb_points_fidelite int4 DEFAULT 0;
ALTER TABLE col_idfconfig ADD COLUMN etab_id numeric, ADD COLUMN anneesco_id numeric, ADD COLUMN idfconfig_modele int2;
ALTER TABLE col_idfregimeeleveregime ADD COLUMN etab_id numeric, ADD COLUMN anneesco_id numeric;
ALTER TABLE aid_aide ADD COLUMN etab_id numeric, ADD COLUMN anneesco_id numeric;
ALTER TABLE tsf_hoteprofil ADD COLUMN disable_antitimeback bool DEFAULT false;
ALTER TABLE tsf_borne ADD COLUMN borne_ipaddress varchar(50) DEFAULT '';
