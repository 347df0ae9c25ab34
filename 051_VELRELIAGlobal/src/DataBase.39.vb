' Upgrades a PostgreSQL database to schema version 52 inside one transaction. It opens
' Variables.BDD and begins a transaction, then builds SQL batches in a single StringBuilder. Each
' batch runs through ExecuteUpdate, ExecuteInsert or ExecuteCommand, and the builder is cleared
' before the next one. Any step that reports failure returns False at once, so the commit at the
' end is reached only when every batch has succeeded. Some regions only append text and run with a
' later Execute call, so one batch can span several regions. Order matters: functions are created
' before the views and triggers that call them, and tables exist before they are seeded or named
' in imports.
Imports Infragistics.Win.UltraWinGrid

Imports System.Data.SqlClient
Imports System.Text

Partial Public Class DataBase

    ''' <summary>
    ''' Returns True only after every batch, the version update, CommitTransaction and Close have
    ''' each reported success. The first False from any of them ends the method with False. The
    ''' caller therefore learns only that the upgrade did not complete, not which step failed.
    ''' </summary>
    Private Shared Function UpgradeV52() As Boolean

        ' One builder serves every batch: text is appended, passed as one string to a BDD Execute
        ' method, then emptied with Remove(0, Length). If a clear were missed, the previous
        ' statements would be sent again with the next batch. PostgreSQL rejects a CREATE TABLE or
        ' a plain CREATE FUNCTION for an object that already exists, so that whole batch would
        ' fail.
        Dim sqlCommande As New StringBuilder


#Region "Ouverture de la base de données"

        ' Open must succeed before the transaction starts. Every later statement runs inside the
        ' transaction begun on the next line, so the changes of this upgrade either reach the
        ' commit together or the method stops before committing.
        If Not Variables.BDD.Open Then Return False
        If Not Variables.BDD.BeginTransaction(False) Then Return False

#End Region

#Region "Ajout de la fonction binaire isbornelaplusbasse"

        ' Returns true only when bit numborne of the bitmask bornes is set and no lower bit is
        ' set, so for a given mask only the lowest set bit answers true. Example with bornes 12,
        ' where bits 3 and 4 are set counting from 1: for numborne 3, 12 & 4 = 4 passes the first
        ' test, and the loop finds 12 & 1 = 0 and 12 & 2 = 0, so the result is true. For numborne
        ' 4, 12 & 8 = 8 passes, but the loop reaches i = 3 where 12 & 4 = 4, so the result is
        ' false.
        sqlCommande.AppendLine("CREATE FUNCTION isbornelaplusbasse(bornes integer, numborne integer, nbbornes integer) RETURNS boolean AS")
        sqlCommande.AppendLine("$BODY$DECLARE")
        sqlCommande.AppendLine("i numeric;")
        sqlCommande.AppendLine("BEGIN")
        ' The power operator does not return an integer, so 2 ^ (numBorne - 1) is cast to integer
        ' before the bitwise AND. Comparing the masked value with the mask itself tests that
        ' single bit. A mask of 0 fails this test for every numborne, so the function returns
        ' false for it.
        sqlCommande.AppendLine("  IF bornes & (2 ^ (numBorne - 1))::integer <> (2 ^ (numBorne - 1))::integer THEN")
        sqlCommande.AppendLine("    RETURN False;")
        sqlCommande.AppendLine("  END IF;")
        ' For numborne 1 the range 1..0 is empty, so the loop does nothing and the test above
        ' decides alone. For higher numbers, each lower bit is checked from bit 1 upward, and the
        ' first set bit ends the function with false.
        sqlCommande.AppendLine("  FOR i IN 1..(numBorne-1) LOOP")
        sqlCommande.AppendLine("    IF bornes & (2 ^ (i - 1))::integer <> 0 THEN")
        sqlCommande.AppendLine("      RETURN False;")
        sqlCommande.AppendLine("    END IF;")
        sqlCommande.AppendLine("  END LOOP;")
        sqlCommande.AppendLine("  RETURN True;")
        sqlCommande.AppendLine("END;$BODY$ ")
        sqlCommande.AppendLine("LANGUAGE plpgsql VOLATILE;")
        ' Ownership goes to postgres here and for every object created later in this upgrade, so
        ' each new function, table and view belongs to that role rather than to the role that runs
        ' the batch.
        sqlCommande.AppendLine("ALTER FUNCTION isbornelaplusbasse(integer, integer, integer) OWNER TO postgres;")

#End Region

#Region "Création des vues pour le web"

        ' Counts successful restaurant passages per establishment, elecom value, act, usage, day
        ' and borne. The inner join to tsc_journalresto leaves out journal rows that have no
        ' restaurant row. The hote and jet lookups are LEFT JOINs, so a passage recorded with a
        ' jet and no hote still appears.
        sqlCommande.AppendLine("CREATE OR REPLACE VIEW web_vision_repas AS ")
        ' The establishment comes from the hote when there is one, and otherwise from the jet's
        ' distributor. When neither join finds a row, etab_id is null, and those passages are
        ' grouped together under a null establishment.
        sqlCommande.AppendLine("  SELECT COALESCE(tsf_hote.etab_id, tsf_jetdistrib.etab_id) AS etab_id, ")
        ' Rows without a hote show hote_elecom 3 instead of null. Grouping uses the raw
        ' tsf_hote.hote_elecom, however, so rows without a hote and hotes whose own value is 3
        ' form separate groups even though both show 3.
        sqlCommande.AppendLine("  COALESCE(tsf_hote.hote_elecom::integer, 3) AS hote_elecom, ")
        sqlCommande.AppendLine("  tsc_journal.journal_acte, tsc_journal.journal_usage, ")
        ' date() drops the time of day, so all passages of one calendar day fall into one group.
        ' The GROUP BY repeats the same date() expression so that the selected column and the
        ' grouping agree.
        sqlCommande.AppendLine("  date(tsc_journal.journal_date_heure_action) AS jour, ")
        sqlCommande.AppendLine("  tsc_journalresto.journalresto_borne, ")
        sqlCommande.AppendLine("  count(tsc_journal.journal_id) AS nbpassages")
        sqlCommande.AppendLine("  FROM tsc_journal")
        sqlCommande.AppendLine("  JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_hote ON tsc_journal.hote_id = tsf_hote.hote_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_jet ON tsc_journal.jet_id = tsf_jet.jet_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_jetdistrib ON tsf_jetdistrib.jetdistrib_id = tsf_jet.jetdistrib_id")
        ' journal_passage_ok is the whole condition, so rows where it is false and rows where it
        ' is null are both left out of the counts.
        sqlCommande.AppendLine("  WHERE tsc_journal.journal_passage_ok")
        sqlCommande.AppendLine("  GROUP BY tsf_hote.etab_id, tsf_jetdistrib.etab_id, tsf_hote.hote_elecom, tsc_journal.journal_acte, tsc_journal.journal_usage, date(tsc_journal.journal_date_heure_action), tsc_journalresto.journalresto_borne;")
        sqlCommande.AppendLine("ALTER TABLE web_vision_repas OWNER TO postgres;")

        sqlCommande.AppendLine("CREATE OR REPLACE VIEW web_vision_reserv AS ")
        ' Counts successful reservation passages per establishment, elecom, appli, usage, borne
        ' number and reserved-for value. Unlike the repas view, the hote join here is inner, so a
        ' passage without a matching hote is dropped.
        sqlCommande.AppendLine("  SELECT tsf_hote.etab_id, tsf_hote.hote_elecom, rsv_passage.appli_id, rsv_passage.passage_usage, tsf_borne.borne_num, count(rsv_passage.passage_id) AS nbpassage, rsv_passage.passage_reserv_pour")
        sqlCommande.AppendLine("  FROM rsv_passage")
        sqlCommande.AppendLine("  JOIN tsf_hote ON rsv_passage.hote_id = tsf_hote.hote_id")
        sqlCommande.AppendLine("  JOIN tsf_appli ON tsf_appli.appli_id = rsv_passage.appli_id")
        ' Joining tsf_borne through isbornelaplusbasse maps each passage's borne bitmask to the
        ' one borne of its appli whose number is the lowest set bit. A passage that covers several
        ' bornes is therefore counted once, under its lowest borne. A passage whose mask is 0, or
        ' whose lowest set bit has no tsf_borne row for that appli, matches no borne and drops out
        ' of the counts.
        sqlCommande.AppendLine("  JOIN tsf_borne ON tsf_borne.appli_id = tsf_appli.appli_id AND isbornelaplusbasse(rsv_passage.passage_borne_self::integer, tsf_borne.borne_num::integer, tsf_appli.appli_nb_bornes_used::integer)")
        sqlCommande.AppendLine("  WHERE rsv_passage.passage_ok")
        sqlCommande.AppendLine("  GROUP BY tsf_hote.etab_id, tsf_hote.hote_elecom, rsv_passage.appli_id, rsv_passage.passage_usage, tsf_borne.borne_num, rsv_passage.passage_reserv_pour;")
        sqlCommande.AppendLine("ALTER TABLE web_vision_reserv OWNER TO postgres;")

        ' The function, both views and their owner changes run as one batch. The function text
        ' comes first because PostgreSQL resolves the functions a view calls when the view is
        ' created, so web_vision_reserv would be rejected if isbornelaplusbasse did not exist yet.
        If Not Variables.BDD.ExecuteUpdate(sqlCommande.ToString, False) Then Return False

        ' Emptying the builder keeps the next batch from re-running CREATE FUNCTION
        ' isbornelaplusbasse. That statement has no OR REPLACE and would fail against the function
        ' just created.
        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Création du compte impayé"

        ' Adds an account with the fixed id -3, flagged as blocked and with no Appli_id. CStr(-3)
        ' turns the id into the text -3, which is written straight into the statement. The same
        ' literal must match in the statements below that link this account to establishments and
        ' to a payment method.
        sqlCommande.AppendLine("INSERT INTO TSC_Compte")
        sqlCommande.AppendLine(" (Compte_Id, Compte_Cpt_Affect, Compte_Lib, Compte_Bloque, Appli_id) ")
        sqlCommande.AppendLine(" VALUES ")
        sqlCommande.AppendLine(" (" & CStr(-3) & ", '5117', 'Impayés', True, null);")

        ' INSERT ... SELECT adds one TSC_CompteEtab row per existing TSF_Etab row, pairing account
        ' -3 with each establishment. With no establishments it inserts nothing and still
        ' succeeds. Establishments created later are not covered by this statement. No column list
        ' is named, so the two selected values fill the table's columns by position.
        sqlCommande.AppendLine(" INSERT INTO TSC_CompteEtab (SELECT " & CStr(-3) & ", Etab_Id FROM TSF_Etab);")

        ' The payment method receives id -3 and points to account -3. The account row is inserted
        ' earlier in the same batch, so the reference names an account that already exists when
        ' this row is added.
        sqlCommande.AppendLine("INSERT INTO TSC_MoyPaiement ")
        sqlCommande.AppendLine(" (MoyPaiement_Id, MoyPaiement_Lib, MoyPaiement_Abreviation, Compte_Id ) ")
        sqlCommande.AppendLine(" VALUES ")
        sqlCommande.AppendLine(" (" & CStr(-3) & ", 'Impayés', 'Impay', " & CStr(-3) & ");")

        ' All three inserts go through one ExecuteInsert call, so from this method's point of view
        ' they succeed or fail together.
        If Not Variables.BDD.ExecuteInsert(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Création de la table impayés"

        ' Holds one row per unpaid item, identified by impaye_id and tied to a journal piece
        ' number. impaye_acquitte is the only nullable column, so a null there is what separates
        ' an open item from a settled one.
        sqlCommande.AppendLine("CREATE TABLE tsc_impaye")
        sqlCommande.AppendLine("(")
        sqlCommande.AppendLine("  impaye_id numeric NOT NULL, ")
        sqlCommande.AppendLine("  journal_piece integer NOT NULL, ")
        sqlCommande.AppendLine("  impaye_date_heure timestamp without time zone NOT NULL, ")
        sqlCommande.AppendLine("  impaye_acquitte timestamp without time zone, ")
        sqlCommande.AppendLine("  CONSTRAINT pk_tsc_impaye PRIMARY KEY (impaye_id) ")
        sqlCommande.AppendLine(")")
        sqlCommande.AppendLine("WITH OIDS;")
        sqlCommande.AppendLine("ALTER TABLE tsc_impaye OWNER TO postgres;")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsc_impaye.impaye_id IS 'Identifiant de l impayé';")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsc_impaye.journal_piece IS 'Numéro de la pièce ayant généré cet impayé';")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsc_impaye.impaye_date_heure IS 'Date du passage en impayé';")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsc_impaye.impaye_acquitte IS 'Date à laquelle cet impayé a été acquitté (annulé ou représenté)';")

        ' journal_piece has no uniqueness constraint, so several unpaid rows may share a piece.
        ' The btree index serves lookups of all rows for a given piece without a full table scan.
        sqlCommande.AppendLine("CREATE INDEX tsc_impaye_idx_piece ON tsc_impaye USING btree (journal_piece);")

        If Not Variables.BDD.ExecuteUpdate(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Création de la table int_comptesynchro"

        ' Each row names an establishment and, optionally, an account and an appli. All three
        ' foreign keys cascade on update and on delete: removing an appli, account or
        ' establishment removes its synchronisation rows, and changing one of their ids updates
        ' those rows. compte_id and appli_id accept null, and with MATCH SIMPLE a null column
        ' skips that key's check.
        sqlCommande.AppendLine("CREATE TABLE int_comptesynchro")
        sqlCommande.AppendLine("(")
        sqlCommande.AppendLine("comptesynchro_id numeric NOT NULL,")
        sqlCommande.AppendLine("compte_id numeric,")
        sqlCommande.AppendLine("appli_id numeric,")
        sqlCommande.AppendLine("etab_id numeric NOT NULL,")
        sqlCommande.AppendLine("comptesynchro_lib character varying(30),")
        sqlCommande.AppendLine("CONSTRAINT int_compte_pkey PRIMARY KEY (comptesynchro_id),")
        sqlCommande.AppendLine("CONSTRAINT incompteappliid_tsfappliid FOREIGN KEY (appli_id)")
        sqlCommande.AppendLine("REFERENCES tsf_appli (appli_id) MATCH SIMPLE")
        sqlCommande.AppendLine("ON UPDATE CASCADE ON DELETE CASCADE,")
        sqlCommande.AppendLine("CONSTRAINT intcompteid_tsccompteid FOREIGN KEY (compte_id)")
        sqlCommande.AppendLine("REFERENCES tsc_compte (compte_id) MATCH SIMPLE")
        sqlCommande.AppendLine("ON UPDATE CASCADE ON DELETE CASCADE,")
        sqlCommande.AppendLine("CONSTRAINT incompteetabid_tsfetabetabid FOREIGN KEY (etab_id)")
        sqlCommande.AppendLine("REFERENCES tsf_etab (etab_id) MATCH SIMPLE")
        sqlCommande.AppendLine("ON UPDATE CASCADE ON DELETE CASCADE")
        sqlCommande.AppendLine(")")
        sqlCommande.AppendLine("WITHOUT OIDS;")
        sqlCommande.AppendLine("ALTER TABLE int_comptesynchro OWNER TO postgres;")
        sqlCommande.AppendLine("COMMENT ON TABLE int_comptesynchro IS 'Comptes et applications à synchroniser pour le paiement internet';")
        sqlCommande.AppendLine("COMMENT ON COLUMN int_comptesynchro.comptesynchro_lib IS 'Libellé qui sera affiché sur internet';")

        If Not Variables.BDD.ExecuteUpdate(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

        ' ConfigDefaut__INT_CompteSynchro runs only after the batch that creates int_comptesynchro
        ' has succeeded. Its Boolean result ends the upgrade in the same way a failed SQL batch
        ' does.
        If Not BaguetteMagique.ConfigDefaut__INT_CompteSynchro() Then Return False

#End Region

#Region "Création de la table elretra_baremeperiode"

        ' Per-period copy of a tranche's ceilings, one row per bareme and period;
        ' getidtranchebaremelaplusbasse reads it when _bELRETRA is true.
        sqlCommande.AppendLine("CREATE TABLE elretra_baremeperiode")
        sqlCommande.AppendLine("(")
        sqlCommande.AppendLine("   bareme_id numeric NOT NULL, ")
        sqlCommande.AppendLine("   periode_id numeric NOT NULL, ")
        ' All six ceilings are NOT NULL. The seeding INSERT further down therefore fails, and the
        ' whole upgrade returns False, if any TSC_Bareme row used by ELRETRA_SubventionVarTranche
        ' has a null ceiling.
        sqlCommande.AppendLine("   bareme_plafond_1_enfant int4 NOT NULL, ")
        sqlCommande.AppendLine("   bareme_plafond_2_enfants int4 NOT NULL, ")
        sqlCommande.AppendLine("   bareme_plafond_3_enfants int4 NOT NULL, ")
        sqlCommande.AppendLine("   bareme_plafond_4_enfants int4 NOT NULL, ")
        sqlCommande.AppendLine("   bareme_plafond_5_enfants int4 NOT NULL, ")
        sqlCommande.AppendLine("   bareme_plafond_enfant_supplementaire int4 NOT NULL, ")
        ' The composite key allows exactly one set of ceilings per bareme and period, and
        ' PostgreSQL rejects a second row for the same pair.
        sqlCommande.AppendLine("   CONSTRAINT pk_elretra_baremeperiode PRIMARY KEY (bareme_id, periode_id) ")
        sqlCommande.AppendLine(") WITHOUT OIDS;")
        sqlCommande.AppendLine("ALTER TABLE elretra_baremeperiode OWNER TO postgres;")
        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_baremeperiode.bareme_id IS 'Identifiant du bareme';")
        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_baremeperiode.periode_id IS 'Identifiant de la periode';")

        ' The foreign keys are added after CREATE TABLE in the same batch. Both cascade, so
        ' deleting a bareme or a period removes its per-period ceilings, and a change of either id
        ' is carried into this table.
        sqlCommande.AppendLine("ALTER TABLE elretra_baremeperiode ADD CONSTRAINT fk_elretra_baremeperiode__tsc_bareme FOREIGN KEY (bareme_id) REFERENCES tsc_bareme (bareme_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;")
        sqlCommande.AppendLine("ALTER TABLE elretra_baremeperiode ADD CONSTRAINT fk_elretra_baremeperiode__tsc_periode FOREIGN KEY (periode_id) REFERENCES tsc_periode (periode_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Création de la fonction deletetablesdistantes"

        ' Empties every listed table in a single TRUNCATE. Without CASCADE, PostgreSQL refuses
        ' to truncate a table that is referenced by a foreign key from a table outside the
        ' list. Any table that references a listed table must therefore be listed as well;
        ' INT_CompteSynchro and ELRETRA_BaremePeriode, created in this upgrade, are in the list
        ' for that reason.
        sqlCommande.AppendLine("CREATE OR REPLACE FUNCTION deletetablesdistantes() ")
        sqlCommande.AppendLine(" RETURNS void AS ")

        ' A plpgsql body is not checked against the catalog when the function is created, so the
        ' listed tables only have to exist when the function is called. TSC_Impaye,
        ' INT_CompteSynchro and ELRETRA_BaremePeriode are all created earlier in this upgrade, so
        ' they exist by the time the function can run.
        sqlCommande.AppendLine(" $BODY$BEGIN ")

        ' TRUNCATE is a single statement here, so either every listed table is emptied or none is.
        ' It fires no row-level ON DELETE triggers, and without RESTART IDENTITY it leaves any
        ' sequences unchanged.
        sqlCommande.AppendLine(" TRUNCATE ")
        sqlCommande.AppendLine("	ACC_Regroupement, ")
        sqlCommande.AppendLine("	ACC_RegroupementLecteur, ")
        sqlCommande.AppendLine("	ACC_Lecteur, ")
        sqlCommande.AppendLine("	ACC_GroupeLecteur, ")
        sqlCommande.AppendLine("	ACC_HoteLecteur, ")
        sqlCommande.AppendLine("	ACC_Passage, ")
        sqlCommande.AppendLine("	TSF_Preparation, ")
        sqlCommande.AppendLine("	TSF_DroitResto, ")
        sqlCommande.AppendLine("	TSF_DroitRestoGrille, ")
        sqlCommande.AppendLine("	TSF_HoteDroitResto, ")
        sqlCommande.AppendLine("	TSF_RegimeDroitResto, ")
        sqlCommande.AppendLine("	TSF_Groupe, ")
        sqlCommande.AppendLine("	TSF_GroupeHote, ")
        sqlCommande.AppendLine("	TSF_HoteProfil, ")
        sqlCommande.AppendLine("	TSF_Opposition, ")
        sqlCommande.AppendLine("	TSF_Quota, ")
        sqlCommande.AppendLine("	TSC_HoteCompteSolde, ")
        sqlCommande.AppendLine("	INT_CreationCompte, ")
        sqlCommande.AppendLine("	WEB_SelfPassage, ")
        sqlCommande.AppendLine("	WEB_VisionConfig, ")
        sqlCommande.AppendLine("	WEB_SelfConfig, ")
        sqlCommande.AppendLine("	WEB_UserFiltres, ")
        sqlCommande.AppendLine("	TSC_HoteSepa, ")
        sqlCommande.AppendLine("	INT_HoteEspaceNum, ")
        sqlCommande.AppendLine("	TSF_Hote, ")
        sqlCommande.AppendLine("	AID_HoteAide, ")
        sqlCommande.AppendLine("	BAI_FraisRetenus, ")
        sqlCommande.AppendLine("	BAI_HoteBail, ")
        sqlCommande.AppendLine("	TSF_CarteRemplace, ")
        sqlCommande.AppendLine("	CFT_Interdit, ")
        sqlCommande.AppendLine("	ELRETRA_Creance, ")
        sqlCommande.AppendLine("	ELRETRA_SousCreance, ")
        sqlCommande.AppendLine("	ELRETRA_Ro, ")
        sqlCommande.AppendLine("	ELRETRA_BourseAttrib, ")
        sqlCommande.AppendLine("	ELRETRA_ConstatCreance, ")
        sqlCommande.AppendLine("	ELRETRA_Rappel, ")
        sqlCommande.AppendLine("	ELRETRA_RmFixe, ")
        sqlCommande.AppendLine("	ELRETRA_RmVar, ")
        sqlCommande.AppendLine("	GCL_HoteTypeHote, ")
        sqlCommande.AppendLine("	GCL_Pret, ")
        sqlCommande.AppendLine("	TSF_Document, ")
        sqlCommande.AppendLine("	TSF_Message, ")
        sqlCommande.AppendLine("	TSF_PlanningPresence, ")
        sqlCommande.AppendLine("	TSC_Impaye, ")
        sqlCommande.AppendLine("	TSC_Journal, ")
        sqlCommande.AppendLine("	CFT_Conso, ")
        sqlCommande.AppendLine("	ART_Conso, ")
        sqlCommande.AppendLine("	TSC_JournalEncaiss, ")
        sqlCommande.AppendLine("	TSC_JournalCreance, ")
        sqlCommande.AppendLine("	TSC_JournalPhotocopie, ")
        sqlCommande.AppendLine("	TSC_JournalPrecontrol, ")
        sqlCommande.AppendLine("	TSC_JournalReservation, ")
        sqlCommande.AppendLine("	RSV_Passage, ")
        sqlCommande.AppendLine("	RTD_Presence, ")
        sqlCommande.AppendLine("	RTD_RetardMotif, ")
        sqlCommande.AppendLine("	RTD_Retard, ")
        sqlCommande.AppendLine("	SND_SondageHote, ")
        sqlCommande.AppendLine("	ELRETRA_SubventionAttrib, ")
        sqlCommande.AppendLine("	TSC_Caution, ")
        sqlCommande.AppendLine("	TSC_DiskTG, ")
        sqlCommande.AppendLine("	TSC_Facture, ")
        sqlCommande.AppendLine("	TSC_DetailFacture, ")
        sqlCommande.AppendLine("	TSC_HoteRib, ")
        sqlCommande.AppendLine("	TSC_HoteCompte, ")
        sqlCommande.AppendLine("	TSC_HoteMajoration, ")
        sqlCommande.AppendLine("	TSC_HoteTarif, ")
        sqlCommande.AppendLine("	TSC_JournalResto, ")
        sqlCommande.AppendLine("	TSF_Automatic, ")
        sqlCommande.AppendLine("	TSF_EventFiche, ")
        sqlCommande.AppendLine("	TSF_HotePrioritaireOccas, ")
        sqlCommande.AppendLine("	TSF_HoteMemo, ")
        sqlCommande.AppendLine("	VOY_HoteVoyage, ")
        sqlCommande.AppendLine("	KSK_Encaiss, ")
        sqlCommande.AppendLine("	KSK_JetVendu, ")
        sqlCommande.AppendLine("	KSK_Prelev, ")
        sqlCommande.AppendLine("	TSF_HoteInfos, ")
        sqlCommande.AppendLine("	RTD_Grille, ")
        sqlCommande.AppendLine("	TSF_Division, ")
        sqlCommande.AppendLine("	RTD_Config, ")
        sqlCommande.AppendLine("	TSC_Tva, ")
        sqlCommande.AppendLine("	BAI_ArticleFacture, ")
        sqlCommande.AppendLine("	TSC_Tarif, ")
        sqlCommande.AppendLine("	TSF_Jet, ")
        sqlCommande.AppendLine("	TSC_Prix, ")
        sqlCommande.AppendLine("	CFT_Article, ")
        sqlCommande.AppendLine("	CFT_ArticleEcran, ")
        sqlCommande.AppendLine("	CAN_Config, ")
        sqlCommande.AppendLine("	ART_Article, ")
        sqlCommande.AppendLine("	TSF_HistoDivision,")
        sqlCommande.AppendLine("	TSF_HistoTarif,")
        sqlCommande.AppendLine("	TSF_EtabInfos, ")
        sqlCommande.AppendLine("	INT_EtabEspaceNum, ")
        sqlCommande.AppendLine("	INT_CompteSynchro, ")
        sqlCommande.AppendLine("	TSF_Etab, ")
        sqlCommande.AppendLine("	TSF_JetDistrib, ")
        sqlCommande.AppendLine("	TSC_Be, ")
        sqlCommande.AppendLine("	TSC_BFM, ")
        sqlCommande.AppendLine("	CFT_Config, ")
        sqlCommande.AppendLine("	ELRETRA_Cloture, ")
        sqlCommande.AppendLine("	ELRETRA_Constat, ")
        sqlCommande.AppendLine("	ELRETRA_ConstatEnCours, ")
        sqlCommande.AppendLine("	ELRETRA_Forfait, ")
        sqlCommande.AppendLine("	TSC_CptAffect, ")
        sqlCommande.AppendLine("	TSC_Fqe, ")
        sqlCommande.AppendLine("	GCL_Batiment, ")
        sqlCommande.AppendLine("	GCL_Porte, ")
        sqlCommande.AppendLine("	BAI_Bail, ")
        sqlCommande.AppendLine("	GCL_Open, ")
        sqlCommande.AppendLine("	RSV_Config, ")
        sqlCommande.AppendLine("	ELRETRA_StatElretraForfait, ")
        sqlCommande.AppendLine("	TSC_CompteEtab, ")
        sqlCommande.AppendLine("	TSC_EtabCompta, ")
        sqlCommande.AppendLine("	TSC_EtabRib, ")
        sqlCommande.AppendLine("	TSC_EtabTeneurCompte, ")
        sqlCommande.AppendLine("	TSF_EtabConfig, ")
        sqlCommande.AppendLine("	ZZZ_CodageCarte, ")
        sqlCommande.AppendLine("	TSF_ExploitSelf, ")
        sqlCommande.AppendLine("	TSC_AnneeCivile, ")
        sqlCommande.AppendLine("	ELRETRA_SubventionVarTranche_Regime, ")
        sqlCommande.AppendLine("	ELRETRA_SubventionVarTranche, ")
        sqlCommande.AppendLine("	ELRETRA_BaremePeriode, ")
        sqlCommande.AppendLine("	TSC_Periode, ")
        sqlCommande.AppendLine("	ELRETRA_BoursePeriode, ")
        sqlCommande.AppendLine("	ELRETRA_SaisieMultipleHisto, ")
        sqlCommande.AppendLine("	ELRETRA_SubventionPeriode, ")
        sqlCommande.AppendLine("	TSC_AnneeSco, ")
        sqlCommande.AppendLine("	TSF_Vacances, ")
        sqlCommande.AppendLine("	TSF_User, ")
        sqlCommande.AppendLine("	TSF_Note, ")
        sqlCommande.AppendLine("	TSF_UsersInGroupe, ")
        sqlCommande.AppendLine("	TSF_GroupeUser, ")
        sqlCommande.AppendLine("	TSF_DroitGroupe, ")
        sqlCommande.AppendLine("	TSF_Regime, ")
        sqlCommande.AppendLine("	TSF_Niveau, ")
        sqlCommande.AppendLine("	TSF_Appli, ")
        sqlCommande.AppendLine("	TSF_LimiteCouvert, ")
        sqlCommande.AppendLine("	RSV_Reserv, ")
        sqlCommande.AppendLine("	TSC_Compte, ")
        sqlCommande.AppendLine("	TSC_Bareme, ")
        sqlCommande.AppendLine("	AID_Source, ")
        sqlCommande.AppendLine("	AID_Aide, ")
        sqlCommande.AppendLine("	TSC_MoyPaiement, ")
        sqlCommande.AppendLine("	TSC_CompteValidation, ")
        sqlCommande.AppendLine("	ELRETRA_EtabConfig, ")
        sqlCommande.AppendLine("	ELRETRA_Source, ")
        sqlCommande.AppendLine("	ELRETRA_Subvention, ")
        sqlCommande.AppendLine("	ELRETRA_TypeAvance, ")
        sqlCommande.AppendLine("	TSF_DroitResto, ")
        sqlCommande.AppendLine("	TSF_DroitRestoGrille, ")
        sqlCommande.AppendLine("	TSC_Majoration, ")
        sqlCommande.AppendLine("	ACC_GroupeLecteur, ")
        sqlCommande.AppendLine("	KSK_Monnayeur, ")
        sqlCommande.AppendLine("	KSK_MonnayeurCaisse, ")
        sqlCommande.AppendLine("	TSF_Borne, ")
        sqlCommande.AppendLine("	KSK_Fonction, ")
        sqlCommande.AppendLine("	ZZZ_ServeurValeur, ")
        sqlCommande.AppendLine("	ZZZ_ServeurId, ")
        sqlCommande.AppendLine("	ZZZ_Passerelle, ")
        sqlCommande.AppendLine("	ZZZ_Parametre, ")
        sqlCommande.AppendLine("	ZZZ_Config, ")
        sqlCommande.AppendLine("	ZZZ_ConfigOmtLvs, ")
        sqlCommande.AppendLine("	ZZZ_ConfigCharlemagne, ")
        sqlCommande.AppendLine("	ZZZ_Sepa, ")
        sqlCommande.AppendLine("	ZZZ_CarteSpecial; ")
        sqlCommande.AppendLine(" RETURN; ")
        sqlCommande.AppendLine(" END;$BODY$ ")
        sqlCommande.AppendLine(" LANGUAGE 'plpgsql' VOLATILE; ")
        sqlCommande.AppendLine(" ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; ")

        ' CREATE OR REPLACE overwrites any existing deletetablesdistantes that has the same empty
        ' argument list. The table list given here replaces the previous one entirely rather than
        ' adding to it.
        If Not Variables.BDD.ExecuteUpdate(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "ELRETRA_ROMotif - ajout de la colonne Actif"

        ' The column is added without a default, so existing rows are null at first. They are then
        ' set to true, the default is set for future inserts, and only after that is NOT NULL
        ' applied, because SET NOT NULL fails while any row still holds null. Skipping the UPDATE,
        ' or applying NOT NULL before it, would make this batch fail on a non-empty table.
        sqlCommande.AppendLine("ALTER TABLE elretra_romotif ADD COLUMN romotif_actif boolean;")
        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_romotif.romotif_actif IS 'Booléen indiquant si on doit proposer ce motif dans la liste des motifs sélectionnables.';")
        sqlCommande.AppendLine("UPDATE ELRETRA_ROMotif SET ROMotif_Actif = True;")
        sqlCommande.AppendLine("ALTER TABLE elretra_romotif ALTER COLUMN romotif_actif SET DEFAULT true;")
        sqlCommande.AppendLine("ALTER TABLE elretra_romotif ALTER COLUMN romotif_actif SET NOT NULL;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "TSF_EventFiche - Ajout periode_id"

        ' periode_id stays nullable, so events unrelated to a period keep null. The cascading key
        ' deletes a period's events together with the period. The index serves the lookups that
        ' key makes here when a tsc_periode row is deleted or its id changes.
        sqlCommande.AppendLine("ALTER TABLE tsf_eventfiche ADD COLUMN periode_id numeric;")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsf_eventfiche.periode_id IS 'Période Droits Constatés concernée par cet événement';")
        sqlCommande.AppendLine("ALTER TABLE tsf_eventfiche ADD CONSTRAINT fk_tsf_eventfiche__tsc_periode FOREIGN KEY (periode_id) ")
        sqlCommande.AppendLine("    REFERENCES tsc_periode (periode_id) ON UPDATE CASCADE ON DELETE CASCADE;")
        sqlCommande.AppendLine("CREATE INDEX fki_tsf_eventfiche__tsc_periode ON tsf_eventfiche(periode_id);")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "TSC_EtabRib - Ajout Horsdft de maniere a changer le fichier XML SEPA"

        ' Unlike the columns above, the default is given in ADD COLUMN itself, which fills
        ' existing rows with false immediately. The UPDATE then sets the same value explicitly
        ' before NOT NULL is applied. Append adds no line break, so these statements are kept
        ' apart only by their semicolons.
        sqlCommande.Append("ALTER TABLE tsc_etabrib ADD COLUMN etabrib_horsdft bool DEFAULT false;")
        sqlCommande.Append("UPDATE tsc_etabrib SET etabrib_horsdft = false;")
        sqlCommande.Append("ALTER TABLE tsc_etabrib ALTER COLUMN etabrib_horsdft SET NOT NULL;")
        sqlCommande.Append("COMMENT ON COLUMN tsc_etabrib.etabrib_horsdft IS 'Indique si le client est hors dft de maniere a changer le fichier XML SEPA';")

        If Not Variables.BDD.ExecuteUpdate(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "TSC_EtabPayeur"

        ' Same order as for elretra_romotif: a nullable column, every existing row set to true, a
        ' default of true for new rows, then NOT NULL. Existing banks therefore stay active after
        ' the upgrade until someone changes the flag.
        sqlCommande.AppendLine("ALTER TABLE tsc_etabpayeur ADD COLUMN etabpayeur_actif boolean;")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsc_etabpayeur.etabpayeur_actif IS 'Booléen indiquant si on doit proposer cette banque dans la liste lors d un encaissement.';")
        sqlCommande.AppendLine("UPDATE TSC_EtabPayeur SET EtabPayeur_Actif = True;")
        sqlCommande.AppendLine("ALTER TABLE tsc_etabpayeur ALTER COLUMN etabpayeur_actif SET DEFAULT true;")
        sqlCommande.AppendLine("ALTER TABLE tsc_etabpayeur ALTER COLUMN etabpayeur_actif SET NOT NULL;")

        If Not Variables.BDD.ExecuteUpdate(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "TSC_LieuCompens"

        ' Same four steps as for the banks above, applied to the clearing places. Every existing
        ' place starts out active, and new rows default to active.
        sqlCommande.AppendLine("ALTER TABLE tsc_lieucompens ADD COLUMN lieucompens_actif boolean;")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsc_lieucompens.lieucompens_actif IS 'Booléen indiquant si on doit proposer ce lieu de compensation dans la liste lors d un encaissement.';")
        sqlCommande.AppendLine("UPDATE TSC_LieuCompens SET LieuCompens_Actif = True;")
        sqlCommande.AppendLine("ALTER TABLE tsc_lieucompens ALTER COLUMN lieucompens_actif SET DEFAULT true;")
        sqlCommande.AppendLine("ALTER TABLE tsc_lieucompens ALTER COLUMN lieucompens_actif SET NOT NULL;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "TSF_CarteRemplace - ajout de la colonne Imprimee"

        ' Existing replacement rows are set to false before NOT NULL is applied, so replacements
        ' made before the upgrade count as not printed. SET STORAGE PLAIN only sets how the value
        ' is stored and does not change any value.
        sqlCommande.AppendLine("ALTER TABLE tsf_carteremplace ADD COLUMN carteremplace_imprimee boolean;")
        sqlCommande.AppendLine("ALTER TABLE tsf_carteremplace ALTER COLUMN carteremplace_imprimee SET STORAGE PLAIN;")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsf_carteremplace.carteremplace_imprimee IS 'Ticket de remplacement imprimé';")
        sqlCommande.AppendLine("UPDATE tsf_carteremplace SET carteremplace_imprimee = false;")
        sqlCommande.AppendLine("ALTER TABLE tsf_carteremplace ALTER COLUMN carteremplace_imprimee SET DEFAULT false;")
        sqlCommande.AppendLine("ALTER TABLE tsf_carteremplace ALTER COLUMN carteremplace_imprimee SET NOT NULL;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Infos foyer pris pour vrai"

        ' The same flag is added to tsf_hoteinfos and to elretra_creance in one batch, with
        ' identical steps. The default in ADD COLUMN already fills existing rows, and the UPDATE
        ' repeats that before NOT NULL is applied. The tsf_hoteinfos column also appears near the
        ' end of the TSF_HoteInfos column list in importtables3 below.
        sqlCommande.AppendLine("ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_infos_foyer_forcees bool DEFAULT false;")
        sqlCommande.AppendLine("UPDATE tsf_hoteinfos SET hoteinfos_infos_foyer_forcees = false;")
        sqlCommande.AppendLine("ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_infos_foyer_forcees SET NOT NULL;")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_infos_foyer_forcees IS 'Indique si les infose du foyer ont ete forcees';")

        sqlCommande.AppendLine("ALTER TABLE elretra_creance ADD COLUMN creance_infos_foyer_forcees bool DEFAULT false;")
        sqlCommande.AppendLine("UPDATE elretra_creance SET creance_infos_foyer_forcees = false;")
        sqlCommande.AppendLine("ALTER TABLE elretra_creance ALTER COLUMN creance_infos_foyer_forcees SET NOT NULL;")
        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_creance.creance_infos_foyer_forcees IS 'Indique si les infose du foyer ont ete forcees';")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Région - Identifiant collectivité"

        ' varchar(15) with a default and no NOT NULL. The UPDATE below fills existing rows,
        ' because SET DEFAULT alone does not touch them, while a later insert that passes null
        ' explicitly is still accepted. SET STORAGE MAIN lets values be compressed while keeping
        ' them inline where possible.
        sqlCommande.AppendLine("ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_idcollectivite character varying(15);")
        sqlCommande.AppendLine("ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_idcollectivite SET STORAGE MAIN;")
        sqlCommande.AppendLine("ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_idcollectivite SET DEFAULT ''::character varying;")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_idcollectivite IS 'Identifiant carte région ou autre collectivité';")

        sqlCommande.AppendLine("UPDATE tsf_hoteinfos SET hoteinfos_idcollectivite = '';")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Mise à jour de la fonction importtables3"

        ' Replaces importtables3 with a version whose column lists include the columns this
        ' upgrade adds. It copies tables from another database through dblink(Connect, query): the
        ' AS Table1(...) list types each remote row, and INSERT ... SELECT * places the values by
        ' position. Each list must therefore match both the remote result and the local table in
        ' count and order, and the remote database must already have the new columns.
        sqlCommande.AppendLine("CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)")
        sqlCommande.AppendLine(" RETURNS void AS")
        sqlCommande.AppendLine("$BODY$DECLARE")
        ' Arguments are read by position through ALIAS FOR. DateJour, DateDebut and DateFin are
        ' character varying, and their text is inserted into the remote queries rather than passed
        ' as typed values.
        sqlCommande.AppendLine(" Connect ALIAS FOR $1;")
        sqlCommande.AppendLine(" DateJour ALIAS FOR $2;")
        sqlCommande.AppendLine(" DateDebut ALIAS FOR $3;")
        sqlCommande.AppendLine(" DateFin ALIAS FOR $4;")
        sqlCommande.AppendLine(" AppliUsed ALIAS FOR $5;")
        sqlCommande.AppendLine(" CptAffectUsed ALIAS FOR $6;")
        sqlCommande.AppendLine(" AvecAide ALIAS FOR $7;")
        sqlCommande.AppendLine("BEGIN")
        sqlCommande.AppendLine(" -- Récupération des données de configuration hote + carte jetable")
        sqlCommande.AppendLine(" INSERT INTO RTD_Config")
        sqlCommande.AppendLine(" SELECT *")
        ' Configuration tables such as RTD_Config, RTD_RetardMotif, RTD_Grille and TSF_JetDistrib
        ' are copied whole, with no filter.
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_Config')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" config_id numeric,")
        sqlCommande.AppendLine(" config_message_prof varchar(100),")
        sqlCommande.AppendLine(" config_message_tut varchar(100),")
        sqlCommande.AppendLine(" config_message_sms varchar(120)")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO RTD_RetardMotif")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_RetardMotif')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" retardmotif_id numeric,")
        sqlCommande.AppendLine(" retardmotif_code varchar(20),")
        sqlCommande.AppendLine(" retardmotif_lib varchar(50)")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO RTD_Grille")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_Grille')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" grille_id numeric,")
        sqlCommande.AppendLine(" grille_lun char(168),")
        sqlCommande.AppendLine(" grille_mar char(168),")
        sqlCommande.AppendLine(" grille_mer char(168),")
        sqlCommande.AppendLine(" grille_jeu char(168),")
        sqlCommande.AppendLine(" grille_ven char(168),")
        sqlCommande.AppendLine(" grille_sam char(168),")
        sqlCommande.AppendLine(" grille_dim char(168),")
        sqlCommande.AppendLine(" grille_lib varchar(20)")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_JetDistrib")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" jetdistrib_id numeric,")
        sqlCommande.AppendLine(" jetdistrib_lib varchar(20),")
        sqlCommande.AppendLine(" etab_id numeric")
        sqlCommande.AppendLine(" );")
        ' Only jets that are neither burned nor purged are copied. A jet with either timestamp set
        ' stays behind, and the quota filter further down uses the same two tests.
        sqlCommande.AppendLine(" INSERT INTO TSF_Jet")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT * ")
        sqlCommande.AppendLine(" FROM TSF_Jet")
        sqlCommande.AppendLine(" WHERE (TSF_Jet.Jet_Brule IS Null")
        sqlCommande.AppendLine(" AND TSF_Jet.Jet_Purge IS Null)')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" jet_id numeric,")
        sqlCommande.AppendLine(" jetdistrib_id numeric,")
        sqlCommande.AppendLine(" jet_cj int8,")
        sqlCommande.AppendLine(" tarif_id numeric,")
        sqlCommande.AppendLine(" jet_active timestamp,")
        sqlCommande.AppendLine(" jet_brule timestamp,")
        sqlCommande.AppendLine(" jet_purge timestamp,")
        sqlCommande.AppendLine(" jet_utilisateur varchar(80),")
        sqlCommande.AppendLine(" jet_memo varchar(250),")
        sqlCommande.AppendLine(" tarif_mnt int4")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_Division")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT * ")
        sqlCommande.AppendLine(" FROM TSF_Division")
        ' Divisions flagged sortante are left out. A division whose flag is null is also left out,
        ' because the remote comparison with False is then not true.
        sqlCommande.AppendLine(" WHERE TSF_Division.Division_Sortante = False')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" division_id numeric,")
        sqlCommande.AppendLine(" etab_id numeric,")
        sqlCommande.AppendLine(" niveau_id numeric,")
        sqlCommande.AppendLine(" grille_id numeric,")
        sqlCommande.AppendLine(" division_divcod varchar(50),")
        sqlCommande.AppendLine(" division_lib varchar(20),")
        sqlCommande.AppendLine(" division_sortante bool")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_HoteInfos")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteInfos.*")
        sqlCommande.AppendLine(" FROM TSF_HoteInfos")
        ' get_importwhere is called on the local side with the table name and the selection
        ' arguments. The text it returns is placed into the remote query between WHERE and the
        ' closing quote, so the remote database evaluates whatever condition it produces.
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" hoteinfos_id numeric,")
        sqlCommande.AppendLine(" hoteinfos_tel_dom varchar(20),")
        sqlCommande.AppendLine(" hoteinfos_tel_bur varchar(20),")
        sqlCommande.AppendLine(" hoteinfos_erenom varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_erepre varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_ereadr1 varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_ereadr2 varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_erelcom varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_erecld char(6),")
        sqlCommande.AppendLine(" hoteinfos_elenoet char(5),")
        sqlCommande.AppendLine(" hoteinfos_ereno char(5),")
        sqlCommande.AppendLine(" hoteinfos_mail1 varchar(50),")
        sqlCommande.AppendLine(" hoteinfos_mail2 varchar(50),")
        sqlCommande.AppendLine(" hoteinfos_web varchar(50),")
        sqlCommande.AppendLine(" hoteinfos_identifiant varchar(15),")
        sqlCommande.AppendLine(" hoteinfos_annexe varchar(20),")
        sqlCommande.AppendLine(" hoteinfos_gsm varchar(14),")
        sqlCommande.AppendLine(" hoteinfos_gsm_tuteur varchar(15),")
        sqlCommande.AppendLine(" hoteinfos_corres_debut date,")
        sqlCommande.AppendLine(" hoteinfos_corres_fin date,")
        sqlCommande.AppendLine(" hoteinfos_redoublant bool,")
        sqlCommande.AppendLine(" hoteinfos_tag1 varchar(50),")
        sqlCommande.AppendLine(" hoteinfos_tag2 varchar(50),")
        sqlCommande.AppendLine(" hoteinfos_lastmodif date,")
        sqlCommande.AppendLine(" hoteinfos_bookmark1 bool,")
        sqlCommande.AppendLine(" hoteinfos_bookmark2 bool,")
        sqlCommande.AppendLine(" hoteinfos_bookmark3 bool,")
        sqlCommande.AppendLine(" hoteinfos_creation date,")
        sqlCommande.AppendLine(" hoteinfos_immatriculation varchar(25),")
        sqlCommande.AppendLine(" hoteinfos_tel_dom_bis varchar(20),")
        sqlCommande.AppendLine(" hoteinfos_tel_bur_bis varchar(20),")
        sqlCommande.AppendLine(" hoteinfos_erenom_bis varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_erepre_bis varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_ereadr1_bis varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_ereadr2_bis varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_erecld_bis char(6),")
        sqlCommande.AppendLine(" hoteinfos_erelcom_bis varchar(30),")
        sqlCommande.AppendLine(" hoteinfos_mail2_bis varchar(50),")
        sqlCommande.AppendLine(" hoteinfos_gsm_tuteur_bis varchar(15),")
        sqlCommande.AppendLine(" hoteinfos_ine char(11),")
        sqlCommande.AppendLine(" hoteinfos_numelv numeric,")
        sqlCommande.AppendLine(" hoteinfos_revenu_fiscal integer,")
        sqlCommande.AppendLine(" hoteinfos_nb_enfants_charge smallint,")
        ' The last two entries are the columns this upgrade adds to tsf_hoteinfos, in the order
        ' they are added. This keeps the positional insert lined up with the local table.
        sqlCommande.AppendLine(" hoteinfos_infos_foyer_forcees bool,")
        sqlCommande.AppendLine(" hoteinfos_idcollectivite varchar(15)")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_Hote")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Hote.*")
        sqlCommande.AppendLine(" FROM TSF_Hote")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" regime_id numeric,")
        sqlCommande.AppendLine(" division_id numeric,")
        sqlCommande.AppendLine(" etab_id numeric,")
        sqlCommande.AppendLine(" hoteinfos_id numeric,")
        sqlCommande.AppendLine(" hote_elecom int2,")
        sqlCommande.AppendLine(" hote_elenom varchar(25),")
        sqlCommande.AppendLine(" hote_elepre varchar(25),")
        sqlCommande.AppendLine(" hote_carte int4,")
        sqlCommande.AppendLine(" hote_carte2 varchar(20),")
        sqlCommande.AppendLine(" hote_mode int2,")
        sqlCommande.AppendLine(" hote_carte_pass bool,")
        sqlCommande.AppendLine(" hote_elesexe char(1),")
        sqlCommande.AppendLine(" hote_photo varchar(255),")
        sqlCommande.AppendLine(" hote_cas_particulier bool,")
        sqlCommande.AppendLine(" hote_naissance date,")
        sqlCommande.AppendLine(" hote_fiche_bloque bool,")
        sqlCommande.AppendLine(" hote_supprime bool,")
        sqlCommande.AppendLine(" hote_cache bool,")
        sqlCommande.AppendLine(" hote_carte_codee int4,")
        sqlCommande.AppendLine(" hote_date_sortie date,")
        sqlCommande.AppendLine(" hote_carte_expiration date,")
        sqlCommande.AppendLine(" hote_pwd varchar(10),")
        sqlCommande.AppendLine(" hote_carte3 varchar(20)")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_HoteMemo")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteMemo.*")
        sqlCommande.AppendLine(" FROM TSF_HoteMemo")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" hotememo_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" hotememo_memo1 text,")
        sqlCommande.AppendLine(" hotememo_memo2 text, ")
        sqlCommande.AppendLine(" hotememo_memo3 text ")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_Message")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Message.*")
        sqlCommande.AppendLine(" FROM TSF_Message")
        ' The doubled quotes inside the function's string literal give the remote query DateJour's
        ' text wrapped in single quotes. Messages whose display end is on or after that day, or
        ' that have no end, are copied.
        sqlCommande.AppendLine(" WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''")
        sqlCommande.AppendLine(" OR TSF_Message.Message_Aff_Fin IS Null)")
        sqlCommande.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" message_id numeric,")
        sqlCommande.AppendLine(" message_lib varchar(255),")
        sqlCommande.AppendLine(" message_aff_debut date,")
        sqlCommande.AppendLine(" message_aff_fin date,")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" message_date_lecture timestamp,")
        sqlCommande.AppendLine(" message_acquitte boolean")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_PlanningPresence")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* ")
        sqlCommande.AppendLine(" FROM TSF_PlanningPresence")
        ' Planning rows are limited to the inclusive range from DateDebut to DateFin, and the
        ' remote database converts the two quoted texts to dates for the comparison.
        sqlCommande.AppendLine(" WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''")
        sqlCommande.AppendLine(" AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')")
        sqlCommande.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" planningpresence_id numeric,")
        sqlCommande.AppendLine(" planningpresence_date date,")
        sqlCommande.AppendLine(" hote_id numeric")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_Groupe")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" groupe_id numeric,")
        sqlCommande.AppendLine(" groupe_lib varchar(20),")
        sqlCommande.AppendLine(" groupe_note varchar(50)")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_GroupeHote")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_GroupeHote.* ")
        sqlCommande.AppendLine(" FROM TSF_GroupeHote")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" groupe_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_HoteProfil")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteProfil.*")
        sqlCommande.AppendLine(" FROM TSF_HoteProfil")
        ' The inner join makes TSF_Hote columns available to the get_importwhere condition while
        ' only TSF_HoteProfil.* is selected. A profile whose hote does not exist remotely is not
        ' copied.
        sqlCommande.AppendLine(" INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" hoteprofil_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" groupe_id numeric,")
        sqlCommande.AppendLine(" hoteprofil_pass_max_passages int2,")
        sqlCommande.AppendLine(" hoteprofil_pass_self_valid date,")
        sqlCommande.AppendLine(" hoteprofil_pass_self_repas int2,")
        sqlCommande.AppendLine(" hoteprofil_pass_acces_valid date,")
        sqlCommande.AppendLine(" hoteprofil_reserve int2,")
        sqlCommande.AppendLine(" hoteprofil_self int2,")
        sqlCommande.AppendLine(" hoteprofil_general int2,")
        sqlCommande.AppendLine(" hoteprofil_acces int2,")
        sqlCommande.AppendLine(" hoteprofil_cafeteria int2,")
        sqlCommande.AppendLine(" hoteprofil_forfait_module int2,")
        sqlCommande.AppendLine(" config_id numeric,")
        sqlCommande.AppendLine(" hoteprofil_photocopie int2,")
        sqlCommande.AppendLine(" hoteprofil_photocopie_mntnegatif integer,")
        sqlCommande.AppendLine(" hoteprofil_photocopie_debut date,")
        sqlCommande.AppendLine(" hoteprofil_photocopie_fin date")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_Opposition")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Opposition.* ")
        sqlCommande.AppendLine(" FROM TSF_Opposition")
        ' Oppositions that have already ended before DateJour are skipped. Open-ended oppositions
        ' with a null end are kept, provided they pass the get_importwhere condition.
        sqlCommande.AppendLine(" WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)")
        sqlCommande.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" opposition_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" appli_id numeric,")
        sqlCommande.AppendLine(" groupe_id numeric,")
        sqlCommande.AppendLine(" opposition_debut date,")
        sqlCommande.AppendLine(" opposition_raison varchar(50),")
        sqlCommande.AppendLine(" opposition_usage int2,")
        sqlCommande.AppendLine(" opposition_borne int2,")
        sqlCommande.AppendLine(" opposition_fin date,")
        sqlCommande.AppendLine(" opposition_generer_par int2")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO RTD_Retard")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT RTD_Retard.*")
        sqlCommande.AppendLine(" FROM RTD_Retard")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'RTD_Retard', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1( ")
        sqlCommande.AppendLine("  retard_id numeric, ")
        sqlCommande.AppendLine("  hote_id numeric, ")
        sqlCommande.AppendLine("  retard_manuel bool, ")
        sqlCommande.AppendLine("  retard_sms bool, ")
        sqlCommande.AppendLine("  retard_date_heure timestamp, ")
        sqlCommande.AppendLine("  retard_acquitte timestamp, ")
        sqlCommande.AppendLine("  retard_lettre timestamp, ")
        sqlCommande.AppendLine("  retard_local bool, ")
        sqlCommande.AppendLine("  retard_num_serie numeric, ")
        sqlCommande.AppendLine("  retardmotif_code varchar(20),")
        sqlCommande.AppendLine("  retardmotif_lib varchar(50)")
        sqlCommande.AppendLine("); ")
        sqlCommande.AppendLine(" INSERT INTO TSF_Quota")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Quota.*")
        sqlCommande.AppendLine(" FROM TSF_Quota")
        sqlCommande.AppendLine(" LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id")
        ' A quota is copied when it has not ended before DateJour and it either belongs to a jet
        ' that is neither burned nor purged, or passes the get_importwhere condition. The LEFT
        ' JOIN keeps quotas without a jet, and those depend on the second branch alone.
        sqlCommande.AppendLine(" WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)")
        sqlCommande.AppendLine(" AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)")
        sqlCommande.AppendLine(" OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') ")
        sqlCommande.AppendLine(" ) ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" quota_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" appli_id numeric,")
        sqlCommande.AppendLine(" groupe_id numeric,")
        sqlCommande.AppendLine(" quota_qte int4,")
        sqlCommande.AppendLine(" quota_mnt int4,")
        sqlCommande.AppendLine(" quota_borne int2,")
        sqlCommande.AppendLine(" quota_usage int2,")
        sqlCommande.AppendLine(" quota_debut date,")
        sqlCommande.AppendLine(" quota_fin date,")
        sqlCommande.AppendLine(" jet_id numeric,")
        sqlCommande.AppendLine(" quota_frequence int2")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_Automatic")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Automatic.*")
        sqlCommande.AppendLine(" FROM TSF_Automatic")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" automatic_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" automatic_debut date,")
        sqlCommande.AppendLine(" automatic_raison varchar(50),")
        sqlCommande.AppendLine(" automatic_action int2,")
        sqlCommande.AppendLine(" automatic_borne int2")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_HotePrioritaireOccas")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*")
        sqlCommande.AppendLine(" FROM TSF_HotePrioritaireOccas")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" hoteprioritaireoccas_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" hoteprioritaireoccas_usage int2,")
        sqlCommande.AppendLine(" hoteprioritaireoccas_date date")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSC_HoteCompte")
        sqlCommande.AppendLine(" SELECT *")
        ' Rebuilds one opening balance per hote and account on the remote side. The inner UNION
        ' combines the latest period-less snapshot of each balance with the sum of journal
        ' movements that are not yet in a bfm and not tied to a creance, up to the end of
        ' DateJour. The outer GROUP BY adds the two parts. Example: a latest snapshot of 500 with
        ' journal credits of 200 and debits of 50 gives 500 + 150 = 650, dated DateJour, with a
        ' null Periode_Id.
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id ")
        sqlCommande.AppendLine(" FROM ( ")
        sqlCommande.AppendLine(" ")
        sqlCommande.AppendLine(" SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date ")
        sqlCommande.AppendLine(" FROM TSC_HoteCompte ")
        sqlCommande.AppendLine(" WHERE TSC_HoteCompte.Periode_Id Is Null  ")
        ' The correlated MAX keeps, for each hote and account, only the snapshot with the latest
        ' date. Older snapshots of the same balance are ignored.
        sqlCommande.AppendLine(" AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) ")
        sqlCommande.AppendLine(" AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' ")
        sqlCommande.AppendLine(" ")
        sqlCommande.AppendLine(" UNION ")
        sqlCommande.AppendLine(" ")
        ' COALESCE turns a missing credit or debit into 0, so a row with only a debit of 50
        ' contributes -50 instead of making the sum null.
        sqlCommande.AppendLine(" SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date ")
        sqlCommande.AppendLine(" FROM TSC_Journal ")
        sqlCommande.AppendLine(" LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id ")
        sqlCommande.AppendLine(" WHERE Bfm_Id IS Null ")
        sqlCommande.AppendLine(" AND JournalCreance_Id IS Null ")
        sqlCommande.AppendLine(" AND Hote_Id IS NOT Null ")
        ' The upper bound is built by appending ' 23:59:59' to the date and casting the result to
        ' a timestamp, so actions recorded during DateJour up to that second are included.
        sqlCommande.AppendLine(" AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp ")
        sqlCommande.AppendLine(" AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   ")
        sqlCommande.AppendLine(" GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id ")
        sqlCommande.AppendLine(" ")
        sqlCommande.AppendLine(" ORDER BY Hote_Id, Compte_Id, HoteCompte_Date ")
        sqlCommande.AppendLine(" ")
        sqlCommande.AppendLine(" ) AS HoteCompteEpure ")
        sqlCommande.AppendLine(" ")
        sqlCommande.AppendLine(" GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')")
        sqlCommande.AppendLine(" ")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" compte_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric,")
        sqlCommande.AppendLine(" hotecompte_solde int8,")
        sqlCommande.AppendLine(" hotecompte_date date,")
        sqlCommande.AppendLine(" periode_id numeric")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSC_HoteTarif")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSC_HoteTarif.*")
        sqlCommande.AppendLine(" FROM TSC_HoteTarif")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" tarif_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSC_HoteMajoration")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*")
        sqlCommande.AppendLine(" FROM TSC_HoteMajoration")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" majoration_id numeric,")
        sqlCommande.AppendLine(" hote_id numeric")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" INSERT INTO TSF_CarteRemplace")
        sqlCommande.AppendLine(" SELECT *")
        sqlCommande.AppendLine(" FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*")
        sqlCommande.AppendLine(" FROM TSF_CarteRemplace")
        sqlCommande.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine(" AS Table1(")
        sqlCommande.AppendLine(" carteremplace_id numeric, ")
        sqlCommande.AppendLine(" hote_id numeric, ")
        sqlCommande.AppendLine(" carteremplace_carte int4, ")
        sqlCommande.AppendLine(" carteremplace_datedistrib timestamp, ")
        sqlCommande.AppendLine(" carteremplace_datedebut date, ")
        sqlCommande.AppendLine(" carteremplace_datefin date, ")
        sqlCommande.AppendLine(" carteremplace_emploi int2, ")
        sqlCommande.AppendLine(" carteremplace_anomalie int4, ")
        sqlCommande.AppendLine(" carteremplace_remarque varchar(50),")
        sqlCommande.AppendLine(" carteremplace_utiliseappli smallint, ")
        ' carteremplace_imprimee closes the list because this upgrade adds it as the last column
        ' of tsf_carteremplace. A remote database without that column makes dblink reject the
        ' column definition list.
        sqlCommande.AppendLine(" carteremplace_imprimee boolean ")
        sqlCommande.AppendLine(" );")
        sqlCommande.AppendLine(" RETURN;")
        sqlCommande.AppendLine(" END;$BODY$")
        sqlCommande.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        sqlCommande.AppendLine(" ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;")

        ' The function is created in its own batch. Because plpgsql bodies are checked only when
        ' they run, a mismatch in these column lists shows up at import time, not here.
        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

        ' Trims leading and trailing spaces from every hote's last name and first name. Null names
        ' stay null.
        sqlCommande.Append("UPDATE TSF_Hote")
        sqlCommande.Append(" SET Hote_Elenom = TRIM(Hote_Elenom), ")
        sqlCommande.Append("     Hote_Elepre = TRIM(Hote_Elepre); ")

        If Not Variables.BDD.ExecuteUpdate(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Modif de la vue HoteExport"

        'Drop de la vue HoteExport
        sqlCommande.AppendLine("DROP VIEW HoteExport;")
        ' etabinfos_mail is widened to varchar(80) between dropping and recreating hoteexport,
        ' because PostgreSQL refuses to change the type of a column that a view uses. The DROP
        ' above has no IF EXISTS, so this batch needs the view to exist.
        sqlCommande.AppendLine("ALTER TABLE tsf_etabinfos ALTER COLUMN etabinfos_mail TYPE character varying(80);")

        ' The view is rebuilt with one row per hote. Every lookup is a LEFT JOIN, so a hote
        ' without a profile, infos, regime, division, establishment or RIB still appears, with
        ' nulls in those columns. Append joins pieces without line breaks, so each piece starts
        ' with a space or follows a comma to keep tokens apart.
        sqlCommande.Append("CREATE OR REPLACE VIEW hoteexport AS ")
        sqlCommande.Append(" SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom,")
        sqlCommande.Append(" tsf_hote.hote_elepre, tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_mode, ")
        sqlCommande.Append(" tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, ")
        sqlCommande.Append(" tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie,")
        sqlCommande.Append(" tsf_hote.hote_carte_expiration, tsf_hote.hote_pwd, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_ine, tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_identifiant, tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, tsf_hoteinfos.hoteinfos_corres_fin,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, tsf_hoteinfos.hoteinfos_lastmodif,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, tsf_hoteinfos.hoteinfos_bookmark3,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erenom_bis, tsf_hoteinfos.hoteinfos_erepre_bis,")
        sqlCommande.Append(" tsf_hoteinfos.hoteinfos_ereadr1_bis, tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis,")
        sqlCommande.AppendLine("tsf_hoteinfos.hoteinfos_erelcom_bis, tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis,")
        sqlCommande.Append(" tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.hoteprofil_reserve,")
        sqlCommande.Append(" tsf_hoteprofil.hoteprofil_acces, tsf_hoteprofil.hoteprofil_photocopie, ")
        ' Each solde_ column reads the hote's balance from tsc_hotecomptesolde for one account.
        ' That account is the tsc_cptaffect row of the hote's establishment whose application code
        ' follows from hote_elecom and whose account number begins with 4 (~~ is LIKE). For
        ' solde_self, a hote with hote_elecom 1 uses code 12. Any other hote_elecom gives a null
        ' code, no match, and a null balance.
        sqlCommande.AppendLine(" ( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sqlCommande.Append(" FROM tsc_hotecomptesolde")
        sqlCommande.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sqlCommande.Append(" FROM tsc_cptaffect")
        sqlCommande.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sqlCommande.Append(" WHERE tsc_cptaffect.cptaffect_application =")
        sqlCommande.Append(" CASE tsf_hote.hote_elecom")
        sqlCommande.Append(" WHEN 0 THEN 10")
        sqlCommande.Append(" WHEN 1 THEN 12")
        sqlCommande.Append(" WHEN 2 THEN 11")
        sqlCommande.Append(" ELSE NULL::integer")
        ' LIMIT 1 keeps the inner subquery to one account when several match. The outer scalar
        ' subquery, however, raises an error if it finds more than one tsc_hotecomptesolde row for
        ' that hote and account, so the view relies on there being at most one.
        sqlCommande.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sqlCommande.AppendLine(" LIMIT 1))) AS solde_self,")

        sqlCommande.Append("( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sqlCommande.Append(" FROM tsc_hotecomptesolde")
        sqlCommande.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sqlCommande.Append(" FROM tsc_cptaffect")
        sqlCommande.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sqlCommande.Append(" WHERE tsc_cptaffect.cptaffect_application =")
        sqlCommande.Append(" CASE tsf_hote.hote_elecom")
        ' solde_cafet repeats the lookup with its own codes, 20, 22 and 21 for hote_elecom 0, 1
        ' and 2. The photocopie, acces and article columns below follow the same shape with their
        ' own codes.
        sqlCommande.Append(" WHEN 0 THEN 20")
        sqlCommande.Append(" WHEN 1 THEN 22")
        sqlCommande.Append(" WHEN 2 THEN 21")
        sqlCommande.Append(" ELSE NULL::integer")
        sqlCommande.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sqlCommande.AppendLine(" LIMIT 1))) AS solde_cafet,")

        sqlCommande.Append("( SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sqlCommande.Append(" FROM tsc_hotecomptesolde")
        sqlCommande.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sqlCommande.Append(" FROM tsc_cptaffect")
        sqlCommande.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sqlCommande.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        sqlCommande.Append(" CASE tsf_hote.hote_elecom")
        sqlCommande.Append(" WHEN 0 THEN 30")
        sqlCommande.Append(" WHEN 1 THEN 32")
        sqlCommande.Append(" WHEN 2 THEN 31")
        sqlCommande.Append(" ELSE NULL::integer")
        sqlCommande.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sqlCommande.AppendLine(" LIMIT 1))) AS solde_photocopie,")

        sqlCommande.Append(" (SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sqlCommande.Append(" FROM tsc_hotecomptesolde")
        sqlCommande.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sqlCommande.Append(" FROM tsc_cptaffect")
        sqlCommande.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sqlCommande.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        sqlCommande.Append(" CASE tsf_hote.hote_elecom")
        sqlCommande.Append(" WHEN 0 THEN 50")
        sqlCommande.Append(" WHEN 1 THEN 52")
        sqlCommande.Append(" WHEN 2 THEN 51")
        sqlCommande.Append(" ELSE NULL::integer")
        sqlCommande.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sqlCommande.AppendLine(" LIMIT 1))) AS solde_acces,")

        sqlCommande.Append(" (SELECT tsc_hotecomptesolde.hotecomptesolde_solde")
        sqlCommande.Append(" FROM tsc_hotecomptesolde")
        sqlCommande.Append(" WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id")
        sqlCommande.Append(" FROM tsc_cptaffect")
        sqlCommande.Append(" JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id")
        sqlCommande.Append(" WHERE tsc_cptaffect.cptaffect_application = ")
        sqlCommande.Append(" CASE tsf_hote.hote_elecom")
        sqlCommande.Append(" WHEN 0 THEN 80")
        sqlCommande.Append(" WHEN 1 THEN 82")
        sqlCommande.Append(" WHEN 2 THEN 81")
        sqlCommande.Append(" ELSE NULL::integer")
        sqlCommande.Append(" END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id")
        sqlCommande.AppendLine(" LIMIT 1))) AS solde_article,")

        ' Each tarif_lib_ column builds 'number - label' from the hote's tarif in one appli (1, 3
        ' or 8). A tarif_num_tarif of 4 with the label Demi gives '4 - Demi'. A hote with no tarif
        ' in that appli gets null, and a hote with two tarifs there makes the scalar subquery
        ' raise an error.
        sqlCommande.Append(" ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        sqlCommande.AppendLine(" FROM tsc_tarif")
        sqlCommande.Append(" LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        sqlCommande.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self,")

        sqlCommande.Append("   ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        sqlCommande.AppendLine("      FROM tsc_tarif")
        sqlCommande.Append("          LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        sqlCommande.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet,")

        sqlCommande.Append("   ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text")
        sqlCommande.AppendLine("      FROM tsc_tarif")
        sqlCommande.Append("          LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id")
        sqlCommande.AppendLine("          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop,")

        sqlCommande.Append("  tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, ")
        sqlCommande.Append("  tsf_division.division_divcod, tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, ")
        sqlCommande.Append("  tsf_niveau.niveau_lib, tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, ")
        sqlCommande.Append("  tsf_etabinfos.etabinfos_id, tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, ")
        sqlCommande.Append("  tsf_etabinfos.etabinfos_ville, tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab,")
        sqlCommande.Append("  tsf_etabinfos.etabinfos_academie, tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone,")
        sqlCommande.Append("  tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction,")
        sqlCommande.Append("  tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, tsf_etabinfos.etabinfos_nom_direction,")
        sqlCommande.Append("  tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, tsf_etabinfos.etabinfos_code_pays,")
        sqlCommande.AppendLine("  tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur,")
        sqlCommande.AppendLine("  tsc_hoterib.hoterib_rib, tsc_hoterib.hoterib_iban, tsc_hoterib.hoterib_bic, tsc_hoterib.hoterib_titulaire, tsc_etabpayeur.etabpayeur_lib")
        sqlCommande.AppendLine(" FROM tsf_hote")
        sqlCommande.AppendLine("  LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id")
        sqlCommande.AppendLine("  LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id")
        ' Only RIBs flagged hoterib_rib_principal are joined, together with their paying bank. A
        ' hote with more than one principal RIB would appear once per such RIB.
        sqlCommande.AppendLine("  LEFT JOIN tsc_hoterib ON (tsc_hoterib.hote_id = tsf_hote.hote_id AND hoterib_rib_principal)")
        sqlCommande.AppendLine("  LEFT JOIN tsc_etabpayeur ON tsc_hoterib.etabpayeur_id = tsc_etabpayeur.etabpayeur_id;")

        sqlCommande.AppendLine(" ALTER TABLE hoteexport OWNER TO postgres;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Config - changement d'année scolaire"

        ' Existing configuration rows are set to 8 and new rows default to 8 before NOT NULL is
        ' applied. The column holds a month number, and no check constraint limits its range.
        sqlCommande.AppendLine("ALTER TABLE elretra_config ADD COLUMN config_moisdebutanneesco int2;")
        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_config.config_moisdebutanneesco IS 'Mois du changement d annee scolaire';")
        sqlCommande.AppendLine("UPDATE elretra_config SET config_moisdebutanneesco = 8;")
        sqlCommande.AppendLine("ALTER TABLE elretra_config ALTER COLUMN config_moisdebutanneesco SET DEFAULT 8;")
        sqlCommande.AppendLine("ALTER TABLE elretra_config ALTER COLUMN config_moisdebutanneesco SET NOT NULL;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Parametre UseRevenuFiscalAuLieuDeQF"

        ' An aggregate without GROUP BY always returns one row, even when TSC_Bareme is empty, so
        ' exactly one parameter row is inserted. Its value is 'True' when at least one bareme
        ' exists and 'False' otherwise, stored as text rather than as a boolean.
        sqlCommande.AppendLine("INSERT INTO ZZZ_Parametre ")
        sqlCommande.AppendLine("	(Parametre_Nom, Parametre_Valeur) ")
        sqlCommande.AppendLine("  SELECT 'UseRevenuFiscalAuLieuDeQF',")
        sqlCommande.AppendLine("    CASE WHEN COALESCE(Count(Bareme_Id),0) > 0 THEN 'True' ELSE 'False' END")
        sqlCommande.AppendLine("  FROM TSC_Bareme; ")

        If Not Variables.BDD.ExecuteInsert(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Fonction getLibTrancheBaremeLaPlusBasse"

        ' The text for this function, for getidtranchebaremelaplusbasse, for the bareme_lib
        ' column, for tsf_histobareme and for the trigger is only appended here. All of it runs as
        ' one ExecuteCommand batch after the trigger is defined. The function cross-joins every
        ' bareme with the hote's infos, keeps baremes whose ceiling for the hote's child count is
        ' at least the fiscal revenue, and takes the one with the smallest ceiling.
        sqlCommande.AppendLine("CREATE OR REPLACE FUNCTION getlibtranchebaremelaplusbasse(""Id hote"" numeric)")
        sqlCommande.AppendLine("  RETURNS character varying AS")
        sqlCommande.AppendLine("$BODY$DECLARE")
        sqlCommande.AppendLine(" sBaremeLib varchar := '';")
        sqlCommande.AppendLine(" Revenu integer;")
        sqlCommande.AppendLine(" NbEnfants integer;")
        sqlCommande.AppendLine(" _iHoteId ALIAS FOR $1;")
        sqlCommande.AppendLine(" BEGIN")
        sqlCommande.AppendLine(" -- Fonction qui renvoie le libelle de la tranche de bareme la plus basse ou Null si aucune pour l hote demande")
        ' Example: a hote with 2 children and a revenue of 15000, and 2-child ceilings of 12000,
        ' 18000 and 25000. 12000 is too low, 18000 and 25000 qualify, and the ascending order
        ' returns the label of the 18000 bareme. If no bareme qualifies, SELECT INTO sets
        ' sBaremeLib to null over its initial value, so the function returns null.
        sqlCommande.AppendLine(" SELECT Bareme_Lib INTO sBaremeLib")
        sqlCommande.AppendLine(" FROM TSC_Bareme, (TSF_HoteInfos INNER JOIN TSF_Hote USING (HoteInfos_Id))")
        sqlCommande.AppendLine(" WHERE Hote_Id = _iHoteId")
        sqlCommande.AppendLine("   AND HoteInfos_Revenu_Fiscal <=")
        ' With 0 children the ceiling is -10, so only a revenue of -10 or less matches. Beyond 5
        ' children, each extra child adds the supplementary ceiling: with 7 children, a 5-child
        ' ceiling of 30000 and a supplement of 4000 give 30000 + 4000 * 2 = 38000. A null child
        ' count or a null revenue makes the comparison null, so no bareme matches.
        sqlCommande.AppendLine("   (CASE HoteInfos_Nb_Enfants_Charge")
        sqlCommande.AppendLine("     WHEN 0 THEN -10")
        sqlCommande.AppendLine("     WHEN 1 THEN Bareme_Plafond_1_Enfant")
        sqlCommande.AppendLine("     WHEN 2 THEN Bareme_Plafond_2_Enfants")
        sqlCommande.AppendLine("     WHEN 3 THEN Bareme_Plafond_3_Enfants")
        sqlCommande.AppendLine("     WHEN 4 THEN Bareme_Plafond_4_Enfants")
        sqlCommande.AppendLine("     WHEN 5 THEN Bareme_Plafond_5_Enfants")
        sqlCommande.AppendLine("     ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (HoteInfos_Nb_Enfants_Charge - 5)")
        sqlCommande.AppendLine("    END)")
        ' ORDER BY repeats the same CASE so that the ordering uses the ceiling for this hote's own
        ' child count. When two baremes have equal ceilings, the database chooses between them.
        sqlCommande.AppendLine("  ORDER BY ")
        sqlCommande.AppendLine("   (CASE HoteInfos_Nb_Enfants_Charge")
        sqlCommande.AppendLine("     WHEN 0 THEN -10")
        sqlCommande.AppendLine("     WHEN 1 THEN Bareme_Plafond_1_Enfant")
        sqlCommande.AppendLine("     WHEN 2 THEN Bareme_Plafond_2_Enfants")
        sqlCommande.AppendLine("     WHEN 3 THEN Bareme_Plafond_3_Enfants")
        sqlCommande.AppendLine("     WHEN 4 THEN Bareme_Plafond_4_Enfants")
        sqlCommande.AppendLine("     WHEN 5 THEN Bareme_Plafond_5_Enfants")
        sqlCommande.AppendLine("     ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (HoteInfos_Nb_Enfants_Charge - 5)")
        sqlCommande.AppendLine("    END)")
        sqlCommande.AppendLine(" LIMIT 1;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine(" RETURN sBaremeLib;")
        sqlCommande.AppendLine(" END;$BODY$")
        sqlCommande.AppendLine("  LANGUAGE plpgsql VOLATILE;")
        sqlCommande.AppendLine("ALTER FUNCTION getlibtranchebaremelaplusbasse(numeric)")
        sqlCommande.AppendLine("  OWNER TO postgres;")
        sqlCommande.AppendLine("COMMENT ON FUNCTION getlibtranchebaremelaplusbasse(numeric) IS 'Renvoi le libelle de la tranche de bareme la plus basse ou Null si aucune';")

#End Region

#Region "Fonction getIdTrancheBaremeLaPlusBasse"

        ' Same tranche search from explicit values: revenue, number of children, whether to
        ' use the per-period ceilings in ELRETRA_BaremePeriode, and the period id.
        sqlCommande.AppendLine("CREATE OR REPLACE FUNCTION getidtranchebaremelaplusbasse(integer, integer, bool, numeric) ")
        sqlCommande.AppendLine("  RETURNS numeric AS ")
        sqlCommande.AppendLine("$BODY$DECLARE ")
        ' iBaremeId starts at -1, but SELECT INTO sets it to null when no row qualifies. Callers
        ' therefore receive null, not -1, when nothing matches.
        sqlCommande.AppendLine(" iBaremeId numeric := -1; ")
        sqlCommande.AppendLine(" _iRevenu ALIAS FOR $1; ")
        sqlCommande.AppendLine(" _iNbEnfants ALIAS FOR $2; ")
        sqlCommande.AppendLine(" _bELRETRA ALIAS FOR $3; ")
        sqlCommande.AppendLine(" _iPeriodeId ALIAS FOR $4; ")
        sqlCommande.AppendLine(" BEGIN ")
        sqlCommande.AppendLine(" -- Fonction qui renvoie l identifiant de la tranche de bareme la plus basse ou Null si aucune pour l hote demande ")
        sqlCommande.AppendLine(" IF _bELRETRA THEN ")
        ' A period of -1 lifts the period filter. The search then runs over the copied ceilings of
        ' every period, and the lowest qualifying ceiling across all periods decides which bareme
        ' is returned.
        sqlCommande.AppendLine("   IF _iPeriodeId <> -1 THEN ")
        sqlCommande.AppendLine("     SELECT Bareme_Id INTO iBaremeId ")
        sqlCommande.AppendLine("     FROM ELRETRA_BaremePeriode ")
        sqlCommande.AppendLine("     WHERE _iRevenu <= ")
        sqlCommande.AppendLine("       (CASE _iNbEnfants ")
        sqlCommande.AppendLine("         WHEN 0 THEN -10 ")
        sqlCommande.AppendLine("         WHEN 1 THEN Bareme_Plafond_1_Enfant ")
        sqlCommande.AppendLine("         WHEN 2 THEN Bareme_Plafond_2_Enfants ")
        sqlCommande.AppendLine("         WHEN 3 THEN Bareme_Plafond_3_Enfants ")
        sqlCommande.AppendLine("         WHEN 4 THEN Bareme_Plafond_4_Enfants ")
        sqlCommande.AppendLine("         WHEN 5 THEN Bareme_Plafond_5_Enfants ")
        sqlCommande.AppendLine("         ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) ")
        sqlCommande.AppendLine("        END) ")
        ' With a period given, only that period's copied ceilings compete. A period that has no
        ' rows in ELRETRA_BaremePeriode yields null.
        sqlCommande.AppendLine("        AND Periode_Id = _iPeriodeId ")
        sqlCommande.AppendLine("      ORDER BY  ")
        sqlCommande.AppendLine("       (CASE _iNbEnfants ")
        sqlCommande.AppendLine("         WHEN 0 THEN -10 ")
        sqlCommande.AppendLine("         WHEN 1 THEN Bareme_Plafond_1_Enfant ")
        sqlCommande.AppendLine("         WHEN 2 THEN Bareme_Plafond_2_Enfants ")
        sqlCommande.AppendLine("         WHEN 3 THEN Bareme_Plafond_3_Enfants ")
        sqlCommande.AppendLine("         WHEN 4 THEN Bareme_Plafond_4_Enfants ")
        sqlCommande.AppendLine("         WHEN 5 THEN Bareme_Plafond_5_Enfants ")
        sqlCommande.AppendLine("         ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) ")
        sqlCommande.AppendLine("        END) ")
        sqlCommande.AppendLine("     LIMIT 1; ")
        sqlCommande.AppendLine("   ELSE ")
        sqlCommande.AppendLine("     SELECT Bareme_Id INTO iBaremeId ")
        sqlCommande.AppendLine("     FROM ELRETRA_BaremePeriode ")
        sqlCommande.AppendLine("     WHERE _iRevenu <= ")
        sqlCommande.AppendLine("       (CASE _iNbEnfants ")
        sqlCommande.AppendLine("         WHEN 0 THEN -10 ")
        sqlCommande.AppendLine("         WHEN 1 THEN Bareme_Plafond_1_Enfant ")
        sqlCommande.AppendLine("         WHEN 2 THEN Bareme_Plafond_2_Enfants ")
        sqlCommande.AppendLine("         WHEN 3 THEN Bareme_Plafond_3_Enfants ")
        sqlCommande.AppendLine("         WHEN 4 THEN Bareme_Plafond_4_Enfants ")
        sqlCommande.AppendLine("         WHEN 5 THEN Bareme_Plafond_5_Enfants ")
        sqlCommande.AppendLine("         ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) ")
        sqlCommande.AppendLine("        END) ")
        sqlCommande.AppendLine("      ORDER BY  ")
        sqlCommande.AppendLine("       (CASE _iNbEnfants ")
        sqlCommande.AppendLine("         WHEN 0 THEN -10 ")
        sqlCommande.AppendLine("         WHEN 1 THEN Bareme_Plafond_1_Enfant ")
        sqlCommande.AppendLine("         WHEN 2 THEN Bareme_Plafond_2_Enfants ")
        sqlCommande.AppendLine("         WHEN 3 THEN Bareme_Plafond_3_Enfants ")
        sqlCommande.AppendLine("         WHEN 4 THEN Bareme_Plafond_4_Enfants ")
        sqlCommande.AppendLine("         WHEN 5 THEN Bareme_Plafond_5_Enfants ")
        sqlCommande.AppendLine("         ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) ")
        sqlCommande.AppendLine("        END) ")
        sqlCommande.AppendLine("     LIMIT 1; ")
        sqlCommande.AppendLine("   END IF; ")
        ' When _bELRETRA is false, the current ceilings in TSC_Bareme are used and the period
        ' argument is ignored.
        sqlCommande.AppendLine(" ELSE ")
        sqlCommande.AppendLine("   SELECT Bareme_Id INTO iBaremeId ")
        sqlCommande.AppendLine("   FROM TSC_Bareme ")
        sqlCommande.AppendLine("   WHERE _iRevenu <= ")
        sqlCommande.AppendLine("     (CASE _iNbEnfants ")
        sqlCommande.AppendLine("       WHEN 0 THEN -10 ")
        sqlCommande.AppendLine("       WHEN 1 THEN Bareme_Plafond_1_Enfant ")
        sqlCommande.AppendLine("       WHEN 2 THEN Bareme_Plafond_2_Enfants ")
        sqlCommande.AppendLine("       WHEN 3 THEN Bareme_Plafond_3_Enfants ")
        sqlCommande.AppendLine("       WHEN 4 THEN Bareme_Plafond_4_Enfants ")
        sqlCommande.AppendLine("       WHEN 5 THEN Bareme_Plafond_5_Enfants ")
        sqlCommande.AppendLine("       ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) ")
        sqlCommande.AppendLine("      END) ")
        sqlCommande.AppendLine("    ORDER BY  ")
        sqlCommande.AppendLine("     (CASE _iNbEnfants ")
        sqlCommande.AppendLine("       WHEN 0 THEN -10 ")
        sqlCommande.AppendLine("       WHEN 1 THEN Bareme_Plafond_1_Enfant ")
        sqlCommande.AppendLine("       WHEN 2 THEN Bareme_Plafond_2_Enfants ")
        sqlCommande.AppendLine("       WHEN 3 THEN Bareme_Plafond_3_Enfants ")
        sqlCommande.AppendLine("       WHEN 4 THEN Bareme_Plafond_4_Enfants ")
        sqlCommande.AppendLine("       WHEN 5 THEN Bareme_Plafond_5_Enfants ")
        sqlCommande.AppendLine("       ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) ")
        sqlCommande.AppendLine("      END) ")
        sqlCommande.AppendLine("   LIMIT 1; ")
        sqlCommande.AppendLine(" END IF; ")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine(" RETURN iBaremeId;")
        sqlCommande.AppendLine(" END;$BODY$")
        sqlCommande.AppendLine("  LANGUAGE plpgsql VOLATILE;")
        sqlCommande.AppendLine("ALTER FUNCTION getidtranchebaremelaplusbasse(integer, integer, bool, numeric)")
        sqlCommande.AppendLine("  OWNER TO postgres;")
        sqlCommande.AppendLine("COMMENT ON FUNCTION getidtranchebaremelaplusbasse(integer, integer, bool, numeric) IS 'Renvoie l identifiant de la tranche de bareme la plus basse ou Null si aucune';")

#End Region

#Region "Table TSC_Journal - ajout de bareme_lib"

        ' bareme_lib is appended as the last column of tsc_journal and is filled only by the
        ' trigger defined below, so rows already in the journal keep null. Its width of 50 matches
        ' bareme_lib in TSC_Bareme, so any label fits.
        sqlCommande.AppendLine("ALTER TABLE tsc_journal ADD COLUMN bareme_lib character varying(50);")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsc_journal.bareme_lib IS 'Tranche du bareme au moment du passage pour les quotients familiaux';")

#End Region

#Region "Création de la table TSF_HistoBareme"

        ' Keeps one row per label, holding the first and last day that label was written to the
        ' journal. Labels are not declared unique, so the trigger's lookup by label before
        ' inserting is what keeps a single row per label.
        sqlCommande.AppendLine("CREATE TABLE tsf_histobareme")
        sqlCommande.AppendLine("(")
        sqlCommande.AppendLine("  histobareme_id numeric NOT NULL, ")
        sqlCommande.AppendLine("  histobareme_lib character varying(50) NOT NULL, ")
        sqlCommande.AppendLine("  histobareme_debut date NOT NULL, ")
        sqlCommande.AppendLine("  histobareme_fin date NOT NULL, ")
        sqlCommande.AppendLine("  CONSTRAINT pk_tsf_histobareme PRIMARY KEY (histobareme_id)")
        sqlCommande.AppendLine(")")
        ' WITH OIDS gives each row a system oid column, as for tsc_impaye, whereas
        ' int_comptesynchro and elretra_baremeperiode are created WITHOUT OIDS.
        sqlCommande.AppendLine("WITH OIDS;")
        sqlCommande.AppendLine("ALTER TABLE tsf_histobareme")
        sqlCommande.AppendLine("  OWNER TO postgres;")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsf_histobareme.histobareme_id IS 'Identifiant';")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsf_histobareme.histobareme_lib IS 'Libellé du bareme selon le journal';")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsf_histobareme.histobareme_debut IS 'Date de la première apparition de ce bareme dans le journal';")
        sqlCommande.AppendLine("COMMENT ON COLUMN tsf_histobareme.histobareme_fin IS 'Date de la dernière apparition de ce bareme dans le journal';")

#End Region

#Region "Trigger sur insert du TSC_Journal pour mettre bareme_lib"

        ' Runs after each journal insert. Rows without a hote, and rows whose Journal_Acte is
        ' neither 1006 nor 1008, are returned unchanged. For the others, it stores the hote's
        ' current lowest tranche label in the new row and widens that label's date range in
        ' TSF_HistoBareme. PostgreSQL ignores the return value of an AFTER row trigger, so RETURN
        ' NEW only ends the function.
        sqlCommande.AppendLine("CREATE OR REPLACE FUNCTION mettre_et_historiser_bareme_journal()")
        sqlCommande.AppendLine("  RETURNS trigger AS")
        sqlCommande.AppendLine("$BODY$")
        sqlCommande.AppendLine("DECLARE")
        sqlCommande.AppendLine("bHistoriserBareme boolean;")
        sqlCommande.AppendLine("HistoBareme RECORD;")
        sqlCommande.AppendLine("sBaremeLib varchar;")
        sqlCommande.AppendLine("BEGIN")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("     -- NEW correspond à la ligne qui vient d'être créé/modifiée")
        sqlCommande.AppendLine("     IF NEW.Hote_Id IS Null THEN")
        sqlCommande.AppendLine("          RETURN NEW ;")
        sqlCommande.AppendLine("     END IF;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("     bHistoriserBareme := CASE NEW.Journal_Acte")
        sqlCommande.AppendLine("          WHEN 1006 THEN True")
        sqlCommande.AppendLine("          WHEN 1008 THEN True")
        sqlCommande.AppendLine("          ELSE False")
        sqlCommande.AppendLine("          END;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("     IF bHistoriserBareme THEN")
        sqlCommande.AppendLine("")
        ' The label reflects the hote's revenue and children at insert time, not at the journal's
        ' action date. A hote with no qualifying bareme leaves the row's bareme_lib null and the
        ' history untouched.
        sqlCommande.AppendLine("          sBaremeLib := getlibtranchebaremelaplusbasse(NEW.Hote_Id);")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("          IF sBaremeLib IS Null THEN")
        sqlCommande.AppendLine("               RETURN NEW;")
        sqlCommande.AppendLine("          END IF;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("          -- Mettre cette valeur dans la nouvelle ligne du journal")
        ' A separate UPDATE is needed because an AFTER trigger cannot change the row through NEW.
        ' The trigger fires on INSERT only, so this UPDATE does not call it again.
        sqlCommande.AppendLine("          UPDATE TSC_Journal SET Bareme_Lib = sBaremeLib WHERE Journal_Id = NEW.Journal_Id;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("          -- Ajouter ou modifier la table TSF_HistoBareme qui stocke les premiere et derniere utilisation de ce bareme")
        sqlCommande.AppendLine("          SELECT HistoBareme_Id, HistoBareme_Lib, HistoBareme_Debut, HistoBareme_Fin INTO HistoBareme")
        sqlCommande.AppendLine("          FROM TSF_HistoBareme")
        sqlCommande.AppendLine("          WHERE HistoBareme_Lib = sBaremeLib;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("          IF NOT FOUND THEN")
        sqlCommande.AppendLine("              -- Ce bareme n'est pas dans la table TSF_HistoBareme donc on le rajoute")
        sqlCommande.AppendLine("              INSERT INTO TSF_HistoBareme (HistoBareme_Id, HistoBareme_Lib, HistoBareme_Debut, HistoBareme_Fin)")
        ' A label seen for the first time gets a row whose first and last day are both the
        ' action's date, with NextId supplying the identifier.
        sqlCommande.AppendLine("                  VALUES (NextId('TSF_HistoBareme'), sBaremeLib, DATE(NEW.Journal_Date_Heure_Action), DATE(NEW.Journal_Date_Heure_Action));")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("          ELSE")
        sqlCommande.AppendLine("              -- Si la date action est inferieure a la date debut alors on la met a jour")
        ' For a known label the range can only widen. With a stored range from day 10 to day 20,
        ' an action on day 5 moves the start to 5, an action on day 25 moves the end to 25, and an
        ' action on day 15 changes nothing.
        sqlCommande.AppendLine("              IF DATE(NEW.Journal_Date_Heure_Action) < HistoBareme.HistoBareme_Debut THEN")
        sqlCommande.AppendLine("                  UPDATE TSF_HistoBareme SET HistoBareme_Debut = DATE(NEW.Journal_Date_Heure_Action) WHERE HistoBareme_Id = HistoBareme.HistoBareme_Id;")
        sqlCommande.AppendLine("              END IF;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("              -- Si la date action est superieure a la date fin alors on la met a jour")
        sqlCommande.AppendLine("              IF DATE(NEW.Journal_Date_Heure_Action) > HistoBareme.HistoBareme_Fin THEN")
        sqlCommande.AppendLine("                  UPDATE TSF_HistoBareme SET HistoBareme_Fin = DATE(NEW.Journal_Date_Heure_Action) WHERE HistoBareme_Id = HistoBareme.HistoBareme_Id;")
        sqlCommande.AppendLine("              END IF;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("          END IF;")
        sqlCommande.AppendLine("")
        sqlCommande.AppendLine("     END IF;")
        sqlCommande.AppendLine("     RETURN NEW ;")
        sqlCommande.AppendLine("END ;")
        sqlCommande.AppendLine(" $BODY$")
        sqlCommande.AppendLine("  LANGUAGE plpgsql VOLATILE;")
        sqlCommande.AppendLine("ALTER FUNCTION mettre_et_historiser_bareme_journal()")
        sqlCommande.AppendLine("  OWNER TO postgres;")

        ' As an AFTER INSERT, FOR EACH ROW trigger, it runs the function for every row added to
        ' tsc_journal, including rows that importtables4 copies in bulk. The trigger is created in
        ' the same batch, after the function it executes.
        sqlCommande.AppendLine("CREATE TRIGGER mettre_et_historiser_bareme_journal")
        sqlCommande.AppendLine("  AFTER INSERT")
        sqlCommande.AppendLine("  ON tsc_journal")
        sqlCommande.AppendLine("  FOR EACH ROW")
        sqlCommande.AppendLine("  EXECUTE PROCEDURE mettre_et_historiser_bareme_journal();")

        ' This one call runs everything appended since the builder was last cleared: both tranche
        ' functions, the bareme_lib column, tsf_histobareme, the trigger function and the trigger.
        ' An error in any of them makes the whole batch fail.
        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Q9177 - ELRETRA_BaremePeriode"

        ' Seeds ELRETRA_BaremePeriode with the current TSC_Bareme ceilings for each period in
        ' which ELRETRA_SubventionVarTranche uses the bareme. DISTINCT collapses several tranche
        ' rows for one bareme and period into the single row the primary key allows. The
        ' ceilings are copied, so later edits to TSC_Bareme do not reach these rows.
        sqlCommande.AppendLine("INSERT INTO ELRETRA_BaremePeriode ")
        ' No column list is given, so the eight selected columns must follow the table's order:
        ' bareme, period, the five ceilings, then the supplement.
        sqlCommande.AppendLine("  SELECT distinct TSC_Bareme.Bareme_Id, Periode_Id, Bareme_Plafond_1_Enfant, Bareme_Plafond_2_Enfants, Bareme_Plafond_3_Enfants, Bareme_Plafond_4_Enfants, Bareme_Plafond_5_Enfants, Bareme_Plafond_Enfant_Supplementaire ")
        sqlCommande.AppendLine("  FROM TSC_Bareme INNER JOIN ELRETRA_SubventionVarTranche ON TSC_Bareme.Bareme_Id = ELRETRA_SubventionVarTranche.Bareme_Id;")

        If Not Variables.BDD.ExecuteInsert(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Changement du DeleteRow de elretra_forfait"

        ' Each constraint is dropped by name and re-added with ON DELETE RESTRICT. A forfait still
        ' referenced by a creance or a sous-creance can then no longer be deleted, while a change
        ' of forfait_id still cascades. Each DROP needs the constraint to exist under exactly that
        ' name.
        sqlCommande.AppendLine("ALTER TABLE elretra_creance DROP CONSTRAINT fk_elretra_crea_p_elretra_forfait_principal;")
        sqlCommande.AppendLine("ALTER TABLE elretra_creance ADD CONSTRAINT fk_elretra_crea_p_elretra_forfait_principal FOREIGN KEY (forfait_id) REFERENCES elretra_forfait (forfait_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE RESTRICT;")

        sqlCommande.AppendLine("ALTER TABLE elretra_souscreance DROP CONSTRAINT a_pour_forfait;")
        sqlCommande.AppendLine("ALTER TABLE elretra_souscreance ADD CONSTRAINT a_pour_forfait FOREIGN KEY (forfait_id) REFERENCES elretra_forfait (forfait_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE RESTRICT;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Appli Carte région"

        ' Only the id and the label are supplied, so every other TSF_Appli column takes its
        ' default or null.
        sqlCommande.AppendLine(" INSERT INTO TSF_Appli (Appli_Id, Appli_Lib) ")
        sqlCommande.AppendLine(" VALUES (32, 'Cartes Région')")

        If Not Variables.BDD.ExecuteInsert(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Configuration schtroumpf Carte Région"

        ' The inline -- remarks are SQL comments that end at the line break AppendLine supplies;
        ' with Append they would comment out the rest of the statement. The table has no key, and
        ' configcarteregion_format is the only column that cannot be null, defaulting to 0.
        sqlCommande.AppendLine("CREATE TABLE zzz_configcarteregion")
        sqlCommande.AppendLine("(")
        sqlCommande.AppendLine("configcarteregion_urlftp character varying(256), -- Chemin ftp du dossier d'échange")
        sqlCommande.AppendLine("configcarteregion_login character varying(128),")
        sqlCommande.AppendLine("configcarteregion_pwd character varying(128),")
        sqlCommande.AppendLine("configcarteregion_format smallint NOT NULL DEFAULT 0 -- Enum du format de convertion")
        sqlCommande.AppendLine(")")
        sqlCommande.AppendLine("WITHOUT OIDS;")
        sqlCommande.AppendLine("ALTER TABLE zzz_configcarteregion OWNER TO postgres;")
        ' The apostrophe in échange is doubled so that it stays inside the comment's string
        ' literal instead of ending it.
        sqlCommande.AppendLine("COMMENT ON COLUMN zzz_configcarteregion.configcarteregion_urlftp IS 'Chemin ftp du dossier d''échange';")
        sqlCommande.AppendLine("COMMENT ON COLUMN zzz_configcarteregion.configcarteregion_format IS 'Enum du format de convertion';")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

        ' pc_raspberry and pc_box are added as nullable columns, and the defaults set afterwards
        ' do not reach existing rows. This batch must succeed before the next one fills those rows
        ' and applies NOT NULL.
        sqlCommande.AppendLine("ALTER TABLE zzz_pc ADD COLUMN pc_raspberry boolean;")
        sqlCommande.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_raspberry SET STORAGE PLAIN;")
        sqlCommande.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_raspberry SET DEFAULT false;")
        sqlCommande.AppendLine("ALTER TABLE zzz_pc ADD COLUMN pc_box boolean;")
        sqlCommande.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_box SET STORAGE PLAIN;")
        sqlCommande.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_box SET DEFAULT false;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

        ' Every existing PC row gets false for both flags, so the NOT NULL on the following lines
        ' can succeed. New rows already get false from the defaults set above.
        sqlCommande.AppendLine("UPDATE zzz_pc SET pc_raspberry = False, pc_box = False;")

        sqlCommande.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_raspberry SET NOT NULL;")
        sqlCommande.AppendLine("ALTER TABLE zzz_pc ALTER COLUMN pc_box SET NOT NULL;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#Region "Fonctionnalité des 3 forfaits avec bareme"

        ' Giving NOT NULL and DEFAULT false in ADD COLUMN itself fills existing configuration rows
        ' with false in the same step, so this column needs no separate UPDATE.
        sqlCommande.AppendLine("ALTER TABLE elretra_config ADD COLUMN config_useforfaitbareme bool NOT NULL DEFAULT false;")
        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_config.config_useforfaitbareme IS 'Indique si on veut utiliser les forfaits a bareme (en plus des aides variables). Non desactivable une fois que des forfaits avec bareme ont ete definis.';")

        ' forfait_avec_bareme and forfait_mnt_1j_reversement_solidaire are added as nullable
        ' columns, filled below, and then made NOT NULL with defaults. bareme_id stays nullable,
        ' so forfaits without a bareme keep null there.
        sqlCommande.AppendLine("ALTER TABLE elretra_forfait ADD COLUMN forfait_avec_bareme bool;")
        sqlCommande.AppendLine("ALTER TABLE elretra_forfait ADD COLUMN bareme_id numeric;")
        sqlCommande.AppendLine("ALTER TABLE elretra_forfait ADD COLUMN forfait_mnt_1j_reversement_solidaire int4;")

        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_forfait.forfait_avec_bareme IS 'Indique si ce forfait utilise les baremes';")
        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_forfait.bareme_id IS 'Identifiant du bareme utilise par ce forfait';")
        sqlCommande.AppendLine("COMMENT ON COLUMN elretra_forfait.forfait_mnt_1j_reversement_solidaire IS 'Montant par jour pour le reversement solidaire';")

        ' With RESTRICT, a bareme still used by a forfait cannot be deleted. ELRETRA_BaremePeriode
        ' rows, by contrast, cascade.
        sqlCommande.AppendLine("ALTER TABLE elretra_forfait ADD CONSTRAINT fk_elretra_forfait__tsc_bareme FOREIGN KEY (bareme_id) REFERENCES tsc_bareme (bareme_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE RESTRICT;")
        ' The index on bareme_id serves the lookups the foreign key makes in elretra_forfait when
        ' a bareme row is deleted or its id changes.
        sqlCommande.AppendLine("CREATE INDEX elretra_forfait_fk5 ON elretra_forfait USING btree (bareme_id);")

        ' Existing forfaits become forfaits without a bareme and with a per-day amount of 0 before
        ' NOT NULL is applied to both columns.
        sqlCommande.AppendLine("UPDATE elretra_forfait SET forfait_avec_bareme = False;")
        sqlCommande.AppendLine("UPDATE elretra_forfait SET forfait_mnt_1j_reversement_solidaire = 0;")

        sqlCommande.AppendLine("ALTER TABLE elretra_forfait ALTER COLUMN forfait_avec_bareme SET NOT NULL;")
        sqlCommande.AppendLine("ALTER TABLE elretra_forfait ALTER COLUMN forfait_avec_bareme SET DEFAULT false;")
        sqlCommande.AppendLine("ALTER TABLE elretra_forfait ALTER COLUMN forfait_mnt_1j_reversement_solidaire SET NOT NULL;")
        sqlCommande.AppendLine("ALTER TABLE elretra_forfait ALTER COLUMN forfait_mnt_1j_reversement_solidaire SET DEFAULT 0;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

#Region "Fonction ImportTables4"

        ' Replaces importtables4 so that its TSC_Journal column list ends with bareme_lib,
        ' matching the column added above. As in importtables3, each list must match the remote
        ' result and the local table by position and count. This function takes five arguments and
        ' has no date range, unlike importtables3.
        sqlCommande.AppendLine("CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") RETURNS void AS")
        sqlCommande.AppendLine("$BODY$DECLARE")
        sqlCommande.AppendLine("Connect ALIAS FOR $1;")
        sqlCommande.AppendLine("DateJour ALIAS FOR $2;")
        sqlCommande.AppendLine("AppliUsed ALIAS FOR $3;")
        sqlCommande.AppendLine("CptAffectUsed ALIAS FOR $4;")
        sqlCommande.AppendLine("AvecAide ALIAS FOR $5;")
        sqlCommande.AppendLine("BEGIN")
        sqlCommande.AppendLine("-- Récupération des données de la compta + configuration aide")
        sqlCommande.AppendLine("INSERT INTO TSC_Bareme")
        sqlCommande.AppendLine("SELECT *")
        ' Baremes, aid sources, aids and fqe rows are copied whole. Hote aids are limited to those
        ' that have not ended before DateJour and that pass the get_importwhere condition.
        sqlCommande.AppendLine("FROM dblink(Connect, 'SELECT * FROM TSC_Bareme')")
        sqlCommande.AppendLine("AS Table1(")
        sqlCommande.AppendLine("  bareme_id numeric,")
        sqlCommande.AppendLine("  bareme_lib varchar(50),")
        sqlCommande.AppendLine("  bareme_plafond_1_enfant integer,")
        sqlCommande.AppendLine("  bareme_plafond_2_enfants integer,")
        sqlCommande.AppendLine("  bareme_plafond_3_enfants integer,")
        sqlCommande.AppendLine("  bareme_plafond_4_enfants integer,")
        sqlCommande.AppendLine("  bareme_plafond_5_enfants integer,")
        sqlCommande.AppendLine("  bareme_plafond_enfant_supplementaire integer")
        sqlCommande.AppendLine(");")
        sqlCommande.AppendLine("INSERT INTO AID_Source")
        sqlCommande.AppendLine("SELECT *")
        sqlCommande.AppendLine("FROM dblink(Connect, 'SELECT * FROM AID_Source')")
        sqlCommande.AppendLine("AS Table1(")
        sqlCommande.AppendLine("  source_id numeric,")
        sqlCommande.AppendLine("  source_lib varchar(50),")
        sqlCommande.AppendLine("  compte_id numeric")
        sqlCommande.AppendLine(");")
        sqlCommande.AppendLine("INSERT INTO AID_Aide")
        sqlCommande.AppendLine("SELECT *")
        sqlCommande.AppendLine("FROM dblink(Connect, 'SELECT * FROM AID_Aide')")
        sqlCommande.AppendLine("AS Table1(")
        sqlCommande.AppendLine("  aide_id numeric,")
        sqlCommande.AppendLine("  source_id numeric,")
        sqlCommande.AppendLine("  aide_usage int2,")
        sqlCommande.AppendLine("  aide_mnt_aide int2,")
        sqlCommande.AppendLine("  bareme_id numeric")
        sqlCommande.AppendLine(");")
        sqlCommande.AppendLine("INSERT INTO AID_HoteAide")
        sqlCommande.AppendLine("SELECT *")
        sqlCommande.AppendLine("FROM dblink(Connect, 'SELECT AID_HoteAide.* ")
        sqlCommande.AppendLine("	FROM AID_HoteAide")
        sqlCommande.AppendLine("	WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)")
        sqlCommande.AppendLine("   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine("AS Table1(")
        sqlCommande.AppendLine("  hote_id numeric,")
        sqlCommande.AppendLine("  aide_id numeric,")
        sqlCommande.AppendLine("  hoteaide_montant_max int4,")
        sqlCommande.AppendLine("  hoteaide_date_debut date,")
        sqlCommande.AppendLine("  hoteaide_date_fin date,")
        sqlCommande.AppendLine("  hoteaide_nb_repas_seuil int2")
        sqlCommande.AppendLine(");")
        sqlCommande.AppendLine("INSERT INTO TSC_Bfm")
        sqlCommande.AppendLine("SELECT *")
        ' Each bfm is copied with bfm_date replaced by DateJour, cast to date on the remote side.
        ' Imported bfm rows therefore all carry the import day rather than their stored date.
        sqlCommande.AppendLine("FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')")
        sqlCommande.AppendLine("AS Table1(")
        sqlCommande.AppendLine("  bfm_id numeric,")
        sqlCommande.AppendLine("  etab_id numeric,")
        sqlCommande.AppendLine("  bfm_num numeric,")
        sqlCommande.AppendLine("  bfm_titre varchar(50),")
        sqlCommande.AppendLine("  bfm_date date,")
        sqlCommande.AppendLine("  bfm_user varchar(20)")
        sqlCommande.AppendLine(");")
        sqlCommande.AppendLine("INSERT INTO TSC_Fqe")
        sqlCommande.AppendLine("SELECT *")
        sqlCommande.AppendLine("FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')")
        sqlCommande.AppendLine("AS Table1(")
        sqlCommande.AppendLine("  fqe_id numeric,")
        sqlCommande.AppendLine("  etab_id numeric,")
        sqlCommande.AppendLine("  fqe_num numeric,")
        sqlCommande.AppendLine("  fqe_titre varchar(50),")
        sqlCommande.AppendLine("  fqe_date date,")
        sqlCommande.AppendLine("  fqe_user varchar(20)")
        sqlCommande.AppendLine(");")
        sqlCommande.AppendLine("INSERT INTO TSC_Facture")
        sqlCommande.AppendLine("SELECT *")
        sqlCommande.AppendLine("FROM dblink(Connect, 'SELECT TSC_Facture.*")
        sqlCommande.AppendLine("  FROM TSC_Facture ")
        sqlCommande.AppendLine("  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine("AS Table1(")
        sqlCommande.AppendLine("  facture_id numeric,")
        sqlCommande.AppendLine("  hote_id numeric,")
        sqlCommande.AppendLine("  facture_num_fact varchar(10),")
        sqlCommande.AppendLine("  facture_mnt_fact int4,")
        sqlCommande.AppendLine("  facture_date_heure timestamp,")
        sqlCommande.AppendLine("  facture_date_limite date,")
        sqlCommande.AppendLine("  facture_mnt_regle int4,")
        sqlCommande.AppendLine("  facture_facture bool,")
        sqlCommande.AppendLine("  facture_creance bool,")
        sqlCommande.AppendLine("  facture_date_debut date,")
        sqlCommande.AppendLine("  facture_date_fin date,")
        sqlCommande.AppendLine("  facture_tva int4,")
        sqlCommande.AppendLine("  facture_titre varchar(50),")
        sqlCommande.AppendLine("  facture_coderolmre varchar(20)")
        sqlCommande.AppendLine(");")
        ' Imported journal rows fire mettre_et_historiser_bareme_journal. For acts 1006 and 1008,
        ' when a label is found from this database's hotes and baremes, the copied bareme_lib is
        ' overwritten with it and TSF_HistoBareme widens to cover the imported action dates.
        sqlCommande.AppendLine("INSERT INTO TSC_Journal")
        sqlCommande.AppendLine("SELECT *")
        sqlCommande.AppendLine("FROM dblink(Connect, 'SELECT TSC_Journal.*")
        sqlCommande.AppendLine("  FROM TSC_Journal ")
        sqlCommande.AppendLine("  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        sqlCommande.AppendLine("AS Table1(")
        sqlCommande.AppendLine("  journal_id numeric,")
        sqlCommande.AppendLine("  hote_id numeric,")
        sqlCommande.AppendLine("  journal_piece numeric,")
        sqlCommande.AppendLine("  journal_num_tarif int4,")
        sqlCommande.AppendLine("  journal_lib_tarif varchar(50),")
        sqlCommande.AppendLine("  journal_usage int2,")
        sqlCommande.AppendLine("  journal_mnt_credit int4,")
        sqlCommande.AppendLine("  journal_taux_tva int4,")
        sqlCommande.AppendLine("  journal_solde_avant int4,")
        sqlCommande.AppendLine("  journal_mode int2,")
        sqlCommande.AppendLine("  journal_anomalie int8,")
        sqlCommande.AppendLine("  journal_acte int4,")
        sqlCommande.AppendLine("  journal_detail varchar(50),")
        sqlCommande.AppendLine("  journal_mnt_debit int4,")
        sqlCommande.AppendLine("  journal_date_heure timestamp,")
        sqlCommande.AppendLine("  journal_date_heure_action timestamp,")
        sqlCommande.AppendLine("  compte_id numeric,")
        sqlCommande.AppendLine("  journal_local bool,")
        sqlCommande.AppendLine("  journal_num_serie numeric,")
        sqlCommande.AppendLine("  aide_id numeric,")
        sqlCommande.AppendLine("  jet_id numeric,")
        sqlCommande.AppendLine("  fqe_id numeric,")
        sqlCommande.AppendLine("  bfm_id numeric,")
        sqlCommande.AppendLine("  regime_id numeric,")
        sqlCommande.AppendLine("  journal_passage_ok bool,")
        sqlCommande.AppendLine("  journal_user varchar(20),")
        sqlCommande.AppendLine("  journal_majoration int2,")
        sqlCommande.AppendLine("  caution_id numeric,")
        sqlCommande.AppendLine("  division_divcod varchar(20),")
        ' bareme_lib closes the list because ADD COLUMN placed it last in tsc_journal. A remote
        ' database that does not yet have this column makes dblink reject the column definition
        ' list.
        sqlCommande.AppendLine("  bareme_lib varchar(50)")
        sqlCommande.AppendLine(");")
        sqlCommande.AppendLine("RETURN;")
        sqlCommande.AppendLine("END;$BODY$")
        sqlCommande.AppendLine("LANGUAGE 'plpgsql' VOLATILE;")
        sqlCommande.AppendLine("ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;")

        If Not Variables.BDD.ExecuteCommand(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

#End Region

        ' VersionBDD is set to '52', as text, inside the same transaction. The new version
        ' therefore becomes visible only together with all the changes above, and only once the
        ' commit succeeds.
        sqlCommande.Append("UPDATE ZZZ_Parametre")
        sqlCommande.Append(" SET Parametre_Valeur = '52'")
        sqlCommande.Append(" WHERE Parametre_Nom = 'VersionBDD';")

        If Not Variables.BDD.ExecuteUpdate(sqlCommande.ToString, False) Then Return False

        sqlCommande.Remove(0, sqlCommande.Length)

        ' The connection is closed only after the commit succeeds. A False from Close still makes
        ' the method return False, even though the changes are already committed by then.
        If Not Variables.BDD.CommitTransaction Then Return False

        If Not Variables.BDD.Close Then Return False

        Return True

    End Function

End Class
