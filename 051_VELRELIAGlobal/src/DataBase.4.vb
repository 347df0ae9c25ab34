' Upgrades the PostgreSQL database schema from version 4 to version 5 through a single Shared
' function that drives the connection held in Variables.BDD. The function opens the connection,
' begins a transaction and sends a long series of SQL batches built as strings. These add date
' columns and new tables, reshape gcl_pret, rebuild two views, seed account and payment-method
' rows with id -1, and replace the PL/pgSQL functions that empty and refill local tables from
' another database through dblink. Each step is checked, and the first failure returns False. That
' early return skips every later batch, the version write, the commit and the close.
Imports System.Runtime.InteropServices
Imports VELRELIA.Data
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global.Enumere
Imports VELRELIA.Message
Imports VELRELIA.Global.Constantes

Partial Public Class DataBase

#Region "Upgrades Version 4 vers 5"
    ''' <summary>
    ''' Met à jour la structure de la version 4 en version 5
    ''' </summary>
    ''' <returns>Vrai si la mise à jour a réussit, faux sinon</returns>
    ''' <remarks></remarks>
    Private Shared Function UpgradeV5() As Boolean
        ' Command is the one buffer for every batch. Each section starts with a plain assignment
        ' that throws away the previous text, then appends pieces with &. A section that began
        ' with & instead would resend the previous batch in front of its own statements.
        Dim Command As String = ""

        ' The connection must be open before any batch is sent. If Open reports False, the method
        ' stops before a transaction is begun, so no statement reaches the server.
        If Variables.BDD.Open() = False Then Return False
        ' Every later batch runs after this BeginTransaction, and the only CommitTransaction is at
        ' the very end. Each early Return False below leaves the method without reaching that
        ' commit or the Close call.
        If Variables.BDD.BeginTransaction(False) = False Then Return False

        '*** Mise à jour des tables de la version 4 vers version 5

        ' Objet : SSCL connexion
        ' Creation : 23/08/2010
        Command = "ALTER TABLE ACC_HoteLecteur " & vbCrLf
        ' Adds a nullable date column to the per-host reader rows. ADD COLUMN appends it after the
        ' existing columns, so HoteLecteur_Debut ends up just before HoteLecteur_Fin. The
        ' ACC_HoteLecteur list in importtables6 ends with those two columns in that order, and its
        ' INSERT copies columns by position.
        Command = Command & "ADD COLUMN HoteLecteur_Debut date "
        ' ExecuteCommand sends one batch and receives False as its second argument everywhere in
        ' this method. A False result ends the upgrade at this step.
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        Command = "ALTER TABLE ACC_HoteLecteur " & vbCrLf
        ' Must run after the Debut column is added. Swapping these two ALTERs would swap the
        ' positions that the ACC_HoteLecteur import list relies on.
        Command = Command & "ADD COLUMN HoteLecteur_Fin date "
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Objet : TSC SSCL connexion
        ' Creation : 23/08/2010
        Command = "ALTER TABLE ACC_GroupeLecteur " & vbCrLf
        ' Adds the same pair of validity dates to the per-group reader rows. The group branch of
        ' the rebuilt HoteLecteur view reads groupelecteur_debut and groupelecteur_fin, so this
        ' ALTER has to run before that view is recreated.
        Command = Command & "ADD COLUMN GroupeLecteur_Debut date "
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        Command = "ALTER TABLE ACC_GroupeLecteur " & vbCrLf
        ' Appended after GroupeLecteur_Debut, matching the last two entries of the
        ' ACC_GroupeLecteur column list in importtables6.
        Command = Command & "ADD COLUMN GroupeLecteur_Fin date "
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Objet : Regroupement des lecteurs d'E/S (présences)
        ' Creation : 28/02/2011
        Command = " CREATE TABLE acc_regroupement"
        ' Creates the grouping of entry and exit readers and its link table in one batch. The
        ' statements are separated by semicolons, so the whole string reaches the server in a
        ' single ExecuteCommand call.
        Command = Command & " (regroupement_id numeric NOT NULL,"
        Command = Command & " regroupement_lib character varying(30), "
        ' The three counters default to 0. A grouping inserted with only an id and a label
        ' therefore starts with limit 0, action 0 and nobody counted present.
        Command = Command & " regroupement_presentmax integer DEFAULT 0, "
        Command = Command & " regroupement_actionpresentmax smallint DEFAULT 0, "
        Command = Command & " regroupement_nbpresent integer DEFAULT 0, "
        ' WITHOUT OIDS stops PostgreSQL from adding a hidden oid column. The primary key on
        ' regroupement_id rejects a second row with the same id.
        Command = Command & " CONSTRAINT pk_regroupement PRIMARY KEY (regroupement_id)) WITHOUT OIDS;" & vbCrLf
        ' Ownership goes to the postgres role, the same owner given to each import function
        ' created further down.
        Command = Command & " ALTER TABLE acc_regroupement OWNER TO postgres;" & vbCrLf
        ' Inside these SQL literals an apostrophe is written twice, so d''entrées is stored with a
        ' single one. A lone apostrophe would end the literal early and make the whole batch fail.
        Command = Command & " COMMENT ON TABLE acc_regroupement IS 'Regroupement des lecteurs d''entrées / sorties (présences)';" & vbCrLf
        Command = Command & " COMMENT ON COLUMN acc_regroupement.regroupement_id IS 'Identifiant du regroupement';" & vbCrLf
        Command = Command & " COMMENT ON COLUMN acc_regroupement.regroupement_lib IS 'Libellé du regroupement';" & vbCrLf
        Command = Command & " COMMENT ON COLUMN acc_regroupement.regroupement_presentmax IS 'Nombre de présence maximum autorisé sur ce regroupement';" & vbCrLf
        Command = Command & " COMMENT ON COLUMN acc_regroupement.regroupement_actionpresentmax IS 'Enum de l''action à réaliser lorsque PresentMax est atteind';" & vbCrLf
        Command = Command & " COMMENT ON COLUMN acc_regroupement.regroupement_nbpresent IS 'Nombre de présents. Incrémente / décrémente la valeur à chaque passage d''un lecteur E/S';" & vbCrLf
        ' This unique btree index on regroupement_id is built in addition to the index PostgreSQL
        ' creates for the primary key, so the column carries two unique indexes.
        Command = Command & " CREATE UNIQUE INDEX acc_regroupement_pk "
        Command = Command & " ON acc_regroupement"
        Command = Command & " Using btree"
        Command = Command & " (regroupement_id);" & vbCrLf
        ' The link table pairs groupings with readers. It is created after acc_regroupement in the
        ' same batch because its fk_regroupement constraint needs that table to exist already.
        Command = Command & " CREATE TABLE acc_regroupementlecteur"
        Command = Command & " (regroupement_id numeric NOT NULL,"
        Command = Command & " lecteur_id numeric NOT NULL,"
        ' The composite key (regroupement_id, lecteur_id) lets one reader belong to several
        ' groupings but rejects the same pair twice.
        Command = Command & " CONSTRAINT pk_acc_regroupementlecteur PRIMARY KEY (regroupement_id, lecteur_id),"
        ' Both foreign keys cascade on update and delete. Deleting or renumbering a reader in
        ' acc_lecteur, or a grouping in acc_regroupement, also deletes or updates its link rows,
        ' so no link row is left pointing at a missing parent. acc_lecteur must already exist for
        ' this batch to succeed.
        Command = Command & " CONSTRAINT fk_lecteur FOREIGN KEY (lecteur_id)"
        Command = Command & " REFERENCES acc_lecteur (lecteur_id) MATCH SIMPLE"
        Command = Command & " ON UPDATE CASCADE ON DELETE CASCADE,"
        Command = Command & " CONSTRAINT fk_regroupement FOREIGN KEY (regroupement_id)"
        Command = Command & " REFERENCES acc_regroupement (regroupement_id) MATCH SIMPLE"
        Command = Command & " ON UPDATE CASCADE ON DELETE CASCADE) WITHOUT OIDS;" & vbCrLf
        Command = Command & " ALTER TABLE acc_regroupementlecteur OWNER TO postgres;" & vbCrLf
        Command = Command & " COMMENT ON COLUMN acc_regroupementlecteur.regroupement_id IS 'Identifiant du regroupement';" & vbCrLf
        Command = Command & " COMMENT ON COLUMN acc_regroupementlecteur.lecteur_id IS 'Identifiant du lecteur';" & vbCrLf
        ' Separate btree indexes on each key column let a lookup by grouping alone or by reader
        ' alone use an index. The last index repeats the primary key's column pair.
        Command = Command & " CREATE INDEX acc_regroupement_fk"
        Command = Command & " ON acc_regroupementlecteur"
        Command = Command & " Using btree (regroupement_id);" & vbCrLf
        Command = Command & " CREATE INDEX acc_regroupement_fk2"
        Command = Command & " ON acc_regroupementlecteur"
        Command = Command & " Using btree (lecteur_id);" & vbCrLf
        Command = Command & " CREATE INDEX acc_regroupementlecteur_pk"
        Command = Command & " ON acc_regroupementlecteur"
        Command = Command & " Using btree (regroupement_id, lecteur_id);"
        ' Sends the whole grouping batch as one call. If any statement in it fails, the call
        ' reports False and the method stops before the diskette table is created.
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Objet : Disquette Trésor des Grandes Ecoles - Etape 1
        ' Creation : 25/03/2011
        Command = "CREATE TABLE tsc_disktg"
        ' Creates the table for treasury-diskette rows. The amount and the balance before are
        ' integers, the RIB and holder are bounded strings, and hote_id and compte_id are
        ' mandatory.
        Command = Command & " (disktg_id numeric NOT NULL,"
        Command = Command & " hoterib_rib character varying(35),"
        Command = Command & " hoterib_titulaire character varying(30),"
        Command = Command & " etabpayeur_lib character varying(30),"
        Command = Command & " disktg_mnt integer,"
        Command = Command & " hote_id numeric NOT NULL,"
        Command = Command & " compte_id numeric NOT NULL,"
        Command = Command & " disktg_date date,"
        Command = Command & " disktg_solde_avant integer,"
        ' hoterib_code_paiement is varchar(3) here. The prêts batch below changes
        ' tsc_hoterib.hoterib_code_paiement to the same type, so both columns accept the same
        ' values.
        Command = Command & " hoterib_code_paiement character varying(3),"
        Command = Command & " CONSTRAINT pk_tsc_disktg PRIMARY KEY (disktg_id),"
        ' Only hote_id gets a foreign key, to tsf_hote with cascade, so deleting a host removes
        ' its diskette rows. compte_id is indexed below but has no constraint, so any number is
        ' accepted there.
        Command = Command & " CONSTRAINT fk_tsc_disktg_tsf_hote FOREIGN KEY (hote_id)"
        Command = Command & " REFERENCES tsf_hote (hote_id) MATCH SIMPLE"
        Command = Command & " ON UPDATE CASCADE ON DELETE CASCADE ) WITHOUT OIDS;" & vbCrLf
        ' Three indexes follow: one on compte_id, one on hote_id, and a unique one on disktg_id
        ' alongside the primary key's own index.
        Command = Command & " CREATE INDEX tsc_disktg_compte_id_fk"
        Command = Command & " ON tsc_disktg"
        Command = Command & " Using btree (compte_id);" & vbCrLf
        Command = Command & " CREATE INDEX tsc_disktg_hote_id_fk"
        Command = Command & " ON tsc_disktg"
        Command = Command & " Using btree (hote_id);" & vbCrLf
        Command = Command & " CREATE UNIQUE INDEX tsc_disktg_pk"
        Command = Command & " ON tsc_disktg"
        Command = Command & " Using btree (disktg_id);" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Objet : Module prêts
        ' Creation : 02/05/2011
        Command = "ALTER TABLE gcl_pret DROP CONSTRAINT fk_gcl_pret_gcl_pret_tsc_caut;" & vbCrLf
        Command = Command & " ALTER TABLE gcl_pret DROP CONSTRAINT pk_gcl_pret;" & vbCrLf
        ' The new primary key needs every existing (clef_id, hote_id) pair to be unique and
        ' non-null. A duplicate pair makes this ALTER fail, and with it the whole batch.
        Command = Command & " ALTER TABLE gcl_pret ADD CONSTRAINT pk_gcl_pret PRIMARY KEY(clef_id, hote_id);" & vbCrLf
        ' caution_id, pret_debut and pret_fin are each dropped and added again. The values they
        ' held are discarded, existing rows get NULL, and the three columns move to the end of the
        ' table's column order.
        Command = Command & " ALTER TABLE gcl_pret DROP COLUMN caution_id;" & vbCrLf
        Command = Command & " ALTER TABLE gcl_pret ADD COLUMN caution_id numeric;" & vbCrLf
        ' SET STORAGE only chooses how PostgreSQL stores values of the column, MAIN for caution_id
        ' and PLAIN for the two dates. It changes no data.
        Command = Command & " ALTER TABLE gcl_pret ALTER COLUMN caution_id SET STORAGE MAIN;" & vbCrLf
        Command = Command & " ALTER TABLE gcl_pret DROP COLUMN pret_debut;" & vbCrLf
        Command = Command & " ALTER TABLE gcl_pret ADD COLUMN pret_debut date;" & vbCrLf
        Command = Command & " ALTER TABLE gcl_pret ALTER COLUMN pret_debut SET STORAGE PLAIN;" & vbCrLf
        Command = Command & " ALTER TABLE gcl_pret DROP COLUMN pret_fin;" & vbCrLf
        Command = Command & " ALTER TABLE gcl_pret ADD COLUMN pret_fin date;" & vbCrLf
        Command = Command & " ALTER TABLE gcl_pret ALTER COLUMN pret_fin SET STORAGE PLAIN;" & vbCrLf
        ' Changes tsc_hoterib.hoterib_code_paiement to varchar(3). Any existing value longer than
        ' three characters makes the type change, and so the batch, fail.
        Command = Command & " ALTER TABLE tsc_hoterib ALTER hoterib_code_paiement TYPE character varying(3);" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Objet : Gestion des autorisations photocopies
        ' Creation : 22/08/2011
        Command = "ALTER TABLE tsf_hoteprofil ADD COLUMN hoteprofil_photocopie smallint;" & vbCrLf
        Command = Command & " COMMENT ON COLUMN tsf_hoteprofil.hoteprofil_photocopie IS 'Configuration pour les photocopies';" & vbCrLf
        ' Each ADD COLUMN comes before its COMMENT ON COLUMN. The comment needs the column to
        ' exist, so each pair cannot be reversed.
        Command = Command & " ALTER TABLE tsf_hoteprofil ADD COLUMN hoteprofil_photocopie_mntnegatif integer;" & vbCrLf
        Command = Command & " COMMENT ON COLUMN tsf_hoteprofil.hoteprofil_photocopie_mntnegatif IS 'Montant négatif autorisé';" & vbCrLf
        Command = Command & " ALTER TABLE tsf_hoteprofil ADD COLUMN hoteprofil_photocopie_debut date;" & vbCrLf
        Command = Command & " COMMENT ON COLUMN tsf_hoteprofil.hoteprofil_photocopie_debut IS 'Date de début d''autorisation';" & vbCrLf
        Command = Command & " ALTER TABLE tsf_hoteprofil ADD COLUMN hoteprofil_photocopie_fin date;" & vbCrLf
        Command = Command & " COMMENT ON COLUMN tsf_hoteprofil.hoteprofil_photocopie_fin IS 'Date de fin d''autorisation';" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Objet : Mise à jour des tables distantes
        ' Creation : 24/08/2011
        Command = "DROP VIEW HoteCentrale; " & vbCrLf
        Command = Command & "DROP TABLE ACC_LecteurGrille;" & vbCrLf
        Command = Command & "DROP TABLE ACC_TimerGrille;" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' The rebuilt view joins each host with its regime, division, establishment and profile.
        ' It must follow the photocopy ALTER above, because it selects the four new HoteProfil
        ' columns.
        Command = "CREATE OR REPLACE VIEW HoteCentrale AS " & vbCrLf
        Command = Command & vbTab & "SELECT TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, TSF_Hote.Hote_Carte_Codee, TSF_Hote.Hote_Id, " & vbCrLf
        Command = Command & vbTab & vbTab & "TSF_Hote.Hote_Elecom, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Hote.Hote_Mode, " & vbCrLf
        Command = Command & vbTab & vbTab & "TSF_Hote.Hote_Carte_Pass, TSF_Hote.Hote_Cas_Particulier, TSF_Hote.Hote_Naissance, " & vbCrLf
        Command = Command & vbTab & vbTab & "TSF_Hote.Hote_Fiche_Bloque, TSF_Hote.Hote_Supprime, TSF_Hote.Hote_Cache, TSF_Hote.Hote_Date_Sortie, " & vbCrLf
        Command = Command & vbTab & vbTab & "TSF_Regime.Regime_Id, TSF_Regime.Regime_Lib, " & vbCrLf
        Command = Command & vbTab & vbTab & "TSF_Division.Division_Lib, " & vbCrLf
        Command = Command & vbTab & vbTab & "TSF_Etab.Etab_Id, TSF_Etab.Etab_Nom, " & vbCrLf
        ' The four photocopy columns are placed at the end of the select list. Because the view
        ' was dropped first, the column list is free. CREATE OR REPLACE alone could only add new
        ' columns after the existing ones.
        Command = Command & vbTab & vbTab & "TSF_HoteProfil.HoteProfil_Reserve, TSF_HoteProfil.HoteProfil_General, TSF_HoteProfil.HoteProfil_Acces, TSF_HoteProfil.HoteProfil_Self, TSF_HoteProfil.HoteProfil_Forfait_Module, TSF_HoteProfil.HoteProfil_Cafeteria, TSF_HoteProfil.Config_Id, TSF_HoteProfil.HoteProfil_Photocopie, TSF_HoteProfil.HoteProfil_Photocopie_MntNegatif, TSF_HoteProfil.HoteProfil_Photocopie_Debut, TSF_HoteProfil.HoteProfil_Photocopie_Fin " & vbCrLf
        Command = Command & vbTab & "FROM TSF_Hote " & vbCrLf
        Command = Command & vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id " & vbCrLf
        Command = Command & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & vbCrLf
        ' This is the only inner join. A host whose Etab_Id matches no TSF_Etab row is left out of
        ' the view. A missing regime, division or profile only leaves those columns NULL.
        Command = Command & vbTab & "JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id " & vbCrLf
        Command = Command & vbTab & "LEFT JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' HoteLecteur is dropped and recreated in two separate calls. The new definition adds
        ' debut and fin columns that read the date columns added at the start of the method.
        Command = "DROP VIEW HoteLecteur "
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False
        Command = "CREATE OR REPLACE VIEW HoteLecteur AS " & vbCrLf
        ' First branch: rights given directly to a host on a reader. Each day's grid is renamed
        ' grille_lun to grille_dim, and the dates become debut and fin, so the columns line up
        ' with the group branch.
        Command = Command & " SELECT acc_hotelecteur.hote_id, acc_hotelecteur.lecteur_id, acc_hotelecteur.hotelecteur_grille_lun AS grille_lun, acc_hotelecteur.hotelecteur_grille_mar AS grille_mar, acc_hotelecteur.hotelecteur_grille_mer AS grille_mer, acc_hotelecteur.hotelecteur_grille_jeu AS grille_jeu, acc_hotelecteur.hotelecteur_grille_ven AS grille_ven, acc_hotelecteur.hotelecteur_grille_sam AS grille_sam, acc_hotelecteur.hotelecteur_grille_dim AS grille_dim, acc_hotelecteur.hotelecteur_debut AS debut, acc_hotelecteur.hotelecteur_fin AS fin " & vbCrLf
        Command = Command & "   FROM acc_hotelecteur " & vbCrLf
        ' The inner join on acc_lecteur is what lets the active flag filter rows. A host right on
        ' a reader id missing from acc_lecteur is left out.
        Command = Command & "   JOIN acc_lecteur ON acc_hotelecteur.lecteur_id = acc_lecteur.lecteur_id " & vbCrLf
        ' Only readers with lecteur_actif = true appear. Rights on an inactive reader stay in the
        ' tables but are hidden from the view.
        Command = Command & "  WHERE acc_lecteur.lecteur_actif = true " & vbCrLf
        ' UNION, unlike UNION ALL, removes rows that are identical in every column. A host given
        ' the same reader with the same grids and dates both directly and through a group appears
        ' once. If the grids or dates differ, both rows remain.
        Command = Command & vbTab & "UNION " & vbCrLf
        ' Second branch: a host inherits each reader right of every group it belongs to, going
        ' from tsf_groupehote through tsf_groupe to acc_groupelecteur. Its columns must match the
        ' first branch position by position.
        Command = Command & " SELECT tsf_groupehote.hote_id, acc_groupelecteur.lecteur_id, acc_groupelecteur.groupelecteur_grille_lun AS grille_lun, acc_groupelecteur.groupelecteur_grille_mar AS grille_mar, acc_groupelecteur.groupelecteur_grille_mer AS grille_mer, acc_groupelecteur.groupelecteur_grille_jeu AS grille_jeu, acc_groupelecteur.groupelecteur_grille_ven AS grille_ven, acc_groupelecteur.groupelecteur_grille_sam AS grille_sam, acc_groupelecteur.groupelecteur_grille_dim AS grille_dim, acc_groupelecteur.groupelecteur_debut AS debut, acc_groupelecteur.groupelecteur_fin AS fin " & vbCrLf
        Command = Command & "   FROM tsf_groupehote " & vbCrLf
        Command = Command & "   JOIN tsf_groupe ON tsf_groupehote.groupe_id = tsf_groupe.groupe_id " & vbCrLf
        Command = Command & "   JOIN acc_groupelecteur ON tsf_groupe.groupe_id = acc_groupelecteur.groupe_id " & vbCrLf
        Command = Command & "   JOIN acc_lecteur ON acc_groupelecteur.lecteur_id = acc_lecteur.lecteur_id " & vbCrLf
        ' The group branch applies the same active-reader rule, so both branches expose only
        ' active readers.
        Command = Command & " WHERE acc_lecteur.lecteur_actif = true "
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Appends journalphotocopie_borne, which is the last column of the TSC_JournalPhotocopie
        ' list in importtables6.
        Command = "ALTER TABLE tsc_journalphotocopie " & vbCrLf
        Command = Command & "ADD COLUMN journalphotocopie_borne int2 "
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Seeds account -1 as blocked, with the affectation and label shown. It is inserted before
        ' the payment method below, whose Compte_Id refers to it.
        Command = "INSERT INTO TSC_Compte "
        Command = Command & vbTab & "(Compte_Id, Compte_Cpt_Affect, Compte_Lib, Compte_Bloque) "
        Command = Command & "VALUES ("
        Command = Command & vbTab & "-1, "
        Command = Command & vbTab & "5151, "
        Command = Command & vbTab & "'Disquette Trésor', "
        Command = Command & vbTab & "True "
        Command = Command & ")"
        ' Uses ExecuteInsert rather than ExecuteCommand. A False result still ends the upgrade
        ' here.
        If Variables.BDD.ExecuteInsert(Command, False) = False Then Return False

        ' Seeds payment method -1 with the same label, abbreviation 'Dk TG', and account -1
        ' inserted just before.
        Command = "INSERT INTO TSC_MoyPaiement "
        Command = Command & vbTab & "(MoyPaiement_Id, MoyPaiement_Lib, MoyPaiement_Abreviation, Compte_Id) "
        Command = Command & "VALUES ("
        Command = Command & vbTab & "-1, "
        Command = Command & vbTab & "'Disquette Trésor', "
        Command = Command & " 'Dk TG', "
        Command = Command & vbTab & "-1 "
        Command = Command & ")"
        If Variables.BDD.ExecuteInsert(Command, False) = False Then Return False

        ' Drops the old deletetablesself function. DROP FUNCTION with an empty argument list names
        ' the zero-argument version exactly, and it fails if that function does not exist.
        Command = "DROP FUNCTION deletetablesself();" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False
        ' Builds the PL/pgSQL function that empties the local copies before an import. It is
        ' created under one name and renamed by the next call, so afterwards only
        ' deletetablesdistantes exists.
        Command = "CREATE OR REPLACE FUNCTION deletetablescentrale() RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$BEGIN" & vbCrLf
        ' The order puts rows that carry another table's id first. Examples are
        ' ACC_RegroupementLecteur before ACC_Regroupement, TSF_GroupeHote before TSF_Groupe, and
        ' TSF_UsersInGroupe before TSF_User and TSF_GroupeUser. Moving a referencing table after
        ' its parent would make the function fail wherever that reference is a foreign key without
        ' cascade.
        Command = Command & vbTab & "DELETE FROM TSC_JournalPhotocopie;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM RTD_Retard;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ACC_Passage;" & vbCrLf
        ' The link rows go before ACC_Regroupement and ACC_Lecteur. With the cascading keys
        ' created above, deleting either parent first would also have removed them.
        Command = Command & vbTab & "DELETE FROM ACC_RegroupementLecteur;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ACC_Regroupement;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ACC_HoteLecteur;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ACC_GroupeLecteur;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ACC_Lecteur;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Preparation;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM RSV_Passage;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM RSV_Reserv;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_JournalResto;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_RegimeDroitResto;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_HoteDroitResto;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_DroitRestoGrille;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_DroitResto;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_Journal;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_Fqe;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_Bfm;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM AID_HoteAide;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM AID_Aide;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM AID_Source;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_HoteMajoration;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_HoteTarif;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_HoteCompte;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_HotePrioritaireOccas;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Automatic;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Quota;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Opposition;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_HoteProfil;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_GroupeHote;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Groupe;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_PlanningPresence;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Message;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_HoteMemo;" & vbCrLf
        ' TSF_Hote is cleared before TSF_HoteInfos, TSF_Division and TSF_Etab, matching the
        ' HoteInfos_Id, Division_Id and Etab_Id that each host row carries.
        Command = Command & vbTab & "DELETE FROM TSF_Hote;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_HoteInfos;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Division;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Jet;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_JetDistrib;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM RTD_Grille;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM RTD_Config;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_Majoration;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_Prix;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_Tarif;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_Tva;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_CptAffect;" & vbCrLf
        ' TSC_Compte is emptied here, after TSC_CptAffect. Running this function therefore also
        ' removes account -1 seeded earlier in this method.
        Command = Command & vbTab & "DELETE FROM TSC_Compte;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_ExploitSelf;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM RSV_Config;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ZZZ_CodageCarte;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_EtabConfig;" & vbCrLf
        ' TSF_Etab is cleared before TSF_EtabInfos, the reverse of the order in which
        ' importtables2 loads them.
        Command = Command & vbTab & "DELETE FROM TSF_Etab;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_EtabInfos;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Vacances;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSC_AnneeSco;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_UsersInGroupe;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_User;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_DroitGroupe;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_GroupeUser;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Regime;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Niveau;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM TSF_Appli;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ZZZ_ServeurValeur;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ZZZ_ServeurId;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ZZZ_Passerelle;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ZZZ_Parametre;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ZZZ_Config;" & vbCrLf
        Command = Command & vbTab & "DELETE FROM ZZZ_CarteSpecial;" & vbCrLf
        ' Every DELETE above has no WHERE clause and removes all rows of its table. The function
        ' returns void, so RETURN carries no value.
        Command = Command & vbTab & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        ' The $BODY$ markers let the body contain single quotes without doubling them. VOLATILE
        ' matches a body that changes data.
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' After this rename, callers must use deletetablesdistantes(). The name
        ' deletetablescentrale no longer exists.
        Command = "ALTER FUNCTION deletetablescentrale() RENAME TO deletetablesdistantes;" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' importtables1 takes two varchar arguments: a dblink connection string and a year value
        ' matched against AnneeSco_Annee_Sco. It copies global configuration, applications,
        ' levels, regimes, users and rights, and the matching year with its holidays.
        Command = "CREATE FUNCTION importtables1(""varchar"", ""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        ' The parameters have no names in the signature, so ALIAS FOR $1 and $2 give them names
        ' the body can use.
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "Annee ALIAS FOR $2;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données de configuration globale" & vbCrLf
        ' Every table follows the same pattern. dblink runs the quoted query on the remote server
        ' and returns untyped records, so the AS Table1(...) list must give each result column a
        ' name and a type. INSERT ... SELECT * then fills the local table by position, so the list
        ' must match both the remote result and the local column order.
        Command = Command & "INSERT INTO ZZZ_CarteSpecial" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  cartespecial_carte int4," & vbCrLf
        Command = Command & "  cartespecial_proprietaire char(50)," & vbCrLf
        Command = Command & "  cartespecial_note char(150)," & vbCrLf
        Command = Command & "  cartespecial_mnt_debit int4," & vbCrLf
        Command = Command & "  cartespecial_fonction int2," & vbCrLf
        Command = Command & "  cartespecial_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' ZZZ_Config is copied whole, and its list has 26 entries. A remote result with a
        ' different column count makes dblink reject the rows and the function fail.
        Command = Command & "INSERT INTO ZZZ_Config" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  config_monnaie char(5)," & vbCrLf
        Command = Command & "  config_nb_semaine int2," & vbCrLf
        Command = Command & "  config_semaine_actuel int2," & vbCrLf
        Command = Command & "  config_caution_use bool," & vbCrLf
        Command = Command & "  config_langues varchar(10)," & vbCrLf
        Command = Command & "  config_lect_secours varchar(10)," & vbCrLf
        Command = Command & "  config_pcref_time varchar(50)," & vbCrLf
        Command = Command & "  config_prioritaire_use bool," & vbCrLf
        Command = Command & "  config_porte_ouverte int2," & vbCrLf
        Command = Command & "  config_semaine_changement int2," & vbCrLf
        Command = Command & "  config_pdj_debut time," & vbCrLf
        Command = Command & "  config_pdj_fin time," & vbCrLf
        Command = Command & "  config_pdj_use bool," & vbCrLf
        Command = Command & "  config_dej_debut time," & vbCrLf
        Command = Command & "  config_dej_fin time," & vbCrLf
        Command = Command & "  config_dej_use bool," & vbCrLf
        Command = Command & "  config_din_debut time," & vbCrLf
        Command = Command & "  config_din_fin time," & vbCrLf
        Command = Command & "  config_din_use bool," & vbCrLf
        Command = Command & "  config_coll_debut time," & vbCrLf
        Command = Command & "  config_coll_fin time," & vbCrLf
        Command = Command & "  config_coll_use bool," & vbCrLf
        Command = Command & "  config_gout_debut time," & vbCrLf
        Command = Command & "  config_gout_fin time," & vbCrLf
        Command = Command & "  config_gout_use bool," & vbCrLf
        Command = Command & "  config_id int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' When deletetablesdistantes and then importtables1 run, the local ZZZ_Parametre rows are
        ' replaced by the remote ones. That includes the VersionBDD row written at the end of this
        ' method.
        Command = Command & "INSERT INTO ZZZ_Parametre" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  parametre_nom varchar(25)," & vbCrLf
        Command = Command & "  parametre_valeur varchar(50)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO ZZZ_Passerelle" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  passerelle_id numeric," & vbCrLf
        Command = Command & "  passerelle_nom char(30)," & vbCrLf
        Command = Command & "  passerelle_chemin_appli char(100)," & vbCrLf
        Command = Command & "  passerelle_chemin_echg char(100)" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' ZZZ_ServeurId and ZZZ_ServeurValeur are copied exactly as they stand remotely, next-id
        ' and next-value counters included.
        Command = Command & "INSERT INTO ZZZ_ServeurId" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  serveurid_nom_table varchar(50)," & vbCrLf
        Command = Command & "  serveurid_prochain_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO ZZZ_ServeurValeur" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  serveurvaleur_nom_valeur varchar(50)," & vbCrLf
        Command = Command & "  serveurvaleur_prochaine_valeur numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Appli" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_Appli')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  appli_id numeric," & vbCrLf
        Command = Command & "  appli_lib varchar(20)," & vbCrLf
        Command = Command & "  appli_azip char(10)," & vbCrLf
        Command = Command & "  appli_nb_bornes_used int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Niveau" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  niveau_id numeric," & vbCrLf
        Command = Command & "  niveau_lib varchar(10)," & vbCrLf
        Command = Command & "  niveau_cat_forfait char(1)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Regime" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_Regime')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  regime_id numeric," & vbCrLf
        Command = Command & "  regime_lib varchar(30)," & vbCrLf
        Command = Command & "  regime_num int4" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_GroupeUser" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  groupeuser_id numeric," & vbCrLf
        Command = Command & "  groupeuser_lib varchar(50)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_DroitGroupe" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  droitgroupe_id numeric," & vbCrLf
        Command = Command & "  groupeuser_id numeric," & vbCrLf
        Command = Command & "  droitgroupe_droit_soft int4," & vbCrLf
        Command = Command & "  droitgroupe_type_acces int2," & vbCrLf
        Command = Command & "  droitgroupe_particularite varchar(20)" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' User rows are copied column for column as stored remotely, user_pwd included.
        Command = Command & "INSERT INTO TSF_User" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_User')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  user_id numeric," & vbCrLf
        Command = Command & "  user_nom varchar(20)," & vbCrLf
        Command = Command & "  user_pwd varchar(15)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_UsersInGroupe" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  groupeuser_id numeric," & vbCrLf
        Command = Command & "  user_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' The year filter is assembled when the function runs. Inside the body string, ''' closes
        ' the literal after adding one quote, || Annee || appends the argument, and '''' adds the
        ' closing quote. With Annee = X, the remote query ends WHERE AnneeSco_Annee_Sco = 'X'. The
        ' same construction is used for every DateJour, DateDebut and DateFin below.
        Command = Command & "INSERT INTO TSC_AnneeSco" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * " & vbCrLf
        Command = Command & vbTab & "FROM TSC_AnneeSco" & vbCrLf
        Command = Command & vbTab & "WHERE AnneeSco_Annee_Sco = ''' || Annee || '''')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  anneesco_id numeric," & vbCrLf
        Command = Command & "  anneesco_annee_sco char(11)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_Vacances" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        ' Holiday rows are limited by joining the remote TSC_AnneeSco on the same year. Only
        ' periods of the year copied just above are imported.
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_Vacances.* " & vbCrLf
        Command = Command & vbTab & "FROM TSF_Vacances" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id" & vbCrLf
        Command = Command & vbTab & "WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  vacances_id numeric," & vbCrLf
        Command = Command & "  anneesco_id numeric," & vbCrLf
        Command = Command & "  vacances_debut date," & vbCrLf
        Command = Command & "  vacances_lib varchar(30)," & vbCrLf
        Command = Command & "  vacances_vac_fixe bool," & vbCrLf
        Command = Command & "  vacances_ferie bool" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Each import function is owned by postgres. ALTER FUNCTION must repeat the argument types
        ' given to CREATE to find the right function.
        Command = Command & "ALTER FUNCTION importtables1(""varchar"", ""varchar"") OWNER TO postgres;" & vbCrLf
        ' The function is only created here, not run. PL/pgSQL checks the body's syntax at
        ' creation, so a column list that does not match the tables shows up when the function is
        ' called, not during this upgrade.
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' importtables2 takes only the connection string. It copies establishment data, accounting
        ' setup, VAT rates, tariffs, prices and surcharges without any filter.
        Command = "CREATE FUNCTION importtables2( ""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données de configuration établissement + comptabilité" & vbCrLf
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
        Command = Command & "  etabinfos_couleur int4" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' TSF_Etab is inserted after TSF_EtabInfos, whose id it carries. It comes before
        ' TSF_EtabConfig, ZZZ_CodageCarte, RSV_Config and TSF_ExploitSelf, each of which carries
        ' etab_id.
        Command = Command & "INSERT INTO TSF_Etab" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_Etab')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  etab_id numeric," & vbCrLf
        Command = Command & "  etabinfos_id numeric," & vbCrLf
        Command = Command & "  etab_nom varchar(40)" & vbCrLf
        ' No line break follows this semicolon, so the next INSERT starts on the same line. The
        ' semicolon alone is enough to separate the statements.
        Command = Command & ");"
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
        ' TSC_Compte is loaded before TSC_CptAffect, which carries compte_id. Likewise TSC_Tva is
        ' loaded before TSC_Tarif, followed by TSC_Prix and TSC_Majoration.
        Command = Command & "INSERT INTO TSC_Compte" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSC_Compte')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  compte_id numeric," & vbCrLf
        Command = Command & "  compte_cpt_affect varchar(10)," & vbCrLf
        Command = Command & "  compte_lib varchar(30)," & vbCrLf
        Command = Command & "  compte_bloque bool" & vbCrLf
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
        ' TSC_Tarif and TSC_Majoration carry appli_id. The TSF_Appli rows those ids name are
        ' loaded by importtables1.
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
        Command = Command & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Command = Command & "ALTER FUNCTION importtables2(""varchar"") OWNER TO postgres;" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' importtables3 takes the connection string plus three date strings. DateJour drives the
        ' tests on exit and end dates, while DateDebut and DateFin bound the attendance planning
        ' window. The values are pasted into the remote SQL as quoted text, so their format must
        ' be one the remote server reads as a date.
        Command = "CREATE FUNCTION importtables3( ""varchar"", ""varchar"", ""varchar"", ""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "DateJour ALIAS FOR $2;" & vbCrLf
        Command = Command & "DateDebut ALIAS FOR $3;" & vbCrLf
        Command = Command & "DateFin ALIAS FOR $4;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données de configuration hote + carte jetable" & vbCrLf
        ' RTD_Config and RTD_Grille are copied whole. RTD_Grille comes before TSF_Division, which
        ' carries grille_id.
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
        ' TSF_JetDistrib is loaded before TSF_Jet, whose rows carry jetdistrib_id.
        Command = Command & "INSERT INTO TSF_JetDistrib" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  jetdistrib_id numeric," & vbCrLf
        Command = Command & "  jetdistrib_lib varchar(20)," & vbCrLf
        Command = Command & "  etab_id numeric" & vbCrLf
        Command = Command & ");"
        ' Only cards neither burned nor purged are imported: Jet_Brule and Jet_Purge must both be
        ' NULL on the remote row.
        Command = Command & "INSERT INTO TSF_Jet" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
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
        ' Divisions flagged as outgoing are skipped. Hosts in such a division are skipped too, by
        ' the host filter that follows.
        Command = Command & "INSERT INTO TSF_Division" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * " & vbCrLf
        Command = Command & vbTab & "FROM TSF_Division" & vbCrLf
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
        ' The host filter used from here on copies a host only if three conditions hold.
        ' Hote_Supprime must be False, its exit date must be NULL or later than DateJour, and it
        ' must have no division or a non-outgoing one. HoteInfos rows come along through the inner
        ' join on HoteInfos_Id, so an infos row that no kept host points at is not imported.
        Command = Command & "INSERT INTO TSF_HoteInfos" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_HoteInfos" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' The comparison is strict. A host whose Hote_Date_Sortie equals DateJour is excluded,
        ' while one leaving the day after is kept.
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
        ' TSF_Hote is loaded after the regime, division and HoteInfos rows whose ids it carries.
        ' It applies exactly the host filter used for HoteInfos, so each imported host finds its
        ' infos row.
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
        Command = Command & "  hote_carte_expiration date" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' HoteMemo, and each host-dependent table after it, reuses the host filter through an
        ' inner join on TSF_Hote. Detail rows are therefore imported only for hosts that were
        ' imported.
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
        ' Messages are also limited by date. Message_Aff_Fin must be on or after DateJour, or NULL
        ' for an open-ended message.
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
        ' Planning rows are taken from DateDebut to DateFin with both ends included. For example,
        ' with DateFin = D, a row dated D is copied and one dated the day after is not.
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
        ' TSF_Groupe is copied whole, before TSF_GroupeHote and TSF_HoteProfil, which carry
        ' groupe_id.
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
        ' The 18 columns listed for TSF_HoteProfil end with the four photocopy columns added
        ' earlier in this method. The import fails if the local or remote tsf_hoteprofil lacks
        ' them, because the column counts then differ.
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
        ' Oppositions are kept while Opposition_Fin is on or after DateJour or NULL, and only for
        ' hosts passing the host filter.
        Command = Command & "INSERT INTO TSF_Opposition" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
        Command = Command & vbTab & "FROM TSF_Opposition" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_Opposition.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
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
        ' Quotas use LEFT JOINs on both card and host, because a quota can belong to a card rather
        ' than a host. A row passes when its end date is on or after DateJour or NULL, and either
        ' its card is set and neither burned nor purged, or its host passes the host filter.
        Command = Command & "INSERT INTO TSF_Quota" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_Quota" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSF_Quota.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
        ' For example, a quota with Jet_Id set, an unburned and unpurged card and Quota_Fin NULL
        ' is copied even when Hote_Id is NULL. A quota with no card whose host has Hote_Supprime
        ' True is not copied.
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
        ' Balances are copied per host and account under the host filter. The accounts they name
        ' are loaded by importtables2.
        Command = Command & "INSERT INTO TSC_HoteCompte" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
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
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' importtables4 takes the connection string and DateJour. It copies aid sources, aids,
        ' per-host aids, Bfm and Fqe headers, and the journal.
        Command = "CREATE FUNCTION importtables4(""varchar"", ""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "DateJour ALIAS FOR $2;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données de la compta + configuration aide" & vbCrLf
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
        ' Per-host aids are kept while HoteAide_Date_Fin is on or after DateJour or NULL, under
        ' the host filter.
        Command = Command & "INSERT INTO AID_HoteAide" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
        Command = Command & vbTab & "FROM AID_HoteAide" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON AID_HoteAide.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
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
        ' TSC_Bfm and TSC_Fqe are copied whole, with no date or host filter.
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
        ' Journal entries are tested in two parts joined by AND. The first decides which entries
        ' qualify, and the second whether their card or host is still active.
        Command = Command & "INSERT INTO TSC_Journal" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
        Command = Command & vbTab & "FROM TSC_Journal" & vbCrLf
        ' LEFT JOINs keep journal rows that have no card or no host, so the WHERE clause decides
        ' on them instead of the join.
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' An entry qualifies in either of two cases. Journal_Passage_Ok is true and the host has a
        ' quota ending on or after DateJour or open-ended, or the entry is tied to a card.
        ' Alternatively, its account appears in TSC_CptAffect and it has no Bfm_Id.
        Command = Command & vbTab & "WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        ' The subqueries on TSF_Quota and TSC_CptAffect sit inside the dblink string. They read
        ' the remote tables, not the local copies loaded by the other import functions.
        Command = Command & vbTab & vbTab & "AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "SELECT DISTINCT Hote_Id " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "FROM TSF_Quota " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR Quota_Fin IS Null)) " & vbCrLf
        Command = Command & vbTab & vbTab & "OR TSC_Journal.Jet_Id IS NOT Null))" & vbCrLf
        Command = Command & vbTab & vbTab & "OR (TSC_Journal.Compte_Id IN (" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "SELECT DISTINCT Compte_Id " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "FROM TSC_CptAffect) " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND TSC_Journal.Bfm_Id IS Null))" & vbCrLf
        ' The second part requires either an unburned, unpurged card or a host passing the host
        ' filter. An entry with a live card and no host passes. An entry with no card and Hote_Id
        ' NULL fails, since Hote_Supprime = False is not true on NULL.
        Command = Command & vbTab & "AND ((TSC_Journal.Jet_Id IS NOT Null" & vbCrLf
        Command = Command & vbTab & vbTab & "AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & "AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        Command = Command & vbTab & vbTab & "OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  journal_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  journal_piece int2," & vbCrLf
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
        Command = Command & "  journal_majoration int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Command = Command & "ALTER FUNCTION importtables4(""varchar"", ""varchar"") OWNER TO postgres;" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' importtables5 takes the connection string and DateJour. It copies restaurant rights and
        ' their grids, journal restaurant details, reservations, reservation passages and
        ' preparation rows.
        Command = "CREATE FUNCTION importtables5( ""varchar"", ""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "DateJour ALIAS FOR $2;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données Resto + Reserv" & vbCrLf
        Command = Command & "INSERT INTO TSF_DroitResto" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  droitresto_id numeric," & vbCrLf
        Command = Command & "  appli_id numeric," & vbCrLf
        Command = Command & "  droitresto_elecom int2," & vbCrLf
        Command = Command & "  droitresto_en_service bool," & vbCrLf
        Command = Command & "  droitresto_borne int2," & vbCrLf
        Command = Command & "  droitresto_note varchar(50)," & vbCrLf
        Command = Command & "  droitresto_lib varchar(50)" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_DroitRestoGrille" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  droitrestogrille_id numeric," & vbCrLf
        Command = Command & "  droitresto_id numeric," & vbCrLf
        Command = Command & "  droitrestogrille_semaine int2," & vbCrLf
        Command = Command & "  droitrestogrille_usage int2," & vbCrLf
        Command = Command & "  droitrestogrille_lun char(168)," & vbCrLf
        Command = Command & "  droitrestogrille_mar char(168)," & vbCrLf
        Command = Command & "  droitrestogrille_mer char(168)," & vbCrLf
        Command = Command & "  droitrestogrille_jeu char(168)," & vbCrLf
        Command = Command & "  droitrestogrille_ven char(168)," & vbCrLf
        Command = Command & "  droitrestogrille_sam char(168)," & vbCrLf
        Command = Command & "  droitrestogrille_dim char(168)" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' Per-host restaurant rights follow the host filter. Right definitions and per-regime
        ' rights are copied whole.
        Command = Command & "INSERT INTO TSF_HoteDroitResto" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSF_HoteDroitResto.*" & vbCrLf
        Command = Command & vbTab & "FROM TSF_HoteDroitResto" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  droitresto_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO TSF_RegimeDroitResto" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  regime_id numeric," & vbCrLf
        Command = Command & "  droitresto_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' JournalResto repeats the TSC_Journal filter of importtables4 through an inner join, so
        ' only details whose journal entry is imported come over. Changing one copy of this filter
        ' without the others would leave details without their journal row, or drop details of
        ' imported entries.
        Command = Command & "INSERT INTO TSC_JournalResto" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSC_JournalResto.* " & vbCrLf
        Command = Command & vbTab & "FROM TSC_JournalResto" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "SELECT DISTINCT Hote_Id " & vbCrLf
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
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  journalresto_id numeric," & vbCrLf
        Command = Command & "  journal_id numeric," & vbCrLf
        Command = Command & "  journalresto_borne int2," & vbCrLf
        Command = Command & "  journalresto_tag varchar(50)," & vbCrLf
        Command = Command & "  journalresto_cft_service int2," & vbCrLf
        Command = Command & "  journalresto_cft_ticket int2," & vbCrLf
        Command = Command & "  journalresto_cft_plt_std int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' RSV_Reserv is copied whole, with no date filter.
        Command = Command & "INSERT INTO RSV_Reserv" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM RSV_Reserv')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  reserv_id numeric," & vbCrLf
        Command = Command & "  reserv_borne_reserv int2," & vbCrLf
        Command = Command & "  reserv_elecom int2," & vbCrLf
        Command = Command & "  reserv_borne_self int2," & vbCrLf
        Command = Command & "  reserv_debut time," & vbCrLf
        Command = Command & "  reserv_fin time," & vbCrLf
        Command = Command & "  reserv_usage int2," & vbCrLf
        Command = Command & "  reserv_pour int2," & vbCrLf
        Command = Command & "  reserv_lib varchar(50)," & vbCrLf
        Command = Command & "  appli_id numeric," & vbCrLf
        Command = Command & "  reserv_jour_reserv int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' Reservation passages are limited to Passage_Ok rows whose Passage_Reserv_Pour is on or
        ' after DateJour, for hosts passing the host filter.
        Command = Command & "INSERT INTO RSV_Passage" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT RSV_Passage.* " & vbCrLf
        Command = Command & vbTab & "FROM RSV_Passage" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Passage_Ok is tested as a boolean on its own, so a NULL value behaves like false and the
        ' row is skipped.
        Command = Command & vbTab & "WHERE RSV_Passage.Passage_Ok " & vbCrLf
        Command = Command & vbTab & vbTab & "AND RSV_Passage.Passage_Reserv_Pour >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  passage_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  passage_usage int2," & vbCrLf
        Command = Command & "  passage_reserv_manuel bool," & vbCrLf
        Command = Command & "  passage_reserv_le timestamp," & vbCrLf
        Command = Command & "  passage_reserv_pour date," & vbCrLf
        Command = Command & "  passage_borne_self int2," & vbCrLf
        Command = Command & "  passage_borne_reserv int2," & vbCrLf
        Command = Command & "  appli_id numeric," & vbCrLf
        Command = Command & "  passage_local bool," & vbCrLf
        Command = Command & "  passage_num_serie numeric," & vbCrLf
        Command = Command & "  passage_ok bool, " & vbCrLf
        Command = Command & "  passage_anomalie int4 " & vbCrLf
        Command = Command & ");" & vbCrLf
        ' TSF_Preparation is copied whole.
        Command = Command & "INSERT INTO TSF_Preparation" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM TSF_Preparation')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  preparation_id numeric," & vbCrLf
        Command = Command & "  preparation_date timestamp," & vbCrLf
        Command = Command & "  preparation_reception timestamp" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Command = Command & "ALTER FUNCTION importtables5(""varchar"", ""varchar"") OWNER TO postgres;" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' importtables6 takes the connection string and DateJour. It copies readers, reader rights
        ' per group and per host, groupings, access passages and photocopy journal details.
        Command = "CREATE FUNCTION importtables6(""varchar"",""varchar"") RETURNS void AS" & vbCrLf
        Command = Command & "$BODY$DECLARE" & vbCrLf
        Command = Command & "Connect ALIAS FOR $1;" & vbCrLf
        Command = Command & "DateJour ALIAS FOR $2;" & vbCrLf
        Command = Command & "BEGIN" & vbCrLf
        Command = Command & "-- Récupération des données Acces + Retard + Photocopie" & vbCrLf
        ' ACC_Lecteur is loaded first because every other table copied here carries lecteur_id.
        ' The link table's foreign key created above requires the reader to exist.
        Command = Command & "INSERT INTO ACC_Lecteur" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ACC_Lecteur')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  lecteur_id numeric," & vbCrLf
        Command = Command & "  lecteur_lib varchar(20)," & vbCrLf
        Command = Command & "  lecteur_note varchar(50)," & vbCrLf
        Command = Command & "  lecteur_actif bool," & vbCrLf
        Command = Command & "  lecteur_libre bool," & vbCrLf
        Command = Command & "  lecteur_photo varchar(100)," & vbCrLf
        Command = Command & "  lecteur_adr_pic int2," & vbCrLf
        Command = Command & "  lecteur_type int2," & vbCrLf
        Command = Command & "  lecteur_timer_lun varchar(96)," & vbCrLf
        Command = Command & "  lecteur_timer_mar varchar(96)," & vbCrLf
        Command = Command & "  lecteur_timer_mer varchar(96)," & vbCrLf
        Command = Command & "  lecteur_timer_jeu varchar(96)," & vbCrLf
        Command = Command & "  lecteur_timer_ven varchar(96)," & vbCrLf
        Command = Command & "  lecteur_timer_sam varchar(96)," & vbCrLf
        Command = Command & "  lecteur_timer_dim varchar(96)," & vbCrLf
        Command = Command & "  lecteur_grille_lun varchar(96)," & vbCrLf
        Command = Command & "  lecteur_grille_mar varchar(96)," & vbCrLf
        Command = Command & "  lecteur_grille_mer varchar(96)," & vbCrLf
        Command = Command & "  lecteur_grille_jeu varchar(96)," & vbCrLf
        Command = Command & "  lecteur_grille_ven varchar(96)," & vbCrLf
        Command = Command & "  lecteur_grille_sam varchar(96)," & vbCrLf
        Command = Command & "  lecteur_grille_dim varchar(96)," & vbCrLf
        Command = Command & "  lecteur_pouss_lun varchar(96)," & vbCrLf
        Command = Command & "  lecteur_pouss_mar varchar(96)," & vbCrLf
        Command = Command & "  lecteur_pouss_mer varchar(96)," & vbCrLf
        Command = Command & "  lecteur_pouss_jeu varchar(96)," & vbCrLf
        Command = Command & "  lecteur_pouss_ven varchar(96)," & vbCrLf
        Command = Command & "  lecteur_pouss_sam varchar(96)," & vbCrLf
        Command = Command & "  lecteur_pouss_dim varchar(96)" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' The ACC_GroupeLecteur list ends with groupelecteur_debut and groupelecteur_fin, the
        ' columns appended by the second ALTER in this method.
        Command = Command & "INSERT INTO ACC_GroupeLecteur" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ACC_GroupeLecteur')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  lecteur_id numeric," & vbCrLf
        Command = Command & "  groupe_id numeric," & vbCrLf
        Command = Command & "  groupelecteur_modifie bool," & vbCrLf
        Command = Command & "  groupelecteur_grille_lun char(96)," & vbCrLf
        Command = Command & "  groupelecteur_grille_mar char(96)," & vbCrLf
        Command = Command & "  groupelecteur_grille_mer char(96)," & vbCrLf
        Command = Command & "  groupelecteur_grille_jeu char(96)," & vbCrLf
        Command = Command & "  groupelecteur_grille_ven char(96)," & vbCrLf
        Command = Command & "  groupelecteur_grille_sam char(96)," & vbCrLf
        Command = Command & "  groupelecteur_grille_dim char(96)," & vbCrLf
        Command = Command & "  tarif_id numeric," & vbCrLf
        Command = Command & "  groupelecteur_debut date," & vbCrLf
        Command = Command & "  groupelecteur_fin date" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' Per-host reader rights follow the host filter. Their list ends with hotelecteur_debut
        ' and hotelecteur_fin, in the order the first two ALTERs added them.
        Command = Command & "INSERT INTO ACC_HoteLecteur" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT ACC_HoteLecteur.* " & vbCrLf
        Command = Command & vbTab & "FROM ACC_HoteLecteur" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSF_Hote ON ACC_HoteLecteur.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  lecteur_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  hotelecteur_modifie bool," & vbCrLf
        Command = Command & "  hotelecteur_grille_lun varchar(96)," & vbCrLf
        Command = Command & "  hotelecteur_grille_mar varchar(96)," & vbCrLf
        Command = Command & "  hotelecteur_grille_mer varchar(96)," & vbCrLf
        Command = Command & "  hotelecteur_grille_jeu varchar(96)," & vbCrLf
        Command = Command & "  hotelecteur_grille_ven varchar(96)," & vbCrLf
        Command = Command & "  hotelecteur_grille_sam varchar(96)," & vbCrLf
        Command = Command & "  hotelecteur_grille_dim varchar(96)," & vbCrLf
        Command = Command & "  tarif_id numeric," & vbCrLf
        Command = Command & "  hotelecteur_debut date," & vbCrLf
        Command = Command & "  hotelecteur_fin date" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' ACC_Regroupement must be loaded before ACC_RegroupementLecteur, because the
        ' fk_regroupement constraint created in this method rejects links to a missing grouping.
        Command = Command & "INSERT INTO ACC_Regroupement" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ACC_Regroupement')" & vbCrLf
        Command = Command & "  AS Table1(" & vbCrLf
        Command = Command & "  regroupement_id numeric," & vbCrLf
        Command = Command & "  regroupement_lib varchar(30)," & vbCrLf
        ' regroupement_nbpresent is taken as the remote count, not recomputed locally.
        Command = Command & "  regroupement_presentmax integer," & vbCrLf
        Command = Command & "  regroupement_actionpresentmax smallint," & vbCrLf
        Command = Command & "  regroupement_nbpresent integer" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "INSERT INTO ACC_RegroupementLecteur" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT * FROM ACC_RegroupementLecteur')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  regroupement_id numeric," & vbCrLf
        Command = Command & "  lecteur_id numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' An access passage is copied when it is not refused and its host has a remote quota
        ' ending on or after DateJour or open-ended. Its host must also pass the host filter.
        Command = Command & "INSERT INTO ACC_Passage" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT ACC_Passage.* " & vbCrLf
        Command = Command & vbTab & "FROM ACC_Passage" & vbCrLf
        ' TSF_Hote is LEFT JOINed, but the WHERE tests TSF_Hote.Hote_Supprime = False, which is
        ' not true on NULL. Passages with no matching host are therefore not copied.
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Hote ON ACC_Passage.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE (NOT ACC_Passage.Passage_Refus" & vbCrLf
        Command = Command & vbTab & vbTab & "AND ACC_Passage.Hote_Id IN (" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "SELECT DISTINCT Hote_Id " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "FROM TSF_Quota " & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "WHERE (Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR Quota_Fin IS Null)))" & vbCrLf
        Command = Command & vbTab & "AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  passage_id numeric," & vbCrLf
        Command = Command & "  hote_id numeric," & vbCrLf
        Command = Command & "  lecteur_id numeric," & vbCrLf
        Command = Command & "  passage_remote bool," & vbCrLf
        Command = Command & "  passage_refus bool," & vbCrLf
        Command = Command & "  passage_date_heure timestamp," & vbCrLf
        Command = Command & "  passage_local bool," & vbCrLf
        Command = Command & "  passage_num_serie numeric" & vbCrLf
        Command = Command & ");" & vbCrLf
        ' JournalPhotocopie repeats the same journal filter through an inner join on TSC_Journal,
        ' so its rows match the journal entries that importtables4 imports.
        Command = Command & "INSERT INTO TSC_JournalPhotocopie" & vbCrLf
        Command = Command & "SELECT *" & vbCrLf
        Command = Command & "FROM dblink(Connect, 'SELECT TSC_JournalPhotocopie.* " & vbCrLf
        Command = Command & vbTab & "FROM TSC_JournalPhotocopie" & vbCrLf
        Command = Command & vbTab & vbTab & "INNER JOIN TSC_Journal ON TSC_JournalPhotocopie.Journal_Id = TSC_Journal.Journal_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        Command = Command & vbTab & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        Command = Command & vbTab & "WHERE ((TSC_Journal.Journal_Passage_Ok" & vbCrLf
        Command = Command & vbTab & vbTab & "AND (TSC_Journal.Hote_Id IN (" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "SELECT DISTINCT Hote_Id " & vbCrLf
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
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & "AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        Command = Command & vbTab & vbTab & vbTab & vbTab & "OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        Command = Command & "AS Table1(" & vbCrLf
        Command = Command & "  journalphotocopie_id numeric," & vbCrLf
        Command = Command & "  journal_id numeric," & vbCrLf
        Command = Command & "  journalphotocopie_qte int4," & vbCrLf
        ' journalphotocopie_borne is last, matching the column appended to tsc_journalphotocopie
        ' earlier in this method.
        Command = Command & "  journalphotocopie_borne int2" & vbCrLf
        Command = Command & ");" & vbCrLf
        Command = Command & "RETURN;" & vbCrLf
        Command = Command & "END;$BODY$" & vbCrLf
        Command = Command & "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        Command = Command & "ALTER FUNCTION importtables6(""varchar"",""varchar"") OWNER TO postgres;" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' The old import function is removed by its exact single-varchar signature. DROP FUNCTION
        ' fails if no function with that name and argument type exists, which ends the upgrade
        ' before the version is written.
        Command = "DROP FUNCTION importtablesself(""varchar"");" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        ' Dropped in its own call, after all six new import functions have been created
        ' successfully.
        Command = "DROP FUNCTION importtablescentrale(""varchar"");" & vbCrLf
        If Variables.BDD.ExecuteCommand(Command, False) = False Then Return False

        '*** Ecriture de la version de la bdd
        Command = "UPDATE ZZZ_Parametre "
        ' Marks the schema as version 5 by updating the VersionBDD row of ZZZ_Parametre. If that
        ' row is missing, the UPDATE matches nothing and changes no value.
        Command = Command & "SET "
        Command = Command & vbTab & "Parametre_Valeur = '5' "
        Command = Command & "WHERE Parametre_Nom = 'VersionBDD' "
        ' This is the last statement before the commit, so a run that stopped at any earlier step
        ' never records version 5.
        If Variables.BDD.ExecuteUpdate(Command, False) = False Then Return False

        ' The commit comes only after every batch and the version update succeeded. A False here
        ' returns False without calling Close.
        If Variables.BDD.CommitTransaction() = False Then Return False
        ' Close runs only after a successful commit. Its own failure makes the method return False
        ' even though the commit went through.
        If Variables.BDD.Close() = False Then Return False

        ' True means every batch, the version update, the commit and the close each reported
        ' success.
        Return True
    End Function

#End Region
End Class
