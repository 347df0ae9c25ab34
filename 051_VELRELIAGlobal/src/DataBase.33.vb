' Upgrades the database schema to version 46 in one transaction. UpgradeV46 opens the shared
' connection in Variables.BDD and begins a transaction. It then runs, in order: a PL/pgSQL
' function definition, the Data.V46_NettoyerHoteDroitsResto step, two new tsf_borne columns,
' default values for some kiosk rows, and the stored version number. The first step that reports
' failure makes the function return False at once, so the later steps, the commit and the close
' are never reached. Only a run where every step succeeds ends with CommitTransaction, Close and
' True.
Imports System.Data.SqlClient
Imports VELRELIA.Data
Imports VELRELIA.Ressources
Imports VELRELIA.Config
Imports VELRELIA.Environnement
Imports VELRELIA.Graphisme

Partial Public Class DataBase

#Region "Méthodes Publiques"
#Region "Upgrade Version"

    ''' <summary>
    ''' Each database call below reports success as a Boolean, and any False is passed straight back
    ''' to the caller. The version parameter is written last, so the stored value only reaches 46 in
    ''' the same commit as the schema and data changes that precede it.
    ''' </summary>
    Private Shared Function UpgradeV46() As Boolean

        ' Opening the connection must come before BeginTransaction, because the transaction
        ' belongs to this shared connection.
        If Variables.BDD.Open() = False Then Return False
        ' Everything from here to CommitTransaction runs in this one transaction, so the function
        ' redefinition, the cleanup, the new columns and the version bump are committed together.
        If Variables.BDD.BeginTransaction(False) = False Then Return False

        ' Cmd is reused for each SQL batch in turn. Every batch rebuilds it from an assignment
        ' rather than appending, so no earlier text carries over.
        Dim Cmd As String

        ' CREATE OR REPLACE lets this statement run whether or not deletetablesdistantes already
        ' exists, replacing any earlier body. The function takes no arguments, returns void, and
        ' empties every table named in its single TRUNCATE statement.
        Cmd = "CREATE OR REPLACE FUNCTION deletetablesdistantes() " + vbNewLine
        Cmd = Cmd + " RETURNS void AS " + vbNewLine
        Cmd = Cmd + " $BODY$BEGIN " + vbNewLine
        Cmd = Cmd + " TRUNCATE " + vbNewLine
        Cmd = Cmd + "	ACC_Regroupement, " + vbNewLine
        Cmd = Cmd + "	ACC_RegroupementLecteur, " + vbNewLine
        Cmd = Cmd + "	ACC_Lecteur, " + vbNewLine
        Cmd = Cmd + "	ACC_GroupeLecteur, " + vbNewLine
        Cmd = Cmd + "	ACC_HoteLecteur, " + vbNewLine
        Cmd = Cmd + "	ACC_Passage, " + vbNewLine
        Cmd = Cmd + "	TSF_Preparation, " + vbNewLine
        Cmd = Cmd + "	TSF_DroitResto, " + vbNewLine
        Cmd = Cmd + "	TSF_DroitRestoGrille, " + vbNewLine
        Cmd = Cmd + "	TSF_HoteDroitResto, " + vbNewLine
        Cmd = Cmd + "	TSF_RegimeDroitResto, " + vbNewLine
        Cmd = Cmd + "	TSF_Groupe, " + vbNewLine
        Cmd = Cmd + "	TSF_GroupeHote, " + vbNewLine
        Cmd = Cmd + "	TSF_HoteProfil, " + vbNewLine
        Cmd = Cmd + "	TSF_Opposition, " + vbNewLine
        Cmd = Cmd + "	TSF_Quota, " + vbNewLine
        Cmd = Cmd + "	TSC_HoteCompteSolde, " + vbNewLine
        Cmd = Cmd + "	INT_CreationCompte, " + vbNewLine
        Cmd = Cmd + "	TSF_Hote, " + vbNewLine
        Cmd = Cmd + "	AID_HoteAide, " + vbNewLine
        Cmd = Cmd + "	BAI_FraisRetenus, " + vbNewLine
        Cmd = Cmd + "	BAI_HoteBail, " + vbNewLine
        Cmd = Cmd + "	TSF_CarteRemplace, " + vbNewLine
        Cmd = Cmd + "	CFT_Interdit, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_Creance, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_SousCreance, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_Ro, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_BourseAttrib, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_ConstatCreance, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_Rappel, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_RmFixe, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_RmVar, " + vbNewLine
        Cmd = Cmd + "	GCL_HoteTypeHote, " + vbNewLine
        Cmd = Cmd + "	GCL_Pret, " + vbNewLine
        Cmd = Cmd + "	TSF_Document, " + vbNewLine
        Cmd = Cmd + "	TSF_Message, " + vbNewLine
        Cmd = Cmd + "	TSF_PlanningPresence, " + vbNewLine
        Cmd = Cmd + "	TSC_Journal, " + vbNewLine
        Cmd = Cmd + "	CFT_Conso, " + vbNewLine
        Cmd = Cmd + "	TSC_JournalEncaiss, " + vbNewLine
        Cmd = Cmd + "	TSC_JournalCreance, " + vbNewLine
        Cmd = Cmd + "	TSC_JournalPhotocopie, " + vbNewLine
        Cmd = Cmd + "	TSC_JournalPrecontrol, " + vbNewLine
        Cmd = Cmd + "	TSC_JournalReservation, " + vbNewLine
        Cmd = Cmd + "	RSV_Passage, " + vbNewLine
        Cmd = Cmd + "	RTD_Presence, " + vbNewLine
        Cmd = Cmd + "	RTD_Retard, " + vbNewLine
        Cmd = Cmd + "	SND_SondageHote, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_SubventionAttrib, " + vbNewLine
        Cmd = Cmd + "	TSC_Caution, " + vbNewLine
        Cmd = Cmd + "	TSC_DiskTG, " + vbNewLine
        Cmd = Cmd + "	TSC_Facture, " + vbNewLine
        Cmd = Cmd + "	TSC_DetailFacture, " + vbNewLine
        Cmd = Cmd + "	TSC_HoteRib, " + vbNewLine
        Cmd = Cmd + "	TSC_HoteCompte, " + vbNewLine
        Cmd = Cmd + "	TSC_HoteMajoration, " + vbNewLine
        Cmd = Cmd + "	TSC_HoteTarif, " + vbNewLine
        Cmd = Cmd + "	TSC_JournalResto, " + vbNewLine
        Cmd = Cmd + "	TSF_Automatic, " + vbNewLine
        Cmd = Cmd + "	TSF_EventFiche, " + vbNewLine
        Cmd = Cmd + "	TSF_HotePrioritaireOccas, " + vbNewLine
        Cmd = Cmd + "	TSF_HoteMemo, " + vbNewLine
        Cmd = Cmd + "	VOY_HoteVoyage, " + vbNewLine
        Cmd = Cmd + "	KSK_Encaiss, " + vbNewLine
        Cmd = Cmd + "	KSK_JetVendu, " + vbNewLine
        Cmd = Cmd + "	KSK_Prelev, " + vbNewLine
        Cmd = Cmd + "	TSF_HoteInfos, " + vbNewLine
        Cmd = Cmd + "	RTD_Grille, " + vbNewLine
        Cmd = Cmd + "	TSF_Division, " + vbNewLine
        Cmd = Cmd + "	RTD_Config, " + vbNewLine
        Cmd = Cmd + "	TSC_Tva, " + vbNewLine
        Cmd = Cmd + "	TSC_ArticleFacture, " + vbNewLine
        Cmd = Cmd + "	TSC_Tarif, " + vbNewLine
        Cmd = Cmd + "	TSF_Jet, " + vbNewLine
        Cmd = Cmd + "	TSC_Prix, " + vbNewLine
        Cmd = Cmd + "	CFT_Article, " + vbNewLine
        Cmd = Cmd + "	CFT_ArticleEcran, " + vbNewLine
        Cmd = Cmd + "	TSF_EtabInfos, " + vbNewLine
        Cmd = Cmd + "	TSF_Etab, " + vbNewLine
        Cmd = Cmd + "	TSF_JetDistrib, " + vbNewLine
        Cmd = Cmd + "	TSC_Be, " + vbNewLine
        Cmd = Cmd + "	TSC_BFM, " + vbNewLine
        Cmd = Cmd + "	CFT_Config, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_Cloture, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_Constat, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_ConstatEnCours, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_Forfait, " + vbNewLine
        Cmd = Cmd + "	TSC_CptAffect, " + vbNewLine
        Cmd = Cmd + "	TSC_Fqe, " + vbNewLine
        Cmd = Cmd + "	GCL_Batiment, " + vbNewLine
        Cmd = Cmd + "	GCL_Porte, " + vbNewLine
        Cmd = Cmd + "	BAI_Bail, " + vbNewLine
        Cmd = Cmd + "	GCL_Open, " + vbNewLine
        Cmd = Cmd + "	RSV_Config, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_StatElretraForfait, " + vbNewLine
        Cmd = Cmd + "	TSC_CompteEtab, " + vbNewLine
        Cmd = Cmd + "	TSC_EtabCompta, " + vbNewLine
        Cmd = Cmd + "	TSC_EtabRib, " + vbNewLine
        Cmd = Cmd + "	TSF_EtabConfig, " + vbNewLine
        Cmd = Cmd + "	ZZZ_CodageCarte, " + vbNewLine
        Cmd = Cmd + "	TSF_ExploitSelf, " + vbNewLine
        Cmd = Cmd + "	TSC_AnneeCivile, " + vbNewLine
        Cmd = Cmd + "	TSC_Periode, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_BoursePeriode, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_SaisieMultipleHisto, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_SubventionPeriode, " + vbNewLine
        Cmd = Cmd + "	TSC_AnneeSco, " + vbNewLine
        Cmd = Cmd + "	TSF_Vacances, " + vbNewLine
        Cmd = Cmd + "	TSF_User, " + vbNewLine
        Cmd = Cmd + "	TSF_Note, " + vbNewLine
        Cmd = Cmd + "	TSF_UsersInGroupe, " + vbNewLine
        Cmd = Cmd + "	TSF_GroupeUser, " + vbNewLine
        Cmd = Cmd + "	TSF_DroitGroupe, " + vbNewLine
        Cmd = Cmd + "	TSF_Regime, " + vbNewLine
        Cmd = Cmd + "	TSF_Niveau, " + vbNewLine
        Cmd = Cmd + "	TSF_Appli, " + vbNewLine
        Cmd = Cmd + "	TSF_LimiteCouvert, " + vbNewLine
        Cmd = Cmd + "	RSV_Reserv, " + vbNewLine
        Cmd = Cmd + "	TSC_Compte, " + vbNewLine
        Cmd = Cmd + "	AID_Source, " + vbNewLine
        Cmd = Cmd + "	AID_Aide, " + vbNewLine
        Cmd = Cmd + "	TSC_MoyPaiement, " + vbNewLine
        Cmd = Cmd + "	TSC_CompteValidation, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_EtabConfig, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_Source, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_Subvention, " + vbNewLine
        Cmd = Cmd + "	ELRETRA_TypeAvance, " + vbNewLine
        Cmd = Cmd + "	TSF_DroitResto, " + vbNewLine
        Cmd = Cmd + "	TSF_DroitRestoGrille, " + vbNewLine
        Cmd = Cmd + "	TSC_Majoration, " + vbNewLine
        Cmd = Cmd + "	ACC_GroupeLecteur, " + vbNewLine
        Cmd = Cmd + "	KSK_Monnayeur, " + vbNewLine
        Cmd = Cmd + "	KSK_MonnayeurCaisse, " + vbNewLine
        Cmd = Cmd + "	TSF_Borne, " + vbNewLine
        Cmd = Cmd + "	KSK_Fonction, " + vbNewLine
        Cmd = Cmd + "	ZZZ_ServeurValeur, " + vbNewLine
        Cmd = Cmd + "	ZZZ_ServeurId, " + vbNewLine
        Cmd = Cmd + "	ZZZ_Passerelle, " + vbNewLine
        Cmd = Cmd + "	ZZZ_Parametre, " + vbNewLine
        Cmd = Cmd + "	ZZZ_Config, " + vbNewLine
        ' The semicolon after the last table name closes the TRUNCATE statement. Any table added
        ' to the list must come before this line, with a trailing comma.
        Cmd = Cmd + "	ZZZ_CarteSpecial; " + vbNewLine
        Cmd = Cmd + " RETURN; " + vbNewLine
        ' The $BODY$ dollar quotes delimit the function body, so the semicolons inside it do not
        ' end the CREATE statement early.
        Cmd = Cmd + " END;$BODY$ " + vbNewLine
        Cmd = Cmd + " LANGUAGE 'plpgsql' VOLATILE; " + vbNewLine
        ' The owner change runs in the same command string as the CREATE. A failure in either one
        ' makes ExecuteCommand report False for the whole batch.
        Cmd = Cmd + " ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; " + vbNewLine

        If Variables.BDD.ExecuteCommand(Cmd, False) = False Then Return False

        ' This step runs after the function definition and before the tsf_borne changes. A False
        ' result stops the upgrade at this point, as with the SQL steps.
        If Data.V46_NettoyerHoteDroitsResto() = False Then Return False

        ' PostgreSQL rejects ADD COLUMN for a column that already exists, so this batch fails on a
        ' database that already has monnayeur_retourmnt or monnayeur_retourtype. The columns must
        ' exist before the UPDATE below can set them.
        Cmd = " ALTER TABLE tsf_borne ADD COLUMN monnayeur_retourmnt integer;" + vbNewLine
        Cmd = Cmd + " ALTER TABLE tsf_borne ALTER COLUMN monnayeur_retourmnt SET STORAGE PLAIN;" + vbNewLine
        Cmd = Cmd + " COMMENT ON COLUMN tsf_borne.monnayeur_retourmnt IS 'Montant fixe ou pourcentage du total monnayeur du retour de monnaie possible';" + vbNewLine
        Cmd = Cmd + " ALTER TABLE tsf_borne ADD COLUMN monnayeur_retourtype smallint;" + vbNewLine
        Cmd = Cmd + " ALTER TABLE tsf_borne ALTER COLUMN monnayeur_retourtype SET STORAGE PLAIN;" + vbNewLine
        ' The column comment defines the two values of monnayeur_retourtype: 0 means
        ' monnayeur_retourmnt is a fixed amount, and 1 means it is a percentage of the total held
        ' in the coin unit.
        Cmd = Cmd + " COMMENT ON COLUMN tsf_borne.monnayeur_retourtype IS 'Montant (0) ou pourcentage (1) du monnayeur du retour max. de monnaie';" + vbNewLine
        If Variables.BDD.ExecuteCommand(Cmd, False) = False Then Return False

        ' Only rows whose Appli_Id equals 20 receive values. All other tsf_borne rows keep NULL in
        ' both new columns.
        Cmd = "UPDATE TSF_Borne SET "
        ' Monnayeur_RetourType = 1 selects the percentage reading described in the column comment,
        ' applied to the amount 10000.
        Cmd = Cmd + " Monnayeur_RetourMnt = 10000, Monnayeur_RetourType = 1 "
        ' The & operator turns the integer 20 into text, which produces the condition "WHERE
        ' Appli_Id = 20".
        Cmd = Cmd + " WHERE Appli_Id = " & 20
        If Variables.BDD.ExecuteUpdate(Cmd, False) = False Then Return False

        ' The VersionBDD row in ZZZ_Parametre holds the schema version as text. This update stores
        ' '46' so that the stored value matches the changes applied above.
        Cmd = "UPDATE ZZZ_Parametre "
        Cmd = Cmd + " SET "
        Cmd = Cmd + "	Parametre_Valeur = '46' "
        Cmd = Cmd + "WHERE Parametre_Nom = 'VersionBDD' "
        If Variables.BDD.ExecuteUpdate(Cmd, False) = False Then Return False

        ' Commit comes before Close, so the transaction is finished on the same connection that
        ' opened it. True is returned only after both succeed.
        If Variables.BDD.CommitTransaction() = False Then Return False
        If Variables.BDD.Close() = False Then Return False
        Return True
    End Function

#End Region
#End Region

End Class
