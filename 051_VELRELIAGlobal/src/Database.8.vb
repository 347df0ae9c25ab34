' Two shared upgrade steps of the DataBase class each move the PostgreSQL schema forward by one
' version through the shared Variables.BDD object. Both follow the same sequence: open the
' connection, begin a transaction, send SQL batches in a fixed order, write the new number into
' the VersionBDD row of ZZZ_Parametre, commit, then close. A False from any of these calls makes
' the function return False at once, so later batches, the version write and the commit are
' skipped. UpgradeV14 alters and drops existing tables, columns, constraints and indexes by name,
' so it needs those objects to exist. UpgradeV15 only redefines the plpgsql function importtables5
' and changes no table.
Imports VELRELIA.Message
Imports System.Threading
Imports VELRELIA.Config

Partial Public Class DataBase

#Region "UpgradeV14"

    ''' <summary>
    ''' Returns True only when every batch, the version update, the commit and the close all report
    ''' success. Batches run in the order written because later ones depend on earlier ones.
    ''' elretra_subventionattrib and the elretra_rappel key reference elretra_subvention, and the
    ''' final batch drops columns that earlier batches added.
    ''' </summary>
    Private Shared Function UpgradeV14() As Boolean

        ' Open must succeed before BeginTransaction, since every later call goes through this same
        ' Variables.BDD object.
        If Variables.BDD.Open = False Then
            Return False
        End If

        ' All batches below run after this call, and CommitTransaction is reached only near the
        ' end. Any False return therefore exits before the commit.
        If Variables.BDD.BeginTransaction(False) = False Then
            Return False
        End If

        '********** LISTING DES ORDRES DE MODIFICATION DE STRUCTURE **********

        '---CODE RISTOURNE---

        Dim requete As String = "  ALTER TABLE cft_conso ADD COLUMN conso_prix_revient integer;" & vbCrLf
        ' SET STORAGE PLAIN keeps the value inline with no compression or out-of-line storage,
        ' which is already how PostgreSQL stores a fixed-length integer.
        requete += " ALTER TABLE cft_conso ALTER COLUMN conso_prix_revient SET STORAGE PLAIN;" & vbCrLf
        ' The doubled quote in l''article is the SQL escape for one apostrophe, so the stored
        ' comment reads l'article.
        requete += " COMMENT ON COLUMN cft_conso.conso_prix_revient IS 'Prix de revient de l''article';" & vbCrLf

        ' Each batch joins several semicolon-separated statements into one ExecuteCommand call. A
        ' False here returns at once, so no later batch runs.
        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If

        '---PLATEAU STANDARD---

        requete = "  ALTER TABLE cft_article DROP CONSTRAINT fk_cft_arti_appartien_cft_fami;" & vbCrLf
        requete += " ALTER TABLE cft_article ADD CONSTRAINT fk_cft_arti_appartien_cft_fami FOREIGN KEY (famille_id)"
        requete += vbTab & "REFERENCES cft_famille (famille_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE SET NULL;" & vbCrLf
        ' The family-to-parent key is re-created with ON DELETE CASCADE. Example: deleting family
        ' 10 also deletes every family whose famille_famille_id is 10. The articles of both
        ' families then get famille_id set to NULL by the article key above.
        requete += " ALTER TABLE cft_famille DROP CONSTRAINT fk_famille;" & vbCrLf
        requete += " ALTER TABLE cft_famille ADD CONSTRAINT fk_famille FOREIGN KEY (famille_famille_id)"
        requete += vbTab & "REFERENCES cft_famille (famille_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;" & vbCrLf
        requete += " ALTER TABLE cft_article ALTER COLUMN famille_id DROP NOT NULL;" & vbCrLf
        ' famille_id is the target of foreign keys, so it carries a unique constraint. This
        ' insert, and with it the batch, fails if a family with id -1 already exists. Columns not
        ' listed, famille_famille_id included, take their defaults.
        requete += " INSERT INTO cft_famille (Famille_Id, Famille_Lib) VALUES (-1,'Plateau Standard');" & vbCrLf
        ' No statement in this batch copies article_plateau values into famille_id before the
        ' column is dropped.
        requete += " ALTER TABLE cft_article DROP COLUMN article_plateau;" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If

        '---NOUVELLE CONCEPTION DES AIDES/REMISES---

        requete = "  ALTER TABLE elretra_creance DROP COLUMN creance_bourse_non_elretra_solde;" & vbCrLf
        requete += " ALTER TABLE elretra_creance DROP COLUMN creance_date_bourse_non_elretra_sld;" & vbCrLf
        requete += " ALTER TABLE elretra_creance ADD COLUMN hote_mode int2 NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_creance ADD COLUMN categorie_id char(1) NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_creance ADD COLUMN niveau_id int2 NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_creance ADD COLUMN division_lib varchar(20);" & vbCrLf
        requete += " ALTER TABLE elretra_creance ADD COLUMN regime_lib varchar(30) NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_creance ADD COLUMN forfait_id numeric;" & vbCrLf
        requete += " ALTER TABLE elretra_creance ADD COLUMN etab_id numeric NOT NULL;" & vbCrLf
        ' Both new keys cascade on delete, so removing an elretra_forfait or tsf_etab row deletes
        ' every creance that points to it. forfait_id is nullable, and under MATCH SIMPLE a NULL
        ' value is not checked against elretra_forfait.
        requete += " ALTER TABLE elretra_creance ADD CONSTRAINT fk_elretra_crea_p_elretra_forfait_principal FOREIGN KEY (forfait_id) "
        requete += " REFERENCES elretra_forfait (forfait_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;" & vbCrLf
        requete += " ALTER TABLE elretra_creance ADD CONSTRAINT fk_elretra_crea_p_tsf_etab FOREIGN KEY (etab_id) "
        requete += " REFERENCES tsf_etab (etab_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_creance.hote_mode IS 'Mode (0=Argent, 1=Forfait, 2=Forfait modulé)';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_creance.categorie_id IS 'Identifiant catégories';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_creance.niveau_id IS 'Niveau de la division';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_creance.division_lib IS 'Libellé de la division';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_creance.regime_lib IS 'Libellé de la qualité';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_creance.forfait_id IS 'Identifiant forfait';" & vbCrLf
        ' PostgreSQL does not index referencing columns by itself. These indexes let cascades from
        ' elretra_forfait and tsf_etab find matching creance rows without scanning the whole
        ' table.
        requete += " CREATE INDEX elretra_creance_fk6 ON elretra_creance USING btree (forfait_id);" & vbCrLf
        requete += " CREATE INDEX elretra_creance_fk7 ON elretra_creance USING btree (etab_id);" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' DROP TABLE without CASCADE refuses to drop a table that another object still depends on.
        ' Any remaining view or foreign key on one of these tables makes this batch return False.
        requete = "  DROP TABLE elretra_fondattrib;" & vbCrLf
        requete += " DROP TABLE elretra_fondmotif;" & vbCrLf
        requete += " DROP TABLE elretra_fondsource;" & vbCrLf
        requete += " DROP TABLE elretra_primeattrib;" & vbCrLf
        requete += " DROP TABLE elretra_primeperiode;" & vbCrLf
        requete += " DROP TABLE elretra_prime;" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' bourse_nb_parttaux is NOT NULL with no default, so this batch needs elretra_bourse to be
        ' empty. The three bool columns, by contrast, are filled from their defaults on existing
        ' rows.
        requete = "  ALTER TABLE elretra_bourse ADD COLUMN bourse_nb_parttaux int2 NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_bourse ADD COLUMN bourse_paiement_separe bool NOT NULL DEFAULT false;" & vbCrLf
        requete += " ALTER TABLE elretra_bourse ADD COLUMN bourse_avant_rp bool NOT NULL DEFAULT true;" & vbCrLf
        requete += " ALTER TABLE elretra_bourse ADD COLUMN bourse_remboursable bool NOT NULL DEFAULT true;" & vbCrLf
        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' RENAME without the COLUMN keyword is accepted by PostgreSQL and keeps the column's data,
        ' so the old values carry over under the new name.
        requete = "  ALTER TABLE elretra_bourseperiode RENAME bourseperiode_integrable  TO bourseperiode_paiement_separe;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseperiode ADD COLUMN bourseperiode_nb_jours int4 NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseperiode ADD COLUMN bourseperiode_avant_rp bool NOT NULL DEFAULT true;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseperiode ADD COLUMN bourseperiode_remboursable bool NOT NULL DEFAULT true;" & vbCrLf
        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' These index names are reused below for the new key and for creance_id, so they must be
        ' dropped first or CREATE INDEX fails on a duplicate name. elretra_bourseattrib_fk3 is not
        ' created again.
        requete = "  DROP INDEX elretra_bourseattrib_pk;" & vbCrLf
        requete += " DROP INDEX elretra_bourseattrib_fk2;" & vbCrLf
        requete += " DROP INDEX elretra_bourseattrib_fk3;" & vbCrLf
        ' The two old foreign keys are removed before periode_id is dropped and hote_id is
        ' renamed. This leaves creance_id with only the new key to elretra_creance that is added
        ' below.
        requete += " ALTER TABLE elretra_bourseattrib DROP CONSTRAINT fk_elretra_bour_elretra_bours_tsc_peri;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseattrib DROP CONSTRAINT fk_elretra_bour_elretra_bours_tsf_hote;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseattrib DROP COLUMN periode_id;" & vbCrLf
        ' The renamed column keeps the old host ids as they are. The foreign key added below then
        ' needs every existing value to match a elretra_creance.creance_id, or the whole batch fails.
        requete += " ALTER TABLE elretra_bourseattrib RENAME hote_id  TO creance_id;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseattrib RENAME bourseattrib_integre  TO bourseattrib_paiement_separe;" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_bourseattrib.bourseattrib_paiement_separe IS '';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_bourseattrib.creance_id IS 'Identifiant creance';" & vbCrLf
        ' These three columns are NOT NULL with no default, and bourseattrib_id then becomes the
        ' primary key. On a table with rows the batch fails at the first of them. On an empty
        ' table, every later insert must supply all three.
        requete += " ALTER TABLE elretra_bourseattrib ADD COLUMN bourseattrib_avant_rp bool NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseattrib ADD COLUMN bourseattrib_remboursable bool NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseattrib ADD COLUMN bourseattrib_id numeric NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseattrib ADD CONSTRAINT pk_bourseattrib PRIMARY KEY (bourseattrib_id);" & vbCrLf
        requete += " ALTER TABLE elretra_bourseattrib ADD CONSTRAINT fk_bourseattrib_creance FOREIGN KEY (creance_id) "
        requete += vbTab & "    REFERENCES elretra_creance (creance_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;" & vbCrLf
        ' These recreate two of the index names dropped at the start of the batch, now on
        ' bourseattrib_id and creance_id. pk_bourseattrib also builds its own unique index on
        ' bourseattrib_id.
        requete += " CREATE UNIQUE INDEX elretra_bourseattrib_pk ON elretra_bourseattrib USING btree (bourseattrib_id);" & vbCrLf
        requete += " CREATE INDEX elretra_bourseattrib_fk2 ON elretra_bourseattrib USING btree (creance_id);" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' Created before elretra_subventionattrib, which references this table's key. WITH OIDS
        ' adds a system oid column to each row. OWNER TO postgres needs a role of that name on the
        ' server.
        requete = "  CREATE TABLE elretra_subventionmotif"
        requete += " ("
        requete += " subventionmotif_id numeric NOT NULL, "
        requete += " subventionmotif_lib varchar(40) NOT NULL, "
        requete += " subventionmotif_supprime bool NOT NULL, "
        requete += " CONSTRAINT pk_elretra_subventionmotif PRIMARY KEY (subventionmotif_id)"
        requete += " ) WITH OIDS;" & vbCrLf
        requete += " ALTER TABLE elretra_subventionmotif OWNER TO postgres;" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionmotif.subventionmotif_id IS 'Identifiant du motif de subvention';" & vbCrLf
        requete += " CREATE UNIQUE INDEX elretra_subventionmotif_pk ON elretra_subventionmotif USING btree (subventionmotif_id);" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' Created before elretra_subventionperiode, elretra_subventionattrib and the
        ' elretra_rappel key, all of which reference subvention_id. subvention_lib_court is
        ' char(5), so a shorter code such as 'AB' is stored blank-padded to five characters.
        requete = "  CREATE TABLE elretra_subvention"
        requete += " ("
        requete += " subvention_id numeric NOT NULL, "
        requete += " subvention_lib varchar(50), "
        requete += " subvention_lib_court char(5) NOT NULL, "
        requete += " subvention_paiement_separe bool NOT NULL DEFAULT false, "
        requete += " subvention_avant_rp bool NOT NULL DEFAULT true, "
        requete += " subvention_remboursable bool NOT NULL DEFAULT true, "
        requete += " CONSTRAINT pk_elretra_subvention PRIMARY KEY (subvention_id)"
        requete += " ) WITH OIDS;" & vbCrLf
        requete += " ALTER TABLE elretra_subvention OWNER TO postgres;" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subvention.subvention_id IS 'Identifiant de la subvention';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subvention.subvention_lib IS 'Libellé';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subvention.subvention_lib_court IS 'Code de la subvention';" & vbCrLf
        requete += " CREATE UNIQUE INDEX elretra_subvention_pk ON elretra_subvention USING btree (subvention_id);" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' The composite primary key allows one row per period and subvention, so inserting periode
        ' 7 with subvention 3 a second time violates pk_elretra_subventionperiode. Both keys
        ' cascade, so deleting either the tsc_periode row or the elretra_subvention row removes
        ' the pairing.
        requete = "  CREATE TABLE elretra_subventionperiode"
        requete += " ("
        requete += " periode_id numeric NOT NULL, "
        requete += " subvention_id numeric NOT NULL, "
        requete += " subventionperiode_mnt_defo numeric, "
        requete += " subventionperiode_taux_defo numeric, "
        requete += " subventionperiode_paiement_separe bool NOT NULL, "
        requete += " subventionperiode_avant_rp bool NOT NULL, "
        requete += " subventionperiode_remboursable bool NOT NULL, "
        requete += " CONSTRAINT pk_elretra_subventionperiode PRIMARY KEY (periode_id, subvention_id), "
        requete += " CONSTRAINT fk_subventionperiode_subvention FOREIGN KEY (subvention_id) "
        requete += "     REFERENCES elretra_subvention (subvention_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE, "
        requete += " CONSTRAINT fk_subventionperiode_periode FOREIGN KEY (periode_id) "
        requete += "     REFERENCES tsc_periode (periode_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE"
        requete += " ) WITH OIDS;" & vbCrLf
        requete += " ALTER TABLE elretra_subventionperiode OWNER TO postgres;" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionperiode.periode_id IS 'Identifiant de la periode';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionperiode.subvention_id IS 'Identifiant de la subvention';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionperiode.subventionperiode_mnt_defo IS 'Montant par defaut';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionperiode.subventionperiode_taux_defo IS 'Taux par defaut';" & vbCrLf
        requete += " CREATE UNIQUE INDEX elretra_subventionperiode_pk"
        requete += " ON elretra_subventionperiode USING btree (periode_id, subvention_id);" & vbCrLf
        requete += " CREATE INDEX elretra_subventionperiode_fk"
        requete += " ON elretra_subventionperiode USING btree (periode_id);" & vbCrLf
        requete += " CREATE INDEX elretra_subventionperiode_fk2"
        requete += " ON elretra_subventionperiode USING btree (subvention_id);" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' Each attribution ties one creance to one subvention and one motif, all three NOT NULL.
        ' Every key cascades, so deleting the creance, the subvention or the motif deletes the
        ' attribution. Amount and rate are both nullable int4, so a row may carry either one, both
        ' or neither.
        requete = "  CREATE TABLE elretra_subventionattrib"
        requete += " ("
        requete += "     subventionattrib_id numeric NOT NULL, "
        requete += "     creance_id numeric NOT NULL, "
        requete += "     subvention_id numeric NOT NULL, "
        requete += "     subventionmotif_id numeric NOT NULL, "
        requete += "     subventionattrib_mnt int4, "
        requete += "     subventionattrib_taux int4, "
        requete += "     subventionattrib_constat int2, "
        requete += "     subventionattrib_num int2 NOT NULL, "
        requete += "     subventionattrib_paiement_separe bool NOT NULL, "
        requete += "     subventionattrib_avant_rp bool NOT NULL, "
        requete += "     subventionattrib_remboursable bool NOT NULL, "
        requete += "     CONSTRAINT pk_elretra_subventionattrib PRIMARY KEY (subventionattrib_id), "
        requete += "     CONSTRAINT fk_subventionattrib_subvention FOREIGN KEY (subvention_id) "
        requete += "         REFERENCES elretra_subvention (subvention_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE, "
        requete += "     CONSTRAINT fk_subventionattrib_motif FOREIGN KEY (subventionmotif_id) "
        requete += "         REFERENCES elretra_subventionmotif (subventionmotif_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE, "
        requete += "     CONSTRAINT fk_subventionattrib_creance FOREIGN KEY (creance_id) "
        requete += "         REFERENCES elretra_creance (creance_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE"
        requete += " ) WITH OIDS;" & vbCrLf
        requete += " ALTER TABLE elretra_subventionattrib OWNER TO postgres;" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionattrib.subventionattrib_id IS 'Identifiant de l''attribution de subvention';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionattrib.creance_id IS 'Identifiant de la creance';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionattrib.subvention_id IS 'Identifiant de la subvention';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionattrib.subventionmotif_id IS 'Identifiant du motif de la subvention';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionattrib.subventionattrib_mnt IS 'Montant de la subvention';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionattrib.subventionattrib_taux IS 'Taux de la subvention';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionattrib.subventionattrib_constat IS 'Numero de constatation';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_subventionattrib.subventionattrib_num IS 'Numero interne d attribution de subvention (de 1 a  n)';" & vbCrLf
        requete += " CREATE UNIQUE INDEX elretra_subventionattrib_pk"
        requete += "   ON elretra_subventionattrib USING btree (subventionattrib_id);" & vbCrLf
        requete += " CREATE INDEX elretra_subventionattrib_fk"
        requete += "   ON elretra_subventionattrib USING btree (subvention_id);" & vbCrLf
        requete += " CREATE INDEX elretra_subventionattrib_fk2"
        requete += "   ON elretra_subventionattrib USING btree (creance_id);" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' subvention_id is nullable, so rappel rows that are not subventions keep NULL, which
        ' MATCH SIMPLE exempts from the key check. The COMMENT on rappel_famille changes only its
        ' description, and the column must already exist or the batch fails.
        requete = "  ALTER TABLE elretra_rappel ADD COLUMN subvention_id numeric;" & vbCrLf
        requete += " ALTER TABLE elretra_rappel ADD COLUMN rappel_motif varchar(40);" & vbCrLf
        requete += " ALTER TABLE elretra_rappel ADD COLUMN rappel_paiement_separe bool NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_rappel ADD COLUMN rappel_avant_rp bool NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_rappel ADD COLUMN rappel_remboursable bool NOT NULL;" & vbCrLf
        requete += " ALTER TABLE elretra_rappel ADD CONSTRAINT fk_elretra_rappel_subvention FOREIGN KEY (subvention_id) "
        requete += "     REFERENCES elretra_subvention (subvention_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE;" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_rappel.subvention_id IS 'Identifiant de la subvention si la remise est de type subvention, Null sinon';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_rappel.rappel_motif IS 'Motif du rappel';" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_rappel.rappel_famille IS '1=RemiseOrdre, 2=RemiseVariable, 3=RemiseFixe, 4=Bourse, 5=Subvention, 6=Forfait';" & vbCrLf
        requete += " CREATE INDEX elretra_rappel_fk2"
        requete += "     ON elretra_rappel USING btree (subvention_id);" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        requete = "  ALTER TABLE tsc_periode ADD COLUMN periode_debut timestamp NOT NULL;" & vbCrLf
        requete += " ALTER TABLE tsc_periode ADD COLUMN periode_fin timestamp NOT NULL;" & vbCrLf
        requete += " COMMENT ON COLUMN tsc_periode.periode_debut IS 'Date de début de la période';" & vbCrLf
        requete += " COMMENT ON COLUMN tsc_periode.periode_fin IS 'Date de fin de la période';" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        requete = "  ALTER TABLE elretra_forfait ADD COLUMN forfait_mnt_1jro numeric NOT NULL;" & vbCrLf
        requete += " COMMENT ON COLUMN elretra_forfait.forfait_mnt_1jro IS 'Montant de 1 jour de RO';" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If
        ' This batch drops each of the seven _remboursable columns that earlier batches of this
        ' function added, so none remains after version 14. The earlier NOT NULL adds still run
        ' first, so their conditions on existing rows apply even though the columns do not
        ' survive.
        requete = "  ALTER TABLE elretra_rappel DROP COLUMN rappel_remboursable;" & vbCrLf
        requete += " ALTER TABLE elretra_bourse DROP COLUMN bourse_remboursable;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseperiode DROP COLUMN bourseperiode_remboursable;" & vbCrLf
        requete += " ALTER TABLE elretra_bourseattrib DROP COLUMN bourseattrib_remboursable;" & vbCrLf
        requete += " ALTER TABLE elretra_subvention DROP COLUMN subvention_remboursable;" & vbCrLf
        requete += " ALTER TABLE elretra_subventionperiode DROP COLUMN subventionperiode_remboursable;" & vbCrLf
        requete += " ALTER TABLE elretra_subventionattrib DROP COLUMN subventionattrib_remboursable;" & vbCrLf

        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If

        'PARAMETRE
        requete = "UPDATE ZZZ_Parametre "
        requete += " SET "
        requete += vbTab & "Parametre_Valeur = '14' "
        requete += "WHERE Parametre_Nom = 'VersionBDD' "

        If Variables.BDD.ExecuteUpdate(requete, False) = False Then
            Return False
        End If

        ' Commit comes before Close so the transaction is ended on the connection that began it.
        If Variables.BDD.CommitTransaction() = False Then
            Return False
        End If

        If Variables.BDD.Close = False Then
            Return False
        End If

        Return True

    End Function

#End Region

#Region "UpgradeV15"

    ''' <summary>
    ''' Follows the same open, transaction, version and close sequence as UpgradeV14. It defines
    ''' importtables5 but never calls it. Once run elsewhere, the function copies rows of
    ''' TSF_DroitResto, TSC_JournalResto, RSV_Passage and the other listed tables from a remote
    ''' database into the local ones.
    ''' </summary>
    Private Shared Function UpgradeV15() As Boolean

        If Variables.BDD.Open = False Then
            Return False
        End If

        If Variables.BDD.BeginTransaction(False) = False Then
            Return False
        End If

        '********** LISTING DES ORDRES DE MODIFICATION DE STRUCTURE **********

        '''''RE--EXPORTATION DES TABLES SUITE A MODIF PASSAGE.PASSAGE_OK taille('0','1')

        '---fonction
        Dim requete As String = " CREATE OR REPLACE FUNCTION importtables5(character varying, character varying) RETURNS void AS " & vbCrLf
        ' Dollar quoting with $BODY$ lets single quotes in the body stand as they will run. Only
        ' the quotes inside each dblink query text need doubling.
        requete += " $BODY$DECLARE" & vbCrLf
        ' Connect is passed to dblink as its connection string. DateJour is text spliced into the
        ' remote query strings as the cutoff for dates.
        requete += " Connect ALIAS FOR $1;" & vbCrLf
        requete += " DateJour ALIAS FOR $2;" & vbCrLf
        requete += " BEGIN " & vbCrLf

        requete += " -- Récupération des données Resto + Reserv" & vbCrLf
        ' dblink returns untyped records, so each AS Table1(...) list must give the remote columns
        ' in the order and types SELECT * returns them. The INSERT then fills the local table by
        ' position, so the local column order must match too. Rows are only added, never cleared
        ' first, so a unique-key collision fails the call.
        requete += " INSERT INTO TSF_DroitResto" & vbCrLf
        requete += " SELECT *" & vbCrLf
        requete += " FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto')" & vbCrLf
        requete += " AS Table1(" & vbCrLf
        requete += " droitresto_id numeric," & vbCrLf
        requete += " appli_id numeric," & vbCrLf
        requete += " droitresto_elecom int2," & vbCrLf
        requete += " droitresto_en_service bool," & vbCrLf
        requete += " droitresto_borne int2," & vbCrLf
        requete += " droitresto_note varchar(50)," & vbCrLf
        requete += " droitresto_lib varchar(50)" & vbCrLf
        requete += " );" & vbCrLf

        requete += " INSERT INTO TSF_DroitRestoGrille" & vbCrLf
        requete += " SELECT *" & vbCrLf
        requete += " FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille')" & vbCrLf
        requete += " AS Table1(" & vbCrLf
        requete += " droitrestogrille_id numeric," & vbCrLf
        requete += " droitresto_id numeric," & vbCrLf
        requete += " droitrestogrille_semaine int2," & vbCrLf
        requete += " droitrestogrille_usage int2," & vbCrLf
        requete += " droitrestogrille_lun char(168)," & vbCrLf
        requete += " droitrestogrille_mar char(168)," & vbCrLf
        requete += " droitrestogrille_mer char(168)," & vbCrLf
        requete += " droitrestogrille_jeu char(168)," & vbCrLf
        requete += " droitrestogrille_ven char(168)," & vbCrLf
        requete += " droitrestogrille_sam char(168)," & vbCrLf
        requete += " droitrestogrille_dim char(168)" & vbCrLf
        requete += " );" & vbCrLf

        requete += " INSERT INTO TSF_HoteDroitResto" & vbCrLf
        requete += " SELECT *" & vbCrLf
        ' Only rights of hosts that pass three tests are copied: not deleted; no exit date or an
        ' exit after DateJour; and no division, or a division whose Division_Sortante is false.
        ' The LEFT JOIN keeps hosts without a division, which pass through the Division_Id IS Null
        ' branch.
        requete += " FROM dblink(Connect, 'SELECT TSF_HoteDroitResto.*" & vbCrLf
        requete += " FROM TSF_HoteDroitResto" & vbCrLf
        requete += " INNER JOIN TSF_Hote ON TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        requete += " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        requete += " WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        requete += " AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' Trace with DateJour equal to D: each '' is an escaped quote, and the lone ' ends the
        ' literal before the concatenation. The fragment therefore reaches the remote server as
        ' Hote_Date_Sortie > 'D'.
        requete += " OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        requete += " AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        requete += " OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        requete += " AS Table1(" & vbCrLf
        requete += " droitresto_id numeric," & vbCrLf
        requete += " hote_id numeric" & vbCrLf
        requete += " );" & vbCrLf

        requete += " INSERT INTO TSF_RegimeDroitResto" & vbCrLf
        requete += " SELECT *" & vbCrLf
        requete += " FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto')" & vbCrLf
        requete += " AS Table1(" & vbCrLf
        requete += " regime_id numeric," & vbCrLf
        requete += " droitresto_id numeric" & vbCrLf
        requete += " );" & vbCrLf

        ' A journal row is kept only when two halves hold. First: passage ok with either a host
        ' having a TSF_Quota ending on or after DateJour (or with no end) or a jet; otherwise a
        ' compte listed in TSC_CptAffect with no Bfm_Id. Second: a jet with Jet_Brule and
        ' Jet_Purge both NULL, or a host active as in the rights filter. Example: passage ok, such
        ' a jet, no host, and both halves pass.
        requete += " INSERT INTO TSC_JournalResto" & vbCrLf
        requete += " SELECT *" & vbCrLf
        requete += " FROM dblink(Connect, 'SELECT TSC_JournalResto.* " & vbCrLf
        requete += " FROM TSC_JournalResto" & vbCrLf
        requete += " INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
        requete += " LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        requete += " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        requete += " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        requete += " WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        requete += " AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        requete += " SELECT DISTINCT Hote_Id " & vbCrLf
        requete += " FROM TSF_Quota" & vbCrLf
        requete += " WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        requete += " OR Quota_Fin IS Null)) " & vbCrLf
        requete += " OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        requete += " OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        requete += " SELECT DISTINCT Compte_Id " & vbCrLf
        requete += " FROM TSC_CptAffect) " & vbCrLf
        requete += " AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        requete += " AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        requete += " AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        requete += " AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        requete += " OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        requete += " AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        requete += " OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        requete += " AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        requete += " OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        requete += " AS Table1(" & vbCrLf
        requete += " journalresto_id numeric," & vbCrLf
        requete += " journal_id numeric," & vbCrLf
        requete += " journalresto_borne int2," & vbCrLf
        requete += " journalresto_tag varchar(50)," & vbCrLf
        requete += " journalresto_cft_service int2," & vbCrLf
        requete += " journalresto_cft_ticket int2," & vbCrLf
        requete += " journalresto_cft_plateau bool" & vbCrLf
        requete += " );" & vbCrLf

        ' RSV_Reserv is copied whole, like TSF_DroitResto, TSF_DroitRestoGrille,
        ' TSF_RegimeDroitResto and TSF_Preparation, with no filter on date or host.
        requete += " INSERT INTO RSV_Reserv" & vbCrLf
        requete += " SELECT *" & vbCrLf
        requete += " FROM dblink(Connect, 'SELECT * FROM RSV_Reserv')" & vbCrLf
        requete += " AS Table1(" & vbCrLf
        requete += " reserv_id numeric," & vbCrLf
        requete += " reserv_borne_reserv int2," & vbCrLf
        requete += " reserv_elecom int2," & vbCrLf
        requete += " reserv_borne_self int2," & vbCrLf
        requete += " reserv_debut time," & vbCrLf
        requete += " reserv_fin time," & vbCrLf
        requete += " reserv_usage int2," & vbCrLf
        requete += " reserv_pour int2," & vbCrLf
        requete += " reserv_lib varchar(50)," & vbCrLf
        requete += " appli_id numeric," & vbCrLf
        requete += " reserv_jour_reserv int2" & vbCrLf
        requete += " );" & vbCrLf

        ' Only passages with Passage_Ok true, reserved for DateJour or later, and belonging to an
        ' active host are copied. The column list ends with passage_ok and passage_anomalie, so
        ' the remote RSV_Passage must have those columns in that position.
        requete += " INSERT INTO RSV_Passage" & vbCrLf
        requete += " SELECT *" & vbCrLf
        requete += " FROM dblink(Connect, 'SELECT RSV_Passage.* " & vbCrLf
        requete += " FROM RSV_Passage" & vbCrLf
        requete += " INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        requete += " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        requete += " WHERE RSV_Passage.Passage_Ok" & vbCrLf
        requete += " AND RSV_Passage.Passage_Reserv_Pour >= ''' || DateJour || '''" & vbCrLf
        requete += " AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        requete += " AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        requete += " OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        requete += " AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        requete += " OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        requete += " AS Table1(" & vbCrLf
        requete += " passage_id numeric," & vbCrLf
        requete += " hote_id numeric," & vbCrLf
        requete += " passage_usage int2," & vbCrLf
        requete += " passage_reserv_manuel bool," & vbCrLf
        requete += " passage_reserv_le timestamp," & vbCrLf
        requete += " passage_reserv_pour date," & vbCrLf
        requete += " passage_borne_self int2," & vbCrLf
        requete += " passage_borne_reserv int2," & vbCrLf
        requete += " appli_id numeric," & vbCrLf
        requete += " passage_local bool," & vbCrLf
        requete += " passage_num_serie numeric," & vbCrLf
        requete += " passage_ok bool, " & vbCrLf
        requete += " passage_anomalie int4" & vbCrLf
        requete += " );" & vbCrLf

        requete += " INSERT INTO TSF_Preparation" & vbCrLf
        requete += " SELECT *" & vbCrLf
        requete += " FROM dblink(Connect, 'SELECT * FROM TSF_Preparation')" & vbCrLf
        requete += " AS Table1(" & vbCrLf
        requete += " preparation_id numeric," & vbCrLf
        requete += " preparation_date timestamp," & vbCrLf
        requete += " preparation_reception timestamp" & vbCrLf
        requete += " );" & vbCrLf

        requete += " RETURN;" & vbCrLf
        requete += " END;$BODY$" & vbCrLf
        ' VOLATILE tells the planner the function changes data and must run on every call. ALTER
        ' FUNCTION then hands ownership to the postgres role under the same signature.
        requete += " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        requete += " ALTER FUNCTION importtables5(character varying, character varying) OWNER TO postgres;" & vbCrLf

        ' The whole function definition is sent as one command. If it fails, the version update
        ' below never runs.
        If Variables.BDD.ExecuteCommand(requete, False) = False Then
            Return False
        End If

        'PARAMETRE
        requete = "UPDATE ZZZ_Parametre "
        requete += " SET "
        requete += vbTab & "Parametre_Valeur = '15' "
        requete += "WHERE Parametre_Nom = 'VersionBDD' "

        If Variables.BDD.ExecuteUpdate(requete, False) = False Then
            Return False
        End If

        If Variables.BDD.CommitTransaction() = False Then
            Return False
        End If

        If Variables.BDD.Close = False Then
            Return False
        End If

        Return True

    End Function

#End Region


End Class
