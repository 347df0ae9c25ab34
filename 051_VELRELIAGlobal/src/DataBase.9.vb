' Upgrades the PostgreSQL schema to version 16 inside one transaction. It opens the connection
' held in BDD, begins a transaction, then sends a fixed series of SQL batches. These rebuild the
' jet views, retype columns, add accounting tables and keys, and replace three dblink import
' functions. Each batch goes through BDD.ExecuteCommand or BDD.ExecuteUpdate, and the first one
' that reports failure makes UpgradeV16 return False at once. The batches must run in the written
' order, because later keys, views and functions depend on objects created earlier. Only after
' every batch succeeds is the stored version set to 16, the transaction committed and the
' connection closed.
Partial Public Class DataBase

#Region "Fonctions"

    ' Passage de la BDD en version 16
    Private Shared Function UpgradeV16() As Boolean

        ' Ouverture de la BDD
        If BDD.Open = False Then
            ' A failed Open stops the upgrade before any transaction exists, so no SQL has been
            ' sent when False comes back.
            Return False
        End If

        ' Debut de la transaction
        If BDD.BeginTransaction(False) = False Then
            ' When BeginTransaction reports failure, the method returns here with no SQL sent.
            ' Close is not called on this path, so the connection opened just above stays as it
            ' is.
            Return False
        End If

        ' One buffer is reused for every batch. Each block starts with a plain assignment rather
        ' than an append, which discards the text already sent. A new block written with Command +
        ' at its start would send the previous batch a second time.
        Dim Command As String

        ' Modifs sur la vue tous les jets avant de les modifier
        Command = "  DROP VIEW jet_tous;"
        Command = Command + " DROP VIEW jet_vendu_consomme;"
        Command = Command + " DROP VIEW jet_vendu;"
        Command = Command + " DROP VIEW jet_consomme;"
        ' With the four views gone, journal_piece can be retyped to numeric. Every stored value
        ' must convert to numeric, or the whole batch fails. The importtables4 function below
        ' declares this same column as numeric in its dblink column list.
        Command = Command + " ALTER TABLE tsc_journal ALTER COLUMN journal_piece TYPE numeric;"
        ' All four recreated views expose the same ten columns in the same order: jet_id, etab_id,
        ' etab_nom, jet_cj, jet_active, jet_brule, jet_purge, jet_consomme, jet_vendu,
        ' jet_utilisateur. jet_tous combines rows with UNION, which matches columns by position,
        ' so this order must stay identical in every view.
        Command = Command + " CREATE OR REPLACE VIEW jet_vendu_consomme AS "
        ' The NULL::timestamp cast gives the empty jet_vendu column a real timestamp type instead
        ' of an untyped NULL. The column then has the same type as the filled jet_vendu column of
        ' the other views, and the UNION in jet_tous can combine them.
        Command = Command + "  SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        Command = Command + "    FROM tsf_jet"
        ' These inner joins drop any jet whose distributor or establishment row is missing. The
        ' join to tsc_journalresto keeps only journal lines that also have a resto row, and each
        ' such line yields one row timed by journal_date_heure_action as the consumption moment.
        Command = Command + "    JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Command = Command + "    JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Command = Command + "    JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Command = Command + "    JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id"
        ' The subquery lists jets that have at least one journal line with a tsc_journalencaiss
        ' row and a non-null journal_piece. The outer filter keeps a resto line only when its jet
        ' is in that list, so this view holds the consumptions of jets that were also sold.
        Command = Command + "   WHERE (tsc_journal.jet_id IN ( SELECT tsf_jet.jet_id"
        Command = Command + "    FROM tsf_jet"
        Command = Command + "    JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Command = Command + "    JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Command = Command + "    JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Command = Command + "    LEFT JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        ' Testing NOT tsc_journalencaiss.journal_id IS NULL after a LEFT JOIN discards the
        ' unmatched rows, so that join acts as an inner join here.
        Command = Command + "   WHERE NOT tsc_journalencaiss.journal_id IS NULL AND NOT tsc_journal.journal_piece IS NULL"
        Command = Command + "   ORDER BY tsf_jet.jet_id))"
        ' Ordinal 9 in this ORDER BY is the ninth select column, jet_vendu, which holds NULL in
        ' every row of this view.
        Command = Command + "   ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, 9, tsf_jet.jet_utilisateur;"
        ' PostgreSQL accepts ALTER TABLE on a view to change its owner. All four recreated views
        ' are handed to the postgres role this way.
        Command = Command + " ALTER TABLE jet_vendu_consomme OWNER TO postgres;"
        Command = Command + " CREATE OR REPLACE VIEW jet_vendu AS "
        ' DISTINCT removes repeats that the joins can produce for one sale. The sale time from
        ' journal_date_heure_action lands in column 9, jet_vendu, while jet_consomme stays NULL.
        Command = Command + "  SELECT DISTINCT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, tsc_journal.journal_date_heure_action AS jet_vendu, tsf_jet.jet_utilisateur"
        Command = Command + "    FROM tsf_jet"
        Command = Command + "    LEFT JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Command = Command + "    LEFT JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Command = Command + "    LEFT JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Command = Command + "    LEFT JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        ' A jet counts as sold when one of its journal lines has a tsc_journalencaiss row and a
        ' non-null journal_piece. The NOT IN part then removes any jet that also has a resto line
        ' with no encaissement row and no piece, which is the condition jet_consomme uses for its
        ' own rows.
        Command = Command + "   WHERE NOT tsc_journalencaiss.journal_id IS NULL AND NOT tsc_journal.journal_piece IS NULL AND NOT (tsc_journal.jet_id IN ( SELECT DISTINCT tsf_jet.jet_id"
        Command = Command + "    FROM tsf_jet"
        Command = Command + "    LEFT JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Command = Command + "    LEFT JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Command = Command + "    LEFT JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Command = Command + "    LEFT JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id"
        Command = Command + "    LEFT JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        Command = Command + "   WHERE NOT tsc_journalresto.journal_id IS NULL AND tsc_journalencaiss.journal_id IS NULL AND tsc_journal.journal_piece IS NULL"
        Command = Command + "   ORDER BY tsf_jet.jet_id))"
        ' Here ordinal 8 is jet_consomme, the NULL column of this view, while the sale time is
        ' sorted through its source expression.
        Command = Command + "   ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, 8, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;"
        Command = Command + " ALTER TABLE jet_vendu OWNER TO postgres;"
        Command = Command + " CREATE OR REPLACE VIEW jet_consomme AS "
        ' This view mirrors jet_vendu: the action time goes to column 8, jet_consomme, and column
        ' 9 is NULL.
        Command = Command + "  SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        Command = Command + "    FROM tsf_jet"
        Command = Command + "    JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Command = Command + "    JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Command = Command + "    JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Command = Command + "    LEFT JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id"
        Command = Command + "    LEFT JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        ' A consumption line is a journal line with a tsc_journalresto row, no tsc_journalencaiss
        ' row and no piece. Jets listed by the subquery, those with a paid line carrying a piece,
        ' are left out. A jet that was both sold and consumed therefore appears in neither
        ' jet_vendu nor jet_consomme; only jet_vendu_consomme lists it.
        Command = Command + "   WHERE NOT tsc_journalresto.journal_id IS NULL AND tsc_journalencaiss.journal_id IS NULL AND tsc_journal.journal_piece IS NULL AND NOT (tsc_journal.jet_id IN ( SELECT tsf_jet.jet_id"
        Command = Command + "    FROM tsf_jet"
        Command = Command + "    JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Command = Command + "    JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Command = Command + "    JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Command = Command + "    LEFT JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        Command = Command + "   WHERE NOT tsc_journalencaiss.journal_id IS NULL AND NOT tsc_journal.journal_piece IS NULL"
        Command = Command + "   ORDER BY tsf_jet.jet_id))"
        Command = Command + "   ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, 9, tsf_jet.jet_utilisateur;"
        Command = Command + " ALTER TABLE jet_consomme OWNER TO postgres;"
        ' jet_tous is the union of three sets: jets with no journal line at all, resto lines
        ' without a piece, and every row of jet_vendu. It must be created after jet_vendu, which
        ' it reads.
        Command = Command + " CREATE OR REPLACE VIEW jet_tous AS "
        ' Unused jets come from this branch. The LEFT JOIN to tsc_journal followed by journal_id
        ' IS NULL keeps only jets with no journal line, and both date columns are NULL. The LEFT
        ' JOINs to tsf_jetdistrib and tsf_etab keep a jet even when it has no distributor; etab_id
        ' and etab_nom are then NULL.
        Command = Command + " ( SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        Command = Command + "    FROM tsf_jet"
        Command = Command + "    LEFT JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Command = Command + "    LEFT JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Command = Command + "    LEFT JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Command = Command + "   WHERE tsc_journal.journal_id IS NULL"
        Command = Command + " UNION "
        ' This branch lists consumptions from resto journal lines with a null piece. Unlike
        ' jet_consomme, it neither checks tsc_journalencaiss nor excludes sold jets. A jet that
        ' was sold and consumed therefore shows here with its consumption time, and again through
        ' the jet_vendu branch.
        Command = Command + "  SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur"
        Command = Command + "    FROM tsf_jet"
        Command = Command + "    LEFT JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
        Command = Command + "    LEFT JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
        Command = Command + "    JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id"
        Command = Command + "    JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id"
        ' The closing parenthesis groups the first two branches. UNION without ALL also removes
        ' rows that match in all ten columns across branches.
        Command = Command + "   WHERE tsc_journal.journal_piece IS NULL)"
        Command = Command + " UNION "
        Command = Command + "  SELECT jet_vendu.jet_id, jet_vendu.etab_id, jet_vendu.etab_nom, jet_vendu.jet_cj, jet_vendu.jet_active, jet_vendu.jet_brule, jet_vendu.jet_purge, jet_vendu.jet_consomme, jet_vendu.jet_vendu, jet_vendu.jet_utilisateur"
        Command = Command + "    FROM jet_vendu"
        ' ORDER BY 5, 9 sorts the combined rows by jet_active and then by jet_vendu, the fifth and
        ' ninth columns of the union.
        Command = Command + "   ORDER BY 5, 9;"
        Command = Command + " ALTER TABLE jet_tous OWNER TO postgres;"
        ' The whole view batch is sent as one string holding many statements separated by
        ' semicolons. A False from ExecuteCommand ends the upgrade here, before the commit at the
        ' end.
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Modifs dans ELRETRA_Constat
        Command = "  ALTER TABLE elretra_constat ADD COLUMN constat_reconstat bool NOT NULL DEFAULT FALSE;" & vbCrLf
        ' Changing constat_date_heure to timestamp converts the stored values in place. A value
        ' that cannot convert aborts the batch.
        Command = Command + " ALTER TABLE elretra_constat ALTER constat_date_heure TYPE timestamp;" & vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_constat.constat_date_heure IS 'Date et heure de constatation';" & vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Modifs dans ELRETRA_Creance
        Command = "  ALTER TABLE elretra_creance ALTER creance_modif TYPE timestamp;" & vbCrLf
        Command = Command + " ALTER TABLE elretra_creance ALTER creance_relance TYPE timestamp;" & vbCrLf
        Command = Command + " ALTER TABLE elretra_creance ALTER creance_avis_detail TYPE timestamp;" & vbCrLf
        Command = Command + " ALTER TABLE elretra_creance ALTER creance_relance1 TYPE timestamp;" & vbCrLf
        Command = Command + " ALTER TABLE elretra_creance ALTER creance_relance2 TYPE timestamp;" & vbCrLf
        Command = Command + " ALTER TABLE elretra_creance ALTER creance_relance3 TYPE timestamp;" & vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_creance.creance_modif IS 'Date / Heure de modification';" & vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_creance.creance_relance IS 'Date de relance';" & vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_creance.creance_avis_detail IS 'Date de l''avis détaillé';" & vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_creance.creance_relance1 IS 'Date de la 1ere relance';" & vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_creance.creance_relance2 IS 'Date de la 2nde relance';" & vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_creance.creance_relance3 IS 'Date de la 3eme relance';" & vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' TSC_Compte
        Command = "  ALTER TABLE tsc_compte ADD COLUMN appli_id numeric;" & vbCrLf
        ' Because of ON DELETE CASCADE, deleting a tsf_appli row deletes the accounts tied to it.
        ' Through the cascading keys created later, their elretra_source and elretra_typeavance
        ' rows are deleted as well.
        Command = Command + " ALTER TABLE tsc_compte ADD CONSTRAINT fk_tsc_compte_appli FOREIGN KEY (appli_id) REFERENCES tsf_appli (appli_id)    ON UPDATE CASCADE ON DELETE CASCADE;" & vbCrLf
        Command = Command + " COMMENT ON COLUMN tsc_compte.appli_id IS 'Identifiant de l appli pour laquelle ce compte est dedie';" & vbCrLf
        ' This index lets lookups by appli_id, and the cascade checks when a tsf_appli row
        ' changes, avoid scanning the whole of tsc_compte.
        Command = Command + " CREATE INDEX tsc_compte_appli ON tsc_compte USING btree (appli_id);" & vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Mise à jour de la table tsc_compte avec l'appli id
        Command = "  UPDATE TSC_Compte "
        ' In VB, + binds tighter than &. Command and the literal are joined first, and the number
        ' 4 is then appended as the text 4.
        Command = Command + "  SET Appli_Id = " & 4
        ' Unquoted identifiers are folded to lower case by PostgreSQL, so TSC_Compte and Compte_Id
        ' name the same objects as the lower-case spelling used elsewhere in this method.
        Command = Command + " WHERE Compte_Id IN (SELECT Compte_Id FROM AID_Source) ;" + vbCrLf
        ' This step goes through ExecuteUpdate rather than ExecuteCommand, but a False result
        ' stops the upgrade the same way.
        If BDD.ExecuteUpdate(Command, False) = False Then Return (False)

        ' Création de la table ELRETRA_Source
        Command = "  CREATE TABLE elretra_source"
        Command = Command + " ("
        Command = Command + " source_id numeric NOT NULL, "
        Command = Command + " source_lib varchar(50), "
        Command = Command + " compte_id numeric NOT NULL, "
        Command = Command + " CONSTRAINT pk_elretra_source PRIMARY KEY (source_id), "
        Command = Command + " CONSTRAINT fk_elretra_source_tsc_compte FOREIGN KEY (compte_id) REFERENCES tsc_compte (compte_id)    ON UPDATE CASCADE ON DELETE CASCADE"
        ' WITH OIDS gives each row an oid system column. A server that no longer supports OID
        ' columns rejects this CREATE TABLE, and with it the whole upgrade.
        Command = Command + " ) WITH OIDS;" + vbCrLf
        Command = Command + " ALTER TABLE elretra_source OWNER TO postgres;" + vbCrLf
        Command = Command + " CREATE UNIQUE INDEX elretra_source_pk ON elretra_source USING btree (source_id);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_source_fk ON elretra_source USING btree (compte_id);" + vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Création de la table ELRETRA_TypeAvance
        Command = "  CREATE TABLE elretra_typeavance"
        Command = Command + " ("
        Command = Command + " typeavance_id numeric NOT NULL, "
        Command = Command + " typeavance_lib varchar(50), "
        Command = Command + " typeavance_num int2 NOT NULL, "
        Command = Command + " compte_id numeric NOT NULL,"
        Command = Command + " CONSTRAINT pk_elretra_typeavance PRIMARY KEY (typeavance_id), "
        Command = Command + " CONSTRAINT fk_elretra_typeavance_tsc_compte FOREIGN KEY (compte_id) REFERENCES tsc_compte (compte_id)    ON UPDATE CASCADE ON DELETE CASCADE"
        Command = Command + " ) WITH OIDS;" + vbCrLf
        Command = Command + " ALTER TABLE elretra_typeavance OWNER TO postgres;" + vbCrLf
        Command = Command + " CREATE UNIQUE INDEX elretra_typeavance_pk ON elretra_typeavance USING btree (typeavance_id);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_typeavance_fk ON elretra_typeavance USING btree (compte_id);" + vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' tsc_journalcreance
        Command = "  ALTER TABLE tsc_journalcreance RENAME journalcreance_creance  TO creance_id;" + vbCrLf
        ' Every stored value must convert to numeric before the key to elretra_creance can be
        ' added below.
        Command = Command + " ALTER TABLE tsc_journalcreance ALTER creance_id TYPE numeric;" + vbCrLf
        ' SET NOT NULL fails if any existing row has a NULL in creance_id, which aborts the whole
        ' batch.
        Command = Command + " ALTER TABLE tsc_journalcreance ALTER COLUMN creance_id SET NOT NULL;" + vbCrLf
        ' source_id and typeavance_id are added as nullable columns. Existing journal rows hold
        ' NULL in both, so they pass the two new keys without any data being filled in.
        Command = Command + " ALTER TABLE tsc_journalcreance ADD COLUMN source_id numeric;" + vbCrLf
        Command = Command + " ALTER TABLE tsc_journalcreance ADD COLUMN typeavance_id numeric;" + vbCrLf
        ' Adding this key checks existing rows. Every creance_id already in tsc_journalcreance
        ' must exist in elretra_creance, or the upgrade stops.
        Command = Command + " ALTER TABLE tsc_journalcreance ADD CONSTRAINT fk_journalcreance_creance FOREIGN KEY (creance_id) REFERENCES elretra_creance (creance_id) ON UPDATE CASCADE ON DELETE CASCADE;" + vbCrLf
        ' The keys to elretra_source and elretra_typeavance cascade on delete, so removing a
        ' source or an advance type also removes the tsc_journalcreance rows that point at it.
        Command = Command + " ALTER TABLE tsc_journalcreance ADD CONSTRAINT fk_journalcreance_source FOREIGN KEY (source_id) REFERENCES elretra_source (source_id)    ON UPDATE CASCADE ON DELETE CASCADE;" + vbCrLf
        Command = Command + " ALTER TABLE tsc_journalcreance ADD CONSTRAINT fk_journalcreance_typeavance FOREIGN KEY (typeavance_id) REFERENCES elretra_typeavance (typeavance_id)    ON UPDATE CASCADE ON DELETE CASCADE;" + vbCrLf
        Command = Command + " COMMENT ON COLUMN tsc_journalcreance.creance_id IS 'Id de la créance';" + vbCrLf
        ' Each of the three key columns gets its own index. Joins from journal lines to creances,
        ' sources or advance types, and the cascades from those tables, can then use an index
        ' instead of a full scan.
        Command = Command + " CREATE INDEX tsc_journalcreance_fk2 ON tsc_journalcreance USING btree (creance_id);" + vbCrLf
        Command = Command + " CREATE INDEX tsc_journalcreance_fk3 ON tsc_journalcreance USING btree (source_id);" + vbCrLf
        Command = Command + " CREATE INDEX tsc_journalcreance_fk4 ON tsc_journalcreance USING btree (typeavance_id);" + vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Table de configuration de l'aide
        ' Création de la table ELRETRA_Config
        Command = "  CREATE TABLE elretra_config"
        Command = Command + " ("
        Command = Command + " config_id numeric NOT NULL, "
        Command = Command + " config_bourseavantrp bool NOT NULL DEFAULT TRUE, "
        Command = Command + " config_usesubventiontaux bool NOT NULL DEFAULT true, "
        Command = Command + " CONSTRAINT pk_elretra_config PRIMARY KEY (config_id)"
        Command = Command + " ) WITH OIDS;" + vbCrLf
        Command = Command + " ALTER TABLE elretra_config OWNER TO postgres;" + vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_config.config_bourseavantrp IS 'Indique si la bourse doit etre placée avant la RP ou pas. Non modifiable une fois des créances créées';" + vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_config.config_usesubventiontaux IS 'indique si on veut utiliser les subventions a taux. Non désactivable une fois que des subv à taux ont été créées.';" + vbCrLf
        Command = Command + "CREATE UNIQUE INDEX elretra_config_pk ON elretra_config USING btree (config_id);" + vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' insertion de la config de base
        Command = "INSERT INTO elretra_config (config_id, config_bourseavantrp, config_usesubventiontaux) VALUES (1, True, True);" & vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        'Création de la TABLE elretra_etabconfig
        Command = "  CREATE TABLE elretra_etabconfig"
        Command = Command + " ("
        Command = Command + " etabconfig_id numeric NOT NULL, "
        ' etab_id gets an index further down but no foreign key, so its values are not checked
        ' against tsf_etab.
        Command = Command + " etab_id numeric NOT NULL, "
        Command = Command + " etabconfig_comptehebergement numeric NOT NULL, "
        Command = Command + " etabconfig_comptecreance numeric NOT NULL, "
        Command = Command + " etabconfig_comptecreancepassee numeric NOT NULL, "
        Command = Command + " etabconfig_comptecontentieux numeric NOT NULL, "
        Command = Command + " etabconfig_sourcebourse numeric NOT NULL, "
        Command = Command + " etabconfig_typeavancebourse numeric NOT NULL, "
        Command = Command + " etabconfig_typeavancerappelencaiss numeric NOT NULL, "
        Command = Command + " etabconfig_tauxparticipation int4 NOT NULL DEFAULT 2250, "
        Command = Command + " CONSTRAINT pk_elretra_etabconfig PRIMARY KEY (etabconfig_id), "
        ' All seven keys cascade on delete. Removing a referenced account, source or advance type
        ' deletes every etabconfig row that names it in any of these columns.
        Command = Command + " CONSTRAINT fk_elretra_etabconfig_hebergement FOREIGN KEY (etabconfig_comptehebergement) REFERENCES tsc_compte (compte_id)    ON UPDATE CASCADE ON DELETE CASCADE, "
        Command = Command + " CONSTRAINT fk_elretra_etabconfig_creance FOREIGN KEY (etabconfig_comptecreance) REFERENCES tsc_compte (compte_id)    ON UPDATE CASCADE ON DELETE CASCADE, "
        Command = Command + " CONSTRAINT fk_elretra_etabconfig_creancepassee FOREIGN KEY (etabconfig_comptecreancepassee) REFERENCES tsc_compte (compte_id)    ON UPDATE CASCADE ON DELETE CASCADE, "
        Command = Command + " CONSTRAINT fk_elretra_etabconfig_contentieux FOREIGN KEY (etabconfig_comptecontentieux) REFERENCES tsc_compte (compte_id)    ON UPDATE CASCADE ON DELETE CASCADE, "
        Command = Command + " CONSTRAINT fk_elretra_etabconfig_sourcebourse FOREIGN KEY (etabconfig_sourcebourse) REFERENCES elretra_source (source_id)    ON UPDATE CASCADE ON DELETE CASCADE, "
        Command = Command + " CONSTRAINT fk_elretra_etabconfig_typeavancebourse FOREIGN KEY (etabconfig_typeavancebourse) REFERENCES elretra_typeavance (typeavance_id)    ON UPDATE CASCADE ON DELETE CASCADE, "
        Command = Command + " CONSTRAINT fk_elretra_etabconfig_typeavancerappelencaiss FOREIGN KEY (etabconfig_typeavancerappelencaiss) REFERENCES elretra_typeavance (typeavance_id)    ON UPDATE CASCADE ON DELETE CASCADE"
        Command = Command + " ) WITH OIDS;" + vbCrLf
        Command = Command + " ALTER TABLE elretra_etabconfig OWNER TO postgres;" + vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_etabconfig.etab_id IS 'Identifiant etab de cette config';" + vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_etabconfig.etabconfig_typeavancerappelencaiss IS 'Identifiant du type d avance pour les avances de rappels ou de encaiss';" + vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_etabconfig.etabconfig_tauxparticipation IS 'Taux de participation pour les statistiques';" + vbCrLf
        ' The remaining indexes cover etab_id and each of the seven key columns, so cascades and
        ' lookups from the referenced tables do not scan the whole table.
        Command = Command + " CREATE UNIQUE INDEX elretra_etabconfig_pk ON elretra_etabconfig USING btree (etabconfig_id);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_etabconfig_fk ON elretra_etabconfig USING btree (etab_id);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_etabconfig_fk2 ON elretra_etabconfig USING btree (etabconfig_comptehebergement);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_etabconfig_fk3 ON elretra_etabconfig USING btree (etabconfig_comptecreance);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_etabconfig_fk4 ON elretra_etabconfig USING btree (etabconfig_comptecreancepassee);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_etabconfig_fk5 ON elretra_etabconfig USING btree (etabconfig_comptecontentieux);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_etabconfig_fk6 ON elretra_etabconfig USING btree (etabconfig_sourcebourse);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_etabconfig_fk7 ON elretra_etabconfig USING btree (etabconfig_typeavancebourse);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_etabconfig_fk8 ON elretra_etabconfig USING btree (etabconfig_typeavancerappelencaiss);" + vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Modif de la table elretra_subvention
        Command = "  ALTER TABLE elretra_subvention ADD COLUMN source_id numeric NOT NULL;" + vbCrLf
        Command = Command + " ALTER TABLE elretra_subvention ADD COLUMN typeavance_id numeric NOT NULL;" + vbCrLf
        ' The keys are added after both columns exist and after elretra_source and elretra_typeavance were
        ' created above.
        Command = Command + " ALTER TABLE elretra_subvention ADD CONSTRAINT fk_elretra_subvention_source FOREIGN KEY (source_id) REFERENCES elretra_source (source_id)    ON UPDATE CASCADE ON DELETE CASCADE;" + vbCrLf
        Command = Command + " ALTER TABLE elretra_subvention ADD CONSTRAINT fk_elretra_subvention_typeavance FOREIGN KEY (typeavance_id) REFERENCES elretra_typeavance (typeavance_id)    ON UPDATE CASCADE ON DELETE CASCADE;" + vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_subvention.source_id IS 'Identifiant de la source de cette subvention';" + vbCrLf
        Command = Command + " COMMENT ON COLUMN elretra_subvention.typeavance_id IS 'identifiant du type d avance que peut generer cette subvention';" + vbCrLf
        Command = Command + " CREATE INDEX elretra_subvention_fk ON elretra_subvention USING btree (source_id);" + vbCrLf
        Command = Command + " CREATE INDEX elretra_subvention_fk2 ON elretra_subvention USING btree (typeavance_id);" + vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Modification des fonctions d'import
        ' Fonction import table 2
        Command = "CREATE OR REPLACE FUNCTION importtables2( ""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        ' Connect, the first argument, is passed to every dblink call as the connection string or
        ' name, so each INSERT in the body reads from that remote server.
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données de configuration établissement + comptabilité" & vbCrLf
        ' Each block copies a remote table into the local table of the same name. The AS
        ' Table1(...) list gives the names and types of the remote result, and its count must
        ' match the columns returned by the remote SELECT *. Its order must also match the local
        ' table, because the insert fills columns by position.
        Command = Command & "INSERT INTO TSF_EtabInfos" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  etabinfos_id numeric," & vbCrLf
        Command = Command & "  etabinfos_adr1 varchar(40)," & vbCrLf
        Command = Command & "  etabinfos_adr2 varchar(40)," & vbCrLf
        Command = Command & "  etabinfos_cp char(6)," & vbCrLf
        Command = Command & "  etabinfos_ville varchar(30)," & vbCrLf
        Command = Command & "  etabinfos_tel varchar(20)," & vbCrLf
        Command = Command & "  etabinfos_fax varchar(20)," & vbCrLf
        Command = Command & "  etabinfos_num_etab char(8)," & vbCrLf
        Command = Command & "  etabinfos_academie varchar(50)," & vbCrLf
        Command = Command & "  etabinfos_departement varchar(50)," & vbCrLf
        Command = Command & "  etabinfos_zone char(1)," & vbCrLf
        Command = Command & "  etabinfos_mail varchar(50)," & vbCrLf
        Command = Command & "  etabinfos_ape varchar(10)," & vbCrLf
        Command = Command & "  etabinfos_siret varchar(20)," & vbCrLf
        Command = Command & "  etabinfos_fct_direction varchar(30)," & vbCrLf
        Command = Command & "  etabinfos_fct_gestion varchar(30)," & vbCrLf
        Command = Command & "  etabinfos_fct_autre varchar(30)," & vbCrLf
        Command = Command & "  etabinfos_nom_direction varchar(20)," & vbCrLf
        Command = Command & "  etabinfos_nom_gestion varchar(20)," & vbCrLf
        Command = Command & "  etabinfos_nom_autre varchar(20)," & vbCrLf
        Command = Command & "  etabinfos_code_pays varchar(10)," & vbCrLf
        Command = Command & "  etabinfos_note varchar(50)," & vbCrLf
        Command = Command & "  etabinfos_code_2p5 char(4)," & vbCrLf
        Command = Command & "  etabinfos_couleur int4," & vbCrLf
        Command = Command & "  etabinfos_web varchar(150)" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' The inserts run one after another within a single call. An error in any of them, such as
        ' a duplicate key on an id already present locally, aborts the call and undoes the rows it
        ' inserted.
        Command = Command & "INSERT INTO TSF_Etab" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_Etab')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  etabinfos_id numeric," & vbCrLf
        Command = Command & "  etab_nom varchar(40)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_EtabConfig" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  etabconfig_id numeric," & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  etabconfig_look_vacances bool," & vbCrLf
        Command = Command & "  etabconfig_codage char(1)," & vbCrLf
        Command = Command & "  etabconfig_save_tentative bool," & vbCrLf
        Command = Command & "  etabconfig_nb_jours_archive int2," & vbCrLf
        Command = Command & "  etabconfig_codage_multi bool," & vbCrLf
        Command = Command & "  etabconfig_carte2_use bool," & vbCrLf
        Command = Command & "  etabconfig_j_ouvres int2," & vbCrLf
        Command = Command & "  etabconfig_save_anomalie bool" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO ZZZ_CodageCarte" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  codagecarte_id numeric," & vbCrLf
        Command = Command & "  codagecarte_codage char(1)," & vbCrLf
        Command = Command & "  codagecarte_debut int4," & vbCrLf
        Command = Command & "  codagecarte_fin int4," & vbCrLf
        Command = Command & "  etab_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO RSV_Config" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM RSV_Config')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  config_id numeric," & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  config_active int2," & vbCrLf
        Command = Command & "  config_conf_elv int2," & vbCrLf
        Command = Command & "  config_conf_com int2," & vbCrLf
        Command = Command & "  config_conf_stg int2," & vbCrLf
        Command = Command & "  config_save_tentative bool" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_ExploitSelf" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  exploitself_id numeric," & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  exploitself_autorisations int8," & vbCrLf
        Command = Command & "  exploitself_nbmulti_elv_arg int2," & vbCrLf
        Command = Command & "  exploitself_nbmulti_com_arg int2," & vbCrLf
        Command = Command & "  exploitself_nbmulti_elv_for int2," & vbCrLf
        Command = Command & "  exploitself_nbmulti_com_for int2," & vbCrLf
        Command = Command & "  exploitself_seuil_averto int2," & vbCrLf
        Command = Command & "  exploitself_nbmulti_stg_arg int2," & vbCrLf
        Command = Command & "  exploitself_nbmulti_stg_for int2," & vbCrLf
        Command = Command & "  exploitself_save_tentative bool" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' The TSC_Compte list now ends with appli_id, the column added above. Both the remote and
        ' the local tsc_compte must carry it in that position. A remote table without it returns
        ' four columns against five declared, and dblink raises an error.
        Command = Command & "INSERT INTO TSC_Compte" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_Compte')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  compte_id numeric," & vbCrLf
        Command = Command & "  compte_cpt_affect varchar(10)," & vbCrLf
        Command = Command & "  compte_lib varchar(30)," & vbCrLf
        Command = Command & "  compte_bloque bool," & vbCrLf
        Command = Command & "  appli_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_CptAffect" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  cptaffect_id numeric," & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  compte_id numeric," & vbCrLf
        Command = Command & "  cptaffect_application int4" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_Tva" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_Tva')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  tva_id numeric," & vbCrLf
        Command = Command & "  tva_taux int4" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_Tarif" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  tarif_id numeric," & vbCrLf
        Command = Command & "  tva_id numeric," & vbCrLf
        Command = Command & "  appli_id numeric," & vbCrLf
        Command = Command & "  tarif_num_tarif int2," & vbCrLf
        Command = Command & "  tarif_lib varchar(20)," & vbCrLf
        Command = Command & "  tarif_couleur int4," & vbCrLf
        Command = Command & "  tarif_cj bool" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_Prix" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_Prix')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  prix_id numeric," & vbCrLf
        Command = Command & "  tarif_id numeric," & vbCrLf
        Command = Command & "  prix_borne int2," & vbCrLf
        Command = Command & "  prix_montant int4," & vbCrLf
        Command = Command & "  prix_usage int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_Majoration" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  majoration_id numeric," & vbCrLf
        Command = Command & "  appli_id numeric," & vbCrLf
        Command = Command & "  majoration_lib varchar(20)," & vbCrLf
        Command = Command & "  majoration_montant int4," & vbCrLf
        Command = Command & "  majoration_type int2," & vbCrLf
        Command = Command & "  majoration_usage int2," & vbCrLf
        Command = Command & "  majoration_objet numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' RETURN ends the void function once the last copy has finished.
        Command = Command & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        ' VOLATILE marks the function as one that changes data, so PostgreSQL runs its body on
        ' every call.
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Ownership is set with the same varchar argument list as the CREATE, because a different
        ' list would name another function.
        Command = Command & "ALTER FUNCTION importtables2(""varchar"") OWNER TO postgres;" & vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Fonction import table 3
        Command = "CREATE OR REPLACE FUNCTION importtables3( ""varchar"", ""varchar"", ""varchar"", ""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "DateJour ALIAS FOR $2;" & vbCrLf
        Command = Command & "DateDebut ALIAS FOR $3;" & vbCrLf
        Command = Command & "DateFin ALIAS FOR $4;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données de configuration hote + carte jetable" & vbCrLf
        ' RTD_Config and RTD_Grille are copied whole, with no filter.
        Command = Command & "INSERT INTO RTD_Config" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  config_id numeric," & vbCrLf
        Command = Command & "  config_message_prof varchar(100)," & vbCrLf
        Command = Command & "  config_message_tut varchar(100)," & vbCrLf
        Command = Command & "  config_message_sms varchar(120)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO RTD_Grille" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  grille_id numeric," & vbCrLf
        Command = Command & "  grille_lun char(168)," & vbCrLf
        Command = Command & "  grille_mar char(168)," & vbCrLf
        Command = Command & "  grille_mer char(168)," & vbCrLf
        Command = Command & "  grille_jeu char(168)," & vbCrLf
        Command = Command & "  grille_ven char(168)," & vbCrLf
        Command = Command & "  grille_sam char(168)," & vbCrLf
        Command = Command & "  grille_dim char(168)," & vbCrLf
        Command = Command & "  grille_lib varchar(20)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_JetDistrib" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  jetdistrib_id numeric," & vbCrLf
        Command = Command & "  jetdistrib_lib varchar(20)," & vbCrLf
        Command = Command & "  etab_id numeric" & vbCrLf
        ' PL/pgSQL ends the statement at the semicolon. Putting ');' and INSERT INTO TSF_Jet on
        ' the same line therefore still yields two statements.
        Command = Command & ");"
        Command = Command & "INSERT INTO TSF_Jet" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        ' Only jets with neither jet_brule nor jet_purge set are copied. The query text may span
        ' lines and tabs inside the quoted literal, because whitespace between SQL tokens is
        ' ignored by the remote server.
        Command = Command & "FROM dblink(Connect, 'SELECT * " & vbCrLf
        Command = Command & vbTab & "FROM TSF_Jet" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & "AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  jet_id numeric," & vbCrLf
        Command = Command & "  jetdistrib_id numeric," & vbCrLf
        Command = Command & "  jet_cj int8," & vbCrLf
        Command = Command & "  tarif_id numeric," & vbCrLf
        Command = Command & "  jet_active timestamp," & vbCrLf
        Command = Command & "  jet_brule timestamp," & vbCrLf
        Command = Command & "  jet_purge timestamp," & vbCrLf
        Command = Command & "  jet_utilisateur varchar(80)," & vbCrLf
        Command = Command & "  jet_memo varchar(250)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Division" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * " & vbCrLf
        Command = Command & vbTab & "FROM TSF_Division" & vbCrLf
        ' Divisions flagged as division_sortante are left out, which matches the hote filter below
        ' that drops hotes belonging to such divisions.
        Command = Command & vbTab & "WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  division_id numeric," & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  niveau_id numeric," & vbCrLf
        Command = Command & "  grille_id numeric," & vbCrLf
        Command = Command & "  division_divcod varchar(50)," & vbCrLf
        Command = Command & "  division_lib varchar(20)," & vbCrLf
        Command = Command & "  division_sortante bool" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_HoteInfos" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        ' TSF_HoteInfos has no filter of its own. The INNER JOIN to TSF_Hote keeps only infos
        ' referenced by a hote, and the WHERE then applies the same current-hote test used for
        ' TSF_Hote.
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_HoteInfos" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' A hote is current when it is not flagged supprime, has no exit date or one after
        ' DateJour, and either has no division or belongs to a division that is not sortante. The
        ' LEFT JOIN to TSF_Division keeps hotes without a division, and those pass through the
        ' Division_Id IS Null branch.
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' Inside the PL/pgSQL literal, ''' closes the text after an escaped quote, and the '''
        ' after the concatenation reopens it with another escaped quote. The remote query
        ' therefore gets the date between single quotes: with DateJour equal to D, the remote text
        ' reads Hote_Date_Sortie > 'D'.
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  hoteinfos_id numeric," & vbCrLf
        Command = Command & "  hoteinfos_tel_dom varchar(20)," & vbCrLf
        Command = Command & "  hoteinfos_tel_bur varchar(20)," & vbCrLf
        Command = Command & "  hoteinfos_erenom varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_erepre varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_ereadr1 varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_ereadr2 varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_erelcom varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_erecld char(6)," & vbCrLf
        Command = Command & "  hoteinfos_elenoet char(5)," & vbCrLf
        Command = Command & "  hoteinfos_ereno char(5)," & vbCrLf
        Command = Command & "  hoteinfos_mail1 varchar(50)," & vbCrLf
        Command = Command & "  hoteinfos_mail2 varchar(50)," & vbCrLf
        Command = Command & "  hoteinfos_web varchar(50)," & vbCrLf
        Command = Command & "  hoteinfos_identifiant varchar(15)," & vbCrLf
        Command = Command & "  hoteinfos_annexe varchar(20)," & vbCrLf
        Command = Command & "  hoteinfos_gsm varchar(14)," & vbCrLf
        Command = Command & "  hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
        Command = Command & "  hoteinfos_corres_debut date," & vbCrLf
        Command = Command & "  hoteinfos_corres_fin date," & vbCrLf
        Command = Command & "  hoteinfos_redoublant bool," & vbCrLf
        Command = Command & "  hoteinfos_tag1 varchar(50)," & vbCrLf
        Command = Command & "  hoteinfos_tag2 varchar(50)," & vbCrLf
        Command = Command & "  hoteinfos_lastmodif date," & vbCrLf
        Command = Command & "  hoteinfos_bookmark1 bool," & vbCrLf
        Command = Command & "  hoteinfos_bookmark2 bool," & vbCrLf
        Command = Command & "  hoteinfos_bookmark3 bool," & vbCrLf
        Command = Command & "  hoteinfos_creation date," & vbCrLf
        Command = Command & "  hoteinfos_immatriculation varchar(25)," & vbCrLf
        Command = Command & "  hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
        Command = Command & "  hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
        Command = Command & "  hoteinfos_erenom_bis varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_erepre_bis varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_erecld_bis char(6)," & vbCrLf
        Command = Command & "  hoteinfos_erelcom_bis varchar(30)," & vbCrLf
        Command = Command & "  hoteinfos_mail2_bis varchar(50)," & vbCrLf
        Command = Command & "  hoteinfos_gsm_tuteur_bis varchar(15)" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' TSF_Hote itself is filtered with the same conditions. The dependent tables below that
        ' INNER JOIN back to TSF_Hote repeat the same test, so a hote left out here has none of
        ' their rows copied.
        Command = Command & "INSERT INTO TSF_Hote" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_Hote" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  regime_id numeric," & vbCrLf
        Command = Command & "  division_id numeric," & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  hoteinfos_id numeric," & vbCrLf
        Command = Command & "  hote_elecom int2," & vbCrLf
        Command = Command & "  hote_elenom varchar(25)," & vbCrLf
        Command = Command & "  hote_elepre varchar(25)," & vbCrLf
        Command = Command & "  hote_carte int4," & vbCrLf
        Command = Command & "  hote_carte2 varchar(20)," & vbCrLf
        Command = Command & "  hote_mode int2," & vbCrLf
        Command = Command & "  hote_carte_pass bool," & vbCrLf
        Command = Command & "  hote_elesexe char(1)," & vbCrLf
        Command = Command & "  hote_photo varchar(100)," & vbCrLf
        Command = Command & "  hote_cas_particulier bool," & vbCrLf
        Command = Command & "  hote_naissance date," & vbCrLf
        Command = Command & "  hote_fiche_bloque bool," & vbCrLf
        Command = Command & "  hote_supprime bool," & vbCrLf
        Command = Command & "  hote_cache bool," & vbCrLf
        Command = Command & "  hote_carte_codee int4," & vbCrLf
        Command = Command & "  hote_date_sortie date," & vbCrLf
        Command = Command & "  hote_carte_expiration date," & vbCrLf
        Command = Command & "  hote_pwd varchar(10)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_HoteMemo" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_HoteMemo" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HoteMemo.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  hotememo_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  hotememo_memo1 text," & vbCrLf
        Command = Command & "  hotememo_memo2 text," & vbCrLf
        Command = Command & "  hotememo_memo3 text" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Message" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_Message" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_Message.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Messages are kept while their display end date is on or after DateJour, or unset, and
        ' only for current hotes.
        Command = Command & vbTab & "WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & "OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
        Command = Command & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  message_id numeric," & vbCrLf
        Command = Command & "  message_lib varchar(60)," & vbCrLf
        Command = Command & "  message_aff_debut date," & vbCrLf
        Command = Command & "  message_aff_fin date," & vbCrLf
        Command = Command & "  hote_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_PlanningPresence" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
        Command = Command & vbTab & "FROM TSF_PlanningPresence" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_PlanningPresence.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Planning rows are limited to the inclusive range from DateDebut to DateFin. A DateDebut
        ' later than DateFin selects nothing for this table.
        Command = Command & vbTab & "WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  planningpresence_id numeric," & vbCrLf
        Command = Command & "  planningpresence_date date," & vbCrLf
        Command = Command & "  hote_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' TSF_Groupe is copied whole, so groups with no current member are kept. TSF_GroupeHote
        ' below copies only the memberships of current hotes.
        Command = Command & "INSERT INTO TSF_Groupe" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  groupe_id numeric," & vbCrLf
        Command = Command & "  groupe_lib varchar(20)," & vbCrLf
        Command = Command & "  groupe_note varchar(50)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_GroupeHote" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
        Command = Command & vbTab & "FROM TSF_GroupeHote" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  groupe_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_HoteProfil" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_HoteProfil" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  hoteprofil_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  groupe_id numeric," & vbCrLf
        Command = Command & "  hoteprofil_pass_max_passages int2," & vbCrLf
        Command = Command & "  hoteprofil_pass_self_valid date," & vbCrLf
        Command = Command & "  hoteprofil_pass_self_repas int2," & vbCrLf
        Command = Command & "  hoteprofil_pass_acces_valid date," & vbCrLf
        Command = Command & "  hoteprofil_reserve int2," & vbCrLf
        Command = Command & "  hoteprofil_self int2," & vbCrLf
        Command = Command & "  hoteprofil_general int2," & vbCrLf
        Command = Command & "  hoteprofil_acces int2," & vbCrLf
        Command = Command & "  hoteprofil_cafeteria int2," & vbCrLf
        Command = Command & "  hoteprofil_forfait_module int2," & vbCrLf
        Command = Command & "  config_id numeric," & vbCrLf
        Command = Command & "  hoteprofil_photocopie int2," & vbCrLf
        Command = Command & "  hoteprofil_photocopie_mntnegatif integer," & vbCrLf
        Command = Command & "  hoteprofil_photocopie_debut date," & vbCrLf
        Command = Command & "  hoteprofil_photocopie_fin date" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Opposition" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
        Command = Command & vbTab & "FROM TSF_Opposition" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_Opposition.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Oppositions whose end date is on or after DateJour, or unset, are copied for current
        ' hotes.
        Command = Command & vbTab & "WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & "OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  opposition_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  appli_id numeric," & vbCrLf
        Command = Command & "  groupe_id numeric," & vbCrLf
        Command = Command & "  opposition_debut date," & vbCrLf
        Command = Command & "  opposition_raison varchar(50)," & vbCrLf
        Command = Command & "  opposition_usage int2," & vbCrLf
        Command = Command & "  opposition_borne int2," & vbCrLf
        Command = Command & "  opposition_fin date" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Quota" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        ' Quota rows use LEFT JOINs because a quota can point at a jet, at a hote, or both. After
        ' the end-date test, a row passes if its jet has neither jet_brule nor jet_purge set, or
        ' if its hote passes the current-hote test.
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_Quota" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSF_Quota.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
        ' Worked case: a quota with Jet_Id and Hote_Id both NULL gets NULLs from both joins. The
        ' jet branch fails on Jet_Id IS NOT Null, and Hote_Supprime = False yields NULL, so the
        ' row is not copied.
        Command = Command & vbTab & vbTab & "AND ((TSF_Quota.Jet_Id IS NOT Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  quota_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  appli_id numeric," & vbCrLf
        Command = Command & "  groupe_id numeric," & vbCrLf
        Command = Command & "  quota_qte int4," & vbCrLf
        Command = Command & "  quota_mnt int4," & vbCrLf
        Command = Command & "  quota_borne int2," & vbCrLf
        Command = Command & "  quota_usage int2," & vbCrLf
        Command = Command & "  quota_debut date," & vbCrLf
        Command = Command & "  quota_fin date," & vbCrLf
        Command = Command & "  jet_id numeric," & vbCrLf
        Command = Command & "  quota_frequence int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Automatic" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_Automatic" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_Automatic.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  automatic_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  automatic_debut date," & vbCrLf
        Command = Command & "  automatic_raison varchar(50)," & vbCrLf
        Command = Command & "  automatic_action int2," & vbCrLf
        Command = Command & "  automatic_borne int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_HotePrioritaireOccas" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HotePrioritaireOccas.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  hoteprioritaireoccas_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  hoteprioritaireoccas_usage int2," & vbCrLf
        Command = Command & "  hoteprioritaireoccas_date date" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_HoteCompte" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        ' Balances in TSC_HoteCompte are copied only for current hotes. The column list puts
        ' compte_id before hote_id, and the local table must use the same order for the positional
        ' insert.
        Command = Command & "FROM dblink(Connect, 'SELECT TSC_HoteCompte.*" & vbCrLf
        Command = Command & vbTab & "FROM TSC_HoteCompte" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSC_HoteCompte.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  compte_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  hotecompte_solde int8," & vbCrLf
        Command = Command & "  hotecompte_date date" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_HoteTarif" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
        Command = Command & vbTab & "FROM TSC_HoteTarif" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  tarif_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_HoteMajoration" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
        Command = Command & vbTab & "FROM TSC_HoteMajoration" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSC_HoteMajoration.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  majoration_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Command = Command & "ALTER FUNCTION importtables3(""varchar"", ""varchar"", ""varchar"", ""varchar"") OWNER TO postgres;" & vbCrLf
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Fonction import table 4
        Command = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "DateJour ALIAS FOR $2;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données de la compta + configuration aide" & vbCrLf
        ' AID_Source and AID_Aide are copied whole.
        Command = Command & "INSERT INTO AID_Source" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  source_id numeric," & vbCrLf
        Command = Command & "  source_lib varchar(50)," & vbCrLf
        Command = Command & "  compte_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO AID_Aide" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  aide_id numeric," & vbCrLf
        Command = Command & "  source_id numeric," & vbCrLf
        Command = Command & "  aide_usage int2," & vbCrLf
        Command = Command & "  aide_mnt_aide int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO AID_HoteAide" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
        Command = Command & vbTab & "FROM AID_HoteAide" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON AID_HoteAide.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' AID_HoteAide keeps only aids whose end date is on or after DateJour, or unset, and only
        ' for current hotes.
        Command = Command & vbTab & "WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & "OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
        Command = Command & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  aide_id numeric," & vbCrLf
        Command = Command & "  hoteaide_montant_max int2," & vbCrLf
        Command = Command & "  hoteaide_date_debut date," & vbCrLf
        Command = Command & "  hoteaide_date_fin date" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_Bfm" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_Bfm')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  bfm_id numeric," & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  bfm_num numeric," & vbCrLf
        Command = Command & "  bfm_titre varchar(50)," & vbCrLf
        Command = Command & "  bfm_date date," & vbCrLf
        Command = Command & "  bfm_user varchar(20)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_Fqe" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  fqe_id numeric," & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  fqe_num numeric," & vbCrLf
        Command = Command & "  fqe_titre varchar(50)," & vbCrLf
        Command = Command & "  fqe_date date," & vbCrLf
        Command = Command & "  fqe_user varchar(20)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSC_Journal" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
        Command = Command & vbTab & "FROM TSC_Journal" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Journal lines must pass two groups of conditions. The first keeps lines with
        ' journal_passage_ok true that belong to a hote with a running quota or carry a jet, plus
        ' lines on an account listed in TSC_CptAffect with no bfm_id. The second requires a jet
        ' with neither jet_brule nor jet_purge set, or a current hote.
        Command = Command & vbTab & "WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "SELECT DISTINCT Hote_Id " & vbCrLf
        ' The quota subquery runs on the remote server against its full TSF_Quota, not against the
        ' quota rows copied by importtables3.
        Command = Command & vbTab & vbTab & vbTab & "FROM TSF_Quota " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR Quota_Fin IS Null)) " & vbCrLf
        Command = Command & vbTab & vbTab & "OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        Command = Command & vbTab & vbTab & "OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "SELECT DISTINCT Compte_Id " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "FROM TSC_CptAffect) " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        Command = Command & vbTab & "AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        Command = Command & vbTab & vbTab & "AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & "AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Command = Command & vbTab & vbTab & "OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' Worked case: a line on a TSC_CptAffect account with no bfm_id passes the first group. If
        ' its jet has jet_purge set and it has no hote, the jet test fails and the NULL hote
        ' fields fail the hote test, so the line is not copied.
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  journal_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        ' journal_piece is declared numeric, the type that the ALTER at the top of this upgrade
        ' gives the local column.
        Command = Command & "  journal_piece numeric," & vbCrLf
        Command = Command & "  journal_num_tarif int4," & vbCrLf
        Command = Command & "  journal_lib_tarif varchar(50)," & vbCrLf
        Command = Command & "  journal_usage int2," & vbCrLf
        Command = Command & "  journal_mnt_credit int4," & vbCrLf
        Command = Command & "  journal_taux_tva int4," & vbCrLf
        Command = Command & "  journal_solde_avant int4," & vbCrLf
        Command = Command & "  journal_mode int2," & vbCrLf
        Command = Command & "  journal_anomalie int4," & vbCrLf
        Command = Command & "  journal_acte int4," & vbCrLf
        Command = Command & "  journal_detail varchar(50)," & vbCrLf
        Command = Command & "  journal_mnt_debit int4," & vbCrLf
        Command = Command & "  journal_date_heure timestamp," & vbCrLf
        Command = Command & "  journal_date_heure_action timestamp," & vbCrLf
        Command = Command & "  compte_id numeric," & vbCrLf
        Command = Command & "  journal_local bool," & vbCrLf
        Command = Command & "  journal_num_serie numeric," & vbCrLf
        Command = Command & "  aide_id numeric," & vbCrLf
        Command = Command & "  jet_id numeric," & vbCrLf
        Command = Command & "  fqe_id numeric," & vbCrLf
        Command = Command & "  bfm_id numeric," & vbCrLf
        Command = Command & "  regime_id numeric," & vbCrLf
        Command = Command & "  journal_passage_ok bool," & vbCrLf
        Command = Command & "  journal_user varchar(20)," & vbCrLf
        Command = Command & "  journal_majoration int2," & vbCrLf
        Command = Command & "  caution_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Command = Command & "ALTER FUNCTION importtables4(""varchar"",  ""varchar"") OWNER TO postgres;" & vbCrLf
        ' The three import functions are only defined here; this method never calls them.
        If (BDD.ExecuteCommand(Command, False) = False) Then Return False

        ' Mise à jour de la version de la BDD
        Command = "UPDATE ZZZ_Parametre "
        Command = Command + " SET "
        ' The version is stored as the text '16' in Parametre_Valeur.
        Command = Command + vbTab + "Parametre_Valeur = '16' "
        Command = Command + "WHERE Parametre_Nom = 'VersionBDD' "

        If (BDD.ExecuteUpdate(Command, False) = False) Then Return (False)

        ' Fin de la transaction
        If BDD.CommitTransaction() = False Then
            Return False
        End If

        ' Fermeture de la BDD
        If BDD.Close() = False Then
            Return False
        End If

        ' True comes back only when opening, every batch, the commit and the close have all
        ' succeeded.
        Return True
    End Function

#End Region

End Class
