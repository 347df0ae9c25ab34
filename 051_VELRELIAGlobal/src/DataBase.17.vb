Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VELRELIA.Conversion
Imports VELRELIA.Controls.Interface
Imports VELRELIA.Global.DataClass

Partial Public Class DataBase

#Region "Conversion V 3.0"

    ''' <summary>
    ''' Runs the version 25 upgrade as a fixed sequence: open, begin transaction, create table,
    ''' replace two stored functions, insert a group right, update the version parameter, commit,
    ''' close. It returns True only when every call on Variables.BDD reports success. It returns
    ''' False at the first call that reports failure, leaving the remaining SQL unsent.
    ''' </summary>
    Private Shared Function UpgradeV25() As Boolean
        ' The connection is opened here and closed at the very end, so a caller must not expect it
        ' to stay open after this function returns.
        If Variables.BDD.Open() = False Then Return False
        'On commence la transaction
        If Variables.BDD.BeginTransaction(False) = False Then
            Return False
        End If
        ' One string is reused for each batch. Each batch starts with a plain assignment rather
        ' than &=, which drops the text of the previous batch.
        Dim query As String
        ' on ajoute une carte de remplacement
        query = "  CREATE TABLE tsf_carteremplace"
        query &= " ("
        query &= "    carteremplace_id numeric NOT NULL, "
        query &= "    hote_id numeric NOT NULL, "
        query &= "    carteremplace_carte int4, "
        query &= "    carteremplace_datedistrib timestamp NOT NULL, "
        query &= "    carteremplace_datedebut date NOT NULL, "
        query &= "    carteremplace_datefin date NOT NULL, "
        query &= "    carteremplace_emploi int2 NOT NULL, "
        query &= "    carteremplace_utiliseresto bool NOT NULL DEFAULT false, "
        query &= "    carteremplace_anomalie int4, "
        query &= "    carteremplace_remarque varchar(50), "
        query &= "    CONSTRAINT pk_tsf_carteremplace PRIMARY KEY (carteremplace_id), "
        ' With ON DELETE CASCADE, deleting a host in tsf_hote also removes its replacement-card
        ' rows. With ON UPDATE CASCADE, a changed hote_id is carried into this table.
        query &= "	   CONSTRAINT fk_carteremplace_hote FOREIGN KEY (hote_id)"
        query &= "		   REFERENCES tsf_hote (hote_id) MATCH SIMPLE"
        query &= "		   ON UPDATE CASCADE ON DELETE CASCADE"
        ' The statements are joined with semicolons and line breaks so the whole table script
        ' travels as one command. The ALTER, COMMENT and INDEX statements rely on the table
        ' created just before them in the same text.
        query &= " ) WITH OIDS;" & vbCrLf
        ' Makes the postgres role the owner of the new table, which requires that role to exist on
        ' the server.
        query &= " ALTER TABLE tsf_carteremplace OWNER TO postgres;" & vbCrLf
        ' Column descriptions are stored in the PostgreSQL catalog. The text avoids apostrophes,
        ' as in "l hote", because a bare single quote would end the SQL literal unless it were
        ' doubled.
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_id IS 'Id du remplacement de carte';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.hote_id IS 'Id de l hote ayant demande une carte de remplacement';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_carte IS 'Numero de la carte de remplacement';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_datedistrib IS 'Date de delivrance de la carte';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_datedebut IS 'Jour de debut de validite de cette carte';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_datefin IS 'Jour de fin de validite de cette carte (inclus)';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_emploi IS 'Emploi : 1-carte oubliee etc ...';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_utiliseresto IS 'Indique si la carte est passee au self ou a la cafet';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_anomalie IS 'Enum : Carte distribuee non validee';" & vbCrLf
        query &= " COMMENT ON COLUMN tsf_carteremplace.carteremplace_remarque IS 'Detail sur la distribution de la carte';" & vbCrLf
        ' Besides the primary key constraint, the id gets a named unique btree index. hote_id gets
        ' a plain btree index that serves lookups and joins by host.
        query &= " CREATE UNIQUE INDEX tsf_carteremplace_pk ON tsf_carteremplace Using btree (carteremplace_id);" & vbCrLf
        query &= " CREATE INDEX tsf_carteremplace_fk ON tsf_carteremplace Using btree (hote_id);" & vbCrLf
        ' The second argument is passed as False to every Execute call in this function. On
        ' failure the function returns before the stored functions are replaced.
        If Variables.BDD.ExecuteCommand(query, False) = False Then
            Return False
        End If

        'on ajoute la fonction de suppression
        query = " CREATE OR REPLACE FUNCTION deletetablesdistantes() RETURNS void AS" & vbCrLf
        ' The body is wrapped in $BODY$ dollar quoting, so the SQL inside needs no escaping of
        ' single quotes.
        query &= " $BODY$BEGIN" & vbCrLf
        query &= "	DELETE FROM TSC_JournalPhotocopie;" & vbCrLf
        query &= "	DELETE FROM RTD_Retard;" & vbCrLf
        query &= "	DELETE FROM ACC_Passage;" & vbCrLf
        query &= "	DELETE FROM ACC_RegroupementLecteur;" & vbCrLf
        query &= "	DELETE FROM ACC_Regroupement;" & vbCrLf
        query &= "	DELETE FROM ACC_HoteLecteur;" & vbCrLf
        query &= "	DELETE FROM ACC_GroupeLecteur;" & vbCrLf
        query &= "	DELETE FROM ACC_Lecteur;" & vbCrLf
        ' Blank lines only separate groups of tables in the function text and have no effect on
        ' execution.
        query &= vbCrLf
        query &= "	DELETE FROM TSF_Preparation;" & vbCrLf
        query &= "	DELETE FROM RSV_Passage;" & vbCrLf
        query &= "	DELETE FROM RSV_Reserv;" & vbCrLf
        query &= "	DELETE FROM TSC_JournalResto;" & vbCrLf
        query &= "	DELETE FROM TSF_RegimeDroitResto;" & vbCrLf
        query &= "	DELETE FROM TSF_HoteDroitResto;" & vbCrLf
        query &= "	DELETE FROM TSF_DroitRestoGrille;" & vbCrLf
        query &= "	DELETE FROM TSF_DroitResto;" & vbCrLf
        query &= vbCrLf
        query &= "	DELETE FROM TSC_Journal;" & vbCrLf
        query &= "	DELETE FROM TSC_Fqe;" & vbCrLf
        query &= "	DELETE FROM TSC_Bfm;" & vbCrLf
        query &= "	DELETE FROM AID_HoteAide;" & vbCrLf
        query &= "	DELETE FROM AID_Aide;" & vbCrLf
        query &= "	DELETE FROM AID_Source;" & vbCrLf
        query &= vbCrLf
        ' The newly created table is emptied here, ahead of TSF_Hote. Its rows are therefore gone
        ' before their host rows are deleted.
        query &= "	DELETE FROM TSF_CarteRemplace;" & vbCrLf
        query &= "	DELETE FROM TSC_HoteMajoration;" & vbCrLf
        query &= "	DELETE FROM TSC_HoteTarif;" & vbCrLf
        query &= "	DELETE FROM TSC_HoteCompte;" & vbCrLf
        query &= "	DELETE FROM TSF_HotePrioritaireOccas;" & vbCrLf
        query &= "	DELETE FROM TSF_Automatic;" & vbCrLf
        query &= "	DELETE FROM TSF_Quota;" & vbCrLf
        query &= "	DELETE FROM TSF_Opposition;" & vbCrLf
        query &= "	DELETE FROM TSF_HoteProfil;" & vbCrLf
        query &= "	DELETE FROM TSF_GroupeHote;" & vbCrLf
        query &= "	DELETE FROM TSF_Groupe;" & vbCrLf
        query &= "	DELETE FROM TSF_PlanningPresence;" & vbCrLf
        query &= "	DELETE FROM TSF_Message;" & vbCrLf
        query &= "	DELETE FROM TSF_HoteMemo;" & vbCrLf
        ' TSF_Hote is deleted before TSF_HoteInfos, and TSF_Jet before TSF_JetDistrib. This
        ' matches the columns in the import below: a host row carries hoteinfos_id and a jet row
        ' carries jetdistrib_id, so the referencing rows go first.
        query &= "	DELETE FROM TSF_Hote;" & vbCrLf
        query &= "	DELETE FROM TSF_HoteInfos;" & vbCrLf
        query &= "	DELETE FROM TSF_Division;" & vbCrLf
        query &= "	DELETE FROM TSF_Jet;" & vbCrLf
        query &= "	DELETE FROM TSF_JetDistrib;" & vbCrLf
        query &= "	DELETE FROM RTD_Grille;" & vbCrLf
        query &= "	DELETE FROM RTD_Config;" & vbCrLf
        query &= vbCrLf
        query &= "	DELETE FROM TSC_Majoration;" & vbCrLf
        query &= "	DELETE FROM TSC_Prix;" & vbCrLf
        query &= "	DELETE FROM TSC_Tarif;" & vbCrLf
        query &= "	DELETE FROM TSC_Tva;" & vbCrLf
        query &= "	DELETE FROM TSC_CptAffect;" & vbCrLf
        query &= "	DELETE FROM TSC_Compte;" & vbCrLf
        query &= "	DELETE FROM TSF_ExploitSelf;" & vbCrLf
        query &= "	DELETE FROM RSV_Config;" & vbCrLf
        query &= "	DELETE FROM ZZZ_CodageCarte;" & vbCrLf
        query &= "	DELETE FROM TSF_EtabConfig;" & vbCrLf
        query &= "	DELETE FROM TSF_Etab;" & vbCrLf
        query &= "	DELETE FROM TSF_EtabInfos;" & vbCrLf
        query &= vbCrLf
        query &= "	DELETE FROM TSC_Periode;" & vbCrLf
        query &= "	DELETE FROM TSC_AnneeCivile;" & vbCrLf
        query &= "	DELETE FROM TSF_Vacances;" & vbCrLf
        query &= "	DELETE FROM TSC_AnneeSco;" & vbCrLf
        query &= "	DELETE FROM TSF_UsersInGroupe;" & vbCrLf
        query &= "	DELETE FROM TSF_User;" & vbCrLf
        query &= "	DELETE FROM TSF_DroitGroupe;" & vbCrLf
        query &= "	DELETE FROM TSF_GroupeUser;" & vbCrLf
        query &= "	DELETE FROM TSF_Regime;" & vbCrLf
        query &= "	DELETE FROM TSF_Niveau;" & vbCrLf
        query &= "	DELETE FROM TSF_Appli;" & vbCrLf
        query &= "	DELETE FROM ZZZ_ServeurValeur;" & vbCrLf
        query &= "	DELETE FROM ZZZ_ServeurId;" & vbCrLf
        query &= "	DELETE FROM ZZZ_Passerelle;" & vbCrLf
        query &= "	DELETE FROM ZZZ_Parametre;" & vbCrLf
        query &= "	DELETE FROM ZZZ_Config;" & vbCrLf
        query &= "	DELETE FROM ZZZ_CarteSpecial;" & vbCrLf
        query &= vbCrLf
        ' A void plpgsql function still ends with a bare RETURN.
        query &= "	RETURN;" & vbCrLf
        query &= vbCrLf
        query &= "END;$BODY$" & vbCrLf
        ' VOLATILE tells PostgreSQL the function changes data, so calls are not folded or cached.
        query &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' Failure here returns before the import function is replaced. The new table then exists
        ' only inside the uncommitted transaction.
        If Variables.BDD.ExecuteCommand(query, False) = False Then
            Return False
        End If

        'on ajoute la fonction d'import
        query = "CREATE OR REPLACE FUNCTION importtables3( ""varchar"", ""varchar"", ""varchar"", ""varchar"") RETURNS void AS" & vbCrLf
        ' ALIAS FOR gives the positional parameters $1 to $4 readable names for use in the body.
        query &= "$BODY$DECLARE" & vbCrLf
        ' Connect is passed unchanged as the first argument of every dblink call, so each SELECT
        ' below runs on the remote server it designates.
        query &= "Connect ALIAS FOR $1;" & vbCrLf
        query &= "DateJour ALIAS FOR $2;" & vbCrLf
        query &= "DateDebut ALIAS FOR $3;" & vbCrLf
        query &= "DateFin ALIAS FOR $4;" & vbCrLf
        query &= vbCrLf
        query &= "BEGIN" & vbCrLf
        query &= vbCrLf
        query &= "-- Récupération des données de configuration hote + carte jetable" & vbCrLf
        query &= vbCrLf
        ' Each block copies one remote table into the local table of the same name. The remote
        ' query returns rows that are inserted with SELECT *, so local columns are filled by
        ' position.
        query &= "INSERT INTO RTD_Config" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
        ' dblink returns anonymous records, so the AS Table1(...) list names and types each
        ' column. It must match the remote columns in number and order; adding a column to a table
        ' means updating its list here.
        query &= "AS Table1(" & vbCrLf
        query &= "  config_id numeric," & vbCrLf
        query &= "  config_message_prof varchar(100)," & vbCrLf
        query &= "  config_message_tut varchar(100)," & vbCrLf
        query &= "  config_message_sms varchar(120)" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        query &= "INSERT INTO RTD_Grille" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  grille_id numeric," & vbCrLf
        ' The seven grille columns are fixed-width char(168), one per weekday, and must keep that
        ' width to line up with the local table.
        query &= "  grille_lun char(168)," & vbCrLf
        query &= "  grille_mar char(168)," & vbCrLf
        query &= "  grille_mer char(168)," & vbCrLf
        query &= "  grille_jeu char(168)," & vbCrLf
        query &= "  grille_ven char(168)," & vbCrLf
        query &= "  grille_sam char(168)," & vbCrLf
        query &= "  grille_dim char(168)," & vbCrLf
        query &= "  grille_lib varchar(20)" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' The order of the blocks puts referenced tables first: configuration and grids, then jet
        ' distributions and jets, divisions, host infos and hosts. Only after these come the
        ' host-dependent tables.
        query &= "INSERT INTO TSF_JetDistrib" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  jetdistrib_id numeric," & vbCrLf
        query &= "  jetdistrib_lib varchar(20)," & vbCrLf
        query &= "  etab_id numeric" & vbCrLf
        query &= ");"
        query &= vbCrLf
        ' The remote query spans several lines inside one SQL literal, and the line breaks become
        ' part of the text sent to the remote server.
        query &= "INSERT INTO TSF_Jet" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT * " & vbCrLf
        query &= "	FROM TSF_Jet" & vbCrLf
        ' Only jets whose Jet_Brule and Jet_Purge are both null are copied.
        query &= "	WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
        query &= "		AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  jet_id numeric," & vbCrLf
        query &= "  jetdistrib_id numeric," & vbCrLf
        query &= "  jet_cj int8," & vbCrLf
        query &= "  tarif_id numeric," & vbCrLf
        query &= "  jet_active timestamp," & vbCrLf
        query &= "  jet_brule timestamp," & vbCrLf
        query &= "  jet_purge timestamp," & vbCrLf
        query &= "  jet_utilisateur varchar(80)," & vbCrLf
        query &= "  jet_memo varchar(250)" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Divisions are copied before hosts because each host row carries a division_id.
        query &= "INSERT INTO TSF_Division" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT * " & vbCrLf
        query &= "	FROM TSF_Division" & vbCrLf
        ' Divisions flagged Division_Sortante are skipped. The host filters below treat their
        ' hosts the same way.
        query &= "	WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  division_id numeric," & vbCrLf
        query &= "  etab_id numeric," & vbCrLf
        query &= "  niveau_id numeric," & vbCrLf
        query &= "  grille_id numeric," & vbCrLf
        query &= "  division_divcod varchar(50)," & vbCrLf
        query &= "  division_lib varchar(20)," & vbCrLf
        query &= "  division_sortante bool" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' INNER JOIN to TSF_Hote means an info row is copied only when a host points to it and
        ' that host passes the same filter used for TSF_Hote below.
        query &= "INSERT INTO TSF_HoteInfos" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
        query &= "	FROM TSF_HoteInfos" & vbCrLf
        ' The link goes from the host to its info row through HoteInfos_Id, the same column the
        ' host block below copies.
        query &= "		INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id" & vbCrLf
        ' LEFT JOIN keeps hosts that have no division; for them the Division columns are null and
        ' only the Division_Id IS Null branch can admit them.
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' This host filter recurs in every host-dependent block: not deleted, exit date null or
        ' later than DateJour, and either no division or a division that is not Division_Sortante.
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        ' ''' closes the literal with a quote, || appends the parameter text, and ''' reopens with
        ' a quote. If DateJour holds the text D, the remote server receives Hote_Date_Sortie >
        ' 'D'. D must therefore be text that the remote server reads as a date.
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  hoteinfos_id numeric," & vbCrLf
        query &= "  hoteinfos_tel_dom varchar(20)," & vbCrLf
        query &= "  hoteinfos_tel_bur varchar(20)," & vbCrLf
        query &= "  hoteinfos_erenom varchar(30)," & vbCrLf
        query &= "  hoteinfos_erepre varchar(30)," & vbCrLf
        query &= "  hoteinfos_ereadr1 varchar(30)," & vbCrLf
        query &= "  hoteinfos_ereadr2 varchar(30)," & vbCrLf
        query &= "  hoteinfos_erelcom varchar(30)," & vbCrLf
        query &= "  hoteinfos_erecld char(6)," & vbCrLf
        query &= "  hoteinfos_elenoet char(5)," & vbCrLf
        query &= "  hoteinfos_ereno char(5)," & vbCrLf
        query &= "  hoteinfos_mail1 varchar(50)," & vbCrLf
        query &= "  hoteinfos_mail2 varchar(50)," & vbCrLf
        query &= "  hoteinfos_web varchar(50)," & vbCrLf
        query &= "  hoteinfos_identifiant varchar(15)," & vbCrLf
        query &= "  hoteinfos_annexe varchar(20)," & vbCrLf
        query &= "  hoteinfos_gsm varchar(14)," & vbCrLf
        query &= "  hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
        query &= "  hoteinfos_corres_debut date," & vbCrLf
        query &= "  hoteinfos_corres_fin date," & vbCrLf
        query &= "  hoteinfos_redoublant bool," & vbCrLf
        query &= "  hoteinfos_tag1 varchar(50)," & vbCrLf
        query &= "  hoteinfos_tag2 varchar(50)," & vbCrLf
        query &= "  hoteinfos_lastmodif date," & vbCrLf
        query &= "  hoteinfos_bookmark1 bool," & vbCrLf
        query &= "  hoteinfos_bookmark2 bool," & vbCrLf
        query &= "  hoteinfos_bookmark3 bool," & vbCrLf
        query &= "  hoteinfos_creation date," & vbCrLf
        query &= "  hoteinfos_immatriculation varchar(25)," & vbCrLf
        query &= "  hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
        query &= "  hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
        query &= "  hoteinfos_erenom_bis varchar(30)," & vbCrLf
        query &= "  hoteinfos_erepre_bis varchar(30)," & vbCrLf
        query &= "  hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
        query &= "  hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
        query &= "  hoteinfos_erecld_bis char(6)," & vbCrLf
        query &= "  hoteinfos_erelcom_bis varchar(30)," & vbCrLf
        query &= "  hoteinfos_mail2_bis varchar(50)," & vbCrLf
        query &= "  hoteinfos_gsm_tuteur_bis varchar(15)" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Hosts are inserted after divisions and host infos, the two tables their division_id and
        ' hoteinfos_id point to in this function.
        query &= "INSERT INTO TSF_Hote" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
        query &= "	FROM TSF_Hote" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  hote_id numeric," & vbCrLf
        query &= "  regime_id numeric," & vbCrLf
        query &= "  division_id numeric," & vbCrLf
        query &= "  etab_id numeric," & vbCrLf
        query &= "  hoteinfos_id numeric," & vbCrLf
        query &= "  hote_elecom int2," & vbCrLf
        query &= "  hote_elenom varchar(25)," & vbCrLf
        query &= "  hote_elepre varchar(25)," & vbCrLf
        query &= "  hote_carte int4," & vbCrLf
        query &= "  hote_carte2 varchar(20)," & vbCrLf
        query &= "  hote_mode int2," & vbCrLf
        query &= "  hote_carte_pass bool," & vbCrLf
        query &= "  hote_elesexe char(1)," & vbCrLf
        query &= "  hote_photo varchar(100)," & vbCrLf
        query &= "  hote_cas_particulier bool," & vbCrLf
        query &= "  hote_naissance date," & vbCrLf
        query &= "  hote_fiche_bloque bool," & vbCrLf
        query &= "  hote_supprime bool," & vbCrLf
        query &= "  hote_cache bool," & vbCrLf
        query &= "  hote_carte_codee int4," & vbCrLf
        query &= "  hote_date_sortie date," & vbCrLf
        query &= "  hote_carte_expiration date," & vbCrLf
        query &= "  hote_pwd varchar(10)" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Memos are copied through an INNER JOIN to their host, so memos of hosts excluded by the
        ' filter stay behind.
        query &= "INSERT INTO TSF_HoteMemo" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
        query &= "	FROM TSF_HoteMemo" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_HoteMemo.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  hotememo_id numeric," & vbCrLf
        query &= "  hote_id numeric," & vbCrLf
        query &= "  hotememo_memo1 text," & vbCrLf
        query &= "  hotememo_memo2 text," & vbCrLf
        query &= "  hotememo_memo3 text" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' A message is kept only if its display end date is on or after DateJour or is null, and
        ' its host passes the common host filter.
        query &= "INSERT INTO TSF_Message" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
        query &= "	FROM TSF_Message" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_Message.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' The message date test is ANDed with the host filter, so both must hold for a row to be
        ' copied.
        query &= "	WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
        query &= "		OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
        query &= "	AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  message_id numeric," & vbCrLf
        query &= "  message_lib varchar(60)," & vbCrLf
        query &= "  message_aff_debut date," & vbCrLf
        query &= "  message_aff_fin date," & vbCrLf
        query &= "  hote_id numeric" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Presence planning is limited to the range from DateDebut to DateFin, both ends included,
        ' in addition to the host filter.
        query &= "INSERT INTO TSF_PlanningPresence" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
        query &= "	FROM TSF_PlanningPresence" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_PlanningPresence.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' Example: with DateDebut D1 and DateFin D2, a presence dated exactly D1 or D2 is copied,
        ' while one dated the day after D2 is not.
        query &= "	WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
        query &= "			AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "			AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "				OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "			AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "				OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  planningpresence_id numeric," & vbCrLf
        query &= "  planningpresence_date date," & vbCrLf
        query &= "  hote_id numeric" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Groups are copied without any filter. They must be present before TSF_GroupeHote and
        ' TSF_HoteProfil rows that carry a groupe_id.
        query &= "INSERT INTO TSF_Groupe" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  groupe_id numeric," & vbCrLf
        query &= "  groupe_lib varchar(20)," & vbCrLf
        query &= "  groupe_note varchar(50)" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Host-to-group links are copied only for hosts that pass the host filter.
        query &= "INSERT INTO TSF_GroupeHote" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
        query &= "	FROM TSF_GroupeHote" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  groupe_id numeric," & vbCrLf
        query &= "  hote_id numeric" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Profile rows carry both hote_id and groupe_id, so they come after TSF_Groupe and
        ' TSF_Hote in this function.
        query &= "INSERT INTO TSF_HoteProfil" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
        query &= "	FROM TSF_HoteProfil" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  hoteprofil_id numeric," & vbCrLf
        query &= "  hote_id numeric," & vbCrLf
        query &= "  groupe_id numeric," & vbCrLf
        query &= "  hoteprofil_pass_max_passages int2," & vbCrLf
        query &= "  hoteprofil_pass_self_valid date," & vbCrLf
        query &= "  hoteprofil_pass_self_repas int2," & vbCrLf
        query &= "  hoteprofil_pass_acces_valid date," & vbCrLf
        query &= "  hoteprofil_reserve int2," & vbCrLf
        query &= "  hoteprofil_self int2," & vbCrLf
        query &= "  hoteprofil_general int2," & vbCrLf
        query &= "  hoteprofil_acces int2," & vbCrLf
        query &= "  hoteprofil_cafeteria int2," & vbCrLf
        query &= "  hoteprofil_forfait_module int2," & vbCrLf
        query &= "  config_id numeric," & vbCrLf
        query &= "  hoteprofil_photocopie int2," & vbCrLf
        query &= "  hoteprofil_photocopie_mntnegatif integer," & vbCrLf
        query &= "  hoteprofil_photocopie_debut date," & vbCrLf
        query &= "  hoteprofil_photocopie_fin date" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' An opposition is kept while its end date is on or after DateJour or is null, and only
        ' for a host that passes the host filter.
        query &= "INSERT INTO TSF_Opposition" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
        query &= "	FROM TSF_Opposition" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_Opposition.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        ' The opposition date test is ANDed with the host filter, so an open-ended opposition on
        ' an excluded host is still left behind.
        query &= "	WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || '''" & vbCrLf
        query &= "		OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "			AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "				OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "			AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "				OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  opposition_id numeric," & vbCrLf
        query &= "  hote_id numeric," & vbCrLf
        query &= "  appli_id numeric," & vbCrLf
        query &= "  groupe_id numeric," & vbCrLf
        query &= "  opposition_debut date," & vbCrLf
        query &= "  opposition_raison varchar(50)," & vbCrLf
        query &= "  opposition_usage int2," & vbCrLf
        query &= "  opposition_borne int2," & vbCrLf
        query &= "  opposition_fin date" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' A quota may belong to a jet or to a host, so both joins are LEFT JOINs and the WHERE
        ' decides which side qualifies the row.
        query &= "INSERT INTO TSF_Quota" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
        query &= "	FROM TSF_Quota" & vbCrLf
        ' The join to TSF_Jet mirrors the jet filter used for TSF_Jet above, so a kept quota never
        ' points to a jet that was not copied.
        query &= "		LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Hote ON TSF_Quota.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || '''" & vbCrLf
        query &= "			OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
        ' Trace: a quota with Jet_Id set on a live jet and no host passes the first branch. For a
        ' quota with only a host, Jet_Id IS NOT Null is false, so the host filter alone decides.
        ' An unmatched host gives null for Hote_Supprime, which never satisfies the second branch.
        query &= "		AND ((TSF_Quota.Jet_Id IS NOT Null" & vbCrLf
        query &= "			AND TSF_Jet.Jet_Brule IS Null" & vbCrLf
        query &= "			AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
        ' The host branch repeats the common host filter, nested one level deeper because it is
        ' ORed with the jet branch.
        query &= "			OR (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "				AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "					OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "				AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "					OR TSF_Division.Division_Sortante = False)))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  quota_id numeric," & vbCrLf
        query &= "  hote_id numeric," & vbCrLf
        query &= "  appli_id numeric," & vbCrLf
        query &= "  groupe_id numeric," & vbCrLf
        query &= "  quota_qte int4," & vbCrLf
        query &= "  quota_mnt int4," & vbCrLf
        query &= "  quota_borne int2," & vbCrLf
        query &= "  quota_usage int2," & vbCrLf
        query &= "  quota_debut date," & vbCrLf
        query &= "  quota_fin date," & vbCrLf
        query &= "  jet_id numeric," & vbCrLf
        query &= "  quota_frequence int2" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Automatic actions are copied only for hosts passing the host filter, with no date
        ' condition on the action itself.
        query &= "INSERT INTO TSF_Automatic" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
        query &= "	FROM TSF_Automatic" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_Automatic.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  automatic_id numeric," & vbCrLf
        query &= "  hote_id numeric," & vbCrLf
        query &= "  automatic_debut date," & vbCrLf
        query &= "  automatic_raison varchar(50)," & vbCrLf
        query &= "  automatic_action int2," & vbCrLf
        query &= "  automatic_borne int2" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Priority dates are copied for every date, not limited by DateJour, as long as the host
        ' passes the filter.
        query &= "INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
        query &= "	FROM TSF_HotePrioritaireOccas" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_HotePrioritaireOccas.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  hoteprioritaireoccas_id numeric," & vbCrLf
        query &= "  hote_id numeric," & vbCrLf
        query &= "  hoteprioritaireoccas_usage int2," & vbCrLf
        query &= "  hoteprioritaireoccas_date date" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' Account balances keep their periode_id. No period table is imported in this function, so
        ' those periods must already exist locally.
        query &= "INSERT INTO TSC_HoteCompte" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSC_HoteCompte.*" & vbCrLf
        query &= "	FROM TSC_HoteCompte" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSC_HoteCompte.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  compte_id numeric," & vbCrLf
        query &= "  hote_id numeric," & vbCrLf
        query &= "  hotecompte_solde int8," & vbCrLf
        query &= "  hotecompte_date date," & vbCrLf
        query &= "  periode_id numeric" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' The tariff links hold only the two key columns, with no date condition.
        query &= "INSERT INTO TSC_HoteTarif" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
        query &= "	FROM TSC_HoteTarif" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  tarif_id numeric," & vbCrLf
        query &= "  hote_id numeric" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' The surcharge links likewise hold only the two key columns.
        query &= "INSERT INTO TSC_HoteMajoration" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
        query &= "	FROM TSC_HoteMajoration" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSC_HoteMajoration.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        query &= "AS Table1(" & vbCrLf
        query &= "  majoration_id numeric," & vbCrLf
        query &= "  hote_id numeric" & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' This block is what the version 25 import adds. Replacement cards follow their host, so
        ' cards of deleted, departed or Division_Sortante hosts are not copied.
        query &= "INSERT INTO TSF_CarteRemplace" & vbCrLf
        query &= "SELECT *" & vbCrLf
        query &= "FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
        query &= "	FROM TSF_CarteRemplace" & vbCrLf
        query &= "		INNER JOIN TSF_Hote ON TSF_CarteRemplace.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
        query &= "		LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & vbCrLf
        query &= "	WHERE (TSF_Hote.Hote_Supprime = False" & vbCrLf
        query &= "		AND (TSF_Hote.Hote_Date_Sortie IS Null" & vbCrLf
        query &= "			OR TSF_Hote.Hote_Date_Sortie > ''' || DateJour || ''')" & vbCrLf
        query &= "		AND (TSF_Hote.Division_Id IS Null" & vbCrLf
        query &= "			OR TSF_Division.Division_Sortante = False))')" & vbCrLf
        ' The list repeats the columns of the tsf_carteremplace table created at the start of this
        ' function, in the same order, so SELECT * lines up with the local table.
        query &= "AS Table1(" & vbCrLf
        query &= "  carteremplace_id numeric, " & vbCrLf
        query &= "  hote_id numeric, " & vbCrLf
        query &= "  carteremplace_carte int4, " & vbCrLf
        query &= "  carteremplace_datedistrib timestamp, " & vbCrLf
        query &= "  carteremplace_datedebut date, " & vbCrLf
        query &= "  carteremplace_datefin date, " & vbCrLf
        query &= "  carteremplace_emploi int2, " & vbCrLf
        query &= "  carteremplace_utiliseresto bool, " & vbCrLf
        query &= "  carteremplace_anomalie int4, " & vbCrLf
        query &= "  carteremplace_remarque varchar(50) " & vbCrLf
        query &= ");" & vbCrLf
        query &= vbCrLf
        ' RETURN ends the void function once every INSERT has run.
        query &= "RETURN;" & vbCrLf
        query &= vbCrLf
        query &= "END;$BODY$" & vbCrLf
        query &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
        ' ALTER FUNCTION must repeat the four argument types, because PostgreSQL identifies a
        ' function by its name together with its argument types.
        query &= "ALTER FUNCTION importtables3(""varchar"", ""varchar"", ""varchar"", ""varchar"") OWNER TO postgres;" & vbCrLf
        ' A failure leaves the import function unchanged once the transaction is not committed.
        If Variables.BDD.ExecuteCommand(query, False) = False Then
            Return False
        End If

        ' Ajout d'un droit par defaut aux droits de groupe
        query = "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
        ' & turns the integers into text, so this line yields VALUES (NextId('TSF_DroitGroupe'),
        ' 1,17, 2, Null ); with DroitGroupe_Particularite left null.
        query &= "    VALUES (NextId('TSF_DroitGroupe'), 1," & 17 & ", " & 2 & ", Null ); " & vbCrLf
        ' The insert runs inside the same transaction, so it is kept only if the version update
        ' and commit below also succeed.
        If Variables.BDD.ExecuteInsert(query, False) = False Then Return False

        ' MAJ du numéro de version
        query = "UPDATE ZZZ_Parametre "
        query &= " SET "
        ' vbTab is only whitespace in the SQL. The built statement reads UPDATE ZZZ_Parametre
        ' SET, a tab, Parametre_Valeur = '25' WHERE Parametre_Nom = 'VersionBDD'.
        query &= vbTab & "Parametre_Valeur = '25' "
        query &= "WHERE Parametre_Nom = 'VersionBDD' "
        ' The version is stored as the text '25' in Parametre_Valeur and matched by the parameter
        ' name VersionBDD.
        If Variables.BDD.ExecuteUpdate(query, False) = False Then
            Return False
        End If

        ' Fin du traitement
        If Variables.BDD.CommitTransaction = False Then
            Return False
        End If
        ' Closing happens only after a successful commit. An earlier failure returns with the
        ' connection still open.
        If Variables.BDD.Close() = False Then
            Return False
        End If

        ' Reached only when every step, the commit and the close all reported success.
        Return True
    End Function

#End Region

End Class
