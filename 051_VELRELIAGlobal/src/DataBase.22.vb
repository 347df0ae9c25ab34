Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports VELRELIA.Config
Imports VELRELIA.DateTimeConversion

Partial Public Class DataBase

       '************************************************************************
       ' Nom        	: UpgradeV31()
       ' Description	: Modifs Version 3.1 de la BdD
       '                 Droit Historique, recréation vue cjself
       '                 Création table elretra_cloture, fonction getvalidepwd
       ' Paramètres	: - 
       ' Retour     	: True or False
       '************************************************************************
       Private Shared Function UpgradeV31() As Boolean

           ' Reused for each SQL batch below, so each assignment that starts a new batch
           ' overwrites the previous text rather than appending to it.
           Dim req As String

           '**** Ouverture de la BDD
           If Not Variables.BDD.Open() Then Return False

           '-- début de la transaction
           If Not Variables.BDD.BeginTransaction(False) Then Return False

           ' Filled by ExecuteSelect with a table named "Droit", which the row count check reads
           ' back by that name.
           Dim dsDroit As New DataSet

           ' The existence check keeps the upgrade repeatable: on a second run the row is already
           ' there and no duplicate grant is inserted.
           If Not Variables.BDD.ExecuteSelect("SELECT DroitGroupe_Id FROM TSF_DroitGroupe WHERE GroupeUser_Id = 1 AND DroitGroupe_Droit_Soft = " & 18, "Droit", dsDroit, False) Then Return False
           If dsDroit.Tables("Droit").Rows.Count = 0 Then
               ' The new row takes its id from NextId('TSF_DroitGroupe'), uses access type 2 and
               ' leaves DroitGroupe_Particularite Null.
               req = "  INSERT INTO TSF_DroitGroupe (DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
               req += "    VALUES (NextId('TSF_DroitGroupe'), 1, " & 18 & ", " & 2 & ", Null ); " & vbCrLf
               If Not Variables.BDD.ExecuteInsert(req, False) Then Return False
           End If

           ' The view is dropped and then rebuilt in the same batch. PostgreSQL's CREATE OR
           ' REPLACE VIEW alone cannot change an existing view's column list, which dropping first
           ' allows. Without IF EXISTS, the batch needs cjself to exist already.
           req = " DROP VIEW cjself;" & vbCrLf                                                         ' Suppression de la vue cjself
           req = req & " CREATE OR REPLACE VIEW cjself AS "

           req = req & " SELECT tsf_jet.jet_id, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, "
           req = req & "   tsf_jet.jet_utilisateur, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_quota.quota_qte, tsc_tarif.tarif_num_tarif, "
           req = req & "   tsc_tarif.tarif_lib, tsc_prix.prix_montant, tsf_quota.quota_usage"
           req = req & " FROM tsf_jet"
           req = req & "   JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id"
           req = req & "   JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id"
           req = req & "   JOIN tsc_tarif ON tsf_jet.tarif_id = tsc_tarif.tarif_id"
           req = req & "   JOIN tsf_quota ON tsf_jet.jet_id = tsf_quota.jet_id"
           ' All joins are inner, so a jet appears only if it has a quota and a price whose usage
           ' and borne match that quota. A jet with several quotas yields one row per quota.
           req = req & "   JOIN tsc_prix ON tsc_tarif.tarif_id = tsc_prix.tarif_id AND tsf_quota.quota_usage = tsc_prix.prix_usage AND tsf_quota.quota_borne = tsc_prix.prix_borne;"
           req = req & " ALTER TABLE cjself OWNER TO postgres;" & vbCrLf
           If Not Variables.BDD.ExecuteCommand(req, False) Then Return False

           ' The composite primary key allows one closure per establishment and period. The
           ' cascades delete or re-key closures when the referenced establishment or period is
           ' deleted or its id changes.
           req = "  CREATE TABLE elretra_cloture"               ' Création de la table ELRETRA_Cloture
           req = req & " ("
           req = req & "   etab_id numeric NOT NULL, "
           req = req & "   periode_id numeric NOT NULL, "
           req = req & "   cloture_user varchar(20) NOT NULL, "
           req = req & "   cloture_date timestamp NOT NULL, "
           req = req & "   CONSTRAINT pk_elretra_cloture PRIMARY KEY (etab_id, periode_id),"
           req = req & "   CONSTRAINT fk_elretra_cloture_tsf_etab FOREIGN KEY (etab_id)"
           req = req & "       REFERENCES tsf_etab (etab_id) MATCH SIMPLE"
           req = req & "       ON UPDATE CASCADE ON DELETE CASCADE,"
           req = req & "   CONSTRAINT fk_elretra_cloture_tsc_periode FOREIGN KEY (periode_id)"
           req = req & "       REFERENCES tsc_periode (periode_id) MATCH SIMPLE"
           req = req & "       ON UPDATE CASCADE ON DELETE CASCADE"
           req = req & " ) WITH OIDS;" & vbCrLf
           req = req & " ALTER TABLE elretra_cloture OWNER TO postgres;" & vbCrLf
           req = req & " COMMENT ON COLUMN elretra_cloture.etab_id IS 'Id de l etablissement';" & vbCrLf
           req = req & " COMMENT ON COLUMN elretra_cloture.periode_id IS 'Id de la periode';" & vbCrLf
           req = req & " COMMENT ON COLUMN elretra_cloture.cloture_user IS 'Nom de l utilisateur ayant demande cette cloture';" & vbCrLf
           req = req & " COMMENT ON COLUMN elretra_cloture.cloture_date IS 'Date de la cloture';" & vbCrLf
           req = req & " CREATE UNIQUE INDEX elretra_cloture_pk ON elretra_cloture USING btree (etab_id, periode_id);" & vbCrLf
           req = req & " CREATE INDEX elretra_cloture_fk ON tsc_periode USING btree (periode_id);" & vbCrLf
           req = req & " CREATE INDEX elretra_cloture_fk2 ON tsf_etab USING btree (etab_id);" & vbCrLf
           If Not Variables.BDD.ExecuteCommand(req, False) Then Return False

           ' The function builds a two-letter prefix and appends a number, then retries with
           ' random numbers until no TSF_Hote row holds the same password. For example, if
           ' Hote_Elenom starts with D, Hote_Elepre starts with A and Hote_Carte is 0, a random
           ' value of 0.42 gives trunc(25200), so the result is DA25200.
           req = " CREATE OR REPLACE FUNCTION getvalidepwd(numeric)" & vbCrLf
           req = req & " RETURNS character varying AS" & vbCrLf
           req = req & "   $BODY$DECLARE" & vbCrLf
           req = req & "   iNumAleatoire integer;" & vbCrLf
           req = req & "   sPassWord varchar;" & vbCrLf
           req = req & "   _Hote_Id ALIAS FOR $1;" & vbCrLf
           req = req & "   Hote TSF_Hote%ROWTYPE;" & vbCrLf
           req = req & "   Result varchar;" & vbCrLf
           req = req & "   sPrenomNom Varchar;" & vbCrLf
           req = req & " BEGIN" & vbCrLf
           req = req & " -- Fonction qui renvoi un mot de passe valide en fonction Hote_Id" & vbCrLf
           req = req & " -- Le mot de passe sera la 1ère lettre du prénom + 1ère lettre du nom + Numéro de carte" & vbCrLf
           req = req & " -- Si le numéro de carte = 0, un numéro aléatoire est généré (1 < num  < 60000)" & vbCrLf
           req = req & " -- Mot de passe  = [H]ote_Elepre[H]ote_Elenom[Hote_Carte]" & vbCrLf
           req = req & " --Génère un numéro aléatoire" & vbCrLf
           ' trunc(random()*60000) yields an integer from 0 to 59999. It is drawn up front even
           ' when a card number is used, so the loop can reuse the variable.
           req = req & " SELECT trunc(random()*60000) into iNumAleatoire;" & vbCrLf
           req = req & " --Récupération de la ligne hote" & vbCrLf
           req = req & " SELECT * INTO Hote FROM TSF_Hote WHERE Hote_Id = _Hote_Id;" & vbCrLf
           ' The prefix takes the first letter of Hote_Elenom and then the first letter of
           ' Hote_Elepre, in that order.
           req = req & " sPrenomNom := Substring(Hote.Hote_Elenom,1,1) || Substring(Hote.Hote_Elepre,1,1);" & vbCrLf
           req = req & " -- Ajout d'un numéro aléatoire si pas de numéro de carte" & vbCrLf
           req = req & " If Hote.Hote_Carte = 0 Then" & vbCrLf
           req = req & "   sPassWord := sPrenomNom || iNumAleatoire::varchar;" & vbCrLf
           req = req & " Else" & vbCrLf
           req = req & "   sPassWord := sPrenomNom || Hote.Hote_Carte::VarChar;" & vbCrLf
           req = req & " END IF;" & vbCrLf
           ' The loop ends only when the lookup finds no match, leaving Result NULL. A card-based
           ' password that is already taken is replaced by a random number, so the card number is
           ' lost.
           req = req & " LOOP" & vbCrLf
           req = req & "   --Test si le mot de passe n'est pas déjà attribué" & vbCrLf
           req = req & "   SELECT Hote_Pwd INTO Result FROM TSF_Hote WHERE Hote_Pwd = quote_ident(sPassWord);" & vbCrLf
           req = req & "   --Sortie si mot de passe non attribué" & vbCrLf
           req = req & "   EXIT WHEN Result IS NULL;" & vbCrLf
           req = req & "   --Regénère un numéro aléatoire" & vbCrLf
           req = req & "   SELECT trunc(random()*60000) into iNumAleatoire;" & vbCrLf
           req = req & "   sPassWord := sPrenomNom || iNumAleatoire::VarChar;" & vbCrLf
           req = req & " END LOOP;" & vbCrLf
           req = req & " RETURN sPassWord;" & vbCrLf
           req = req & " END;$BODY$" & vbCrLf
           req = req & " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
           req = req & " ALTER FUNCTION getvalidepwd(numeric) OWNER TO postgres;"
           If Not Variables.BDD.ExecuteUpdate(req, False) Then Return False

           '**** MAJ ZZZ_Parametre
           req = "UPDATE ZZZ_Parametre "
           req = req & " SET "
           req = req & vbTab & "Parametre_Valeur = '31' "
           req = req & "WHERE Parametre_Nom = 'VersionBDD' "
           If Not Variables.BDD.ExecuteUpdate(req, False) Then Return False

           '-- Fin de transaction OK
           If Not Variables.BDD.CommitTransaction() Then Return False

           '***** Fermeture de la BDD
           If Not Variables.BDD.Close() Then Return False

           ' Reached only after the commit and the close both succeeded.
           Return True

       End Function

End Class
