' Upgrades the database to version 41 inside one transaction, using the shared BDD helper for
' every step. It clears Quota_Fin on TSF_Quota rows that carry a Jet_Id, adds the
' message_date_lecture and message_acquitte columns to tsf_message and sets message_acquitte to
' False on existing rows. It then redefines the plpgsql function importtables3, whose TSF_Message
' copy now lists those two columns, and finally writes '41' into the VersionBDD parameter. Steps
' run in a fixed order and each one must succeed; the first failure makes UpgradeV41 return False
' at once and skips every later step, including the commit.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports System.Security.Cryptography

Imports System.ServiceProcess

Partial Public Class DataBase

#Region "UpgradeV41"

    ' Mise à jour de la base en V41
    ' ------------------------------
    ' Creation des nouveaux champs
    Private Shared Function UpgradeV41() As Boolean

        ' Ouverture de la base
        If Not BDD.Open() Then
            ' A False from BDD.Open ends the upgrade before any statement runs; the caller only
            ' gets False, with no detail on which step failed.
            Return False
        Else
            ' Démarrage de la transaction
            If Not BDD.BeginTransaction(False) Then
                ' Everything from here to CommitTransaction runs in this one transaction, so the
                ' data updates, the new columns, the new function body and the version value are
                ' committed together.
                Return False
            Else

                ' On met à null les quotas_fin des jetables
                Dim Req As String = "UPDATE TSF_Quota "
                ' There is no date test: every TSF_Quota row with a Jet_Id gets a Null end date,
                ' and rows whose Jet_Id is Null keep theirs. importtables3 below keeps quotas
                ' whose Quota_Fin is Null, so after this update these rows pass its date test for
                ' any DateJour.
                Req &= " SET Quota_Fin = Null "
                Req &= " WHERE Jet_Id Is Not Null"
                ' A failed update returns False immediately, so none of the following statements
                ' are run.
                If Not BDD.ExecuteUpdate(Req, False) Then
                    Return False
                End If

                ' Ajout des colonnes "message_date_lecture" et "message_acquitte" dans la table
                ' "tsf_message"
                Req = "ALTER TABLE tsf_message ADD COLUMN message_date_lecture timestamp without time zone;" & ControlChars.CrLf
                ' SET STORAGE PLAIN makes PostgreSQL keep the column values inline and
                ' uncompressed. Existing rows get Null in the new column until a later statement
                ' fills it.
                Req &= "ALTER TABLE tsf_message ALTER COLUMN message_date_lecture SET STORAGE PLAIN;" & ControlChars.CrLf
                Req &= "COMMENT ON COLUMN tsf_message.message_date_lecture IS 'Date / Heure de lecture au Kiosk du message';" & ControlChars.CrLf
                ' message_acquitte is added without a default, so every existing message holds
                ' Null here; the UPDATE further down replaces that Null with False.
                Req &= "ALTER TABLE tsf_message ADD COLUMN message_acquitte boolean;" & ControlChars.CrLf
                Req &= "ALTER TABLE tsf_message ALTER COLUMN message_acquitte SET STORAGE PLAIN;" & ControlChars.CrLf
                Req &= "COMMENT ON COLUMN tsf_message.message_acquitte IS 'Message acquitté au Kiosk';" & ControlChars.CrLf
                ' The six DDL statements are joined with CrLf and sent in a single ExecuteCommand
                ' call, so they rely on the semicolons to separate them. If the batch fails, the
                ' method returns False before any data update on tsf_message.
                If Not BDD.ExecuteCommand(Req, False) Then
                    Return False
                End If

                ' On met les tsf_message.message_acquitte à false
                Req = "UPDATE TSF_Message "
                ' There is no WHERE clause, so every existing message becomes not acknowledged.
                ' For example, with three messages in the table, all three end with
                ' Message_Acquitte = False and message_date_lecture still Null.
                Req &= " SET Message_Acquitte = False "
                If Not BDD.ExecuteUpdate(Req, False) Then
                    Return False
                End If

                ' Mise à jour de la fonction SQL ImportTables3()
                Req = "CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" & ControlChars.CrLf
                ' The argument list is the same seven character varying parameters as the ALTER
                ' FUNCTION at the end, so CREATE OR REPLACE replaces a function with that
                ' signature instead of adding an overload. The body is held between $BODY$
                ' markers, which lets it contain single quotes without escaping the outer
                ' definition.
                Req &= " RETURNS void AS" & ControlChars.CrLf
                Req &= "$BODY$DECLARE" & ControlChars.CrLf
                ' The seven positional parameters get names. Connect is passed to each dblink call
                ' as the connection. The date and filter values are concatenated as text into the
                ' remote query strings, or passed on to get_importwhere.
                Req &= " Connect ALIAS FOR $1;" & ControlChars.CrLf
                Req &= " DateJour ALIAS FOR $2;" & ControlChars.CrLf
                Req &= " DateDebut ALIAS FOR $3;" & ControlChars.CrLf
                Req &= " DateFin ALIAS FOR $4;" & ControlChars.CrLf
                Req &= " AppliUsed ALIAS FOR $5;" & ControlChars.CrLf
                Req &= " CptAffectUsed ALIAS FOR $6;" & ControlChars.CrLf
                Req &= " AvecAide ALIAS FOR $7;" & ControlChars.CrLf
                ' The body is a sequence of INSERT ... SELECT * FROM dblink(...) statements and
                ' contains no DELETE, so each INSERT adds to whatever the local table already
                ' holds. Tables whose id columns are used by later ones (grille_id, division_id,
                ' hoteinfos_id, hote_id, groupe_id, config_id, jet_id) are loaded first.
                Req &= "BEGIN" & ControlChars.CrLf
                Req &= " -- Récupération des données de configuration hote + carte jetable" & ControlChars.CrLf

                ' Récupération des données de configuration des hotes et des cartes jetables
                Req &= " INSERT INTO RTD_Config" & ControlChars.CrLf
                ' dblink returns untyped records, so the AS Table1(...) list must give every
                ' column of the remote result in order with its type. SELECT * then inserts by
                ' position, so the list must also match the local table's column order.
                Req &= " SELECT *" & ControlChars.CrLf
                ' No filter is applied, so the whole remote RTD_Config table is copied.
                Req &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " config_id numeric," & ControlChars.CrLf
                Req &= " config_message_prof varchar(100)," & ControlChars.CrLf
                Req &= " config_message_tut varchar(100)," & ControlChars.CrLf
                Req &= " config_message_sms varchar(120)" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' RTD_Grille is copied whole. Its seven day columns are fixed-width char(168) and
                ' must be declared with that type here.
                Req &= " INSERT INTO RTD_Grille" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " grille_id numeric," & ControlChars.CrLf
                Req &= " grille_lun char(168)," & ControlChars.CrLf
                Req &= " grille_mar char(168)," & ControlChars.CrLf
                Req &= " grille_mer char(168)," & ControlChars.CrLf
                Req &= " grille_jeu char(168)," & ControlChars.CrLf
                Req &= " grille_ven char(168)," & ControlChars.CrLf
                Req &= " grille_sam char(168)," & ControlChars.CrLf
                Req &= " grille_dim char(168)," & ControlChars.CrLf
                Req &= " grille_lib varchar(20)" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' TSF_JetDistrib is copied whole, with no condition on etab_id.
                Req &= " INSERT INTO TSF_JetDistrib" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " jetdistrib_id numeric," & ControlChars.CrLf
                Req &= " jetdistrib_lib varchar(20)," & ControlChars.CrLf
                Req &= " etab_id numeric" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération des cartes jetables non brûlées et non purgées
                Req &= " INSERT INTO TSF_Jet" & ControlChars.CrLf
                ' The remote query text spans several lines; the CrLf characters sit inside
                ' dblink's quoted string and act as plain SQL whitespace there.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT * " & ControlChars.CrLf
                Req &= " FROM TSF_Jet" & ControlChars.CrLf
                ' Only Jet rows whose Jet_Brule and Jet_Purge are both Null are copied. A row with
                ' either timestamp set stays on the remote side.
                Req &= " WHERE (TSF_Jet.Jet_Brule IS Null" & ControlChars.CrLf
                Req &= " AND TSF_Jet.Jet_Purge IS Null)')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " jet_id numeric," & ControlChars.CrLf
                Req &= " jetdistrib_id numeric," & ControlChars.CrLf
                ' jet_cj is declared int8, unlike the numeric id columns, and must keep that type
                ' to match the remote column.
                Req &= " jet_cj int8," & ControlChars.CrLf
                Req &= " tarif_id numeric," & ControlChars.CrLf
                Req &= " jet_active timestamp," & ControlChars.CrLf
                Req &= " jet_brule timestamp," & ControlChars.CrLf
                Req &= " jet_purge timestamp," & ControlChars.CrLf
                Req &= " jet_utilisateur varchar(80)," & ControlChars.CrLf
                Req &= " jet_memo varchar(250)" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération des divisions non sortantes
                Req &= " INSERT INTO TSF_Division" & ControlChars.CrLf
                ' The test Division_Sortante = False also leaves out rows where Division_Sortante
                ' is Null, because that comparison yields Null and not True.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT * " & ControlChars.CrLf
                Req &= " FROM TSF_Division" & ControlChars.CrLf
                Req &= " WHERE TSF_Division.Division_Sortante = False')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " division_id numeric," & ControlChars.CrLf
                Req &= " etab_id numeric," & ControlChars.CrLf
                Req &= " niveau_id numeric," & ControlChars.CrLf
                Req &= " grille_id numeric," & ControlChars.CrLf
                Req &= " division_divcod varchar(50)," & ControlChars.CrLf
                Req &= " division_lib varchar(20)," & ControlChars.CrLf
                Req &= " division_sortante bool" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_HoteInfos" & ControlChars.CrLf
                ' The WHERE clause is built when the function runs. The quoted text is closed, the
                ' result of get_importwhere is concatenated with ||, and the quote is reopened.
                ' get_importwhere runs in the local database before dblink sends the text, and its
                ' result is used as raw SQL, so it must be a boolean expression valid against the
                ' named table.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & ControlChars.CrLf
                Req &= " FROM TSF_HoteInfos" & ControlChars.CrLf
                ' With the table name 'TSF_HoteInfos', the remote text becomes SELECT
                ' TSF_HoteInfos.* FROM TSF_HoteInfos WHERE followed by whatever get_importwhere
                ' returned.
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                ' This column list has to follow the remote and local TSF_HoteInfos definitions
                ' column for column, including the _bis columns and the trailing hoteinfos_ine and
                ' hoteinfos_numelv.
                Req &= " hoteinfos_id numeric," & ControlChars.CrLf
                Req &= " hoteinfos_tel_dom varchar(20)," & ControlChars.CrLf
                Req &= " hoteinfos_tel_bur varchar(20)," & ControlChars.CrLf
                Req &= " hoteinfos_erenom varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_erepre varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_ereadr1 varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_ereadr2 varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_erelcom varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_erecld char(6)," & ControlChars.CrLf
                Req &= " hoteinfos_elenoet char(5)," & ControlChars.CrLf
                Req &= " hoteinfos_ereno char(5)," & ControlChars.CrLf
                Req &= " hoteinfos_mail1 varchar(50)," & ControlChars.CrLf
                Req &= " hoteinfos_mail2 varchar(50)," & ControlChars.CrLf
                Req &= " hoteinfos_web varchar(50)," & ControlChars.CrLf
                Req &= " hoteinfos_identifiant varchar(15)," & ControlChars.CrLf
                Req &= " hoteinfos_annexe varchar(20)," & ControlChars.CrLf
                Req &= " hoteinfos_gsm varchar(14)," & ControlChars.CrLf
                Req &= " hoteinfos_gsm_tuteur varchar(15)," & ControlChars.CrLf
                Req &= " hoteinfos_corres_debut date," & ControlChars.CrLf
                Req &= " hoteinfos_corres_fin date," & ControlChars.CrLf
                Req &= " hoteinfos_redoublant bool," & ControlChars.CrLf
                Req &= " hoteinfos_tag1 varchar(50)," & ControlChars.CrLf
                Req &= " hoteinfos_tag2 varchar(50)," & ControlChars.CrLf
                Req &= " hoteinfos_lastmodif date," & ControlChars.CrLf
                Req &= " hoteinfos_bookmark1 bool," & ControlChars.CrLf
                Req &= " hoteinfos_bookmark2 bool," & ControlChars.CrLf
                Req &= " hoteinfos_bookmark3 bool," & ControlChars.CrLf
                Req &= " hoteinfos_creation date," & ControlChars.CrLf
                Req &= " hoteinfos_immatriculation varchar(25)," & ControlChars.CrLf
                Req &= " hoteinfos_tel_dom_bis varchar(20)," & ControlChars.CrLf
                Req &= " hoteinfos_tel_bur_bis varchar(20)," & ControlChars.CrLf
                Req &= " hoteinfos_erenom_bis varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_erepre_bis varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_ereadr1_bis varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_ereadr2_bis varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_erecld_bis char(6)," & ControlChars.CrLf
                Req &= " hoteinfos_erelcom_bis varchar(30)," & ControlChars.CrLf
                Req &= " hoteinfos_mail2_bis varchar(50)," & ControlChars.CrLf
                Req &= " hoteinfos_gsm_tuteur_bis varchar(15)," & ControlChars.CrLf
                Req &= " hoteinfos_ine char(11)," & ControlChars.CrLf
                Req &= " hoteinfos_numelv numeric" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_Hote" & ControlChars.CrLf
                ' TSF_Hote uses the same pattern but passes 'TSF_Hote' as the table name, so
                ' get_importwhere can return a condition specific to that table.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & ControlChars.CrLf
                Req &= " FROM TSF_Hote" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                Req &= " regime_id numeric," & ControlChars.CrLf
                Req &= " division_id numeric," & ControlChars.CrLf
                Req &= " etab_id numeric," & ControlChars.CrLf
                Req &= " hoteinfos_id numeric," & ControlChars.CrLf
                ' The small-integer and int4 card columns (hote_elecom, hote_carte,
                ' hote_carte_codee) must keep these exact types, or dblink rejects the result as
                ' not matching.
                Req &= " hote_elecom int2," & ControlChars.CrLf
                Req &= " hote_elenom varchar(25)," & ControlChars.CrLf
                Req &= " hote_elepre varchar(25)," & ControlChars.CrLf
                Req &= " hote_carte int4," & ControlChars.CrLf
                Req &= " hote_carte2 varchar(20)," & ControlChars.CrLf
                Req &= " hote_mode int2," & ControlChars.CrLf
                Req &= " hote_carte_pass bool," & ControlChars.CrLf
                Req &= " hote_elesexe char(1)," & ControlChars.CrLf
                Req &= " hote_photo varchar(100)," & ControlChars.CrLf
                Req &= " hote_cas_particulier bool," & ControlChars.CrLf
                Req &= " hote_naissance date," & ControlChars.CrLf
                Req &= " hote_fiche_bloque bool," & ControlChars.CrLf
                Req &= " hote_supprime bool," & ControlChars.CrLf
                Req &= " hote_cache bool," & ControlChars.CrLf
                Req &= " hote_carte_codee int4," & ControlChars.CrLf
                Req &= " hote_date_sortie date," & ControlChars.CrLf
                Req &= " hote_carte_expiration date," & ControlChars.CrLf
                Req &= " hote_pwd varchar(10)," & ControlChars.CrLf
                Req &= " hote_carte3 varchar(20)" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_HoteMemo" & ControlChars.CrLf
                ' The three memo columns are declared as text, so memo contents of any length come
                ' through.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & ControlChars.CrLf
                Req &= " FROM TSF_HoteMemo" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " hotememo_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                Req &= " hotememo_memo1 text," & ControlChars.CrLf
                Req &= " hotememo_memo2 text, " & ControlChars.CrLf
                Req &= " hotememo_memo3 text " & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_Message" & ControlChars.CrLf
                ' Inside the function's quoted string, three quotes close the literal while
                ' emitting one quote. The remote text therefore reads Message_Aff_Fin >= 'X' when
                ' DateJour is X, with the date compared as a quoted literal.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & ControlChars.CrLf
                Req &= " FROM TSF_Message" & ControlChars.CrLf
                Req &= " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & ControlChars.CrLf
                ' A message is kept if its display end is on or after DateJour or is open-ended,
                ' and if it also satisfies the get_importwhere condition for TSF_Message.
                Req &= " OR TSF_Message.Message_Aff_Fin IS Null)" & ControlChars.CrLf
                Req &= " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " message_id numeric," & ControlChars.CrLf
                Req &= " message_lib varchar(60)," & ControlChars.CrLf
                Req &= " message_aff_debut date," & ControlChars.CrLf
                Req &= " message_aff_fin date," & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                ' The last two columns are the ones added to tsf_message above. The remote
                ' TSF_Message must have them as well, since the dblink result has to match this
                ' list column for column.
                Req &= " message_date_lecture timestamp," & ControlChars.CrLf
                Req &= " message_acquitte boolean" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération des plannings de présence des hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_PlanningPresence" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & ControlChars.CrLf
                Req &= " FROM TSF_PlanningPresence" & ControlChars.CrLf
                ' Plannings between DateDebut and DateFin, both bounds included, are kept. For
                ' example, with DateDebut = A and DateFin = B, a row dated exactly B is copied.
                Req &= " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & ControlChars.CrLf
                Req &= " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & ControlChars.CrLf
                Req &= " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " planningpresence_id numeric," & ControlChars.CrLf
                Req &= " planningpresence_date date," & ControlChars.CrLf
                Req &= " hote_id numeric" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération des groupes
                Req &= " INSERT INTO TSF_Groupe" & ControlChars.CrLf
                ' TSF_Groupe is copied whole, with no get_importwhere filter, so every group
                ' exists locally before TSF_GroupeHote rows that name it are inserted.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " groupe_id numeric," & ControlChars.CrLf
                Req &= " groupe_lib varchar(20)," & ControlChars.CrLf
                Req &= " groupe_note varchar(50)" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_GroupeHote" & ControlChars.CrLf
                ' TSF_GroupeHote carries only the two ids and is filtered by get_importwhere for
                ' its own table name.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & ControlChars.CrLf
                Req &= " FROM TSF_GroupeHote" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " groupe_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_HoteProfil" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & ControlChars.CrLf
                Req &= " FROM TSF_HoteProfil" & ControlChars.CrLf
                ' The remote inner join on TSF_Hote lets the condition built for 'TSF_HoteProfil'
                ' test Hote columns. Profiles with no matching Hote are dropped, and only the
                ' profile columns are returned because of TSF_HoteProfil.*.
                Req &= " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " hoteprofil_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                Req &= " groupe_id numeric," & ControlChars.CrLf
                Req &= " hoteprofil_pass_max_passages int2," & ControlChars.CrLf
                Req &= " hoteprofil_pass_self_valid date," & ControlChars.CrLf
                Req &= " hoteprofil_pass_self_repas int2," & ControlChars.CrLf
                Req &= " hoteprofil_pass_acces_valid date," & ControlChars.CrLf
                Req &= " hoteprofil_reserve int2," & ControlChars.CrLf
                Req &= " hoteprofil_self int2," & ControlChars.CrLf
                Req &= " hoteprofil_general int2," & ControlChars.CrLf
                Req &= " hoteprofil_acces int2," & ControlChars.CrLf
                Req &= " hoteprofil_cafeteria int2," & ControlChars.CrLf
                Req &= " hoteprofil_forfait_module int2," & ControlChars.CrLf
                ' config_id sits between the int2 columns rather than next to the ids, and the
                ' declared order must keep that position to match SELECT *.
                Req &= " config_id numeric," & ControlChars.CrLf
                Req &= " hoteprofil_photocopie int2," & ControlChars.CrLf
                Req &= " hoteprofil_photocopie_mntnegatif integer," & ControlChars.CrLf
                Req &= " hoteprofil_photocopie_debut date," & ControlChars.CrLf
                Req &= " hoteprofil_photocopie_fin date" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_Opposition" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & ControlChars.CrLf
                Req &= " FROM TSF_Opposition" & ControlChars.CrLf
                ' Only oppositions still in force on DateJour are taken: those ending on or after
                ' it, or those with no end date.
                Req &= " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & ControlChars.CrLf
                Req &= " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " opposition_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                Req &= " appli_id numeric," & ControlChars.CrLf
                Req &= " groupe_id numeric," & ControlChars.CrLf
                Req &= " opposition_debut date," & ControlChars.CrLf
                Req &= " opposition_raison varchar(50)," & ControlChars.CrLf
                Req &= " opposition_usage int2," & ControlChars.CrLf
                Req &= " opposition_borne int2," & ControlChars.CrLf
                Req &= " opposition_fin date," & ControlChars.CrLf
                Req &= " opposition_generer_par int2" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_Quota" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & ControlChars.CrLf
                Req &= " FROM TSF_Quota" & ControlChars.CrLf
                ' The LEFT JOIN keeps quotas without a Jet_Id; their TSF_Jet columns come back
                ' Null on the remote side.
                Req &= " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & ControlChars.CrLf
                ' Every imported quota must pass the date test. After that, it is kept either
                ' through its Jet or through get_importwhere.
                Req &= " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & ControlChars.CrLf
                ' A quota tied to a Jet that is neither Brule nor Purge is imported even when
                ' get_importwhere would reject it. For example, a quota with Jet_Id 7, Quota_Fin
                ' Null and Jet 7 having both timestamps Null is copied. If Jet 7 has Jet_Brule
                ' set, it is copied only when the filter holds. This is the same Brule/Purge test
                ' the TSF_Jet statement uses.
                Req &= " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & ControlChars.CrLf
                Req &= " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & ControlChars.CrLf
                Req &= " ) ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " quota_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                Req &= " appli_id numeric," & ControlChars.CrLf
                Req &= " groupe_id numeric," & ControlChars.CrLf
                Req &= " quota_qte int4," & ControlChars.CrLf
                Req &= " quota_mnt int4," & ControlChars.CrLf
                Req &= " quota_borne int2," & ControlChars.CrLf
                Req &= " quota_usage int2," & ControlChars.CrLf
                Req &= " quota_debut date," & ControlChars.CrLf
                Req &= " quota_fin date," & ControlChars.CrLf
                Req &= " jet_id numeric," & ControlChars.CrLf
                Req &= " quota_frequence int2" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_Automatic" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & ControlChars.CrLf
                Req &= " FROM TSF_Automatic" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " automatic_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                Req &= " automatic_debut date," & ControlChars.CrLf
                Req &= " automatic_raison varchar(50)," & ControlChars.CrLf
                Req &= " automatic_action int2," & ControlChars.CrLf
                Req &= " automatic_borne int2" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_HotePrioritaireOccas" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & ControlChars.CrLf
                Req &= " FROM TSF_HotePrioritaireOccas" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " hoteprioritaireoccas_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                Req &= " hoteprioritaireoccas_usage int2," & ControlChars.CrLf
                Req &= " hoteprioritaireoccas_date date" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSC_HoteCompte" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                ' The outer remote query adds up, for each Hote_Id and Compte_Id pair, the rows of
                ' the HoteCompteEpure subquery. It stamps the result with DateJour as
                ' HoteCompte_Date and a Null Periode_Id, so each imported pair becomes one balance
                ' row.
                Req &= " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & ControlChars.CrLf
                Req &= " FROM ( " & ControlChars.CrLf
                Req &= " " & ControlChars.CrLf
                Req &= " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & ControlChars.CrLf
                Req &= " FROM TSC_HoteCompte " & ControlChars.CrLf
                ' The first branch takes, for each pair, the snapshot with Periode_Id Null whose
                ' HoteCompte_Date equals the latest date recorded for that pair.
                Req &= " WHERE TSC_HoteCompte.Periode_Id Is Null  " & ControlChars.CrLf
                Req &= " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & ControlChars.CrLf
                Req &= " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & ControlChars.CrLf
                Req &= " " & ControlChars.CrLf
                ' UNION drops rows that are identical in all four columns. Journal rows always
                ' carry a Null date and snapshot rows a real date, so the two branches never
                ' merge. Two snapshot rows of one pair with the same latest date and the same
                ' balance count once.
                Req &= " UNION " & ControlChars.CrLf
                Req &= " " & ControlChars.CrLf

                ' The second branch sums credit minus debit per pair, with COALESCE turning a
                ' missing amount into 0. For example, a credit of 500 and a debit of 200 give 300.
                ' If the snapshot balance is 1000, the outer SUM gives 1300; a pair with no
                ' snapshot gets the journal total alone.
                Req &= " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & ControlChars.CrLf
                Req &= " FROM TSC_Journal " & ControlChars.CrLf
                Req &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & ControlChars.CrLf
                ' Journal lines are counted only when Bfm_Id is Null, when no TSC_JournalCreance
                ' row is linked to them (the LEFT JOIN leaves JournalCreance_Id Null) and when
                ' they carry a Hote_Id.
                Req &= " WHERE Bfm_Id IS Null " & ControlChars.CrLf
                Req &= " AND JournalCreance_Id IS Null " & ControlChars.CrLf
                Req &= " AND Hote_Id IS NOT Null " & ControlChars.CrLf
                ' The remote text becomes 'X'::date || ' 23:59:59' cast to timestamp for DateJour
                ' X. Actions at any time on X are counted, while actions after that day are not.
                Req &= " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & ControlChars.CrLf
                ' This is the only get_importwhere call here that passes a sixth argument, False;
                ' all the others use the five-argument form.
                Req &= " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & ControlChars.CrLf
                Req &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & ControlChars.CrLf
                Req &= " " & ControlChars.CrLf
                Req &= " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & ControlChars.CrLf
                Req &= " " & ControlChars.CrLf
                Req &= " ) AS HoteCompteEpure " & ControlChars.CrLf
                Req &= " " & ControlChars.CrLf
                ' Both branches yield at most one row per pair, so this GROUP BY combines at most
                ' a snapshot balance and a journal total.
                Req &= " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & ControlChars.CrLf
                Req &= " " & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " compte_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric," & ControlChars.CrLf
                ' The remote SUM is cast to int8 to match this declared type.
                Req &= " hotecompte_solde int8," & ControlChars.CrLf
                Req &= " hotecompte_date date," & ControlChars.CrLf
                Req &= " periode_id numeric" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSC_HoteTarif" & ControlChars.CrLf
                ' TSC_HoteTarif is filtered by get_importwhere; it holds only the tarif and Hote
                ' ids.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & ControlChars.CrLf
                Req &= " FROM TSC_HoteTarif" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " tarif_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSC_HoteMajoration" & ControlChars.CrLf
                ' TSC_HoteMajoration is filtered in the same way and likewise holds only two ids.
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & ControlChars.CrLf
                Req &= " FROM TSC_HoteMajoration" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                Req &= " majoration_id numeric," & ControlChars.CrLf
                Req &= " hote_id numeric" & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' Récupération de tous les hotes ou tous les hotes concernés par un affecteur donné
                Req &= " INSERT INTO TSF_CarteRemplace" & ControlChars.CrLf
                Req &= " SELECT *" & ControlChars.CrLf
                Req &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & ControlChars.CrLf
                Req &= " FROM TSF_CarteRemplace" & ControlChars.CrLf
                Req &= " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & ControlChars.CrLf
                Req &= " AS Table1(" & ControlChars.CrLf
                ' Every column ends with a trailing space or comma in the string; only the last
                ' one, carteremplace_utiliseappli, has no comma, which closes the list correctly.
                Req &= " carteremplace_id numeric, " & ControlChars.CrLf
                Req &= " hote_id numeric, " & ControlChars.CrLf
                Req &= " carteremplace_carte int4, " & ControlChars.CrLf
                Req &= " carteremplace_datedistrib timestamp, " & ControlChars.CrLf
                Req &= " carteremplace_datedebut date, " & ControlChars.CrLf
                Req &= " carteremplace_datefin date, " & ControlChars.CrLf
                Req &= " carteremplace_emploi int2, " & ControlChars.CrLf
                Req &= " carteremplace_anomalie int4, " & ControlChars.CrLf
                Req &= " carteremplace_remarque varchar(50)," & ControlChars.CrLf
                Req &= " carteremplace_utiliseappli smallint " & ControlChars.CrLf
                Req &= " );" & ControlChars.CrLf

                ' The function returns void, so RETURN only ends the body. A failing INSERT raises
                ' an error, and none of the rows from that call are kept.
                Req &= " RETURN;" & ControlChars.CrLf
                Req &= " END;$BODY$" & ControlChars.CrLf
                ' VOLATILE tells PostgreSQL the function changes data, so each call runs every
                ' statement again.
                Req &= " LANGUAGE 'plpgsql' VOLATILE;" & ControlChars.CrLf
                ' The owner change is in the same batch, so it is applied whether CREATE OR
                ' REPLACE created the function or replaced it.
                Req &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & ControlChars.CrLf

                ' The whole function definition and the ALTER FUNCTION go to the server as one
                ' command text. If either fails, the method returns False and the version is not
                ' updated.
                If Not BDD.ExecuteCommand(Req, False) Then
                    Return False
                End If

                ' On change la version de la base
                Req = "UPDATE ZZZ_Parametre "
                ' The version is stored as the text '41' in ZZZ_Parametre under VersionBDD. It is
                ' written after every schema change, so the stored version moves only together
                ' with them in the same commit.
                Req &= " SET "
                Req &= vbTab & "Parametre_Valeur = '41' "
                Req &= "WHERE Parametre_Nom = 'VersionBDD' "
                If Not BDD.ExecuteUpdate(Req, False) Then
                    Return False
                End If

                ' Fin de la transaction
                If Not BDD.CommitTransaction() Then
                    ' Until this commit succeeds, the new columns, the updated rows, the new
                    ' function body and the version value are not visible to other connections.
                    Return False
                End If

                ' Fermeture de la base
                If Not BDD.Close() Then
                    ' Close runs after the commit, so a False here does not by itself mean the
                    ' upgrade was left unapplied.
                    Return False
                End If

                ' True is reached only when every step, from Open to Close, reported success.
                Return True

            End If
        End If
    End Function

#End Region

End Class
