' Upgrades the database schema to version 19 as one method, UpgradeV19, which sends a fixed
' sequence of SQL strings through the shared BDD helper. It opens the connection, begins a
' transaction, recreates seven jet_ reporting views, alters or adds columns, drops two old debit
' tables, creates three tables, and finally writes '19' to the VersionBDD parameter. Each step
' depends on the previous one having returned True: the first failure returns False and skips
' every later step, including the commit and the close. The version number is written last, so it
' changes only after all schema steps have succeeded.
Imports VELRELIA.[Global]
Imports VELRELIA.Config
Imports VELRELIA.Data
Imports VELRELIA.DataClass
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement
Imports VELRELIA.Validation
Imports VELRELIA.Message
Imports VELRELIA.DateTime
Imports VELRELIA.Graphisme
Imports System.Data.SqlClient

Partial Public Class DataBase

    ''' <summary>
    ''' Returns True only when every step, the commit and the close all succeed; a caller gets False
    ''' at the first step that fails, with no indication of which one.
    ''' </summary>
    Private Shared Function UpgradeV19() As Boolean
        ' Reused for every step: each block starts with "=" to discard the previous statement
        ' before appending its own fragments.
        Dim sSQL As String

        '03/02/2011
        If Not BDD.Open() Then
            ' A failed open stops the upgrade before any transaction is started.
            Return False
        End If

        If Not BDD.BeginTransaction(False) Then
            Return False
        End If

        'Mise à jour de la vue jet_active
        sSQL = " CREATE OR REPLACE VIEW jet_active AS "
        ' Every view built here returns the same ten columns in the same order, filling columns it
        ' cannot supply with typed NULL timestamps. This keeps the views union-compatible, which
        ' jet_tous relies on when it combines rows with jet_vendu. Each fragment starts with a
        ' space or tab because the pieces are concatenated with no separator.
        sSQL += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, NULL::timestamp without time zone AS jet_brule, NULL::timestamp without time zone AS jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        sSQL += " FROM tsf_jet"
        sSQL += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        sSQL += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        ' The LEFT JOIN combined with "tsc_journal.jet_id Is NULL" keeps only jets that have no
        ' journal row at all, which is then further limited to jets that are neither burned nor
        ' purged.
        sSQL += "	LEFT JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        sSQL += " WHERE tsc_journal.jet_id Is NULL And tsf_jet.jet_brule Is NULL And tsf_jet.jet_purge Is NULL"
        ' Positional sort keys refer to the select list: here 6, 7, 8 and 9 are the four NULL
        ' placeholder columns jet_brule, jet_purge, jet_consomme and jet_vendu.
        sSQL += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_active, 6, 7, 8, 9, tsf_jet.jet_utilisateur, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom;"
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Mise à jour de la vue jet_brule
        sSQL = " CREATE OR REPLACE VIEW jet_brule AS "
        sSQL += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, NULL::timestamp without time zone AS jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        sSQL += " FROM tsf_jet"
        sSQL += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        sSQL += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        ' There is no journal join in this view, so a burned jet appears once per matching
        ' jetdistrib and etab row, whether or not it has journal entries.
        sSQL += " WHERE Not tsf_jet.jet_brule Is NULL"
        ' Positions 7, 8 and 9 are the NULL columns jet_purge, jet_consomme and jet_vendu.
        sSQL += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, 7, 8, 9, tsf_jet.jet_utilisateur, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom;"
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Mise à jour de la vue jet_consomme
        sSQL = " CREATE OR REPLACE VIEW jet_consomme AS "
        ' A jet with several matching journal rows appears once per row, because the inner joins
        ' on tsc_journal and tsc_journalresto multiply rows.
        sSQL += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        sSQL += " FROM tsf_jet"
        sSQL += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        sSQL += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        sSQL += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        sSQL += "	JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id"
        sSQL += " WHERE NOT (EXISTS ( SELECT 1"
        ' The subquery reads the jet_vendu view, which must already exist when this statement
        ' runs. Because CREATE OR REPLACE VIEW keeps the same view object, the later redefinition
        ' of jet_vendu in this method changes what this view excludes.
        sSQL += " FROM jet_vendu"
        sSQL += " WHERE jet_vendu.jet_id = tsf_jet.jet_id))"
        ' Position 9 is the NULL jet_vendu column.
        sSQL += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, 9, tsf_jet.jet_utilisateur;"
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Mise à jour de la vue jet_consomme_vendu
        sSQL = " CREATE OR REPLACE VIEW jet_consomme_vendu AS "
        sSQL += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        sSQL += " FROM tsf_jet"
        sSQL += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        sSQL += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        sSQL += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        sSQL += "	JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id"
        ' Keeps consumed jets that also have at least one tsc_journalencaiss row; jet_vendu stays
        ' NULL here, and the sale time is exposed instead by jet_vendu_consomme.
        sSQL += " WHERE (EXISTS ( SELECT 1"
        sSQL += " FROM tsf_jet jet"
        sSQL += "	JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id"
        sSQL += "	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        sSQL += " WHERE jet.jet_id = tsf_jet.jet_id))"
        sSQL += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;"
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Mise à jour de la vue jet_tous
        sSQL = " CREATE OR REPLACE VIEW jet_tous AS "
        ' The parentheses group the first two selects; the third select from jet_vendu is then
        ' unioned in. UNION removes duplicate rows across all three parts.
        sSQL += " ( SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        sSQL += " FROM tsf_jet"
        sSQL += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        sSQL += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        sSQL += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        sSQL += " WHERE tsc_journal.journal_id Is NULL"
        sSQL += " UNION "
        sSQL += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        sSQL += " FROM tsf_jet"
        sSQL += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        sSQL += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        sSQL += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        sSQL += "	JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id"
        ' The second branch keeps only consumed jets whose journal row has no journal_piece.
        sSQL += " WHERE tsc_journal.journal_piece IS NULL)"
        sSQL += " UNION "
        sSQL += " SELECT jet_vendu.jet_id, jet_vendu.etab_id, jet_vendu.etab_nom, jet_vendu.jet_cj, jet_vendu.jet_active, jet_vendu.jet_brule, jet_vendu.jet_purge, jet_vendu.jet_consomme, jet_vendu.jet_vendu, jet_vendu.jet_utilisateur"
        sSQL += "	FROM jet_vendu"
        ' This ordering applies to the whole union result: 5 is jet_active and 9 is jet_vendu.
        sSQL += " ORDER BY 5, 9;"
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Mise à jour de la vue jet_vendu
        sSQL = " CREATE OR REPLACE VIEW jet_vendu AS "
        ' Here the journal timestamp fills the jet_vendu column and jet_consomme stays NULL, the
        ' opposite of jet_consomme.
        sSQL += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, tsc_journal.journal_date_heure_action AS jet_vendu, tsf_jet.jet_utilisateur"
        sSQL += " FROM tsf_jet"
        sSQL += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        sSQL += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        sSQL += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        sSQL += "	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        ' Excludes any jet that also has a tsc_journalresto row, so a jet that is both sold and
        ' consumed is not listed here.
        sSQL += " WHERE NOT (EXISTS ( SELECT 1"
        sSQL += " FROM tsf_jet jet"
        sSQL += "	JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id"
        sSQL += "	JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id"
        sSQL += "		WHERE jet.jet_id = tsf_jet.jet_id))"
        ' Position 8 is the NULL jet_consomme column.
        sSQL += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, 8, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;"
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Mise à jour de la vue jet_vendu_consomme
        sSQL = " CREATE OR REPLACE VIEW jet_vendu_consomme AS "
        sSQL += " SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, tsc_journal.journal_date_heure_action AS jet_vendu, tsf_jet.jet_utilisateur"
        sSQL += " FROM tsf_jet"
        sSQL += "	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        sSQL += "	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        sSQL += "	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        sSQL += "	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        sSQL += " WHERE (EXISTS ( SELECT 1"
        sSQL += "	FROM jet_consomme"
        ' A jet qualifies if it appears in the jet_consomme view, so it must have both an encaiss
        ' row and a resto row.
        sSQL += "		WHERE jet_consomme.jet_id = tsf_jet.jet_id))"
        sSQL += " ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;"
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Suppression du champ tauxparticipation dans la table elretra_etabconfig
        sSQL = " ALTER TABLE elretra_etabconfig DROP COLUMN etabconfig_tauxparticipation;" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Création table elretra_edition
        sSQL = "  CREATE TABLE elretra_edition"
        sSQL += " ("
        sSQL += "    edition_id numeric NOT NULL, "
        sSQL += "    edition_num numeric NOT NULL, "
        sSQL += "    edition_titre varchar(50) NOT NULL, "
        sSQL += "    CONSTRAINT pk_elretra_edition PRIMARY KEY (edition_id)"
        sSQL += " ) WITH OIDS;" & vbCrLf
        sSQL += " ALTER TABLE elretra_edition OWNER TO postgres;" & vbCrLf
        ' The column comments avoid apostrophes, writing "l edition" instead, because a single
        ' quote would end the SQL string literal.
        sSQL += " COMMENT ON COLUMN elretra_edition.edition_num IS 'Numero de l edition dans ELRETRA';" & vbCrLf
        sSQL += " COMMENT ON COLUMN elretra_edition.edition_titre IS 'Titre edition';" & vbCrLf
        ' This index is on the same column as the primary key constraint.
        sSQL += " CREATE UNIQUE INDEX elretra_edition_pk ON elretra_edition USING btree (edition_id);" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        'Création table elretra_editiontexte
        sSQL = "  CREATE TABLE elretra_editiontexte"
        sSQL += " ("
        sSQL += "    editiontexte_id numeric NOT NULL, "
        sSQL += "    edition_id numeric NOT NULL, "
        sSQL += "    editiontexte_lib varchar(50) NOT NULL, "
        sSQL += "    editiontexte_contenurtf text NOT NULL, "
        sSQL += "    editiontexte_position int4, "
        sSQL += "    editiontexte_condition int4, "
        sSQL += "    editiontexte_supprime bool NOT NULL DEFAULT false, "
        sSQL += "    CONSTRAINT pk_elretra_editiontexte PRIMARY KEY (editiontexte_id), "
        ' Deleting an edition deletes its texts, and changing an edition_id rewrites the matching
        ' edition_id in elretra_editiontexte.
        sSQL += "    CONSTRAINT fk_elretra_editiontexte_p_elretra_edition FOREIGN KEY (edition_id) REFERENCES elretra_edition (edition_id)"
        sSQL += "    ON UPDATE CASCADE ON DELETE CASCADE"
        sSQL += " ) WITH OIDS;" & vbCrLf
        sSQL += " ALTER TABLE elretra_editiontexte OWNER TO postgres;" & vbCrLf
        sSQL += " COMMENT ON COLUMN elretra_editiontexte.editiontexte_id IS 'Identifiant';" & vbCrLf
        sSQL += " COMMENT ON COLUMN elretra_editiontexte.edition_id IS 'Identifiant de edition liee';" & vbCrLf
        sSQL += " COMMENT ON COLUMN elretra_editiontexte.editiontexte_lib IS 'Libelle de cette personnalisation';" & vbCrLf
        sSQL += " COMMENT ON COLUMN elretra_editiontexte.editiontexte_contenurtf IS 'Contenu du RTF utilise pour cette personnalisation';" & vbCrLf
        sSQL += " COMMENT ON COLUMN elretra_editiontexte.editiontexte_position IS 'position de ce texte dans l edition : par exemple haut 0, corps 1, talon 2 ...';" & vbCrLf
        sSQL += " COMMENT ON COLUMN elretra_editiontexte.editiontexte_condition IS 'condition de choix de cette personnalisation : exemple pour avis detaille : 0 = excedent, 1 = reste du ...';" & vbCrLf
        sSQL += " COMMENT ON COLUMN elretra_editiontexte.editiontexte_supprime IS 'indique si ce rtf a ete supprime';" & vbCrLf
        sSQL += " CREATE UNIQUE INDEX elretra_editiontexte_pk ON elretra_editiontexte USING btree (editiontexte_id);" & vbCrLf
        ' Indexes the foreign key column, so lookups by edition_id do not scan the whole table,
        ' including those made by the cascading actions.
        sSQL += " CREATE INDEX elretra_editiontexte_fk ON elretra_editiontexte USING btree (edition_id);" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        ' ADD COLUMN has no default, so rows that already exist keep NULL in both new columns. The
        ' later SET DEFAULT ''::text applies only to rows inserted afterwards.
        sSQL = "ALTER TABLE tsc_etabcompta ADD COLUMN etabcompta_visa_remb_disktg text;" & vbCrLf
        sSQL += " ALTER TABLE tsc_etabcompta ALTER COLUMN etabcompta_visa_remb_disktg SET STORAGE EXTENDED;" & vbCrLf
        sSQL += " ALTER TABLE tsc_etabcompta ALTER COLUMN etabcompta_visa_remb_disktg SET DEFAULT ''::text;" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_etabcompta.etabcompta_visa_remb_disktg IS 'Visa pied de page REMBOURSEMENT sur DISK_TG';" & vbCrLf
        sSQL += " ALTER TABLE tsc_etabcompta ADD COLUMN etabcompta_visa_prelev_disktg text;" & vbCrLf
        sSQL += " ALTER TABLE tsc_etabcompta ALTER COLUMN etabcompta_visa_prelev_disktg SET STORAGE EXTENDED;" & vbCrLf
        sSQL += " ALTER TABLE tsc_etabcompta ALTER COLUMN etabcompta_visa_prelev_disktg SET DEFAULT ''::text;" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_etabcompta.etabcompta_visa_prelev_disktg IS 'Visa pied de page PRELEVEMENT disk TG';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If

        ' Both old elretra_ debit tables are dropped with their data, and the configuration is
        ' recreated as tsc_prelevconfig. The DROP fails if either table is missing or if
        ' another object depends on it, because CASCADE is not used.
        sSQL = "  DROP TABLE elretra_prelevconfig;" & vbCrLf
        sSQL += " DROP TABLE elretra_prelevement;" & vbCrLf
        sSQL += " CREATE TABLE tsc_prelevconfig"
        sSQL += " ("
        sSQL += "	prelevconfig_id numeric NOT NULL,"
        sSQL += "	prelevconfig_mnt_prelev numeric,"
        sSQL += "	prelevconfig_depass boolean NOT NULL DEFAULT false, "
        sSQL += "	prelevconfig_taux_prelev smallint,"
        ' categorie_id and regime_id carry no foreign key, so their values are not checked against
        ' any other table.
        sSQL += "	categorie_id character(1),"
        sSQL += "	regime_id numeric,"
        sSQL += "	CONSTRAINT tsc_prelevconfig_pkey PRIMARY KEY (prelevconfig_id)"
        sSQL += " ) WITH OIDS;" & vbCrLf
        sSQL += " ALTER TABLE tsc_prelevconfig OWNER TO postgres;" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_prelevconfig.prelevconfig_mnt_prelev IS 'Montant de prélèvement (centimes)';" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_prelevconfig.prelevconfig_depass IS 'Autorise le dépassement';" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_prelevconfig.prelevconfig_taux_prelev IS 'Taux de prélèvement ( % )';" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_prelevconfig.prelevconfig_id IS 'Identifiant configuration des prélèvements';" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_prelevconfig.categorie_id IS 'Identifiant de la catégorie';" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_prelevconfig.regime_id IS 'Identifiant du régime';" & vbCrLf
        ' Both statement groups in this string are sent in one call; a failure in either one
        ' returns False.
        sSQL += " CREATE UNIQUE INDEX tsc_prelevconfig_pk"
        sSQL += "	ON tsc_prelevconfig Using btree (prelevconfig_id);" & vbCrLf
        If Not BDD.ExecuteUpdate(sSQL, False) Then
            Return False
        End If

        ' Existing rows get NULL in hoterib_autoriseprelev; the default false applies only to new
        ' rows.
        sSQL = " ALTER TABLE tsc_hoterib ADD COLUMN hoterib_autoriseprelev boolean;" & vbCrLf
        sSQL += " ALTER TABLE tsc_hoterib ALTER COLUMN hoterib_autoriseprelev SET STORAGE PLAIN;" & vbCrLf
        sSQL += " ALTER TABLE tsc_hoterib ALTER COLUMN hoterib_autoriseprelev SET DEFAULT false;" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_hoterib.hoterib_autoriseprelev IS 'Autorisé à être prélevé';" & vbCrLf
        If Not BDD.ExecuteUpdate(sSQL, False) Then
            Return False
        End If

        sSQL = " ALTER TABLE tsc_disktg ADD COLUMN source_id numeric;" & vbCrLf
        ' The COMMENT statements on creance_id and typeavance_id require those columns to exist
        ' already in tsc_disktg, or this step fails.
        sSQL += " COMMENT ON COLUMN tsc_disktg.creance_id IS 'Non Null <=> disquette ELRETRA';" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_disktg.typeavance_id IS 'Non Null <=> remboursement ELRETRA';" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_disktg.source_id IS 'Non Null <=> paiement separe ELRETRA';" & vbCrLf
        sSQL += " CREATE INDEX tsc_disktg_source_id_fk ON tsc_disktg USING btree (source_id);" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If
        ' The column is added with no default, so existing rows hold NULL when SET NOT NULL runs.
        ' That step therefore succeeds only if no existing row is left NULL, which in practice
        ' means tsc_disktg has no rows at this point. The default is set only afterwards.
        sSQL = " ALTER TABLE tsc_disktg ADD COLUMN disktg_prelevement boolean;" & vbCrLf
        sSQL += " ALTER TABLE tsc_disktg ALTER COLUMN disktg_prelevement SET STORAGE PLAIN;" & vbCrLf
        sSQL += " ALTER TABLE tsc_disktg ALTER COLUMN disktg_prelevement SET NOT NULL;" & vbCrLf
        sSQL += " ALTER TABLE tsc_disktg ALTER COLUMN disktg_prelevement SET DEFAULT false;" & vbCrLf
        sSQL += " COMMENT ON COLUMN tsc_disktg.disktg_prelevement IS 'True si prélèvement, sinon remboursement (par défaut)';" & vbCrLf
        If Not BDD.ExecuteCommand(sSQL, False) Then
            Return False
        End If


        'Mise à jour de la version de la base de données
        sSQL = "UPDATE ZZZ_Parametre "
        sSQL += " SET "
        sSQL += "	Parametre_Valeur = '19' "
        sSQL += "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(sSQL, False) Then
            Return False
        End If

        'FIN: 03/02/2011
        'FIN: 09/02/2011
        If Not BDD.CommitTransaction() Then
            Return False
        End If

        ' A Close failure returns False even though the commit has already succeeded, so a False
        ' result does not always mean the schema is still at the old version.
        If Not BDD.Close() Then
            Return False
        End If

        Return True

    End Function

End Class
