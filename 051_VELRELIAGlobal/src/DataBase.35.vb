' Upgrades the PostgreSQL database to schema version 48 by sending a fixed series of SQL batches
' through BDD inside one transaction. It redefines the server functions that empty the local
' tables and refill them from a remote database through dblink. It also adds columns, a unique
' constraint, parameter rows and two biometric tables, then writes '48' into the VersionBDD
' parameter. The steps run strictly in order. The first step that fails makes UpgradeV48 return
' False, and no later step runs. Some steps rely on earlier ones, such as the parameter inserts
' after the unique constraint and bio_gabarit after bio_lecteur.
Option Strict Off
Option Explicit On 

Imports System.Text
Imports VELRELIA.Ressources
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Environnement
Imports VELRELIA.Graphisme
Imports VELRELIA.Validation
Imports VELRELIA.Message
Imports VELRELIA.Protocole
Imports VELRELIA.Database

Partial Public Class DataBase

  ''' <summary>
  ''' Returns True only when every batch, the commit and the close all succeed. Each step is an If
  ''' Not ... Then Return False guard, so the Boolean result is the only failure signal the caller
  ''' gets. No exception handling is done here. The transaction is committed only at the very end,
  ''' after the version number is written.
  ''' </summary>
  Private Shared Function UpgradeV48() As Boolean
    ' The connection is opened here and is closed only on the success path at the end. A False
    ' from Open stops the upgrade before any transaction starts.
    If Not BDD.Open Then Return False
    ' Every command that follows shares this transaction. The schema changes and the version bump
    ' therefore become visible together at commit.
    If Not BDD.BeginTransaction(False) Then Return False

    'MAJ DE LA BASE DE DONNEES VERS LA VERSION 48
    Dim StrRequete As String

    'Fonction pour vider les tables 
    StrRequete = "CREATE OR REPLACE FUNCTION deletetablesdistantes() " & vbCrLf
    ' The function body is delimited with $BODY$ dollar quoting, so table names and quoted strings
    ' inside it need no extra quote doubling at this level.
    StrRequete &= " RETURNS void AS " & vbCrLf
    StrRequete &= " $BODY$BEGIN " & vbCrLf
    ' A single TRUNCATE statement lists every table, so PostgreSQL empties them all at once. If a
    ' table were truncated on its own, PostgreSQL would refuse while another table left out of the
    ' command still references it through a foreign key.
    StrRequete &= " TRUNCATE " & vbCrLf
    ' Each name is added with a tab and a trailing comma. Only the last entry ends with a
    ' semicolon, which closes the TRUNCATE statement. A table added to the list must follow the
    ' same comma pattern, or the function body will not compile when it is created.
    StrRequete &= vbTab & "ACC_Regroupement, " & vbCrLf
    StrRequete &= vbTab & "ACC_RegroupementLecteur, " & vbCrLf
    StrRequete &= vbTab & "ACC_Lecteur, " & vbCrLf
    StrRequete &= vbTab & "ACC_GroupeLecteur, " & vbCrLf
    StrRequete &= vbTab & "ACC_HoteLecteur, " & vbCrLf
    StrRequete &= vbTab & "ACC_Passage, " & vbCrLf
    StrRequete &= vbTab & "TSF_Preparation, " & vbCrLf
    StrRequete &= vbTab & "TSF_DroitResto, " & vbCrLf
    StrRequete &= vbTab & "TSF_DroitRestoGrille, " & vbCrLf
    StrRequete &= vbTab & "TSF_HoteDroitResto, " & vbCrLf
    StrRequete &= vbTab & "TSF_RegimeDroitResto, " & vbCrLf
    StrRequete &= vbTab & "TSF_Groupe, " & vbCrLf
    StrRequete &= vbTab & "TSF_GroupeHote, " & vbCrLf
    StrRequete &= vbTab & "TSF_HoteProfil, " & vbCrLf
    StrRequete &= vbTab & "TSF_Opposition, " & vbCrLf
    StrRequete &= vbTab & "TSF_Quota, " & vbCrLf
    StrRequete &= vbTab & "TSC_HoteCompteSolde, " & vbCrLf
    StrRequete &= vbTab & "INT_CreationCompte, " & vbCrLf
    StrRequete &= vbTab & "TSF_Hote, " & vbCrLf
    StrRequete &= vbTab & "AID_HoteAide, " & vbCrLf
    StrRequete &= vbTab & "BAI_FraisRetenus, " & vbCrLf
    StrRequete &= vbTab & "BAI_HoteBail, " & vbCrLf
    StrRequete &= vbTab & "TSF_CarteRemplace, " & vbCrLf
    StrRequete &= vbTab & "CFT_Interdit, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_Creance, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_SousCreance, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_Ro, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_BourseAttrib, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_ConstatCreance, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_Rappel, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_RmFixe, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_RmVar, " & vbCrLf
    StrRequete &= vbTab & "GCL_HoteTypeHote, " & vbCrLf
    StrRequete &= vbTab & "GCL_Pret, " & vbCrLf
    StrRequete &= vbTab & "TSF_Document, " & vbCrLf
    StrRequete &= vbTab & "TSF_Message, " & vbCrLf
    StrRequete &= vbTab & "TSF_PlanningPresence, " & vbCrLf
    StrRequete &= vbTab & "TSC_Journal, " & vbCrLf
    StrRequete &= vbTab & "CFT_Conso, " & vbCrLf
    StrRequete &= vbTab & "ART_Conso, " & vbCrLf
    StrRequete &= vbTab & "TSC_JournalEncaiss, " & vbCrLf
    StrRequete &= vbTab & "TSC_JournalCreance, " & vbCrLf
    StrRequete &= vbTab & "TSC_JournalPhotocopie, " & vbCrLf
    StrRequete &= vbTab & "TSC_JournalPrecontrol, " & vbCrLf
    StrRequete &= vbTab & "TSC_JournalReservation, " & vbCrLf
    StrRequete &= vbTab & "RSV_Passage, " & vbCrLf
    StrRequete &= vbTab & "RTD_Presence, " & vbCrLf
    StrRequete &= "   RTD_RetardMotif, " & vbCrLf
    StrRequete &= vbTab & "RTD_Retard, " & vbCrLf
    StrRequete &= vbTab & "SND_SondageHote, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_SubventionAttrib, " & vbCrLf
    StrRequete &= vbTab & "TSC_Caution, " & vbCrLf
    StrRequete &= vbTab & "TSC_DiskTG, " & vbCrLf
    StrRequete &= vbTab & "TSC_Facture, " & vbCrLf
    StrRequete &= vbTab & "TSC_DetailFacture, " & vbCrLf
    StrRequete &= vbTab & "TSC_HoteRib, " & vbCrLf
    StrRequete &= vbTab & "TSC_HoteCompte, " & vbCrLf
    StrRequete &= vbTab & "TSC_HoteMajoration, " & vbCrLf
    StrRequete &= vbTab & "TSC_HoteTarif, " & vbCrLf
    StrRequete &= vbTab & "TSC_JournalResto, " & vbCrLf
    StrRequete &= vbTab & "TSF_Automatic, " & vbCrLf
    StrRequete &= vbTab & "TSF_EventFiche, " & vbCrLf
    StrRequete &= vbTab & "TSF_HotePrioritaireOccas, " & vbCrLf
    StrRequete &= vbTab & "TSF_HoteMemo, " & vbCrLf
    StrRequete &= vbTab & "VOY_HoteVoyage, " & vbCrLf
    StrRequete &= vbTab & "KSK_Encaiss, " & vbCrLf
    StrRequete &= vbTab & "KSK_JetVendu, " & vbCrLf
    StrRequete &= vbTab & "KSK_Prelev, " & vbCrLf
    StrRequete &= vbTab & "TSF_HoteInfos, " & vbCrLf
    StrRequete &= vbTab & "RTD_Grille, " & vbCrLf
    StrRequete &= vbTab & "TSF_Division, " & vbCrLf
    StrRequete &= vbTab & "RTD_Config, " & vbCrLf
    StrRequete &= vbTab & "TSC_Tva, " & vbCrLf
    StrRequete &= vbTab & "BAI_ArticleFacture, " & vbCrLf
    StrRequete &= vbTab & "TSC_Tarif, " & vbCrLf
    StrRequete &= vbTab & "TSF_Jet, " & vbCrLf
    StrRequete &= vbTab & "TSC_Prix, " & vbCrLf
    StrRequete &= vbTab & "CFT_Article, " & vbCrLf
    StrRequete &= vbTab & "CFT_ArticleEcran, " & vbCrLf
    StrRequete &= vbTab & "ART_Article, " & vbCrLf
    StrRequete &= vbTab & "TSF_EtabInfos, " & vbCrLf
    StrRequete &= vbTab & "TSF_Etab, " & vbCrLf
    StrRequete &= vbTab & "TSF_JetDistrib, " & vbCrLf
    StrRequete &= vbTab & "TSC_Be, " & vbCrLf
    StrRequete &= vbTab & "TSC_BFM, " & vbCrLf
    StrRequete &= vbTab & "CFT_Config, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_Cloture, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_Constat, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_ConstatEnCours, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_Forfait, " & vbCrLf
    StrRequete &= vbTab & "TSC_CptAffect, " & vbCrLf
    StrRequete &= vbTab & "TSC_Fqe, " & vbCrLf
    StrRequete &= vbTab & "GCL_Batiment, " & vbCrLf
    StrRequete &= vbTab & "GCL_Porte, " & vbCrLf
    StrRequete &= vbTab & "BAI_Bail, " & vbCrLf
    StrRequete &= vbTab & "GCL_Open, " & vbCrLf
    StrRequete &= vbTab & "RSV_Config, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_StatElretraForfait, " & vbCrLf
    StrRequete &= vbTab & "TSC_CompteEtab, " & vbCrLf
    StrRequete &= vbTab & "TSC_EtabCompta, " & vbCrLf
    StrRequete &= vbTab & "TSC_EtabRib, " & vbCrLf
    StrRequete &= vbTab & "TSF_EtabConfig, " & vbCrLf
    StrRequete &= vbTab & "ZZZ_CodageCarte, " & vbCrLf
    StrRequete &= vbTab & "TSF_ExploitSelf, " & vbCrLf
    StrRequete &= vbTab & "TSC_AnneeCivile, " & vbCrLf
    StrRequete &= vbTab & "TSC_Periode, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_BoursePeriode, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_SaisieMultipleHisto, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_SubventionPeriode, " & vbCrLf
    StrRequete &= vbTab & "TSC_AnneeSco, " & vbCrLf
    StrRequete &= vbTab & "TSF_Vacances, " & vbCrLf
    StrRequete &= vbTab & "TSF_User, " & vbCrLf
    StrRequete &= vbTab & "TSF_Note, " & vbCrLf
    StrRequete &= vbTab & "TSF_UsersInGroupe, " & vbCrLf
    StrRequete &= vbTab & "TSF_GroupeUser, " & vbCrLf
    StrRequete &= vbTab & "TSF_DroitGroupe, " & vbCrLf
    StrRequete &= vbTab & "TSF_Regime, " & vbCrLf
    StrRequete &= vbTab & "TSF_Niveau, " & vbCrLf
    StrRequete &= vbTab & "TSF_Appli, " & vbCrLf
    StrRequete &= vbTab & "TSF_LimiteCouvert, " & vbCrLf
    StrRequete &= vbTab & "RSV_Reserv, " & vbCrLf
    StrRequete &= vbTab & "TSC_Compte, " & vbCrLf
    StrRequete &= vbTab & "TSC_Bareme, " & vbCrLf
    StrRequete &= vbTab & "AID_Source, " & vbCrLf
    StrRequete &= vbTab & "AID_Aide, " & vbCrLf
    StrRequete &= vbTab & "TSC_MoyPaiement, " & vbCrLf
    StrRequete &= vbTab & "TSC_CompteValidation, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_EtabConfig, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_Source, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_Subvention, " & vbCrLf
    StrRequete &= vbTab & "ELRETRA_TypeAvance, " & vbCrLf
    StrRequete &= vbTab & "TSF_DroitResto, " & vbCrLf
    StrRequete &= vbTab & "TSF_DroitRestoGrille, " & vbCrLf
    StrRequete &= vbTab & "TSC_Majoration, " & vbCrLf
    StrRequete &= vbTab & "ACC_GroupeLecteur, " & vbCrLf
    StrRequete &= vbTab & "KSK_Monnayeur, " & vbCrLf
    StrRequete &= vbTab & "KSK_MonnayeurCaisse, " & vbCrLf
    StrRequete &= vbTab & "TSF_Borne, " & vbCrLf
    StrRequete &= vbTab & "KSK_Fonction, " & vbCrLf
    StrRequete &= vbTab & "ZZZ_ServeurValeur, " & vbCrLf
    StrRequete &= vbTab & "ZZZ_ServeurId, " & vbCrLf
    StrRequete &= vbTab & "ZZZ_Passerelle, " & vbCrLf
    StrRequete &= vbTab & "ZZZ_Parametre, " & vbCrLf
    StrRequete &= vbTab & "ZZZ_Config, " & vbCrLf
    ' The semicolon here ends the TRUNCATE statement. RETURN follows because the function is
    ' declared RETURNS void.
    StrRequete &= vbTab & "ZZZ_CarteSpecial; " & vbCrLf
    StrRequete &= " RETURN; " & vbCrLf
    StrRequete &= " END;$BODY$ " & vbCrLf
    ' VOLATILE tells the planner that the function changes data, so its calls are not folded or
    ' reused between evaluations.
    StrRequete &= " LANGUAGE 'plpgsql' VOLATILE; " & vbCrLf
    ' Ownership passes to the postgres role. The same ALTER follows each function created below.
    StrRequete &= " ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; " & vbCrLf

    ' CREATE OR REPLACE keeps the same name and empty argument list, so callers of
    ' deletetablesdistantes() keep working. A failure returns False and skips every later batch.
    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    ' The doubled VB quotes produce "varchar" as a quoted type name, which gives five varchar
    ' parameters. The ALTER FUNCTION at the end must repeat exactly this signature, or PostgreSQL
    ' will not find the function whose owner it changes.
    StrRequete = "CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") RETURNS void AS" & vbCrLf
    StrRequete &= "$BODY$DECLARE" & vbCrLf
    ' The ALIAS declarations give names to the positional parameters $1 to $5. These are the
    ' dblink connection string, the reference day, and three values passed on to get_importwhere.
    StrRequete &= "Connect ALIAS FOR $1;" & vbCrLf
    ' DateJour arrives as text and is pasted into the remote query as a quoted literal. It is
    ' compared with date columns there, or cast with ::date where the query does so explicitly.
    StrRequete &= "DateJour ALIAS FOR $2;" & vbCrLf
    StrRequete &= "AppliUsed ALIAS FOR $3;" & vbCrLf
    StrRequete &= "CptAffectUsed ALIAS FOR $4;" & vbCrLf
    StrRequete &= "AvecAide ALIAS FOR $5;" & vbCrLf
    StrRequete &= "BEGIN" & vbCrLf
    StrRequete &= "-- Récupération des données de la compta + configuration aide" & vbCrLf
    ' INSERT ... SELECT * copies columns by position, not by name. The definition list that
    ' follows must therefore give the columns in the same order as the local TSC_Bareme table.
    StrRequete &= "INSERT INTO TSC_Bareme" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    ' dblink sends the quoted query to the remote database named by Connect and returns its rows
    ' as anonymous records. The inner query is a plain single-quoted string inside the function
    ' body.
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Bareme')" & vbCrLf
    ' A column definition list is required because dblink returns record. Its count and types must
    ' match what the remote SELECT returns, or the call fails at run time.
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "  bareme_id numeric," & vbCrLf
    StrRequete &= "  bareme_lib varchar(50)," & vbCrLf
    StrRequete &= "  bareme_plafond_1_enfant integer," & vbCrLf
    StrRequete &= "  bareme_plafond_2_enfants integer," & vbCrLf
    StrRequete &= "  bareme_plafond_3_enfants integer," & vbCrLf
    StrRequete &= "  bareme_plafond_4_enfants integer," & vbCrLf
    StrRequete &= "  bareme_plafond_5_enfants integer," & vbCrLf
    StrRequete &= "  bareme_plafond_enfant_supplementaire integer" & vbCrLf
    StrRequete &= ");" & vbCrLf
    ' AID_Source and AID_Aide are copied whole, like TSC_Bareme, and in an order where bareme and
    ' source rows come before the aid rows that carry their ids. Only the per-host AID_HoteAide
    ' rows are filtered.
    StrRequete &= "INSERT INTO AID_Source" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM AID_Source')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "  source_id numeric," & vbCrLf
    StrRequete &= "  source_lib varchar(50)," & vbCrLf
    StrRequete &= "  compte_id numeric" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO AID_Aide" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM AID_Aide')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "  aide_id numeric," & vbCrLf
    StrRequete &= "  source_id numeric," & vbCrLf
    StrRequete &= "  aide_usage int2," & vbCrLf
    StrRequete &= "  aide_mnt_aide int2," & vbCrLf
    StrRequete &= "  bareme_id numeric" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO AID_HoteAide" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    ' The remote query for AID_HoteAide is built at run time. The literal is closed, the values
    ' are joined with ||, and the literal is reopened.
    StrRequete &= "FROM dblink(Connect, 'SELECT AID_HoteAide.* " & vbCrLf
    StrRequete &= vbTab & "FROM AID_HoteAide" & vbCrLf
    ' Inside the function literal, '' stands for one quote. So ''' || DateJour || ''' closes the
    ' string, appends DateJour and reopens it, with a quote on each side. With DateJour holding D,
    ' the remote query reads HoteAide_Date_Fin >= 'D' OR HoteAide_Date_Fin IS Null. That keeps
    ' aids ending on or after D and aids with no end.
    StrRequete &= vbTab & "WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)" & vbCrLf
    ' The text returned by get_importwhere for this table and the three selection values is pasted
    ' in as a further AND condition, so it must form a valid SQL boolean expression. The trailing
    ' ' ' plus the closing quote ends the dblink query string.
    StrRequete &= "   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "  hote_id numeric," & vbCrLf
    StrRequete &= "  aide_id numeric," & vbCrLf
    StrRequete &= "  hoteaide_montant_max int2," & vbCrLf
    StrRequete &= "  hoteaide_date_debut date," & vbCrLf
    StrRequete &= "  hoteaide_date_fin date," & vbCrLf
    StrRequete &= "  hoteaide_nb_repas_seuil int2" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_Bfm" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    ' The remote bfm_date is not copied. Every imported TSC_Bfm row gets DateJour cast to date in
    ' its place, while the other five columns come through as stored remotely.
    StrRequete &= "FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "  bfm_id numeric," & vbCrLf
    StrRequete &= "  etab_id numeric," & vbCrLf
    StrRequete &= "  bfm_num numeric," & vbCrLf
    StrRequete &= "  bfm_titre varchar(50)," & vbCrLf
    StrRequete &= "  bfm_date date," & vbCrLf
    StrRequete &= "  bfm_user varchar(20)" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_Fqe" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    ' TSC_Fqe is copied whole, with no date or selection filter.
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "  fqe_id numeric," & vbCrLf
    StrRequete &= "  etab_id numeric," & vbCrLf
    StrRequete &= "  fqe_num numeric," & vbCrLf
    StrRequete &= "  fqe_titre varchar(50)," & vbCrLf
    StrRequete &= "  fqe_date date," & vbCrLf
    StrRequete &= "  fqe_user varchar(20)" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_Facture" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT TSC_Facture.*" & vbCrLf
    StrRequete &= "  FROM TSC_Facture " & vbCrLf
    ' TSC_Facture rows are filtered only by the get_importwhere condition, with no date bound of
    ' their own.
    StrRequete &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "  facture_id numeric," & vbCrLf
    StrRequete &= "  hote_id numeric," & vbCrLf
    StrRequete &= "  facture_num_fact varchar(10)," & vbCrLf
    StrRequete &= "  facture_mnt_fact int4," & vbCrLf
    StrRequete &= "  facture_date_heure timestamp," & vbCrLf
    StrRequete &= "  facture_date_limite date," & vbCrLf
    StrRequete &= "  facture_mnt_regle int4," & vbCrLf
    StrRequete &= "  facture_facture bool," & vbCrLf
    StrRequete &= "  facture_creance bool," & vbCrLf
    StrRequete &= "  facture_date_debut date," & vbCrLf
    StrRequete &= "  facture_date_fin date," & vbCrLf
    StrRequete &= "  facture_tva int4," & vbCrLf
    StrRequete &= "  facture_titre varchar(50)," & vbCrLf
    StrRequete &= "  facture_coderolmre varchar(20)" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_Journal" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT TSC_Journal.*" & vbCrLf
    StrRequete &= "  FROM TSC_Journal " & vbCrLf
    ' TSC_Journal follows the same filtering pattern. The 29 columns listed after it must match
    ' the order of the local table, because SELECT * inserts by position.
    StrRequete &= "  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "  journal_id numeric," & vbCrLf
    StrRequete &= "  hote_id numeric," & vbCrLf
    StrRequete &= "  journal_piece numeric," & vbCrLf
    StrRequete &= "  journal_num_tarif int4," & vbCrLf
    StrRequete &= "  journal_lib_tarif varchar(50)," & vbCrLf
    StrRequete &= "  journal_usage int2," & vbCrLf
    StrRequete &= "  journal_mnt_credit int4," & vbCrLf
    StrRequete &= "  journal_taux_tva int4," & vbCrLf
    StrRequete &= "  journal_solde_avant int4," & vbCrLf
    StrRequete &= "  journal_mode int2," & vbCrLf
    StrRequete &= "  journal_anomalie int8," & vbCrLf
    StrRequete &= "  journal_acte int4," & vbCrLf
    StrRequete &= "  journal_detail varchar(50)," & vbCrLf
    StrRequete &= "  journal_mnt_debit int4," & vbCrLf
    StrRequete &= "  journal_date_heure timestamp," & vbCrLf
    StrRequete &= "  journal_date_heure_action timestamp," & vbCrLf
    StrRequete &= "  compte_id numeric," & vbCrLf
    StrRequete &= "  journal_local bool," & vbCrLf
    StrRequete &= "  journal_num_serie numeric," & vbCrLf
    StrRequete &= "  aide_id numeric," & vbCrLf
    StrRequete &= "  jet_id numeric," & vbCrLf
    StrRequete &= "  fqe_id numeric," & vbCrLf
    StrRequete &= "  bfm_id numeric," & vbCrLf
    StrRequete &= "  regime_id numeric," & vbCrLf
    StrRequete &= "  journal_passage_ok bool," & vbCrLf
    StrRequete &= "  journal_user varchar(20)," & vbCrLf
    StrRequete &= "  journal_majoration int2," & vbCrLf
    StrRequete &= "  caution_id numeric," & vbCrLf
    StrRequete &= "  division_divcod varchar(20)" & vbCrLf
    StrRequete &= ");" & vbCrLf
    ' RETURN ends the void function after the last insert. The inserts run in the order written,
    ' inside the caller's transaction.
    StrRequete &= "RETURN;" & vbCrLf
    StrRequete &= "END;$BODY$" & vbCrLf
    StrRequete &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
    ' The signature here must match the CREATE above exactly, including the five quoted varchar
    ' types.
    StrRequete &= "ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;" & vbCrLf

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    ' hote_id is added as nullable. Existing tsf_user rows get null, which the foreign key added
    ' next accepts under MATCH SIMPLE.
    StrRequete = "ALTER TABLE tsf_user ADD COLUMN hote_id numeric;" & vbCrLf
    ' MAIN storage lets PostgreSQL compress the value in place and move it out of line only as a
    ' last resort.
    StrRequete &= "ALTER TABLE tsf_user ALTER COLUMN hote_id SET STORAGE MAIN;" & vbCrLf
    StrRequete &= "ALTER TABLE tsf_user" & vbCrLf
    StrRequete &= " ADD CONSTRAINT tsf_user_hote_id_fkey FOREIGN KEY (hote_id)" & vbCrLf
    StrRequete &= " REFERENCES tsf_hote (hote_id) MATCH SIMPLE" & vbCrLf
    ' With both cascades, deleting a tsf_hote row deletes the tsf_user rows that point to it, and
    ' changing a hote_id updates those rows.
    StrRequete &= " ON UPDATE CASCADE ON DELETE CASCADE;" & vbCrLf

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    StrRequete = "ALTER TABLE ZZZ_Parametre"
    ' The constraint is added before the parameter inserts below, so a second row with a name that
    ' already exists is refused. Adding the constraint fails if ZZZ_Parametre already holds
    ' duplicate names, and that stops the upgrade.
    StrRequete &= " ADD CONSTRAINT ZZZ_Parametre_parametre_nom_key UNIQUE(Parametre_Nom);"

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    ' Seven SMTP and mail parameters are inserted in one batch. Under the new unique constraint,
    ' the batch fails and the upgrade stops if any of these names already exists.
    StrRequete = "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('SmtpServeur', null);" & vbCrLf
    StrRequete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('SmtpPort', null);" & vbCrLf
    StrRequete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('SmtpLoginRequis', 'False');" & vbCrLf
    StrRequete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('SmtpLogin', null);" & vbCrLf
    StrRequete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('SmtpPwd', null);" & vbCrLf
    StrRequete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('SmtpPwdSecure', 'False');" & vbCrLf
    StrRequete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('MailSortant', '0');" & vbCrLf

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    ' RepriseSMTP runs only after the SMTP parameter rows exist, inside the same open transaction.
    ' Its result is not tested, so the upgrade goes on whatever it returns.
    RepriseSMTP() ' Reprise du passwd.

    ' ADD COLUMN puts the new column at the end of tsf_hoteinfos. importtables3 is redefined
    ' afterwards with this column last in its TSF_HoteInfos list, so the positional insert lines
    ' up with the local table.
    StrRequete = "ALTER TABLE tsf_hoteinfos ADD COLUMN hoteinfos_dateenvoiservice timestamp without time zone;" & vbCrLf
    ' PLAIN storage keeps the fixed-size timestamp inline and uncompressed.
    StrRequete &= "ALTER TABLE tsf_hoteinfos ALTER COLUMN hoteinfos_dateenvoiservice SET STORAGE PLAIN;" & vbCrLf

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    ' importtables3 takes seven character varying parameters. They are the connection string, the
    ' reference day, a start day and an end day for the planning import, and the three selection
    ' values passed to get_importwhere.
    StrRequete = " CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)" & vbCrLf
    StrRequete &= " RETURNS void AS" & vbCrLf
    StrRequete &= "$BODY$DECLARE" & vbCrLf
    StrRequete &= " Connect ALIAS FOR $1;" & vbCrLf
    StrRequete &= " DateJour ALIAS FOR $2;" & vbCrLf
    StrRequete &= " DateDebut ALIAS FOR $3;" & vbCrLf
    StrRequete &= " DateFin ALIAS FOR $4;" & vbCrLf
    StrRequete &= " AppliUsed ALIAS FOR $5;" & vbCrLf
    StrRequete &= " CptAffectUsed ALIAS FOR $6;" & vbCrLf
    StrRequete &= " AvecAide ALIAS FOR $7;" & vbCrLf
    StrRequete &= "BEGIN" & vbCrLf
    StrRequete &= " -- Récupération des données de configuration hote + carte jetable" & vbCrLf
    ' RTD_Config, RTD_RetardMotif and RTD_Grille are copied whole, with no WHERE clause.
    StrRequete &= " INSERT INTO RTD_Config" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT * FROM RTD_Config')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " config_id numeric," & vbCrLf
    StrRequete &= " config_message_prof varchar(100)," & vbCrLf
    StrRequete &= " config_message_tut varchar(100)," & vbCrLf
    StrRequete &= " config_message_sms varchar(120)" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO RTD_RetardMotif" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT * FROM RTD_RetardMotif')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " retardmotif_id numeric," & vbCrLf
    StrRequete &= " retardmotif_code varchar(20)," & vbCrLf
    StrRequete &= " retardmotif_lib varchar(50)" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO RTD_Grille" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT * FROM RTD_Grille')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " grille_id numeric," & vbCrLf
    ' The grid holds one char(168) column for each weekday, from grille_lun to grille_dim.
    StrRequete &= " grille_lun char(168)," & vbCrLf
    StrRequete &= " grille_mar char(168)," & vbCrLf
    StrRequete &= " grille_mer char(168)," & vbCrLf
    StrRequete &= " grille_jeu char(168)," & vbCrLf
    StrRequete &= " grille_ven char(168)," & vbCrLf
    StrRequete &= " grille_sam char(168)," & vbCrLf
    StrRequete &= " grille_dim char(168)," & vbCrLf
    StrRequete &= " grille_lib varchar(20)" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_JetDistrib" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " jetdistrib_id numeric," & vbCrLf
    StrRequete &= " jetdistrib_lib varchar(20)," & vbCrLf
    StrRequete &= " etab_id numeric" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_Jet" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
    StrRequete &= " FROM TSF_Jet" & vbCrLf
    ' Only jets whose Jet_Brule and Jet_Purge are both null are imported. The same two tests come
    ' back in the TSF_Quota join, so quotas tied to jets follow the same rule.
    StrRequete &= " WHERE (TSF_Jet.Jet_Brule IS Null" & vbCrLf
    StrRequete &= " AND TSF_Jet.Jet_Purge IS Null)')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " jet_id numeric," & vbCrLf
    StrRequete &= " jetdistrib_id numeric," & vbCrLf
    StrRequete &= " jet_cj int8," & vbCrLf
    StrRequete &= " tarif_id numeric," & vbCrLf
    StrRequete &= " jet_active timestamp," & vbCrLf
    StrRequete &= " jet_brule timestamp," & vbCrLf
    StrRequete &= " jet_purge timestamp," & vbCrLf
    StrRequete &= " jet_utilisateur varchar(80)," & vbCrLf
    StrRequete &= " jet_memo varchar(250)," & vbCrLf
    StrRequete &= " tarif_mnt int4" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_Division" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT * " & vbCrLf
    StrRequete &= " FROM TSF_Division" & vbCrLf
    ' Divisions flagged as Division_Sortante are left out, while all others are imported with no
    ' further filter.
    StrRequete &= " WHERE TSF_Division.Division_Sortante = False')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " division_id numeric," & vbCrLf
    StrRequete &= " etab_id numeric," & vbCrLf
    StrRequete &= " niveau_id numeric," & vbCrLf
    StrRequete &= " grille_id numeric," & vbCrLf
    StrRequete &= " division_divcod varchar(50)," & vbCrLf
    StrRequete &= " division_lib varchar(20)," & vbCrLf
    StrRequete &= " division_sortante bool" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_HoteInfos" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_HoteInfos.*" & vbCrLf
    StrRequete &= " FROM TSF_HoteInfos" & vbCrLf
    ' TSF_HoteInfos rows are selected by get_importwhere alone.
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " hoteinfos_id numeric," & vbCrLf
    StrRequete &= " hoteinfos_tel_dom varchar(20)," & vbCrLf
    StrRequete &= " hoteinfos_tel_bur varchar(20)," & vbCrLf
    StrRequete &= " hoteinfos_erenom varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_erepre varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_ereadr1 varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_ereadr2 varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_erelcom varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_erecld char(6)," & vbCrLf
    StrRequete &= " hoteinfos_elenoet char(5)," & vbCrLf
    StrRequete &= " hoteinfos_ereno char(5)," & vbCrLf
    StrRequete &= " hoteinfos_mail1 varchar(50)," & vbCrLf
    StrRequete &= " hoteinfos_mail2 varchar(50)," & vbCrLf
    StrRequete &= " hoteinfos_web varchar(50)," & vbCrLf
    StrRequete &= " hoteinfos_identifiant varchar(15)," & vbCrLf
    StrRequete &= " hoteinfos_annexe varchar(20)," & vbCrLf
    StrRequete &= " hoteinfos_gsm varchar(14)," & vbCrLf
    StrRequete &= " hoteinfos_gsm_tuteur varchar(15)," & vbCrLf
    StrRequete &= " hoteinfos_corres_debut date," & vbCrLf
    StrRequete &= " hoteinfos_corres_fin date," & vbCrLf
    StrRequete &= " hoteinfos_redoublant bool," & vbCrLf
    StrRequete &= " hoteinfos_tag1 varchar(50)," & vbCrLf
    StrRequete &= " hoteinfos_tag2 varchar(50)," & vbCrLf
    StrRequete &= " hoteinfos_lastmodif date," & vbCrLf
    StrRequete &= " hoteinfos_bookmark1 bool," & vbCrLf
    StrRequete &= " hoteinfos_bookmark2 bool," & vbCrLf
    StrRequete &= " hoteinfos_bookmark3 bool," & vbCrLf
    StrRequete &= " hoteinfos_creation date," & vbCrLf
    StrRequete &= " hoteinfos_immatriculation varchar(25)," & vbCrLf
    StrRequete &= " hoteinfos_tel_dom_bis varchar(20)," & vbCrLf
    StrRequete &= " hoteinfos_tel_bur_bis varchar(20)," & vbCrLf
    StrRequete &= " hoteinfos_erenom_bis varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_erepre_bis varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_ereadr1_bis varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_ereadr2_bis varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_erecld_bis char(6)," & vbCrLf
    StrRequete &= " hoteinfos_erelcom_bis varchar(30)," & vbCrLf
    StrRequete &= " hoteinfos_mail2_bis varchar(50)," & vbCrLf
    StrRequete &= " hoteinfos_gsm_tuteur_bis varchar(15)," & vbCrLf
    StrRequete &= " hoteinfos_ine char(11)," & vbCrLf
    StrRequete &= " hoteinfos_numelv numeric," & vbCrLf
    StrRequete &= " hoteinfos_loginservice varchar(20),"
    StrRequete &= " hoteinfos_pwdservice varchar(20)," & vbCrLf
    StrRequete &= " hoteinfos_autoriseservice bool," & vbCrLf
    StrRequete &= " hoteinfos_bloquelogin bool," & vbCrLf
    ' This last entry matches the column added by the ALTER TABLE above. The remote table must
    ' also have it, because the definition list declares 46 columns and dblink checks that count.
    StrRequete &= " hoteinfos_dateenvoiservice timestamp" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_Hote" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_Hote.*" & vbCrLf
    StrRequete &= " FROM TSF_Hote" & vbCrLf
    ' TSF_Hote is filled within the same function call that fills the configuration, division and
    ' host-info tables whose ids its rows carry.
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " regime_id numeric," & vbCrLf
    StrRequete &= " division_id numeric," & vbCrLf
    StrRequete &= " etab_id numeric," & vbCrLf
    StrRequete &= " hoteinfos_id numeric," & vbCrLf
    StrRequete &= " hote_elecom int2," & vbCrLf
    StrRequete &= " hote_elenom varchar(25)," & vbCrLf
    StrRequete &= " hote_elepre varchar(25)," & vbCrLf
    StrRequete &= " hote_carte int4," & vbCrLf
    StrRequete &= " hote_carte2 varchar(20)," & vbCrLf
    StrRequete &= " hote_mode int2," & vbCrLf
    StrRequete &= " hote_carte_pass bool," & vbCrLf
    StrRequete &= " hote_elesexe char(1)," & vbCrLf
    StrRequete &= " hote_photo varchar(255)," & vbCrLf
    StrRequete &= " hote_cas_particulier bool," & vbCrLf
    StrRequete &= " hote_naissance date," & vbCrLf
    StrRequete &= " hote_fiche_bloque bool," & vbCrLf
    StrRequete &= " hote_supprime bool," & vbCrLf
    StrRequete &= " hote_cache bool," & vbCrLf
    StrRequete &= " hote_carte_codee int4," & vbCrLf
    StrRequete &= " hote_date_sortie date," & vbCrLf
    StrRequete &= " hote_carte_expiration date," & vbCrLf
    StrRequete &= " hote_pwd varchar(10)," & vbCrLf
    StrRequete &= " hote_carte3 varchar(20)" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_HoteMemo" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_HoteMemo.*" & vbCrLf
    StrRequete &= " FROM TSF_HoteMemo" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " hotememo_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " hotememo_memo1 text," & vbCrLf
    StrRequete &= " hotememo_memo2 text, " & vbCrLf
    StrRequete &= " hotememo_memo3 text " & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_Message" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_Message.*" & vbCrLf
    StrRequete &= " FROM TSF_Message" & vbCrLf
    ' A message is kept when its display end is on or after DateJour, or is unset, and when it
    ' also passes get_importwhere.
    StrRequete &= " WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''" & vbCrLf
    StrRequete &= " OR TSF_Message.Message_Aff_Fin IS Null)" & vbCrLf
    StrRequete &= " AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " message_id numeric," & vbCrLf
    StrRequete &= " message_lib varchar(255)," & vbCrLf
    StrRequete &= " message_aff_debut date," & vbCrLf
    StrRequete &= " message_aff_fin date," & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " message_date_lecture timestamp," & vbCrLf
    StrRequete &= " message_acquitte boolean" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_PlanningPresence" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* " & vbCrLf
    StrRequete &= " FROM TSF_PlanningPresence" & vbCrLf
    ' Both bounds are inclusive. With DateDebut A and DateFin B, a planning date equal to A or to
    ' B is imported.
    StrRequete &= " WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''" & vbCrLf
    StrRequete &= " AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')" & vbCrLf
    StrRequete &= " AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " planningpresence_id numeric," & vbCrLf
    StrRequete &= " planningpresence_date date," & vbCrLf
    StrRequete &= " hote_id numeric" & vbCrLf
    StrRequete &= " );" & vbCrLf
    ' TSF_Groupe is copied whole. TSF_GroupeHote, which pairs groupe_id with hote_id, is filtered
    ' by get_importwhere.
    StrRequete &= " INSERT INTO TSF_Groupe" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " groupe_id numeric," & vbCrLf
    StrRequete &= " groupe_lib varchar(20)," & vbCrLf
    StrRequete &= " groupe_note varchar(50)" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_GroupeHote" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_GroupeHote.* " & vbCrLf
    StrRequete &= " FROM TSF_GroupeHote" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " groupe_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_HoteProfil" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_HoteProfil.*" & vbCrLf
    StrRequete &= " FROM TSF_HoteProfil" & vbCrLf
    ' The inner join keeps only profiles whose Hote_Id has a TSF_Hote row on the remote side. Only
    ' the profile columns are returned.
    StrRequete &= " INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " hoteprofil_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " groupe_id numeric," & vbCrLf
    StrRequete &= " hoteprofil_pass_max_passages int2," & vbCrLf
    StrRequete &= " hoteprofil_pass_self_valid date," & vbCrLf
    StrRequete &= " hoteprofil_pass_self_repas int2," & vbCrLf
    StrRequete &= " hoteprofil_pass_acces_valid date," & vbCrLf
    StrRequete &= " hoteprofil_reserve int2," & vbCrLf
    StrRequete &= " hoteprofil_self int2," & vbCrLf
    StrRequete &= " hoteprofil_general int2," & vbCrLf
    StrRequete &= " hoteprofil_acces int2," & vbCrLf
    StrRequete &= " hoteprofil_cafeteria int2," & vbCrLf
    StrRequete &= " hoteprofil_forfait_module int2," & vbCrLf
    StrRequete &= " config_id numeric," & vbCrLf
    StrRequete &= " hoteprofil_photocopie int2," & vbCrLf
    StrRequete &= " hoteprofil_photocopie_mntnegatif integer," & vbCrLf
    StrRequete &= " hoteprofil_photocopie_debut date," & vbCrLf
    StrRequete &= " hoteprofil_photocopie_fin date" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_Opposition" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_Opposition.* " & vbCrLf
    StrRequete &= " FROM TSF_Opposition" & vbCrLf
    ' Oppositions still running on DateJour, or with no end date, are imported, subject to the
    ' selection filter.
    StrRequete &= " WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)" & vbCrLf
    StrRequete &= " AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " opposition_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " appli_id numeric," & vbCrLf
    StrRequete &= " groupe_id numeric," & vbCrLf
    StrRequete &= " opposition_debut date," & vbCrLf
    StrRequete &= " opposition_raison varchar(50)," & vbCrLf
    StrRequete &= " opposition_usage int2," & vbCrLf
    StrRequete &= " opposition_borne int2," & vbCrLf
    StrRequete &= " opposition_fin date," & vbCrLf
    StrRequete &= " opposition_generer_par int2" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO RTD_Retard" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT RTD_Retard.*" & vbCrLf
    StrRequete &= " FROM RTD_Retard" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'RTD_Retard', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    ' RTD_Retard carries the motif code and label as text columns, not as a motif id.
    StrRequete &= " AS Table1( " & vbCrLf
    StrRequete &= "  retard_id numeric, " & vbCrLf
    StrRequete &= "  hote_id numeric, " & vbCrLf
    StrRequete &= "  retard_manuel bool, " & vbCrLf
    StrRequete &= "  retard_sms bool, " & vbCrLf
    StrRequete &= "  retard_date_heure timestamp, " & vbCrLf
    StrRequete &= "  retard_acquitte timestamp, " & vbCrLf
    StrRequete &= "  retard_lettre timestamp, " & vbCrLf
    StrRequete &= "  retard_local bool, " & vbCrLf
    StrRequete &= "  retard_num_serie numeric, " & vbCrLf
    StrRequete &= "  retardmotif_code varchar(20)," & vbCrLf
    StrRequete &= "  retardmotif_lib varchar(50)" & vbCrLf
    StrRequete &= "); " & vbCrLf
    StrRequete &= " INSERT INTO TSF_Quota" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_Quota.*" & vbCrLf
    StrRequete &= " FROM TSF_Quota" & vbCrLf
    ' The LEFT JOIN keeps quotas that have no jet. For those, the TSF_Jet columns are null.
    StrRequete &= " LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id" & vbCrLf
    StrRequete &= " WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)" & vbCrLf
    ' A quota that passes the date test must then meet one of two branches. Either it is tied to a
    ' jet that is neither burned nor purged, or it passes get_importwhere. So a quota on a live
    ' jet is imported even when the selection filter would reject it.
    StrRequete &= " AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)" & vbCrLf
    StrRequete &= " OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') " & vbCrLf
    StrRequete &= " ) ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " quota_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " appli_id numeric," & vbCrLf
    StrRequete &= " groupe_id numeric," & vbCrLf
    StrRequete &= " quota_qte int4," & vbCrLf
    StrRequete &= " quota_mnt int4," & vbCrLf
    StrRequete &= " quota_borne int2," & vbCrLf
    StrRequete &= " quota_usage int2," & vbCrLf
    StrRequete &= " quota_debut date," & vbCrLf
    StrRequete &= " quota_fin date," & vbCrLf
    StrRequete &= " jet_id numeric," & vbCrLf
    StrRequete &= " quota_frequence int2" & vbCrLf
    StrRequete &= " );" & vbCrLf
    ' TSF_Automatic, and the host tables after it up to TSC_HoteMajoration, use the same
    ' single-filter pattern keyed on the table name passed to get_importwhere.
    StrRequete &= " INSERT INTO TSF_Automatic" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_Automatic.*" & vbCrLf
    StrRequete &= " FROM TSF_Automatic" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " automatic_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " automatic_debut date," & vbCrLf
    StrRequete &= " automatic_raison varchar(50)," & vbCrLf
    StrRequete &= " automatic_action int2," & vbCrLf
    StrRequete &= " automatic_borne int2" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSF_HotePrioritaireOccas" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*" & vbCrLf
    StrRequete &= " FROM TSF_HotePrioritaireOccas" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " hoteprioritaireoccas_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " hoteprioritaireoccas_usage int2," & vbCrLf
    StrRequete &= " hoteprioritaireoccas_date date" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSC_HoteCompte" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    ' Rather than copying TSC_HoteCompte rows, the remote query computes one balance per Compte_Id
    ' and Hote_Id. That balance is dated DateJour and has a null Periode_Id.
    StrRequete &= " FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id " & vbCrLf
    StrRequete &= " FROM ( " & vbCrLf
    StrRequete &= " " & vbCrLf
    StrRequete &= " SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date " & vbCrLf
    StrRequete &= " FROM TSC_HoteCompte " & vbCrLf
    ' The first branch takes, for each host and account, the row without a period whose
    ' HoteCompte_Date is the latest for that pair.
    StrRequete &= " WHERE TSC_HoteCompte.Periode_Id Is Null  " & vbCrLf
    StrRequete &= " AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) " & vbCrLf
    StrRequete &= " AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' " & vbCrLf
    StrRequete &= " " & vbCrLf
    StrRequete &= " UNION " & vbCrLf
    StrRequete &= " " & vbCrLf
    ' The second branch sums credits minus debits from TSC_Journal for each host and account,
    ' counting a missing amount as 0. For credits of 30 and 5 and a debit of 10, it gives 25.
    StrRequete &= " SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date " & vbCrLf
    StrRequete &= " FROM TSC_Journal " & vbCrLf
    ' The LEFT JOIN together with JournalCreance_Id IS Null drops journal lines linked to
    ' TSC_JournalCreance. Lines with a Bfm_Id and lines without a host are dropped as well.
    StrRequete &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " & vbCrLf
    StrRequete &= " WHERE Bfm_Id IS Null " & vbCrLf
    StrRequete &= " AND JournalCreance_Id IS Null " & vbCrLf
    StrRequete &= " AND Hote_Id IS NOT Null " & vbCrLf
    ' For DateJour D the cutoff becomes ('D'::date || ' 23:59:59')::timestamp, so actions up to
    ' the last second of that day are counted.
    StrRequete &= " AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp " & vbCrLf
    ' This call passes a sixth argument, False, unlike the other get_importwhere calls in these
    ' functions.
    StrRequete &= " AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   " & vbCrLf
    StrRequete &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id " & vbCrLf
    StrRequete &= " " & vbCrLf
    ' The ORDER BY applies only to the union. The outer GROUP BY does not depend on it.
    StrRequete &= " ORDER BY Hote_Id, Compte_Id, HoteCompte_Date " & vbCrLf
    StrRequete &= " " & vbCrLf
    ' UNION removes duplicate rows between the branches. Journal rows carry a null date, so they
    ' stay apart from snapshot rows whose date is set.
    StrRequete &= " ) AS HoteCompteEpure " & vbCrLf
    StrRequete &= " " & vbCrLf
    ' The outer query adds both branches for each pair. A latest snapshot of 100 plus journal
    ' movements of 25 gives a solde of 125, cast to int8.
    StrRequete &= " GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')" & vbCrLf
    StrRequete &= " " & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " compte_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric," & vbCrLf
    StrRequete &= " hotecompte_solde int8," & vbCrLf
    StrRequete &= " hotecompte_date date," & vbCrLf
    StrRequete &= " periode_id numeric" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSC_HoteTarif" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSC_HoteTarif.*" & vbCrLf
    StrRequete &= " FROM TSC_HoteTarif" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " tarif_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric" & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " INSERT INTO TSC_HoteMajoration" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*" & vbCrLf
    StrRequete &= " FROM TSC_HoteMajoration" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " majoration_id numeric," & vbCrLf
    StrRequete &= " hote_id numeric" & vbCrLf
    StrRequete &= " );" & vbCrLf
    ' TSF_CarteRemplace is the last table imported. Its definition list ends with a smallint
    ' column, so the local table must end the same way.
    StrRequete &= " INSERT INTO TSF_CarteRemplace" & vbCrLf
    StrRequete &= " SELECT *" & vbCrLf
    StrRequete &= " FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*" & vbCrLf
    StrRequete &= " FROM TSF_CarteRemplace" & vbCrLf
    StrRequete &= " WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')" & vbCrLf
    StrRequete &= " AS Table1(" & vbCrLf
    StrRequete &= " carteremplace_id numeric, " & vbCrLf
    StrRequete &= " hote_id numeric, " & vbCrLf
    StrRequete &= " carteremplace_carte int4, " & vbCrLf
    StrRequete &= " carteremplace_datedistrib timestamp, " & vbCrLf
    StrRequete &= " carteremplace_datedebut date, " & vbCrLf
    StrRequete &= " carteremplace_datefin date, " & vbCrLf
    StrRequete &= " carteremplace_emploi int2, " & vbCrLf
    StrRequete &= " carteremplace_anomalie int4, " & vbCrLf
    StrRequete &= " carteremplace_remarque varchar(50)," & vbCrLf
    StrRequete &= " carteremplace_utiliseappli smallint " & vbCrLf
    StrRequete &= " );" & vbCrLf
    StrRequete &= " RETURN;" & vbCrLf
    StrRequete &= " END;$BODY$" & vbCrLf
    StrRequete &= " LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
    StrRequete &= " ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;" & vbCrLf

    ' The failure check covers the whole function text. A syntax error anywhere in importtables3
    ' stops the upgrade here.
    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    'MAJ de la fonction importtables2
    StrRequete = " CREATE OR REPLACE FUNCTION importtables2(character varying)"
    ' importtables2 keeps its single parameter, the connection string, and copies the
    ' establishment and accounting setup tables whole.
    StrRequete &= "RETURNS void AS" & vbCrLf
    StrRequete &= "$BODY$DECLARE" & vbCrLf
    StrRequete &= "Connect ALIAS FOR $1;" & vbCrLf
    StrRequete &= "BEGIN" & vbCrLf
    StrRequete &= "-- Récupération des données de configuration établissement + comptabilité" & vbCrLf
    ' Every table in this function is copied without a WHERE clause, so each remote row is
    ' inserted locally.
    StrRequete &= "INSERT INTO TSF_EtabInfos" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "etabinfos_id numeric," & vbCrLf
    StrRequete &= "etabinfos_adr1 varchar(40)," & vbCrLf
    StrRequete &= "etabinfos_adr2 varchar(40)," & vbCrLf
    StrRequete &= "etabinfos_cp char(6)," & vbCrLf
    StrRequete &= "etabinfos_ville varchar(30)," & vbCrLf
    StrRequete &= "etabinfos_tel varchar(20)," & vbCrLf
    StrRequete &= "etabinfos_fax varchar(20)," & vbCrLf
    StrRequete &= "etabinfos_num_etab char(8)," & vbCrLf
    StrRequete &= "etabinfos_academie varchar(50)," & vbCrLf
    StrRequete &= "etabinfos_departement varchar(50)," & vbCrLf
    StrRequete &= "etabinfos_zone char(1)," & vbCrLf
    StrRequete &= "etabinfos_mail varchar(50)," & vbCrLf
    StrRequete &= "etabinfos_ape varchar(10)," & vbCrLf
    StrRequete &= "etabinfos_siret varchar(20)," & vbCrLf
    StrRequete &= "etabinfos_fct_direction varchar(30)," & vbCrLf
    StrRequete &= "etabinfos_fct_gestion varchar(30)," & vbCrLf
    StrRequete &= "etabinfos_fct_autre varchar(30)," & vbCrLf
    StrRequete &= "etabinfos_nom_direction varchar(20)," & vbCrLf
    StrRequete &= "etabinfos_nom_gestion varchar(20)," & vbCrLf
    StrRequete &= "etabinfos_nom_autre varchar(20)," & vbCrLf
    StrRequete &= "etabinfos_code_pays varchar(10)," & vbCrLf
    StrRequete &= "etabinfos_note varchar(50)," & vbCrLf
    StrRequete &= "etabinfos_code_2p5 char(4)," & vbCrLf
    StrRequete &= "etabinfos_couleur int4," & vbCrLf
    StrRequete &= "etabinfos_web varchar(150)," & vbCrLf
    StrRequete &= "etabinfos_loginservice varchar(4)," & vbCrLf
    StrRequete &= "etabinfos_pwdservice varchar(10)," & vbCrLf
    StrRequete &= "etabinfos_loginpaiement varchar(40)," & vbCrLf
    StrRequete &= "etabinfos_pwdpaiement varchar(40)," & vbCrLf
    StrRequete &= "etabinfos_contratvad varchar(50)," & vbCrLf
    StrRequete &= "etabinfos_lastsynchro timestamp," & vbCrLf
    StrRequete &= "etabinfos_synchrook bool" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSF_Etab" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSF_Etab')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "etab_id numeric," & vbCrLf
    StrRequete &= "etabinfos_id numeric," & vbCrLf
    StrRequete &= "etab_nom varchar(40)" & vbCrLf
    StrRequete &= ");" & vbCrLf
    ' TSF_EtabConfig comes after TSF_Etab. Its ten declared columns must match both the remote
    ' table and the local table.
    StrRequete &= "INSERT INTO TSF_EtabConfig" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "etabconfig_id numeric," & vbCrLf
    StrRequete &= "etab_id numeric," & vbCrLf
    StrRequete &= "etabconfig_look_vacances bool," & vbCrLf
    StrRequete &= "etabconfig_codage char(1)," & vbCrLf
    StrRequete &= "etabconfig_save_tentative bool," & vbCrLf
    StrRequete &= "etabconfig_nb_jours_archive int2," & vbCrLf
    StrRequete &= "etabconfig_codage_multi bool," & vbCrLf
    StrRequete &= "etabconfig_carte2_use bool," & vbCrLf
    StrRequete &= "etabconfig_j_ouvres int2," & vbCrLf
    StrRequete &= "etabconfig_save_anomalie bool" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_EtabCompta" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_EtabCompta')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "etabcompta_id numeric," & vbCrLf
    StrRequete &= "etab_id numeric," & vbCrLf
    StrRequete &= "etabcompta_num_be int4," & vbCrLf
    StrRequete &= "etabcompta_visa_be text," & vbCrLf
    StrRequete &= "etabcompta_num_fqe int4," & vbCrLf
    StrRequete &= "etabcompta_visa_fqe text," & vbCrLf
    StrRequete &= "etabcompta_num_fact int4," & vbCrLf
    StrRequete &= "etabcompta_visa_fact text," & vbCrLf
    StrRequete &= "etabcompta_num_bfm int4," & vbCrLf
    StrRequete &= "etabcompta_visa_bfm text," & vbCrLf
    StrRequete &= "etabcompta_delai_exig int2," & vbCrLf
    StrRequete &= "etabcompta_cpt_cpy bool," & vbCrLf
    StrRequete &= "etabcompta_taux_particip int2," & vbCrLf
    StrRequete &= "etabcompta_max_versement int4," & vbCrLf
    StrRequete &= "etabcompta_rmp_due bool," & vbCrLf
    StrRequete &= "etabcompta_remb_seuil_bas int4," & vbCrLf
    StrRequete &= "etabcompta_remb_seuil_haut int4," & vbCrLf
    StrRequete &= "etabcompta_visa_remb_disktg text," & vbCrLf
    StrRequete &= "etabcompta_visa_prelev_disktg text" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO ZZZ_CodageCarte" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "codagecarte_id numeric," & vbCrLf
    StrRequete &= "codagecarte_codage char(1)," & vbCrLf
    StrRequete &= "codagecarte_debut int4," & vbCrLf
    StrRequete &= "codagecarte_fin int4," & vbCrLf
    StrRequete &= "etab_id numeric" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO RSV_Config" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM RSV_Config')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "config_id numeric," & vbCrLf
    StrRequete &= "etab_id numeric," & vbCrLf
    StrRequete &= "config_active int2," & vbCrLf
    StrRequete &= "config_conf_elv int2," & vbCrLf
    StrRequete &= "config_conf_com int2," & vbCrLf
    StrRequete &= "config_conf_stg int2," & vbCrLf
    StrRequete &= "config_save_tentative bool" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSF_ExploitSelf" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "exploitself_id numeric," & vbCrLf
    StrRequete &= "etab_id numeric," & vbCrLf
    StrRequete &= "exploitself_autorisations int8," & vbCrLf
    StrRequete &= "exploitself_nbmulti_elv_arg int2," & vbCrLf
    StrRequete &= "exploitself_nbmulti_com_arg int2," & vbCrLf
    StrRequete &= "exploitself_nbmulti_elv_for int2," & vbCrLf
    StrRequete &= "exploitself_nbmulti_com_for int2," & vbCrLf
    StrRequete &= "exploitself_seuil_averto int2," & vbCrLf
    StrRequete &= "exploitself_nbmulti_stg_arg int2," & vbCrLf
    StrRequete &= "exploitself_nbmulti_stg_for int2," & vbCrLf
    StrRequete &= "exploitself_save_tentative bool," & vbCrLf
    StrRequete &= "exploitself_nbrepasneg_elv int2," & vbCrLf
    StrRequete &= "exploitself_nbrepasneg_com int2," & vbCrLf
    StrRequete &= "exploitself_nbrepasneg_stg int2" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSF_LimiteCouvert" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSF_LimiteCouvert')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "limitecouvert_id numeric," & vbCrLf
    StrRequete &= "limitecouvert_lun int4," & vbCrLf
    StrRequete &= "limitecouvert_mar int4," & vbCrLf
    StrRequete &= "limitecouvert_mer int4," & vbCrLf
    StrRequete &= "limitecouvert_jeu int4," & vbCrLf
    StrRequete &= "limitecouvert_ven int4," & vbCrLf
    StrRequete &= "limitecouvert_sam int4," & vbCrLf
    StrRequete &= "limitecouvert_dim int4," & vbCrLf
    StrRequete &= "limitecouvert_usage int2," & vbCrLf
    StrRequete &= "appli_id numeric," & vbCrLf
    StrRequete &= "limitecouvert_borne int2," & vbCrLf
    StrRequete &= "limitecouvert_lib varchar(50)" & vbCrLf
    StrRequete &= ");" & vbCrLf

    ' The accounting tables continue in the same function text. TSC_Compte is filled before
    ' TSC_CptAffect, which carries a compte_id, and TSC_Tarif before TSC_Prix, which carries a
    ' tarif_id.
    StrRequete &= "INSERT INTO TSC_Compte" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Compte')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "compte_id numeric," & vbCrLf
    StrRequete &= "compte_cpt_affect varchar(10)," & vbCrLf
    StrRequete &= "compte_lib varchar(30)," & vbCrLf
    StrRequete &= "compte_bloque bool," & vbCrLf
    StrRequete &= "appli_id numeric" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_CptAffect" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "cptaffect_id numeric," & vbCrLf
    StrRequete &= "etab_id numeric," & vbCrLf
    StrRequete &= "compte_id numeric," & vbCrLf
    StrRequete &= "cptaffect_application int4" & vbCrLf
    StrRequete &= ");" & vbCrLf
    ' TSC_Tva is inserted before TSC_Tarif, whose rows carry a tva_id.
    StrRequete &= "INSERT INTO TSC_Tva" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tva')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "tva_id numeric," & vbCrLf
    StrRequete &= "tva_taux int4" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_Tarif" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "tarif_id numeric," & vbCrLf
    StrRequete &= "tva_id numeric," & vbCrLf
    StrRequete &= "appli_id numeric," & vbCrLf
    StrRequete &= "tarif_num_tarif int2," & vbCrLf
    StrRequete &= "tarif_lib varchar(20)," & vbCrLf
    StrRequete &= "tarif_couleur int4," & vbCrLf
    StrRequete &= "tarif_cj bool" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_Prix" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Prix')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "prix_id numeric," & vbCrLf
    StrRequete &= "tarif_id numeric," & vbCrLf
    StrRequete &= "prix_borne int2," & vbCrLf
    StrRequete &= "prix_montant int4," & vbCrLf
    StrRequete &= "prix_usage int2" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "INSERT INTO TSC_Majoration" & vbCrLf
    StrRequete &= "SELECT *" & vbCrLf
    StrRequete &= "FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')" & vbCrLf
    StrRequete &= "AS Table1(" & vbCrLf
    StrRequete &= "majoration_id numeric," & vbCrLf
    StrRequete &= "appli_id numeric," & vbCrLf
    StrRequete &= "majoration_lib varchar(20)," & vbCrLf
    StrRequete &= "majoration_montant int4," & vbCrLf
    StrRequete &= "majoration_type int2," & vbCrLf
    StrRequete &= "majoration_usage int2," & vbCrLf
    StrRequete &= "majoration_objet numeric" & vbCrLf
    StrRequete &= ");" & vbCrLf
    StrRequete &= "RETURN;" & vbCrLf
    StrRequete &= "END;$BODY$" & vbCrLf
    StrRequete &= "LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
    StrRequete &= "ALTER FUNCTION importtables2(character varying) OWNER TO postgres;" & vbCrLf

    ' As with the other function batches, a failed CREATE leaves the previous definition of
    ' importtables2 unchanged and stops the upgrade.
    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    'Fonction nospecialchar
    StrRequete = "CREATE OR REPLACE FUNCTION nospecialchar(chaine ""varchar"")" & vbCrLf
    ' nospecialchar turns a string into uppercase letters. It drops characters below code 65 and
    ' those from 91 to 96, and sends codes above 127 to changechar.
    StrRequete &= "  RETURNS ""varchar"" AS" & vbCrLf
    StrRequete &= "$BODY$DECLARE" & vbCrLf
    StrRequete &= "  chaine ALIAS FOR $1;" & vbCrLf
    StrRequete &= "  newchaine varchar;" & vbCrLf
    StrRequete &= "  i numeric;" & vbCrLf
    StrRequete &= "  lettre char;" & vbCrLf
    StrRequete &= "  LgChaine numeric;" & vbCrLf
    StrRequete &= "  CodeAscii numeric;" & vbCrLf
    StrRequete &= "" & vbCrLf
    StrRequete &= "BEGIN" & vbCrLf
    StrRequete &= "" & vbCrLf
    ' A null input gives null. An empty string has length 0, so the loop range 1..0 is empty and
    ' the result is ''.
    StrRequete &= "  IF chaine IS Null THEN" & vbCrLf
    StrRequete &= "    RETURN Null;" & vbCrLf
    StrRequete &= "  END IF;" & vbCrLf
    StrRequete &= "" & vbCrLf
    StrRequete &= "  LgChaine=length(chaine);" & vbCrLf
    StrRequete &= "  newchaine := '';" & vbCrLf
    StrRequete &= "" & vbCrLf
    StrRequete &= "  FOR i IN 1..LgChaine LOOP" & vbCrLf
    ' Each character is read with Substring and sorted by the code that Ascii returns for it.
    StrRequete &= "    lettre := Substring(chaine, i, 1);" & vbCrLf
    StrRequete &= "    CodeAscii := Ascii(lettre);" & vbCrLf
    StrRequete &= "" & vbCrLf
    ' A character with a code above 127 is replaced by whatever changechar returns for it.
    StrRequete &= "    IF CodeAscii > 127 THEN" & vbCrLf
    StrRequete &= "      lettre := changechar(lettre);" & vbCrLf
    ' Digits, spaces and punctuation below 65, and the characters from 91 to 96, become empty.
    ' Codes 123 to 127 are not tested, so they are kept. For 'a-b1' the result is 'AB'.
    StrRequete &= "    ELSIF CodeAscii < 65 OR (CodeAscii > 90 AND CodeAscii < 97) THEN" & vbCrLf
    StrRequete &= "      lettre := '';" & vbCrLf
    StrRequete &= "    END IF;" & vbCrLf
    StrRequete &= "" & vbCrLf
    StrRequete &= "    newchaine := newchaine || lettre;" & vbCrLf
    StrRequete &= "  END LOOP;" & vbCrLf
    StrRequete &= "" & vbCrLf
    ' upper runs once on the whole result, after each character has been kept, replaced or
    ' dropped.
    StrRequete &= "  RETURN upper(newchaine);" & vbCrLf
    StrRequete &= "" & vbCrLf
    StrRequete &= "END;" & vbCrLf
    StrRequete &= "$BODY$" & vbCrLf
    StrRequete &= "  LANGUAGE 'plpgsql' VOLATILE;" & vbCrLf
    StrRequete &= "ALTER FUNCTION nospecialchar(chaine ""varchar"") OWNER TO postgres;" & vbCrLf

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    'MAJ de la base de données pour la Biometrie
    StrRequete = " CREATE TABLE bio_lecteur (" & vbCrLf
    ' bio_lecteur is created first because bio_gabarit below references its lecteur_id.
    StrRequete &= vbTab & "lecteur_id numeric NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "lecteur_ip varchar(40) NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "lecteur_pic int2, " & vbCrLf
    StrRequete &= vbTab & "lecteur_borne int2 NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "lecteur_lib varchar(40), " & vbCrLf
    StrRequete &= vbTab & "lecteur_date_heure_svg timestamp without time zone, " & vbCrLf
    StrRequete &= vbTab & "lecteur_date_heure_restau timestamp without time zone, " & vbCrLf
    StrRequete &= " CONSTRAINT pk_bio_lecteur PRIMARY KEY (lecteur_id)" & vbCrLf
    ' WITH OIDS gives each row a system OID column.
    StrRequete &= " ) WITH OIDS;" & vbCrLf
    StrRequete &= " ALTER TABLE bio_lecteur OWNER TO postgres;" & vbCrLf

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    StrRequete = " CREATE TABLE bio_gabarit (" & vbCrLf
    StrRequete &= vbTab & "gabarit_num integer NOT NULL, " & vbCrLf
    ' gabarit_num is the primary key. Every other column except lecteur_lastsvg is NOT NULL with
    ' no default, so each insert must supply them.
    StrRequete &= vbTab & "gabarit_valeurs varchar(50) NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "gabarit_valeurs_origine varchar(50) NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "gabarit_seuilrejet int2 NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "gabarit_droits int2 NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "gabarit_timezone int2 NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "gabarit_date_heure_svg timestamp without time zone NOT NULL, " & vbCrLf
    StrRequete &= vbTab & "lecteur_lastsvg numeric, " & vbCrLf
    StrRequete &= " CONSTRAINT pk_bio_gabarit PRIMARY KEY (gabarit_num)," & vbCrLf
    ' Deleting a reader sets lecteur_lastsvg to null in the templates that pointed to it, without
    ' deleting those templates. Changing a lecteur_id is cascaded to them.
    StrRequete &= " CONSTRAINT fk_bio_gabarit_bio_lecteur FOREIGN KEY (lecteur_lastsvg)" & vbCrLf
    StrRequete &= "      REFERENCES bio_lecteur (lecteur_id) MATCH SIMPLE" & vbCrLf
    StrRequete &= "      ON UPDATE CASCADE ON DELETE SET NULL" & vbCrLf
    StrRequete &= " ) WITH OIDS;" & vbCrLf
    StrRequete &= " ALTER TABLE bio_gabarit OWNER TO postgres;" & vbCrLf
    ' The btree index on lecteur_lastsvg serves lookups on the foreign key column, which
    ' PostgreSQL does not index on its own.
    StrRequete &= " CREATE INDEX bio_gabarit_fk" & vbCrLf
    StrRequete &= " ON bio_gabarit" & vbCrLf
    StrRequete &= " USING btree" & vbCrLf
    StrRequete &= " (lecteur_lastsvg);" & vbCrLf

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    'on créer ici le parametre UseBiometrie avec sa valeur par défaut 
    StrRequete = "  INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) "
    ' UseBiometrie starts as 'False'. The unique constraint added earlier makes this insert fail
    ' if that name already exists.
    StrRequete &= "    VALUES ('UseBiometrie', 'False'); " & vbCrLf

    ' ExecuteInsert is used here instead of ExecuteCommand, and a False result stops the upgrade
    ' in the same way.
    If Not BDD.ExecuteInsert(StrRequete, False) Then Return False

    ' The column is added with DEFAULT false.
    StrRequete = "ALTER TABLE tsc_majoration ADD COLUMN majoration_autoforcer_anomalie_self bool DEFAULT false;" & vbCrLf
    ' Every existing row is set to false, so the NOT NULL constraint added next finds no null.
    StrRequete &= " UPDATE tsc_majoration SET majoration_autoforcer_anomalie_self = false;" & vbCrLf
    ' From here on, inserts that leave out the column get the default false, and explicit nulls
    ' are rejected.
    StrRequete &= " ALTER TABLE tsc_majoration ALTER COLUMN majoration_autoforcer_anomalie_self SET NOT NULL;" & vbCrLf

    If Not BDD.ExecuteCommand(StrRequete, False) Then Return False

    'Mise à jour de la version de la BDD
    StrRequete = "UPDATE ZZZ_Parametre "
    ' The version number is written last, inside the same transaction. It therefore reads '48'
    ' only when every earlier change commits with it.
    StrRequete &= " SET "
    StrRequete &= vbTab & "Parametre_Valeur = '48' "
    StrRequete &= "WHERE Parametre_Nom = 'VersionBDD' "

    ' ExecuteUpdate's result is checked like the others. The statement changes the existing
    ' VersionBDD row and creates none.
    If Not BDD.ExecuteUpdate(StrRequete, False) Then Return False

    'TERMINE 
    If Not BDD.CommitTransaction() Then Return False
    ' The commit and the close must both succeed for True. Close is reached only after a
    ' successful commit.
    If Not BDD.Close Then Return False

    ' True means every batch ran and VersionBDD now holds '48'.
    Return True
  End Function


End Class
