-- Functions, views and triggers of the database, each in the last form that the schema
-- upgrades (051 DataBase.*.vb, UpgradeV2..V54) give it. The synchronisation functions
-- importtables*/deletetables* are left to DataBase.CorrigerModeSynchro (they need dblink).

-- concat (V6)
CREATE FUNCTION concat (text, text) RETURNS text AS $$
  DECLARE
    t text;
  BEGIN
    IF  character_length($1) > 0 THEN
      t = $1 ||', '|| $2;
    ELSE
      t = $2;
    END IF;
    RETURN t;
  END;
$$ LANGUAGE plpgsql;

-- grillehebdo (V54)
CREATE OR REPLACE FUNCTION grillehebdo(hote_id integer, usage integer, appli integer, semaine integer)
RETURNS record AS
$BODY$DECLARE
PlanningSemaine RECORD; 
BEGIN
SELECT bool_or(matable.lundi) AS lundi, bool_or(matable.mardi) AS mardi, bool_or(matable.mercredi) AS mercredi, bool_or(matable.jeudi) AS jeudi, bool_or(matable.vendredi) AS vendredi, bool_or(matable.samedi) AS samedi, bool_or(matable.dimanche) AS dimanche
INTO PlanningSemaine
FROM ( 
SELECT bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche
 FROM tsf_hote
JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id
LEFT JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id
JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id
JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id
LEFT JOIN tsf_droitresto ON tsf_regimedroitresto.droitresto_id = tsf_droitresto.droitresto_id
LEFT JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id
LEFT JOIN (tsf_hotedroitresto 
JOIN tsf_droitresto drh ON drh.droitresto_id = tsf_hotedroitresto.droitresto_id) ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id AND drh.appli_id = tsf_droitresto.appli_id
WHERE tsf_droitrestogrille.droitrestogrille_usage Is Not NULL And tsf_hotedroitresto.hote_id Is NULL
AND tsf_droitresto.appli_id = $3 AND tsf_droitresto.droitresto_en_service
AND tsf_droitrestogrille.droitrestogrille_usage = $2
AND (tsf_droitrestogrille.droitrestogrille_semaine = $4 OR $4 = 0)
AND tsf_hote.hote_id = $1 
UNION
SELECT bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2) = 2
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4) = 4
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8) = 8
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi,
 bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1) = 1
 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche
 FROM tsf_hote
JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id
LEFT JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id
LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id
JOIN tsf_hotedroitresto ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id
LEFT JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id
LEFT JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id
WHERE tsf_droitrestogrille.droitrestogrille_usage Is Not NULL
AND tsf_droitresto.appli_id = $3 AND tsf_droitresto.droitresto_en_service
AND tsf_droitrestogrille.droitrestogrille_usage = $2
AND (tsf_droitrestogrille.droitrestogrille_semaine = $4 OR $4 = 0)
AND tsf_hote.hote_id = $1 
) matable;
RETURN PlanningSemaine; 
END; 
$BODY$
LANGUAGE plpgsql VOLATILE;

-- get_importwhere (V30)
CREATE OR REPLACE FUNCTION get_importwhere("varchar", "varchar", "varchar", "varchar", "varchar") 
   RETURNS "varchar" AS 
 $BODY$DECLARE 
 DateJour ALIAS FOR $1; 
 TableLiee ALIAS FOR $2; 
 AppliUsed ALIAS FOR $3; 
 CptAffectUsed ALIAS FOR $4; 
 AvecAide ALIAS FOR $5; 
 BEGIN 
 RETURN get_importwhere(DateJour, TableLiee, AppliUsed, CptAffectUsed, AvecAide, True); 
 END; 
 $BODY$ 
   LANGUAGE 'plpgsql' IMMUTABLE;

-- getvalidepwd (V51)
CREATE OR REPLACE FUNCTION getvalidepwd("Longueur du mot de passe renvoyé" integer, "Champ à comparer pour vérifier si existant"  text)
RETURNS character varying AS
$BODY$DECLARE
iNumAleatoire integer;
sPassWord varchar := '';
Result varchar;
i integer;
sChar char;
sChaine varchar := 'abcdefghjkmnpqrstuvwxyz23456789';
_nbChar ALIAS FOR $1;
_fieldName ALIAS FOR $2;
BEGIN
-- Fonction qui renvoi un mot de passe non répertorié dans la base sur n caractères sur le champ demandé
LOOP
FOR i IN 1.._nbChar LOOP
-- Nombre aléatoire sur la position du caractère
SELECT 1 + trunc(random() * length(sChaine)) into iNumAleatoire;
SELECT Substring(sChaine, iNumAleatoire, 1) into sChar;
sPassWord := sPassWord || sChar;
END LOOP;
   IF UPPER(_fieldName) = UPPER('Hote_Pwd') THEN 
--Test si le mot de passe n'est pas déjà attribué
SELECT Hote_Pwd INTO Result FROM TSF_Hote WHERE Hote_Pwd = sPassWord; 
   ELSIF UPPER(_fieldName) = UPPER('HoteEspaceNum_Pwd') OR UPPER(_fieldName) = UPPER('HoteEspaceNum_Login') THEN 
--Test si le mot de passe n'est pas déjà attribué
EXECUTE 'SELECT ' || quote_ident(lower(_fieldName)) || ' FROM INT_HoteEspaceNum WHERE ' || quote_ident(lower(_fieldName)) || ' = ' || quote_literal(sPassWord) INTO Result; 
   ELSE 
sPassWord := '';
EXIT;
  END IF;
--Sortie si mot de passe non attribué  
EXIT WHEN Result IS NULL;
sPassWord := '';
END LOOP;
RETURN sPassWord;
END;$BODY$
LANGUAGE 'plpgsql' VOLATILE;

-- getvalidepwd() (V30) : mot de passe Kiosk sur 5 caractères (GenererPasse)
CREATE OR REPLACE FUNCTION getvalidepwd()
RETURNS character varying AS
$BODY$DECLARE
BEGIN
-- Fonction qui renvoi un mot de passe non répertorié dans la base sur 5 caractères
RETURN getvalidepwd(5,'Hote_Pwd');
END;$BODY$
LANGUAGE 'plpgsql' VOLATILE;

-- division_dans_journal_trigger (V49)
CREATE OR REPLACE FUNCTION division_dans_journal_trigger()
  RETURNS "trigger" AS
$BODY$
DECLARE
bHistoriserDivision boolean;
BEGIN

     -- NEW correspond à la ligne qui vient d'être créé/modifiée
     IF NEW.Hote_Id IS Null THEN
          RETURN NEW ;
     END IF;

     bHistoriserDivision := CASE NEW.Journal_Acte
          WHEN 1001 THEN True
          WHEN 1002 THEN True
          WHEN 1003 THEN True
          WHEN 1004 THEN True
          WHEN 1005 THEN True
          WHEN 1006 THEN True
          WHEN 1007 THEN True
          WHEN 1008 THEN True
          WHEN 1009 THEN True
          WHEN 1010 THEN True
          WHEN 1011 THEN True
          WHEN 1018 THEN True
          ELSE False
          END;

     IF bHistoriserDivision THEN
          -- PERFORM est nécessaire car la valeur de retour ne nous interesse pas
          PERFORM division_dans_journal(NEW.Journal_Id, NEW.Hote_Id, DATE(NEW.Journal_Date_Heure_Action));
     END IF;
     RETURN NEW ;
END ;
 $BODY$
  LANGUAGE 'plpgsql' VOLATILE;

-- division_dans_journal (V49)
CREATE OR REPLACE FUNCTION division_dans_journal(journal_id "numeric", hote_id "numeric", date_action "date")
  RETURNS void AS
$BODY$
DECLARE
DivisionHote RECORD;
HistoDivision RECORD;
BEGIN

    IF $2 IS Null THEN
        RETURN;
    END IF;

    -- Récupérer la division actuelle de cet hote
    SELECT TSF_Division.division_divcod, TSF_Division.etab_id INTO DivisionHote
    FROM TSF_Division 
        INNER JOIN TSF_Hote ON TSF_Hote.Division_Id = TSF_Division.Division_Id 
    WHERE TSF_Hote.Hote_Id = $2;

    IF NOT FOUND THEN
        RETURN;
    END IF;

    -- Mettre à jour le journal avec sa division actuelle
    UPDATE TSC_Journal 
    SET 
        division_divcod = DivisionHote.division_divcod
    WHERE TSC_Journal.Journal_Id = $1; 

    -- Ajouter ou modifier la table TSF_HistoDivision qui stocke les premiere et derniere utilisation de cette division
    SELECT HistoDivision_Id, HistoDivision_Divcod, Etab_Id, HistoDivision_Debut, HistoDivision_Fin INTO HistoDivision
    FROM TSF_HistoDivision
    WHERE HistoDivision_Divcod = DivisionHote.division_divcod AND TSF_HistoDivision.Etab_Id = DivisionHote.etab_id;

    IF NOT FOUND THEN
        -- Cette division n'est pas dans la table TSF_HistoDivision donc on la rajoute
        INSERT INTO TSF_HistoDivision (HistoDivision_Id, HistoDivision_Divcod, Etab_Id, HistoDivision_Debut, HistoDivision_Fin)
            VALUES (NextId('TSF_HistoDivision'), DivisionHote.division_divcod, DivisionHote.etab_id, $3, $3);

    ELSE
        -- Si la date action est inferieure a la date debut alors on la met a jour
        IF $3 < HistoDivision.histodivision_debut THEN
            UPDATE TSF_HistoDivision SET HistoDivision_Debut = $3 WHERE HistoDivision_Id = HistoDivision.histodivision_id;
        END IF;

        -- Si la date action est superieure a la date fin alors on la met a jour
        IF $3 > HistoDivision.histodivision_fin THEN
            UPDATE TSF_HistoDivision SET HistoDivision_Fin = $3 WHERE HistoDivision_Id = HistoDivision.histodivision_id;
        END IF;

    END IF;

    RETURN;
END ; 
  $BODY$
  LANGUAGE 'plpgsql' VOLATILE;

-- dernierefiche (V42)
CREATE OR REPLACE FUNCTION dernierefiche(int4, int4)
   RETURNS "varchar" AS
 $BODY$DECLARE
 EleCom ALIAS FOR $1;
 EtabId ALIAS FOR $2;
 Hote varchar;
 BEGIN
     SELECT TSF_Hote.Hote_EleNom || ' ' ||  TSF_Hote.Hote_ElePre || (CASE Hote_Carte > 0 WHEN True THEN ' (' || Hote_Carte || ')' ELSE '' END) INTO Hote
     FROM TSF_Hote 
         INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id 
     WHERE TSF_Hote.Hote_EleCom = EleCom 
     AND TSF_Hote.Etab_Id = EtabId
     ORDER BY TSF_HoteInfos.HoteInfos_Creation DESC, TSF_HoteInfos.HoteInfos_Id DESC
     LIMIT 1;
     IF Hote IS Null THEN
         Hote := '';
     END IF;
     RETURN Hote;
 END;$BODY$
   LANGUAGE 'plpgsql' VOLATILE;

-- nbhote : les fiches de ce nom (type d'hôte, établissement) que la fiche de l'hôte compte
-- (074 frmHote.SelectNbHote) ; les divisions sortantes comptent si le dernier argument est vrai.
CREATE OR REPLACE FUNCTION nbhote(varchar, int4, int4, bool) RETURNS int4 AS $$
  SELECT COUNT(*)::int4 FROM TSF_Hote LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id
  WHERE TSF_Hote.Hote_EleNom = $1 AND TSF_Hote.Hote_EleCom = $2 AND TSF_Hote.Etab_Id = $3 AND TSF_Hote.Hote_Supprime = False
    AND ($4 OR TSF_Division.Division_Sortante = False OR TSF_Hote.Division_Id IS Null);
$$ LANGUAGE sql STABLE;

-- getfile : le nom du fichier d'un chemin, sans son dossier (074 frmPhoto : changement du
-- dossier des photos).
CREATE OR REPLACE FUNCTION getfile(text) RETURNS text AS $$
  SELECT regexp_replace($1, '^.*[\\/]', '');
$$ LANGUAGE sql IMMUTABLE;

-- maj_solde (V50)
CREATE OR REPLACE FUNCTION maj_solde()
  RETURNS trigger AS
$BODY$
DECLARE

result integer;

oldCompteId numeric := NULL;
oldHoteId numeric := NULL;
oldDebitCredit integer := 0;

newCompteId numeric := NULL;
newHoteId numeric := NULL;
newDebitCredit integer := 0;

BEGIN
result := -1; 

IF (TG_OP = 'DELETE') THEN
  oldCompteId := OLD.Compte_Id;
  oldHoteId := OLD.Hote_Id;
  SELECT COALESCE(OLD.Journal_Mnt_Credit,0) - COALESCE(OLD.Journal_Mnt_Debit,0) INTO oldDebitCredit;

ELSIF  (TG_OP = 'INSERT') THEN
  newCompteId := NEW.Compte_Id;
  newHoteId := NEW.Hote_Id;
  SELECT COALESCE(NEW.Journal_Mnt_Credit,0) - COALESCE(NEW.Journal_Mnt_Debit,0) INTO newDebitCredit;

ELSIF (TG_OP = 'UPDATE') THEN
   oldCompteId := OLD.Compte_Id;
   oldHoteId := OLD.Hote_Id;
   SELECT COALESCE(OLD.Journal_Mnt_Credit,0) - COALESCE(OLD.Journal_Mnt_Debit,0) INTO oldDebitCredit;

   newCompteId := NEW.Compte_Id;
   newHoteId := NEW.Hote_Id;
   SELECT COALESCE(NEW.Journal_Mnt_Credit,0) - COALESCE(NEW.Journal_Mnt_Debit,0) INTO newDebitCredit;

   IF oldCompteId = newCompteId AND oldHoteId = newHoteId AND oldDebitCredit = newDebitCredit THEN
       RETURN NULL;
   END IF;

   IF oldCompteId = newCompteId AND oldHoteId = newHoteId THEN
     -- Il faut simplement prevoir une modification de la difference
     oldHoteId := NULL;
     oldCompteId := NULL;
     newDebitCredit := newDebitCredit - oldDebitCredit;
     oldDebitCredit := 0;
   END IF;

END IF;

oldDebitCredit := oldDebitCredit * -1;

-- Ne traiter que les mouvements reels sur des élèves, pas ceux sur les CJ
IF oldHoteId IS NOT NULL AND oldCompteId IS NOT NULL AND oldDebitCredit <> 0 THEN

  -- Compte de classe 4 uniquement
  SELECT Compte_Id INTO result FROM TSC_Compte 
  WHERE Compte_Id = oldCompteId AND Compte_Cpt_Affect LIKE '4%';

  If result IS NOT NULL Then
    --Si exitant, mise à jour des données, sinon, insertion
    SELECT HoteCompteSolde_Solde INTO result FROM TSC_HoteCompteSolde
    WHERE Hote_Id = oldHoteId AND Compte_Id = oldCompteId;

    IF result IS NULL Then
        INSERT INTO TSC_HoteCompteSolde SELECT oldCompteId, oldHoteId, oldDebitCredit;
    ELSE
        UPDATE TSC_HoteCompteSolde SET 
        HoteCompteSolde_Solde = HoteCompteSolde_Solde + oldDebitCredit
        WHERE Hote_Id = oldHoteId AND Compte_Id = oldCompteId; 
    END IF;

  END IF;

END IF;

IF newHoteId IS NOT NULL AND newCompteId IS NOT NULL AND newDebitCredit <> 0 THEN

  -- Compte de classe 4 uniquement
  SELECT Compte_Id INTO result FROM TSC_Compte 
  WHERE Compte_Id = newCompteId AND Compte_Cpt_Affect LIKE '4%';

  If result IS NOT NULL Then
    --Si exitant, mise à jour des données, sinon, insertion
    SELECT HoteCompteSolde_Solde INTO result FROM TSC_HoteCompteSolde
    WHERE Hote_Id = newHoteId AND Compte_Id = newCompteId;

    IF result IS NULL Then
        INSERT INTO TSC_HoteCompteSolde SELECT newCompteId, newHoteId, newDebitCredit;
    ELSE
        UPDATE TSC_HoteCompteSolde SET 
        HoteCompteSolde_Solde = HoteCompteSolde_Solde + newDebitCredit
        WHERE Hote_Id = newHoteId AND Compte_Id = newCompteId; 
    END IF;

  END IF;

END IF;

RETURN NULL;
END; 
$BODY$
  LANGUAGE plpgsql VOLATILE;

-- changechar (V45)
CREATE OR REPLACE FUNCTION changechar(lettre character varying)
 RETURNS character varying AS
 $BODY$DECLARE
 lettre ALIAS FOR $1;
 carac varchar;
 BEGIN
 carac := CASE Lettre
   WHEN 'Ä' THEN 'A'
   WHEN 'À' THEN 'A'
   WHEN 'Â' THEN 'A'
   WHEN 'Á' THEN 'A'
   WHEN 'Ã' THEN 'A'
   WHEN 'Å' THEN 'A'
   WHEN 'Ç' THEN 'C'
   WHEN '€' THEN 'E'
   WHEN 'É' THEN 'E'
   WHEN 'È' THEN 'E'
   WHEN 'Ê' THEN 'E'
   WHEN 'Ë' THEN 'E'
   WHEN 'Ï' THEN 'I'
   WHEN 'Î' THEN 'I'
   WHEN 'Ì' THEN 'I'
   WHEN 'Ï' THEN 'I'
   WHEN 'Ö' THEN 'O'
   WHEN 'Ô' THEN 'O'
   WHEN 'Ò' THEN 'O'
   WHEN 'Ó' THEN 'O'
   WHEN 'Õ' THEN 'O'
   WHEN 'Ø' THEN 'O'
   WHEN 'Ü' THEN 'U'
   WHEN 'Û' THEN 'U'
   WHEN 'Ú' THEN 'U'
   WHEN 'Ù' THEN 'U'
   WHEN 'ä' THEN 'a'
   WHEN 'à' THEN 'a'
   WHEN 'â' THEN 'a'
   WHEN 'á' THEN 'a'
   WHEN 'ã' THEN 'a'
   WHEN 'å' THEN 'a'
   WHEN 'ç' THEN 'c'
   WHEN 'é' THEN 'e'
   WHEN 'è' THEN 'e'
   WHEN 'ê' THEN 'e'
   WHEN 'ë' THEN 'e'
   WHEN 'ï' THEN 'i'
   WHEN 'î' THEN 'i'
   WHEN 'ì' THEN 'i'
   WHEN 'í' THEN 'i'
   WHEN 'ö' THEN 'o'
   WHEN 'ô' THEN 'o'
   WHEN 'ò' THEN 'o'
   WHEN 'ó' THEN 'o'
   WHEN 'õ' THEN 'o'
   WHEN 'ø' THEN 'o'
   WHEN 'ü' THEN 'u'
   WHEN 'û' THEN 'u'
   WHEN 'ù' THEN 'u'
   WHEN 'ú' THEN 'u'
   WHEN 'ÿ' THEN 'y'
   WHEN 'Ñ' THEN 'N'
   WHEN 'ñ' THEN 'n'
   ELSE lettre
 END;
 RETURN carac;
 END$BODY$
 LANGUAGE 'plpgsql' VOLATILE;

-- nospecialchar (V48)
CREATE OR REPLACE FUNCTION nospecialchar(chaine "varchar")
  RETURNS "varchar" AS
$BODY$DECLARE
  chaine ALIAS FOR $1;
  newchaine varchar;
  i numeric;
  lettre char;
  LgChaine numeric;
  CodeAscii numeric;

BEGIN

  IF chaine IS Null THEN
    RETURN Null;
  END IF;

  LgChaine=length(chaine);
  newchaine := '';

  FOR i IN 1..LgChaine LOOP
    lettre := Substring(chaine, i, 1);
    CodeAscii := Ascii(lettre);

    IF CodeAscii > 127 THEN
      lettre := changechar(lettre);
    ELSIF CodeAscii < 65 OR (CodeAscii > 90 AND CodeAscii < 97) THEN
      lettre := '';
    END IF;

    newchaine := newchaine || lettre;
  END LOOP;

  RETURN upper(newchaine);

END;
$BODY$
  LANGUAGE 'plpgsql' VOLATILE;

-- historiser_tarif_journal (V49)
CREATE OR REPLACE FUNCTION historiser_tarif_journal()
  RETURNS "trigger" AS
$BODY$
DECLARE
HistoTarif RECORD;
BEGIN

    -- NEW correspond à la ligne qui vient d'être créé
    IF NEW.Hote_Id IS Null THEN
        RETURN New;
    END IF;

    IF NEW.Journal_Num_Tarif IS Null THEN
        RETURN New;
    END IF;

    -- Ajouter ou modifier la table TSF_HistoTarif qui stocke les premiere et derniere utilisation de ce tarif
    SELECT HistoTarif_Id, HistoTarif_Num_Tarif, HistoTarif_Lib, HistoTarif_Debut, HistoTarif_Fin INTO HistoTarif
    FROM TSF_HistoTarif
    WHERE HistoTarif_Num_Tarif = NEW.Journal_Num_Tarif AND HistoTarif_Lib = NEW.Journal_Lib_Tarif;

    IF NOT FOUND THEN
        -- Ce tarif n'est pas dans la table TSF_HistoTarif donc on le rajoute
        INSERT INTO TSF_HistoTarif (HistoTarif_Id, HistoTarif_Num_Tarif, HistoTarif_Lib, HistoTarif_Debut, HistoTarif_Fin)
            VALUES (NextId('TSF_HistoTarif'), NEW.Journal_Num_Tarif, NEW.Journal_Lib_Tarif, DATE(NEW.Journal_Date_Heure_Action), DATE(NEW.Journal_Date_Heure_Action));

    ELSE
        -- Si la date action est inferieure a la date debut alors on la met a jour
        IF DATE(NEW.Journal_Date_Heure_Action) < HistoTarif.HistoTarif_Debut THEN
            UPDATE TSF_HistoTarif SET HistoTarif_Debut = DATE(NEW.Journal_Date_Heure_Action) WHERE HistoTarif_Id = HistoTarif.HistoTarif_Id;
        END IF;

        -- Si la date action est superieure a la date fin alors on la met a jour
        IF DATE(NEW.Journal_Date_Heure_Action) > HistoTarif.HistoTarif_Fin THEN
            UPDATE TSF_HistoTarif SET HistoTarif_Fin = DATE(NEW.Journal_Date_Heure_Action) WHERE HistoTarif_Id = HistoTarif.HistoTarif_Id;
        END IF;

    END IF;

    RETURN New;
END ;
 $BODY$
  LANGUAGE 'plpgsql' VOLATILE;

-- updateserveurid (V53)
CREATE OR REPLACE FUNCTION updateserveurid()
RETURNS boolean AS
$BODY$DECLARE
ServeurId RECORD;
PrimaryKey VarChar;
Id Numeric;
TableName VarChar;
BEGIN
	-- Boucle sur les tables
   FOR ServeurId IN SELECT serveurid_nom_table, serveurid_prochain_id FROM ZZZ_ServeurId LOOP
       -- Récupération du nom de la clé primaire de la table
       SELECT pg_attribute.attname INTO PrimaryKey
           FROM pg_index, pg_class, pg_attribute
       WHERE pg_class.oid = ServeurId.serveurid_nom_table::regclass
           AND indrelid = pg_class.oid AND pg_attribute.attrelid = pg_class.oid
           AND pg_attribute.attnum = any(pg_index.indkey) AND indisprimary;
       TableName := ServeurId.serveurid_nom_table;
       Id:=0;
   IF NOT PrimaryKey IS NULL THEN
       -- Récupération du dernier Id de la table
       EXECUTE 'SELECT max( ' || PrimaryKey || ' ) FROM ' || TableName INTO Id;
       If Not Id Is NULL Then
           -- Si l'ID du serveur est inf. au max. de la table, Mise à jour dans serveurId
           IF Id >= ServeurId.ServeurId_Prochain_Id Then
               Id := Id + 1;
               RAISE NOTICE 'Update % %=>%', TableName, ServeurId.ServeurId_Prochain_Id, Id;
               UPDATE ZZZ_ServeurId SET ServeurId_Prochain_Id = Id WHERE ServeurId_Nom_Table = TableName;
           END IF;
       END IF;
     END IF;
 	END LOOP;
 RETURN True;
 END;$BODY$
 LANGUAGE 'plpgsql' VOLATILE;

-- isbornelaplusbasse (V52)
CREATE FUNCTION isbornelaplusbasse(bornes integer, numborne integer, nbbornes integer) RETURNS boolean AS
$BODY$DECLARE
i numeric;
BEGIN
  IF bornes & (2 ^ (numBorne - 1))::integer <> (2 ^ (numBorne - 1))::integer THEN
    RETURN False;
  END IF;
  FOR i IN 1..(numBorne-1) LOOP
    IF bornes & (2 ^ (i - 1))::integer <> 0 THEN
      RETURN False;
    END IF;
  END LOOP;
  RETURN True;
END;$BODY$ 
LANGUAGE plpgsql VOLATILE;

-- getlibtranchebaremelaplusbasse (V54)
CREATE OR REPLACE FUNCTION getlibtranchebaremelaplusbasse("Id hote" numeric)
  RETURNS character varying AS
$BODY$DECLARE
 sBaremeLib varchar := '';
 Revenu integer;
 NbEnfants integer;
 _iHoteId ALIAS FOR $1;
 BEGIN
 -- Fonction qui renvoie le libelle de la tranche de bareme pour l hote demande
 SELECT Bareme_Lib INTO sBaremeLib
 FROM TSC_Bareme INNER JOIN TSF_HoteInfos USING (Bareme_Id) INNER JOIN TSF_Hote USING (HoteInfos_Id)
 WHERE Hote_Id = _iHoteId
 LIMIT 1;

 RETURN sBaremeLib;
 END;$BODY$
  LANGUAGE plpgsql VOLATILE;

-- getidtranchebaremelaplusbasse (V52)
CREATE OR REPLACE FUNCTION getidtranchebaremelaplusbasse(integer, integer, bool, numeric) 
  RETURNS numeric AS 
$BODY$DECLARE 
 iBaremeId numeric := -1; 
 _iRevenu ALIAS FOR $1; 
 _iNbEnfants ALIAS FOR $2; 
 _bELRETRA ALIAS FOR $3; 
 _iPeriodeId ALIAS FOR $4; 
 BEGIN 
 -- Fonction qui renvoie l identifiant de la tranche de bareme la plus basse ou Null si aucune pour l hote demande 
 IF _bELRETRA THEN 
   IF _iPeriodeId <> -1 THEN 
     SELECT Bareme_Id INTO iBaremeId 
     FROM ELRETRA_BaremePeriode 
     WHERE _iRevenu <= 
       (CASE _iNbEnfants 
         WHEN 0 THEN -10 
         WHEN 1 THEN Bareme_Plafond_1_Enfant 
         WHEN 2 THEN Bareme_Plafond_2_Enfants 
         WHEN 3 THEN Bareme_Plafond_3_Enfants 
         WHEN 4 THEN Bareme_Plafond_4_Enfants 
         WHEN 5 THEN Bareme_Plafond_5_Enfants 
         ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) 
        END) 
        AND Periode_Id = _iPeriodeId 
      ORDER BY  
       (CASE _iNbEnfants 
         WHEN 0 THEN -10 
         WHEN 1 THEN Bareme_Plafond_1_Enfant 
         WHEN 2 THEN Bareme_Plafond_2_Enfants 
         WHEN 3 THEN Bareme_Plafond_3_Enfants 
         WHEN 4 THEN Bareme_Plafond_4_Enfants 
         WHEN 5 THEN Bareme_Plafond_5_Enfants 
         ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) 
        END) 
     LIMIT 1; 
   ELSE 
     SELECT Bareme_Id INTO iBaremeId 
     FROM ELRETRA_BaremePeriode 
     WHERE _iRevenu <= 
       (CASE _iNbEnfants 
         WHEN 0 THEN -10 
         WHEN 1 THEN Bareme_Plafond_1_Enfant 
         WHEN 2 THEN Bareme_Plafond_2_Enfants 
         WHEN 3 THEN Bareme_Plafond_3_Enfants 
         WHEN 4 THEN Bareme_Plafond_4_Enfants 
         WHEN 5 THEN Bareme_Plafond_5_Enfants 
         ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) 
        END) 
      ORDER BY  
       (CASE _iNbEnfants 
         WHEN 0 THEN -10 
         WHEN 1 THEN Bareme_Plafond_1_Enfant 
         WHEN 2 THEN Bareme_Plafond_2_Enfants 
         WHEN 3 THEN Bareme_Plafond_3_Enfants 
         WHEN 4 THEN Bareme_Plafond_4_Enfants 
         WHEN 5 THEN Bareme_Plafond_5_Enfants 
         ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) 
        END) 
     LIMIT 1; 
   END IF; 
 ELSE 
   SELECT Bareme_Id INTO iBaremeId 
   FROM TSC_Bareme 
   WHERE _iRevenu <= 
     (CASE _iNbEnfants 
       WHEN 0 THEN -10 
       WHEN 1 THEN Bareme_Plafond_1_Enfant 
       WHEN 2 THEN Bareme_Plafond_2_Enfants 
       WHEN 3 THEN Bareme_Plafond_3_Enfants 
       WHEN 4 THEN Bareme_Plafond_4_Enfants 
       WHEN 5 THEN Bareme_Plafond_5_Enfants 
       ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) 
      END) 
    ORDER BY  
     (CASE _iNbEnfants 
       WHEN 0 THEN -10 
       WHEN 1 THEN Bareme_Plafond_1_Enfant 
       WHEN 2 THEN Bareme_Plafond_2_Enfants 
       WHEN 3 THEN Bareme_Plafond_3_Enfants 
       WHEN 4 THEN Bareme_Plafond_4_Enfants 
       WHEN 5 THEN Bareme_Plafond_5_Enfants 
       ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (_iNbEnfants - 5) 
      END) 
   LIMIT 1; 
 END IF; 

 RETURN iBaremeId;
 END;$BODY$
  LANGUAGE plpgsql VOLATILE;

-- mettre_et_historiser_bareme_journal (V54)
CREATE OR REPLACE FUNCTION mettre_et_historiser_bareme_journal()
  RETURNS trigger AS
$BODY$
DECLARE
bHistoriserBareme boolean;
HistoBareme RECORD;
sBaremeLib varchar;
BEGIN

     -- NEW correspond à la ligne qui vient d'être créé/modifiée
     IF NEW.Hote_Id IS Null THEN
          RETURN NEW ;
     END IF;

     bHistoriserBareme := CASE NEW.Journal_Acte
          WHEN 1006 THEN True
          WHEN 1008 THEN True
          ELSE False
          END;

     IF bHistoriserBareme THEN

          IF TG_OP = 'UPDATE' THEN

               -- Dans le cas d'une cloture ou decloture, on ne doit pas modifier les tranches des passages
               IF NEW.BFM_Id IS NULL THEN
                    bHistoriserBareme := (OLD.BFM_Id IS NULL);
               ELSE
                    bHistoriserBareme := (OLD.BFM_Id IS NOT NULL);
               END IF; 

          END IF;

     END IF;

     IF bHistoriserBareme THEN

          sBaremeLib := getlibtranchebaremelaplusbasse(NEW.Hote_Id);

          IF sBaremeLib IS Null THEN
               RETURN NEW;
          END IF;

          -- Mettre cette valeur dans la nouvelle ligne du journal
          NEW.Bareme_Lib = sBaremeLib;

          -- Ajouter ou modifier la table TSF_HistoBareme qui stocke les premiere et derniere utilisation de ce bareme
          SELECT HistoBareme_Id, HistoBareme_Lib, HistoBareme_Debut, HistoBareme_Fin INTO HistoBareme
          FROM TSF_HistoBareme
          WHERE HistoBareme_Lib = sBaremeLib;

          IF NOT FOUND THEN
              -- Ce bareme n'est pas dans la table TSF_HistoBareme donc on le rajoute
              INSERT INTO TSF_HistoBareme (HistoBareme_Id, HistoBareme_Lib, HistoBareme_Debut, HistoBareme_Fin)
                  VALUES (NextId('TSF_HistoBareme'), sBaremeLib, DATE(NEW.Journal_Date_Heure_Action), DATE(NEW.Journal_Date_Heure_Action));

          ELSE
              -- Si la date action est inferieure a la date debut alors on la met a jour
              IF DATE(NEW.Journal_Date_Heure_Action) < HistoBareme.HistoBareme_Debut THEN
                  UPDATE TSF_HistoBareme SET HistoBareme_Debut = DATE(NEW.Journal_Date_Heure_Action) WHERE HistoBareme_Id = HistoBareme.HistoBareme_Id;
              END IF;

              -- Si la date action est superieure a la date fin alors on la met a jour
              IF DATE(NEW.Journal_Date_Heure_Action) > HistoBareme.HistoBareme_Fin THEN
                  UPDATE TSF_HistoBareme SET HistoBareme_Fin = DATE(NEW.Journal_Date_Heure_Action) WHERE HistoBareme_Id = HistoBareme.HistoBareme_Id;
              END IF;

          END IF;

     END IF;
     RETURN NEW ;
END ;
 $BODY$
  LANGUAGE plpgsql VOLATILE;

-- maj_moduleespacenum (V53)
CREATE OR REPLACE FUNCTION maj_moduleespacenum()
RETURNS trigger AS
$BODY$
DECLARE
result RECORD;
currentRow RECORD;
old_autorized BOOLEAN := false;
new_autorized BOOLEAN := false;
etabEspacenumId numeric;
BEGIN
IF (TG_OP = 'DELETE') THEN
  etabEspacenumId := OLD.etabespacenum_id; 
  currentRow := OLD;
ELSE
  etabEspacenumId := NEW.etabespacenum_id;
  new_autorized := (NEW.etabespacenum_autorisepaiement OR NEW.etabespacenum_autorisereserv)
                   AND NEW.etabespacenum_login <> '' AND NEW.etabespacenum_pwd <> '';
  currentRow := NEW;
END IF;
SELECT Etab_Id INTO result FROM INT_EtabEspaceNum WHERE
 (etabespacenum_autorisepaiement OR etabespacenum_autorisereserv)
 AND etabespacenum_login <> '' AND etabespacenum_pwd <> ''
 AND etabespacenum_id <> etabEspacenumId;
old_autorized := result IS NOT NULL;
IF old_autorized OR new_autorized THEN
UPDATE TSF_Appli SET Appli_Azip ='AEKIQ' WHERE Appli_Id = 33;
ELSE
UPDATE TSF_Appli SET Appli_Azip = '' WHERE Appli_Id = 33;	
END IF;
RETURN currentRow;
END; 
$BODY$
LANGUAGE plpgsql VOLATILE;

-- ribprincipal (V54)
CREATE OR REPLACE FUNCTION ribprincipal()
RETURNS trigger AS
$BODY$DECLARE 
-- trigger de test sur le champ hoterib_rib_principal qui doit être unique (1 seule valeur à True) par hote
n_rows integer; 

BEGIN

IF ( NEW.hoterib_rib_principal ) THEN
-- Il ne peut y avoir qu'un RIB principal par hôte
SELECT COUNT(hoterib_rib_principal) INTO n_rows
FROM tsc_hoterib
WHERE hoterib_rib_principal AND hote_id = NEW.hote_id AND hoterib_rib_principal
GROUP BY hote_id, hoterib_rib_principal
HAVING hoterib_rib_principal AND COUNT(hoterib_rib_principal) > 0;

--Il ne peut y avoir qu''un RIB principal par hôte';
If ( n_rows Is Not NULL ) Then
-- Si Cmc7 hoterib_rib_principal 
IF ( NEW.hoterib_cmc7 ) THEN 
NEW.hoterib_rib_principal = False;
ELSE
--Remet à false tous les autres RIB avant d'insérer la modif
UPDATE tsc_hoterib SET hoterib_rib_principal = false
WHERE hote_id = NEW.hote_id AND hoterib_id <> NEW.hoterib_id;
END IF;

END IF;

END IF;

RETURN NEW;

END$BODY$
LANGUAGE plpgsql VOLATILE;

-- group_concat (V6)
CREATE AGGREGATE group_concat (
    sfunc = concat,
    basetype = text,
    stype = text,
    initcond = ''
);

-- hotecentrale (V42)
CREATE OR REPLACE VIEW hotecentrale AS 
 SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_carte_codee, tsf_hote.hote_id, 
   tsf_hote.hote_elecom, tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_mode, tsf_hote.hote_carte_pass, 
   tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, 
   tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_divcod, 
   tsf_etab.etab_id, tsf_etab.etab_nom, tsf_hoteprofil.hoteprofil_reserve, tsf_hoteprofil.hoteprofil_general, 
   tsf_hoteprofil.hoteprofil_acces, tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_forfait_module, 
   tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.config_id, tsf_hoteprofil.hoteprofil_photocopie, 
   tsf_hoteprofil.hoteprofil_photocopie_mntnegatif, tsf_hoteprofil.hoteprofil_photocopie_debut, 
   tsf_hoteprofil.hoteprofil_photocopie_fin
 FROM tsf_hote
   LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id
   LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id
   JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id
   LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id
 WHERE tsf_division.division_sortante = false OR tsf_hote.division_id IS NULL;

-- hoteself (V45)
CREATE OR REPLACE VIEW hoteself AS 
 SELECT tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte_codee, tsf_hote.hote_id, tsf_hote.hote_elecom,
   tsf_hote.hote_elenom, tsf_hote.hote_elepre, tsf_hote.hote_elesexe, tsf_hote.hote_mode, tsf_hote.hote_carte_pass,
   tsf_hote.hote_cas_particulier, tsf_hote.hote_photo, tsf_hote.hote_naissance, tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime,
   tsf_hote.hote_cache, tsf_hote.hote_date_sortie, tsf_regime.regime_id, tsf_regime.regime_lib, tsf_division.division_divcod, 
   tsf_etab.etab_id, tsf_etab.etab_nom,
   tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.hoteprofil_forfait_module, tsf_hoteprofil.hoteprofil_reserve, tsf_hote.hote_carte_expiration,
   tsf_hoteinfos.hoteinfos_nb_points_fidelite, cft_config.config_stocks
 FROM tsf_hote
 LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id
 LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id
 JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id
 LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id
 LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id
 LEFT JOIN cft_config ON tsf_hote.etab_id = cft_config.etab_id
 WHERE tsf_division.division_sortante = false OR tsf_hote.division_id IS NULL;

-- jet_vendu_consomme (V30)
CREATE OR REPLACE VIEW jet_vendu_consomme AS 
 SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, tsc_journal.journal_date_heure_action AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, JournalEncaiss_Id
 FROM tsf_jet
	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id
	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id
	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id
	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id
 WHERE (EXISTS ( SELECT 1
	FROM tsf_jet jet
		JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id
		JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id
			WHERE jet.jet_id = tsf_jet.jet_id))
 ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;

-- jet_vendu (V30)
CREATE OR REPLACE VIEW jet_vendu AS 
 SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, NULL::timestamp without time zone AS jet_consomme, tsc_journal.journal_date_heure_action AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, JournalEncaiss_Id
 FROM tsf_jet
	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id
	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id
	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id
	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id
 WHERE NOT (EXISTS ( SELECT 1
 FROM tsf_jet jet
	JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id
	JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id
		WHERE jet.jet_id = tsf_jet.jet_id))
 ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, 8, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;

-- jet_consomme (V30)
CREATE OR REPLACE VIEW jet_consomme AS 
 SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, JournalResto_Id, NULL::numeric AS JournalEncaiss_Id
 FROM tsf_jet
	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id
	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id
	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id
	JOIN tsc_journalresto ON tsc_journalresto.journal_id = tsc_journal.journal_id
 WHERE NOT (EXISTS ( SELECT 1
 FROM tsf_jet jet
	JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id
	JOIN tsc_journalencaiss ON tsc_journalencaiss.journal_id = tsc_journal.journal_id
		WHERE jet.jet_id = tsf_jet.jet_id))
 ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, 9, tsf_jet.jet_utilisateur;

-- jet_tous (V42)
CREATE OR REPLACE VIEW jet_tous AS 
 SELECT jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, jet.jet_cj, jet.jet_active, jet.jet_brule, jet.jet_purge, 
 ( SELECT j.journal_date_heure_action
   FROM tsc_journal j
       JOIN tsc_journalresto ON j.journal_id = tsc_journalresto.journal_id
   WHERE j.jet_id = jet.jet_id
       ORDER BY tsc_journalresto.journalresto_id DESC
   LIMIT 1) AS jet_consomme,
 ( SELECT j.journal_date_heure_action
   FROM tsc_journal j
       JOIN tsc_journalencaiss ON tsc_journalencaiss.journal_id = j.journal_id
   WHERE(j.jet_id = jet.jet_id)
       ORDER BY tsc_journalencaiss.journalencaiss_id DESC
   LIMIT 1) AS jet_vendu, 
 CASE
   WHEN jet.jet_utilisateur::text = ''::text THEN ( SELECT j.journal_user
       FROM tsc_journal j
           WHERE(j.jet_id = jet.jet_id)
       ORDER BY j.journal_id DESC
       LIMIT 1)
   ELSE jet.jet_utilisateur
 END AS jet_utilisateur, 
 ( SELECT tsc_journalresto.journalresto_id
   FROM tsc_journal j
       JOIN tsc_journalresto ON j.journal_id = tsc_journalresto.journal_id
   WHERE(j.jet_id = jet.jet_id)
       ORDER BY tsc_journalresto.journalresto_id DESC
   LIMIT 1) AS journalresto_id, 
 ( SELECT tsc_journalencaiss.journalencaiss_id
   FROM tsc_journal j
       JOIN tsc_journalencaiss ON tsc_journalencaiss.journal_id = j.journal_id
   WHERE j.jet_id = jet.jet_id
       ORDER BY tsc_journalencaiss.journalencaiss_id DESC
   LIMIT 1) AS journalencaiss_id
 FROM tsf_jet jet
   JOIN tsf_jetdistrib ON jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id
   JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id
 ORDER BY jet.jet_cj;

-- jet_active (V30)
CREATE OR REPLACE VIEW jet_active AS 
 SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, NULL::timestamp without time zone AS jet_brule, NULL::timestamp without time zone AS jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, NULL::numeric AS JournalEncaiss_Id
 FROM tsf_jet
	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id
	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id
	LEFT JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id
 WHERE tsc_journal.jet_id Is NULL And tsf_jet.jet_brule Is NULL And tsf_jet.jet_purge Is NULL
 ORDER BY tsf_jet.jet_cj, tsf_jet.jet_active, 6, 7, 8, 9, tsf_jet.jet_utilisateur, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom;

-- jet_brule (V30)
CREATE OR REPLACE VIEW jet_brule AS 
 SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, NULL::timestamp without time zone AS jet_purge, NULL::timestamp without time zone AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, NULL::numeric AS JournalResto_Id, NULL::numeric AS JournalEncaiss_Id
 FROM tsf_jet
	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id
	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id
 WHERE Not tsf_jet.jet_brule Is NULL
 ORDER BY tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, 7, 8, 9, tsf_jet.jet_utilisateur, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom;

-- jet_consomme_vendu (V30)
CREATE OR REPLACE VIEW jet_consomme_vendu AS 
 SELECT tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action AS jet_consomme, NULL::timestamp without time zone AS jet_vendu, tsf_jet.jet_utilisateur, JournalResto_Id, NULL::numeric AS JournalEncaiss_Id
 FROM tsf_jet
	JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id
	JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id
	JOIN tsc_journal ON tsf_jet.jet_id = tsc_journal.jet_id
	JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id
 WHERE (EXISTS ( SELECT 1
 FROM tsf_jet jet
	JOIN tsc_journal ON jet.jet_id = tsc_journal.jet_id
	JOIN tsc_journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id
 WHERE jet.jet_id = tsf_jet.jet_id))
 ORDER BY tsf_jet.jet_cj, tsf_jet.jet_id, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, tsc_journal.journal_date_heure_action, tsf_jet.jet_utilisateur;

-- hoteplagehoraireusage (V34)
CREATE OR REPLACE VIEW hoteplagehoraireusage AS 
 SELECT Hote_Id, Appli_Id, Usage, Semaine,
   bool_or(Lundi) AS Lundi,
   bool_or(Mardi) AS Mardi,
   bool_or(Mercredi) AS Mercredi,
   bool_or(Jeudi) AS Jeudi,
   bool_or(Vendredi) AS Vendredi,
   bool_or(Samedi) AS Samedi,
   bool_or(Dimanche) AS Dimanche
 FROM
 (
   SELECT TSF_Hote.Hote_Id, TSF_DroitResto.Appli_Id, 
     TSF_DroitRestoGrille.DroitRestoGrille_Usage AS Usage, 
     TSF_DroitRestoGrille.DroitRestoGrille_Semaine AS Semaine, 
     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 2)  = 2  AND "position"(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Lun, '0'::bpchar)::text, '1'::text) > 0) AS Lundi, 
     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 4)  = 4  AND "position"(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Mar, '0'::bpchar)::text, '1'::text) > 0) AS Mardi, 
     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 8)  = 8  AND "position"(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Mer, '0'::bpchar)::text, '1'::text) > 0) AS Mercredi, 
     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 16) = 16 AND "position"(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Jeu, '0'::bpchar)::text, '1'::text) > 0) AS Jeudi, 
     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 32) = 32 AND "position"(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Ven, '0'::bpchar)::text, '1'::text) > 0) AS Vendredi, 
     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 64) = 64 AND "position"(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Sam, '0'::bpchar)::text, '1'::text) > 0) AS Samedi, 
     bool_or((TSF_EtabConfig.EtabConfig_j_Ouvres::integer & 1)  = 1  AND "position"(COALESCE(TSF_DroitRestoGrille.DroitRestoGrille_Dim, '0'::bpchar)::text, '1'::text) > 0) AS Dimanche
   FROM TSF_Hote
     INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id
     LEFT  JOIN TSF_EtabConfig ON TSF_Etab.Etab_Id = TSF_EtabConfig.Etab_Id
     INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id
     INNER JOIN TSF_RegimeDroitResto ON TSF_Regime.Regime_Id = TSF_RegimeDroitResto.Regime_Id
     LEFT  JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id 
     LEFT  JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id
     LEFT  JOIN (TSF_HoteDroitResto INNER JOIN TSF_DroitResto AS DRH ON DRH.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id) ON (TSF_Hote.Hote_Id = TSF_HoteDroitResto.Hote_Id AND DRH.Appli_id = TSF_DroitResto.Appli_id)
   WHERE TSF_DroitRestoGrille.DroitRestoGrille_Usage IS NOT NULL
     AND TSF_HoteDroitResto.Hote_Id IS Null 
   GROUP BY TSF_Hote.Hote_Id, TSF_DroitResto.Appli_Id, TSF_DroitRestoGrille.DroitRestoGrille_Usage, TSF_DroitRestoGrille.DroitRestoGrille_Semaine
   UNION
   SELECT tsf_hote.hote_id, tsf_droitresto.appli_id, 
     tsf_droitrestogrille.droitrestogrille_usage AS usage, 
     tsf_droitrestogrille.droitrestogrille_semaine AS semaine, 
     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 2)  = 2  AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_lun, '0'::bpchar)::text, '1'::text) > 0) AS lundi, 
     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 4)  = 4  AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_mar, '0'::bpchar)::text, '1'::text) > 0) AS mardi, 
     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 8)  = 8  AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_mer, '0'::bpchar)::text, '1'::text) > 0) AS mercredi, 
     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 16) = 16 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_jeu, '0'::bpchar)::text, '1'::text) > 0) AS jeudi, 
     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 32) = 32 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_ven, '0'::bpchar)::text, '1'::text) > 0) AS vendredi, 
     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 64) = 64 AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_sam, '0'::bpchar)::text, '1'::text) > 0) AS samedi, 
     bool_or((tsf_etabconfig.etabconfig_j_ouvres::integer & 1)  = 1  AND "position"(COALESCE(tsf_droitrestogrille.droitrestogrille_dim, '0'::bpchar)::text, '1'::text) > 0) AS dimanche
   FROM tsf_hote
     INNER JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id
     LEFT  JOIN tsf_etabconfig ON tsf_etab.etab_id = tsf_etabconfig.etab_id
     LEFT  JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id
     INNER JOIN tsf_hotedroitresto ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id 
     LEFT  JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id 
     LEFT  JOIN tsf_droitrestogrille ON tsf_droitresto.droitresto_id = tsf_droitrestogrille.droitresto_id
   WHERE tsf_droitrestogrille.droitrestogrille_usage IS NOT NULL
   GROUP BY tsf_hote.hote_id, tsf_droitresto.appli_id,tsf_droitrestogrille.droitrestogrille_usage,tsf_droitrestogrille.droitrestogrille_semaine
 ) AS MaTable
 GROUP BY Hote_Id, Appli_Id, Usage, Semaine;

-- hoteaide (V49)
CREATE OR REPLACE VIEW hoteaide AS 
  SELECT aid_hoteaide.hote_id, aid_hoteaide.aide_id, aid_hoteaide.hoteaide_nb_repas_seuil, aid_hoteaide.hoteaide_montant_max, aid_hoteaide.hoteaide_date_debut, aid_hoteaide.hoteaide_date_fin, aid_aide.source_id, aid_aide.aide_usage, aid_aide.aide_mnt_aide, aid_source.compte_id, tsf_hote.etab_id
    FROM aid_hoteaide
    JOIN aid_aide ON aid_hoteaide.aide_id = aid_aide.aide_id
    JOIN aid_source ON aid_aide.source_id = aid_source.source_id
    JOIN tsf_hote ON aid_hoteaide.hote_id = tsf_hote.hote_id;

-- cjself (V42)
CREATE OR REPLACE VIEW cjself AS 
 SELECT tsf_jet.jet_id, tsf_jet.jet_cj, tsf_jet.jet_active, tsf_jet.jet_brule, tsf_jet.jet_purge, 
   tsf_jet.jet_utilisateur, tsf_etab.etab_id, tsf_etab.etab_nom, tsf_quota.quota_qte, tsc_tarif.tarif_num_tarif, 
   tsc_tarif.tarif_lib, tsf_jet.tarif_mnt, tsf_quota.quota_usage
 FROM tsf_jet
   JOIN tsf_jetdistrib ON tsf_jet.jetdistrib_id = tsf_jetdistrib.jetdistrib_id
   JOIN tsf_etab ON tsf_jetdistrib.etab_id = tsf_etab.etab_id
   JOIN tsc_tarif ON tsf_jet.tarif_id = tsc_tarif.tarif_id
   JOIN tsf_quota ON tsf_jet.jet_id = tsf_quota.jet_id;

-- hotedroitresto (V45)
CREATE OR REPLACE VIEW hotedroitresto AS 
 -- 1. Prendre les droits individuels en les associant à l'éventuel droit lié à la qualité et cela PAR APPLI ! 
 SELECT tsf_hote.hote_elecom, tsf_hote.hote_id, tsf_hote.division_id, tsf_droitresto.droitresto_id, 
     ( 
       SELECT tsf_droitresto_1.droitresto_id 
       FROM tsf_regime 
         INNER JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id 
         INNER JOIN tsf_droitresto tsf_droitresto_1 ON tsf_regimedroitresto.droitresto_id = tsf_droitresto_1.droitresto_id 
       WHERE tsf_hote.regime_id = tsf_regime.regime_id and tsf_droitresto_1.appli_id = tsf_droitresto.appli_id 
     ) AS droitresto_id_1 
 FROM tsf_hote 
   INNER JOIN tsf_hotedroitresto ON tsf_hote.hote_id = tsf_hotedroitresto.hote_id 
   INNER JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id 
 WHERE tsf_hote.hote_fiche_bloque = false AND tsf_hote.hote_supprime = false AND tsf_hote.hote_cache = false 
 UNION 
 -- 2. Prendre l'éventuel droit lié à la qualité et cela PAR APPLI pour ceux et uniquement ceux qui n'avaient pas de droits individuels pour cette appli 
 SELECT tsf_hote.hote_elecom, tsf_hote.hote_id, tsf_hote.division_id, null as droitresto_id, tsf_droitresto_1.droitresto_id 
 FROM tsf_hote 
   INNER JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id 
   INNER JOIN tsf_regimedroitresto ON tsf_regime.regime_id = tsf_regimedroitresto.regime_id 
   INNER JOIN tsf_droitresto tsf_droitresto_1 ON tsf_regimedroitresto.droitresto_id = tsf_droitresto_1.droitresto_id 
 WHERE tsf_hote.hote_fiche_bloque = false AND tsf_hote.hote_supprime = false AND tsf_hote.hote_cache = false 
   AND (hote_id, tsf_droitresto_1.appli_id) NOT IN (SELECT hote_id, appli_id FROM tsf_hotedroitresto INNER JOIN tsf_droitresto ON tsf_hotedroitresto.droitresto_id = tsf_droitresto.droitresto_id);

-- hotetarifprix (V50)
CREATE OR REPLACE VIEW hotetarifprix AS 
 SELECT tsc_hotetarif.hote_id, tsc_tarif.appli_id, tsc_tarif.tarif_num_tarif, 
    tsc_tarif.tarif_lib, tsc_prix.prix_usage, tsc_prix.prix_borne, 
    tsc_prix.prix_montant, tsc_tarif.tarif_id
 FROM tsc_hotetarif
 JOIN tsc_tarif ON tsc_hotetarif.tarif_id = tsc_tarif.tarif_id
 JOIN tsc_prix ON tsc_tarif.tarif_id = tsc_prix.tarif_id;

-- web_vision_repas (V52)
CREATE OR REPLACE VIEW web_vision_repas AS 
  SELECT COALESCE(tsf_hote.etab_id, tsf_jetdistrib.etab_id) AS etab_id, 
  COALESCE(tsf_hote.hote_elecom::integer, 3) AS hote_elecom, 
  tsc_journal.journal_acte, tsc_journal.journal_usage, 
  date(tsc_journal.journal_date_heure_action) AS jour, 
  tsc_journalresto.journalresto_borne, 
  count(tsc_journal.journal_id) AS nbpassages
  FROM tsc_journal
  JOIN tsc_journalresto ON tsc_journal.journal_id = tsc_journalresto.journal_id
  LEFT JOIN tsf_hote ON tsc_journal.hote_id = tsf_hote.hote_id
  LEFT JOIN tsf_jet ON tsc_journal.jet_id = tsf_jet.jet_id
  LEFT JOIN tsf_jetdistrib ON tsf_jetdistrib.jetdistrib_id = tsf_jet.jetdistrib_id
  WHERE tsc_journal.journal_passage_ok
  GROUP BY tsf_hote.etab_id, tsf_jetdistrib.etab_id, tsf_hote.hote_elecom, tsc_journal.journal_acte, tsc_journal.journal_usage, date(tsc_journal.journal_date_heure_action), tsc_journalresto.journalresto_borne;

-- web_vision_reserv (V52)
CREATE OR REPLACE VIEW web_vision_reserv AS 
  SELECT tsf_hote.etab_id, tsf_hote.hote_elecom, rsv_passage.appli_id, rsv_passage.passage_usage, tsf_borne.borne_num, count(rsv_passage.passage_id) AS nbpassage, rsv_passage.passage_reserv_pour
  FROM rsv_passage
  JOIN tsf_hote ON rsv_passage.hote_id = tsf_hote.hote_id
  JOIN tsf_appli ON tsf_appli.appli_id = rsv_passage.appli_id
  JOIN tsf_borne ON tsf_borne.appli_id = tsf_appli.appli_id AND isbornelaplusbasse(rsv_passage.passage_borne_self::integer, tsf_borne.borne_num::integer, tsf_appli.appli_nb_bornes_used::integer)
  WHERE rsv_passage.passage_ok
  GROUP BY tsf_hote.etab_id, tsf_hote.hote_elecom, rsv_passage.appli_id, rsv_passage.passage_usage, tsf_borne.borne_num, rsv_passage.passage_reserv_pour;

-- creancesolde (V26)
CREATE OR REPLACE VIEW creancesolde AS 
 SELECT CrSolde.Creance_Id, SUM( COALESCE(JSolde.Journal_Mnt_Credit,0) - COALESCE(JSolde.Journal_Mnt_Debit,0) ) As soldecreance
  FROM ELRETRA_Creance AS CrSolde
    INNER JOIN ELRETRA_EtabConfig AS ECSolde ON ECSolde.Etab_Id = CrSolde.Etab_Id 
    INNER JOIN TSC_Periode AS PSolde ON PSolde.Periode_Id = CrSolde.Periode_Id 
    LEFT  JOIN TSC_JournalCreance AS JCSolde ON JCSolde.Creance_Id = CrSolde.Creance_Id 
    LEFT  JOIN TSC_Journal AS JSolde ON JSolde.Journal_Id = JCSolde.Journal_Id 
  WHERE JSolde.Journal_Id IS NULL
     OR
     (
       (  JSolde.Compte_Id = ECSolde.EtabConfig_CompteCreance 
       OR JSolde.Compte_Id = ECSolde.EtabConfig_CompteCreancePassee 
       OR JSolde.Compte_Id = ECSolde.EtabConfig_CompteContentieux 
       OR JSolde.Compte_Id IN (SELECT ELRETRA_TypeAvance.Compte_Id FROM ELRETRA_TypeAvance) 
       )
     )
  GROUP BY CrSolde.Creance_Id;

-- creanceisboursier (V26)
CREATE OR REPLACE VIEW creanceisboursier AS 
SELECT CrBoursier.Creance_Id, 
COUNT(
          (
            SELECT DISTINCT BABoursier.Creance_Id
            FROM ELRETRA_BourseAttrib AS BABoursier
            WHERE BABoursier.Creance_Id = CrBoursier.Creance_Id
            GROUP BY BABoursier.Creance_Id
            HAVING SUM(BABoursier.BourseAttrib_Nb_Part) > 0 
            UNION 
            SELECT DISTINCT SABoursier.Creance_Id
            FROM ELRETRA_SubventionAttrib AS SABoursier
              INNER JOIN ELRETRA_Subvention AS SBoursier ON SBoursier.Subvention_Id = SABoursier.Subvention_Id 
              INNER JOIN ELRETRA_Creance AS CrSaBoursier ON CrSaBoursier.Creance_Id = SABoursier.Creance_Id 
              INNER JOIN ELRETRA_EtabConfig AS ECBoursier ON CrSaBoursier.Etab_Id = ECBoursier.Etab_Id 
            WHERE CrSaBoursier.Creance_Id = CrBoursier.Creance_Id
              AND SBoursier.Source_Id = ECBoursier.EtabConfig_SourceBourse 
            GROUP BY SABoursier.SubventionAttrib_Num, SABoursier.Creance_Id
            HAVING (SUM(SABoursier.SubventionAttrib_Mnt) > 0 OR SUM(SABoursier.SubventionAttrib_Taux) > 0) 
          )
        ) > 0 as IsBoursier
 FROM ELRETRA_Creance AS CrBoursier
 GROUP BY CrBoursier.Creance_Id;

-- hoteexport (V53)
CREATE OR REPLACE VIEW hoteexport AS 
 SELECT tsf_hote.hote_id AS hoteexport_id, tsf_hote.hote_elecom, tsf_hote.hote_elenom,
 tsf_hote.hote_elepre, tsf_hote.hote_carte, tsf_hote.hote_carte2, tsf_hote.hote_carte3, tsf_hote.hote_mode, 
 tsf_hote.hote_carte_pass, tsf_hote.hote_elesexe, tsf_hote.hote_photo, tsf_hote.hote_cas_particulier, tsf_hote.hote_naissance, 
 tsf_hote.hote_fiche_bloque, tsf_hote.hote_supprime, tsf_hote.hote_cache, tsf_hote.hote_carte_codee, tsf_hote.hote_date_sortie,
 tsf_hote.hote_carte_expiration, tsf_hote.hote_pwd, tsf_hoteinfos.hoteinfos_id, tsf_hoteinfos.hoteinfos_tel_dom, tsf_hoteinfos.hoteinfos_tel_bur,
 tsf_hoteinfos.hoteinfos_erenom, tsf_hoteinfos.hoteinfos_erepre, tsf_hoteinfos.hoteinfos_ereadr1, tsf_hoteinfos.hoteinfos_ereadr2,
 tsf_hoteinfos.hoteinfos_erelcom, tsf_hoteinfos.hoteinfos_erecld, tsf_hoteinfos.hoteinfos_elenoet, tsf_hoteinfos.hoteinfos_ereno,
 tsf_hoteinfos.hoteinfos_ine, tsf_hoteinfos.hoteinfos_mail1, tsf_hoteinfos.hoteinfos_mail2, tsf_hoteinfos.hoteinfos_web,
 tsf_hoteinfos.hoteinfos_identifiant, tsf_hoteinfos.hoteinfos_annexe, tsf_hoteinfos.hoteinfos_gsm,
 tsf_hoteinfos.hoteinfos_gsm_tuteur, tsf_hoteinfos.hoteinfos_corres_debut, tsf_hoteinfos.hoteinfos_corres_fin,
 tsf_hoteinfos.hoteinfos_redoublant, tsf_hoteinfos.hoteinfos_tag1, tsf_hoteinfos.hoteinfos_tag2, tsf_hoteinfos.hoteinfos_lastmodif,
 tsf_hoteinfos.hoteinfos_bookmark1, tsf_hoteinfos.hoteinfos_bookmark2, tsf_hoteinfos.hoteinfos_bookmark3,
 tsf_hoteinfos.hoteinfos_creation, tsf_hoteinfos.hoteinfos_immatriculation, tsf_hoteinfos.hoteinfos_tel_dom_bis,
 tsf_hoteinfos.hoteinfos_tel_bur_bis, tsf_hoteinfos.hoteinfos_erenom_bis, tsf_hoteinfos.hoteinfos_erepre_bis,
 tsf_hoteinfos.hoteinfos_ereadr1_bis, tsf_hoteinfos.hoteinfos_ereadr2_bis, tsf_hoteinfos.hoteinfos_erecld_bis,
 tsf_hoteinfos.hoteinfos_erelcom_bis, tsf_hoteinfos.hoteinfos_mail2_bis, tsf_hoteinfos.hoteinfos_gsm_tuteur_bis,
 tsf_hotememo.hotememo_memo1, tsf_hotememo.hotememo_memo2, tsf_hotememo.hotememo_memo3,
 tsf_hoteprofil.hoteprofil_self, tsf_hoteprofil.hoteprofil_cafeteria, tsf_hoteprofil.hoteprofil_reserve,
 tsf_hoteprofil.hoteprofil_acces, tsf_hoteprofil.hoteprofil_photocopie, 
 ( SELECT tsc_hotecomptesolde.hotecomptesolde_solde
 FROM tsc_hotecomptesolde
 WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id
 FROM tsc_cptaffect
 JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id
 WHERE tsc_cptaffect.cptaffect_application =
 CASE tsf_hote.hote_elecom
 WHEN 0 THEN 10
 WHEN 1 THEN 12
 WHEN 2 THEN 11
 ELSE NULL::integer
 END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id
 LIMIT 1))) AS solde_self,
( SELECT tsc_hotecomptesolde.hotecomptesolde_solde
 FROM tsc_hotecomptesolde
 WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id
 FROM tsc_cptaffect
 JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id
 WHERE tsc_cptaffect.cptaffect_application =
 CASE tsf_hote.hote_elecom
 WHEN 0 THEN 20
 WHEN 1 THEN 22
 WHEN 2 THEN 21
 ELSE NULL::integer
 END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id
 LIMIT 1))) AS solde_cafet,
( SELECT tsc_hotecomptesolde.hotecomptesolde_solde
 FROM tsc_hotecomptesolde
 WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id
 FROM tsc_cptaffect
 JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id
 WHERE tsc_cptaffect.cptaffect_application = 
 CASE tsf_hote.hote_elecom
 WHEN 0 THEN 30
 WHEN 1 THEN 32
 WHEN 2 THEN 31
 ELSE NULL::integer
 END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id
 LIMIT 1))) AS solde_photocopie,
 (SELECT tsc_hotecomptesolde.hotecomptesolde_solde
 FROM tsc_hotecomptesolde
 WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id
 FROM tsc_cptaffect
 JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id
 WHERE tsc_cptaffect.cptaffect_application = 
 CASE tsf_hote.hote_elecom
 WHEN 0 THEN 50
 WHEN 1 THEN 52
 WHEN 2 THEN 51
 ELSE NULL::integer
 END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id
 LIMIT 1))) AS solde_acces,
 (SELECT tsc_hotecomptesolde.hotecomptesolde_solde
 FROM tsc_hotecomptesolde
 WHERE tsc_hotecomptesolde.hote_id = tsf_hote.hote_id AND tsc_hotecomptesolde.compte_id = (( SELECT tsc_cptaffect.compte_id
 FROM tsc_cptaffect
 JOIN tsc_compte ON tsc_cptaffect.compte_id = tsc_compte.compte_id
 WHERE tsc_cptaffect.cptaffect_application = 
 CASE tsf_hote.hote_elecom
 WHEN 0 THEN 80
 WHEN 1 THEN 82
 WHEN 2 THEN 81
 ELSE NULL::integer
 END AND tsc_compte.compte_cpt_affect::text ~~ '4%'::text AND tsc_cptaffect.etab_id = tsf_hote.etab_id
 LIMIT 1))) AS solde_article,
 ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text
 FROM tsc_tarif
 LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id
          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 1::numeric) AS tarif_lib_self,
   ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text
      FROM tsc_tarif
          LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id
          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 3::numeric) AS tarif_lib_cafet,
   ( SELECT (tsc_tarif.tarif_num_tarif::text || ' - '::text) || tsc_tarif.tarif_lib::text
      FROM tsc_tarif
          LEFT JOIN tsc_hotetarif ON tsc_tarif.tarif_id = tsc_hotetarif.tarif_id
          WHERE tsc_hotetarif.hote_id = tsf_hote.hote_id AND tsc_tarif.appli_id = 8::numeric) AS tarif_lib_photocop,
  tsf_regime.regime_id, tsf_regime.regime_lib, tsf_regime.regime_num, tsf_division.division_id, 
  tsf_division.division_divcod, tsf_division.division_lib, tsf_division.division_sortante, tsf_niveau.niveau_id, 
  tsf_niveau.niveau_lib, tsf_niveau.categorie_id AS niveau_cat_forfait, tsf_etab.etab_id, tsf_etab.etab_nom, 
  tsf_etabinfos.etabinfos_id, tsf_etabinfos.etabinfos_adr1, tsf_etabinfos.etabinfos_adr2, tsf_etabinfos.etabinfos_cp, 
  tsf_etabinfos.etabinfos_ville, tsf_etabinfos.etabinfos_tel, tsf_etabinfos.etabinfos_fax, tsf_etabinfos.etabinfos_num_etab,
  tsf_etabinfos.etabinfos_academie, tsf_etabinfos.etabinfos_departement, tsf_etabinfos.etabinfos_zone,
  tsf_etabinfos.etabinfos_mail, tsf_etabinfos.etabinfos_ape, tsf_etabinfos.etabinfos_siret, tsf_etabinfos.etabinfos_fct_direction,
  tsf_etabinfos.etabinfos_fct_gestion, tsf_etabinfos.etabinfos_fct_autre, tsf_etabinfos.etabinfos_nom_direction,
  tsf_etabinfos.etabinfos_nom_gestion, tsf_etabinfos.etabinfos_nom_autre, tsf_etabinfos.etabinfos_code_pays,
  tsf_etabinfos.etabinfos_note, tsf_etabinfos.etabinfos_code_2p5, tsf_etabinfos.etabinfos_couleur,
  tsc_hoterib.hoterib_rib, tsc_hoterib.hoterib_iban, tsc_hoterib.hoterib_bic, tsc_hoterib.hoterib_titulaire, tsc_etabpayeur.etabpayeur_lib,
 COALESCE(lundi,False) AS lundi, COALESCE(mardi,False) AS mardi, COALESCE(mercredi,False) AS mercredi, COALESCE(jeudi,False) AS jeudi, COALESCE(vendredi,False) AS vendredi, COALESCE(samedi,False) AS samedi, COALESCE(dimanche,False) AS dimanche
 FROM tsf_hote
  LEFT JOIN tsf_hotememo ON tsf_hote.hote_id = tsf_hotememo.hote_id
  LEFT JOIN tsf_hoteprofil ON tsf_hote.hote_id = tsf_hoteprofil.hote_id
  LEFT JOIN tsf_hoteinfos ON tsf_hote.hoteinfos_id = tsf_hoteinfos.hoteinfos_id
  LEFT JOIN tsf_regime ON tsf_hote.regime_id = tsf_regime.regime_id
  LEFT JOIN tsf_division ON tsf_hote.division_id = tsf_division.division_id
  LEFT JOIN tsf_niveau ON tsf_division.niveau_id = tsf_niveau.niveau_id
  LEFT JOIN tsf_etab ON tsf_hote.etab_id = tsf_etab.etab_id
  LEFT JOIN tsf_etabinfos ON tsf_etab.etabinfos_id = tsf_etabinfos.etabinfos_id
  LEFT JOIN tsc_hoterib ON (tsc_hoterib.hote_id = tsf_hote.hote_id AND hoterib_rib_principal)
  LEFT JOIN tsc_etabpayeur ON tsc_hoterib.etabpayeur_id = tsc_etabpayeur.etabpayeur_id
  LEFT JOIN (SELECT hote_id, (MAX(CASE lundi WHEN True THEN 1 ELSE 0 END) > 0) as lundi, (MAX(CASE mardi WHEN True THEN 1 ELSE 0 END) > 0) as mardi, (MAX(CASE mercredi WHEN True THEN 1 ELSE 0 END) > 0) as mercredi, (MAX(CASE jeudi WHEN True THEN 1 ELSE 0 END) > 0) as jeudi, (MAX(CASE vendredi WHEN True THEN 1 ELSE 0 END) > 0) as vendredi, (MAX(CASE samedi WHEN True THEN 1 ELSE 0 END) > 0) as samedi, (MAX(CASE dimanche WHEN True THEN 1 ELSE 0 END) > 0) as dimanche 
             FROM hoteplagehoraireusage
             WHERE appli_id = 1 AND usage = 3
             GROUP BY Hote_Id ) AS TableJour ON TableJour.Hote_Id = tsf_hote.Hote_Id;

-- hotelecteur (V5)
CREATE OR REPLACE VIEW HoteLecteur AS 
 SELECT acc_hotelecteur.hote_id, acc_hotelecteur.lecteur_id, acc_hotelecteur.hotelecteur_grille_lun AS grille_lun, acc_hotelecteur.hotelecteur_grille_mar AS grille_mar, acc_hotelecteur.hotelecteur_grille_mer AS grille_mer, acc_hotelecteur.hotelecteur_grille_jeu AS grille_jeu, acc_hotelecteur.hotelecteur_grille_ven AS grille_ven, acc_hotelecteur.hotelecteur_grille_sam AS grille_sam, acc_hotelecteur.hotelecteur_grille_dim AS grille_dim, acc_hotelecteur.hotelecteur_debut AS debut, acc_hotelecteur.hotelecteur_fin AS fin 
   FROM acc_hotelecteur 
   JOIN acc_lecteur ON acc_hotelecteur.lecteur_id = acc_lecteur.lecteur_id 
  WHERE acc_lecteur.lecteur_actif = true 
UNION 
 SELECT tsf_groupehote.hote_id, acc_groupelecteur.lecteur_id, acc_groupelecteur.groupelecteur_grille_lun AS grille_lun, acc_groupelecteur.groupelecteur_grille_mar AS grille_mar, acc_groupelecteur.groupelecteur_grille_mer AS grille_mer, acc_groupelecteur.groupelecteur_grille_jeu AS grille_jeu, acc_groupelecteur.groupelecteur_grille_ven AS grille_ven, acc_groupelecteur.groupelecteur_grille_sam AS grille_sam, acc_groupelecteur.groupelecteur_grille_dim AS grille_dim, acc_groupelecteur.groupelecteur_debut AS debut, acc_groupelecteur.groupelecteur_fin AS fin 
   FROM tsf_groupehote 
   JOIN tsf_groupe ON tsf_groupehote.groupe_id = tsf_groupe.groupe_id 
   JOIN acc_groupelecteur ON tsf_groupe.groupe_id = acc_groupelecteur.groupe_id 
   JOIN acc_lecteur ON acc_groupelecteur.lecteur_id = acc_lecteur.lecteur_id 
 WHERE acc_lecteur.lecteur_actif = true;

-- mettre_division_dans_journal (V49)
CREATE TRIGGER mettre_division_dans_journal
  AFTER INSERT
  ON tsc_journal
  FOR EACH ROW
  EXECUTE PROCEDURE division_dans_journal_trigger();

-- maj_solde_trigger (V45)
CREATE TRIGGER maj_solde_trigger
 AFTER INSERT Or UPDATE Or DELETE
 ON tsc_journal
 FOR EACH ROW
 EXECUTE PROCEDURE maj_solde();

-- historiser_tarif_journal (V54)
CREATE TRIGGER historiser_tarif_journal
AFTER INSERT Or UPDATE
ON tsc_journal
FOR EACH ROW
EXECUTE PROCEDURE historiser_tarif_journal();

-- mettre_et_historiser_bareme_journal (V54)
CREATE TRIGGER mettre_et_historiser_bareme_journal
  BEFORE INSERT OR UPDATE
  ON tsc_journal
  FOR EACH ROW
  EXECUTE PROCEDURE mettre_et_historiser_bareme_journal();

-- maj_moduleespacenum (V53)
CREATE TRIGGER maj_moduleespacenum
BEFORE INSERT Or UPDATE Or DELETE
ON int_etabespacenum
FOR EACH ROW
EXECUTE PROCEDURE maj_moduleespacenum();

-- trigger_ribprincipal (V54)
CREATE TRIGGER trigger_ribprincipal
BEFORE INSERT Or UPDATE
ON tsc_hoterib
FOR EACH ROW
EXECUTE PROCEDURE ribprincipal();
