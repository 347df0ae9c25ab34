' Two shared upgrade steps move the PostgreSQL schema from version 25 to 26 and from 26 to 27.
' Each one follows the same path: open Variables.BDD, begin a transaction, send ordered batches of
' DDL and DML through ExecuteCommand, stamp VersionBDD in ZZZ_Parametre with ExecuteUpdate, commit
' and close. A failed call makes the function return False at that point, so later batches, the
' version stamp and the commit are not reached. In UpgradeV26, calls to ELRETRA helper methods sit
' between schema batches. The data they correct or compute must exist before the following
' constraints are added, so the batch order cannot be rearranged freely.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Imports VELRELIA.[Global].IO
Imports VELRELIA.[Global].Validation
Imports VELRELIA.[Global].Ressources
Imports VELRELIA.[Global].Message
Imports VELRELIA.[Global].Conversion
Imports VELRELIA.[Global].Graphisme
Imports VELRELIA.[Global].Environnement
Imports VELRELIA.[Global].Config


Partial Public Class DataBase

#Region "Upgrades"

    ''' <summary>
    ''' Returns True only when every batch, both ELRETRA helper calls, the version update, the
    ''' commit and the close all report success. Steps run in this order: link table, data
    ''' correction, total columns, total refresh, NOT NULL constraints, lock table, the two views,
    ''' default-text columns and the grillehebdo redefinition.
    ''' </summary>
    Private Shared Function UpgradeV26() As Boolean
        ' ******************************************************************************************************************************
        ' Cette routine permet le passage de la BDD de la version 25 à la version 26
        ' Création de la table elretra_constatcreance, cle primaire sur (constat_id, creance_id)
        ' Correction des enregistrement existant avec les données provenant de l'ancien contenu
        Dim Sql As String
        ' ******************************************************************************************************************************

        If Variables.BDD.Open() = False Then
            Return False
        End If

        ' Every statement from here to CommitTransaction runs inside one transaction. The early
        ' Return False exits leave the function before CommitTransaction is called.
        If (Not Variables.BDD.BeginTransaction(False)) Then Return False

        ' constat_id must be numeric before elretra_constatcreance is created, because the new
        ' constat_id foreign key column is numeric and has to match the column it references.
        Sql = " ALTER TABLE elretra_constat ALTER COLUMN constat_id TYPE numeric;"
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' The composite primary key stores each constat/creance pair only once. Both foreign keys
        ' cascade, so deleting or renumbering a constat or a creance deletes or updates its link
        ' rows as well.
        Sql = "  CREATE TABLE elretra_constatcreance"
        Sql += " ("
        Sql += "   constat_id numeric NOT NULL,"
        Sql += "   creance_id numeric NOT NULL,"
        Sql += "   CONSTRAINT pk_elretra_constatcreance PRIMARY KEY (constat_id, creance_id),"
        Sql += "   CONSTRAINT fk_elretra_constatcreance_elretra_constat FOREIGN KEY (constat_id)"
        Sql += "       REFERENCES elretra_constat (constat_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE,"
        Sql += "   CONSTRAINT fk_elretra_constatcreance_elretra_creance FOREIGN KEY (creance_id)"
        Sql += "       REFERENCES elretra_creance (creance_id) MATCH SIMPLE ON UPDATE CASCADE ON DELETE CASCADE"
        Sql += " ) "
        Sql += " WITH OIDS;"
        Sql += " ALTER TABLE elretra_constatcreance OWNER TO postgres;"
        Sql += " COMMENT ON COLUMN elretra_constatcreance.constat_id IS 'Identifiant constat';"
        Sql += " COMMENT ON COLUMN elretra_constatcreance.creance_id IS 'Identifiant creance';"
        ' The unique index covers the same two columns as the primary key. The two single-column
        ' indexes serve lookups by constat alone or by creance alone.
        Sql += " CREATE UNIQUE INDEX elretra_constatcreance_pk ON elretra_constatcreance USING btree (constat_id, creance_id);" & vbCrLf
        Sql += " CREATE INDEX elretra_constatcreance_fk ON elretra_constatcreance USING btree (constat_id);" & vbCrLf
        Sql += " CREATE INDEX elretra_constatcreance_fk2 ON elretra_constatcreance USING btree (creance_id);" & vbCrLf
        ' The whole multi-statement string is sent as one command, with statements separated by
        ' semicolons. If any statement in it fails, the call returns False and the upgrade stops
        ' here.
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Correction des données créées lors des constat
        If Not ELRETRA.CorrigerELRETRAConstatCreance() Then Return False

        ' Ajout des totauxs supplémentaire
        Sql = "  ALTER TABLE elretra_constat ADD COLUMN constat_total_forfait int4;" & vbCrLf
        ' The nine total columns are added without NOT NULL, so existing constat rows can hold
        ' NULL until ActualiserTotauxELRETRAConstat fills them. constat_filtre has a default
        ' instead, so every existing row receives 'Sans Filtre' as soon as the column is added.
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_total_ro int4;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_total_bourse int4;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_total_aide_avant_rp int4;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_total_rp int4;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_total_aide_apres_rp int4;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_total_a_verser int4;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_total_du_par int4;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_total_non_deductible int4;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ADD COLUMN constat_filtre text NOT NULL DEFAULT 'Sans Filtre';" & vbCrLf

        ' The column comments are appended to the same batch, so they are applied together with
        ' the new columns.
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_forfait IS 'Total des Forfaits appele aussi total constate';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_ro IS 'Total des RO';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_bourse IS 'Total des Bourses';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_aide_avant_rp IS 'Total des Aides avant la RP';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_rp IS 'Total des RP';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_aide_apres_rp IS 'Total des Aides apres la RP';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_a_verser IS 'Total des creances en excedent';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_du_par IS 'Total des creances avec reste du';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_total_non_deductible IS 'Total des bourses et aides non deductibles';"
        Sql += " COMMENT ON COLUMN elretra_constat.constat_filtre IS 'Stockage du filtre utilise pour le ressortir sur le duplicata';"
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Rafraichir les totaux des créances avec ce nouveau schéma
        If (Not ELRETRA.ActualiserTotauxELRETRAConstat()) Then
            ' Returning here leaves the totals nullable, because the NOT NULL batch below is never
            ' sent.
            Return False
        End If

        ' Sécurisation de la création du schema (insert not null)
        Sql = "  ALTER TABLE elretra_constat DROP COLUMN constat_duplicata;"
        ' SET NOT NULL is applied only after the totals refresh. PostgreSQL checks existing rows
        ' at this point, so any constat still holding a NULL total makes this batch fail and the
        ' upgrade return False. The constat_duplicata column is dropped in the same batch.
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_forfait SET NOT NULL;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_ro SET NOT NULL;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_bourse SET NOT NULL;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_aide_avant_rp SET NOT NULL;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_rp SET NOT NULL;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_aide_apres_rp SET NOT NULL;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_a_verser SET NOT NULL;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_du_par SET NOT NULL;" & vbCrLf
        Sql += " ALTER TABLE elretra_constat ALTER COLUMN constat_total_non_deductible SET NOT NULL;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Création de la table constat en cours
        Sql = "  CREATE TABLE elretra_constatencours"
        ' At most one row can exist per period and establishment pair. Each row records the
        ' requesting user (up to 20 characters), PC name (up to 50) and timestamp. Deleting the
        ' period or the establishment removes the row through the cascades.
        Sql += " ("
        Sql += "    periode_id numeric NOT NULL, "
        Sql += "    etab_id numeric NOT NULL, "
        Sql += "    constatencours_user varchar(20) NOT NULL, "
        Sql += "    constatencours_pc varchar(50) NOT NULL, "
        Sql += "    constatencours_date timestamp NOT NULL, "
        Sql += "    CONSTRAINT pk_elretra_constatencours PRIMARY KEY (periode_id, etab_id), "
        Sql += "    CONSTRAINT fk_elretra_constatencoursa_tsc_periode FOREIGN KEY (periode_id)"
        Sql += "        REFERENCES tsc_periode (periode_id) MATCH SIMPLE"
        Sql += "        ON UPDATE CASCADE ON DELETE CASCADE,"
        Sql += "    CONSTRAINT fk_elretra_constatencoursa_tsf_etab FOREIGN KEY (etab_id)"
        Sql += "        REFERENCES tsf_etab (etab_id) MATCH SIMPLE"
        Sql += "        ON UPDATE CASCADE ON DELETE CASCADE"
        Sql += " ) WITH OIDS;" & vbCrLf
        Sql += " ALTER TABLE elretra_constatencours OWNER TO postgres;" & vbCrLf

        Sql += " COMMENT ON COLUMN elretra_constatencours.periode_id IS 'Id de la periode';" & vbCrLf
        Sql += " COMMENT ON COLUMN elretra_constatencours.etab_id IS 'Id de l etablissement';" & vbCrLf
        Sql += " COMMENT ON COLUMN elretra_constatencours.constatencours_user IS 'Nom de l utilisateur ayant demande cette constat';" & vbCrLf
        Sql += " COMMENT ON COLUMN elretra_constatencours.constatencours_pc IS 'Nom du PC ayant demande cette constat';" & vbCrLf
        Sql += " COMMENT ON COLUMN elretra_constatencours.constatencours_date IS 'Date de la demande';" & vbCrLf

        ' Same index layout as elretra_constatcreance: a unique index on the key plus one index
        ' per foreign-key column.
        Sql += " CREATE UNIQUE INDEX elretra_constatencours_pk ON elretra_constatencours USING btree (periode_id, etab_id);" & vbCrLf
        Sql += " CREATE INDEX elretra_constatencours_fk ON elretra_constatencours USING btree (periode_id);" & vbCrLf
        Sql += " CREATE INDEX elretra_constatencours_fk2 ON elretra_constatencours USING btree (etab_id);" & vbCrLf

        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Mise à jour de la view CreancesSolde
        Sql = "CREATE OR REPLACE VIEW creancesolde AS " & vbCrLf
        ' For each creance, the view sums credit minus debit over its journal lines, and COALESCE
        ' turns missing amounts into 0. Example: credits of 100 and 30 and one debit of 50 give a
        ' soldecreance of 80. A creance with no journal line gets 0.
        Sql += " SELECT CrSolde.Creance_Id, SUM( COALESCE(JSolde.Journal_Mnt_Credit,0) - COALESCE(JSolde.Journal_Mnt_Debit,0) ) As soldecreance" & vbCrLf
        Sql += "  FROM ELRETRA_Creance AS CrSolde" & vbCrLf
        Sql += "    INNER JOIN ELRETRA_EtabConfig AS ECSolde ON ECSolde.Etab_Id = CrSolde.Etab_Id " & vbCrLf
        Sql += "    INNER JOIN TSC_Periode AS PSolde ON PSolde.Periode_Id = CrSolde.Periode_Id " & vbCrLf
        Sql += "    LEFT  JOIN TSC_JournalCreance AS JCSolde ON JCSolde.Creance_Id = CrSolde.Creance_Id " & vbCrLf
        Sql += "    LEFT  JOIN TSC_Journal AS JSolde ON JSolde.Journal_Id = JCSolde.Journal_Id " & vbCrLf
        ' A row survives this filter when it has no journal entry, or when its journal account is
        ' one of the three accounts configured for the establishment or any account used by
        ' ELRETRA_TypeAvance. A creance whose journal lines are all on other accounts loses every
        ' row, so it gets no row in the view. The inner joins also drop creances that lack an
        ' EtabConfig or a Periode.
        Sql += "  WHERE " & vbTab & "JSolde.Journal_Id IS NULL" & vbCrLf
        Sql += "     OR" & vbCrLf
        Sql += "     (" & vbCrLf
        Sql += "       (  JSolde.Compte_Id = ECSolde.EtabConfig_CompteCreance " & vbCrLf
        Sql += "       OR JSolde.Compte_Id = ECSolde.EtabConfig_CompteCreancePassee " & vbCrLf
        Sql += "       OR JSolde.Compte_Id = ECSolde.EtabConfig_CompteContentieux " & vbCrLf
        Sql += "       OR JSolde.Compte_Id IN (SELECT ELRETRA_TypeAvance.Compte_Id FROM ELRETRA_TypeAvance) " & vbCrLf
        Sql += "       )" & vbCrLf
        Sql += "     )" & vbCrLf
        Sql += "  GROUP BY CrSolde.Creance_Id;" & vbCrLf
        Sql += " ALTER TABLE creancesolde OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Mise à jour de la view CreancesIsBoursier
        Sql = "CREATE OR REPLACE VIEW creanceisboursier AS " & vbCrLf
        ' IsBoursier is true when the correlated subquery yields a value. COUNT counts it as 1,
        ' and 1 > 0 holds. UNION and DISTINCT collapse repeated Creance_Id values, so the subquery
        ' yields at most that one id.
        Sql += "SELECT CrBoursier.Creance_Id, " & vbCrLf
        Sql += vbTab & vbTab & "COUNT(" & vbCrLf
        Sql += "          (" & vbCrLf
        Sql += "            SELECT DISTINCT BABoursier.Creance_Id" & vbCrLf
        Sql += "            FROM ELRETRA_BourseAttrib AS BABoursier" & vbCrLf
        Sql += "            WHERE BABoursier.Creance_Id = CrBoursier.Creance_Id" & vbCrLf
        Sql += "            GROUP BY BABoursier.Creance_Id" & vbCrLf
        ' First branch: the creance counts as boursier when its bourse attributions add up to more
        ' than zero parts.
        Sql += "            HAVING SUM(BABoursier.BourseAttrib_Nb_Part) > 0 " & vbCrLf
        Sql += "            UNION " & vbCrLf
        Sql += "            SELECT DISTINCT SABoursier.Creance_Id" & vbCrLf
        Sql += "            FROM ELRETRA_SubventionAttrib AS SABoursier" & vbCrLf
        Sql += "              INNER JOIN ELRETRA_Subvention AS SBoursier ON SBoursier.Subvention_Id = SABoursier.Subvention_Id " & vbCrLf
        Sql += "              INNER JOIN ELRETRA_Creance AS CrSaBoursier ON CrSaBoursier.Creance_Id = SABoursier.Creance_Id " & vbCrLf
        Sql += "              INNER JOIN ELRETRA_EtabConfig AS ECBoursier ON CrSaBoursier.Etab_Id = ECBoursier.Etab_Id " & vbCrLf
        Sql += "            WHERE CrSaBoursier.Creance_Id = CrBoursier.Creance_Id" & vbCrLf
        ' Second branch: only subventions from the source configured as EtabConfig_SourceBourse
        ' for the creance's establishment are taken into account.
        Sql += "              AND SBoursier.Source_Id = ECBoursier.EtabConfig_SourceBourse " & vbCrLf
        ' Grouping by SubventionAttrib_Num tests each attribution number separately. A single
        ' number whose amounts or rates sum above zero is enough, even when another number nets to
        ' zero.
        Sql += "            GROUP BY SABoursier.SubventionAttrib_Num, SABoursier.Creance_Id" & vbCrLf
        Sql += "            HAVING (SUM(SABoursier.SubventionAttrib_Mnt) > 0 OR SUM(SABoursier.SubventionAttrib_Taux) > 0) " & vbCrLf
        Sql += "          )" & vbCrLf
        Sql += "        ) > 0 as IsBoursier" & vbCrLf
        Sql += " FROM ELRETRA_Creance AS CrBoursier" & vbCrLf
        Sql += " GROUP BY CrBoursier.Creance_Id;" & vbCrLf
        Sql += " ALTER TABLE creanceisboursier OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Mettre un titre par defaut et un contenu par defaut pour les éditions et les textes d'edition
        ' Réinitialiser le texte par defaut et le titre par defaut de toutes les éditions.
        Sql = " ALTER TABLE elretra_edition ADD COLUMN edition_titre_defaut varchar(50);" & vbCrLf
        Sql += "ALTER TABLE elretra_editiontexte ADD COLUMN editiontexte_contenurtf_defaut text;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' The defaults are copied from the current values, so right after the upgrade each default
        ' equals the text stored at that moment.
        Sql = "  UPDATE ELRETRA_Edition SET Edition_Titre_Defaut = Edition_Titre;" & vbCrLf
        Sql += " UPDATE ELRETRA_EditionTexte SET EditionTexte_ContenuRtf_Defaut = EditionTexte_ContenuRtf;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Corriger la fonction grillehebdo pour integrer la semaine
        Sql = "DROP FUNCTION grillehebdo(hote_id int4, usage int4, appli int4); " & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Returns one record of seven booleans, one per weekday, for host $1, usage $2,
        ' application $3 and week $4. A $4 of 0 matches grid rows of any week.
        Sql = "  CREATE OR REPLACE FUNCTION grillehebdo(hote_id int4, usage int4, appli int4, semaine int4)" & vbCrLf
        Sql += "   RETURNS record AS" & vbCrLf
        Sql += " $BODY$DECLARE " & vbCrLf
        Sql += " PlanningSemaine RECORD; " & vbCrLf
        Sql += " BEGIN" & vbCrLf
        Sql += " SELECT bool_or(matable.lundi) AS lundi, bool_or(matable.mardi) AS mardi, bool_or(matable.mercredi) AS mercredi, bool_or(matable.jeudi) AS jeudi, bool_or(matable.vendredi) AS vendredi, bool_or(matable.samedi) AS samedi, bool_or(matable.dimanche) AS dimanche" & vbCrLf
        Sql += " " & vbTab & "INTO PlanningSemaine " & vbCrLf
        Sql += " FROM ( " & vbCrLf
        ' A day is true when two conditions hold. Its bit must be set in etabconfig_j_ouvres: 2
        ' for lundi, 4 for mardi, 8, 16, 32 for the next weekdays, 64 for samedi and 1 for
        ' dimanche. The grid's day column must also contain '1', and a NULL column counts as '0'.
        ' Example: j_ouvres 62 (2+4+8+16+32) keeps samedi and dimanche false whatever the grid
        ' says.
        Sql += "   SELECT bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche" & vbCrLf
        Sql += "   FROM tsf_hote" & vbCrLf
        Sql += "    JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" & vbCrLf
        Sql += "    LEFT JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id" & vbCrLf
        Sql += "    JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" & vbCrLf
        Sql += "    JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id" & vbCrLf
        Sql += "    LEFT JOIN tsf_droitresto ON tsf_regimedroitresto.droitresto_id = tsf_droitresto.droitresto_id" & vbCrLf
        Sql += "    LEFT JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id" & vbCrLf
        Sql += "    LEFT JOIN (tsf_hotedroitresto" & vbCrLf
        Sql += "    JOIN tsf_droitresto drh ON drh.droitresto_id = tsf_hotedroitresto.droitresto_id) ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id AND drh.appli_id = tsf_droitresto.appli_id" & vbCrLf
        ' This branch takes rights inherited through the host's regime. The left join on
        ' tsf_hotedroitresto plus hote_id IS NULL keeps them only when the host has no individual
        ' right for the same application.
        Sql += "   WHERE tsf_droitrestogrille.droitrestogrille_usage IS NOT NULL AND tsf_hotedroitresto.hote_id IS NULL" & vbCrLf
        Sql += "    AND tsf_droitresto.appli_id = $3" & vbCrLf
        Sql += "    AND tsf_droitrestogrille.droitrestogrille_usage = $2" & vbCrLf
        Sql += "    AND (tsf_droitrestogrille.droitrestogrille_semaine = $4 OR $4 = 0)" & vbCrLf
        Sql += "    AND tsf_hote.hote_id = $1 " & vbCrLf
        Sql += " UNION " & vbCrLf
        ' Second branch: rights assigned to the host directly through tsf_hotedroitresto. The
        ' outer bool_or sets a day true when either branch yields true for it.
        Sql += "   SELECT bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1 AND ""position""(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche" & vbCrLf
        Sql += "   FROM tsf_hote" & vbCrLf
        Sql += "    JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id" & vbCrLf
        Sql += "    LEFT JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id" & vbCrLf
        Sql += "    LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id" & vbCrLf
        Sql += "    JOIN tsf_hotedroitresto ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id" & vbCrLf
        Sql += "    LEFT JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id" & vbCrLf
        Sql += "    LEFT JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id" & vbCrLf
        Sql += "   WHERE tsf_droitrestogrille.droitrestogrille_usage IS NOT NULL" & vbCrLf
        Sql += "    AND tsf_droitresto.appli_id = $3" & vbCrLf
        Sql += "    AND tsf_droitrestogrille.droitrestogrille_usage = $2" & vbCrLf
        Sql += "    AND (tsf_droitrestogrille.droitrestogrille_semaine = $4 OR $4 = 0)" & vbCrLf
        Sql += "    AND tsf_hote.hote_id = $1 " & vbCrLf
        Sql += " ) matable;" & vbCrLf
        Sql += " RETURN PlanningSemaine; " & vbCrLf
        Sql += " END; " & vbCrLf
        Sql += " $BODY$" & vbCrLf
        ' The body is plpgsql, and RETURN sends back the single aggregated record.
        Sql += "   LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Sql += " ALTER FUNCTION grillehebdo(hote_id int4, usage int4, appli int4, semaine int4) OWNER TO postgres;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        '*******************************************************************************************************************************
        ' Mise à jour du N° de version en BDD
        '*******************************************************************************************************************************

        Sql = "UPDATE ZZZ_Parametre "
        ' The version number is written inside the same transaction, so it is committed only
        ' together with the schema changes above.
        Sql += " SET "
        Sql += vbTab & "Parametre_Valeur = '26' "
        Sql += "WHERE Parametre_Nom = 'VersionBDD' "
        ' The parameter row is changed with ExecuteUpdate, whereas the DDL batches go through
        ' ExecuteCommand.
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        ' Validation de la transaction
        If Not Variables.BDD.CommitTransaction Then
            Return False
        End If

        ' Close is called only after a successful commit. A False here still makes the whole
        ' upgrade report failure.
        If Not Variables.BDD.Close Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same open, transaction, batches, version stamp, commit and close sequence as UpgradeV26,
    ''' with two schema batches. Returns False as soon as any step fails.
    ''' </summary>
    Private Shared Function UpgradeV27() As Boolean
        '******************************************************************************************************************************
        ' Cette routine permet le passage de la BDD de la version 26 à la version 27
        '******************************************************************************************************************************


        If Variables.BDD.Open() = False Then
            Return False
        End If


        '*******************************************************************************************************************************
        If (Not Variables.BDD.BeginTransaction(False)) Then Return False

        ' carteremplace_utiliseresto is dropped and carteremplace_utiliseappli (int2) is added in
        ' its place. Values of the dropped column are not carried over.
        Dim Sql As String = "  ALTER TABLE tsf_carteremplace DROP COLUMN carteremplace_utiliseresto;" & vbCrLf
        Sql += " ALTER TABLE tsf_carteremplace ADD COLUMN carteremplace_utiliseappli int2;" & vbCrLf
        Sql += " COMMENT ON COLUMN tsf_carteremplace.carteremplace_utiliseappli IS 'Appli ayant consomme cette carte';"


        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        ' Ajouter la borne dans ksk_encaiss et ksk_prelev
        Sql = "ALTER TABLE ksk_encaiss ADD COLUMN encaiss_borne smallint;" & vbCrLf
        ' Each borne column is added as smallint with PLAIN storage and then made NOT NULL in the
        ' same batch, with no default. PostgreSQL checks existing rows when NOT NULL is set, so
        ' this batch succeeds only when ksk_encaiss and ksk_prelev hold no rows with a NULL borne.
        Sql += " ALTER TABLE ksk_encaiss ALTER COLUMN encaiss_borne SET STORAGE PLAIN;" & vbCrLf
        Sql += " ALTER TABLE ksk_encaiss ALTER COLUMN encaiss_borne SET NOT NULL;" & vbCrLf
        Sql += " COMMENT ON COLUMN ksk_encaiss.encaiss_borne IS 'Numéro de borne d''encaissement';" & vbCrLf

        ' ksk_prelev receives the same treatment as ksk_encaiss, within the same command.
        Sql += "ALTER TABLE ksk_prelev ADD COLUMN prelev_borne smallint;" & vbCrLf
        Sql += " ALTER TABLE ksk_prelev ALTER COLUMN prelev_borne SET STORAGE PLAIN;" & vbCrLf
        Sql += " ALTER TABLE ksk_prelev ALTER COLUMN prelev_borne SET NOT NULL;" & vbCrLf
        Sql += " COMMENT ON COLUMN ksk_prelev.prelev_borne IS 'Numéro de borne de prélèvement';"

        If Not Variables.BDD.ExecuteCommand(Sql, False) Then Return False

        '*******************************************************************************************************************************
        ' Mise à jour du N° de version en BDD
        '*******************************************************************************************************************************

        Sql = "UPDATE ZZZ_Parametre "
        Sql += " SET "
        Sql += vbTab & "Parametre_Valeur = '27' "
        Sql += "WHERE Parametre_Nom = 'VersionBDD' "
        ' The stored version moves to '27' only if both schema batches above succeeded.
        If Not Variables.BDD.ExecuteUpdate(Sql, False) Then Return False

        ' Validation de la transaction
        If Not Variables.BDD.CommitTransaction Then
            Return False
        End If

        If Not Variables.BDD.Close Then
            Return False
        End If

        ' True means the commit and the close both succeeded.
        Return True
    End Function

#End Region

End Class
