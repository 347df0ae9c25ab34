' Moves the PostgreSQL schema to version 47, the VersionBDD value it writes, through the shared
' Variables.BDD connection and inside one transaction. UpgradeV47 opens the connection, begins the
' transaction, then sends a fixed sequence of SQL batches: new columns, the tables tsc_bareme,
' art_article, art_conso, rtd_retardmotif and tsf_eventsynchro, a table rename, rewritten plpgsql
' functions that empty or refill local tables from a remote database through dblink, a rebuilt
' hoteexport view and a new maj_solde trigger body. The first step that reports failure makes the
' function return False at once. Later batches depend on tables, columns and rows created by
' earlier ones, so the order of the steps matters.
Imports System.Data.SqlClient

Imports Infragistics.Win.UltraWinGrid

Imports Tools.Date
Imports Tools.Int
Imports Tools.Chaine
Imports Tools.Fichier
Imports Tools.Table
Imports System.DBNull

Partial Public Class DataBase

#Region "Mise à jour BDD"

    ' Retourne Faux en cas d'erreur
    Private Shared Function UpgradeV47() As Boolean
        ' Every call below goes through the one shared Variables.BDD object, so the connection it
        ' opens and the transaction it begins tie all the steps together. Open must succeed before
        ' BeginTransaction, and both must succeed before any SQL is sent, so a failure at either
        ' point returns False with nothing written. After that, each step returns False at the
        ' first failure, which skips CommitTransaction and Close; what happens to the open
        ' transaction is then up to the BDD object. The caller learns only success or failure, not
        ' which step failed.
        With Variables.BDD

            ' Ouverture connexion
            If Not .Open Then Return False

            ' Ouverture de la transaction
            If Not .BeginTransaction(False) Then Return False

            ' The household columns are added as nullable, so existing tsf_hoteinfos rows get NULL
            ' in hoteinfos_revenu_fiscal and hoteinfos_nb_enfants_charge and no default has to be
            ' chosen. Each piece ends with a semicolon and CRLF, so the six statements travel as
            ' one text in a single ExecuteCommand call. SET STORAGE PLAIN and COMMENT ON change
            ' only metadata. PostgreSQL rejects ADD COLUMN for a column that already exists, so
            ' this batch cannot be replayed on a database that already has these columns.
            Dim sSql As String = " ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_revenu_fiscal integer;" & vbCrLf
            sSql &= " ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_revenu_fiscal SET STORAGE PLAIN;" & vbCrLf
            sSql &= " COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_revenu_fiscal IS 'Revenu fiscal du foyer';" & vbCrLf
            sSql &= " ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_nb_enfants_charge smallint;" & vbCrLf
            sSql &= " ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_nb_enfants_charge SET STORAGE PLAIN;" & vbCrLf
            sSql &= " COMMENT ON COLUMN tsf_hoteinfos.hoteinfos_nb_enfants_charge IS 'Nb enfants a charge dans le foyer';" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' tsc_bareme holds one ceiling for each household size: columns for one to five
            ' children, plus one for each child beyond five. All of them are NOT NULL, so a row
            ' cannot be saved with a size left blank. The table is created before the aid_aide
            ' batch that follows because that batch adds a foreign key pointing at
            ' tsc_bareme.bareme_id; swapping the two batches would make the constraint creation
            ' fail. Unlike the art_, rtd_ and tsf_ tables created later, this one is declared
            ' WITHOUT OIDS.
            sSql = "CREATE TABLE tsc_bareme" & vbCrLf
            sSql &= "(" & vbCrLf
            sSql &= " bareme_id numeric NOT NULL," & vbCrLf
            sSql &= " bareme_lib character varying(50) NOT NULL," & vbCrLf
            sSql &= " bareme_plafond_1_enfant integer NOT NULL," & vbCrLf
            sSql &= " bareme_plafond_2_enfants integer NOT NULL," & vbCrLf
            sSql &= " bareme_plafond_3_enfants integer NOT NULL," & vbCrLf
            sSql &= " bareme_plafond_4_enfants integer NOT NULL," & vbCrLf
            sSql &= " bareme_plafond_5_enfants integer NOT NULL," & vbCrLf
            sSql &= " bareme_plafond_enfant_supplementaire integer NOT NULL," & vbCrLf
            sSql &= " CONSTRAINT pk_bareme_id PRIMARY KEY (bareme_id)" & vbCrLf
            sSql &= ")" & vbCrLf
            sSql &= "WITHOUT OIDS;" & vbCrLf
            sSql &= "ALTER TABLE tsc_bareme OWNER TO postgres;" & vbCrLf
            sSql &= "COMMENT ON TABLE tsc_bareme IS 'Baremes utilises par les aides';" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' bareme_id is optional on aid_aide. With MATCH SIMPLE a NULL key is never checked, so
            ' existing aides stay valid with no bareme attached. RESTRICT on both update and
            ' delete means that a bareme row any aide points to can neither be deleted nor have
            ' its id changed; the aides referring to it must be detached first. The btree index on
            ' the referencing column serves those RESTRICT checks and joins from a bareme to its
            ' aides.
            sSql = " ALTER TABLE aid_aide ADD COLUMN bareme_id numeric;" & vbCrLf
            sSql &= " ALTER TABLE aid_aide ALTER COLUMN bareme_id SET STORAGE PLAIN;" & vbCrLf
            sSql &= " COMMENT ON COLUMN aid_aide.bareme_id IS 'Bareme auquel cette aide est soumise';" & vbCrLf
            sSql &= "ALTER TABLE aid_aide" & vbCrLf
            sSql &= " ADD CONSTRAINT aid_aide_bareme_id FOREIGN KEY (bareme_id)" & vbCrLf
            sSql &= " REFERENCES tsc_bareme (bareme_id) MATCH SIMPLE" & vbCrLf
            sSql &= " ON UPDATE RESTRICT ON DELETE RESTRICT;" & vbCrLf
            sSql &= " CREATE INDEX aid_aide_fk3 ON aid_aide USING btree (bareme_id);" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' The table is renamed rather than recreated, so its rows, keys and indexes are kept
            ' under the new name. ZZZ_ServeurId stores table names in ServeurId_Nom_Table, and the
            ' UPDATE moves the row for this table to 'BAI_ArticleFacture', so a lookup by the new
            ' name finds the existing entry. The match on 'TSC_ArticleFacture' is a plain string
            ' comparison and hits only a row written with exactly that casing. The two statements
            ' have no CRLF between them; the semicolon alone separates them.
            sSql = " ALTER TABLE tsc_articlefacture RENAME TO bai_articlefacture;"
            sSql &= " UPDATE ZZZ_ServeurId SET ServeurId_Nom_Table = 'BAI_ArticleFacture' WHERE ServeurId_Nom_Table = 'TSC_ArticleFacture';"
            If Not .ExecuteCommand(sSql, False) Then Return False


            ' art_article is the catalogue that art_conso refers to. article_code is UNIQUE, so
            ' two articles cannot share a code even though article_id is the key. tva_id may be
            ' NULL for an article with no rate. When it is set, ON UPDATE CASCADE follows a change
            ' of tsc_tva.tva_id, while ON DELETE RESTRICT refuses to delete a rate still used by
            ' an article. The pieces of CREATE TABLE are joined with no line breaks, so the
            ' leading space on each piece keeps keywords and names apart.
            sSql = " CREATE TABLE art_article"
            sSql &= " ("
            sSql &= "   article_id numeric NOT NULL, "
            sSql &= "   article_code varchar(50) NOT NULL, "
            sSql &= "   article_nom varchar(50) NOT NULL, "
            sSql &= "   article_prix_vente int4 NOT NULL, "
            sSql &= "   article_prix_revient int4, "
            sSql &= "   tva_id numeric, "
            sSql &= "   CONSTRAINT pk_art_article PRIMARY KEY (article_id),"
            sSql &= "   CONSTRAINT fk_art_article__tsc_tva FOREIGN KEY (tva_id)"
            sSql &= "     REFERENCES tsc_tva (tva_id) MATCH SIMPLE"
            sSql &= "     ON UPDATE CASCADE ON DELETE RESTRICT,"
            sSql &= "   CONSTRAINT art_article_code_unique UNIQUE (article_code)"
            sSql &= " ) "
            sSql &= " WITH OIDS;" & vbCrLf
            sSql &= " ALTER TABLE art_article OWNER TO postgres;" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_article.article_id IS 'Identifiant article';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_article.article_code IS 'Code article (unique)';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_article.article_nom IS 'Nom article';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_article.article_prix_vente IS 'Prix de vente';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_article.article_prix_revient IS 'Prix de revient';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_article.tva_id IS 'Clé étrangère de TVA appliquée sur prix de vente';" & vbCrLf
            sSql &= " CREATE INDEX art_article_fk"
            sSql &= " ON art_article"
            sSql &= " USING btree (tva_id);" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' art_conso records one consumed article per row against a tsc_journal entry. It is
            ' created after art_article because its article_id foreign key needs that table and
            ' its primary key to exist. On delete the two keys behave differently: removing a
            ' journal row cascades and removes its art_conso rows, while removing an article that
            ' has been consumed is refused. Prices and tva_taux are copied into the row as plain
            ' integers instead of pointing at art_article or tsc_tva, so a later price or rate
            ' change leaves recorded consumption unchanged.
            sSql = " CREATE TABLE art_conso"
            sSql &= " ("
            sSql &= "   conso_id numeric NOT NULL, "
            sSql &= "   journal_id numeric NOT NULL, "
            sSql &= "   article_id numeric NOT NULL, "
            sSql &= "   conso_prix_vente int4 NOT NULL, "
            sSql &= "   conso_prix_revient int4, "
            sSql &= "   tva_taux int4, "
            sSql &= "   CONSTRAINT pk_art_conso PRIMARY KEY (conso_id),"
            sSql &= "   CONSTRAINT fk_art_conso__tsc_journal FOREIGN KEY (journal_id)"
            sSql &= "     REFERENCES tsc_journal (journal_id) MATCH SIMPLE"
            sSql &= "     ON UPDATE CASCADE ON DELETE CASCADE,"
            sSql &= "   CONSTRAINT fk_art_conso__art_article FOREIGN KEY (article_id)"
            sSql &= "     REFERENCES art_article (article_id) MATCH SIMPLE"
            sSql &= "     ON UPDATE CASCADE ON DELETE RESTRICT"
            sSql &= " ) "
            sSql &= " WITH OIDS;" & vbCrLf
            sSql &= " ALTER TABLE art_conso OWNER TO postgres;" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_conso.conso_id IS 'Identifiant conso';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_conso.journal_id IS 'Identifiant journal';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_conso.article_id IS 'Identifiant article consommé';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_conso.conso_prix_vente IS 'Prix de vente';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_conso.conso_prix_revient IS 'Prix de revient';" & vbCrLf
            sSql &= " COMMENT ON COLUMN art_conso.tva_taux IS 'Taux de la TVA appliquée';" & vbCrLf
            sSql &= " CREATE INDEX art_conso_fk"
            sSql &= " ON art_conso"
            sSql &= " USING btree (journal_id);" & vbCrLf
            sSql &= " CREATE INDEX art_conso_fk2"
            sSql &= " ON art_conso"
            sSql &= " USING btree (article_id);" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False


            'MAJ procédure stockée deleteTablesDistantes
            sSql = "CREATE OR REPLACE FUNCTION deletetablesdistantes() " & vbCrLf
            ' deletetablesdistantes empties, in a single TRUNCATE, every table named in its list.
            ' PostgreSQL lets a referenced table be truncated only when the tables that reference
            ' it are truncated in the same command. A table holding a foreign key to any listed
            ' table therefore has to be listed too, or every call of the function fails. Within
            ' one TRUNCATE the order of the names does not matter. In plpgsql, table names are
            ' resolved only when the function runs, so names that were just created or renamed are
            ' accepted when the function is created.
            sSql &= " RETURNS void AS " & vbCrLf
            sSql &= " $BODY$BEGIN " & vbCrLf
            sSql &= " TRUNCATE " & vbCrLf
            sSql &= vbTab & "ACC_Regroupement, " & vbCrLf
            sSql &= vbTab & "ACC_RegroupementLecteur, " & vbCrLf
            sSql &= vbTab & "ACC_Lecteur, " & vbCrLf
            sSql &= vbTab & "ACC_GroupeLecteur, " & vbCrLf
            sSql &= vbTab & "ACC_HoteLecteur, " & vbCrLf
            sSql &= vbTab & "ACC_Passage, " & vbCrLf
            sSql &= vbTab & "TSF_Preparation, " & vbCrLf
            sSql &= vbTab & "TSF_DroitResto, " & vbCrLf
            sSql &= vbTab & "TSF_DroitRestoGrille, " & vbCrLf
            sSql &= vbTab & "TSF_HoteDroitResto, " & vbCrLf
            sSql &= vbTab & "TSF_RegimeDroitResto, " & vbCrLf
            sSql &= vbTab & "TSF_Groupe, " & vbCrLf
            sSql &= vbTab & "TSF_GroupeHote, " & vbCrLf
            sSql &= vbTab & "TSF_HoteProfil, " & vbCrLf
            sSql &= vbTab & "TSF_Opposition, " & vbCrLf
            sSql &= vbTab & "TSF_Quota, " & vbCrLf
            sSql &= vbTab & "TSC_HoteCompteSolde, " & vbCrLf
            sSql &= vbTab & "INT_CreationCompte, " & vbCrLf
            sSql &= vbTab & "TSF_Hote, " & vbCrLf
            sSql &= vbTab & "AID_HoteAide, " & vbCrLf
            sSql &= vbTab & "BAI_FraisRetenus, " & vbCrLf
            sSql &= vbTab & "BAI_HoteBail, " & vbCrLf
            sSql &= vbTab & "TSF_CarteRemplace, " & vbCrLf
            sSql &= vbTab & "CFT_Interdit, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Creance, " & vbCrLf
            sSql &= vbTab & "ELRETRA_SousCreance, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Ro, " & vbCrLf
            sSql &= vbTab & "ELRETRA_BourseAttrib, " & vbCrLf
            sSql &= vbTab & "ELRETRA_ConstatCreance, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Rappel, " & vbCrLf
            sSql &= vbTab & "ELRETRA_RmFixe, " & vbCrLf
            sSql &= vbTab & "ELRETRA_RmVar, " & vbCrLf
            sSql &= vbTab & "GCL_HoteTypeHote, " & vbCrLf
            sSql &= vbTab & "GCL_Pret, " & vbCrLf
            sSql &= vbTab & "TSF_Document, " & vbCrLf
            sSql &= vbTab & "TSF_Message, " & vbCrLf
            sSql &= vbTab & "TSF_PlanningPresence, " & vbCrLf
            sSql &= vbTab & "TSC_Journal, " & vbCrLf
            sSql &= vbTab & "CFT_Conso, " & vbCrLf
            ' ART_Conso has foreign keys to TSC_Journal and ART_Article, and both of those are in
            ' this list. That satisfies the single-TRUNCATE rule for the new table.
            sSql &= vbTab & "ART_Conso, " & vbCrLf
            sSql &= vbTab & "TSC_JournalEncaiss, " & vbCrLf
            sSql &= vbTab & "TSC_JournalCreance, " & vbCrLf
            sSql &= vbTab & "TSC_JournalPhotocopie, " & vbCrLf
            sSql &= vbTab & "TSC_JournalPrecontrol, " & vbCrLf
            sSql &= vbTab & "TSC_JournalReservation, " & vbCrLf
            sSql &= vbTab & "RSV_Passage, " & vbCrLf
            sSql &= vbTab & "RTD_Presence, " & vbCrLf
            sSql &= vbTab & "RTD_Retard, " & vbCrLf
            sSql &= vbTab & "SND_SondageHote, " & vbCrLf
            sSql &= vbTab & "ELRETRA_SubventionAttrib, " & vbCrLf
            sSql &= vbTab & "TSC_Caution, " & vbCrLf
            sSql &= vbTab & "TSC_DiskTG, " & vbCrLf
            sSql &= vbTab & "TSC_Facture, " & vbCrLf
            sSql &= vbTab & "TSC_DetailFacture, " & vbCrLf
            sSql &= vbTab & "TSC_HoteRib, " & vbCrLf
            sSql &= vbTab & "TSC_HoteCompte, " & vbCrLf
            sSql &= vbTab & "TSC_HoteMajoration, " & vbCrLf
            sSql &= vbTab & "TSC_HoteTarif, " & vbCrLf
            sSql &= vbTab & "TSC_JournalResto, " & vbCrLf
            sSql &= vbTab & "TSF_Automatic, " & vbCrLf
            sSql &= vbTab & "TSF_EventFiche, " & vbCrLf
            sSql &= vbTab & "TSF_HotePrioritaireOccas, " & vbCrLf
            sSql &= vbTab & "TSF_HoteMemo, " & vbCrLf
            sSql &= vbTab & "VOY_HoteVoyage, " & vbCrLf
            sSql &= vbTab & "KSK_Encaiss, " & vbCrLf
            sSql &= vbTab & "KSK_JetVendu, " & vbCrLf
            sSql &= vbTab & "KSK_Prelev, " & vbCrLf
            sSql &= vbTab & "TSF_HoteInfos, " & vbCrLf
            sSql &= vbTab & "RTD_Grille, " & vbCrLf
            sSql &= vbTab & "TSF_Division, " & vbCrLf
            sSql &= vbTab & "RTD_Config, " & vbCrLf
            sSql &= vbTab & "TSC_Tva, " & vbCrLf
            ' BAI_ArticleFacture is the name given by the rename earlier in this method. After
            ' that step the name TSC_ArticleFacture no longer exists, so it must not appear in
            ' this list.
            sSql &= vbTab & "BAI_ArticleFacture, " & vbCrLf
            sSql &= vbTab & "TSC_Tarif, " & vbCrLf
            sSql &= vbTab & "TSF_Jet, " & vbCrLf
            sSql &= vbTab & "TSC_Prix, " & vbCrLf
            sSql &= vbTab & "CFT_Article, " & vbCrLf
            sSql &= vbTab & "CFT_ArticleEcran, " & vbCrLf
            sSql &= vbTab & "ART_Article, " & vbCrLf
            sSql &= vbTab & "TSF_EtabInfos, " & vbCrLf
            sSql &= vbTab & "TSF_Etab, " & vbCrLf
            sSql &= vbTab & "TSF_JetDistrib, " & vbCrLf
            sSql &= vbTab & "TSC_Be, " & vbCrLf
            sSql &= vbTab & "TSC_BFM, " & vbCrLf
            sSql &= vbTab & "CFT_Config, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Cloture, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Constat, " & vbCrLf
            sSql &= vbTab & "ELRETRA_ConstatEnCours, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Forfait, " & vbCrLf
            sSql &= vbTab & "TSC_CptAffect, " & vbCrLf
            sSql &= vbTab & "TSC_Fqe, " & vbCrLf
            sSql &= vbTab & "GCL_Batiment, " & vbCrLf
            sSql &= vbTab & "GCL_Porte, " & vbCrLf
            sSql &= vbTab & "BAI_Bail, " & vbCrLf
            sSql &= vbTab & "GCL_Open, " & vbCrLf
            sSql &= vbTab & "RSV_Config, " & vbCrLf
            sSql &= vbTab & "ELRETRA_StatElretraForfait, " & vbCrLf
            sSql &= vbTab & "TSC_CompteEtab, " & vbCrLf
            sSql &= vbTab & "TSC_EtabCompta, " & vbCrLf
            sSql &= vbTab & "TSC_EtabRib, " & vbCrLf
            sSql &= vbTab & "TSF_EtabConfig, " & vbCrLf
            sSql &= vbTab & "ZZZ_CodageCarte, " & vbCrLf
            sSql &= vbTab & "TSF_ExploitSelf, " & vbCrLf
            sSql &= vbTab & "TSC_AnneeCivile, " & vbCrLf
            sSql &= vbTab & "TSC_Periode, " & vbCrLf
            sSql &= vbTab & "ELRETRA_BoursePeriode, " & vbCrLf
            sSql &= vbTab & "ELRETRA_SaisieMultipleHisto, " & vbCrLf
            sSql &= vbTab & "ELRETRA_SubventionPeriode, " & vbCrLf
            sSql &= vbTab & "TSC_AnneeSco, " & vbCrLf
            sSql &= vbTab & "TSF_Vacances, " & vbCrLf
            sSql &= vbTab & "TSF_User, " & vbCrLf
            sSql &= vbTab & "TSF_Note, " & vbCrLf
            sSql &= vbTab & "TSF_UsersInGroupe, " & vbCrLf
            sSql &= vbTab & "TSF_GroupeUser, " & vbCrLf
            sSql &= vbTab & "TSF_DroitGroupe, " & vbCrLf
            sSql &= vbTab & "TSF_Regime, " & vbCrLf
            sSql &= vbTab & "TSF_Niveau, " & vbCrLf
            sSql &= vbTab & "TSF_Appli, " & vbCrLf
            sSql &= vbTab & "TSF_LimiteCouvert, " & vbCrLf
            sSql &= vbTab & "RSV_Reserv, " & vbCrLf
            sSql &= vbTab & "TSC_Compte, " & vbCrLf
            sSql &= vbTab & "AID_Source, " & vbCrLf
            sSql &= vbTab & "AID_Aide, " & vbCrLf
            sSql &= vbTab & "TSC_MoyPaiement, " & vbCrLf
            sSql &= vbTab & "TSC_CompteValidation, " & vbCrLf
            sSql &= vbTab & "ELRETRA_EtabConfig, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Source, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Subvention, " & vbCrLf
            sSql &= vbTab & "ELRETRA_TypeAvance, " & vbCrLf
            sSql &= vbTab & "TSF_DroitResto, " & vbCrLf
            sSql &= vbTab & "TSF_DroitRestoGrille, " & vbCrLf
            sSql &= vbTab & "TSC_Majoration, " & vbCrLf
            sSql &= vbTab & "ACC_GroupeLecteur, " & vbCrLf
            sSql &= vbTab & "KSK_Monnayeur, " & vbCrLf
            sSql &= vbTab & "KSK_MonnayeurCaisse, " & vbCrLf
            sSql &= vbTab & "TSF_Borne, " & vbCrLf
            sSql &= vbTab & "KSK_Fonction, " & vbCrLf
            sSql &= vbTab & "ZZZ_ServeurValeur, " & vbCrLf
            sSql &= vbTab & "ZZZ_ServeurId, " & vbCrLf
            sSql &= vbTab & "ZZZ_Passerelle, " & vbCrLf
            sSql &= vbTab & "ZZZ_Parametre, " & vbCrLf
            sSql &= vbTab & "ZZZ_Config, " & vbCrLf
            ' The last name ends with the semicolon that closes the TRUNCATE. To add a table after
            ' it, move that semicolon; a trailing comma on the last entry would be a syntax error
            ' when the function is created.
            sSql &= vbTab & "ZZZ_CarteSpecial; " & vbCrLf
            sSql &= " RETURN; " & vbCrLf
            sSql &= " END;$BODY$ " & vbCrLf
            sSql &= " LANGUAGE 'plpgsql' VOLATILE; " & vbCrLf
            sSql &= " ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; " & vbCrLf
            ' This definition lasts only until the same function is redefined further down, with
            ' RTD_RetardMotif and TSC_Bareme added to its list. CREATE OR REPLACE keeps whichever
            ' body is written last, so a change to the list takes effect after commit only if it
            ' is made in the later block.
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' V47_PreparerComptesEtSoldesArticleAVendre
            ' Il faut inserer les comptes et soldes article a vendre avant d inserer les adroits dans 
            ' la table tsf_droitgroupe sinon les insertions ne se font pas car le compte est verrouille 
            ' pendant le premier update 
            sSql = "INSERT INTO TSF_Appli " & _
                                        vbTab & "(Appli_Id, Appli_Lib, Appli_AZip, Appli_Nb_Bornes_Used) " & _
                                    "VALUES " & _
                                        "   (27, 'ArticleAVendre', 'JCULZ', NULL)"
            ' The TSF_Appli row is written before the helper call that follows, in line with the
            ' comment above about preparing accounts and balances first. Appli_Id is the literal
            ' 27 rather than a NextId value, so the application gets the same id in every database
            ' this upgrade runs on, and Appli_Nb_Bornes_Used starts as NULL.
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' V47_PreparerComptesEtSoldesArticleAVendre is called on Data, and its Boolean result
            ' is handled like the SQL steps. False stops the upgrade before the TSF_DroitGroupe
            ' rows below are inserted, which keeps the order the comment above asks for. Whether
            ' its writes belong to this transaction depends on which connection it uses.
            If Not Data.V47_PreparerComptesEtSoldesArticleAVendre() Then Return False

            ' Four rights are granted to GroupeUser_Id 1: DroitGroupe_Droit_Soft values 170, 171,
            ' 172 and 173, each with DroitGroupe_Type_Acces 2 and a NULL
            ' DroitGroupe_Particularite. Each VALUES list calls NextId('TSF_DroitGroupe')
            ' separately for its own id. The numbers are joined into the text with &, which turns
            ' 170 into "170"; the uneven spaces around them are only whitespace in the SQL. sSql =
            ' sSql & ... works the same as &=, so all four INSERTs reach the server as one string.
            sSql = "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
            sSql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 170 & "              , " & 2 & ", Null ); " & vbCrLf
            sSql = sSql & " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
            sSql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 171 & "   , " & 2 & ", Null ); " & vbCrLf
            sSql = sSql & " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
            sSql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 172 & "      , " & 2 & ", Null ); " & vbCrLf
            sSql = sSql & " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
            sSql &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 173 & ", " & 2 & ", Null ); " & vbCrLf

            ' These inserts go through ExecuteInsert instead of ExecuteCommand, with the same
            ' False argument. A failure ends the upgrade before importtables5 is rewritten.
            If Not .ExecuteInsert(sSql, False) Then Return False

            ' MAJ procédure stockée importtables5
            sSql = "CREATE OR REPLACE FUNCTION importtables5(character varying, character varying, character varying, character varying, character varying)" & vbCrLf
            ' importtables5 copies restaurant and reservation data from another database into the
            ' local tables through dblink(Connect, query). The remote server runs the query text,
            ' and the AS Table1(...) list tells PostgreSQL the names and types of the returned
            ' columns. The remote queries use SELECT * or Table.*, so each list must match the
            ' remote table column for column in count, order and type, and the local INSERT ...
            ' SELECT * relies on the same order. A column added to one of these tables later must
            ' also be appended to its list here.
            sSql &= " RETURNS void AS" & vbCrLf
            sSql &= "   $BODY$DECLARE" & vbCrLf
            ' The five varchar arguments are named in call order through ALIAS FOR: the dblink
            ' connection, DateJour as the reference day, then AppliUsed, CptAffectUsed and
            ' AvecAide. The last three are only passed on to get_importwhere or spliced into
            ' remote SQL.
            sSql &= " Connect ALIAS FOR $1;" & vbCrLf
            sSql &= " DateJour ALIAS FOR $2;" & vbCrLf
            sSql &= " AppliUsed ALIAS FOR $3;" & vbCrLf
            sSql &= " CptAffectUsed ALIAS FOR $4;" & vbCrLf
            sSql &= " AvecAide ALIAS FOR $5;" & vbCrLf
            sSql &= "   BEGIN" & vbCrLf
            sSql &= " -- Récupération des données Resto + Reserv" & vbCrLf
            ' TSF_DroitResto, TSF_DroitRestoGrille, TSF_RegimeDroitResto, RSV_Reserv and
            ' TSF_Preparation are copied whole, with no WHERE on the remote side. Only the tables
            ' tied to individual hotes, journal rows or balances go through get_importwhere.
            sSql &= " INSERT INTO TSF_DroitResto" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " droitresto_id numeric," & vbCrLf
            sSql &= " appli_id numeric," & vbCrLf
            sSql &= " droitresto_elecom int2," & vbCrLf
            sSql &= " droitresto_en_service bool," & vbCrLf
            sSql &= " droitresto_borne int2," & vbCrLf
            sSql &= " droitresto_note varchar(50)," & vbCrLf
            sSql &= " droitresto_lib varchar(50)" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_DroitRestoGrille" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " droitrestogrille_id numeric," & vbCrLf
            sSql &= " droitresto_id numeric," & vbCrLf
            sSql &= " droitrestogrille_semaine int2," & vbCrLf
            sSql &= " droitrestogrille_usage int2," & vbCrLf
            sSql &= " droitrestogrille_lun char(168)," & vbCrLf
            sSql &= " droitrestogrille_mar char(168)," & vbCrLf
            sSql &= " droitrestogrille_mer char(168)," & vbCrLf
            sSql &= " droitrestogrille_jeu char(168)," & vbCrLf
            sSql &= " droitrestogrille_ven char(168)," & vbCrLf
            sSql &= " droitrestogrille_sam char(168)," & vbCrLf
            sSql &= " droitrestogrille_dim char(168)" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_HoteDroitResto" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_HoteDroitResto.*" & vbCrLf
            sSql &= " FROM TSF_HoteDroitResto" & vbCrLf
            ' The WHERE clause is built locally. get_importwhere(DateJour, table name, AppliUsed,
            ' CptAffectUsed, AvecAide) returns SQL text, and || splices it into the remote query.
            ' Inside the plpgsql literal, ' || ... || ' closes and reopens the string, which is
            ' how a local value becomes part of the remote text. Whatever that function returns
            ' must therefore be a valid condition in the remote database and may name only columns
            ' available in this query's FROM.
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteDroitResto', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " droitresto_id numeric," & vbCrLf
            sSql &= " hote_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_RegimeDroitResto" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " regime_id numeric," & vbCrLf
            sSql &= " droitresto_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSC_JournalResto" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            ' TSC_JournalResto rows are selected through their parent TSC_Journal, so the filter
            ' requested is the one for 'TSC_Journal'. The INNER JOIN drops any resto row whose
            ' journal row does not exist on the remote side.
            sSql &= " FROM dblink(Connect, 'SELECT TSC_JournalResto.* " & vbCrLf
            sSql &= " FROM TSC_JournalResto" & vbCrLf
            sSql &= " INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " journalresto_id numeric," & vbCrLf
            sSql &= " journal_id numeric," & vbCrLf
            sSql &= " journalresto_borne int2," & vbCrLf
            sSql &= " journalresto_tag varchar(50)," & vbCrLf
            sSql &= " journalresto_cft_service int2," & vbCrLf
            sSql &= " journalresto_cft_ticket int2," & vbCrLf
            sSql &= " journalresto_cft_plateau bool," & vbCrLf
            sSql &= " journalresto_lib_tarif varchar(50)," & vbCrLf
            sSql &= " journalresto_mnt_tarif int4," & vbCrLf
            sSql &= " facture_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO RSV_Reserv" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM RSV_Reserv')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " reserv_id numeric," & vbCrLf
            sSql &= " reserv_borne_reserv int2," & vbCrLf
            sSql &= " reserv_elecom int2," & vbCrLf
            sSql &= " reserv_borne_self int2," & vbCrLf
            sSql &= " reserv_debut time," & vbCrLf
            sSql &= " reserv_fin time," & vbCrLf
            sSql &= " reserv_usage int2," & vbCrLf
            sSql &= " reserv_pour int2," & vbCrLf
            sSql &= " reserv_lib varchar(50)," & vbCrLf
            sSql &= " appli_id numeric," & vbCrLf
            sSql &= " reserv_jour_reserv int2" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO RSV_Passage" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT RSV_Passage.* " & vbCrLf
            sSql &= " FROM RSV_Passage" & vbCrLf
            sSql &= " WHERE RSV_Passage.Passage_Ok" & vbCrLf
            ' Only successful passages (Passage_Ok true) reserved for DateJour or later are taken.
            ' The tripled quotes produce a quoted literal in the remote text: with DateJour
            ' holding D, the remote condition reads Passage_Reserv_Pour >= 'D'. The remote server
            ' converts 'D' to a date, so DateJour must be in a format that server accepts. A
            ' passage reserved for the day before D is left behind.
            sSql &= " AND RSV_Passage.Passage_Reserv_Pour >= ''' || DateJour || '''" & vbCrLf
            sSql &= " AND ' || get_importwhere(DateJour, 'RSV_Passage', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " passage_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " passage_usage int2," & vbCrLf
            sSql &= " passage_reserv_manuel bool," & vbCrLf
            sSql &= " passage_reserv_le timestamp," & vbCrLf
            sSql &= " passage_reserv_pour date," & vbCrLf
            sSql &= " passage_borne_self int2," & vbCrLf
            sSql &= " passage_borne_reserv int2," & vbCrLf
            sSql &= " appli_id numeric," & vbCrLf
            sSql &= " passage_local bool," & vbCrLf
            sSql &= " passage_num_serie numeric," & vbCrLf
            sSql &= " passage_ok bool, " & vbCrLf
            sSql &= " passage_anomalie int8" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_Preparation" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM TSF_Preparation')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " preparation_id numeric," & vbCrLf
            sSql &= " preparation_date timestamp," & vbCrLf
            sSql &= " preparation_reception timestamp" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " --Suppression des données du solde" & vbCrLf
            ' TSC_HoteCompteSolde is emptied before it is refilled; the other tables in this
            ' function only receive INSERTs. Running importtables5 again therefore replaces the
            ' balances instead of adding a second copy, while the other tables keep whatever rows
            ' they already had.
            sSql &= " DELETE FROM TSC_HoteCompteSolde;" & vbCrLf
            sSql &= " INSERT INTO TSC_HoteCompteSolde" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSC_HoteCompteSolde.* " & vbCrLf
            sSql &= "   FROM TSC_HoteCompteSolde" & vbCrLf
            sSql &= "    WHERE Compte_Id IN (" & vbCrLf
            sSql &= "      SELECT DISTINCT Compte_Id " & vbCrLf
            sSql &= "         FROM TSC_CptAffect" & vbCrLf
            ' CptAffectUsed is spliced raw between the parentheses of IN (...), with no quoting
            ' added. The caller must pass it already formatted as a comma-separated list of SQL
            ' literals; for example, a value of 'A','B' yields IN ('A','B' )). An empty value
            ' produces IN ( ) and the remote query fails, and a NULL one makes the whole query
            ' text NULL. Balances are kept only for accounts listed in TSC_CptAffect for those
            ' applications, then filtered further by get_importwhere.
            sSql &= "      WHERE CptAffect_Application IN ('  || CptAffectUsed || ' " & vbCrLf
            sSql &= " )) AND ' || get_importwhere(DateJour, 'TSC_HoteCompteSolde', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " compte_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " hotecomptesolde_solde bigint," & vbCrLf
            sSql &= " periode_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " RETURN;" & vbCrLf
            sSql &= " END;$BODY$" & vbCrLf
            sSql &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
            ' ALTER FUNCTION must repeat the five argument types exactly. A different list names
            ' another function that does not exist, and the batch fails.
            sSql &= " ALTER FUNCTION importtables5(character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;"
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' MULTISITE - ajout des motifs de retard
            sSql = " CREATE TABLE rtd_retardmotif"
            ' rtd_retardmotif is a lookup list of retard motifs, each with a code of up to 20
            ' characters and a label of up to 50. There is no foreign key between it and
            ' rtd_retard; rtd_retard receives copies of the code and label instead. A retard
            ' therefore keeps the wording it was recorded with even if the motif row is edited or
            ' deleted, and deleting a motif is never blocked.
            sSql &= " ("
            sSql &= "   retardmotif_id numeric NOT NULL, "
            sSql &= "   retardmotif_code varchar(20) NOT NULL, "
            sSql &= "   retardmotif_lib varchar(50) NOT NULL, "
            sSql &= "   CONSTRAINT pk_rtd_retardmotif PRIMARY KEY (retardmotif_id)"
            sSql &= " ) "
            sSql &= " WITH OIDS;" & vbCrLf
            sSql &= " ALTER TABLE rtd_retardmotif OWNER TO postgres;" & vbCrLf
            sSql &= " COMMENT ON COLUMN rtd_retardmotif.retardmotif_id IS 'Identifiant motif de retard';" & vbCrLf
            sSql &= " COMMENT ON COLUMN rtd_retardmotif.retardmotif_code IS 'Code du motif de retard';" & vbCrLf
            sSql &= " COMMENT ON COLUMN rtd_retardmotif.retardmotif_lib IS 'Libellé du motif de retard';" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' The two new rtd_retard columns are nullable and have no default, so existing retards
            ' get NULL for both. Their sizes match retardmotif_code and retardmotif_lib, so a
            ' value copied from rtd_retardmotif always fits. ADD COLUMN appends them after the
            ' existing columns, which is why the RTD_Retard list in importtables3 below has them
            ' last.
            sSql = " ALTER TABLE rtd_retard ADD COLUMN retardmotif_code varchar(20);" & vbCrLf
            sSql &= " COMMENT ON COLUMN rtd_retard.retardmotif_code IS 'Code du motif de retard';" & vbCrLf
            sSql &= " ALTER TABLE rtd_retard ADD COLUMN retardmotif_lib varchar(50);" & vbCrLf
            sSql &= " COMMENT ON COLUMN rtd_retard.retardmotif_lib IS 'Libellé du motif de retard';" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            'MAJ procédure stockée deleteTablesDistantes
            sSql = "CREATE OR REPLACE FUNCTION deletetablesdistantes() " & vbCrLf
            ' This is the second definition of deletetablesdistantes in this method, and the one
            ' that remains after commit. It differs from the earlier one only by also truncating
            ' RTD_RetardMotif and TSC_Bareme, the two tables created by this upgrade that the
            ' import functions refill.
            sSql &= " RETURNS void AS " & vbCrLf
            sSql &= " $BODY$BEGIN " & vbCrLf
            sSql &= " TRUNCATE " & vbCrLf
            sSql &= vbTab & "ACC_Regroupement, " & vbCrLf
            sSql &= vbTab & "ACC_RegroupementLecteur, " & vbCrLf
            sSql &= vbTab & "ACC_Lecteur, " & vbCrLf
            sSql &= vbTab & "ACC_GroupeLecteur, " & vbCrLf
            sSql &= vbTab & "ACC_HoteLecteur, " & vbCrLf
            sSql &= vbTab & "ACC_Passage, " & vbCrLf
            sSql &= vbTab & "TSF_Preparation, " & vbCrLf
            sSql &= vbTab & "TSF_DroitResto, " & vbCrLf
            sSql &= vbTab & "TSF_DroitRestoGrille, " & vbCrLf
            sSql &= vbTab & "TSF_HoteDroitResto, " & vbCrLf
            sSql &= vbTab & "TSF_RegimeDroitResto, " & vbCrLf
            sSql &= vbTab & "TSF_Groupe, " & vbCrLf
            sSql &= vbTab & "TSF_GroupeHote, " & vbCrLf
            sSql &= vbTab & "TSF_HoteProfil, " & vbCrLf
            sSql &= vbTab & "TSF_Opposition, " & vbCrLf
            sSql &= vbTab & "TSF_Quota, " & vbCrLf
            sSql &= vbTab & "TSC_HoteCompteSolde, " & vbCrLf
            sSql &= vbTab & "INT_CreationCompte, " & vbCrLf
            sSql &= vbTab & "TSF_Hote, " & vbCrLf
            sSql &= vbTab & "AID_HoteAide, " & vbCrLf
            sSql &= vbTab & "BAI_FraisRetenus, " & vbCrLf
            sSql &= vbTab & "BAI_HoteBail, " & vbCrLf
            sSql &= vbTab & "TSF_CarteRemplace, " & vbCrLf
            sSql &= vbTab & "CFT_Interdit, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Creance, " & vbCrLf
            sSql &= vbTab & "ELRETRA_SousCreance, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Ro, " & vbCrLf
            sSql &= vbTab & "ELRETRA_BourseAttrib, " & vbCrLf
            sSql &= vbTab & "ELRETRA_ConstatCreance, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Rappel, " & vbCrLf
            sSql &= vbTab & "ELRETRA_RmFixe, " & vbCrLf
            sSql &= vbTab & "ELRETRA_RmVar, " & vbCrLf
            sSql &= vbTab & "GCL_HoteTypeHote, " & vbCrLf
            sSql &= vbTab & "GCL_Pret, " & vbCrLf
            sSql &= vbTab & "TSF_Document, " & vbCrLf
            sSql &= vbTab & "TSF_Message, " & vbCrLf
            sSql &= vbTab & "TSF_PlanningPresence, " & vbCrLf
            sSql &= vbTab & "TSC_Journal, " & vbCrLf
            sSql &= vbTab & "CFT_Conso, " & vbCrLf
            sSql &= vbTab & "ART_Conso, " & vbCrLf
            sSql &= vbTab & "TSC_JournalEncaiss, " & vbCrLf
            sSql &= vbTab & "TSC_JournalCreance, " & vbCrLf
            sSql &= vbTab & "TSC_JournalPhotocopie, " & vbCrLf
            sSql &= vbTab & "TSC_JournalPrecontrol, " & vbCrLf
            sSql &= vbTab & "TSC_JournalReservation, " & vbCrLf
            sSql &= vbTab & "RSV_Passage, " & vbCrLf
            sSql &= vbTab & "RTD_Presence, " & vbCrLf
            ' RTD_RetardMotif is indented with spaces instead of a tab, which makes no difference
            ' to the SQL. It has no foreign key link with RTD_Retard, so its place in the list is
            ' free.
            sSql &= "   RTD_RetardMotif, " & vbCrLf
            sSql &= vbTab & "RTD_Retard, " & vbCrLf
            sSql &= vbTab & "SND_SondageHote, " & vbCrLf
            sSql &= vbTab & "ELRETRA_SubventionAttrib, " & vbCrLf
            sSql &= vbTab & "TSC_Caution, " & vbCrLf
            sSql &= vbTab & "TSC_DiskTG, " & vbCrLf
            sSql &= vbTab & "TSC_Facture, " & vbCrLf
            sSql &= vbTab & "TSC_DetailFacture, " & vbCrLf
            sSql &= vbTab & "TSC_HoteRib, " & vbCrLf
            sSql &= vbTab & "TSC_HoteCompte, " & vbCrLf
            sSql &= vbTab & "TSC_HoteMajoration, " & vbCrLf
            sSql &= vbTab & "TSC_HoteTarif, " & vbCrLf
            sSql &= vbTab & "TSC_JournalResto, " & vbCrLf
            sSql &= vbTab & "TSF_Automatic, " & vbCrLf
            sSql &= vbTab & "TSF_EventFiche, " & vbCrLf
            sSql &= vbTab & "TSF_HotePrioritaireOccas, " & vbCrLf
            sSql &= vbTab & "TSF_HoteMemo, " & vbCrLf
            sSql &= vbTab & "VOY_HoteVoyage, " & vbCrLf
            sSql &= vbTab & "KSK_Encaiss, " & vbCrLf
            sSql &= vbTab & "KSK_JetVendu, " & vbCrLf
            sSql &= vbTab & "KSK_Prelev, " & vbCrLf
            sSql &= vbTab & "TSF_HoteInfos, " & vbCrLf
            sSql &= vbTab & "RTD_Grille, " & vbCrLf
            sSql &= vbTab & "TSF_Division, " & vbCrLf
            sSql &= vbTab & "RTD_Config, " & vbCrLf
            sSql &= vbTab & "TSC_Tva, " & vbCrLf
            sSql &= vbTab & "BAI_ArticleFacture, " & vbCrLf
            sSql &= vbTab & "TSC_Tarif, " & vbCrLf
            sSql &= vbTab & "TSF_Jet, " & vbCrLf
            sSql &= vbTab & "TSC_Prix, " & vbCrLf
            sSql &= vbTab & "CFT_Article, " & vbCrLf
            sSql &= vbTab & "CFT_ArticleEcran, " & vbCrLf
            sSql &= vbTab & "ART_Article, " & vbCrLf
            sSql &= vbTab & "TSF_EtabInfos, " & vbCrLf
            sSql &= vbTab & "TSF_Etab, " & vbCrLf
            sSql &= vbTab & "TSF_JetDistrib, " & vbCrLf
            sSql &= vbTab & "TSC_Be, " & vbCrLf
            sSql &= vbTab & "TSC_BFM, " & vbCrLf
            sSql &= vbTab & "CFT_Config, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Cloture, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Constat, " & vbCrLf
            sSql &= vbTab & "ELRETRA_ConstatEnCours, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Forfait, " & vbCrLf
            sSql &= vbTab & "TSC_CptAffect, " & vbCrLf
            sSql &= vbTab & "TSC_Fqe, " & vbCrLf
            sSql &= vbTab & "GCL_Batiment, " & vbCrLf
            sSql &= vbTab & "GCL_Porte, " & vbCrLf
            sSql &= vbTab & "BAI_Bail, " & vbCrLf
            sSql &= vbTab & "GCL_Open, " & vbCrLf
            sSql &= vbTab & "RSV_Config, " & vbCrLf
            sSql &= vbTab & "ELRETRA_StatElretraForfait, " & vbCrLf
            sSql &= vbTab & "TSC_CompteEtab, " & vbCrLf
            sSql &= vbTab & "TSC_EtabCompta, " & vbCrLf
            sSql &= vbTab & "TSC_EtabRib, " & vbCrLf
            sSql &= vbTab & "TSF_EtabConfig, " & vbCrLf
            sSql &= vbTab & "ZZZ_CodageCarte, " & vbCrLf
            sSql &= vbTab & "TSF_ExploitSelf, " & vbCrLf
            sSql &= vbTab & "TSC_AnneeCivile, " & vbCrLf
            sSql &= vbTab & "TSC_Periode, " & vbCrLf
            sSql &= vbTab & "ELRETRA_BoursePeriode, " & vbCrLf
            sSql &= vbTab & "ELRETRA_SaisieMultipleHisto, " & vbCrLf
            sSql &= vbTab & "ELRETRA_SubventionPeriode, " & vbCrLf
            sSql &= vbTab & "TSC_AnneeSco, " & vbCrLf
            sSql &= vbTab & "TSF_Vacances, " & vbCrLf
            sSql &= vbTab & "TSF_User, " & vbCrLf
            sSql &= vbTab & "TSF_Note, " & vbCrLf
            sSql &= vbTab & "TSF_UsersInGroupe, " & vbCrLf
            sSql &= vbTab & "TSF_GroupeUser, " & vbCrLf
            sSql &= vbTab & "TSF_DroitGroupe, " & vbCrLf
            sSql &= vbTab & "TSF_Regime, " & vbCrLf
            sSql &= vbTab & "TSF_Niveau, " & vbCrLf
            sSql &= vbTab & "TSF_Appli, " & vbCrLf
            sSql &= vbTab & "TSF_LimiteCouvert, " & vbCrLf
            sSql &= vbTab & "RSV_Reserv, " & vbCrLf
            sSql &= vbTab & "TSC_Compte, " & vbCrLf
            ' TSC_Bareme appears in the same TRUNCATE as AID_Aide, which now holds a foreign key
            ' to it. Listed without AID_Aide, PostgreSQL would refuse to truncate it.
            sSql &= vbTab & "TSC_Bareme, " & vbCrLf
            sSql &= vbTab & "AID_Source, " & vbCrLf
            sSql &= vbTab & "AID_Aide, " & vbCrLf
            sSql &= vbTab & "TSC_MoyPaiement, " & vbCrLf
            sSql &= vbTab & "TSC_CompteValidation, " & vbCrLf
            sSql &= vbTab & "ELRETRA_EtabConfig, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Source, " & vbCrLf
            sSql &= vbTab & "ELRETRA_Subvention, " & vbCrLf
            sSql &= vbTab & "ELRETRA_TypeAvance, " & vbCrLf
            sSql &= vbTab & "TSF_DroitResto, " & vbCrLf
            sSql &= vbTab & "TSF_DroitRestoGrille, " & vbCrLf
            sSql &= vbTab & "TSC_Majoration, " & vbCrLf
            sSql &= vbTab & "ACC_GroupeLecteur, " & vbCrLf
            sSql &= vbTab & "KSK_Monnayeur, " & vbCrLf
            sSql &= vbTab & "KSK_MonnayeurCaisse, " & vbCrLf
            sSql &= vbTab & "TSF_Borne, " & vbCrLf
            sSql &= vbTab & "KSK_Fonction, " & vbCrLf
            sSql &= vbTab & "ZZZ_ServeurValeur, " & vbCrLf
            sSql &= vbTab & "ZZZ_ServeurId, " & vbCrLf
            sSql &= vbTab & "ZZZ_Passerelle, " & vbCrLf
            sSql &= vbTab & "ZZZ_Parametre, " & vbCrLf
            sSql &= vbTab & "ZZZ_Config, " & vbCrLf
            sSql &= vbTab & "ZZZ_CarteSpecial; " & vbCrLf
            sSql &= " RETURN; " & vbCrLf
            sSql &= " END;$BODY$ " & vbCrLf
            sSql &= " LANGUAGE 'plpgsql' VOLATILE; " & vbCrLf
            sSql &= " ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; " & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' MAJ fonction plpgsql importtables3
            sSql = " CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" & vbCrLf
            ' importtables3 copies hote data: RTD configuration and grids, RTD_RetardMotif,
            ' TSF_JetDistrib and TSF_Jet, divisions, hote records with the rows attached to them,
            ' and a recomputed TSC_HoteCompte balance. It takes two more arguments than
            ' importtables5, DateDebut and DateFin, which only bound the TSF_PlanningPresence
            ' copy. DateJour drives every other date condition and every get_importwhere call.
            sSql &= " RETURNS void AS" & vbCrLf
            sSql &= "$BODY$DECLARE" & vbCrLf
            sSql &= " Connect ALIAS FOR $1;" & vbCrLf
            sSql &= " DateJour ALIAS FOR $2;" & vbCrLf
            sSql &= " DateDebut ALIAS FOR $3;" & vbCrLf
            sSql &= " DateFin ALIAS FOR $4;" & vbCrLf
            sSql &= " AppliUsed ALIAS FOR $5;" & vbCrLf
            sSql &= " CptAffectUsed ALIAS FOR $6;" & vbCrLf
            sSql &= " AvecAide ALIAS FOR $7;" & vbCrLf
            sSql &= "BEGIN" & vbCrLf
            sSql &= " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
            sSql &= " INSERT INTO RTD_Config" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " config_id numeric," & vbCrLf
            sSql &= " config_message_prof varchar(100)," & vbCrLf
            sSql &= " config_message_tut varchar(100)," & vbCrLf
            sSql &= " config_message_sms varchar(120)" & vbCrLf
            sSql &= " );" & vbCrLf

            ' MULTISITE - ajout des motifs de retard
            sSql = sSql & " INSERT INTO RTD_RetardMotif" & vbCrLf
            ' The RTD_RetardMotif copy matches the table created earlier in this method. The
            ' remote database must already have rtd_retardmotif; if it does not, dblink raises an
            ' error and the whole import call fails. The motifs are copied whole, with no filter.
            sSql = sSql & " SELECT *" & vbCrLf
            sSql = sSql & " FROM dblink(Connect, 'SELECT * FROM RTD_RetardMotif')" & vbCrLf
            sSql = sSql & " AS Table1(" & vbCrLf
            sSql = sSql & " retardmotif_id numeric," & vbCrLf
            sSql = sSql & " retardmotif_code varchar(20)," & vbCrLf
            sSql = sSql & " retardmotif_lib varchar(50)" & vbCrLf
            sSql = sSql & " );" & vbCrLf

            sSql &= " INSERT INTO RTD_Grille" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " grille_id numeric," & vbCrLf
            sSql &= " grille_lun char(168)," & vbCrLf
            sSql &= " grille_mar char(168)," & vbCrLf
            sSql &= " grille_mer char(168)," & vbCrLf
            sSql &= " grille_jeu char(168)," & vbCrLf
            sSql &= " grille_ven char(168)," & vbCrLf
            sSql &= " grille_sam char(168)," & vbCrLf
            sSql &= " grille_dim char(168)," & vbCrLf
            sSql &= " grille_lib varchar(20)" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_JetDistrib" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " jetdistrib_id numeric," & vbCrLf
            sSql &= " jetdistrib_lib varchar(20)," & vbCrLf
            sSql &= " etab_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            ' Only jets that are neither burned nor purged are copied, meaning Jet_Brule and
            ' Jet_Purge are both NULL; a jet with either timestamp set stays on the remote side.
            ' The TSF_Quota query below reuses the same two conditions to keep quotas tied to such
            ' jets.
            sSql &= " INSERT INTO TSF_Jet" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
            sSql &= " FROM TSF_Jet" & vbCrLf
            sSql &= " WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
            sSql &= " AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " jet_id numeric," & vbCrLf
            sSql &= " jetdistrib_id numeric," & vbCrLf
            sSql &= " jet_cj int8," & vbCrLf
            sSql &= " tarif_id numeric," & vbCrLf
            sSql &= " jet_active timestamp," & vbCrLf
            sSql &= " jet_brule timestamp," & vbCrLf
            sSql &= " jet_purge timestamp," & vbCrLf
            sSql &= " jet_utilisateur varchar(80)," & vbCrLf
            sSql &= " jet_memo varchar(250)," & vbCrLf
            sSql &= " tarif_mnt int4" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_Division" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
            sSql &= " FROM TSF_Division" & vbCrLf
            ' Only divisions whose Division_Sortante is False are copied. A NULL in that column
            ' also excludes the row, since NULL = False is not true.
            sSql &= " WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " division_id numeric," & vbCrLf
            sSql &= " etab_id numeric," & vbCrLf
            sSql &= " niveau_id numeric," & vbCrLf
            sSql &= " grille_id numeric," & vbCrLf
            sSql &= " division_divcod varchar(50)," & vbCrLf
            sSql &= " division_lib varchar(20)," & vbCrLf
            sSql &= " division_sortante bool" & vbCrLf
            sSql &= " );" & vbCrLf
            ' Infos rows are inserted before TSF_Hote, whose rows carry a hoteinfos_id pointing at
            ' them. The column list is long and positional: an entry out of place would load data
            ' into the wrong local column or fail on a type mismatch, so edits must keep the
            ' remote table's order.
            sSql &= " INSERT INTO TSF_HoteInfos" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
            sSql &= " FROM TSF_HoteInfos" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " hoteinfos_id numeric," & vbCrLf
            sSql &= " hoteinfos_tel_dom varchar(20)," & vbCrLf
            sSql &= " hoteinfos_tel_bur varchar(20)," & vbCrLf
            sSql &= " hoteinfos_erenom varchar(30)," & vbCrLf
            sSql &= " hoteinfos_erepre varchar(30)," & vbCrLf
            sSql &= " hoteinfos_ereadr1 varchar(30)," & vbCrLf
            sSql &= " hoteinfos_ereadr2 varchar(30)," & vbCrLf
            sSql &= " hoteinfos_erelcom varchar(30)," & vbCrLf
            sSql &= " hoteinfos_erecld char(6)," & vbCrLf
            sSql &= " hoteinfos_elenoet char(5)," & vbCrLf
            sSql &= " hoteinfos_ereno char(5)," & vbCrLf
            sSql &= " hoteinfos_mail1 varchar(50)," & vbCrLf
            sSql &= " hoteinfos_mail2 varchar(50)," & vbCrLf
            sSql &= " hoteinfos_web varchar(50)," & vbCrLf
            sSql &= " hoteinfos_identifiant varchar(15)," & vbCrLf
            sSql &= " hoteinfos_annexe varchar(20)," & vbCrLf
            sSql &= " hoteinfos_gsm varchar(14)," & vbCrLf
            sSql &= " hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
            sSql &= " hoteinfos_corres_debut date," & vbCrLf
            sSql &= " hoteinfos_corres_fin date," & vbCrLf
            sSql &= " hoteinfos_redoublant bool," & vbCrLf
            sSql &= " hoteinfos_tag1 varchar(50)," & vbCrLf
            sSql &= " hoteinfos_tag2 varchar(50)," & vbCrLf
            sSql &= " hoteinfos_lastmodif date," & vbCrLf
            sSql &= " hoteinfos_bookmark1 bool," & vbCrLf
            sSql &= " hoteinfos_bookmark2 bool," & vbCrLf
            sSql &= " hoteinfos_bookmark3 bool," & vbCrLf
            sSql &= " hoteinfos_creation date," & vbCrLf
            sSql &= " hoteinfos_immatriculation varchar(25)," & vbCrLf
            sSql &= " hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
            sSql &= " hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
            sSql &= " hoteinfos_erenom_bis varchar(30)," & vbCrLf
            sSql &= " hoteinfos_erepre_bis varchar(30)," & vbCrLf
            sSql &= " hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
            sSql &= " hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
            sSql &= " hoteinfos_erecld_bis char(6)," & vbCrLf
            sSql &= " hoteinfos_erelcom_bis varchar(30)," & vbCrLf
            sSql &= " hoteinfos_mail2_bis varchar(50)," & vbCrLf
            sSql &= " hoteinfos_gsm_tuteur_bis varchar(15)," & vbCrLf
            sSql &= " hoteinfos_ine char(11)," & vbCrLf
            sSql &= " hoteinfos_numelv numeric," & vbCrLf
            ' This piece has no CRLF, but the next one begins with a space, so the two column
            ' definitions stay separate in the generated text.
            sSql &= " hoteinfos_loginservice varchar(20),"
            sSql &= " hoteinfos_pwdservice varchar(20)," & vbCrLf
            sSql &= " hoteinfos_autoriseservice bool," & vbCrLf
            sSql &= " hoteinfos_bloquelogin bool" & vbCrLf
            sSql &= " );" & vbCrLf
            ' Which hotes are imported is decided entirely by get_importwhere for 'TSF_Hote'. The
            ' dependent tables below each call it again with their own table name, so keeping them
            ' consistent with the imported hotes is up to that function.
            sSql &= " INSERT INTO TSF_Hote" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
            sSql &= " FROM TSF_Hote" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " regime_id numeric," & vbCrLf
            sSql &= " division_id numeric," & vbCrLf
            sSql &= " etab_id numeric," & vbCrLf
            sSql &= " hoteinfos_id numeric," & vbCrLf
            sSql &= " hote_elecom int2," & vbCrLf
            sSql &= " hote_elenom varchar(25)," & vbCrLf
            sSql &= " hote_elepre varchar(25)," & vbCrLf
            sSql &= " hote_carte int4," & vbCrLf
            sSql &= " hote_carte2 varchar(20)," & vbCrLf
            sSql &= " hote_mode int2," & vbCrLf
            sSql &= " hote_carte_pass bool," & vbCrLf
            sSql &= " hote_elesexe char(1)," & vbCrLf
            sSql &= " hote_photo varchar(255)," & vbCrLf
            sSql &= " hote_cas_particulier bool," & vbCrLf
            sSql &= " hote_naissance date," & vbCrLf
            sSql &= " hote_fiche_bloque bool," & vbCrLf
            sSql &= " hote_supprime bool," & vbCrLf
            sSql &= " hote_cache bool," & vbCrLf
            sSql &= " hote_carte_codee int4," & vbCrLf
            sSql &= " hote_date_sortie date," & vbCrLf
            sSql &= " hote_carte_expiration date," & vbCrLf
            sSql &= " hote_pwd varchar(10)," & vbCrLf
            sSql &= " hote_carte3 varchar(20)" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_HoteMemo" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
            sSql &= " FROM TSF_HoteMemo" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " hotememo_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " hotememo_memo1 text," & vbCrLf
            sSql &= " hotememo_memo2 text, " & vbCrLf
            sSql &= " hotememo_memo3 text " & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_Message" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
            sSql &= " FROM TSF_Message" & vbCrLf
            ' A message is kept when its display end is DateJour or later, or when it has no end.
            ' The IS Null branch is needed because a NULL Message_Aff_Fin makes the >= comparison
            ' unknown, which WHERE treats as false. With DateJour = D, a message ending the day
            ' before D is dropped and one ending on D is kept.
            sSql &= " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
            sSql &= " OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
            sSql &= " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " message_id numeric," & vbCrLf
            sSql &= " message_lib varchar(255)," & vbCrLf
            sSql &= " message_aff_debut date," & vbCrLf
            sSql &= " message_aff_fin date," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " message_date_lecture timestamp," & vbCrLf
            sSql &= " message_acquitte boolean" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_PlanningPresence" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
            sSql &= " FROM TSF_PlanningPresence" & vbCrLf
            ' Presence rows are limited to the range from DateDebut to DateFin, both ends
            ' included. With DateDebut equal to DateFin, exactly one day is copied; a DateDebut
            ' later than DateFin selects nothing.
            sSql &= " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
            sSql &= " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
            sSql &= " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " planningpresence_id numeric," & vbCrLf
            sSql &= " planningpresence_date date," & vbCrLf
            sSql &= " hote_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_Groupe" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " groupe_id numeric," & vbCrLf
            sSql &= " groupe_lib varchar(20)," & vbCrLf
            sSql &= " groupe_note varchar(50)" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_GroupeHote" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
            sSql &= " FROM TSF_GroupeHote" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " groupe_id numeric," & vbCrLf
            sSql &= " hote_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_HoteProfil" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
            sSql &= " FROM TSF_HoteProfil" & vbCrLf
            ' Profiles are read through an INNER JOIN on TSF_Hote, so a profile whose hote row
            ' does not exist remotely is skipped. The condition from get_importwhere can use
            ' TSF_Hote columns as well as TSF_HoteProfil ones.
            sSql &= " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " hoteprofil_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " groupe_id numeric," & vbCrLf
            sSql &= " hoteprofil_pass_max_passages int2," & vbCrLf
            sSql &= " hoteprofil_pass_self_valid date," & vbCrLf
            sSql &= " hoteprofil_pass_self_repas int2," & vbCrLf
            sSql &= " hoteprofil_pass_acces_valid date," & vbCrLf
            sSql &= " hoteprofil_reserve int2," & vbCrLf
            sSql &= " hoteprofil_self int2," & vbCrLf
            sSql &= " hoteprofil_general int2," & vbCrLf
            sSql &= " hoteprofil_acces int2," & vbCrLf
            sSql &= " hoteprofil_cafeteria int2," & vbCrLf
            sSql &= " hoteprofil_forfait_module int2," & vbCrLf
            sSql &= " config_id numeric," & vbCrLf
            sSql &= " hoteprofil_photocopie int2," & vbCrLf
            sSql &= " hoteprofil_photocopie_mntnegatif integer," & vbCrLf
            sSql &= " hoteprofil_photocopie_debut date," & vbCrLf
            sSql &= " hoteprofil_photocopie_fin date" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_Opposition" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
            sSql &= " FROM TSF_Opposition" & vbCrLf
            ' Oppositions still in force on DateJour, or with no end date, are kept, with the same
            ' NULL handling as for messages.
            sSql &= " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
            sSql &= " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " opposition_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " appli_id numeric," & vbCrLf
            sSql &= " groupe_id numeric," & vbCrLf
            sSql &= " opposition_debut date," & vbCrLf
            sSql &= " opposition_raison varchar(50)," & vbCrLf
            sSql &= " opposition_usage int2," & vbCrLf
            sSql &= " opposition_borne int2," & vbCrLf
            sSql &= " opposition_fin date," & vbCrLf
            sSql &= " opposition_generer_par int2" & vbCrLf
            sSql &= " );" & vbCrLf
            ' The last two entries, retardmotif_code and retardmotif_lib, are the columns this
            ' upgrade appends to rtd_retard. The remote side sends RTD_Retard.*, so the source
            ' database must have those two columns as well. A source without them returns nine
            ' columns against this eleven-column list, and dblink rejects the result.
            sSql &= " INSERT INTO RTD_Retard" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT RTD_Retard.*" & vbCrLf
            sSql &= " FROM RTD_Retard" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'RTD_Retard', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1( " & vbCrLf
            sSql &= "  retard_id numeric, " & vbCrLf
            sSql &= "  hote_id numeric, " & vbCrLf
            sSql &= "  retard_manuel bool, " & vbCrLf
            sSql &= "  retard_sms bool, " & vbCrLf
            sSql &= "  retard_date_heure timestamp, " & vbCrLf
            sSql &= "  retard_acquitte timestamp, " & vbCrLf
            sSql &= "  retard_lettre timestamp, " & vbCrLf
            sSql &= "  retard_local bool, " & vbCrLf
            sSql &= "  retard_num_serie numeric, " & vbCrLf
            sSql &= "  retardmotif_code varchar(20)," & vbCrLf
            sSql &= "  retardmotif_lib varchar(50)" & vbCrLf
            sSql &= "); " & vbCrLf
            ' A quota is copied when it has not ended by DateJour, or has no end, and it either
            ' belongs to a jet that is neither burned nor purged or passes get_importwhere for
            ' 'TSF_Quota'. The LEFT JOIN keeps quotas with no jet; for them Jet_Id IS NOT Null is
            ' false, so only the get_importwhere branch can select them. For example, a quota
            ' ending on D with a live jet is taken even if the filter would reject it, while a
            ' quota on a burned jet is taken only if the filter accepts it.
            sSql &= " INSERT INTO TSF_Quota" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
            sSql &= " FROM TSF_Quota" & vbCrLf
            sSql &= " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
            sSql &= " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
            sSql &= " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
            sSql &= " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & vbCrLf
            sSql &= " ) ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " quota_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " appli_id numeric," & vbCrLf
            sSql &= " groupe_id numeric," & vbCrLf
            sSql &= " quota_qte int4," & vbCrLf
            sSql &= " quota_mnt int4," & vbCrLf
            sSql &= " quota_borne int2," & vbCrLf
            sSql &= " quota_usage int2," & vbCrLf
            sSql &= " quota_debut date," & vbCrLf
            sSql &= " quota_fin date," & vbCrLf
            sSql &= " jet_id numeric," & vbCrLf
            sSql &= " quota_frequence int2" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_Automatic" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
            sSql &= " FROM TSF_Automatic" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " automatic_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " automatic_debut date," & vbCrLf
            sSql &= " automatic_raison varchar(50)," & vbCrLf
            sSql &= " automatic_action int2," & vbCrLf
            sSql &= " automatic_borne int2" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
            sSql &= " FROM TSF_HotePrioritaireOccas" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " hoteprioritaireoccas_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " hoteprioritaireoccas_usage int2," & vbCrLf
            sSql &= " hoteprioritaireoccas_date date" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSC_HoteCompte" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            ' TSC_HoteCompte is not copied as it is but rebuilt remotely as one row per hote and
            ' account. Its solde is the sum of two parts: the latest balance row with a NULL
            ' Periode_Id, and the net of the journal movements that still count. The outer query
            ' stamps every result row with DateJour and a NULL Periode_Id. For example, a last
            ' balance of 500 plus movements of 300 credit and 120 debit gives 500 + 180 = 680,
            ' dated D; a pair with only journal movements gets just their net.
            sSql &= " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & vbCrLf
            sSql &= " FROM ( " & vbCrLf
            sSql &= " " & vbCrLf
            sSql &= " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & vbCrLf
            sSql &= " FROM TSC_HoteCompte " & vbCrLf
            sSql &= " WHERE TSC_HoteCompte.Periode_Id Is Null  " & vbCrLf
            ' For each hote and account, only the row with the greatest HoteCompte_Date is kept,
            ' through the correlated MAX. A row with a NULL date never equals that MAX, so this
            ' branch always yields a non-null date, while the journal branch yields NULL. The two
            ' branches therefore never produce identical rows, and UNION cannot merge a balance
            ' with a journal total.
            sSql &= " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & vbCrLf
            sSql &= " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & vbCrLf
            sSql &= " " & vbCrLf
            sSql &= " UNION " & vbCrLf
            sSql &= " " & vbCrLf
            ' Journal movements are netted as credit minus debit, with each NULL amount counted as
            ' 0. A row with credit 300 and no debit adds 300; one with only a debit of 120
            ' subtracts 120. Left out are rows already tied to a Bfm_Id, rows with a
            ' TSC_JournalCreance entry (found through the LEFT JOIN) and rows with no hote.
            sSql &= " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & vbCrLf
            sSql &= " FROM TSC_Journal " & vbCrLf
            sSql &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & vbCrLf
            sSql &= " WHERE Bfm_Id IS Null " & vbCrLf
            sSql &= " AND JournalCreance_Id IS Null " & vbCrLf
            sSql &= " AND Hote_Id IS NOT Null " & vbCrLf
            ' The bound is DateJour cast to date, followed by ' 23:59:59', then cast to timestamp.
            ' Actions up to 23:59:59 on day D count; those on later days do not.
            sSql &= " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & vbCrLf
            ' This call passes a sixth argument, False, which the other get_importwhere calls
            ' omit; its effect is defined by get_importwhere.
            sSql &= " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & vbCrLf
            sSql &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & vbCrLf
            sSql &= " " & vbCrLf
            sSql &= " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & vbCrLf
            sSql &= " " & vbCrLf
            sSql &= " ) AS HoteCompteEpure " & vbCrLf
            sSql &= " " & vbCrLf
            ' The outer GROUP BY adds each pair's balance row and journal total with SUM. Its
            ' other output columns are constants, so the HoteCompte_Date values of the two
            ' branches are discarded.
            sSql &= " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & vbCrLf
            sSql &= " " & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " compte_id numeric," & vbCrLf
            sSql &= " hote_id numeric," & vbCrLf
            sSql &= " hotecompte_solde int8," & vbCrLf
            sSql &= " hotecompte_date date," & vbCrLf
            sSql &= " periode_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSC_HoteTarif" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
            sSql &= " FROM TSC_HoteTarif" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " tarif_id numeric," & vbCrLf
            sSql &= " hote_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSC_HoteMajoration" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
            sSql &= " FROM TSC_HoteMajoration" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " majoration_id numeric," & vbCrLf
            sSql &= " hote_id numeric" & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " INSERT INTO TSF_CarteRemplace" & vbCrLf
            sSql &= " SELECT *" & vbCrLf
            sSql &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
            sSql &= " FROM TSF_CarteRemplace" & vbCrLf
            sSql &= " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= " AS Table1(" & vbCrLf
            sSql &= " carteremplace_id numeric, " & vbCrLf
            sSql &= " hote_id numeric, " & vbCrLf
            sSql &= " carteremplace_carte int4, " & vbCrLf
            sSql &= " carteremplace_datedistrib timestamp, " & vbCrLf
            sSql &= " carteremplace_datedebut date, " & vbCrLf
            sSql &= " carteremplace_datefin date, " & vbCrLf
            sSql &= " carteremplace_emploi int2, " & vbCrLf
            sSql &= " carteremplace_anomalie int4, " & vbCrLf
            sSql &= " carteremplace_remarque varchar(50)," & vbCrLf
            sSql &= " carteremplace_utiliseappli smallint " & vbCrLf
            sSql &= " );" & vbCrLf
            sSql &= " RETURN;" & vbCrLf
            sSql &= " END;$BODY$" & vbCrLf
            sSql &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
            sSql &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' MULTISITE - ajout Table des événements synchros 
            sSql = " CREATE TABLE tsf_eventsynchro"
            ' tsf_eventsynchro logs synchronisation runs: who started one, an acte code, when it
            ' ran, whether it ended normally, and free-text details. Only the user and detail
            ' columns accept NULL. The table is not in the deletetablesdistantes list, so a
            ' TRUNCATE through that function leaves it intact.
            sSql &= " ("
            sSql &= "   eventsynchro_id numeric NOT NULL, "
            sSql &= "   eventsynchro_user varchar(20), "
            sSql &= "   eventsynchro_acte int2 NOT NULL, "
            sSql &= "   eventsynchro_date_heure timestamp NOT NULL, "
            sSql &= "   eventsynchro_ok boolean NOT NULL, "
            sSql &= "   eventsynchro_detail text, "
            sSql &= "   CONSTRAINT pk_tsf_eventsynchro PRIMARY KEY (eventsynchro_id)"
            sSql &= " ) "
            sSql &= " WITH OIDS;" & vbCrLf
            sSql &= " ALTER TABLE tsf_eventsynchro OWNER TO postgres;" & vbCrLf
            sSql &= " COMMENT ON COLUMN tsf_eventsynchro.eventsynchro_id IS 'Identifiant de la synchro';" & vbCrLf
            sSql &= " COMMENT ON COLUMN tsf_eventsynchro.eventsynchro_user IS 'Utilisateur ayant lancé la synchro';" & vbCrLf
            sSql &= " COMMENT ON COLUMN tsf_eventsynchro.eventsynchro_acte IS 'Type de synchro - Retard Aplon ...';" & vbCrLf
            sSql &= " COMMENT ON COLUMN tsf_eventsynchro.eventsynchro_date_heure IS 'Date et heure de la synchro';" & vbCrLf
            sSql &= " COMMENT ON COLUMN tsf_eventsynchro.eventsynchro_ok IS 'Indique si la synchro s est deroulee normalement';" & vbCrLf
            sSql &= " COMMENT ON COLUMN tsf_eventsynchro.eventsynchro_detail IS 'Texte libre pour préciser ce qu on veut sur cette synchro - sorte de rapport';" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False


            ' MULTISITE - ajout du champ FacturePourRolmre
            sSql = "  ALTER TABLE TSC_Facture ADD COLUMN facture_coderolmre varchar(20); " & vbCrLf
            ' facture_coderolmre is appended last to TSC_Facture and is NULL for existing
            ' factures. The TSC_Facture list in importtables4 ends with it for that reason, which
            ' again requires the source database to have the column.
            sSql &= " COMMENT ON COLUMN TSC_Facture.facture_coderolmre IS 'Code de cette facture dans le fichier ROLMRE'; " & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' MULTISITE - MAJ importTables4
            sSql = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
            ' importtables4 takes the same five arguments as importtables5 but declares them with
            ' the quoted type name "varchar", which is the same type as character varying, so
            ' CREATE OR REPLACE targets the existing five-argument function. The doubled quotes in
            ' the VB literal produce one pair of quotes in the SQL. The function copies
            ' TSC_Bareme, the AID_ tables, TSC_Bfm, TSC_Fqe, TSC_Facture and TSC_Journal.
            sSql &= "$BODY$DECLARE" & vbCrLf
            sSql &= "Connect ALIAS FOR $1;" & vbCrLf
            sSql &= "DateJour ALIAS FOR $2;" & vbCrLf
            sSql &= "AppliUsed ALIAS FOR $3;" & vbCrLf
            sSql &= "CptAffectUsed ALIAS FOR $4;" & vbCrLf
            sSql &= "AvecAide ALIAS FOR $5;" & vbCrLf
            sSql &= "BEGIN" & vbCrLf
            sSql &= "-- Récupération des données de la compta + configuration aide" & vbCrLf
            ' TSC_Bareme is loaded before AID_Aide because each aide row may carry a bareme_id.
            ' The foreign key added above is not deferrable, so it checks the referenced row at
            ' the moment each aide is inserted. Reversing the two INSERTs would fail on the first
            ' aide whose bareme is not there yet.
            sSql &= "INSERT INTO TSC_Bareme" & vbCrLf
            sSql &= "SELECT *" & vbCrLf
            sSql &= "FROM dblink(Connect, 'SELECT * FROM TSC_Bareme')" & vbCrLf
            sSql &= "AS Table1(" & vbCrLf
            sSql &= "  bareme_id numeric," & vbCrLf
            sSql &= "  bareme_lib varchar(50)," & vbCrLf
            sSql &= "  bareme_plafond_1_enfant integer," & vbCrLf
            sSql &= "  bareme_plafond_2_enfants integer," & vbCrLf
            sSql &= "  bareme_plafond_3_enfants integer," & vbCrLf
            sSql &= "  bareme_plafond_4_enfants integer," & vbCrLf
            sSql &= "  bareme_plafond_5_enfants integer," & vbCrLf
            sSql &= "  bareme_plafond_enfant_supplementaire integer" & vbCrLf
            sSql &= ");" & vbCrLf
            sSql &= "INSERT INTO AID_Source" & vbCrLf
            sSql &= "SELECT *" & vbCrLf
            sSql &= "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
            sSql &= "AS Table1(" & vbCrLf
            sSql &= "  source_id numeric," & vbCrLf
            sSql &= "  source_lib varchar(50)," & vbCrLf
            sSql &= "  compte_id numeric" & vbCrLf
            sSql &= ");" & vbCrLf
            sSql &= "INSERT INTO AID_Aide" & vbCrLf
            sSql &= "SELECT *" & vbCrLf
            sSql &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
            sSql &= "AS Table1(" & vbCrLf
            sSql &= "  aide_id numeric," & vbCrLf
            sSql &= "  source_id numeric," & vbCrLf
            sSql &= "  aide_usage int2," & vbCrLf
            ' bareme_id is the last column because ADD COLUMN appended it to aid_aide earlier in
            ' this method. The remote AID_Aide must have it too, since it is read with SELECT *.
            sSql &= "  aide_mnt_aide int2," & vbCrLf
            sSql &= "  bareme_id numeric" & vbCrLf
            sSql &= ");" & vbCrLf
            ' A hote aide is kept while it still runs on DateJour or has no end date, then
            ' filtered by get_importwhere for 'AID_HoteAide'. The same NULL handling applies as
            ' for messages and oppositions.
            sSql &= "INSERT INTO AID_HoteAide" & vbCrLf
            sSql &= "SELECT *" & vbCrLf
            sSql &= "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
            sSql &= vbTab & "FROM AID_HoteAide" & vbCrLf
            sSql &= vbTab & "WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
            sSql &= "   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= "AS Table1(" & vbCrLf
            sSql &= "  hote_id numeric," & vbCrLf
            sSql &= "  aide_id numeric," & vbCrLf
            sSql &= "  hoteaide_montant_max int2," & vbCrLf
            sSql &= "  hoteaide_date_debut date," & vbCrLf
            sSql &= "  hoteaide_date_fin date," & vbCrLf
            sSql &= "  hoteaide_nb_repas_seuil int2" & vbCrLf
            sSql &= ");" & vbCrLf
            sSql &= "INSERT INTO TSC_Bfm" & vbCrLf
            sSql &= "SELECT *" & vbCrLf
            ' Each TSC_Bfm row is rebuilt on the remote side with bfm_date replaced by DateJour,
            ' so every imported row carries the reference day whatever its original date. The
            ' other five columns pass through unchanged.
            sSql &= "FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')" & vbCrLf
            sSql &= "AS Table1(" & vbCrLf
            sSql &= "  bfm_id numeric," & vbCrLf
            sSql &= "  etab_id numeric," & vbCrLf
            sSql &= "  bfm_num numeric," & vbCrLf
            sSql &= "  bfm_titre varchar(50)," & vbCrLf
            sSql &= "  bfm_date date," & vbCrLf
            sSql &= "  bfm_user varchar(20)" & vbCrLf
            sSql &= ");" & vbCrLf
            sSql &= "INSERT INTO TSC_Fqe" & vbCrLf
            sSql &= "SELECT *" & vbCrLf
            sSql &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
            sSql &= "AS Table1(" & vbCrLf
            sSql &= "  fqe_id numeric," & vbCrLf
            sSql &= "  etab_id numeric," & vbCrLf
            sSql &= "  fqe_num numeric," & vbCrLf
            sSql &= "  fqe_titre varchar(50)," & vbCrLf
            sSql &= "  fqe_date date," & vbCrLf
            sSql &= "  fqe_user varchar(20)" & vbCrLf
            sSql &= ");" & vbCrLf
            sSql &= "INSERT INTO TSC_Facture" & vbCrLf
            sSql &= "SELECT *" & vbCrLf
            sSql &= "FROM dblink(Connect, 'SELECT TSC_Facture.*" & vbCrLf
            sSql &= "  FROM TSC_Facture " & vbCrLf
            sSql &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= "AS Table1(" & vbCrLf
            sSql &= "  facture_id numeric," & vbCrLf
            sSql &= "  hote_id numeric," & vbCrLf
            sSql &= "  facture_num_fact varchar(10)," & vbCrLf
            sSql &= "  facture_mnt_fact int4," & vbCrLf
            sSql &= "  facture_date_heure timestamp," & vbCrLf
            sSql &= "  facture_date_limite date," & vbCrLf
            sSql &= "  facture_mnt_regle int4," & vbCrLf
            sSql &= "  facture_facture bool," & vbCrLf
            sSql &= "  facture_creance bool," & vbCrLf
            sSql &= "  facture_date_debut date," & vbCrLf
            sSql &= "  facture_date_fin date," & vbCrLf
            sSql &= "  facture_tva int4," & vbCrLf
            sSql &= "  facture_titre varchar(50)," & vbCrLf
            sSql &= "  facture_coderolmre varchar(20)" & vbCrLf
            sSql &= ");" & vbCrLf
            ' Journal rows use the 'TSC_Journal' filter without the sixth argument that the
            ' balance computation in importtables3 passes.
            sSql &= "INSERT INTO TSC_Journal" & vbCrLf
            sSql &= "SELECT *" & vbCrLf
            sSql &= "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
            sSql &= "  FROM TSC_Journal " & vbCrLf
            sSql &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
            sSql &= "AS Table1(" & vbCrLf
            sSql &= "  journal_id numeric," & vbCrLf
            sSql &= "  hote_id numeric," & vbCrLf
            sSql &= "  journal_piece numeric," & vbCrLf
            sSql &= "  journal_num_tarif int4," & vbCrLf
            sSql &= "  journal_lib_tarif varchar(50)," & vbCrLf
            sSql &= "  journal_usage int2," & vbCrLf
            sSql &= "  journal_mnt_credit int4," & vbCrLf
            sSql &= "  journal_taux_tva int4," & vbCrLf
            sSql &= "  journal_solde_avant int4," & vbCrLf
            sSql &= "  journal_mode int2," & vbCrLf
            sSql &= "  journal_anomalie int8," & vbCrLf
            sSql &= "  journal_acte int4," & vbCrLf
            sSql &= "  journal_detail varchar(50)," & vbCrLf
            sSql &= "  journal_mnt_debit int4," & vbCrLf
            sSql &= "  journal_date_heure timestamp," & vbCrLf
            sSql &= "  journal_date_heure_action timestamp," & vbCrLf
            sSql &= "  compte_id numeric," & vbCrLf
            sSql &= "  journal_local bool," & vbCrLf
            sSql &= "  journal_num_serie numeric," & vbCrLf
            sSql &= "  aide_id numeric," & vbCrLf
            sSql &= "  jet_id numeric," & vbCrLf
            sSql &= "  fqe_id numeric," & vbCrLf
            sSql &= "  bfm_id numeric," & vbCrLf
            sSql &= "  regime_id numeric," & vbCrLf
            sSql &= "  journal_passage_ok bool," & vbCrLf
            sSql &= "  journal_user varchar(20)," & vbCrLf
            sSql &= "  journal_majoration int2," & vbCrLf
            sSql &= "  caution_id numeric," & vbCrLf
            sSql &= "  division_divcod varchar(20)" & vbCrLf
            sSql &= ");" & vbCrLf
            sSql &= "RETURN;" & vbCrLf
            sSql &= "END;$BODY$" & vbCrLf
            sSql &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
            sSql &= "ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False

            ' MULTISITE - mise à jour de la vue hoteExport
            sSql = "DROP VIEW HoteExport; " & vbCrLf
            ' The view is dropped first because CREATE OR REPLACE VIEW may not change the names or
            ' order of an existing view's columns. Dropping it lets the column list be laid out
            ' freely, here with hote_carte3 beside the other card columns. DROP VIEW has no
            ' CASCADE, so if any other object depends on hoteexport the drop fails and the upgrade
            ' stops here.
            sSql &= " CREATE OR REPLACE VIEW hoteexport AS "
            sSql &= " SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom,"
            sSql &= "   tsf_hote.hote_elepre, tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_mode, "
            sSql &= "   tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, "
            sSql &= "   tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie,"
            sSql &= "   tsf_hote.hote_carte_expiration, tsf_hote.hote_pwd, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur,"
            sSql &= "   tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2,"
            sSql &= "   tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno,"
            sSql &= "   tsf_hoteinfos.hoteinfos_ine, tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web,"
            sSql &= "   tsf_hoteinfos.hoteinfos_identifiant, tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm,"
            sSql &= "    tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, tsf_hoteinfos.hoteinfos_corres_fin,"
            sSql &= "    tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, tsf_hoteinfos.hoteinfos_lastmodif,"
            sSql &= "    tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, tsf_hoteinfos.hoteinfos_bookmark3,"
            sSql &= "    tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis,"
            sSql &= "    tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erenom_bis, tsf_hoteinfos.hoteinfos_erepre_bis,"
            sSql &= "    tsf_hoteinfos.hoteinfos_ereadr1_bis, tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis,"
            sSql &= "    tsf_hoteinfos.hoteinfos_erelcom_bis, tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis," & vbCrLf
            ' Three scalar subqueries give a readable tarif label for appli_id 1, 3 and 8, built
            ' from tarif_num_tarif, ' - ' and tarif_lib; a tarif numbered 12 with label ABC
            ' appears as '12 - ABC'. Each returns NULL when the hote has no tarif for that appli.
            ' A hote linked to two tarifs of the same appli makes reading the view fail with a
            ' more-than-one-row error.
            sSql &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
            sSql &= "       FROM tsc_tarif" & vbCrLf
            sSql &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
            sSql &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self," & vbCrLf
            sSql &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
            sSql &= "       FROM tsc_tarif" & vbCrLf
            sSql &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
            sSql &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet," & vbCrLf
            sSql &= "    ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text"
            sSql &= "       FROM tsc_tarif" & vbCrLf
            sSql &= "           LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id"
            sSql &= "           WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop," & vbCrLf
            sSql &= "   tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, "
            sSql &= "   tsf_division.division_divcod, tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, "
            sSql &= "   tsf_niveau.niveau_lib, tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, "
            sSql &= "   tsf_etabinfos.etabinfos_id, tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, "
            sSql &= "   tsf_etabinfos.etabinfos_ville, tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab,"
            sSql &= "   tsf_etabinfos.etabinfos_academie, tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone,"
            sSql &= "   tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction,"
            sSql &= "   tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, tsf_etabinfos.etabinfos_nom_direction,"
            sSql &= "   tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, tsf_etabinfos.etabinfos_code_pays,"
            sSql &= "   tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur," & vbCrLf
            sSql &= "   tsc_hoterib.hoterib_rib, tsc_hoterib.hoterib_iban, tsc_hoterib.hoterib_bic, tsc_hoterib.hoterib_titulaire, tsc_etabpayeur.etabpayeur_lib" & vbCrLf
            sSql &= " FROM tsf_hote" & vbCrLf
            sSql &= "   LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id" & vbCrLf
            sSql &= "   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" & vbCrLf
            sSql &= "   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id" & vbCrLf
            sSql &= "   LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id" & vbCrLf
            sSql &= "   LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" & vbCrLf
            sSql &= "   LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id" & vbCrLf
            ' Only the RIB flagged hoterib_rib_principal is joined, giving one bank row per hote
            ' as long as each hote has at most one principal RIB; two principal rows would list
            ' the hote twice. Hotes without one still appear, with NULL bank and etabpayeur
            ' columns.
            sSql &= "   LEFT JOIN tsc_hoterib ON (tsc_hoterib.hote_id = tsf_hote.hote_id AND hoterib_rib_principal)" & vbCrLf
            sSql &= "   LEFT JOIN tsc_etabpayeur ON tsc_hoterib.etabpayeur_id = tsc_etabpayeur.etabpayeur_id;" & vbCrLf
            sSql &= " ALTER TABLE hoteexport OWNER TO postgres;" & vbCrLf

            ' The DROP, CREATE and ALTER are sent together through ExecuteUpdate rather than
            ' ExecuteCommand. In PostgreSQL these DDL statements are transactional, so the old
            ' view is gone only if the transaction commits.
            If Not .ExecuteUpdate(sSql, False) Then Return False

            ' MULTISITE - blocage des maj directes dans les soldes hotes
            '             pour n avoir que la procedure stockee
            sSql = " CREATE OR REPLACE FUNCTION maj_solde()" & vbCrLf
            ' maj_solde is a trigger function that keeps TSC_HoteCompteSolde in step with journal
            ' movements. For each inserted, deleted or updated row it works out the change in
            ' balance, debitCredit, and adds it to the stored solde for that hote and account. The
            ' batch replaces only the function body; any trigger already bound to maj_solde uses
            ' the new body after commit without being recreated.
            sSql &= " RETURNS ""trigger"" AS"
            sSql &= " $BODY$" & vbCrLf
            sSql &= " DECLARE" & vbCrLf
            sSql &= " result integer;" & vbCrLf
            sSql &= " compteId numeric;" & vbCrLf
            sSql &= " hoteId numeric;" & vbCrLf
            sSql &= " debitCredit integer;" & vbCrLf
            sSql &= " BEGIN" & vbCrLf
            sSql &= " result := -1; " & vbCrLf
            ' On DELETE, the old row's net amount is reversed. A deleted row with credit 0 and
            ' debit 200 gives 0 - 200 = -200, which multiplied by -1 becomes +200 and puts back
            ' what the debit had taken from the balance.
            sSql &= " IF (TG_OP = 'DELETE') THEN" & vbCrLf
            sSql &= "   compteId := OLD.Compte_Id;" & vbCrLf
            sSql &= "   hoteId := OLD.Hote_Id;" & vbCrLf
            sSql &= "   SELECT COALESCE(OLD.Journal_Mnt_Credit,0) - COALESCE(OLD.Journal_Mnt_Debit,0) INTO debitCredit;" & vbCrLf
            sSql &= "   debitCredit := debitCredit * -1;" & vbCrLf
            ' On INSERT, the new row adds its own net: credit 500 with no debit gives +500, and
            ' debit 80 with no credit gives -80.
            sSql &= " ELSIF  (TG_OP = 'INSERT') THEN" & vbCrLf
            sSql &= "   compteId := NEW.Compte_Id;" & vbCrLf
            sSql &= "   hoteId := NEW.Hote_Id;" & vbCrLf
            sSql &= "   SELECT COALESCE(NEW.Journal_Mnt_Credit,0) - COALESCE(NEW.Journal_Mnt_Debit,0) INTO debitCredit;" & vbCrLf
            sSql &= " ELSIF (TG_OP = 'UPDATE') THEN" & vbCrLf
            sSql &= "   compteId := NEW.Compte_Id;" & vbCrLf
            sSql &= "   hoteId := NEW.Hote_Id;" & vbCrLf
            ' On UPDATE, only the difference between the new and old amounts is applied. A credit
            ' raised from 300 to 350 adds 50, and a debit raised from 100 to 150 gives 100 - 150 =
            ' -50. When neither amount compares as different, the function returns without
            ' touching any balance.
            sSql &= "   IF NEW.Journal_Mnt_Credit <> OLD.Journal_Mnt_Credit THEN" & vbCrLf
            sSql &= "       SELECT COALESCE(NEW.Journal_Mnt_Credit,0) - COALESCE(OLD.Journal_Mnt_Credit,0) INTO debitCredit;" & vbCrLf
            sSql &= "   ELSIF NEW.Journal_Mnt_Debit <> OLD.Journal_Mnt_Debit THEN" & vbCrLf
            sSql &= "       SELECT COALESCE(OLD.Journal_Mnt_Debit,0) - COALESCE(NEW.Journal_Mnt_Debit,0) INTO debitCredit;   " & vbCrLf
            sSql &= "   ELSE" & vbCrLf
            sSql &= "       RETURN NULL;" & vbCrLf
            sSql &= "   END IF;  " & vbCrLf
            sSql &= " END IF;" & vbCrLf
            sSql &= " -- Ne traiter que les mouvements sur des élèves, pas ceux sur les CJ" & vbCrLf
            sSql &= " If hoteId Is NULL Then" & vbCrLf
            sSql &= "   RETURN NULL;" & vbCrLf
            sSql &= " END IF;" & vbCrLf
            sSql &= " -- Compte de classe 4 uniquement" & vbCrLf
            ' Only accounts whose Compte_Cpt_Affect starts with 4 are tracked; an account coded
            ' 411 passes and one coded 706 is ignored. SELECT INTO sets result to NULL when no
            ' account matches, replacing the initial -1. The IS NOT NULL test below therefore
            ' tells a matching account from an absent or non-matching one.
            sSql &= " SELECT Compte_Id INTO result FROM TSC_Compte " & vbCrLf
            sSql &= "   WHERE Compte_Id = compteId AND Compte_Cpt_Affect LIKE '4%';" & vbCrLf
            sSql &= " IF result Is Not NULL THEN" & vbCrLf
            sSql &= "   --Si exitant, mise à jour des données, sinon, insertion" & vbCrLf
            ' The same result variable is reused to test for an existing balance row. NULL after
            ' the SELECT means there is none yet, so a row is inserted with debitCredit as its
            ' starting balance; otherwise the change is added to the stored solde. For example,
            ' with no row an insert of +500 creates a balance of 500, and a later debit of 80
            ' brings it to 420.
            sSql &= "   SELECT HoteCompteSolde_Solde INTO result FROM TSC_HoteCompteSolde" & vbCrLf
            sSql &= "       WHERE Hote_Id = hoteId AND Compte_Id = compteId;" & vbCrLf
            sSql &= "   IF result Is NULL THEN" & vbCrLf
            sSql &= "       INSERT INTO TSC_HoteCompteSolde SELECT compteId, hoteId, debitCredit;" & vbCrLf
            sSql &= "   ELSE" & vbCrLf
            sSql &= "       UPDATE TSC_HoteCompteSolde SET " & vbCrLf
            sSql &= "           HoteCompteSolde_Solde = HoteCompteSolde_Solde + debitCredit" & vbCrLf
            sSql &= "           WHERE Hote_Id = hoteId AND Compte_Id = compteId; " & vbCrLf
            sSql &= "   END IF;" & vbCrLf
            sSql &= " END IF;" & vbCrLf
            sSql &= " RETURN NULL;" & vbCrLf
            sSql &= " END; " & vbCrLf
            sSql &= " $BODY$" & vbCrLf
            sSql &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
            sSql &= " ALTER FUNCTION maj_solde() OWNER TO postgres;" & vbCrLf
            If Not .ExecuteCommand(sSql, False) Then Return False


            ' Mise à jour du numéro de version
            sSql = "UPDATE ZZZ_Parametre "
            ' The version number is written after every schema change and before the commit, so
            ' the committed VersionBDD reaches '47' only together with all the changes above. It
            ' is stored as text in Parametre_Valeur, in the row whose Parametre_Nom is
            ' 'VersionBDD'.
            sSql &= " SET "
            sSql &= vbTab & "Parametre_Valeur = '47' "
            sSql &= "WHERE Parametre_Nom = 'VersionBDD' "
            If Not .ExecuteUpdate(sSql, False) Then Return False

            ' CommitTransaction makes every step of the upgrade permanent at once. If it reports
            ' failure, False is returned and Close is not called here.
            If Not .CommitTransaction() Then Return False

            ' Close runs after the commit, so a False from it is reported even though the upgrade
            ' is already stored. A caller that receives False cannot conclude that nothing was
            ' applied.
            If Not .Close() Then Return False
        End With
        ' True is reached only when every step, the commit and the close have all succeeded.
        Return True
    End Function

#End Region

End Class
