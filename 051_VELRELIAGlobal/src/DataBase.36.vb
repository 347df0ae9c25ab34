' Upgrades a PostgreSQL database to schema version 49 through the shared BDD connection helper,
' sending one batch of SQL text per step and stopping at the first step that reports False. The
' steps add columns and tables for variable subsidies and their tranches, new ZZZ_Parametre rows,
' three TSF_Appli rows, and tables for the web self screens, per-user web settings, per-PC
' configuration files and division and tariff history. They also replace the PL/pgSQL functions
' importtables1 to importtables4, which copy rows from a remote database through dblink, and
' deletetablesdistantes, which empties the local copies. Journal history is kept by two AFTER
' INSERT triggers on tsc_journal. A report template file is renamed on disk along the way.
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.DateTime.DateFrancais
Imports System.IO
Imports VELRELIA.Ressources.String
Partial Public Class DataBase

#Region "Fonctions"

    ''' <summary>
    ''' This applies schema version 49 inside one transaction on BDD. Every step returns False
    ''' at its first failure, so the steps after it never run and VersionBDD keeps its previous
    ''' value. True comes back only after the commit and the close both succeed. The order
    ''' matters: tables come before the foreign keys that point to them, elretra_subventionvar
    ''' before its tranches, and the history tables before their backfill and triggers.
    ''' </summary>
    Private Shared Function UpgradeV49() As Boolean
        If BDD.Open = False Then Return False

        ' Every statement after this call runs inside the one transaction, so tables, functions
        ' and triggers created here only become visible to other sessions at CommitTransaction.
        ' The rename of the RTF template further down is the one step that acts outside the
        ' database, and a rollback of the transaction does not undo it.
        If BDD.BeginTransaction(False) = False Then Return False

        ' Pour leur ajouter le champ
        Dim SQL As String = "ALTER TABLE elretra_config ADD COLUMN config_usesubventionvar bool NOT NULL DEFAULT false;" & vbCrLf
        ' The column is NOT NULL with a default, so PostgreSQL fills existing elretra_config rows
        ' with false when adding it. No separate update is needed.
        SQL &= "COMMENT ON COLUMN elretra_config.config_usesubventionvar IS 'Indique si on veut utiliser les subventions variables comme celle de NORDEP. Non desactivable une fois que des subv basees sur ces subvvar ont ete attribuees.';"

        ' Both statements travel in one string, separated by a semicolon and a line break, so one
        ' ExecuteCommand call sends the pair and a failure in either makes the call return False.
        ' Most later steps batch their DDL and COMMENT ON statements the same way.
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Pour leur ajouter le champ
        SQL = "ALTER TABLE elretra_creance ADD COLUMN creance_revenu_fiscal int4;" & vbCrLf
        ' Both new elretra_creance columns are nullable, so existing claims keep no income and no
        ' child count until these are filled.
        SQL &= "ALTER TABLE elretra_creance ADD COLUMN creance_nb_enfants_charge int2;" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_creance.creance_revenu_fiscal IS 'Revenu fiscal du foyer a associer a cette creance pour le calcul des subventions variables';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_creance.creance_nb_enfants_charge IS 'Nb enfants a charge a associer a cette creance pour le calcul des subventions variables';"

        ' int4 stores a household income of up to 2147483647 and int2 a child count of up to
        ' 32767. The TSF_HoteInfos column list in importtables3 declares integer and smallint for
        ' the host-side fields with the same names, so the two sides use matching types.
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table ELRETRA_SubventionVar
        SQL = "CREATE TABLE elretra_subventionvar" & vbCrLf
        SQL &= "(" & vbCrLf
        ' The id is numeric, NOT NULL and has no default or sequence, so every insert into
        ' elretra_subventionvar must supply its own identifier. The same holds for the ids of the
        ' tranche table and of every other table this method creates.
        SQL &= "   subventionvar_id numeric NOT NULL, " & vbCrLf
        SQL &= "   subventionvar_lib varchar(50) NOT NULL, " & vbCrLf
        SQL &= "   subventionvar_departements varchar(50), " & vbCrLf
        SQL &= "   CONSTRAINT pk_subventionvar PRIMARY KEY (subventionvar_id)" & vbCrLf
        SQL &= ") WITH OIDS;" & vbCrLf
        ' Each new table is handed to the postgres role, like the functions created further down.
        ' In PostgreSQL this succeeds only when the upgrading login is a superuser or a member of
        ' that role, and otherwise the step fails and the upgrade stops.
        SQL &= "ALTER TABLE elretra_subventionvar OWNER TO postgres;" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvar.subventionvar_id IS 'Identifiant subvention variable';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvar.subventionvar_lib IS 'Libelle subvention variable';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvar.subventionvar_departements IS 'Liste des departements y ayant droit separes par des virgules';"

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Pour leur ajouter le champ
        SQL = "ALTER TABLE elretra_subvention ADD COLUMN subventionvar_id numeric;" & vbCrLf
        ' The added column is nullable, and PostgreSQL does not check a foreign key whose value is
        ' null, so existing subsidies stay valid with no variable scheme attached. ON UPDATE
        ' CASCADE carries a renumbered subventionvar_id into every subsidy. ON DELETE RESTRICT
        ' rejects deleting a variable subsidy while any elretra_subvention row still points at it.
        SQL &= "ALTER TABLE elretra_subvention ADD CONSTRAINT fk_elretra_subvention_subventionvar "
        SQL &= "  FOREIGN KEY (subventionvar_id) REFERENCES elretra_subventionvar (subventionvar_id) "
        SQL &= "  ON UPDATE CASCADE ON DELETE RESTRICT;" & vbCrLf
        ' PostgreSQL does not index the referencing side of a foreign key by itself. This
        ' index serves the lookups made when elretra_subventionvar rows change.
        SQL &= "CREATE INDEX elretra_subvention_fk2 ON elretra_subvention USING btree (subventionvar_id);" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subvention.subventionvar_id IS 'Identifiant de la potentielle subvention variable dont dependant cette subvention';"

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table ELRETRA_SubventionVarTranche
        SQL = "CREATE TABLE elretra_subventionvartranche" & vbCrLf
        SQL &= "(" & vbCrLf
        SQL &= "   subventionvartranche_id numeric NOT NULL, " & vbCrLf
        SQL &= "   subventionvartranche_lib varchar(50) NOT NULL, " & vbCrLf
        SQL &= "   subventionvar_id numeric NOT NULL, " & vbCrLf
        ' Defaults to true, so any insert that leaves this column out gets a tranche flagged as
        ' based on days. The NOT NULL also stops a caller from storing a null there explicitly.
        SQL &= "   subventionvartranche_base_sur_jour bool NOT NULL DEFAULT true, " & vbCrLf
        SQL &= "   periode_id numeric NOT NULL, " & vbCrLf
        SQL &= "   bareme_id numeric, " & vbCrLf
        ' Only the base amount is mandatory. The four RP amounts are nullable, so a tranche can
        ' leave any of them unset.
        SQL &= "   subventionvartranche_mnt int4 NOT NULL, " & vbCrLf
        SQL &= "   subventionvartranche_mnt_rp20 int4, " & vbCrLf
        SQL &= "   subventionvartranche_mnt_rp30 int4, " & vbCrLf
        SQL &= "   subventionvartranche_mnt_rp40 int4, " & vbCrLf
        SQL &= "   subventionvartranche_mnt_rp100 int4, " & vbCrLf
        SQL &= "   CONSTRAINT pk_elretra_subventionvartranche PRIMARY KEY (subventionvartranche_id), " & vbCrLf
        ' Deletes cascade in a chain. Deleting a variable subsidy removes its tranches, and
        ' removing a tranche removes its rows in elretra_subventionvartranche_regime. For example,
        ' a subsidy with 3 tranches, each linked to 2 regimes, takes 3 + 6 rows with it. The
        ' RESTRICT key from elretra_subvention is checked first, and one referencing subsidy
        ' blocks the whole delete.
        SQL &= "   CONSTRAINT fk_subventionvartranche_subventionvar FOREIGN KEY (subventionvar_id) REFERENCES elretra_subventionvar (subventionvar_id)  " & _
               "  ON UPDATE CASCADE ON DELETE CASCADE, " & vbCrLf
        ' ON DELETE RESTRICT here means a period in tsc_periode cannot be deleted while a tranche
        ' still refers to it. deletetablesdistantes truncates both tables in the same TRUNCATE
        ' command, and that is the only way PostgreSQL lets the referenced table be emptied.
        SQL &= "   CONSTRAINT fk_subventionvartranche_periode FOREIGN KEY (periode_id) REFERENCES tsc_periode (periode_id)  " & _
               "  ON UPDATE CASCADE ON DELETE RESTRICT, " & vbCrLf
        ' bareme_id is the only nullable key in the tranche, so a tranche may exist without a
        ' scale. When it does name one, that scale cannot be deleted from tsc_bareme while the
        ' tranche remains.
        SQL &= "   CONSTRAINT fk_subventionvartranche_bareme FOREIGN KEY (bareme_id) REFERENCES tsc_bareme (bareme_id)  " & _
               "  ON UPDATE CASCADE ON DELETE RESTRICT" & vbCrLf
        SQL &= ") WITH OIDS;" & vbCrLf
        SQL &= "ALTER TABLE elretra_subventionvartranche OWNER TO postgres;" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvartranche_id IS 'Identifiant de cette tranche';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvartranche_lib IS 'Libelle de cette tranche';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvar_id IS 'Identifiant de la subvention variable dont depend cette tranche';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvartranche_base_sur_jour IS 'Indique si le montant doit etre multiplie par le nombre de jours de forfait - ro';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.periode_id IS 'Periode a laquelle se rattache cette tranche';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.bareme_id IS 'Bareme sur lequel cette tranche peut etre base car pas obligatoire';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvartranche_mnt IS 'Montant de la subvention pour cette tranche';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvartranche_mnt_rp20 IS 'Montant si RP 20';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvartranche_mnt_rp30 IS 'Montant si RP 30';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvartranche_mnt_rp40 IS 'Montant si RP 40';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche.subventionvartranche_mnt_rp100 IS 'Montant si RP 100';" & vbCrLf

        ' Each of the three key columns gets its own btree index, named after the table with _fk,
        ' _fk2 and _fk3 suffixes. Index names share one namespace per schema, so they must not
        ' clash with those of other tables.
        SQL &= "CREATE INDEX elretra_subventionvartranche_fk ON elretra_subventionvartranche " & _
               "USING btree (subventionvar_id);" & vbCrLf
        SQL &= "CREATE INDEX elretra_subventionvartranche_fk2 ON elretra_subventionvartranche " & _
               "USING btree (periode_id);" & vbCrLf
        SQL &= "CREATE INDEX elretra_subventionvartranche_fk3 ON elretra_subventionvartranche " & _
               "USING btree (bareme_id);"

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table ELRETRA_SubventionVarTranche_Regime
        SQL = "CREATE TABLE elretra_subventionvartranche_regime" & vbCrLf
        SQL &= "(" & vbCrLf
        SQL &= "   subventionvartranche_id numeric NOT NULL, " & vbCrLf
        SQL &= "   regime_id numeric NOT NULL, " & vbCrLf
        ' The composite key lets a regime appear at most once per tranche. For example, inserting
        ' (tranche 5, regime 2) twice fails on the second insert, while (5, 2) and (5, 3) can
        ' coexist.
        SQL &= "   CONSTRAINT pk_elretra_subventionvartranche_regime PRIMARY KEY (subventionvartranche_id, regime_id), " & vbCrLf
        SQL &= "   CONSTRAINT fk_elretra_svtr_elretra_svt FOREIGN KEY (subventionvartranche_id) REFERENCES elretra_subventionvartranche (subventionvartranche_id)  " & _
               "  ON UPDATE CASCADE ON DELETE CASCADE, " & vbCrLf
        ' Removing a tranche cascades to its regime links, but ON DELETE RESTRICT keeps a regime
        ' in tsf_regime from being deleted while any tranche still lists it.
        SQL &= "   CONSTRAINT fk_elretra_svtr_tsf_regime FOREIGN KEY (regime_id) REFERENCES tsf_regime (regime_id)  " & _
               "  ON UPDATE CASCADE ON DELETE RESTRICT" & vbCrLf
        SQL &= ") WITH OIDS;" & vbCrLf
        SQL &= "ALTER TABLE elretra_subventionvartranche_regime OWNER TO postgres;" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche_regime.subventionvartranche_id IS 'Identifiant de la tranche';" & vbCrLf
        SQL &= "COMMENT ON COLUMN elretra_subventionvartranche_regime.regime_id IS 'Identifiant de la qualite';" & vbCrLf
        ' The primary key index leads with subventionvartranche_id. The separate regime_id index
        ' is what serves searches by regime alone, and it also serves the RESTRICT check when a
        ' tsf_regime row is deleted.
        SQL &= "CREATE INDEX elretra_subventionvartranche_regime_elretra_svt ON elretra_subventionvartranche_regime " & _
               "USING btree (subventionvartranche_id);" & vbCrLf
        SQL &= "CREATE INDEX elretra_subventionvartranche_regime_tsf_regime ON elretra_subventionvartranche_regime " & _
               "USING btree (regime_id);"

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Renomme le modèle du reçu de la subvention
        Try
            ' The move runs only when the old file exists. File.Move throws if the target name
            ' already exists or the file is locked, and the empty Catch swallows that exception,
            ' so the upgrade continues with both files in place. For example, a rerun after a
            ' successful rename finds no source file and does nothing.
            If File.Exists(EditionDir & "\5007.rtf") = True _
            Then System.IO.File.Move(EditionDir & "\5007.rtf", EditionDir & "\5031.rtf")
        Catch
        End Try

        ' Ajout de param
        SQL = "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) " & _
              "    VALUES ('UseMessagerieInterne', 'False'); " & vbCrLf

        ' A single parameter row is sent through ExecuteInsert rather than ExecuteCommand. Only
        ' its Boolean result is used, in the same way as the other calls.
        If BDD.ExecuteInsert(SQL, False) = False Then Return False

        ' Six parameter rows go in one batch, all of them starting out disabled or blank. If any
        ' insert in the batch fails, ExecuteInsert returns False and the method stops before the
        ' import functions are replaced.
        SQL = "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) " & _
              "    VALUES ('ProxyUse', 'False'); " & vbCrLf
        SQL &= "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) " & _
               "    VALUES ('ProxyAddress', ''); " & vbCrLf
        SQL &= "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) " & _
               "    VALUES ('ProxyPort', ''); " & vbCrLf
        SQL &= "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) " & _
               "    VALUES ('ProxyUser', ''); " & vbCrLf
        ' Of the proxy values, only the password is passed through CrypteDecrypte.EncryptedData
        ' before it goes into the SQL text. The other five are written as literals.
        SQL &= "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) " & _
               "    VALUES ('ProxyPwd', '" & CrypteDecrypte.EncryptedData("") & "'); " & vbCrLf
        SQL &= "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) " & _
               "    VALUES ('ProxyDomain', ''); " & vbCrLf

        If BDD.ExecuteInsert(SQL, False) = False Then Return False

        ' Mise à jour de la fonction 
        SQL = " CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" & vbCrLf
        SQL &= " RETURNS void AS" & vbCrLf
        SQL &= "$BODY$DECLARE" & vbCrLf
        ' ALIAS FOR gives readable names to the positional parameters, so Connect is the dblink
        ' connection string and DateJour, DateDebut, DateFin, AppliUsed, CptAffectUsed and
        ' AvecAide feed the filters below.
        SQL &= " Connect ALIAS FOR $1;" & vbCrLf
        SQL &= " DateJour ALIAS FOR $2;" & vbCrLf
        SQL &= " DateDebut ALIAS FOR $3;" & vbCrLf
        SQL &= " DateFin ALIAS FOR $4;" & vbCrLf
        SQL &= " AppliUsed ALIAS FOR $5;" & vbCrLf
        SQL &= " CptAffectUsed ALIAS FOR $6;" & vbCrLf
        SQL &= " AvecAide ALIAS FOR $7;" & vbCrLf
        SQL &= "BEGIN" & vbCrLf
        SQL &= " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
        ' Every copy follows the same pattern. dblink runs the quoted query on the remote side,
        ' the AS Table1 list declares the count and types of the returned columns, and SELECT *
        ' then inserts them by position into the local table. So the list must match the remote
        ' result column for column, and the local table must have the same column order. If they
        ' differ, dblink raises an error or the values land in the wrong columns.
        SQL &= " INSERT INTO RTD_Config" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        ' Configuration tables such as RTD_Config, RTD_RetardMotif and RTD_Grille are copied
        ' whole, with no WHERE clause, so every remote row arrives on each import.
        SQL &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " config_id numeric," & vbCrLf
        SQL &= " config_message_prof varchar(100)," & vbCrLf
        SQL &= " config_message_tut varchar(100)," & vbCrLf
        SQL &= " config_message_sms varchar(120)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO RTD_RetardMotif" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM RTD_RetardMotif')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " retardmotif_id numeric," & vbCrLf
        SQL &= " retardmotif_code varchar(20)," & vbCrLf
        SQL &= " retardmotif_lib varchar(50)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO RTD_Grille" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " grille_id numeric," & vbCrLf
        SQL &= " grille_lun char(168)," & vbCrLf
        SQL &= " grille_mar char(168)," & vbCrLf
        SQL &= " grille_mer char(168)," & vbCrLf
        SQL &= " grille_jeu char(168)," & vbCrLf
        SQL &= " grille_ven char(168)," & vbCrLf
        SQL &= " grille_sam char(168)," & vbCrLf
        SQL &= " grille_dim char(168)," & vbCrLf
        SQL &= " grille_lib varchar(20)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_JetDistrib" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " jetdistrib_id numeric," & vbCrLf
        SQL &= " jetdistrib_lib varchar(20)," & vbCrLf
        SQL &= " etab_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Jet" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        ' The line breaks added with vbCrLf fall inside the quoted remote query, so they become
        ' part of the SQL text sent to the remote server, where they act as whitespace.
        SQL &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        SQL &= " FROM TSF_Jet" & vbCrLf
        ' Only disposable cards with neither a burn nor a purge timestamp are copied. A card with
        ' either one set stays on the remote side.
        SQL &= " WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
        SQL &= " AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " jet_id numeric," & vbCrLf
        SQL &= " jetdistrib_id numeric," & vbCrLf
        SQL &= " jet_cj int8," & vbCrLf
        SQL &= " tarif_id numeric," & vbCrLf
        SQL &= " jet_active timestamp," & vbCrLf
        SQL &= " jet_brule timestamp," & vbCrLf
        SQL &= " jet_purge timestamp," & vbCrLf
        SQL &= " jet_utilisateur varchar(80)," & vbCrLf
        SQL &= " jet_memo varchar(250)," & vbCrLf
        SQL &= " tarif_mnt int4" & vbCrLf
        SQL &= " );" & vbCrLf

        SQL &= " INSERT INTO TSF_Division" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
        SQL &= " FROM TSF_Division" & vbCrLf
        ' Divisions flagged as outgoing are left behind. Division_Sortante = False also excludes
        ' rows where the flag is null, because a comparison with null is never true.
        SQL &= " WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " division_id numeric," & vbCrLf
        SQL &= " etab_id numeric," & vbCrLf
        SQL &= " niveau_id numeric," & vbCrLf
        SQL &= " grille_id numeric," & vbCrLf
        SQL &= " division_divcod varchar(50)," & vbCrLf
        SQL &= " division_lib varchar(20)," & vbCrLf
        SQL &= " division_sortante bool" & vbCrLf
        SQL &= " );" & vbCrLf

        SQL &= " INSERT INTO TSF_HoteInfos" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
        SQL &= " FROM TSF_HoteInfos" & vbCrLf
        ' The remote query is built at run time. The quote before || closes the literal,
        ' get_importwhere returns a text fragment that is spliced in, and the quote after ||
        ' reopens the literal. For example, if the function returns X, the remote side receives
        ' "SELECT TSF_HoteInfos.* FROM TSF_HoteInfos WHERE X ". Every filtered table below uses
        ' the same splice with its own table name.
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hoteinfos_id numeric," & vbCrLf
        SQL &= " hoteinfos_tel_dom varchar(20)," & vbCrLf
        SQL &= " hoteinfos_tel_bur varchar(20)," & vbCrLf
        SQL &= " hoteinfos_erenom varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erepre varchar(30)," & vbCrLf
        SQL &= " hoteinfos_ereadr1 varchar(30)," & vbCrLf
        SQL &= " hoteinfos_ereadr2 varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erelcom varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erecld char(6)," & vbCrLf
        SQL &= " hoteinfos_elenoet char(5)," & vbCrLf
        SQL &= " hoteinfos_ereno char(5)," & vbCrLf
        SQL &= " hoteinfos_mail1 varchar(50)," & vbCrLf
        SQL &= " hoteinfos_mail2 varchar(50)," & vbCrLf
        SQL &= " hoteinfos_web varchar(50)," & vbCrLf
        SQL &= " hoteinfos_identifiant varchar(15)," & vbCrLf
        SQL &= " hoteinfos_annexe varchar(20)," & vbCrLf
        SQL &= " hoteinfos_gsm varchar(14)," & vbCrLf
        SQL &= " hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
        SQL &= " hoteinfos_corres_debut date," & vbCrLf
        SQL &= " hoteinfos_corres_fin date," & vbCrLf
        SQL &= " hoteinfos_redoublant bool," & vbCrLf
        SQL &= " hoteinfos_tag1 varchar(50)," & vbCrLf
        SQL &= " hoteinfos_tag2 varchar(50)," & vbCrLf
        SQL &= " hoteinfos_lastmodif date," & vbCrLf
        SQL &= " hoteinfos_bookmark1 bool," & vbCrLf
        SQL &= " hoteinfos_bookmark2 bool," & vbCrLf
        SQL &= " hoteinfos_bookmark3 bool," & vbCrLf
        SQL &= " hoteinfos_creation date," & vbCrLf
        SQL &= " hoteinfos_immatriculation varchar(25)," & vbCrLf
        SQL &= " hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
        SQL &= " hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
        SQL &= " hoteinfos_erenom_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erepre_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_erecld_bis char(6)," & vbCrLf
        SQL &= " hoteinfos_erelcom_bis varchar(30)," & vbCrLf
        SQL &= " hoteinfos_mail2_bis varchar(50)," & vbCrLf
        SQL &= " hoteinfos_gsm_tuteur_bis varchar(15)," & vbCrLf
        SQL &= " hoteinfos_ine char(11)," & vbCrLf
        SQL &= " hoteinfos_numelv numeric," & vbCrLf
        SQL &= " hoteinfos_loginservice varchar(20)," & _
               " hoteinfos_pwdservice varchar(20)," & vbCrLf
        SQL &= " hoteinfos_autoriseservice bool," & vbCrLf
        SQL &= " hoteinfos_bloquelogin bool," & vbCrLf
        ' The list ends with hoteinfos_revenu_fiscal, hoteinfos_nb_enfants_charge and
        ' hoteinfos_dateenvoiservice. Because SELECT * inserts by position, the local
        ' TSF_HoteInfos must have these as its last three columns, in this order.
        SQL &= " hoteinfos_revenu_fiscal integer, " & vbCrLf
        SQL &= " hoteinfos_nb_enfants_charge smallint," & vbCrLf
        SQL &= " hoteinfos_dateenvoiservice timestamp without time zone" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Hote" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
        SQL &= " FROM TSF_Hote" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " regime_id numeric," & vbCrLf
        SQL &= " division_id numeric," & vbCrLf
        SQL &= " etab_id numeric," & vbCrLf
        SQL &= " hoteinfos_id numeric," & vbCrLf
        SQL &= " hote_elecom int2," & vbCrLf
        SQL &= " hote_elenom varchar(25)," & vbCrLf
        SQL &= " hote_elepre varchar(25)," & vbCrLf
        SQL &= " hote_carte int4," & vbCrLf
        SQL &= " hote_carte2 varchar(20)," & vbCrLf
        SQL &= " hote_mode int2," & vbCrLf
        SQL &= " hote_carte_pass bool," & vbCrLf
        SQL &= " hote_elesexe char(1)," & vbCrLf
        SQL &= " hote_photo varchar(255)," & vbCrLf
        SQL &= " hote_cas_particulier bool," & vbCrLf
        SQL &= " hote_naissance date," & vbCrLf
        SQL &= " hote_fiche_bloque bool," & vbCrLf
        SQL &= " hote_supprime bool," & vbCrLf
        SQL &= " hote_cache bool," & vbCrLf
        SQL &= " hote_carte_codee int4," & vbCrLf
        SQL &= " hote_date_sortie date," & vbCrLf
        SQL &= " hote_carte_expiration date," & vbCrLf
        SQL &= " hote_pwd varchar(10)," & vbCrLf
        SQL &= " hote_carte3 varchar(20)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_HoteMemo" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
        SQL &= " FROM TSF_HoteMemo" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hotememo_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " hotememo_memo1 text," & vbCrLf
        SQL &= " hotememo_memo2 text, " & vbCrLf
        SQL &= " hotememo_memo3 text " & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Message" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
        SQL &= " FROM TSF_Message" & vbCrLf
        ' Inside the function's literal, three quotes before || and three after yield one single
        ' quote on each side of the date in the remote text. For example, with DateJour = D the
        ' remote filter reads Message_Aff_Fin >= 'D'. Messages whose display ends on or after D,
        ' or which have no end, pass to the get_importwhere condition.
        SQL &= " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
        SQL &= " OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
        SQL &= " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " message_id numeric," & vbCrLf
        SQL &= " message_lib varchar(255)," & vbCrLf
        SQL &= " message_aff_debut date," & vbCrLf
        SQL &= " message_aff_fin date," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " message_date_lecture timestamp," & vbCrLf
        SQL &= " message_acquitte boolean" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_PlanningPresence" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
        SQL &= " FROM TSF_PlanningPresence" & vbCrLf
        ' The planning window is inclusive at both ends. With DateDebut = A and DateFin = B, a
        ' presence dated exactly A or exactly B is copied, and anything outside the range is not.
        SQL &= " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
        SQL &= " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
        SQL &= " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " planningpresence_id numeric," & vbCrLf
        SQL &= " planningpresence_date date," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Groupe" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " groupe_lib varchar(20)," & vbCrLf
        SQL &= " groupe_note varchar(50)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_GroupeHote" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
        SQL &= " FROM TSF_GroupeHote" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_HoteProfil" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
        SQL &= " FROM TSF_HoteProfil" & vbCrLf
        ' The INNER JOIN drops profiles whose hote_id has no row in the remote TSF_Hote. Selecting
        ' TSF_HoteProfil.* keeps the result to profile columns only, so the Table1 list still
        ' matches.
        SQL &= " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hoteprofil_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " hoteprofil_pass_max_passages int2," & vbCrLf
        SQL &= " hoteprofil_pass_self_valid date," & vbCrLf
        SQL &= " hoteprofil_pass_self_repas int2," & vbCrLf
        SQL &= " hoteprofil_pass_acces_valid date," & vbCrLf
        SQL &= " hoteprofil_reserve int2," & vbCrLf
        SQL &= " hoteprofil_self int2," & vbCrLf
        SQL &= " hoteprofil_general int2," & vbCrLf
        SQL &= " hoteprofil_acces int2," & vbCrLf
        SQL &= " hoteprofil_cafeteria int2," & vbCrLf
        SQL &= " hoteprofil_forfait_module int2," & vbCrLf
        SQL &= " config_id numeric," & vbCrLf
        SQL &= " hoteprofil_photocopie int2," & vbCrLf
        SQL &= " hoteprofil_photocopie_mntnegatif integer," & vbCrLf
        SQL &= " hoteprofil_photocopie_debut date," & vbCrLf
        SQL &= " hoteprofil_photocopie_fin date" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Opposition" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
        SQL &= " FROM TSF_Opposition" & vbCrLf
        ' Oppositions still running on DateJour, or with no end date, are kept if the
        ' get_importwhere fragment also accepts them. Ones that ended before DateJour are never
        ' copied.
        SQL &= " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
        SQL &= " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " opposition_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " appli_id numeric," & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " opposition_debut date," & vbCrLf
        SQL &= " opposition_raison varchar(50)," & vbCrLf
        SQL &= " opposition_usage int2," & vbCrLf
        SQL &= " opposition_borne int2," & vbCrLf
        SQL &= " opposition_fin date," & vbCrLf
        SQL &= " opposition_generer_par int2" & vbCrLf
        SQL &= " );" & vbCrLf

        SQL &= " INSERT INTO RTD_Retard" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT RTD_Retard.*" & vbCrLf
        SQL &= " FROM RTD_Retard" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'RTD_Retard', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1( " & vbCrLf
        SQL &= "  retard_id numeric, " & vbCrLf
        SQL &= "  hote_id numeric, " & vbCrLf
        SQL &= "  retard_manuel bool, " & vbCrLf
        SQL &= "  retard_sms bool, " & vbCrLf
        SQL &= "  retard_date_heure timestamp, " & vbCrLf
        SQL &= "  retard_acquitte timestamp, " & vbCrLf
        SQL &= "  retard_lettre timestamp, " & vbCrLf
        SQL &= "  retard_local bool, " & vbCrLf
        SQL &= "  retard_num_serie numeric, " & vbCrLf
        SQL &= "  retardmotif_code varchar(20)," & vbCrLf
        SQL &= "  retardmotif_lib varchar(50)" & vbCrLf
        SQL &= "); " & vbCrLf

        SQL &= " INSERT INTO TSF_Quota" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
        SQL &= " FROM TSF_Quota" & vbCrLf
        ' The LEFT JOIN keeps quotas that have no card. For those rows every TSF_Jet column is
        ' null, so they can only pass through the get_importwhere branch below.
        SQL &= " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        SQL &= " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
        ' A quota that has not ended passes if it is tied to a card that is neither burned nor
        ' purged, or if the get_importwhere fragment accepts it. For example, a quota on a burned
        ' card fails the first branch and is copied only when the fragment matches it.
        SQL &= " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        SQL &= " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & vbCrLf
        SQL &= " ) ')" & vbCrLf

        SQL &= " AS Table1(" & vbCrLf
        SQL &= " quota_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " appli_id numeric," & vbCrLf
        SQL &= " groupe_id numeric," & vbCrLf
        SQL &= " quota_qte int4," & vbCrLf
        SQL &= " quota_mnt int4," & vbCrLf
        SQL &= " quota_borne int2," & vbCrLf
        SQL &= " quota_usage int2," & vbCrLf
        SQL &= " quota_debut date," & vbCrLf
        SQL &= " quota_fin date," & vbCrLf
        SQL &= " jet_id numeric," & vbCrLf
        SQL &= " quota_frequence int2" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Automatic" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
        SQL &= " FROM TSF_Automatic" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " automatic_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " automatic_debut date," & vbCrLf
        SQL &= " automatic_raison varchar(50)," & vbCrLf
        SQL &= " automatic_action int2," & vbCrLf
        SQL &= " automatic_borne int2" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
        SQL &= " FROM TSF_HotePrioritaireOccas" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " hoteprioritaireoccas_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " hoteprioritaireoccas_usage int2," & vbCrLf
        SQL &= " hoteprioritaireoccas_date date" & vbCrLf
        SQL &= " );" & vbCrLf

        SQL &= " INSERT INTO TSC_HoteCompte" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        ' The outer query returns exactly the five columns listed in Table1, in order. The balance
        ' is a sum cast to int8, the date is the import day, and Periode_Id is null, so each host
        ' and account gets one fresh balance row dated DateJour.
        SQL &= " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & vbCrLf
        SQL &= " FROM ( " & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & vbCrLf
        SQL &= " FROM TSC_HoteCompte " & vbCrLf
        SQL &= " WHERE TSC_HoteCompte.Periode_Id Is Null  " & vbCrLf
        ' The correlated subquery keeps, for each host and account, only the snapshot rows with
        ' the latest date among those without a period. A pair with no such snapshot contributes
        ' nothing from this branch.
        SQL &= " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & vbCrLf
        SQL &= " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " UNION " & vbCrLf
        SQL &= " " & vbCrLf
        ' COALESCE turns a missing credit or debit into 0 before subtracting. For example, a
        ' credit of 200 with a null debit and a debit of 50 with a null credit add up to 150 for
        ' that host and account.
        SQL &= " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & vbCrLf
        SQL &= " FROM TSC_Journal " & vbCrLf
        SQL &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & vbCrLf
        ' Journal entries already tied to a BFM, or linked to a claim through TSC_JournalCreance,
        ' are excluded, and so are entries with no host. The LEFT JOIN makes JournalCreance_Id
        ' null exactly when no link row exists.
        SQL &= " WHERE Bfm_Id IS Null " & vbCrLf
        SQL &= " AND JournalCreance_Id IS Null " & vbCrLf
        SQL &= " AND Hote_Id IS NOT Null " & vbCrLf
        ' The cutoff is the last second of DateJour. In the remote text, ('D'::date || '
        ' 23:59:59')::timestamp becomes the timestamp at the end of day D, so movements logged at
        ' any time on D are counted.
        SQL &= " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & vbCrLf
        ' Unlike every other call, this one passes a sixth argument, False, to get_importwhere, so
        ' the function must exist in a form that accepts six parameters.
        SQL &= " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & vbCrLf
        SQL &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & vbCrLf
        SQL &= " " & vbCrLf
        ' The ORDER BY only orders the inner union. The outer GROUP BY does not keep that order,
        ' and the INSERT does not depend on it.
        SQL &= " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " ) AS HoteCompteEpure " & vbCrLf
        SQL &= " " & vbCrLf
        ' The snapshot branch always carries a date and the journal branch a null date, so UNION
        ' cannot merge one with the other. Summing per host and account adds the latest snapshot
        ' to the later movements. For example, a snapshot of 500 plus movements of 150 gives a
        ' stored balance of 650.
        SQL &= " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & vbCrLf
        SQL &= " " & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " compte_id numeric," & vbCrLf
        SQL &= " hote_id numeric," & vbCrLf
        SQL &= " hotecompte_solde int8," & vbCrLf
        SQL &= " hotecompte_date date," & vbCrLf
        SQL &= " periode_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf

        SQL &= " INSERT INTO TSC_HoteTarif" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
        SQL &= " FROM TSC_HoteTarif" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " tarif_id numeric," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSC_HoteMajoration" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
        SQL &= " FROM TSC_HoteMajoration" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " majoration_id numeric," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_CarteRemplace" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
        SQL &= " FROM TSF_CarteRemplace" & vbCrLf
        SQL &= " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " carteremplace_id numeric, " & vbCrLf
        SQL &= " hote_id numeric, " & vbCrLf
        SQL &= " carteremplace_carte int4, " & vbCrLf
        SQL &= " carteremplace_datedistrib timestamp, " & vbCrLf
        SQL &= " carteremplace_datedebut date, " & vbCrLf
        SQL &= " carteremplace_datefin date, " & vbCrLf
        SQL &= " carteremplace_emploi int2, " & vbCrLf
        SQL &= " carteremplace_anomalie int4, " & vbCrLf
        SQL &= " carteremplace_remarque varchar(50)," & vbCrLf
        SQL &= " carteremplace_utiliseappli smallint " & vbCrLf
        SQL &= " );" & vbCrLf
        ' The function returns void, so callers get nothing back. An error in any INSERT aborts
        ' the whole call and discards the rows that earlier inserts in the same call had copied.
        SQL &= " RETURN;" & vbCrLf
        SQL &= " END;$BODY$" & vbCrLf
        SQL &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' ALTER FUNCTION must repeat the exact seven-type signature to find this overload.
        SQL &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Mise à jour de la fonction 
        SQL = " CREATE OR REPLACE FUNCTION importtables2(character varying)"
        ' The header string has no line break before RETURNS, but the closing parenthesis already
        ' separates the tokens, so the statement still parses. importtables2 takes only the
        ' connection string and applies no filter, so each establishment and accounting table it
        ' copies arrives whole.
        SQL &= "RETURNS void AS" & vbCrLf
        SQL &= "$BODY$DECLARE" & vbCrLf
        SQL &= "Connect ALIAS FOR $1;" & vbCrLf
        SQL &= "BEGIN" & vbCrLf
        SQL &= "-- Récupération des données de configuration établissement + comptabilité" & vbCrLf
        ' As in importtables3, the Table1 list must follow the local TSF_EtabInfos column order
        ' exactly, from etabinfos_id through etabinfos_synchrook.
        SQL &= "INSERT INTO TSF_EtabInfos" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "etabinfos_id numeric," & vbCrLf
        SQL &= "etabinfos_adr1 varchar(40)," & vbCrLf
        SQL &= "etabinfos_adr2 varchar(40)," & vbCrLf
        SQL &= "etabinfos_cp char(6)," & vbCrLf
        SQL &= "etabinfos_ville varchar(30)," & vbCrLf
        SQL &= "etabinfos_tel varchar(20)," & vbCrLf
        SQL &= "etabinfos_fax varchar(20)," & vbCrLf
        SQL &= "etabinfos_num_etab char(8)," & vbCrLf
        SQL &= "etabinfos_academie varchar(50)," & vbCrLf
        SQL &= "etabinfos_departement varchar(50)," & vbCrLf
        SQL &= "etabinfos_zone char(1)," & vbCrLf
        SQL &= "etabinfos_mail varchar(50)," & vbCrLf
        SQL &= "etabinfos_ape varchar(10)," & vbCrLf
        SQL &= "etabinfos_siret varchar(20)," & vbCrLf
        SQL &= "etabinfos_fct_direction varchar(30)," & vbCrLf
        SQL &= "etabinfos_fct_gestion varchar(30)," & vbCrLf
        SQL &= "etabinfos_fct_autre varchar(30)," & vbCrLf
        SQL &= "etabinfos_nom_direction varchar(20)," & vbCrLf
        SQL &= "etabinfos_nom_gestion varchar(20)," & vbCrLf
        SQL &= "etabinfos_nom_autre varchar(20)," & vbCrLf
        SQL &= "etabinfos_code_pays varchar(10)," & vbCrLf
        SQL &= "etabinfos_note varchar(50)," & vbCrLf
        SQL &= "etabinfos_code_2p5 char(4)," & vbCrLf
        SQL &= "etabinfos_couleur int4," & vbCrLf
        SQL &= "etabinfos_web varchar(150)," & vbCrLf
        SQL &= "etabinfos_loginservice varchar(4)," & vbCrLf
        SQL &= "etabinfos_pwdservice varchar(10)," & vbCrLf
        SQL &= "etabinfos_loginpaiement varchar(40)," & vbCrLf
        SQL &= "etabinfos_pwdpaiement varchar(40)," & vbCrLf
        SQL &= "etabinfos_contratvad varchar(50)," & vbCrLf
        SQL &= "etabinfos_lastsynchro timestamp," & vbCrLf
        SQL &= "etabinfos_synchrook bool" & vbCrLf
        SQL &= ");" & vbCrLf

        SQL &= "INSERT INTO TSF_Etab" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_Etab')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "etab_id numeric," & vbCrLf
        SQL &= "etabinfos_id numeric," & vbCrLf
        SQL &= "etab_nom varchar(40)" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSF_EtabConfig" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "etabconfig_id numeric," & vbCrLf
        SQL &= "etab_id numeric," & vbCrLf
        SQL &= "etabconfig_look_vacances bool," & vbCrLf
        SQL &= "etabconfig_codage char(1)," & vbCrLf
        SQL &= "etabconfig_save_tentative bool," & vbCrLf
        SQL &= "etabconfig_nb_jours_archive int2," & vbCrLf
        SQL &= "etabconfig_codage_multi bool," & vbCrLf
        SQL &= "etabconfig_carte2_use bool," & vbCrLf
        SQL &= "etabconfig_j_ouvres int2," & vbCrLf
        SQL &= "etabconfig_save_anomalie bool" & vbCrLf
        SQL &= ");" & vbCrLf
        ' The TSC_EtabCompta list ends with the two visa text columns. A column added to the local
        ' table must also be added here, or the positional SELECT * no longer lines up.
        SQL &= "INSERT INTO TSC_EtabCompta" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_EtabCompta')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "etabcompta_id numeric," & vbCrLf
        SQL &= "etab_id numeric," & vbCrLf
        SQL &= "etabcompta_num_be int4," & vbCrLf
        SQL &= "etabcompta_visa_be text," & vbCrLf
        SQL &= "etabcompta_num_fqe int4," & vbCrLf
        SQL &= "etabcompta_visa_fqe text," & vbCrLf
        SQL &= "etabcompta_num_fact int4," & vbCrLf
        SQL &= "etabcompta_visa_fact text," & vbCrLf
        SQL &= "etabcompta_num_bfm int4," & vbCrLf
        SQL &= "etabcompta_visa_bfm text," & vbCrLf
        SQL &= "etabcompta_delai_exig int2," & vbCrLf
        SQL &= "etabcompta_cpt_cpy bool," & vbCrLf
        SQL &= "etabcompta_taux_particip int2," & vbCrLf
        SQL &= "etabcompta_max_versement int4," & vbCrLf
        SQL &= "etabcompta_rmp_due bool," & vbCrLf
        SQL &= "etabcompta_remb_seuil_bas int4," & vbCrLf
        SQL &= "etabcompta_remb_seuil_haut int4," & vbCrLf
        SQL &= "etabcompta_visa_remb_disktg text," & vbCrLf
        SQL &= "etabcompta_visa_prelev_disktg text" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO ZZZ_CodageCarte" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "codagecarte_id numeric," & vbCrLf
        SQL &= "codagecarte_codage char(1)," & vbCrLf
        SQL &= "codagecarte_debut int4," & vbCrLf
        SQL &= "codagecarte_fin int4," & vbCrLf
        SQL &= "etab_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO RSV_Config" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM RSV_Config')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "config_id numeric," & vbCrLf
        SQL &= "etab_id numeric," & vbCrLf
        SQL &= "config_active int2," & vbCrLf
        SQL &= "config_conf_elv int2," & vbCrLf
        SQL &= "config_conf_com int2," & vbCrLf
        SQL &= "config_conf_stg int2," & vbCrLf
        SQL &= "config_save_tentative bool" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSF_ExploitSelf" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "exploitself_id numeric," & vbCrLf
        SQL &= "etab_id numeric," & vbCrLf
        SQL &= "exploitself_autorisations int8," & vbCrLf
        SQL &= "exploitself_nbmulti_elv_arg int2," & vbCrLf
        SQL &= "exploitself_nbmulti_com_arg int2," & vbCrLf
        SQL &= "exploitself_nbmulti_elv_for int2," & vbCrLf
        SQL &= "exploitself_nbmulti_com_for int2," & vbCrLf
        SQL &= "exploitself_seuil_averto int2," & vbCrLf
        SQL &= "exploitself_nbmulti_stg_arg int2," & vbCrLf
        SQL &= "exploitself_nbmulti_stg_for int2," & vbCrLf
        SQL &= "exploitself_save_tentative bool," & vbCrLf
        SQL &= "exploitself_nbrepasneg_elv int2," & vbCrLf
        SQL &= "exploitself_nbrepasneg_com int2," & vbCrLf
        SQL &= "exploitself_nbrepasneg_stg int2" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSF_LimiteCouvert" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSF_LimiteCouvert')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "limitecouvert_id numeric," & vbCrLf
        SQL &= "limitecouvert_lun int4," & vbCrLf
        SQL &= "limitecouvert_mar int4," & vbCrLf
        SQL &= "limitecouvert_mer int4," & vbCrLf
        SQL &= "limitecouvert_jeu int4," & vbCrLf
        SQL &= "limitecouvert_ven int4," & vbCrLf
        SQL &= "limitecouvert_sam int4," & vbCrLf
        SQL &= "limitecouvert_dim int4," & vbCrLf
        SQL &= "limitecouvert_usage int2," & vbCrLf
        SQL &= "appli_id numeric," & vbCrLf
        SQL &= "limitecouvert_borne int2," & vbCrLf
        SQL &= "limitecouvert_lib varchar(50)" & vbCrLf
        SQL &= ");" & vbCrLf
        ' TSC_Compte, TSC_CptAffect, TSC_Tva, TSC_Tarif, TSC_Prix and TSC_Majoration are inserted
        ' in the order written, all inside the single function call.
        SQL &= "INSERT INTO TSC_Compte" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Compte')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "compte_id numeric," & vbCrLf
        SQL &= "compte_cpt_affect varchar(10)," & vbCrLf
        SQL &= "compte_lib varchar(30)," & vbCrLf
        SQL &= "compte_bloque bool," & vbCrLf
        SQL &= "appli_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_CptAffect" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "cptaffect_id numeric," & vbCrLf
        SQL &= "etab_id numeric," & vbCrLf
        SQL &= "compte_id numeric," & vbCrLf
        SQL &= "cptaffect_application int4" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_Tva" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tva')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "tva_id numeric," & vbCrLf
        SQL &= "tva_taux int4" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_Tarif" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "tarif_id numeric," & vbCrLf
        SQL &= "tva_id numeric," & vbCrLf
        SQL &= "appli_id numeric," & vbCrLf
        SQL &= "tarif_num_tarif int2," & vbCrLf
        SQL &= "tarif_lib varchar(20)," & vbCrLf
        SQL &= "tarif_couleur int4," & vbCrLf
        SQL &= "tarif_cj bool" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_Prix" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Prix')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "prix_id numeric," & vbCrLf
        SQL &= "tarif_id numeric," & vbCrLf
        SQL &= "prix_borne int2," & vbCrLf
        SQL &= "prix_montant int4," & vbCrLf
        SQL &= "prix_usage int2" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_Majoration" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "majoration_id numeric," & vbCrLf
        SQL &= "appli_id numeric," & vbCrLf
        SQL &= "majoration_lib varchar(20)," & vbCrLf
        SQL &= "majoration_montant int4," & vbCrLf
        SQL &= "majoration_type int2," & vbCrLf
        SQL &= "majoration_usage int2," & vbCrLf
        SQL &= "majoration_objet numeric," & vbCrLf
        ' majoration_autoforcer_anomalie_self is the last column of the TSC_Majoration copy, so
        ' the local table must end with a boolean in that position.
        SQL &= "majoration_autoforcer_anomalie_self boolean" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "RETURN;" & vbCrLf
        SQL &= "END;$BODY$" & vbCrLf
        SQL &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        SQL &= "ALTER FUNCTION importtables2(character varying) OWNER TO postgres;" & vbCrLf

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Mise à jour de la fonction 
        SQL = "CREATE OR REPLACE FUNCTION importtables1(character varying, character varying)" & vbCrLf
        SQL &= " RETURNS void AS" & vbCrLf
        SQL &= " $BODY$DECLARE" & vbCrLf
        SQL &= " Connect ALIAS FOR $1;" & vbCrLf
        SQL &= " Annee ALIAS FOR $2;" & vbCrLf
        SQL &= " BEGIN " & vbCrLf
        SQL &= " -- Récupération des données de configuration globale" & vbCrLf
        SQL &= " INSERT INTO ZZZ_CarteSpecial" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " cartespecial_carte int4," & vbCrLf
        SQL &= " cartespecial_proprietaire varchar(50)," & vbCrLf
        SQL &= " cartespecial_note varchar(150)," & vbCrLf
        SQL &= " cartespecial_mnt_debit int4," & vbCrLf
        SQL &= " cartespecial_fonction int2," & vbCrLf
        SQL &= " cartespecial_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO ZZZ_Config" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " config_monnaie char(5)," & vbCrLf
        SQL &= " config_nb_semaine int2," & vbCrLf
        SQL &= " config_semaine_actuel int2," & vbCrLf
        SQL &= " config_caution_use bool," & vbCrLf
        SQL &= " config_langues varchar(10)," & vbCrLf
        SQL &= " config_lect_secours varchar(10)," & vbCrLf
        SQL &= " config_pcref_time varchar(50)," & vbCrLf
        SQL &= " config_prioritaire_use bool," & vbCrLf
        SQL &= " config_porte_ouverte int2," & vbCrLf
        SQL &= " config_semaine_changement int2," & vbCrLf
        SQL &= " config_pdj_debut time," & vbCrLf
        SQL &= " config_pdj_fin time," & vbCrLf
        SQL &= " config_pdj_use bool," & vbCrLf
        SQL &= " config_dej_debut time," & vbCrLf
        SQL &= " config_dej_fin time," & vbCrLf
        SQL &= " config_dej_use bool," & vbCrLf
        SQL &= " config_din_debut time," & vbCrLf
        SQL &= " config_din_fin time," & vbCrLf
        SQL &= " config_din_use bool," & vbCrLf
        SQL &= " config_coll_debut time," & vbCrLf
        SQL &= " config_coll_fin time," & vbCrLf
        SQL &= " config_coll_use bool," & vbCrLf
        SQL &= " config_gout_debut time," & vbCrLf
        SQL &= " config_gout_fin time," & vbCrLf
        SQL &= " config_gout_use bool," & vbCrLf
        SQL &= " config_id int2," & vbCrLf
        SQL &= " config_extra_use bool," & vbCrLf
        SQL &= " config_elecom2_lib varchar(15)," & vbCrLf
        SQL &= " config_normesepa_ibanbic bool" & vbCrLf
        SQL &= " );" & vbCrLf
        ' The remote parameter table is copied whole through a two-column list. The columns are
        ' declared as varchar(25) and varchar(50), so the local ZZZ_Parametre must have the name
        ' and value columns in that order.
        SQL &= " INSERT INTO ZZZ_Parametre" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= "  parametre_nom varchar(25)," & vbCrLf
        SQL &= " parametre_valeur varchar(50)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO ZZZ_Passerelle" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " passerelle_id numeric," & vbCrLf
        SQL &= " passerelle_nom char(30)," & vbCrLf
        SQL &= " passerelle_chemin_appli char(100)," & vbCrLf
        SQL &= " passerelle_chemin_echg char(100)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO ZZZ_ServeurId" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " serveurid_nom_table varchar(50)," & vbCrLf
        SQL &= " serveurid_prochain_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO ZZZ_ServeurValeur" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " serveurvaleur_nom_valeur varchar(50)," & vbCrLf
        SQL &= " serveurvaleur_prochaine_valeur numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Appli" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_Appli')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " appli_id numeric," & vbCrLf
        SQL &= " appli_lib varchar(20)," & vbCrLf
        SQL &= " appli_azip char(10)," & vbCrLf
        SQL &= " appli_nb_bornes_used int2" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Niveau" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " niveau_id numeric," & vbCrLf
        SQL &= " niveau_lib varchar(10)," & vbCrLf
        SQL &= " categorie_id char(1)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Regime" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_Regime')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " regime_id numeric," & vbCrLf
        SQL &= " regime_lib varchar(30)," & vbCrLf
        SQL &= " regime_num int4" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_GroupeUser" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " groupeuser_id numeric," & vbCrLf
        SQL &= " groupeuser_lib varchar(50)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_DroitGroupe" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " droitgroupe_id numeric," & vbCrLf
        SQL &= " groupeuser_id numeric," & vbCrLf
        SQL &= " droitgroupe_droit_soft int4," & vbCrLf
        SQL &= " droitgroupe_type_acces int2," & vbCrLf
        SQL &= " droitgroupe_particularite varchar(50)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_User" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_User')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " user_id numeric," & vbCrLf
        SQL &= " user_nom varchar(20)," & vbCrLf
        SQL &= " user_pwd varchar(15)," & vbCrLf
        SQL &= " hote_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_UsersInGroupe" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " groupeuser_id numeric," & vbCrLf
        SQL &= " user_id numeric" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSC_AnneeSco" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " anneesco_id numeric," & vbCrLf
        SQL &= " anneesco_annee_sco char(11)" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSF_Vacances" & vbCrLf
        SQL &= " SELECT * " & vbCrLf
        ' Holidays are limited to one school year by joining TSC_AnneeSco on its id and matching
        ' the label. For example, with Annee = Y the remote filter reads AnneeSco_Annee_Sco = 'Y',
        ' and holidays of other years stay behind.
        SQL &= " FROM dblink(Connect, 'SELECT TSF_Vacances.* " & vbCrLf
        SQL &= " FROM TSF_Vacances" & vbCrLf
        SQL &= " INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id" & vbCrLf
        SQL &= " WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " vacances_id numeric," & vbCrLf
        SQL &= " anneesco_id numeric," & vbCrLf
        SQL &= " vacances_debut date," & vbCrLf
        SQL &= " vacances_lib varchar(30)," & vbCrLf
        SQL &= " vacances_vac_fixe bool," & vbCrLf
        SQL &= " vacances_ferie bool" & vbCrLf
        SQL &= " );" & vbCrLf
        SQL &= " INSERT INTO TSC_AnneeCivile" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSC_AnneeCivile')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " anneecivile_id numeric," & vbCrLf
        SQL &= " anneecivile_lib varchar(50)" & vbCrLf
        SQL &= " );" & vbCrLf

        ' Periods are copied whole. They carry periode_debut and periode_fin as timestamps, while
        ' most other date columns in these lists are plain dates.
        SQL &= " INSERT INTO TSC_Periode" & vbCrLf
        SQL &= " SELECT *" & vbCrLf
        SQL &= " FROM dblink(Connect, 'SELECT * FROM TSC_Periode')" & vbCrLf
        SQL &= " AS Table1(" & vbCrLf
        SQL &= " periode_id numeric," & vbCrLf
        SQL &= " anneesco_id numeric," & vbCrLf
        SQL &= " anneecivile_id numeric," & vbCrLf
        SQL &= " periode_lib varchar(30)," & vbCrLf
        SQL &= " periode_num_trim int2," & vbCrLf
        SQL &= " periode_nbr_jours int2," & vbCrLf
        SQL &= " appli_id numeric," & vbCrLf
        SQL &= " periode_debut timestamp," & vbCrLf
        SQL &= " periode_fin timestamp" & vbCrLf
        SQL &= " );" & vbCrLf

        SQL &= " RETURN;" & vbCrLf
        SQL &= " END;$BODY$" & vbCrLf
        SQL &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        SQL &= " ALTER FUNCTION importtables1(character varying, character varying) OWNER TO postgres;" & vbCrLf

        ' importtables1 is sent through ExecuteUpdate rather than ExecuteCommand. Only the Boolean
        ' result is checked, as at the other steps.
        If BDD.ExecuteUpdate(SQL, False) = False Then Return False

        ' Ajout d'une nouvelle appli
        SQL = "INSERT INTO TSF_Appli "
        ' The new application gets the fixed identifier 28 instead of a generated one. Only
        ' Appli_Id and Appli_Lib are given, so the other TSF_Appli columns take their defaults or
        ' null.
        SQL &= "	(Appli_Id, Appli_Lib) "
        SQL &= "VALUES ("
        SQL &= " 28, "
        SQL &= "	'BackupOnLineBio' "
        SQL &= ")"

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table ZZZ_ConfigOmtLvs
        SQL = " CREATE TABLE zzz_configomtlvs" & vbCrLf
        SQL &= " (" & vbCrLf
        ' Each column carries an inline "--" SQL comment, which runs to the end of its line. The
        ' vbCrLf after each definition is what stops the next column from being commented out.
        ' These inline comments are not stored, which is why the COMMENT ON statements repeat
        ' them.
        SQL &= "   configomtlvs_login varchar(128) NOT NULL, -- Identifiant de connexion au portail OMT-La Vie Scolaire (MOLIERE SUR LE WEB)" & vbCrLf
        SQL &= "   configomtlvs_pwd varchar(128) NOT NULL, -- Mot de passe de connexion" & vbCrLf
        SQL &= "   configomtlvs_url varchar(256) NOT NULL, -- URL de connexion pour l etablissement" & vbCrLf
        SQL &= "   configomtlvs_codeapplication varchar(128) NOT NULL -- Code application" & vbCrLf
        SQL &= " ) " & vbCrLf
        ' Unlike the other tables created here, zzz_configomtlvs uses WITHOUT OIDS and declares no
        ' primary key, so nothing in the schema limits how many rows it holds.
        SQL &= " WITHOUT OIDS;" & vbCrLf
        SQL &= " ALTER TABLE zzz_configomtlvs OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_configomtlvs.configomtlvs_login IS 'Identifiant de connexion au portail OMT-La Vie Scolaire (MOLIERE SUR LE WEB)';" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_configomtlvs.configomtlvs_pwd IS 'Mot de passe de connexion';" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_configomtlvs.configomtlvs_url IS 'URL de connexion pour l etablissement';" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_configomtlvs.configomtlvs_codeapplication IS 'Code application';" & vbCrLf
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Mise à jour de la fonction 
        SQL = "CREATE OR REPLACE FUNCTION deletetablesdistantes() " & vbCrLf
        ' All tables are emptied by one TRUNCATE statement. PostgreSQL refuses to truncate a table
        ' that another table references through a foreign key unless the referencing table is in
        ' the same command, so every new table that points at a listed table must be added to this
        ' list.
        SQL &= " RETURNS void AS " & vbCrLf
        SQL &= " $BODY$BEGIN " & vbCrLf
        SQL &= " TRUNCATE " & vbCrLf
        SQL &= "	ACC_Regroupement, " & vbCrLf
        SQL &= "	ACC_RegroupementLecteur, " & vbCrLf
        SQL &= "	ACC_Lecteur, " & vbCrLf
        SQL &= "	ACC_GroupeLecteur, " & vbCrLf
        SQL &= "	ACC_HoteLecteur, " & vbCrLf
        SQL &= "	ACC_Passage, " & vbCrLf
        SQL &= "	TSF_Preparation, " & vbCrLf
        SQL &= "	TSF_DroitResto, " & vbCrLf
        SQL &= "	TSF_DroitRestoGrille, " & vbCrLf
        SQL &= "	TSF_HoteDroitResto, " & vbCrLf
        SQL &= "	TSF_RegimeDroitResto, " & vbCrLf
        SQL &= "	TSF_Groupe, " & vbCrLf
        SQL &= "	TSF_GroupeHote, " & vbCrLf
        SQL &= "	TSF_HoteProfil, " & vbCrLf
        SQL &= "	TSF_Opposition, " & vbCrLf
        SQL &= "	TSF_Quota, " & vbCrLf
        SQL &= "	TSC_HoteCompteSolde, " & vbCrLf
        SQL &= "	INT_CreationCompte, " & vbCrLf
        SQL &= "	WEB_SelfPassage, " & vbCrLf
        SQL &= "	WEB_VisionConfig, " & vbCrLf
        SQL &= "	WEB_SelfConfig, " & vbCrLf
        SQL &= "	WEB_UserFiltres, " & vbCrLf
        SQL &= "	TSF_Hote, " & vbCrLf
        SQL &= "	AID_HoteAide, " & vbCrLf
        SQL &= "	BAI_FraisRetenus, " & vbCrLf
        SQL &= "	BAI_HoteBail, " & vbCrLf
        SQL &= "	TSF_CarteRemplace, " & vbCrLf
        SQL &= "	CFT_Interdit, " & vbCrLf
        SQL &= "	ELRETRA_Creance, " & vbCrLf
        SQL &= "	ELRETRA_SousCreance, " & vbCrLf
        SQL &= "	ELRETRA_Ro, " & vbCrLf
        SQL &= "	ELRETRA_BourseAttrib, " & vbCrLf
        SQL &= "	ELRETRA_ConstatCreance, " & vbCrLf
        SQL &= "	ELRETRA_Rappel, " & vbCrLf
        SQL &= "	ELRETRA_RmFixe, " & vbCrLf
        SQL &= "	ELRETRA_RmVar, " & vbCrLf
        SQL &= "	GCL_HoteTypeHote, " & vbCrLf
        SQL &= "	GCL_Pret, " & vbCrLf
        SQL &= "	TSF_Document, " & vbCrLf
        SQL &= "	TSF_Message, " & vbCrLf
        SQL &= "	TSF_PlanningPresence, " & vbCrLf
        SQL &= "	TSC_Journal, " & vbCrLf
        SQL &= "	CFT_Conso, " & vbCrLf
        SQL &= "	ART_Conso, " & vbCrLf
        SQL &= "	TSC_JournalEncaiss, " & vbCrLf
        SQL &= "	TSC_JournalCreance, " & vbCrLf
        SQL &= "	TSC_JournalPhotocopie, " & vbCrLf
        SQL &= "	TSC_JournalPrecontrol, " & vbCrLf
        SQL &= "	TSC_JournalReservation, " & vbCrLf
        SQL &= "	RSV_Passage, " & vbCrLf
        SQL &= "	RTD_Presence, " & vbCrLf
        SQL &= "	RTD_RetardMotif, " & vbCrLf
        SQL &= "	RTD_Retard, " & vbCrLf
        SQL &= "	SND_SondageHote, " & vbCrLf
        SQL &= "	ELRETRA_SubventionAttrib, " & vbCrLf
        SQL &= "	TSC_Caution, " & vbCrLf
        SQL &= "	TSC_DiskTG, " & vbCrLf
        SQL &= "	TSC_Facture, " & vbCrLf
        SQL &= "	TSC_DetailFacture, " & vbCrLf
        SQL &= "	TSC_HoteRib, " & vbCrLf
        SQL &= "	TSC_HoteCompte, " & vbCrLf
        SQL &= "	TSC_HoteMajoration, " & vbCrLf
        SQL &= "	TSC_HoteTarif, " & vbCrLf
        SQL &= "	TSC_JournalResto, " & vbCrLf
        SQL &= "	TSF_Automatic, " & vbCrLf
        SQL &= "	TSF_EventFiche, " & vbCrLf
        SQL &= "	TSF_HotePrioritaireOccas, " & vbCrLf
        SQL &= "	TSF_HoteMemo, " & vbCrLf
        SQL &= "	VOY_HoteVoyage, " & vbCrLf
        SQL &= "	KSK_Encaiss, " & vbCrLf
        SQL &= "	KSK_JetVendu, " & vbCrLf
        SQL &= "	KSK_Prelev, " & vbCrLf
        SQL &= "	TSF_HoteInfos, " & vbCrLf
        SQL &= "	RTD_Grille, " & vbCrLf
        SQL &= "	TSF_Division, " & vbCrLf
        SQL &= "	RTD_Config, " & vbCrLf
        SQL &= "	TSC_Tva, " & vbCrLf
        SQL &= "	BAI_ArticleFacture, " & vbCrLf
        SQL &= "	TSC_Tarif, " & vbCrLf
        SQL &= "	TSF_Jet, " & vbCrLf
        SQL &= "	TSC_Prix, " & vbCrLf
        SQL &= "	CFT_Article, " & vbCrLf
        SQL &= "	CFT_ArticleEcran, " & vbCrLf
        SQL &= "	ART_Article, " & vbCrLf
        ' TSF_HistoDivision references tsf_etab, and TSF_Etab is truncated in this same command,
        ' so leaving it out of the list would make the whole TRUNCATE fail.
        SQL &= "	TSF_HistoDivision," & vbCrLf
        SQL &= "	TSF_HistoTarif," & vbCrLf
        SQL &= "	TSF_EtabInfos, " & vbCrLf
        SQL &= "	TSF_Etab, " & vbCrLf
        SQL &= "	TSF_JetDistrib, " & vbCrLf
        SQL &= "	TSC_Be, " & vbCrLf
        SQL &= "	TSC_BFM, " & vbCrLf
        SQL &= "	CFT_Config, " & vbCrLf
        SQL &= "	ELRETRA_Cloture, " & vbCrLf
        SQL &= "	ELRETRA_Constat, " & vbCrLf
        SQL &= "	ELRETRA_ConstatEnCours, " & vbCrLf
        SQL &= "	ELRETRA_Forfait, " & vbCrLf
        SQL &= "	TSC_CptAffect, " & vbCrLf
        SQL &= "	TSC_Fqe, " & vbCrLf
        SQL &= "	GCL_Batiment, " & vbCrLf
        SQL &= "	GCL_Porte, " & vbCrLf
        SQL &= "	BAI_Bail, " & vbCrLf
        SQL &= "	GCL_Open, " & vbCrLf
        SQL &= "	RSV_Config, " & vbCrLf
        SQL &= "	ELRETRA_StatElretraForfait, " & vbCrLf
        SQL &= "	TSC_CompteEtab, " & vbCrLf
        SQL &= "	TSC_EtabCompta, " & vbCrLf
        SQL &= "	TSC_EtabRib, " & vbCrLf
        SQL &= "	TSF_EtabConfig, " & vbCrLf
        SQL &= "	ZZZ_CodageCarte, " & vbCrLf
        SQL &= "	TSF_ExploitSelf, " & vbCrLf
        SQL &= "	TSC_AnneeCivile, " & vbCrLf
        ' Both tranche tables sit beside TSC_Periode because elretra_subventionvartranche
        ' references tsc_periode and tsc_bareme, and the regime table references the tranche and
        ' tsf_regime. All of these are truncated together.
        SQL &= "	ELRETRA_SubventionVarTranche_Regime, " & vbCrLf
        SQL &= "	ELRETRA_SubventionVarTranche, " & vbCrLf
        SQL &= "	TSC_Periode, " & vbCrLf
        SQL &= "	ELRETRA_BoursePeriode, " & vbCrLf
        SQL &= "	ELRETRA_SaisieMultipleHisto, " & vbCrLf
        SQL &= "	ELRETRA_SubventionPeriode, " & vbCrLf
        SQL &= "	TSC_AnneeSco, " & vbCrLf
        SQL &= "	TSF_Vacances, " & vbCrLf
        SQL &= "	TSF_User, " & vbCrLf
        SQL &= "	TSF_Note, " & vbCrLf
        SQL &= "	TSF_UsersInGroupe, " & vbCrLf
        SQL &= "	TSF_GroupeUser, " & vbCrLf
        SQL &= "	TSF_DroitGroupe, " & vbCrLf
        SQL &= "	TSF_Regime, " & vbCrLf
        SQL &= "	TSF_Niveau, " & vbCrLf
        SQL &= "	TSF_Appli, " & vbCrLf
        SQL &= "	TSF_LimiteCouvert, " & vbCrLf
        SQL &= "	RSV_Reserv, " & vbCrLf
        SQL &= "	TSC_Compte, " & vbCrLf
        SQL &= "	TSC_Bareme, " & vbCrLf
        SQL &= "	AID_Source, " & vbCrLf
        SQL &= "	AID_Aide, " & vbCrLf
        SQL &= "	TSC_MoyPaiement, " & vbCrLf
        SQL &= "	TSC_CompteValidation, " & vbCrLf
        SQL &= "	ELRETRA_EtabConfig, " & vbCrLf
        SQL &= "	ELRETRA_Source, " & vbCrLf
        SQL &= "	ELRETRA_Subvention, " & vbCrLf
        SQL &= "	ELRETRA_TypeAvance, " & vbCrLf
        SQL &= "	TSF_DroitResto, " & vbCrLf
        SQL &= "	TSF_DroitRestoGrille, " & vbCrLf
        SQL &= "	TSC_Majoration, " & vbCrLf
        SQL &= "	ACC_GroupeLecteur, " & vbCrLf
        SQL &= "	KSK_Monnayeur, " & vbCrLf
        SQL &= "	KSK_MonnayeurCaisse, " & vbCrLf
        SQL &= "	TSF_Borne, " & vbCrLf
        SQL &= "	KSK_Fonction, " & vbCrLf
        SQL &= "	ZZZ_ServeurValeur, " & vbCrLf
        SQL &= "	ZZZ_ServeurId, " & vbCrLf
        SQL &= "	ZZZ_Passerelle, " & vbCrLf
        SQL &= "	ZZZ_Parametre, " & vbCrLf
        SQL &= "	ZZZ_Config, " & vbCrLf
        ' The new configuration table is included, so each run of deletetablesdistantes empties it
        ' along with the other local copies.
        SQL &= "	ZZZ_ConfigOmtLvs, " & vbCrLf
        SQL &= "	ZZZ_CarteSpecial; " & vbCrLf
        SQL &= " RETURN; " & vbCrLf
        SQL &= " END;$BODY$ " & vbCrLf
        SQL &= " LANGUAGE 'plpgsql' VOLATILE; " & vbCrLf
        SQL &= " ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; " & vbCrLf

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Ajout d'une nouvelle appli
        SQL = "INSERT INTO TSF_Appli "
        SQL &= "	(Appli_Id, Appli_Lib) "
        SQL &= "VALUES ("
        ' The second new application gets the fixed identifier 29, inserted the same way as
        ' application 28.
        SQL &= " 29, "
        SQL &= "	'OmtLvs' "
        SQL &= ")"

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table WEB_Self
        SQL = " CREATE TABLE web_self" & vbCrLf
        SQL &= " (" & vbCrLf
        ' Every column of web_self except self_usage and self_message is NOT NULL. Inserts must
        ' supply self_id, the address, the timestamp and the passage total, while the two flag
        ' columns below fall back to their defaults.
        SQL &= "    self_id numeric NOT NULL, " & vbCrLf
        SQL &= "    self_ipaddress varchar(40) NOT NULL, " & vbCrLf
        SQL &= "    self_date_heure timestamp NOT NULL, " & vbCrLf
        SQL &= "    self_usage int2, " & vbCrLf
        SQL &= "    self_totalpassage int4 NOT NULL, " & vbCrLf
        ' self_updaterequis starts at false and self_icones at 0 when an insert omits them.
        SQL &= "    self_updaterequis bool NOT NULL DEFAULT false, " & vbCrLf
        SQL &= "    self_icones int4 NOT NULL DEFAULT 0, " & vbCrLf
        SQL &= "    self_message varchar(128), " & vbCrLf
        SQL &= "    CONSTRAINT pk_web_self PRIMARY KEY (self_id)" & vbCrLf
        SQL &= " ) WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE web_self OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_self.self_id IS 'Identifiant Self';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_self.self_ipaddress IS 'Adresse IP du PC Self';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_self.self_date_heure IS 'Date et heure actuelles du pc self';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_self.self_usage IS 'Usage actuel du PC Self';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_self.self_totalpassage IS 'Nombre de passages indiques dans le Self';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_self.self_updaterequis IS 'indique si le Self a mis a jour son affichage';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_self.self_icones IS 'un entier indiquant les icones a afficher';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_self.self_message IS 'Message affiche en bas du self : perte des connexions ...';" & vbCrLf
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table WEB_SelfPassage
        SQL = " CREATE TABLE web_selfpassage" & vbCrLf
        SQL &= " (" & vbCrLf
        SQL &= "    selfpassage_id numeric NOT NULL, " & vbCrLf
        SQL &= "    self_id numeric NOT NULL, " & vbCrLf
        SQL &= "    selfpassage_updaterequis bool NOT NULL DEFAULT false, " & vbCrLf
        SQL &= "    selfpassage_infol1 varchar(128), " & vbCrLf
        SQL &= "    selfpassage_infol2 varchar(128), " & vbCrLf
        SQL &= "    selfpassage_infol3 varchar(128), " & vbCrLf
        SQL &= "    selfpassage_infol4 varchar(128), " & vbCrLf
        SQL &= "    selfpassage_infol5 varchar(128), " & vbCrLf
        SQL &= "    selfpassage_messagel1 varchar(128), " & vbCrLf
        SQL &= "    selfpassage_messagel2 varchar(128), " & vbCrLf
        SQL &= "    selfpassage_messagel3 varchar(128), " & vbCrLf
        SQL &= "    selfpassage_messageperso varchar(128), " & vbCrLf
        SQL &= "    hote_id numeric, " & vbCrLf
        SQL &= "    jet_id numeric, " & vbCrLf
        ' The photo is stored inline as bytea in each passage row, not as a file path like
        ' hote_photo in TSF_Hote.
        SQL &= "    selfpassage_photo bytea, " & vbCrLf
        SQL &= "    selfpassage_borne int4 NOT NULL, " & vbCrLf
        SQL &= "    selfpassage_commandeweb varchar(128), " & vbCrLf
        SQL &= "    selfpassage_forcagepossible bool NOT NULL DEFAULT false, " & vbCrLf
        SQL &= "    selfpassage_forcagelabel varchar(128), " & vbCrLf
        SQL &= "    CONSTRAINT pk_web_selfpassage PRIMARY KEY (selfpassage_id), " & vbCrLf
        ' Deleting a web_self row cascades to all of its passage screens. A changed self_id
        ' follows into them through ON UPDATE CASCADE.
        SQL &= "    CONSTRAINT fk_web_selfpassage__web_self FOREIGN KEY (self_id) REFERENCES web_self (self_id)  " & _
               "  ON UPDATE CASCADE ON DELETE CASCADE, " & vbCrLf
        ' hote_id and jet_id are both nullable, so a screen can exist with no host or card on it.
        ' Deleting the host or the card deletes every screen row that refers to it, instead of
        ' clearing the column.
        SQL &= "    CONSTRAINT fk_web_selfpassage__tsf_hote FOREIGN KEY (hote_id) REFERENCES tsf_hote (hote_id)  " & _
               "  ON UPDATE CASCADE ON DELETE CASCADE, " & vbCrLf
        SQL &= "    CONSTRAINT fk_web_selfpassage__tsf_jet FOREIGN KEY (jet_id) REFERENCES tsf_jet (jet_id)  " & _
               "  ON UPDATE CASCADE ON DELETE CASCADE" & vbCrLf
        SQL &= " ) WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE web_selfpassage OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_id IS 'Identifiant de cet ecran de gestion du passage en cours sur une borne';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.self_id IS 'Identifiant du Self auquel est rattache cet ecran';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_updaterequis IS 'indique si cet ecran doit etre mis a jour cote web';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_infol1 IS 'InfoL1';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_infol2 IS 'InfoL2';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_infol3 IS 'InfoL3';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_infol4 IS 'InfoL4';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_infol5 IS 'InfoL5';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_messagel1 IS 'MessageL1';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_messagel2 IS 'MessageL2';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_messagel3 IS 'MessageL3';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_messageperso IS 'MessagePerso';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.hote_id IS 'Identifiant de l hote en cours de passage';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.jet_id IS 'Identifiant de la carte jetable en cours de passage';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_photo IS 'Photo de l hote';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_borne IS 'Numero de la borne geree par cet ecran de self';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_commandeweb IS 'Commande execute par le client web qui est a repercuter ensuite au self genre F8 ...';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_forcagepossible IS 'Indique si on doit presenter le bouton de forcage';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfpassage.selfpassage_forcagelabel IS 'Texte a appliquer au bouton de forcage';" & vbCrLf
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table WEB_VisionConfig
        SQL = " CREATE TABLE web_visionconfig " & vbCrLf
        SQL &= " ( " & vbCrLf
        SQL &= "    visionconfig_id numeric NOT NULL, " & vbCrLf
        SQL &= "    user_id numeric NOT NULL, " & vbCrLf
        SQL &= "    afficher_eleves bool, " & vbCrLf
        SQL &= "    afficher_commensaux bool, " & vbCrLf
        SQL &= "    afficher_stagiaires bool, " & vbCrLf
        SQL &= "    afficher_jetables bool, " & vbCrLf
        SQL &= "    afficher_pendule bool, " & vbCrLf
        SQL &= "    afficher_reserv bool, " & vbCrLf
        SQL &= "    afficher_reservdetail bool, " & vbCrLf
        SQL &= "    afficher_repas bool, " & vbCrLf
        SQL &= "    afficher_repasdetail bool, " & vbCrLf
        SQL &= "    valeur_zoom int2, " & vbCrLf
        SQL &= "    delai_refresh int2, " & vbCrLf
        SQL &= "    fond_pendule varchar(6), " & vbCrLf
        SQL &= "    texte_pendule varchar(6), " & vbCrLf
        SQL &= "    fond_repas varchar(6), " & vbCrLf
        SQL &= "    texte_repas varchar(6), " & vbCrLf
        SQL &= "    fond_reserv varchar(6), " & vbCrLf
        SQL &= "    texte_reserv varchar(6), " & vbCrLf
        SQL &= "    CONSTRAINT pk_web_visionconfig PRIMARY KEY (visionconfig_id), " & vbCrLf
        ' No vbCrLf follows these fragments. The trailing space on each fragment keeps the words
        ' apart when the strings are joined. Deleting a user removes that user's vision settings
        ' through ON DELETE CASCADE.
        SQL &= "    CONSTRAINT fk_web_visionconfig__tsf_user FOREIGN KEY (user_id) "
        SQL &= "      REFERENCES tsf_user (user_id) MATCH SIMPLE "
        SQL &= "      ON UPDATE CASCADE ON DELETE CASCADE " & vbCrLf
        SQL &= " ) WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE web_visionconfig OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.visionconfig_id IS 'Identifiant de la config';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.user_id IS 'Identifiant du user';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_eleves IS 'Indique si on affiche le compteur élèves';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_commensaux IS 'Indique si on affiche les compteurs de commensaux';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_stagiaires IS 'Indique si on affiche les compteurs de stagiaires';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_jetables IS 'Indique si on affiche les compteurs de cartes jetables';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_pendule IS 'Indique si on affiche la pendule';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_reserv IS 'Indique si on affiche les réservations';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_reservdetail IS 'Indique si on affiche le détail des bornes pour les réservations';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_repas IS 'Indique si on affiche les repas';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.afficher_repasdetail IS 'Indique si on affiche le détail des bornes pour les repas';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.valeur_zoom IS 'Valeur du zoom';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.delai_refresh IS 'Taux de rafraîchissement';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.fond_pendule IS 'Couleur de fond du bloc pendule';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.texte_pendule IS 'Couleur du texte du bloc pendule';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.fond_repas IS 'Couleur de fond du bloc repas';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.texte_repas IS 'Couleur du texte du bloc repas';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.fond_reserv IS 'Couleur de fond du bloc réservations';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_visionconfig.texte_reserv IS 'Couleur du texte du bloc réservations';" & vbCrLf
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table web_selfconfig
        SQL = " CREATE TABLE web_selfconfig " & vbCrLf
        SQL &= " ( " & vbCrLf
        SQL &= "    selfconfig_id numeric NOT NULL, " & vbCrLf
        SQL &= "    user_id numeric NOT NULL, " & vbCrLf
        SQL &= "    selfconfig_adresseip varchar(15), " & vbCrLf
        SQL &= "    selfconfig_bornes int2, " & vbCrLf
        SQL &= "    CONSTRAINT pk_web_selfconfig PRIMARY KEY (selfconfig_id), " & vbCrLf
        SQL &= "    CONSTRAINT fk_web_selfconfig__tsf_user FOREIGN KEY (user_id) "
        SQL &= "      REFERENCES tsf_user (user_id) MATCH SIMPLE "
        SQL &= "      ON UPDATE CASCADE ON DELETE CASCADE " & vbCrLf
        SQL &= " ) WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE web_selfconfig OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfconfig.selfconfig_id IS 'Identifiant de la config';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfconfig.user_id IS 'Identifiant du user';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfconfig.selfconfig_adresseip IS 'Adresse IP du client self';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_selfconfig.selfconfig_bornes IS 'Bornes à afficher';" & vbCrLf
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table web_userfiltres
        SQL = " CREATE TABLE web_userfiltres" & vbCrLf
        SQL &= " (" & vbCrLf
        SQL &= "   userfiltres_id numeric NOT NULL, " & vbCrLf
        SQL &= "   user_id numeric NOT NULL, " & vbCrLf
        SQL &= "   userfiltres_numfiltre int4, " & vbCrLf
        SQL &= "   userfiltres_etatcheckbox bool, " & vbCrLf
        ' The filters are stored as bytea. Each row belongs to one user and disappears with that
        ' user through the cascading key.
        SQL &= "   userfiltres_filtres bytea, " & vbCrLf
        SQL &= "   CONSTRAINT pk_web_userfiltres PRIMARY KEY (userfiltres_id)," & vbCrLf
        SQL &= "   CONSTRAINT fk_web_userfiltres__tsf_user FOREIGN KEY (user_id)" & vbCrLf
        SQL &= "       REFERENCES tsf_user (user_id) MATCH SIMPLE" & vbCrLf
        SQL &= "       ON UPDATE CASCADE ON DELETE CASCADE" & vbCrLf
        SQL &= " ) WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE web_userfiltres OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_userfiltres.userfiltres_id IS 'Identifiant des filtres utilisateur';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_userfiltres.user_id IS 'Identifiant du user';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_userfiltres.userfiltres_numfiltre IS 'Numéro du filtre';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_userfiltres.userfiltres_etatcheckbox IS 'Etat de la checkbox activation des filtres';" & vbCrLf
        SQL &= " COMMENT ON COLUMN web_userfiltres.userfiltres_filtres IS 'Les filtres (Objet sérialisé)';" & vbCrLf
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Recréer la future vue hoteaide
        SQL = " DROP VIEW hoteaide;"
        ' PostgreSQL will not change the type of a column that a view uses. The view is dropped
        ' first, the column is changed to int4, and the view is then rebuilt from the same joins.
        ' The AID_HoteAide list in importtables4 declares hoteaide_montant_max as int4 to match.
        SQL &= " ALTER TABLE aid_hoteaide ALTER COLUMN hoteaide_montant_max TYPE int4;"
        SQL &= " CREATE OR REPLACE VIEW hoteaide AS "
        ' The view joins each host aid to its aid, its source and its host. It exposes the
        ' source's compte_id and the host's etab_id, so a host aid with no matching row in any of
        ' those tables does not appear.
        SQL &= "  SELECT aid_hoteaide.hote_id, aid_hoteaide.aide_id, aid_hoteaide.hoteaide_nb_repas_seuil, aid_hoteaide.hoteaide_montant_max, aid_hoteaide.hoteaide_date_debut, aid_hoteaide.hoteaide_date_fin, aid_aide.source_id, aid_aide.aide_usage, aid_aide.aide_mnt_aide, aid_source.compte_id, tsf_hote.etab_id"
        SQL &= "    FROM aid_hoteaide"
        SQL &= "    JOIN aid_aide ON aid_hoteaide.aide_id = aid_aide.aide_id"
        SQL &= "    JOIN aid_source ON aid_aide.source_id = aid_source.source_id"
        SQL &= "    JOIN tsf_hote ON aid_hoteaide.hote_id = tsf_hote.hote_id;"
        SQL &= " ALTER TABLE hoteaide OWNER TO postgres;"
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Mise à jour de la fonction 
        SQL = "CREATE OR REPLACE FUNCTION importtables4( " & _
                """varchar"",  " & _
                """varchar"", """ & _
                "varchar"",  """ & _
                "varchar"",  """ & _
                "varchar"") RETURNS void AS" & vbCrLf
        ' The signature concatenates to ("varchar", "varchar", "varchar", "varchar", "varchar").
        ' Quoted type names are case sensitive and resolve here only because they are lowercase.
        ' The ALTER FUNCTION at the end spells out the same five types to address this overload.
        SQL &= "$BODY$DECLARE" & vbCrLf
        SQL &= "Connect ALIAS FOR $1;" & vbCrLf
        SQL &= "DateJour ALIAS FOR $2;" & vbCrLf
        SQL &= "AppliUsed ALIAS FOR $3;" & vbCrLf
        SQL &= "CptAffectUsed ALIAS FOR $4;" & vbCrLf
        SQL &= "AvecAide ALIAS FOR $5;" & vbCrLf
        SQL &= "BEGIN" & vbCrLf
        SQL &= "-- Récupération des données de la compta + configuration aide" & vbCrLf
        ' Each scale row carries ceilings for one to five children plus an amount per extra child,
        ' all declared as integer.
        SQL &= "INSERT INTO TSC_Bareme" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Bareme')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  bareme_id numeric," & vbCrLf
        SQL &= "  bareme_lib varchar(50)," & vbCrLf
        SQL &= "  bareme_plafond_1_enfant integer," & vbCrLf
        SQL &= "  bareme_plafond_2_enfants integer," & vbCrLf
        SQL &= "  bareme_plafond_3_enfants integer," & vbCrLf
        SQL &= "  bareme_plafond_4_enfants integer," & vbCrLf
        SQL &= "  bareme_plafond_5_enfants integer," & vbCrLf
        SQL &= "  bareme_plafond_enfant_supplementaire integer" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO AID_Source" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  source_id numeric," & vbCrLf
        SQL &= "  source_lib varchar(50)," & vbCrLf
        SQL &= "  compte_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO AID_Aide" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  aide_id numeric," & vbCrLf
        SQL &= "  source_id numeric," & vbCrLf
        SQL &= "  aide_usage int2," & vbCrLf
        SQL &= "  aide_mnt_aide int2," & vbCrLf
        SQL &= "  bareme_id numeric" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO AID_HoteAide" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
        SQL &= "	FROM AID_HoteAide" & vbCrLf
        ' Host aids still valid on DateJour, or open ended, are kept if the get_importwhere
        ' fragment also accepts them. The column order here, with hoteaide_montant_max third,
        ' differs from the view's order and follows the table.
        SQL &= "	WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
        SQL &= "   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  hote_id numeric," & vbCrLf
        SQL &= "  aide_id numeric," & vbCrLf
        SQL &= "  hoteaide_montant_max int4," & vbCrLf
        SQL &= "  hoteaide_date_debut date," & vbCrLf
        SQL &= "  hoteaide_date_fin date," & vbCrLf
        SQL &= "  hoteaide_nb_repas_seuil int2" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_Bfm" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        ' Every imported BFM gets DateJour as its bfm_date. With DateJour = D, the remote query
        ' selects 'D'::date in place of the stored date, and the other five columns are copied as
        ' they are.
        SQL &= "FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  bfm_id numeric," & vbCrLf
        SQL &= "  etab_id numeric," & vbCrLf
        SQL &= "  bfm_num numeric," & vbCrLf
        SQL &= "  bfm_titre varchar(50)," & vbCrLf
        SQL &= "  bfm_date date," & vbCrLf
        SQL &= "  bfm_user varchar(20)" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_Fqe" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  fqe_id numeric," & vbCrLf
        SQL &= "  etab_id numeric," & vbCrLf
        SQL &= "  fqe_num numeric," & vbCrLf
        SQL &= "  fqe_titre varchar(50)," & vbCrLf
        SQL &= "  fqe_date date," & vbCrLf
        SQL &= "  fqe_user varchar(20)" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "INSERT INTO TSC_Facture" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT TSC_Facture.*" & vbCrLf
        SQL &= "  FROM TSC_Facture " & vbCrLf
        SQL &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  facture_id numeric," & vbCrLf
        SQL &= "  hote_id numeric," & vbCrLf
        SQL &= "  facture_num_fact varchar(10)," & vbCrLf
        SQL &= "  facture_mnt_fact int4," & vbCrLf
        SQL &= "  facture_date_heure timestamp," & vbCrLf
        SQL &= "  facture_date_limite date," & vbCrLf
        SQL &= "  facture_mnt_regle int4," & vbCrLf
        SQL &= "  facture_facture bool," & vbCrLf
        SQL &= "  facture_creance bool," & vbCrLf
        SQL &= "  facture_date_debut date," & vbCrLf
        SQL &= "  facture_date_fin date," & vbCrLf
        SQL &= "  facture_tva int4," & vbCrLf
        SQL &= "  facture_titre varchar(50)," & vbCrLf
        SQL &= "  facture_coderolmre varchar(20)" & vbCrLf
        SQL &= ");" & vbCrLf
        ' The journal list now ends with division_divcod, the column that the division trigger
        ' fills. The local TSC_Journal must end with the same column for the positional insert to
        ' line up.
        SQL &= "INSERT INTO TSC_Journal" & vbCrLf
        SQL &= "SELECT *" & vbCrLf
        SQL &= "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
        SQL &= "  FROM TSC_Journal " & vbCrLf
        SQL &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
        SQL &= "AS Table1(" & vbCrLf
        SQL &= "  journal_id numeric," & vbCrLf
        SQL &= "  hote_id numeric," & vbCrLf
        SQL &= "  journal_piece numeric," & vbCrLf
        SQL &= "  journal_num_tarif int4," & vbCrLf
        SQL &= "  journal_lib_tarif varchar(50)," & vbCrLf
        SQL &= "  journal_usage int2," & vbCrLf
        SQL &= "  journal_mnt_credit int4," & vbCrLf
        SQL &= "  journal_taux_tva int4," & vbCrLf
        SQL &= "  journal_solde_avant int4," & vbCrLf
        SQL &= "  journal_mode int2," & vbCrLf
        SQL &= "  journal_anomalie int8," & vbCrLf
        SQL &= "  journal_acte int4," & vbCrLf
        SQL &= "  journal_detail varchar(50)," & vbCrLf
        SQL &= "  journal_mnt_debit int4," & vbCrLf
        SQL &= "  journal_date_heure timestamp," & vbCrLf
        SQL &= "  journal_date_heure_action timestamp," & vbCrLf
        SQL &= "  compte_id numeric," & vbCrLf
        SQL &= "  journal_local bool," & vbCrLf
        SQL &= "  journal_num_serie numeric," & vbCrLf
        SQL &= "  aide_id numeric," & vbCrLf
        SQL &= "  jet_id numeric," & vbCrLf
        SQL &= "  fqe_id numeric," & vbCrLf
        SQL &= "  bfm_id numeric," & vbCrLf
        SQL &= "  regime_id numeric," & vbCrLf
        SQL &= "  journal_passage_ok bool," & vbCrLf
        SQL &= "  journal_user varchar(20)," & vbCrLf
        SQL &= "  journal_majoration int2," & vbCrLf
        SQL &= "  caution_id numeric," & vbCrLf
        SQL &= "  division_divcod varchar(20)" & vbCrLf
        SQL &= ");" & vbCrLf
        SQL &= "RETURN;" & vbCrLf
        SQL &= "END;$BODY$" & vbCrLf
        SQL &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        SQL &= "ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;" & vbCrLf

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table ZZZ_pccfg
        SQL = " CREATE TABLE zzz_pccfg " & vbCrLf
        SQL &= " ( " & vbCrLf
        ' pc_nom must match an existing zzz_pc.pc_nom. ON UPDATE CASCADE follows a renamed PC into
        ' its saved configurations, and deleting a PC deletes them.
        SQL &= "    pccfg_id numeric NOT NULL, " & vbCrLf
        SQL &= "    pc_nom varchar(50) NOT NULL, " & vbCrLf
        SQL &= "    pccfg_nom varchar(128) NOT NULL, " & vbCrLf
        SQL &= "    pccfg_date_modif timestamp without time zone NOT NULL, " & vbCrLf
        SQL &= "    pccfg_data bytea NOT NULL, " & vbCrLf
        SQL &= "    CONSTRAINT pk_zzz_pccfg PRIMARY KEY (pccfg_id), " & vbCrLf
        SQL &= "    CONSTRAINT fk_zzz_pccfg__zzz_pc FOREIGN KEY (pc_nom) "
        SQL &= "      REFERENCES zzz_pc (pc_nom) MATCH SIMPLE "
        SQL &= "      ON UPDATE CASCADE ON DELETE CASCADE " & vbCrLf
        SQL &= " ) WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE zzz_pccfg OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_pccfg.pccfg_id IS 'Identifiant de la config';" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_pccfg.pc_nom IS 'Identifiant du pc';" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_pccfg.pccfg_nom IS 'Nom du fichier CFG sauvegarde';" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_pccfg.pccfg_date_modif IS 'Date de derniere modif du fichier';" & vbCrLf
        SQL &= " COMMENT ON COLUMN zzz_pccfg.pccfg_data IS 'Contenu du fichier';" & vbCrLf
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        'Ajout du parametre smtpfullssl
        SQL = "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('SmtpFullSSL', 'False');" & vbCrLf
        ' The parameter row goes in through ExecuteCommand, while the earlier parameter rows used
        ' ExecuteInsert. Either way, only the Boolean result is checked.
        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la table tsf_histodivision
        SQL = " CREATE TABLE tsf_histodivision" & vbCrLf
        SQL &= " (" & vbCrLf
        ' All five columns are NOT NULL, so a history row always holds a division code, an
        ' establishment and both ends of its date range. Deleting an establishment that still has
        ' history rows is refused.
        SQL &= "   histodivision_id numeric NOT NULL, " & vbCrLf
        SQL &= "   histodivision_divcod varchar(50) NOT NULL, " & vbCrLf
        SQL &= "   etab_id numeric NOT NULL, " & vbCrLf
        SQL &= "   histodivision_debut date NOT NULL, " & vbCrLf
        SQL &= "   histodivision_fin date NOT NULL, " & vbCrLf
        SQL &= "   CONSTRAINT pk_tsf_histodivision PRIMARY KEY (histodivision_id)," & vbCrLf
        SQL &= "   CONSTRAINT fk_tsf_histodivision__tsf_etab FOREIGN KEY (etab_id) REFERENCES tsf_etab (etab_id) ON UPDATE CASCADE ON DELETE RESTRICT" & vbCrLf
        SQL &= " ) " & vbCrLf
        SQL &= " WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE tsf_histodivision OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histodivision.histodivision_id IS 'Identifiant';" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histodivision.histodivision_divcod IS 'Libellé de la division';" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histodivision.etab_id IS 'Identifiant établissement de cette division';" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histodivision.histodivision_debut IS 'Date de la première apparition de cette division dans le journal';" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histodivision.histodivision_fin IS 'Date de la dernière apparition de cette division dans le journal';" & vbCrLf

        ' Créer la table tsf_histotarif
        SQL &= " CREATE TABLE tsf_histotarif" & vbCrLf
        ' tsf_histotarif is appended to the same SQL string as tsf_histodivision, so one
        ' ExecuteCommand creates both tables. This table has no foreign key, and a tariff is
        ' identified only by its number and label.
        SQL &= " (" & vbCrLf
        SQL &= "   histotarif_id numeric NOT NULL, " & vbCrLf
        SQL &= "   histotarif_num_tarif int4 NOT NULL, " & vbCrLf
        SQL &= "   histotarif_lib varchar(50) NOT NULL, " & vbCrLf
        SQL &= "   histotarif_debut date NOT NULL, " & vbCrLf
        SQL &= "   histotarif_fin date NOT NULL, " & vbCrLf
        SQL &= "   CONSTRAINT pk_tsf_histotarif PRIMARY KEY (histotarif_id)" & vbCrLf
        SQL &= " ) " & vbCrLf
        SQL &= " WITH OIDS;" & vbCrLf
        SQL &= " ALTER TABLE tsf_histotarif OWNER TO postgres;" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histotarif.histotarif_id IS 'Identifiant';" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histotarif.histotarif_num_tarif IS 'Numéro du tarif selon le journal';" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histotarif.histotarif_lib IS 'Libellé du tarif selon le journal';" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histotarif.histotarif_debut IS 'Date de la première apparition de ce tarif dans le journal';" & vbCrLf
        SQL &= " COMMENT ON COLUMN tsf_histotarif.histotarif_fin IS 'Date de la dernière apparition de ce tarif dans le journal';" & vbCrLf

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Génération des divisions passées à l'aide des informations contenues dans le journal
        If BaguetteMagique.Corriger__TSF_HistoDivision = False Then Return False

        ' Génération des tarifs passés à l'aide des informations contenues dans le journal
        If BaguetteMagique.Corriger__TSF_HistoTarif = False Then Return False

        ' Mise à jour de la fonction 
        SQL = " DROP TRIGGER mettre_division_dans_journal ON tsc_journal;" & vbCrLf
        ' The old trigger goes first because PostgreSQL refuses to drop a function that a trigger
        ' still uses. Then the trigger function and the old one-parameter division_dans_journal
        ' are dropped. The new three-parameter version has a different signature, so CREATE OR
        ' REPLACE could not have replaced the old one.
        SQL &= " DROP FUNCTION division_dans_journal_trigger();" & vbCrLf
        SQL &= " DROP FUNCTION division_dans_journal(journal_id ""numeric"");" & vbCrLf
        SQL &= "CREATE OR REPLACE FUNCTION division_dans_journal(journal_id ""numeric"", hote_id ""numeric"", date_action ""date"")" & vbCrLf
        SQL &= "  RETURNS void AS" & vbCrLf
        SQL &= "$BODY$" & vbCrLf
        SQL &= "DECLARE" & vbCrLf
        SQL &= "DivisionHote RECORD;" & vbCrLf
        SQL &= "HistoDivision RECORD;" & vbCrLf
        SQL &= "BEGIN" & vbCrLf
        SQL &= "" & vbCrLf
        ' A journal row with no host returns at once, leaving division_divcod and the history
        ' untouched.
        SQL &= "    IF $2 IS Null THEN" & vbCrLf
        SQL &= "        RETURN;" & vbCrLf
        SQL &= "    END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    -- Récupérer la division actuelle de cet hote" & vbCrLf
        ' The inner join finds no row when the host has no division or does not exist, and the
        ' function then returns without writing anything. SELECT INTO without STRICT takes the
        ' first row if several match.
        SQL &= "    SELECT TSF_Division.division_divcod, TSF_Division.etab_id INTO DivisionHote" & vbCrLf
        SQL &= "    FROM TSF_Division " & vbCrLf
        SQL &= "        INNER JOIN TSF_Hote ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & vbCrLf
        SQL &= "    WHERE TSF_Hote.Hote_Id = $2;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    IF NOT FOUND THEN" & vbCrLf
        SQL &= "        RETURN;" & vbCrLf
        SQL &= "    END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    -- Mettre à jour le journal avec sa division actuelle" & vbCrLf
        ' The division code is written onto the journal row just inserted. Since the trigger is
        ' AFTER INSERT only, this UPDATE does not fire it again.
        SQL &= "    UPDATE TSC_Journal " & vbCrLf
        SQL &= "    SET " & vbCrLf
        SQL &= "        division_divcod = DivisionHote.division_divcod" & vbCrLf
        SQL &= "    WHERE TSC_Journal.Journal_Id = $1; " & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    -- Ajouter ou modifier la table TSF_HistoDivision qui stocke les premiere et derniere utilisation de cette division" & vbCrLf
        SQL &= "    SELECT HistoDivision_Id, HistoDivision_Divcod, Etab_Id, HistoDivision_Debut, HistoDivision_Fin INTO HistoDivision" & vbCrLf
        SQL &= "    FROM TSF_HistoDivision" & vbCrLf
        SQL &= "    WHERE HistoDivision_Divcod = DivisionHote.division_divcod AND TSF_HistoDivision.Etab_Id = DivisionHote.etab_id;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    IF NOT FOUND THEN" & vbCrLf
        SQL &= "        -- Cette division n'est pas dans la table TSF_HistoDivision donc on la rajoute" & vbCrLf
        ' A code not yet seen for that establishment gets a new row from NextId whose start and
        ' end are both the action date. For example, the first use on day 5 stores the range from
        ' day 5 to day 5.
        SQL &= "        INSERT INTO TSF_HistoDivision (HistoDivision_Id, HistoDivision_Divcod, Etab_Id, HistoDivision_Debut, HistoDivision_Fin)" & vbCrLf
        SQL &= "            VALUES (NextId('TSF_HistoDivision'), DivisionHote.division_divcod, DivisionHote.etab_id, $3, $3);" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    ELSE" & vbCrLf
        SQL &= "        -- Si la date action est inferieure a la date debut alors on la met a jour" & vbCrLf
        ' An existing range only widens. If the range runs from day 5 to day 9, an action on day 3
        ' moves the start to day 3, an action on day 12 moves the end to day 12, and an action on
        ' day 7 changes nothing.
        SQL &= "        IF $3 < HistoDivision.histodivision_debut THEN" & vbCrLf
        SQL &= "            UPDATE TSF_HistoDivision SET HistoDivision_Debut = $3 WHERE HistoDivision_Id = HistoDivision.histodivision_id;" & vbCrLf
        SQL &= "        END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "        -- Si la date action est superieure a la date fin alors on la met a jour" & vbCrLf
        SQL &= "        IF $3 > HistoDivision.histodivision_fin THEN" & vbCrLf
        SQL &= "            UPDATE TSF_HistoDivision SET HistoDivision_Fin = $3 WHERE HistoDivision_Id = HistoDivision.histodivision_id;" & vbCrLf
        SQL &= "        END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    RETURN;" & vbCrLf
        SQL &= "END ; " & vbCrLf
        SQL &= "  $BODY$" & vbCrLf
        SQL &= "  LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        SQL &= "ALTER FUNCTION division_dans_journal(journal_id ""numeric"", hote_id ""numeric"", date_action ""date"") OWNER TO postgres;" & vbCrLf

        SQL &= "CREATE OR REPLACE FUNCTION division_dans_journal_trigger()" & vbCrLf
        SQL &= "  RETURNS ""trigger"" AS" & vbCrLf
        SQL &= "$BODY$" & vbCrLf
        SQL &= "DECLARE" & vbCrLf
        SQL &= "bHistoriserDivision boolean;" & vbCrLf
        SQL &= "BEGIN" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "     -- NEW correspond à la ligne qui vient d'être créé/modifiée" & vbCrLf
        SQL &= "     IF NEW.Hote_Id IS Null THEN" & vbCrLf
        SQL &= "          RETURN NEW ;" & vbCrLf
        SQL &= "     END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        ' Only journal rows whose Journal_Acte is one of the twelve listed values record a
        ' division. Every other act code, including null, falls to ELSE and leaves division_divcod
        ' unset.
        SQL &= "     bHistoriserDivision := CASE NEW.Journal_Acte" & vbCrLf
        SQL &= "          WHEN 1001 THEN True" & vbCrLf
        SQL &= "          WHEN 1002 THEN True" & vbCrLf
        SQL &= "          WHEN 1003 THEN True" & vbCrLf
        SQL &= "          WHEN 1004 THEN True" & vbCrLf
        SQL &= "          WHEN 1005 THEN True" & vbCrLf
        SQL &= "          WHEN 1006 THEN True" & vbCrLf
        SQL &= "          WHEN 1007 THEN True" & vbCrLf
        SQL &= "          WHEN 1008 THEN True" & vbCrLf
        SQL &= "          WHEN 1009 THEN True" & vbCrLf
        SQL &= "          WHEN 1010 THEN True" & vbCrLf
        SQL &= "          WHEN 1011 THEN True" & vbCrLf
        SQL &= "          WHEN 1018 THEN True" & vbCrLf
        SQL &= "          ELSE False" & vbCrLf
        SQL &= "          END;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "     IF bHistoriserDivision THEN" & vbCrLf
        SQL &= "          -- PERFORM est nécessaire car la valeur de retour ne nous interesse pas" & vbCrLf
        ' The timestamp is cut to its date with DATE() before the call, so all actions on the same
        ' day compare equal against the history range.
        SQL &= "          PERFORM division_dans_journal(NEW.Journal_Id, NEW.Hote_Id, DATE(NEW.Journal_Date_Heure_Action));" & vbCrLf
        SQL &= "     END IF;" & vbCrLf
        SQL &= "     RETURN NEW ;" & vbCrLf
        SQL &= "END ;" & vbCrLf
        SQL &= " $BODY$" & vbCrLf
        SQL &= "  LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        SQL &= "ALTER FUNCTION division_dans_journal_trigger() OWNER TO postgres;" & vbCrLf

        ' The trigger fires once for each inserted row after the insert completes, so the row
        ' already exists when division_dans_journal updates it. PostgreSQL fires triggers of the
        ' same kind in name order, so historiser_tarif_journal runs before this one.
        SQL &= "CREATE TRIGGER mettre_division_dans_journal" & vbCrLf
        SQL &= "  AFTER INSERT" & vbCrLf
        SQL &= "  ON tsc_journal" & vbCrLf
        SQL &= "  FOR EACH ROW" & vbCrLf
        SQL &= "  EXECUTE PROCEDURE division_dans_journal_trigger();" & vbCrLf

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Créer la fonction historiser_tarif_journal et le trigger historiser_tarif_journal()
        SQL = "CREATE OR REPLACE FUNCTION historiser_tarif_journal()" & vbCrLf
        ' historiser_tarif_journal keeps the first and last dates each tariff appears in the
        ' journal, by the same insert-or-widen method used for divisions, but it reads everything
        ' from the new row instead of looking up another table.
        SQL &= "  RETURNS ""trigger"" AS" & vbCrLf
        SQL &= "$BODY$" & vbCrLf
        SQL &= "DECLARE" & vbCrLf
        SQL &= "HistoTarif RECORD;" & vbCrLf
        SQL &= "BEGIN" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    -- NEW correspond à la ligne qui vient d'être créé" & vbCrLf
        SQL &= "    IF NEW.Hote_Id IS Null THEN" & vbCrLf
        SQL &= "        RETURN New;" & vbCrLf
        SQL &= "    END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        ' Rows with no host or no tariff number return at once, so they never create or widen a
        ' tariff history entry.
        SQL &= "    IF NEW.Journal_Num_Tarif IS Null THEN" & vbCrLf
        SQL &= "        RETURN New;" & vbCrLf
        SQL &= "    END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    -- Ajouter ou modifier la table TSF_HistoTarif qui stocke les premiere et derniere utilisation de ce tarif" & vbCrLf
        SQL &= "    SELECT HistoTarif_Id, HistoTarif_Num_Tarif, HistoTarif_Lib, HistoTarif_Debut, HistoTarif_Fin INTO HistoTarif" & vbCrLf
        SQL &= "    FROM TSF_HistoTarif" & vbCrLf
        ' A tariff is matched on both its number and its label. For example, tariff 3 seen first
        ' as label L1 and later as L2 gets two separate history rows, each with its own date
        ' range.
        SQL &= "    WHERE HistoTarif_Num_Tarif = NEW.Journal_Num_Tarif AND HistoTarif_Lib = NEW.Journal_Lib_Tarif;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    IF NOT FOUND THEN" & vbCrLf
        SQL &= "        -- Ce tarif n'est pas dans la table TSF_HistoTarif donc on le rajoute" & vbCrLf
        SQL &= "        INSERT INTO TSF_HistoTarif (HistoTarif_Id, HistoTarif_Num_Tarif, HistoTarif_Lib, HistoTarif_Debut, HistoTarif_Fin)" & vbCrLf
        ' The first sighting stores the action date as both start and end, using an id from
        ' NextId.
        SQL &= "            VALUES (NextId('TSF_HistoTarif'), NEW.Journal_Num_Tarif, NEW.Journal_Lib_Tarif, DATE(NEW.Journal_Date_Heure_Action), DATE(NEW.Journal_Date_Heure_Action));" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    ELSE" & vbCrLf
        SQL &= "        -- Si la date action est inferieure a la date debut alors on la met a jour" & vbCrLf
        SQL &= "        IF DATE(NEW.Journal_Date_Heure_Action) < HistoTarif.HistoTarif_Debut THEN" & vbCrLf
        SQL &= "            UPDATE TSF_HistoTarif SET HistoTarif_Debut = DATE(NEW.Journal_Date_Heure_Action) WHERE HistoTarif_Id = HistoTarif.HistoTarif_Id;" & vbCrLf
        SQL &= "        END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "        -- Si la date action est superieure a la date fin alors on la met a jour" & vbCrLf
        SQL &= "        IF DATE(NEW.Journal_Date_Heure_Action) > HistoTarif.HistoTarif_Fin THEN" & vbCrLf
        SQL &= "            UPDATE TSF_HistoTarif SET HistoTarif_Fin = DATE(NEW.Journal_Date_Heure_Action) WHERE HistoTarif_Id = HistoTarif.HistoTarif_Id;" & vbCrLf
        SQL &= "        END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    END IF;" & vbCrLf
        SQL &= "" & vbCrLf
        SQL &= "    RETURN New;" & vbCrLf
        SQL &= "END ;" & vbCrLf
        SQL &= " $BODY$" & vbCrLf
        SQL &= "  LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        SQL &= "ALTER FUNCTION historiser_tarif_journal() OWNER TO postgres;" & vbCrLf

        ' A trigger and a function may share the name historiser_tarif_journal because PostgreSQL
        ' keeps triggers and functions in separate namespaces. Like the division trigger, it fires
        ' only on INSERT, so updates to journal rows leave the tariff history as it was.
        SQL &= "CREATE TRIGGER historiser_tarif_journal" & vbCrLf
        SQL &= "  AFTER INSERT" & vbCrLf
        SQL &= "  ON tsc_journal" & vbCrLf
        SQL &= "  FOR EACH ROW" & vbCrLf
        SQL &= "  EXECUTE PROCEDURE historiser_tarif_journal();" & vbCrLf

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Ajout d'une nouvelle appli
        SQL = "INSERT INTO TSF_Appli "
        SQL &= "	(Appli_Id, Appli_Lib) "
        SQL &= "VALUES ("
        ' The third new application gets the fixed identifier 30 and is added after the journal
        ' triggers exist.
        SQL &= " 30, "
        SQL &= "	'ImpressionCarte' "
        SQL &= ")"

        If BDD.ExecuteCommand(SQL, False) = False Then Return False

        ' Modification de la version de la Bdd à la fin
        SQL = "UPDATE ZZZ_Parametre "
        SQL &= " SET "
        ' The version is stored as the text '49' in the parameter table, so readers compare the
        ' value they read against this string.
        SQL &= "	Parametre_Valeur = '49' "
        SQL &= "WHERE Parametre_Nom = 'VersionBDD' "

        If BDD.ExecuteUpdate(SQL, False) = False Then Return False

        ' Only the commit makes the new schema, the parameter rows and the version number durable
        ' together. Any step that returned False earlier left them all uncommitted.
        If BDD.CommitTransaction = False Then Return False
        ' The connection is closed only after a successful commit, and a failed close also makes
        ' the method return False, even though the commit has already been made.
        If BDD.Close = False Then Return False

        Return True

    End Function

#End Region

End Class
