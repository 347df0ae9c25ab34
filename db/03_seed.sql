-- Seed of a first start: one establishment, the administrator, the parameters and the
-- configuration rows that start-up reads (GlobalInit, 017 ZZZ_Config / ZZZ_Parametre, 072 modMain).
-- The PC row takes this machine's name from the psql variable pc_nom (db/setup.sh passes it).

-- Parameters: VersionBDD 54 is the version GetEtatVersion accepts (no upgrade at start-up).
INSERT INTO zzz_parametre (parametre_nom, parametre_valeur) VALUES
  ('VersionBDD', '54'),
  ('VersionBDDPatch', '1901011200'),
  ('PremierLancementTS', 'False'),
  ('SynchroEnCours', 'False'),
  ('SynchroEnCoursDebut', ''),
  ('MoisDebutAnneeSco', '8'),
  ('Collectivite', '0'),
  ('UseStagiaire', 'False'),
  ('UseRevenuFiscalAuLieuDeQF', 'False'),
  ('UseCarteJetable', 'False'),
  ('UseMajoration', 'False'),
  ('UseAccesPeage', 'False'),
  ('UseQuota', 'False'),
  ('UseBiometrie', 'False'),
  ('UseForfaitModule', 'False'),
  ('UsePlanning', 'False'),
  ('UseMessagerieInterne', 'False'),
  ('UseForfait', 'False'),
  ('UseCantineGeree', 'False'),
  ('UseArgent', 'True'),
  ('UsePlageHoraire', 'False'),
  ('UseCorrespondant', 'False'),
  ('ConfigNumBeFqeCommun', 'False'),
  ('ConfigEtabCommun', 'False'),
  ('ConfigCJCommun', 'False'),
  ('ConfigSelfCommun', 'False'),
  ('ConfigReservCommun', 'False'),
  ('ConfigCafetCommun', 'False'),
  ('ConfigAccesCommun', 'False'),
  ('MailSortant', '0'),
  ('MailAttachmentDirectory', ''),
  ('SmtpServeur', ''),
  ('SmtpPort', '25'),
  ('SmtpLoginRequis', 'False'),
  ('SmtpLogin', ''),
  ('SmtpPwd', ''),
  ('SmtpPwdSecure', 'False'),
  ('SmtpFullSSL', 'False'),
  ('ProxyUse', 'False'),
  ('ProxyAddress', ''),
  ('ProxyPort', ''),
  ('ProxyUser', ''),
  ('ProxyPwd', ''),
  ('ProxyDomain', ''),
  ('ProxyUseFtp', 'False'),
  ('ProxyAddressFtp', ''),
  ('ProxyPortFtp', ''),
  ('ProxyUserFtp', ''),
  ('ProxyPwdFtp', ''),
  ('ProxyDomainFtp', '');

-- General configuration (row 1, read by ZZZ_Config.Charger): lunch service only.
INSERT INTO zzz_config (config_id, config_monnaie, config_nb_semaine, config_semaine_actuel,
  config_caution_use, config_langues, config_lect_secours, config_pcref_time, config_prioritaire_use,
  config_porte_ouverte, config_pdj_debut, config_pdj_fin, config_pdj_use, config_dej_debut,
  config_dej_fin, config_dej_use, config_din_debut, config_din_fin, config_din_use,
  config_coll_debut, config_coll_fin, config_coll_use, config_gout_debut, config_gout_fin,
  config_gout_use, config_extra_use, config_normesepa_ibanbic)
VALUES (1, '€', 1, 1, false, 'FR', '', '', false, 0, '07:00', '09:00', false, '11:00', '14:00',
  true, '18:30', '20:30', false, '09:30', '10:30', false, '16:00', '17:00', false, false, true);

-- This machine, the database server of the installation.
INSERT INTO zzz_pc (pc_nom, pc_self, pc_centrale, pc_kiosk, pc_serveur, pc_ipaddress, pc_connexion)
VALUES (:'pc_nom', false, false, false, true, '127.0.0.1', now());

-- Applications (enum Appli of 051, ids 1 to 34).
INSERT INTO tsf_appli (appli_id, appli_lib) VALUES
  (1, 'Self'), (2, 'Réservation'), (3, 'Cafétéria'), (4, 'Aide'), (5, 'Retard'), (6, 'Accès'),
  (7, 'Gestion des clés'), (8, 'Photocopie'), (9, 'Mise à jour SCO'), (10, 'Mise à jour BDD'),
  (11, 'Droits constatés'), (12, 'Réseau'), (13, 'Voyage'), (14, 'Bail'), (15, 'Nuit'),
  (16, 'Consultation'), (17, 'Centrale'), (18, 'Vérif'), (19, 'Acces Resto'), (20, 'Kiosk'),
  (21, 'Code barre'), (22, 'Accès Cafétéria'), (23, 'Editeur RTF'), (24, 'PDA'), (25, 'Sondage'),
  (26, 'Sauvegarde en ligne'), (27, 'ArticleAVendre'), (28, 'Sauvegarde bio'), (29, 'OMT LVS'),
  (30, 'Impression carte'), (31, 'Charlemagne'), (32, 'Carte région'), (33, 'Espace numérique'),
  (34, 'Spécif collectivités');
-- Modules that 034 Import reads by their enum number (Accueil, diabetes record, PondusPlus, VIP): inactive, as no key unlocks them.
INSERT INTO tsf_appli (appli_id, appli_lib) VALUES (40, 'Accueil'), (110, 'Diabète'), (183, 'PondusPlus'), (264, 'VIP');
-- Applications read through ListAppli by the module windows (Appli.Audoir, fEnfant,
-- KIOSK_PRESTATIONSPONCTUELLE, SP), not installed.
INSERT INTO tsf_appli (appli_id, appli_lib) VALUES
  (70, 'Audoir'), (123, 'Enfant'), (145, 'Prestations ponct.'), (203, 'SP');

-- One establishment and its configurations (InitEtab reads them per Etab_Id).
INSERT INTO tsf_etabinfos (etabinfos_id, etabinfos_ville, etabinfos_num_etab, etabinfos_zone, etabinfos_code_2p5)
VALUES (1, 'Ville', '0000000A', 'A', '0001');
INSERT INTO tsf_etab (etab_id, etabinfos_id, etab_nom) VALUES (1, 1, 'Etablissement');
INSERT INTO tsf_etabconfig (etabconfig_id, etab_id, etabconfig_look_vacances, etabconfig_codage,
  etabconfig_save_tentative, etabconfig_nb_jours_archive, etabconfig_codage_multi,
  etabconfig_carte2_use, etabconfig_j_ouvres, etabconfig_save_anomalie)
VALUES (1, 1, false, 'Z', false, 365, false, false, 31, false);
-- Its accounting numbers and signatures (BE, FQE, invoices, BFM), read by the TSCompta editions.
INSERT INTO tsc_etabcompta (etabcompta_id, etab_id, etabcompta_num_be, etabcompta_num_fqe, etabcompta_num_fact, etabcompta_num_bfm)
VALUES (1, 1, 0, 0, 0, 0);
INSERT INTO zzz_codagecarte (codagecarte_id, codagecarte_codage, codagecarte_debut, codagecarte_fin, etab_id)
VALUES (1, 'Z', '00000001', '99999999', 1);
INSERT INTO tsf_exploitself (exploitself_id, etab_id, exploitself_autorisations, exploitself_nbmulti_elv_arg,
  exploitself_nbmulti_com_arg, exploitself_nbmulti_elv_for, exploitself_nbmulti_com_for,
  exploitself_seuil_averto, exploitself_nbmulti_stg_arg, exploitself_nbmulti_stg_for,
  exploitself_save_tentative, exploitself_nbrepasneg_elv, exploitself_nbrepasneg_com, exploitself_nbrepasneg_stg)
VALUES (1, 1, 0, 1, 1, 1, 1, 0, 1, 1, false, 0, 0, 0);
INSERT INTO rsv_config (config_id, etab_id, config_active, config_conf_elv, config_conf_com, config_conf_stg, config_save_tentative)
VALUES (1, 1, 0, 0, 0, 0, false);
INSERT INTO cft_config (config_id, etab_id) VALUES (1, 1);
INSERT INTO elretra_config (config_id, config_bourseavantrp, config_usesubventiontaux) VALUES (1, true, true);

-- The administrator: user 1 holds every right in the code (Autorisation: User_Id 1).
-- The password is stored as 061 frmUser writes it (plain text, 15 characters at most).
INSERT INTO tsf_groupeuser (groupeuser_id, groupeuser_lib) VALUES (1, 'Administrateurs');
INSERT INTO tsf_user (user_id, user_nom, user_pwd, hote_id) VALUES (1, 'admin', 'admin', NULL);
INSERT INTO tsf_usersingroupe (groupeuser_id, user_id) VALUES (1, 1);
-- Droit.Etablissements_Autorises_Affichage (20): the establishments shown, TypeAcces 2.
INSERT INTO tsf_droitgroupe (droitgroupe_id, groupeuser_id, droitgroupe_droit_soft, droitgroupe_type_acces, droitgroupe_particularite)
VALUES (1, 1, 20, 2, '1');

-- Reference rows that the upgrades insert.
INSERT INTO tsc_compte (compte_id, compte_cpt_affect, compte_lib, compte_bloque) VALUES
  (-1, '5151', 'Disquette Trésor', true),
  (-2, '51150', 'Paiement en ligne', true);
INSERT INTO tsc_moypaiement (moypaiement_id, moypaiement_lib, moypaiement_abreviation, compte_id) VALUES
  (-1, 'Disquette Trésor', 'Dk TG', -1),
  (-2, 'Paiement en ligne', 'Web', -2);
INSERT INTO tsc_compteetab (compte_id, etab_id) VALUES (-2, 1);
INSERT INTO elretra_categorie (categorie_id, categorie_lib, categorie_designation) VALUES
  ('A', 'Collège', '6ème, 5ème'), ('B', 'Normale', '4ème, 3ème, 2nd, 1ère, Term'),
  ('S', 'Post Bac', 'Bac+1, Bac+2'), ('R', 'Réserve', 'Divisions sortantes');
INSERT INTO cft_famille (famille_id, famille_lib) VALUES (-1, 'Plateau Standard');
INSERT INTO tsc_tva (tva_id, tva_taux) VALUES (2, 550);
INSERT INTO zzz_sepa (sepa_numreglement, sepa_sct_jour, sepa_sct_numdujour, sepa_sdd_jour, sepa_sdd_numdujour)
VALUES (1, 10001, 1, 10001, 1);
