Imports VELRELIA.Config
Imports VELRELIA.Message

Partial Public Class DataBase

#Region "Upgrade & UpdateFiche  40"

    ' -------------------------------------------------------------------
    ' Procedure     : UpgradeV40
    ' -------------------------------------------------------------------

    Private Shared Function UpgradeV40() As Boolean

        If Variables.BDD.Open = False Then Return False
        ' Every batch below runs inside this one transaction, so the schema changes and the new
        ' version number become visible together at the commit.
        If Variables.BDD.BeginTransaction(False) = False Then Return False

        ' - facture_titre

        Dim c As String = "  ALTER TABLE TSC_Facture ADD COLUMN facture_titre varchar(50); " & vbNewLine
        ' ADD COLUMN appends facture_titre as the last column of TSC_Facture. The importtables4
        ' column list below also ends with facture_titre, and INSERT ... SELECT * maps columns by
        ' position, so the two must stay in this order.
        c = c & " COMMENT ON COLUMN TSC_Facture.facture_titre IS 'Titre de la facture'; " & vbNewLine
        If Variables.BDD.ExecuteCommand(c, False) = False Then Return False

        ' ajout DIVISION_Lib
        c = "  ALTER TABLE TSC_Journal ADD COLUMN division_lib varchar(20); " & vbNewLine
        ' division_lib becomes the last column of TSC_Journal, which is where both the trigger
        ' function and the importtables4 column list expect it.
        c = c & " COMMENT ON COLUMN TSC_Journal.division_lib IS 'Division au moment du passage'; " & vbNewLine
        If Variables.BDD.ExecuteCommand(c, False) = False Then Return False

        ' Ajout du trigger pour mettre a jour la division dans TSC_Journal lors de l'ajout d'une ligne
        c = "  CREATE OR REPLACE FUNCTION  division_dans_journal_trigger() RETURNS TRIGGER AS " & vbNewLine
        c = c & "  $BODY$DECLARE " & vbNewLine
        c = c & " bHistoriserDivision boolean; " & vbNewLine
        c = c & " BEGIN " & vbNewLine
        c = c & "      -- NEW correspond a la ligne qui vient d'etre creee/modifiee " & vbNewLine

        '' Gestion du type associe au contenu du journal passe
        c = c & "      bHistoriserDivision := CASE NEW.Journal_Acte " & vbNewLine
        c = c & "        WHEN 1001 THEN True " & vbNewLine
        c = c & "        WHEN 1002 THEN True " & vbNewLine
        c = c & "        WHEN 1003 THEN True " & vbNewLine
        c = c & "        WHEN 1004 THEN True " & vbNewLine
        c = c & "        WHEN 1005 THEN True " & vbNewLine
        c = c & "        WHEN 1006 THEN True " & vbNewLine
        c = c & "        WHEN 1007 THEN True " & vbNewLine
        c = c & "        WHEN 1008 THEN True " & vbNewLine
        c = c & "        WHEN 1009 THEN True " & vbNewLine
        c = c & "        WHEN 1010 THEN True " & vbNewLine
        c = c & "        WHEN 1011 THEN True " & vbNewLine
        c = c & "        WHEN 1018 THEN True " & vbNewLine
        c = c & "        ELSE False " & vbNewLine
        c = c & "      END; " & vbNewLine

        '' Gestion de l'alimentation
        c = c & "      IF bHistoriserDivision THEN " & vbNewLine
        c = c & "           -- PERFORM est necessaire car la valeur de retour ne nous interesse pas " & vbNewLine
        ' Passing the new row's Journal_Id limits the UPDATE to that single row.
        c = c & "           PERFORM division_dans_journal(NEW.Journal_Id); " & vbNewLine
        c = c & "      END IF; " & vbNewLine

        ' PostgreSQL ignores the row returned by an AFTER trigger, so the division is written by
        ' the separate UPDATE, not by changing NEW.
        c = c & "      RETURN NEW ; " & vbNewLine
        c = c & " END ; " & vbNewLine
        c = c & "  $BODY$ " & vbNewLine
        c = c & "  LANGUAGE 'plpgsql' ; " & vbNewLine

        ' - fonction pour modifier la division dans le journal
        c = c & " CREATE OR REPLACE FUNCTION  division_dans_journal(journal_id numeric) RETURNS void AS " & vbNewLine
        c = c & "  $BODY$ " & vbNewLine
        c = c & " BEGIN " & vbNewLine
        c = c & "     UPDATE TSC_Journal " & vbNewLine
        c = c & "     SET " & vbNewLine
        ' The label comes from the host's current division through TSF_Hote. If the host has no
        ' division, or no division row matches, the subquery yields NULL and division_lib is set
        ' to NULL.
        c = c & "         division_lib = (SELECT TSF_Division.division_lib " & vbNewLine
        c = c & "                            FROM TSF_Division " & vbNewLine
        c = c & "                            INNER JOIN TSF_Hote ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & vbNewLine
        c = c & "                            WHERE TSC_Journal.Hote_Id = TSF_Hote.Hote_Id) " & vbNewLine
        ' Rows without a Hote_Id are skipped, so they keep whatever division_lib they were
        ' inserted with.
        c = c & "     WHERE TSC_Journal.Hote_Id IS NOT NULL AND TSC_Journal.Journal_Id = $1; " & vbNewLine
        c = c & " END ; " & vbNewLine
        c = c & "  $BODY$ " & vbNewLine
        c = c & "  LANGUAGE 'plpgsql' ; " & vbNewLine

        '' triggers automatiques
        c = c & " CREATE TRIGGER  mettre_division_dans_journal " & vbNewLine
        ' The trigger fires only on INSERT, so the UPDATE done by division_dans_journal does not
        ' fire it again. Later edits to a journal row, or a later change to a host's division,
        ' leave the stored label unchanged.
        c = c & "      AFTER INSERT ON TSC_Journal FOR EACH ROW " & vbNewLine
        c = c & "      EXECUTE PROCEDURE division_dans_journal_trigger(); " & vbNewLine

        If Variables.BDD.ExecuteCommand(c, False) = False Then Return False


        'création de la fonction importtables4
        c = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") RETURNS void AS" & vbNewLine
        c = c & "$BODY$DECLARE" & vbNewLine
        c = c & "Connect ALIAS FOR $1;" & vbNewLine
        c = c & "DateJour ALIAS FOR $2;" & vbNewLine
        c = c & "AppliUsed ALIAS FOR $3;" & vbNewLine
        c = c & "CptAffectUsed ALIAS FOR $4;" & vbNewLine
        c = c & "AvecAide ALIAS FOR $5;" & vbNewLine
        c = c & "BEGIN" & vbNewLine
        c = c & "-- Récupération des données de la compta + configuration aide" & vbNewLine
        c = c & "INSERT INTO AID_Source" & vbNewLine
        c = c & "SELECT *" & vbNewLine
        ' dblink returns untyped records, so each AS Table1(...) list supplies the column names
        ' and types. It must match the remote SELECT column by column, and SELECT * then inserts
        ' those columns by position into the local table.
        c = c & "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbNewLine
        c = c & "AS Table1(" & vbNewLine
        c = c & "  source_id numeric," & vbNewLine
        c = c & "  source_lib varchar(50)," & vbNewLine
        c = c & "  compte_id numeric" & vbNewLine
        c = c & ");" & vbNewLine
        c = c & "INSERT INTO AID_Aide" & vbNewLine
        c = c & "SELECT *" & vbNewLine
        c = c & "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbNewLine
        c = c & "AS Table1(" & vbNewLine
        c = c & "  aide_id numeric," & vbNewLine
        c = c & "  source_id numeric," & vbNewLine
        c = c & "  aide_usage int2," & vbNewLine
        c = c & "  aide_mnt_aide int2" & vbNewLine
        c = c & ");" & vbNewLine
        c = c & "INSERT INTO AID_HoteAide" & vbNewLine
        c = c & "SELECT *" & vbNewLine
        c = c & "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbNewLine
        c = c & vbTab & "FROM AID_HoteAide" & vbNewLine
        ' The tripled quotes put DateJour inside single quotes within the remote query text, so
        ' the remote side compares HoteAide_Date_Fin with a literal. Aids that ended before
        ' DateJour are skipped, and open-ended ones (NULL end date) are kept.
        c = c & vbTab & "WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbNewLine
        ' get_importwhere is called locally with the same arguments plus the table name. Its
        ' returned text is spliced into the remote WHERE clause, after the date filter.
        c = c & "   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        c = c & "AS Table1(" & vbNewLine
        c = c & "  hote_id numeric," & vbNewLine
        c = c & "  aide_id numeric," & vbNewLine
        c = c & "  hoteaide_montant_max int2," & vbNewLine
        c = c & "  hoteaide_date_debut date," & vbNewLine
        c = c & "  hoteaide_date_fin date," & vbNewLine
        c = c & "  hoteaide_nb_repas_seuil int2" & vbNewLine
        c = c & ");" & vbNewLine
        c = c & "INSERT INTO TSC_Bfm" & vbNewLine
        c = c & "SELECT *" & vbNewLine
        ' bfm_date is not copied from the remote row. Every imported TSC_Bfm row gets DateJour
        ' cast to date instead.
        c = c & "FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')" & vbNewLine
        c = c & "AS Table1(" & vbNewLine
        c = c & "  bfm_id numeric," & vbNewLine
        c = c & "  etab_id numeric," & vbNewLine
        c = c & "  bfm_num numeric," & vbNewLine
        c = c & "  bfm_titre varchar(50)," & vbNewLine
        c = c & "  bfm_date date," & vbNewLine
        c = c & "  bfm_user varchar(20)" & vbNewLine
        c = c & ");" & vbNewLine
        c = c & "INSERT INTO TSC_Fqe" & vbNewLine
        c = c & "SELECT *" & vbNewLine
        c = c & "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbNewLine
        c = c & "AS Table1(" & vbNewLine
        c = c & "  fqe_id numeric," & vbNewLine
        c = c & "  etab_id numeric," & vbNewLine
        c = c & "  fqe_num numeric," & vbNewLine
        c = c & "  fqe_titre varchar(50)," & vbNewLine
        c = c & "  fqe_date date," & vbNewLine
        c = c & "  fqe_user varchar(20)" & vbNewLine
        c = c & ");" & vbNewLine
        c = c & "INSERT INTO TSC_Facture" & vbNewLine
        c = c & "SELECT *" & vbNewLine
        c = c & "FROM dblink(Connect, 'SELECT TSC_Facture.*" & vbNewLine
        c = c & "  FROM TSC_Facture " & vbNewLine
        ' TSC_Facture and TSC_Journal are filtered only by the text get_importwhere returns, with
        ' the table name as its second argument.
        c = c & "  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        c = c & "AS Table1(" & vbNewLine
        c = c & "  facture_id numeric," & vbNewLine
        c = c & "  hote_id numeric," & vbNewLine
        c = c & "  facture_num_fact varchar(10)," & vbNewLine
        c = c & "  facture_mnt_fact int4," & vbNewLine
        c = c & "  facture_date_heure timestamp," & vbNewLine
        c = c & "  facture_date_limite date," & vbNewLine
        c = c & "  facture_mnt_regle int4," & vbNewLine
        c = c & "  facture_facture bool," & vbNewLine
        c = c & "  facture_creance bool," & vbNewLine
        c = c & "  facture_date_debut date," & vbNewLine
        c = c & "  facture_date_fin date," & vbNewLine
        c = c & "  facture_tva int4," & vbNewLine
        c = c & "  facture_titre varchar(50)" & vbNewLine
        c = c & ");" & vbNewLine
        ' Each row inserted here fires mettre_division_dans_journal. For listed act codes with a
        ' Hote_Id, the imported division_lib is overwritten by the label derived from the local
        ' TSF_Hote and TSF_Division.
        c = c & "INSERT INTO TSC_Journal" & vbNewLine
        c = c & "SELECT *" & vbNewLine
        c = c & "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbNewLine
        c = c & "  FROM TSC_Journal " & vbNewLine
        c = c & "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbNewLine
        c = c & "AS Table1(" & vbNewLine
        c = c & "  journal_id numeric," & vbNewLine
        c = c & "  hote_id numeric," & vbNewLine
        c = c & "  journal_piece numeric," & vbNewLine
        c = c & "  journal_num_tarif int4," & vbNewLine
        c = c & "  journal_lib_tarif varchar(50)," & vbNewLine
        c = c & "  journal_usage int2," & vbNewLine
        c = c & "  journal_mnt_credit int4," & vbNewLine
        c = c & "  journal_taux_tva int4," & vbNewLine
        c = c & "  journal_solde_avant int4," & vbNewLine
        c = c & "  journal_mode int2," & vbNewLine
        c = c & "  journal_anomalie int8," & vbNewLine
        c = c & "  journal_acte int4," & vbNewLine
        c = c & "  journal_detail varchar(50)," & vbNewLine
        c = c & "  journal_mnt_debit int4," & vbNewLine
        c = c & "  journal_date_heure timestamp," & vbNewLine
        c = c & "  journal_date_heure_action timestamp," & vbNewLine
        c = c & "  compte_id numeric," & vbNewLine
        c = c & "  journal_local bool," & vbNewLine
        c = c & "  journal_num_serie numeric," & vbNewLine
        c = c & "  aide_id numeric," & vbNewLine
        c = c & "  jet_id numeric," & vbNewLine
        c = c & "  fqe_id numeric," & vbNewLine
        c = c & "  bfm_id numeric," & vbNewLine
        c = c & "  regime_id numeric," & vbNewLine
        c = c & "  journal_passage_ok bool," & vbNewLine
        c = c & "  journal_user varchar(20)," & vbNewLine
        c = c & "  journal_majoration int2," & vbNewLine
        c = c & "  caution_id numeric," & vbNewLine
        ' This is the last column, matching the division_lib column appended to TSC_Journal above.
        ' The remote TSC_Journal.* must also end with it for the positional mapping to line up.
        c = c & "  division_lib varchar(20)" & vbNewLine
        c = c & ");" & vbNewLine
        c = c & "RETURN;" & vbNewLine
        c = c & "END;$BODY$" & vbNewLine
        c = c & "LANGUAGE 'plpgsql' VOLATILE;" & vbNewLine
        c = c & "ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;" & vbNewLine

        If Variables.BDD.ExecuteCommand(c, False) = False Then Return False

        ' Mise a jour de la vue HoteCentrale
        c = " DROP VIEW hotecentrale;" & vbNewLine
        c = c & " CREATE OR REPLACE VIEW hotecentrale AS "
        c = c & " SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_carte_codee, tsf_hote.hote_id, "
        c = c & "   tsf_hote.hote_elecom, tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_mode, tsf_hote.hote_carte_pass, "
        c = c & "   tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, "
        c = c & "   tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_lib, "
        c = c & "   tsf_etab.etab_id, tsf_etab.etab_nom, tsf_hoteprofil.hoteprofil_reserve, tsf_hoteprofil.hoteprofil_general, "
        c = c & "   tsf_hoteprofil.hoteprofil_acces, tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_forfait_module, "
        c = c & "   tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.config_id, tsf_hoteprofil.hoteprofil_photocopie, "
        c = c & "   tsf_hoteprofil.hoteprofil_photocopie_mntnegatif, tsf_hoteprofil.hoteprofil_photocopie_debut, "
        c = c & "   tsf_hoteprofil.hoteprofil_photocopie_fin"
        ' The fragments of this view carry no line breaks, so each one starts with a space to keep
        ' words apart. Without it, hoteprofil_photocopie_fin and FROM would run together.
        c = c & " FROM tsf_hote" & vbNewLine
        c = c & "   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id"
        c = c & "   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id"
        c = c & "   JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id"
        c = c & "   LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id"
        ' Hosts in a division flagged division_sortante are hidden. Hosts with no division are
        ' kept explicitly, because after the LEFT JOIN their division_sortante is NULL and would
        ' fail the first test. The inner JOIN on tsf_etab drops hosts with no matching
        ' establishment.
        c = c & " WHERE tsf_division.division_sortante = false OR tsf_hote.division_id IS NULL;" & vbNewLine
        ' PostgreSQL accepts ALTER TABLE ... OWNER TO on a view, so this sets the owner of
        ' hotecentrale.
        c = c & " ALTER TABLE hotecentrale OWNER TO postgres;" & vbNewLine

        If Variables.BDD.ExecuteUpdate(c, False) = False Then Return False


        ''' modif 3.3.12.0
        ' ajout creance_coderolmre
        c = "  ALTER TABLE ELRETRA_Creance ADD COLUMN creance_coderolmre varchar(20); " & vbNewLine
        c = c & " COMMENT ON COLUMN ELRETRA_Creance.creance_coderolmre IS 'Code de cette creance dans le fichier ROLMRE'; " & vbNewLine
        If Variables.BDD.ExecuteCommand(c, False) = False Then Return False


        ' Parametre SynchroEnCours 
        ' --------------------------------
        c = "INSERT INTO ZZZ_Parametre "
        c = c & vbTab & "(Parametre_Nom, Parametre_Valeur) "
        c = c & "VALUES ( "
        c = c & " 'SynchroEnCours', "
        ' The flag is stored as the quoted text 'False', the same text form used for the '40'
        ' version value below.
        c = c & " 'False') "

        If Variables.BDD.ExecuteInsert(c, False) = False Then Return False


        ' mise a jour du numero de la version de la base
        ' ----------------------------------------------
        c = "UPDATE ZZZ_Parametre "
        c = c & " SET "
        ' The version is written last before the commit, so it reads 40 only when every earlier
        ' change is committed together with it.
        c = c & vbTab & "Parametre_Valeur = '40' "
        c = c & "WHERE Parametre_Nom = 'VersionBDD' "

        If Variables.BDD.ExecuteUpdate(c, False) = False Then Return False


        ' --------------------------------
        If Variables.BDD.CommitTransaction = False Then Return False
        If Variables.BDD.Close = False Then Return False
        Return True

    End Function

#End Region

End Class
