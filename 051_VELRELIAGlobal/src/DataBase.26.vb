' Upgrades a PostgreSQL schema one step at a time through three shared routines, each running a
' fixed script over the shared BDD connection. Every routine follows the same sequence: open BDD,
' begin a transaction, send SQL text built by string concatenation, write the new VersionBDD value
' in ZZZ_Parametre, commit, then close. Any call that reports failure makes the routine return
' False at once, so the later statements and the commit are not reached. True comes back only
' after Close succeeds. Objects created early in a routine are used by later statements in the
' same transaction, so the order of the steps matters.
Partial Public Class DataBase

#Region "Mise à jour type 3.7 vers 3.8"

    ''' <summary>
    ''' Adds the survey tables (poll, its answers, per-host choices), four group-right rows and the
    ''' kiosk binary data table, then records 37 as the database version. Returns False at the first
    ''' failing call, and True once the transaction is committed and the connection closed.
    ''' </summary>
    Private Shared Function UpgradeV37() As Boolean

        ' Open must succeed before BeginTransaction; every statement below runs inside this one
        ' transaction until CommitTransaction.
        If BDD.Open() = False Then Return False
        If BDD.BeginTransaction(False) = False Then Return False

        ' Reused for every SQL batch: each plain assignment starts a new batch and each &= appends
        ' to it.
        Dim Requete As String

        ' Application 25 is written with a literal id, unlike the right rows further down, which
        ' take their ids from NextId; the vbTab pieces are only whitespace inside the SQL.
        Requete = "INSERT INTO TSF_Appli "
        Requete &= vbTab & "(Appli_Id, Appli_Lib) "
        Requete &= "VALUES ("
        Requete &= " 25, "
        Requete &= vbTab & "'Sondage' "
        Requete &= ")"

        If BDD.ExecuteCommand(Requete, False) = False Then Return False

        'Création de la table snd_sondage
        Requete = "  CREATE TABLE snd_sondage"
        ' The table, its column comments and its index form one batch, separated by semicolons and
        ' line breaks, so a single ExecuteCommand call sends them all in order.
        Requete &= " ("
        Requete &= "    sondage_id numeric NOT NULL, "
        Requete &= "    sondage_titre varchar(100) NOT NULL, "
        Requete &= "    sondage_question varchar(500) NOT NULL, "
        Requete &= "    sondage_datedebut date NOT NULL, "
        Requete &= "    sondage_datefin date NOT NULL, "
        ' An insert that omits this column stores false.
        Requete &= "    sondage_anonyme bool NOT NULL DEFAULT false, "
        Requete &= "    sondage_datecreation timestamp NOT NULL, "
        Requete &= "    sondage_user varchar(20) NOT NULL, "
        Requete &= "    CONSTRAINT pk_snd_sondage PRIMARY KEY (sondage_id)"
        ' WITH OIDS gives each row a system oid; ksk_bindata and the tables in UpgradeV38 use
        ' WITHOUT OIDS instead, except ksk_jetvendu.
        Requete &= " ) WITH OIDS;" & vbCrLf
        Requete &= " ALTER TABLE snd_sondage OWNER TO postgres;" & vbCrLf
        ' The comment texts avoid apostrophes (for example "l utilisateur"), so these literals
        ' need no quote doubling, unlike the ksk_bindata comments.
        Requete &= " COMMENT ON COLUMN snd_sondage.sondage_id IS 'Identifiant du sondage';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondage.sondage_titre IS 'Titre du sondage';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondage.sondage_question IS 'Question du sondage';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondage.sondage_datedebut IS 'Date de debut du sondage';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondage.sondage_datefin IS 'Date de fin du sondage';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondage.sondage_anonyme IS 'Indique si le sondage doit rester anonyme';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondage.sondage_datecreation IS 'Date de creation du sondage';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondage.sondage_user IS 'Nom de l utilisateur ayant cree ce sondage';" & vbCrLf
        Requete &= " CREATE UNIQUE INDEX snd_sondage_pk ON snd_sondage USING btree (sondage_id);" & vbCrLf

        ' If this batch fails the routine stops here, and the VersionBDD UPDATE below is never
        ' reached.
        If BDD.ExecuteCommand(Requete, False) = False Then Return False


        'Création de la table snd_sondagereponse
        Requete = "  CREATE TABLE snd_sondagereponse"
        ' Each answer belongs to one poll, so this must run after snd_sondage exists; deleting or
        ' renumbering a poll cascades to its answers.
        Requete &= " ("
        Requete &= "    sondagereponse_id numeric NOT NULL, "
        Requete &= "    sondage_id numeric NOT NULL, "
        Requete &= "    sondagereponse_lib varchar(500) NOT NULL, "
        Requete &= "    CONSTRAINT pk_snd_sondagereponse PRIMARY KEY (sondagereponse_id), "
        Requete &= "    CONSTRAINT fk_sondagereponse_sondage FOREIGN KEY (sondage_id) REFERENCES snd_sondage (sondage_id) " _
                   & "   ON UPDATE CASCADE ON DELETE CASCADE "
        Requete &= " ) WITH OIDS;" & vbCrLf
        Requete &= " ALTER TABLE snd_sondagereponse OWNER TO postgres;" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondagereponse.sondagereponse_id IS 'Identifiant de la reponse';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondagereponse.sondage_id IS 'Identifiant du sondage';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondagereponse.sondagereponse_lib IS 'Libelle de la reponse';" & vbCrLf
        Requete &= " CREATE UNIQUE INDEX snd_sondagereponse_pk ON snd_sondagereponse USING btree (sondagereponse_id);" & vbCrLf
        ' The non-unique index on the foreign key column serves lookups of all answers of one
        ' poll.
        Requete &= " CREATE INDEX snd_sondagereponse_fk ON snd_sondagereponse USING btree (sondage_id);" & vbCrLf

        If BDD.ExecuteCommand(Requete, False) = False Then Return False


        'Création de la table snd_sondagehote
        Requete = "  CREATE TABLE snd_sondagehote"
        ' The composite primary key allows one row per poll and host; for example, host 7 in poll
        ' 3 can hold only one row. The table needs snd_sondage and snd_sondagereponse from above
        ' and an existing tsf_hote table.
        Requete &= " ("
        Requete &= "    sondage_id numeric NOT NULL, "
        Requete &= "    hote_id numeric NOT NULL, "
        ' Nullable, so a host row can exist before any answer is chosen.
        Requete &= "    sondagereponse_id numeric, "
        Requete &= "    sondagehote_date timestamp, "
        Requete &= "    CONSTRAINT pk_snd_sondagehote PRIMARY KEY (sondage_id, hote_id), "
        Requete &= "    CONSTRAINT fk_sondagehote_sondage FOREIGN KEY (sondage_id) REFERENCES snd_sondage (sondage_id) " _
                   & "   ON UPDATE CASCADE ON DELETE CASCADE, "
        Requete &= "    CONSTRAINT fk_sondagehote_hote FOREIGN KEY (hote_id) REFERENCES tsf_hote (hote_id) " _
                   & "   ON UPDATE CASCADE ON DELETE CASCADE, "
        ' Unlike the two keys above, deleting the referenced answer keeps the host row and only
        ' sets sondagereponse_id to NULL.
        Requete &= "    CONSTRAINT fk_sondagehote_sondagereponse FOREIGN KEY (sondagereponse_id) REFERENCES snd_sondagereponse (sondagereponse_id) " _
                   & "   ON UPDATE CASCADE ON DELETE SET NULL "
        Requete &= " ) WITH OIDS;" & vbCrLf
        Requete &= " ALTER TABLE snd_sondagehote OWNER TO postgres;" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondagehote.sondage_id IS 'Identifiant du sondage';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondagehote.hote_id IS 'Identifiant de l hote concerne';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondagehote.sondagereponse_id IS 'Identifiant de la reponse choisie';" & vbCrLf
        Requete &= " COMMENT ON COLUMN snd_sondagehote.sondagehote_date IS 'Date de choix de la reponse';" & vbCrLf
        Requete &= " CREATE UNIQUE INDEX snd_sondagehote_pk ON snd_sondagehote USING btree (sondage_id, hote_id);" & vbCrLf
        Requete &= " CREATE INDEX snd_sondagehote_fk ON snd_sondagehote USING btree (sondage_id);" & vbCrLf
        Requete &= " CREATE INDEX snd_sondagehote_fk2 ON snd_sondagehote USING btree (hote_id);" & vbCrLf
        Requete &= " CREATE INDEX snd_sondagehote_fk3 ON snd_sondagehote USING btree (sondagereponse_id);" & vbCrLf

        If BDD.ExecuteCommand(Requete, False) = False Then Return False


        ' Four right rows for GroupeUser_Id 1, with DroitGroupe_Droit_Soft 160 to 163,
        ' DroitGroupe_Type_Acces 2 and a NULL particularity; each row takes its id from
        ' NextId('TSF_DroitGroupe').
        Requete = "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        ' The numbers are concatenated straight into the SQL text; the padding spaces before the
        ' commas only add whitespace to the statement.
        Requete &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 160 & "              , " & 2 & ", Null ); " & vbCrLf
        Requete &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Requete &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 161 & "   , " & 2 & ", Null ); " & vbCrLf
        Requete &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Requete &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 162 & "      , " & 2 & ", Null ); " & vbCrLf
        Requete &= " INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        Requete &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 163 & ", " & 2 & ", Null ); " & vbCrLf

        ' Sent through ExecuteInsert rather than ExecuteCommand, as one batch of four INSERT
        ' statements.
        If BDD.ExecuteInsert(Requete, False) = False Then Return False


        'ajout de la table serveur pour le menu Kiosk
        Requete = " CREATE TABLE KSK_BinData"
        ' Stores file content as bytea, with an optional file name and a usage code; per the
        ' column comment, BinData_useto 0 means the Kiosk menu.
        Requete &= " ("
        Requete &= " BinData_id numeric NOT NULL,"
        Requete &= " BinData_data bytea NOT NULL,"
        Requete &= " BinData_filename character varying(50),"
        Requete &= " BinData_useto smallint NOT NULL,"
        Requete &= " CONSTRAINT ksk_bindata_pkey PRIMARY KEY (bindata_id)"
        Requete &= " )"
        Requete &= " WITHOUT OIDS;" & vbCrLf
        Requete &= " ALTER TABLE ksk_bindata OWNER TO postgres;" & vbCrLf
        ' A doubled apostrophe is how SQL writes one apostrophe inside a literal, so l''affichage
        ' is stored as l'affichage.
        Requete &= " COMMENT ON TABLE ksk_bindata IS 'Données binaires pour l''affichage du menu Kiosk';" & vbCrLf
        Requete &= " COMMENT ON COLUMN ksk_bindata.bindata_id IS 'Identifiant';" & vbCrLf
        Requete &= " COMMENT ON COLUMN ksk_bindata.bindata_data IS 'Données binaires';" & vbCrLf
        Requete &= " COMMENT ON COLUMN ksk_bindata.bindata_filename IS 'Nom du fichier avec l''extension pour connaître le type';" & vbCrLf
        Requete &= " COMMENT ON COLUMN ksk_bindata.bindata_useto IS 'Enum de l''utilisation du fichier (0=Menu Kiosk)';" & vbCrLf

        If BDD.ExecuteCommand(Requete, False) = False Then Return False


        'mises à jour des versions de la base de données
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= " SET "
        ' The version is kept as text in Parametre_Valeur; this routine writes '37' into the row
        ' named VersionBDD.
        Requete &= vbTab & "Parametre_Valeur = '37' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "

        If BDD.ExecuteUpdate(Requete, False) = False Then Return False

        ' The commit is reached only after every statement above has succeeded; Close then runs,
        ' and only its success leads to True.
        If BDD.CommitTransaction() = False Then Return False
        If BDD.Close() = False Then Return False

        Return True

    End Function

#End Region

#Region "Mise à jour type 3.8 vers 3.9"

    ''' <summary>
    ''' Adds kiosk terminals (tsf_borne), per-terminal schedules (ksk_fonction) and sales
    ''' (ksk_jetvendu), fills tsf_borne from tsf_appli, shifts card values in tsf_carteremplace,
    ''' widens droitgroupe_particularite, installs importtables1 and records 38 as the version.
    ''' </summary>
    Private Shared Function UpgradeV38() As Boolean

        If BDD.Open() = False Then Return False
        If BDD.BeginTransaction(False) = False Then Return False

        Dim Requete As String

        ' tsf_borne must exist before ksk_fonction, whose foreign key points to it, and before the
        ' INSERT further down that fills it. Deleting an application cascades to its terminals.
        Requete = " CREATE TABLE tsf_borne"
        Requete &= " ("
        Requete &= " borne_id numeric NOT NULL, "
        Requete &= " borne_lib character varying(20) NOT NULL,"
        Requete &= " borne_num smallint NOT NULL,"
        Requete &= " appli_id numeric NOT NULL,"
        Requete &= " CONSTRAINT tsf_borne_pkey PRIMARY KEY (borne_id),"
        Requete &= " CONSTRAINT tsf_borne_appli_id_fkey FOREIGN KEY (appli_id)"
        Requete &= "   REFERENCES tsf_appli (appli_id) MATCH SIMPLE"
        Requete &= "   ON UPDATE CASCADE ON DELETE CASCADE"
        Requete &= " )"
        Requete &= " WITHOUT OIDS;" & vbCrLf
        Requete &= " ALTER TABLE tsf_borne OWNER TO postgres;" & vbCrLf
        Requete &= " COMMENT ON TABLE tsf_borne IS 'Configuration des bornes';" & vbCrLf
        Requete &= " COMMENT ON COLUMN tsf_borne.borne_id IS 'Identifiant borne';" & vbCrLf
        Requete &= " COMMENT ON COLUMN tsf_borne.borne_lib IS 'Libellé de la borne';" & vbCrLf
        Requete &= " COMMENT ON COLUMN tsf_borne.borne_num IS 'Numéro de borne';" & vbCrLf
        Requete &= " COMMENT ON COLUMN tsf_borne.appli_id IS 'Application associée';" & vbCrLf
        Requete &= " CREATE UNIQUE INDEX index_tsf_borne_id"
        Requete &= " ON tsf_borne"
        Requete &= " Using btree"
        Requete &= " (borne_id);" & vbCrLf

        If BDD.ExecuteCommand(Requete, False) = False Then Return False


        ' Seven nullable varchar(96) columns, one per weekday suffix, plus fonction_menu, which
        ' its column comment calls an enum; each row belongs to one terminal and is deleted with
        ' it.
        Requete = " CREATE TABLE ksk_fonction"
        Requete &= " ("
        Requete &= " fonction_id numeric NOT NULL,"
        Requete &= " fonction_lun character varying(96),"
        Requete &= " fonction_mar character varying(96),"
        Requete &= " fonction_mer character varying(96),"
        Requete &= " fonction_jeu character varying(96),"
        Requete &= " fonction_ven character varying(96),"
        Requete &= " fonction_sam character varying(96),"
        Requete &= " fonction_dim character varying(96),"
        Requete &= " fonction_menu smallint NOT NULL,"
        Requete &= " borne_id numeric NOT NULL,"
        Requete &= " CONSTRAINT ksk_kioskgrille_pkey PRIMARY KEY (fonction_id),"
        Requete &= " CONSTRAINT ksk_fonction_borne_id_fkey FOREIGN KEY (borne_id)"
        Requete &= "   REFERENCES tsf_borne (borne_id) MATCH SIMPLE"
        Requete &= "   ON UPDATE CASCADE ON DELETE CASCADE "
        Requete &= " )"
        Requete &= " WITHOUT OIDS;" & vbCrLf
        Requete &= " ALTER TABLE ksk_fonction OWNER TO postgres;" & vbCrLf
        Requete &= " COMMENT ON COLUMN ksk_fonction.fonction_menu IS 'Enum de la fonction avec grille horaire';" & vbCrLf
        Requete &= " CREATE INDEX fki_ksk_fonction_borne_id"
        Requete &= " ON ksk_fonction"
        Requete &= " Using btree"
        Requete &= " (borne_id);" & vbCrLf

        If BDD.ExecuteCommand(Requete, False) = False Then Return False


        ' Each sale references an account and, optionally, a host: deleting the account removes
        ' its sales, while deleting the host keeps the sale and sets hote_id to NULL. tsc_compte
        ' and tsf_hote must already exist for these foreign keys.
        Requete = " CREATE TABLE ksk_jetvendu"
        Requete &= " ("
        Requete &= " jetvendu_id numeric NOT NULL,"
        Requete &= " jetvendu_mnt integer NOT NULL, "
        Requete &= " hote_id numeric,"
        Requete &= " compte_id numeric NOT NULL,"
        ' jetvendu_borne holds a terminal number with no foreign key, unlike the borne_id column
        ' of ksk_fonction.
        Requete &= " jetvendu_borne smallint NOT NULL,"
        Requete &= "   CONSTRAINT ksk_jetvendu_pkey PRIMARY KEY (jetvendu_id),"
        Requete &= "   CONSTRAINT fkc_ksk_jetvendu_tsc_compte FOREIGN KEY (compte_id)"
        Requete &= "       REFERENCES tsc_compte (compte_id) MATCH SIMPLE"
        Requete &= "       ON UPDATE CASCADE ON DELETE CASCADE,"
        Requete &= "   CONSTRAINT ksk_jetvendu_hote_id_fkey FOREIGN KEY (hote_id)"
        Requete &= "       REFERENCES tsf_hote (hote_id) MATCH SIMPLE"
        Requete &= "       ON UPDATE CASCADE ON DELETE SET NULL"
        Requete &= " )"
        Requete &= " WITH OIDS;" & vbCrLf
        Requete &= " ALTER TABLE ksk_jetvendu OWNER TO postgres;" & vbCrLf
        Requete &= "   COMMENT ON COLUMN ksk_jetvendu.jetvendu_id IS 'Identifiant cj vendu';" & vbCrLf
        Requete &= "   COMMENT ON COLUMN ksk_jetvendu.jetvendu_mnt IS 'Montant de la vente';" & vbCrLf
        Requete &= "   COMMENT ON COLUMN ksk_jetvendu.hote_id IS 'Identifiant hote';" & vbCrLf
        Requete &= "   COMMENT ON COLUMN ksk_jetvendu.compte_id IS 'Identifiant du compte à créditer';" & vbCrLf
        Requete &= "   COMMENT ON COLUMN ksk_jetvendu.jetvendu_borne IS 'Numéro de borne Kisok';" & vbCrLf
        Requete &= " CREATE UNIQUE INDEX fki_jetvendu"
        Requete &= " ON ksk_jetvendu"
        Requete &= " Using btree"
        Requete &= " (jetvendu_id);" & vbCrLf
        Requete &= " CREATE INDEX fki_jetvenduhote"
        Requete &= " ON ksk_jetvendu"
        Requete &= " Using btree"
        Requete &= " (hote_id);" & vbCrLf
        Requete &= " CREATE INDEX fki_ksk_jetvendu_tsc_compte"
        Requete &= " ON ksk_jetvendu"
        Requete &= " Using btree"
        Requete &= " (compte_id);" & vbCrLf

        If BDD.ExecuteCommand(Requete, False) = False Then Return False


        ' Creates one terminal row per used slot for applications 1, 2, 3, 5 and 8, because
        ' generate_series in the select list yields one row for each value from 1 to
        ' Appli_Nb_Bornes_Used. For example, an application with 3 used terminals gets rows with
        ' borne_num 1, 2 and 3, while a count of 0 or NULL produces no row for it.
        Requete = " INSERT INTO tsf_borne "
        Requete &= " (SELECT NextId('TSF_Borne'),'', Generate_Series(1, t.Appli_Nb_Bornes_Used) as Borne_num, appli_id FROM tsf_appli AS t"
        Requete &= " WHERE appli_id in (1,2,3,5,8));"

        If BDD.ExecuteCommand(Requete, False) = False Then Return False

        'Correction pour inversion des cartes emplacementdeplace et materiel
        Requete = "  UPDATE tsf_carteremplace "
        ' Adds a fixed offset to every non-null card value; for example, 100 becomes 65625. Rows
        ' holding NULL are excluded by the WHERE clause. Running the statement a second time would
        ' add the offset again, so it has to run only once on a given database.
        Requete &= " SET carteremplace_carte = carteremplace_carte + " & 65525
        Requete &= " WHERE carteremplace_carte IS NOT Null "

        If BDD.ExecuteCommand(Requete, False) = False Then Return False

        'modification du type de ma colonne droitgroupe_particularite
        Requete = "ALTER TABLE tsf_droitgroupe ALTER droitgroupe_particularite TYPE character varying(50);"

        ' importtables1 below declares this column as varchar(50) in its dblink column list, so
        ' the two types must stay the same.
        If BDD.ExecuteCommand(Requete, False) = False Then Return False

        'création d'une nouvelle fonction pour palier aux différents problèmes de type inexistant
        Requete = "CREATE OR REPLACE FUNCTION importtables1(character varying, character varying)" & vbCrLf
        ' importtables1 takes a dblink connection string and a value compared with
        ' AnneeSco_Annee_Sco, and copies reference tables from that database into this one; CREATE
        ' OR REPLACE overwrites any earlier function with the same signature.
        Requete &= " RETURNS void AS" & vbCrLf
        ' The $BODY$ dollar quotes enclose the body; the doubled quotes inside it belong to
        ' plpgsql string literals passed to dblink.
        Requete &= " $BODY$DECLARE" & vbCrLf
        ' The positional parameters $1 and $2 are aliased as Connect and Annee for use in the
        ' body.
        Requete &= " Connect ALIAS FOR $1;" & vbCrLf
        Requete &= " Annee ALIAS FOR $2;" & vbCrLf
        Requete &= " BEGIN " & vbCrLf
        Requete &= " -- Récupération des données de configuration globale" & vbCrLf
        Requete &= " INSERT INTO ZZZ_CarteSpecial" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')" & vbCrLf
        ' dblink returns untyped records, so every call needs an AS Table1(...) column list.
        ' Because both sides use SELECT * and an INSERT with no column list, its names, order and
        ' types must match both the remote table and the local target table.
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " cartespecial_carte int4," & vbCrLf
        Requete &= " cartespecial_proprietaire varchar(50)," & vbCrLf
        Requete &= " cartespecial_note varchar(150)," & vbCrLf
        Requete &= " cartespecial_mnt_debit int4," & vbCrLf
        Requete &= " cartespecial_fonction int2," & vbCrLf
        Requete &= " cartespecial_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        ' The remaining tables follow the same copy pattern, each copied whole; only TSF_Vacances
        ' is filtered, further down.
        Requete &= " INSERT INTO ZZZ_Config" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " config_monnaie char(5)," & vbCrLf
        Requete &= " config_nb_semaine int2," & vbCrLf
        Requete &= " config_semaine_actuel int2," & vbCrLf
        Requete &= " config_caution_use bool," & vbCrLf
        Requete &= " config_langues varchar(10)," & vbCrLf
        Requete &= " config_lect_secours varchar(10)," & vbCrLf
        Requete &= " config_pcref_time varchar(50)," & vbCrLf
        Requete &= " config_prioritaire_use bool," & vbCrLf
        Requete &= " config_porte_ouverte int2," & vbCrLf
        Requete &= " config_semaine_changement int2," & vbCrLf
        Requete &= " config_pdj_debut time," & vbCrLf
        Requete &= " config_pdj_fin time," & vbCrLf
        Requete &= " config_pdj_use bool," & vbCrLf
        Requete &= " config_dej_debut time," & vbCrLf
        Requete &= " config_dej_fin time," & vbCrLf
        Requete &= " config_dej_use bool," & vbCrLf
        Requete &= " config_din_debut time," & vbCrLf
        Requete &= " config_din_fin time," & vbCrLf
        Requete &= " config_din_use bool," & vbCrLf
        Requete &= " config_coll_debut time," & vbCrLf
        Requete &= " config_coll_fin time," & vbCrLf
        Requete &= " config_coll_use bool," & vbCrLf
        Requete &= " config_gout_debut time," & vbCrLf
        Requete &= " config_gout_fin time," & vbCrLf
        Requete &= " config_gout_use bool," & vbCrLf
        Requete &= " config_id int2," & vbCrLf
        Requete &= " config_extra_use bool," & vbCrLf
        Requete &= " config_elecom2_lib varchar(15)" & vbCrLf
        Requete &= " );" & vbCrLf
        ' Copies every remote parameter row as it stands into the local ZZZ_Parametre.
        Requete &= " INSERT INTO ZZZ_Parametre" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= "  parametre_nom varchar(25)," & vbCrLf
        Requete &= " parametre_valeur varchar(50)" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO ZZZ_Passerelle" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " passerelle_id numeric," & vbCrLf
        Requete &= " passerelle_nom char(30)," & vbCrLf
        Requete &= " passerelle_chemin_appli char(100)," & vbCrLf
        Requete &= " passerelle_chemin_echg char(100)" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO ZZZ_ServeurId" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " serveurid_nom_table varchar(50)," & vbCrLf
        Requete &= " serveurid_prochain_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO ZZZ_ServeurValeur" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " serveurvaleur_nom_valeur varchar(50)," & vbCrLf
        Requete &= " serveurvaleur_prochaine_valeur numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        ' This column list includes appli_nb_bornes_used int2, the count read by the tsf_borne
        ' INSERT earlier in this routine.
        Requete &= " INSERT INTO TSF_Appli" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_Appli')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " appli_id numeric," & vbCrLf
        Requete &= " appli_lib varchar(20)," & vbCrLf
        Requete &= " appli_azip char(10)," & vbCrLf
        Requete &= " appli_nb_bornes_used int2" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSF_Niveau" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " niveau_id numeric," & vbCrLf
        Requete &= " niveau_lib varchar(10)," & vbCrLf
        Requete &= " categorie_id char(1)" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSF_Regime" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_Regime')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " regime_id numeric," & vbCrLf
        Requete &= " regime_lib varchar(30)," & vbCrLf
        Requete &= " regime_num int4" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSF_GroupeUser" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " groupeuser_id numeric," & vbCrLf
        Requete &= " groupeuser_lib varchar(50)" & vbCrLf
        Requete &= " );" & vbCrLf
        ' droitgroupe_particularite is declared varchar(50), matching the ALTER earlier in this
        ' routine.
        Requete &= " INSERT INTO TSF_DroitGroupe" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " droitgroupe_id numeric," & vbCrLf
        Requete &= " groupeuser_id numeric," & vbCrLf
        Requete &= " droitgroupe_droit_soft int4," & vbCrLf
        Requete &= " droitgroupe_type_acces int2," & vbCrLf
        Requete &= " droitgroupe_particularite varchar(50)" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSF_User" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_User')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " user_id numeric," & vbCrLf
        Requete &= " user_nom varchar(20)," & vbCrLf
        Requete &= " user_pwd varchar(15)" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSF_UsersInGroupe" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " groupeuser_id numeric," & vbCrLf
        Requete &= " user_id numeric" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSC_AnneeSco" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " anneesco_id numeric," & vbCrLf
        Requete &= " anneesco_annee_sco char(11)" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSF_Vacances" & vbCrLf
        Requete &= " SELECT * " & vbCrLf
        ' Only holidays of the requested year are copied: the remote query joins TSC_AnneeSco and
        ' compares AnneeSco_Annee_Sco with Annee.
        Requete &= " FROM dblink(Connect, 'SELECT TSF_Vacances.* " & vbCrLf
        Requete &= " FROM TSF_Vacances" & vbCrLf
        Requete &= " INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id" & vbCrLf
        ' The quote pairs place Annee between single quotes in the remote text; for example, with
        ' Annee = ABC the literal evaluates to ... AnneeSco_Annee_Sco = 'ABC', which dblink then
        ' sends as the remote query.
        Requete &= " WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " vacances_id numeric," & vbCrLf
        Requete &= " anneesco_id numeric," & vbCrLf
        Requete &= " vacances_debut date," & vbCrLf
        Requete &= " vacances_lib varchar(30)," & vbCrLf
        Requete &= " vacances_vac_fixe bool," & vbCrLf
        Requete &= " vacances_ferie bool" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSC_AnneeCivile" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSC_AnneeCivile')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " anneecivile_id numeric," & vbCrLf
        Requete &= " anneecivile_lib varchar(50)" & vbCrLf
        Requete &= " );" & vbCrLf
        Requete &= " INSERT INTO TSC_Periode" & vbCrLf
        Requete &= " SELECT *" & vbCrLf
        Requete &= " FROM dblink(Connect, 'SELECT * FROM TSC_Periode')" & vbCrLf
        Requete &= " AS Table1(" & vbCrLf
        Requete &= " periode_id numeric," & vbCrLf
        Requete &= " anneesco_id numeric," & vbCrLf
        Requete &= " anneecivile_id numeric," & vbCrLf
        Requete &= " periode_lib varchar(30)," & vbCrLf
        Requete &= " periode_num_trim int2," & vbCrLf
        Requete &= " periode_nbr_jours int2," & vbCrLf
        Requete &= " appli_id numeric," & vbCrLf
        Requete &= " periode_debut timestamp," & vbCrLf
        Requete &= " periode_fin timestamp" & vbCrLf
        Requete &= " );" & vbCrLf
        ' The function returns void after the last INSERT; an error in any INSERT raises out of
        ' the function and aborts the whole call.
        Requete &= " RETURN;" & vbCrLf
        Requete &= " END;$BODY$" & vbCrLf
        Requete &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Ownership goes to postgres, like the tables created above.
        Requete &= " ALTER FUNCTION importtables1(character varying, character varying) OWNER TO postgres;" & vbCrLf

        ' The function is only defined here and is never called by this routine.
        If BDD.ExecuteUpdate(Requete, False) = False Then Return False

        'mises à jour des versions de la base de données
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= " SET "
        ' Writes '38' into the VersionBDD row.
        Requete &= vbTab & "Parametre_Valeur = '38' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "

        If BDD.ExecuteUpdate(Requete, False) = False Then Return False

        ' Same ending as UpgradeV37: commit, close, and True only if both succeed.
        If BDD.CommitTransaction() = False Then Return False
        If BDD.Close() = False Then Return False

        Return True

    End Function

#End Region

#Region "Mise à jour type 3.9 vers 3.10"

    ''' <summary>
    ''' Changes two point columns to int4 and records 39 as the version.
    ''' </summary>
    Private Shared Function UpgradeV39() As Boolean

        If BDD.Open() = False Then Return False
        If BDD.BeginTransaction(False) = False Then Return False

        Dim Requete As String

        'Passage des colonnes repas en 4 octets
        Requete = "  ALTER TABLE cft_article ALTER article_nb_points TYPE int4;"
        ' int4 accepts values from -2147483648 to 2147483647; both ALTER statements are sent in
        ' one command.
        Requete &= " ALTER TABLE cft_conso ALTER conso_nb_point TYPE int4;"

        If BDD.ExecuteCommand(Requete, False) = False Then Return False

        'mises à jour des versions de la base de données
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= " SET "
        ' Writes '39' into the VersionBDD row.
        Requete &= vbTab & "Parametre_Valeur = '39' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "

        If BDD.ExecuteUpdate(Requete, False) = False Then Return False

        ' The commit covers both the column changes and the version update together.
        If BDD.CommitTransaction() = False Then Return False
        If BDD.Close() = False Then Return False

        Return True

    End Function

#End Region

End Class
