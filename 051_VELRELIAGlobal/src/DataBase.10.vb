' Moves the PostgreSQL schema forward by two versions, one method per version number. Each method
' opens the shared BDD connection and starts a transaction. It then sends several batches of SQL,
' each built as one string, and writes the new number into the VersionBDD row of ZZZ_Parametre
' before committing and closing. If any call returns False, the method returns False at once, so
' the later batches, the version stamp and the commit are skipped. UpgradeV17 also installs
' importtables1, a PL/pgSQL function that copies configuration tables and one school year's rows
' from another database through dblink.
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO
Imports VELRELIA.Data
Imports VELRELIA.Message
Imports VELRELIA.Message.MsgHelper
Imports VELRELIA.Validation
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime

Partial Public Class DataBase

#Region " Déclarations "
#Region " Variables Spécifiques "
#End Region
#End Region

#Region " Méthodes "
#Region " Méthodes Privées "
    ''' <summary>
    ''' Brings the schema to version 17. It adds columns to elretra_constat and elretra_creance,
    ''' widens zzz_cartespecial and TSC_EtabCompta columns, links tsc_disktg to elretra_creance,
    ''' replaces importtables1 and then stamps version 17. It works only through the shared BDD
    ''' object and takes no arguments. True means every step, Close included, reported success.
    ''' </summary>
    Private Shared Function UpgradeV17() As Boolean
        ' Requete is rebuilt for each batch. The first line of a batch assigns with = so the
        ' previous text is dropped, and the following lines append with &=. The semicolons split
        ' the statements; the NewLine separators only make the text readable.
        Dim Requete As String

        ' The connection must be open before BeginTransaction. If Open fails, the method stops
        ' before any SQL is sent.
        If Not BDD.Open() Then
            Return False
        End If

        ' Every batch up to CommitTransaction, including the version stamp, is sent after this
        ' call. A failure in any batch therefore returns before the commit is reached.
        If Not BDD.BeginTransaction() Then
            Return False
        End If

        ' The column is added before its default is set, so rows already in elretra_constat keep
        ' NULL in constat_duplicata. Only rows inserted later receive ''.
        Requete = "ALTER TABLE elretra_constat ADD COLUMN constat_duplicata text;" & ControlChars.NewLine
        ' SET STORAGE EXTENDED lets PostgreSQL compress large values and move them out of line,
        ' which suits a column holding a whole XML file.
        Requete &= " ALTER TABLE elretra_constat ALTER COLUMN constat_duplicata SET STORAGE EXTENDED;" & ControlChars.NewLine
        Requete &= " ALTER TABLE elretra_constat ALTER COLUMN constat_duplicata SET DEFAULT ''::text;" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_constat.constat_duplicata IS 'Contenu du fichier XML de l''édition du bordereaux des ELRETRA';" & ControlChars.NewLine
        ' Support de la contrepartie avec des numéros de comptes de catégorie 4 (Fournisseurs) ou 9 (Comptes spéciaux)
        Requete &= "  ALTER TABLE elretra_creance ALTER creance_lib TYPE char(13);" & ControlChars.NewLine
        ' A NOT NULL column with no default can only be added while elretra_creance has no rows.
        ' The char(13) on the line above pads shorter labels with trailing spaces to 13
        ' characters.
        Requete &= " ALTER TABLE elretra_creance ADD COLUMN compte_id numeric NOT NULL;" & ControlChars.NewLine
        ' ON DELETE CASCADE means deleting a tsc_compte row deletes its elretra_creance rows.
        ' Through fk_tsc_disktg_elretra_creance below, it also deletes the tsc_disktg rows tied to
        ' those creances.
        Requete &= " ALTER TABLE elretra_creance ADD CONSTRAINT fk_elretra_crea_p_tsc_compte FOREIGN KEY (compte_id) REFERENCES tsc_compte (compte_id)    ON UPDATE CASCADE ON DELETE CASCADE;" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_creance.creance_lib IS 'Libellé de la créance (CODE)';" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_creance.compte_id IS 'Id du compte (celui du 4111 ou 4112)';" & ControlChars.NewLine
        ' The whole multi-statement string goes to the server in one call. If the call returns
        ' False, the method returns at once, so the remaining batches, the version update and the
        ' commit never run.
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' The widths 50 and 150 are the same ones declared for these two columns in the dblink
        ' column list of importtables1 below. Rows copied from a remote ZZZ_CarteSpecial therefore
        ' fit the local table.
        Requete = "  ALTER TABLE zzz_cartespecial ALTER cartespecial_proprietaire TYPE varchar(50);" & ControlChars.NewLine
        Requete &= " ALTER TABLE zzz_cartespecial ALTER cartespecial_note TYPE varchar(150);" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN zzz_cartespecial.cartespecial_proprietaire IS 'Propriétaire de la carte';" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN zzz_cartespecial.cartespecial_note IS 'Note';" & ControlChars.NewLine
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' No NewLine separates these statements, but the leading space and trailing semicolon on
        ' each keep the joined text valid SQL. The columns become unbounded text, and new rows
        ' inserted without a value get '' rather than NULL.
        Requete = " ALTER TABLE TSC_EtabCompta ALTER COLUMN EtabCompta_Visa_Be TYPE text;"
        Requete &= " ALTER TABLE TSC_EtabCompta ALTER COLUMN EtabCompta_Visa_Fqe TYPE text;"
        Requete &= " ALTER TABLE TSC_EtabCompta ALTER COLUMN EtabCompta_Visa_Fact TYPE text;"
        Requete &= " ALTER TABLE TSC_EtabCompta ALTER COLUMN EtabCompta_Visa_Bfm TYPE text;"
        Requete &= " ALTER TABLE TSC_EtabCompta ALTER COLUMN EtabCompta_Visa_Be SET DEFAULT '';"
        Requete &= " ALTER TABLE TSC_EtabCompta ALTER COLUMN EtabCompta_Visa_Fqe SET DEFAULT '';"
        Requete &= " ALTER TABLE TSC_EtabCompta ALTER COLUMN EtabCompta_Visa_Fact SET DEFAULT '';"
        Requete &= " ALTER TABLE TSC_EtabCompta ALTER COLUMN EtabCompta_Visa_Bfm SET DEFAULT '';"
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        'ajouter les champs Creance_Id et TypeAvance_Id dans tsc_disktg
        Requete = "  ALTER TABLE tsc_disktg ADD COLUMN creance_id numeric;" & ControlChars.NewLine
        Requete &= " ALTER TABLE tsc_disktg ADD COLUMN typeavance_id numeric;" & ControlChars.NewLine
        Requete &= " ALTER TABLE tsc_disktg ADD CONSTRAINT fk_tsc_disktg_elretra_creance FOREIGN KEY (creance_id) "
        Requete &= "     REFERENCES elretra_creance (creance_id) ON UPDATE CASCADE ON DELETE CASCADE;" & ControlChars.NewLine
        ' The btree index on creance_id lets the cascades from elretra_creance find the matching
        ' tsc_disktg rows without scanning the whole table.
        Requete &= " CREATE INDEX tsc_disktg_creance_id_fk ON tsc_disktg USING btree (creance_id);" & ControlChars.NewLine
        Requete &= " CREATE INDEX tsc_disktg_typeavance_id_fk ON tsc_disktg USING btree (typeavance_id);" & ControlChars.NewLine
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' CREATE OR REPLACE overwrites any existing importtables1 that has the same two varchar
        ' arguments. The doubled quotes in the VB literal produce "varchar" in the SQL text. The
        ' body sits between the $BODY$ markers, so its single quotes need no extra escaping
        ' outside the dblink query strings.
        Requete = "CREATE OR REPLACE FUNCTION importtables1( ""varchar"",  ""varchar"") RETURNS void AS" & ControlChars.NewLine
        Requete &= "$BODY$DECLARE" & ControlChars.NewLine
        ' $1 is passed unchanged to dblink as its connection string. $2 is the school-year value
        ' that filters TSC_AnneeSco and TSF_Vacances.
        Requete &= "Connect ALIAS FOR $1;" & ControlChars.NewLine
        Requete &= "Annee ALIAS FOR $2;" & ControlChars.NewLine
        Requete &= "BEGIN" & ControlChars.NewLine
        Requete &= "-- Récupération des données de configuration globale" & ControlChars.NewLine
        ' INSERT ... SELECT * matches columns by position. Each AS Table1(...) list must therefore
        ' give the remote columns in order, with types that fit the local table. The list is
        ' needed at all because dblink returns untyped records.
        Requete &= "INSERT INTO ZZZ_CarteSpecial" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  cartespecial_carte int4," & ControlChars.NewLine
        Requete &= "  cartespecial_proprietaire varchar(50)," & ControlChars.NewLine
        Requete &= "  cartespecial_note varchar(150)," & ControlChars.NewLine
        Requete &= "  cartespecial_mnt_debit int4," & ControlChars.NewLine
        Requete &= "  cartespecial_fonction int2," & ControlChars.NewLine
        Requete &= "  cartespecial_id numeric" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        ' The configuration tables are copied whole, with no WHERE clause. Rows are appended to
        ' what the local table already holds rather than replacing it.
        Requete &= "INSERT INTO ZZZ_Config" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  config_monnaie char(5)," & ControlChars.NewLine
        Requete &= "  config_nb_semaine int2," & ControlChars.NewLine
        Requete &= "  config_semaine_actuel int2," & ControlChars.NewLine
        Requete &= "  config_caution_use bool," & ControlChars.NewLine
        Requete &= "  config_langues varchar(10)," & ControlChars.NewLine
        Requete &= "  config_lect_secours varchar(10)," & ControlChars.NewLine
        Requete &= "  config_pcref_time varchar(50)," & ControlChars.NewLine
        Requete &= "  config_prioritaire_use bool," & ControlChars.NewLine
        Requete &= "  config_porte_ouverte int2," & ControlChars.NewLine
        Requete &= "  config_semaine_changement int2," & ControlChars.NewLine
        Requete &= "  config_pdj_debut time," & ControlChars.NewLine
        Requete &= "  config_pdj_fin time," & ControlChars.NewLine
        Requete &= "  config_pdj_use bool," & ControlChars.NewLine
        Requete &= "  config_dej_debut time," & ControlChars.NewLine
        Requete &= "  config_dej_fin time," & ControlChars.NewLine
        Requete &= "  config_dej_use bool," & ControlChars.NewLine
        Requete &= "  config_din_debut time," & ControlChars.NewLine
        Requete &= "  config_din_fin time," & ControlChars.NewLine
        Requete &= "  config_din_use bool," & ControlChars.NewLine
        Requete &= "  config_coll_debut time," & ControlChars.NewLine
        Requete &= "  config_coll_fin time," & ControlChars.NewLine
        Requete &= "  config_coll_use bool," & ControlChars.NewLine
        Requete &= "  config_gout_debut time," & ControlChars.NewLine
        Requete &= "  config_gout_fin time," & ControlChars.NewLine
        Requete &= "  config_gout_use bool," & ControlChars.NewLine
        Requete &= "  config_id int2," & ControlChars.NewLine
        Requete &= "  config_extra_use bool" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO ZZZ_Parametre" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  parametre_nom varchar(25)," & ControlChars.NewLine
        Requete &= "  parametre_valeur varchar(50)" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO ZZZ_Passerelle" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  passerelle_id numeric," & ControlChars.NewLine
        Requete &= "  passerelle_nom char(30)," & ControlChars.NewLine
        Requete &= "  passerelle_chemin_appli char(100)," & ControlChars.NewLine
        Requete &= "  passerelle_chemin_echg char(100)" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        ' These two tables are copied like the others. The local rows take whatever
        ' serveurid_prochain_id and serveurvaleur_prochaine_valeur values the remote side holds
        ' when the function runs.
        Requete &= "INSERT INTO ZZZ_ServeurId" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  serveurid_nom_table varchar(50)," & ControlChars.NewLine
        Requete &= "  serveurid_prochain_id numeric" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO ZZZ_ServeurValeur" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  serveurvaleur_nom_valeur varchar(50)," & ControlChars.NewLine
        Requete &= "  serveurvaleur_prochaine_valeur numeric" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO TSF_Appli" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_Appli')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  appli_id numeric," & ControlChars.NewLine
        Requete &= "  appli_lib varchar(20)," & ControlChars.NewLine
        Requete &= "  appli_azip char(10)," & ControlChars.NewLine
        Requete &= "  appli_nb_bornes_used int2" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO TSF_Niveau" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  niveau_id numeric," & ControlChars.NewLine
        Requete &= "  niveau_lib varchar(10)," & ControlChars.NewLine
        Requete &= "  categorie_id char(1)" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO TSF_Regime" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_Regime')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  regime_id numeric," & ControlChars.NewLine
        Requete &= "  regime_lib varchar(30)," & ControlChars.NewLine
        Requete &= "  regime_num int4" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO TSF_GroupeUser" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  groupeuser_id numeric," & ControlChars.NewLine
        Requete &= "  groupeuser_lib varchar(50)" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO TSF_DroitGroupe" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  droitgroupe_id numeric," & ControlChars.NewLine
        Requete &= "  groupeuser_id numeric," & ControlChars.NewLine
        Requete &= "  droitgroupe_droit_soft int4," & ControlChars.NewLine
        Requete &= "  droitgroupe_type_acces int2," & ControlChars.NewLine
        Requete &= "  droitgroupe_particularite varchar(20)" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO TSF_User" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_User')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  user_id numeric," & ControlChars.NewLine
        Requete &= "  user_nom varchar(20)," & ControlChars.NewLine
        Requete &= "  user_pwd varchar(15)" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        Requete &= "INSERT INTO TSF_UsersInGroupe" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  groupeuser_id numeric," & ControlChars.NewLine
        Requete &= "  user_id numeric" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        ' The quotes nest twice here. Inside the dblink literal, '' stands for one quote in the
        ' remote query, and || splices Annee between two such quotes. With Annee = 'A', the remote
        ' text ends with WHERE AnneeSco_Annee_Sco = 'A'.
        Requete &= "INSERT INTO TSC_AnneeSco" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT * " & ControlChars.NewLine
        Requete &= ControlChars.Tab & "FROM TSC_AnneeSco" & ControlChars.NewLine
        Requete &= ControlChars.Tab & "WHERE AnneeSco_Annee_Sco = ''' || Annee || '''')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  anneesco_id numeric," & ControlChars.NewLine
        Requete &= "  anneesco_annee_sco char(11)" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        ' The holiday rows are chosen through a join on AnneeSco_Id, so only holidays of the
        ' school year matching Annee are fetched. TSF_Vacances.* keeps their columns in table
        ' order for the positional insert.
        Requete &= "INSERT INTO TSF_Vacances" & ControlChars.NewLine
        Requete &= "SELECT *" & ControlChars.NewLine
        Requete &= "FROM dblink(Connect, 'SELECT TSF_Vacances.* " & ControlChars.NewLine
        Requete &= ControlChars.Tab & "FROM TSF_Vacances" & ControlChars.NewLine
        Requete &= ControlChars.Tab & ControlChars.Tab & "INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id" & ControlChars.NewLine
        Requete &= ControlChars.Tab & "WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')" & ControlChars.NewLine
        Requete &= "AS Table1(" & ControlChars.NewLine
        Requete &= "  vacances_id numeric," & ControlChars.NewLine
        Requete &= "  anneesco_id numeric," & ControlChars.NewLine
        Requete &= "  vacances_debut date," & ControlChars.NewLine
        Requete &= "  vacances_lib varchar(30)," & ControlChars.NewLine
        Requete &= "  vacances_vac_fixe bool," & ControlChars.NewLine
        Requete &= "  vacances_ferie bool" & ControlChars.NewLine
        Requete &= ");" & ControlChars.NewLine
        ' RETURN with no value ends the function, in line with RETURNS void. VOLATILE marks the
        ' function as having side effects, which the inserts above have.
        Requete &= "RETURN;" & ControlChars.NewLine
        Requete &= "END;$BODY$" & ControlChars.NewLine
        Requete &= "LANGUAGE 'plpgsql' VOLATILE;" & ControlChars.NewLine
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' The version stamp is the last statement before the commit, so version 17 is recorded in
        ' the same transaction as the changes above. Only the row whose Parametre_Nom is
        ' 'VersionBDD' is touched, and the number is stored as text.
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= " SET "
        Requete &= ControlChars.Tab & "Parametre_Valeur = '17' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(Requete) Then
            Return False
        End If

        ' The commit comes before Close. A False from Close still makes the method return False,
        ' even though the schema changes are committed by then.
        If Not BDD.CommitTransaction() Then
            Return False
        End If

        If Not BDD.Close() Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Brings the schema to version 18, following the same Open, BeginTransaction, batches, version
    ''' stamp, Commit and Close sequence as UpgradeV17. It removes the type-of-advance columns from
    ''' elretra_etabconfig and elretra_subvention and adds one to elretra_source. It also creates
    ''' the two stat-rate tables, ties elretra_constat to tsf_etab and registers application 21.
    ''' </summary>
    Private Shared Function UpgradeV18() As Boolean
        Dim Requete As String

        If Not BDD.Open() Then
            Return False
        End If

        If Not BDD.BeginTransaction() Then
            Return False
        End If

        ' SET STATISTICS -1 returns the column's statistics target to the system default that
        ' ANALYZE uses.
        Requete = "  ALTER TABLE elretra_etabconfig DROP COLUMN etabconfig_typeavancebourse;" & ControlChars.NewLine
        Requete &= " ALTER TABLE elretra_etabconfig ALTER COLUMN etabconfig_typeavancerappelencaiss SET STATISTICS -1;" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_etabconfig.etabconfig_typeavancerappelencaiss IS 'Identifiant du type d avance pour les avances de RO, de RP, de Encaiss, de Prelev et de Transferts depuis TS.';" & ControlChars.NewLine
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' The foreign key is dropped by name before its column. Neither statement uses IF EXISTS,
        ' so this batch needs both the constraint and the column to be present.
        Requete = "  ALTER TABLE elretra_subvention DROP CONSTRAINT fk_elretra_subvention_typeavance;" & ControlChars.NewLine
        Requete &= " ALTER TABLE elretra_subvention DROP COLUMN typeavance_id;" & ControlChars.NewLine
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' Chaque source doit declencher un type d'avance unique. Le parametrage ne sera pas amene a changer
        Requete = "  ALTER TABLE elretra_source ADD COLUMN typeavance_id numeric NOT NULL;" & ControlChars.NewLine
        ' typeavance_id is added above as NOT NULL with no default, which only succeeds while
        ' elretra_source has no rows. Deleting a elretra_typeavance row deletes every source that uses
        ' it.
        Requete &= " ALTER TABLE elretra_source ADD CONSTRAINT fk_elretra_source_elretra_typeavance FOREIGN KEY (typeavance_id) "
        Requete &= "    REFERENCES elretra_typeavance (typeavance_id) ON UPDATE CASCADE ON DELETE CASCADE;" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_source.typeavance_id IS 'Id du type avance que peut generer cette source. Chaque source doit avoir un type avance different';" & ControlChars.NewLine
        ' elretra_source_fk2 is a plain btree index on typeavance_id. It serves lookups and the
        ' cascades from elretra_typeavance.
        Requete &= " CREATE INDEX elretra_source_fk2 ON elretra_source USING btree (typeavance_id);"
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If


        ' elretra_statdrc is created before elretra_statdrcforfait because the latter's foreign key
        ' references it.
        Requete = "  CREATE TABLE elretra_statdrc"
        Requete &= " ("
        Requete &= "    statdrc_id numeric NOT NULL, "
        Requete &= "    statdrc_lib varchar(30) NOT NULL, "
        Requete &= "    CONSTRAINT pk_elretra_statdrc PRIMARY KEY (statdrc_id)"
        Requete &= " ) WITH OIDS;" & ControlChars.NewLine
        ' Ownership is set explicitly, so the table belongs to the postgres role whichever role
        ' runs the upgrade. WITH OIDS adds the hidden oid system column to each row.
        Requete &= " ALTER TABLE elretra_statdrc OWNER TO postgres;" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_statdrc.statdrc_id IS 'Identifiant du taux de stat';" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_statdrc.statdrc_lib IS 'Libellé du taux de stat';" & ControlChars.NewLine
        Requete &= " CREATE UNIQUE INDEX elretra_statdrc_pk ON elretra_statdrc USING btree (statdrc_id);" & ControlChars.NewLine
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' The composite primary key allows one taux per (statdrc_id, forfait_id) pair. Inserting
        ' (1, 5, 10) and then (1, 5, 20) fails on the second row, while (1, 6, 20) is accepted.
        ' Through the two cascading keys, deleting a stat rate or a forfait removes its rows here.
        ' elretra_forfait must already exist for this batch to succeed.
        Requete = "  CREATE TABLE elretra_statdrcforfait"
        Requete &= " ("
        Requete &= "    statdrc_id numeric NOT NULL, "
        Requete &= "    forfait_id numeric NOT NULL, "
        Requete &= "    statdrcforfait_taux int4 NOT NULL, "
        Requete &= "    CONSTRAINT pk_elretra_statdrcforfait PRIMARY KEY (statdrc_id, forfait_id), "
        Requete &= "    CONSTRAINT fk_statdrcforfait_statdrc FOREIGN KEY (statdrc_id) REFERENCES elretra_statdrc (statdrc_id)    ON UPDATE CASCADE ON DELETE CASCADE, "
        Requete &= "    CONSTRAINT fk_statdrcforfait_forfait FOREIGN KEY (forfait_id) REFERENCES elretra_forfait (forfait_id)    ON UPDATE CASCADE ON DELETE CASCADE"
        Requete &= " ) WITH OIDS;" & ControlChars.NewLine
        Requete &= " ALTER TABLE elretra_statdrcforfait OWNER TO postgres;" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_statdrcforfait.statdrc_id IS 'Identifiant du taux de stat';" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_statdrcforfait.forfait_id IS 'Identifiant du forfait';" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_statdrcforfait.statdrcforfait_taux IS 'Valeur du taux de stat pour ce forfait';" & ControlChars.NewLine
        Requete &= " CREATE UNIQUE INDEX elretra_statdrcforfait_pk ON elretra_statdrcforfait USING btree (statdrc_id, forfait_id);" & ControlChars.NewLine
        ' These single-column indexes let lookups and cascades on each key alone avoid a full
        ' scan. The composite index serves statdrc_id first but does not serve forfait_id on its
        ' own.
        Requete &= " CREATE INDEX elretra_statdrcforfait_fk ON elretra_statdrcforfait USING btree (statdrc_id);" & ControlChars.NewLine
        Requete &= " CREATE INDEX elretra_statdrcforfait_fk2 ON elretra_statdrcforfait USING btree (forfait_id);" & ControlChars.NewLine
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' As in V17, a NOT NULL column without a default can only be added while elretra_constat
        ' is empty.
        Requete = "  ALTER TABLE elretra_constat ADD COLUMN etab_id numeric NOT NULL;" & ControlChars.NewLine
        ' Deleting a tsf_etab row deletes its elretra_constat rows, and changing its etab_id
        ' updates theirs.
        Requete &= " ALTER TABLE elretra_constat ADD CONSTRAINT fk_elretra_constat_etab FOREIGN KEY (etab_id) REFERENCES tsf_etab (etab_id)    ON UPDATE CASCADE ON DELETE CASCADE;" & ControlChars.NewLine
        Requete &= " COMMENT ON COLUMN elretra_constat.etab_id IS 'Identifiant de l etablissement';" & ControlChars.NewLine
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If


        ' Only Appli_Id and Appli_Lib are given, so appli_azip and appli_nb_bornes_used take their
        ' column defaults, or NULL where no default is set. This insert goes through
        ' ExecuteCommand like the schema batches, not through ExecuteUpdate.
        Requete = "INSERT INTO TSF_Appli "
        Requete &= ControlChars.Tab & "(Appli_Id, Appli_Lib) "
        Requete &= "VALUES ("
        Requete &= " 21, "
        Requete &= ControlChars.Tab & "'CodeBarre' "
        Requete &= ")"
        If Not BDD.ExecuteCommand(Requete) Then
            Return False
        End If

        ' Stamps version 18 inside the open transaction, in the same way UpgradeV17 stamps 17, so
        ' the number is committed together with this upgrade's changes.
        Requete = "UPDATE ZZZ_Parametre "
        Requete &= " SET "
        Requete &= ControlChars.Tab & "Parametre_Valeur = '18' "
        Requete &= "WHERE Parametre_Nom = 'VersionBDD' "
        If Not BDD.ExecuteUpdate(Requete) Then
            Return False
        End If

        If Not BDD.CommitTransaction() Then
            Return False
        End If

        ' Return True is reached only after every batch, the commit and Close have all returned
        ' True.
        If Not BDD.Close() Then
            Return False
        End If

        Return True
    End Function
#End Region
#End Region
End Class
