' Builds and installs, on the connected PostgreSQL database, a set of PL/pgSQL functions that
' empty a long list of local tables and refill them from another database through dblink, plus
' routines that rebuild derived tables from TSC_Journal or add default rows. Each Maj_Function_
' method only sends a CREATE OR REPLACE FUNCTION script through BDD and reports success as a
' Boolean; the server functions run later, when called with a dblink connection and filter
' arguments. deletetablesdistantes truncates the tables that the importtables functions then fill
' with plain INSERTs, so running the imports without that truncation adds rows on top of those
' already there. TSF_HistoDivision, TSF_HistoTarif and INT_CompteSynchro are truncated but
' refilled by no import function here, and the Corriger__ and ConfigDefaut__ routines rebuild
' them. Option Strict Off lets those routines compare and concatenate DataRow values typed as
' Object without explicit casts.
Option Strict Off
Imports VELRELIA.Data

'Attention la classe BaguetteMagique contient du code dangereux qui ne doit pas être distribué auy clients
Public Class BaguetteMagique

#Region "Fonctions de réinsertions des fonctionalités SelectionDifferente"

    ''' <summary>
    ''' Creates, without running it, a parameterless server function deletetablesdistantes whose
    ''' body is a single TRUNCATE over every listed table. Because PostgreSQL truncates the listed
    ''' tables together, foreign keys between two listed tables do not block the call, but a table
    ''' referenced from a table outside the list makes the whole TRUNCATE fail, so a new table with
    ''' such a link must be added to this list too. Returns False when BDD reports that the script
    ''' failed, otherwise True.
    ''' </summary>
    Public Shared Function Maj_Function_DeleteTablesDistantes() As Boolean
        Dim Requete As New System.Text.StringBuilder

        ' CREATE OR REPLACE lets this be rerun over an earlier definition; PostgreSQL only accepts
        ' the replacement while the argument list and the void return type stay the same,
        ' otherwise the function has to be dropped first.
        Requete.AppendLine("CREATE OR REPLACE FUNCTION deletetablesdistantes() ")
        Requete.AppendLine(" RETURNS void AS ")
        Requete.AppendLine(" $BODY$BEGIN ")
        ' Every entry ends with a comma and the final ZZZ_CarteSpecial entry ends with the
        ' semicolon that closes the statement; a new table goes anywhere before that last line,
        ' with its trailing comma, or the generated TRUNCATE becomes invalid.
        Requete.AppendLine(" TRUNCATE ")
        Requete.AppendLine("	TSF_HoteInscription, ")
        Requete.AppendLine("	COL_IdfConfig, ")
        Requete.AppendLine("	COL_IdfBaremeTarif, ")
        Requete.AppendLine("	COL_AlsaceTarifRegionTarif, ")
        Requete.AppendLine("	COL_EtabConfig, ")
        Requete.AppendLine("	COL_IdfRegimeEleveRegime, ")
        Requete.AppendLine("	ACC_Regroupement, ")
        Requete.AppendLine("	ACC_RegroupementLecteur, ")
        Requete.AppendLine("	ACC_Lecteur, ")
        Requete.AppendLine("	ACC_GroupeLecteur, ")
        Requete.AppendLine("	ACC_HoteLecteur, ")
        Requete.AppendLine("	ACC_Passage, ")
        Requete.AppendLine("	TSF_Preparation, ")
        Requete.AppendLine("	TSF_DroitResto, ")
        Requete.AppendLine("	TSF_DroitRestoGrille, ")
        Requete.AppendLine("	TSF_HoteDroitResto, ")
        Requete.AppendLine("	TSF_RegimeDroitResto, ")
        Requete.AppendLine("	TSF_Groupe, ")
        Requete.AppendLine("	TSF_GroupeHote, ")
        Requete.AppendLine("	TSF_HoteProfil, ")
        Requete.AppendLine("	TSF_Opposition, ")
        Requete.AppendLine("	TSF_Quota, ")
        Requete.AppendLine("	TSC_HoteCompteSolde, ")
        Requete.AppendLine("	INT_CreationCompte, ")

        ' The WEB_ tables are emptied here, but none of the importtables functions in this class
        ' repopulate them, so after a truncation followed by the imports they stay empty.
        Requete.AppendLine("	WEB_SelfPassage, ")
        Requete.AppendLine("	WEB_VisionConfig, ")
        Requete.AppendLine("	WEB_SelfConfig, ")
        Requete.AppendLine("	WEB_UserFiltres, ")

        Requete.AppendLine("	TSC_HoteSepa, ")
        Requete.AppendLine("	INT_HoteEspaceNum, ")
        Requete.AppendLine("	TSF_HoteMail, ")
        Requete.AppendLine("	TSF_Hote, ")
        Requete.AppendLine("	AID_HoteAide, ")
        Requete.AppendLine("	BAI_FraisRetenus, ")
        Requete.AppendLine("	BAI_HoteBail, ")
        Requete.AppendLine("	TSF_CarteRemplace, ")
        Requete.AppendLine("	CFT_Interdit, ")
        Requete.AppendLine("	ELRETRA_Creance, ")
        Requete.AppendLine("	ELRETRA_SousCreance, ")
        Requete.AppendLine("	ELRETRA_Ro, ")
        Requete.AppendLine("	ELRETRA_BourseAttrib, ")
        Requete.AppendLine("	ELRETRA_ConstatCreance, ")
        Requete.AppendLine("	ELRETRA_Rappel, ")
        Requete.AppendLine("	ELRETRA_RmFixe, ")
        Requete.AppendLine("	ELRETRA_RmVar, ")
        Requete.AppendLine("	GCL_HoteTypeHote, ")
        Requete.AppendLine("	GCL_Pret, ")
        Requete.AppendLine("	TSF_Document, ")
        Requete.AppendLine("	TSF_Message, ")
        Requete.AppendLine("	TSF_PlanningPresence, ")
        Requete.AppendLine("	TSC_Impaye, ")
        Requete.AppendLine("	TSC_Journal, ")
        Requete.AppendLine("	CFT_Conso, ")
        Requete.AppendLine("	ART_Conso, ")
        Requete.AppendLine("	TSC_JournalEncaiss, ")
        Requete.AppendLine("	TSC_JournalCreance, ")
        Requete.AppendLine("	TSC_JournalPhotocopie, ")

        Requete.AppendLine("	TSC_JournalPrecontrol, ")
        Requete.AppendLine("	TSC_JournalReservation, ")

        Requete.AppendLine("	RSV_Passage, ")
        Requete.AppendLine("	RTD_Presence, ")
        Requete.AppendLine("	RTD_RetardMotif, ")
        Requete.AppendLine("	RTD_Retard, ")
        Requete.AppendLine("	SND_SondageHote, ")
        Requete.AppendLine("	ELRETRA_SubventionAttrib, ")
        Requete.AppendLine("	TSC_Caution, ")
        Requete.AppendLine("	TSC_DiskTG, ")
        Requete.AppendLine("	TSC_Facture, ")
        Requete.AppendLine("	TSC_DetailFacture, ")
        Requete.AppendLine("	TSC_HoteRib, ")
        Requete.AppendLine("	TSC_HoteCompte, ")
        Requete.AppendLine("	TSC_HoteMajoration, ")
        Requete.AppendLine("	TSC_HoteTarif, ")
        Requete.AppendLine("	TSC_JournalResto, ")
        Requete.AppendLine("	TSF_Automatic, ")
        Requete.AppendLine("	TSF_EventFiche, ")
        Requete.AppendLine("	TSF_HotePrioritaireOccas, ")
        Requete.AppendLine("	TSF_HoteMemo, ")
        Requete.AppendLine("	VOY_HoteVoyage, ")
        Requete.AppendLine("	KSK_Encaiss, ")
        Requete.AppendLine("	KSK_JetVendu, ")
        Requete.AppendLine("	KSK_Prelev, ")
        Requete.AppendLine("	TSF_HoteInfos, ")
        Requete.AppendLine("	RTD_Grille, ")
        Requete.AppendLine("	TSF_Division, ")
        Requete.AppendLine("	RTD_Config, ")
        Requete.AppendLine("	TSC_Tva, ")
        Requete.AppendLine("	BAI_ArticleFacture, ")
        Requete.AppendLine("	TSC_Tarif, ")
        Requete.AppendLine("	TSF_Jet, ")
        Requete.AppendLine("	TSC_Prix, ")
        Requete.AppendLine("	CFT_Article, ")
        Requete.AppendLine("	CFT_ArticleEcran, ")
        Requete.AppendLine("	CAN_Config, ")
        Requete.AppendLine("	ART_Article, ")

        ' TSF_HistoDivision and TSF_HistoTarif are emptied but not imported;
        ' Corriger__TSF_HistoDivision and Corriger__TSF_HistoTarif rebuild them afterwards from
        ' the TSC_Journal rows that importtables4 brings back.
        Requete.AppendLine("	TSF_HistoDivision,")
        Requete.AppendLine("	TSF_HistoTarif,")
        Requete.AppendLine("	TSF_EtabInfos, ")
        Requete.AppendLine("	INT_EtabEspaceNum, ")
        ' INT_CompteSynchro is emptied and never imported; ConfigDefaut__INT_CompteSynchro
        ' recreates two default rows per qualifying establishment once importtables2 has refilled
        ' INT_EtabEspaceNum.
        Requete.AppendLine("	INT_CompteSynchro, ")
        Requete.AppendLine("	TSF_Etab, ")
        Requete.AppendLine("	TSF_JetDistrib, ")

        Requete.AppendLine("	TSC_Be, ")
        Requete.AppendLine("	TSC_BFM, ")
        Requete.AppendLine("	CFT_Config, ")
        Requete.AppendLine("	ELRETRA_Cloture, ")
        Requete.AppendLine("	ELRETRA_Constat, ")
        Requete.AppendLine("	ELRETRA_ConstatEnCours, ")
        Requete.AppendLine("	ELRETRA_Forfait, ")

        Requete.AppendLine("	TSC_CptAffect, ")
        Requete.AppendLine("	TSC_Fqe, ")
        Requete.AppendLine("	GCL_Batiment, ")
        Requete.AppendLine("	GCL_Porte, ")
        Requete.AppendLine("	BAI_Bail, ")
        Requete.AppendLine("	GCL_Open, ")
        Requete.AppendLine("	RSV_Config, ")
        Requete.AppendLine("	ELRETRA_StatElretraForfait, ")

        Requete.AppendLine("	TSC_CompteEtab, ")
        Requete.AppendLine("	TSC_EtabCompta, ")
        Requete.AppendLine("	TSC_EtabRib, ")
        Requete.AppendLine("	TSC_EtabTeneurCompte, ")
        Requete.AppendLine("	TSF_EtabConfig, ")
        Requete.AppendLine("	ZZZ_CodageCarte, ")
        Requete.AppendLine("	TSF_ExploitSelf, ")
        Requete.AppendLine("	TSC_AnneeCivile, ")
        Requete.AppendLine("	ELRETRA_SubventionVarTranche_Regime, ")
        Requete.AppendLine("	ELRETRA_SubventionVarTranche, ")
        Requete.AppendLine("	ELRETRA_BaremePeriode, ")
        Requete.AppendLine("	TSC_Periode, ")
        Requete.AppendLine("	ELRETRA_BoursePeriode, ")
        Requete.AppendLine("	ELRETRA_SaisieMultipleHisto, ")
        Requete.AppendLine("	ELRETRA_SubventionPeriode, ")
        Requete.AppendLine("	TSC_AnneeSco, ")
        Requete.AppendLine("	TSF_Vacances, ")
        Requete.AppendLine("	WEB_UserPreferences, ")
        Requete.AppendLine("	TSF_User, ")
        Requete.AppendLine("	TSF_Note, ")
        Requete.AppendLine("	TSF_UsersInGroupe, ")
        Requete.AppendLine("	TSF_GroupeUser, ")
        Requete.AppendLine("	TSF_DroitGroupe, ")
        Requete.AppendLine("	TSF_Regime, ")
        Requete.AppendLine("	TSF_Niveau, ")
        Requete.AppendLine("	TSF_Appli, ")
        Requete.AppendLine("	TSF_LimiteCouvert, ")
        Requete.AppendLine("	RSV_Reserv, ")
        Requete.AppendLine("	TSC_Compte, ")
        Requete.AppendLine("	TSC_Bareme, ")


        Requete.AppendLine("	AID_Source, ")
        Requete.AppendLine("	AID_Aide, ")

        Requete.AppendLine("	TSC_MoyPaiement, ")

        Requete.AppendLine("	TSC_CompteValidation, ")

        Requete.AppendLine("	ELRETRA_EtabConfig, ")
        Requete.AppendLine("	ELRETRA_Source, ")
        Requete.AppendLine("	ELRETRA_Subvention, ")
        Requete.AppendLine("	ELRETRA_TypeAvance, ")

        Requete.AppendLine("	TSF_DroitResto, ")
        Requete.AppendLine("	TSF_DroitRestoGrille, ")
        Requete.AppendLine("	TSC_Majoration, ")
        Requete.AppendLine("	ACC_GroupeLecteur, ")
        Requete.AppendLine("	KSK_Monnayeur, ")
        Requete.AppendLine("	KSK_MonnayeurCaisse, ")
        Requete.AppendLine("	TSF_Borne, ")
        Requete.AppendLine("	KSK_Fonction, ")

        Requete.AppendLine("	COL_IdfTypeJustQf, ")

        ' ZZZ_ServeurId and ZZZ_ServeurValeur are refilled by importtables1 with the remote
        ' values, so after an import the local counters equal the remote ones;
        ' Corriger__ZZZ_ServeurId can then raise any counter that lags behind the ids present
        ' locally.
        Requete.AppendLine("	ZZZ_ServeurValeur, ")
        Requete.AppendLine("	ZZZ_ServeurId, ")
        Requete.AppendLine("	ZZZ_Passerelle, ")
        Requete.AppendLine("	ZZZ_Parametre, ")
        Requete.AppendLine("	ZZZ_Config, ")
        Requete.AppendLine("	ZZZ_ConfigOmtLvs, ")
        Requete.AppendLine("	ZZZ_ConfigCharlemagne, ")
        Requete.AppendLine("	ZZZ_Sepa, ")
        ' Last entry of the list and the only one that carries the semicolon.
        Requete.AppendLine("	ZZZ_CarteSpecial; ")

        ' Dollar quoting with $BODY$ lets the body hold single quotes without escaping; since the
        ' function returns void, RETURN follows the TRUNCATE with no value.
        Requete.AppendLine(" RETURN; ")
        Requete.AppendLine(" END;$BODY$ ")
        Requete.AppendLine(" LANGUAGE 'plpgsql' VOLATILE; ")
        ' The owner change travels in the same script as the CREATE, so a connected role that may
        ' not hand ownership to postgres makes this part of the script fail.
        Requete.AppendLine(" ALTER FUNCTION deletetablesdistantes() OWNER TO postgres; ")

        ' The Boolean from BDD is the only error signal passed back; the caller learns nothing
        ' about which statement failed.
        If Not BDD.ExecuteUpdate(Requete.ToString, False) Then Return False

        Requete.Remove(0, Requete.Length)

        Return True
    End Function

    ''' <summary>
    ''' Creates importtables1(connection, school year), which copies global configuration, users,
    ''' rights and calendar tables from the remote database. Every table except TSF_Vacances is
    ''' copied in full; TSF_Vacances is limited to the school year whose label equals the second
    ''' argument. Like the other import functions it only inserts, so rows already present stay
    ''' alongside the imported ones unless deletetablesdistantes ran first.
    ''' </summary>
    Public Shared Function Maj_Function_ImportTables1() As Boolean
        Dim Requete As New System.Text.StringBuilder

        Requete.AppendLine("CREATE OR REPLACE FUNCTION importtables1(character varying, character varying)")
        Requete.AppendLine(" RETURNS void AS")
        Requete.AppendLine(" $BODY$DECLARE")
        ' ALIAS FOR names the positional parameters: callers pass the dblink connection first and
        ' the school year label second, both as character varying.
        Requete.AppendLine(" Connect ALIAS FOR $1;")
        Requete.AppendLine(" Annee ALIAS FOR $2;")
        Requete.AppendLine(" BEGIN ")
        ' A SQL line comment runs to the end of its line, so this fragment relies on the newline
        ' that AppendLine adds; with Append it would swallow the INSERT that follows.
        Requete.AppendLine(" -- Récupération des données de configuration globale")
        ' Pattern used for every table: dblink runs the quoted query on the remote side and
        ' returns anonymous records, so the AS Table1(...) list must give the remote columns in
        ' their exact order and count with compatible types, or the call fails. INSERT ... SELECT
        ' * then fills the local table by position, so the local column order must match this list
        ' as well; adding a column means changing the remote schema, the local schema and this
        ' list together.
        Requete.AppendLine(" INSERT INTO ZZZ_CarteSpecial")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_CarteSpecial')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" cartespecial_carte int4,")
        Requete.AppendLine(" cartespecial_proprietaire varchar(50),")
        Requete.AppendLine(" cartespecial_note varchar(150),")
        Requete.AppendLine(" cartespecial_mnt_debit int4,")
        Requete.AppendLine(" cartespecial_fonction int2,")
        Requete.AppendLine(" cartespecial_id numeric")
        Requete.AppendLine(" );")

        ' ZZZ_Config has the longest global column list; a column added to that table on either
        ' side has to appear here at the same position.
        Requete.AppendLine(" INSERT INTO ZZZ_Config")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_Config')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" config_monnaie char(5),")
        Requete.AppendLine(" config_nb_semaine int2,")
        Requete.AppendLine(" config_semaine_actuel int2,")
        Requete.AppendLine(" config_caution_use bool,")
        Requete.AppendLine(" config_langues varchar(10),")
        Requete.AppendLine(" config_lect_secours varchar(10),")

        Requete.AppendLine(" config_pcref_time varchar(50),")
        Requete.AppendLine(" config_prioritaire_use bool,")
        Requete.AppendLine(" config_porte_ouverte int2,")
        Requete.AppendLine(" config_semaine_changement int2,")
        Requete.AppendLine(" config_pdj_debut time,")
        Requete.AppendLine(" config_pdj_fin time,")
        Requete.AppendLine(" config_pdj_use bool,")
        Requete.AppendLine(" config_dej_debut time,")
        Requete.AppendLine(" config_dej_fin time,")
        Requete.AppendLine(" config_dej_use bool,")
        Requete.AppendLine(" config_din_debut time,")
        Requete.AppendLine(" config_din_fin time,")
        Requete.AppendLine(" config_din_use bool,")
        Requete.AppendLine(" config_coll_debut time,")
        Requete.AppendLine(" config_coll_fin time,")
        Requete.AppendLine(" config_coll_use bool,")
        Requete.AppendLine(" config_gout_debut time,")
        Requete.AppendLine(" config_gout_fin time,")
        Requete.AppendLine(" config_gout_use bool,")
        Requete.AppendLine(" config_id int2,")
        Requete.AppendLine(" config_extra_use bool,")
        Requete.AppendLine(" config_elecom2_lib varchar(15),")
        Requete.AppendLine(" config_normesepa_ibanbic bool")

        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO ZZZ_Parametre")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_Parametre')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine("  parametre_nom varchar(25),")
        Requete.AppendLine(" parametre_valeur varchar(50)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO ZZZ_Passerelle")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_Passerelle')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" passerelle_id numeric,")
        Requete.AppendLine(" passerelle_nom char(30),")
        Requete.AppendLine(" passerelle_chemin_appli char(100),")
        Requete.AppendLine(" passerelle_chemin_echg char(100)")
        Requete.AppendLine(" );")

        ' The next-id counters are copied exactly as they stand on the remote side, with no
        ' comparison to the ids of the local tables.
        Requete.AppendLine(" INSERT INTO ZZZ_ServeurId")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurId')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" serveurid_nom_table varchar(50),")
        Requete.AppendLine(" serveurid_prochain_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO ZZZ_ServeurValeur")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_ServeurValeur')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" serveurvaleur_nom_valeur varchar(50),")
        Requete.AppendLine(" serveurvaleur_prochaine_valeur numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Appli")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Appli')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" appli_lib varchar(20),")
        Requete.AppendLine(" appli_azip char(10),")
        Requete.AppendLine(" appli_nb_bornes_used int2")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Niveau")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Niveau')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" niveau_id numeric,")
        Requete.AppendLine(" niveau_lib varchar(10),")
        Requete.AppendLine(" categorie_id char(1)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_GroupeUser")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_GroupeUser')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" groupeuser_id numeric,")
        Requete.AppendLine(" groupeuser_lib varchar(50)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_DroitGroupe")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_DroitGroupe')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" droitgroupe_id numeric,")
        Requete.AppendLine(" groupeuser_id numeric,")
        Requete.AppendLine(" droitgroupe_droit_soft int4,")
        Requete.AppendLine(" droitgroupe_type_acces int2,")
        Requete.AppendLine(" droitgroupe_particularite varchar(50)")
        Requete.AppendLine(" );")

        ' TSF_User and its group tables are copied whole, so after an import the local users and
        ' their group rights are exactly the remote ones.
        Requete.AppendLine(" INSERT INTO TSF_User")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_User')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" user_id numeric,")
        Requete.AppendLine(" user_nom varchar(20),")
        Requete.AppendLine(" user_pwd varchar(15),")
        Requete.AppendLine(" hote_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_UsersInGroupe")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_UsersInGroupe')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" groupeuser_id numeric,")
        Requete.AppendLine(" user_id numeric")
        Requete.AppendLine(" );")

        ' All school years are copied, not only the one named by Annee, so TSC_Periode rows of any
        ' year still find their TSC_AnneeSco row.
        Requete.AppendLine(" INSERT INTO TSC_AnneeSco")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_AnneeSco')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" anneesco_id numeric,")
        Requete.AppendLine(" anneesco_annee_sco char(11)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Vacances")
        Requete.AppendLine(" SELECT * ")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Vacances.* ")
        Requete.AppendLine(" FROM TSF_Vacances")
        Requete.AppendLine(" INNER JOIN TSC_AnneeSco ON TSF_Vacances.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id")
        ' The remote query is a string literal inside the function body, so its quotes are
        ' doubled. ''' closes the literal after an escaped quote, Annee is appended, and ''''
        ' appends a literal holding one quote: with Annee = ABC the remote side receives
        ' AnneeSco_Annee_Sco = 'ABC'. A label that matches no year imports no vacations and raises
        ' no error.
        Requete.AppendLine(" WHERE TSC_AnneeSco.AnneeSco_Annee_Sco = ''' || Annee || '''')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" vacances_id numeric,")
        Requete.AppendLine(" anneesco_id numeric,")
        Requete.AppendLine(" vacances_debut date,")
        Requete.AppendLine(" vacances_lib varchar(30),")
        Requete.AppendLine(" vacances_vac_fixe bool,")
        Requete.AppendLine(" vacances_ferie bool")
        Requete.AppendLine(" );")

        ' Civil years and periods are copied with no year filter, unlike the vacations above.
        Requete.AppendLine(" INSERT INTO TSC_AnneeCivile")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_AnneeCivile')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" anneecivile_id numeric,")
        Requete.AppendLine(" anneecivile_lib varchar(50)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_Periode")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Periode')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" periode_id numeric,")
        Requete.AppendLine(" anneesco_id numeric,")
        Requete.AppendLine(" anneecivile_id numeric,")
        Requete.AppendLine(" periode_lib varchar(30),")
        Requete.AppendLine(" periode_num_trim int2,")
        Requete.AppendLine(" periode_nbr_jours int2,")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" periode_debut timestamp,")
        Requete.AppendLine(" periode_fin timestamp")
        Requete.AppendLine(" );")

        Requete.AppendLine(" RETURN;")
        Requete.AppendLine(" END;$BODY$")
        Requete.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        Requete.AppendLine(" ALTER FUNCTION importtables1(character varying, character varying) OWNER TO postgres;")

        If Not BDD.ExecuteUpdate(Requete.ToString, False) Then Return False

        Requete.Remove(0, Requete.Length)

        Return True
    End Function

    ''' <summary>
    ''' Creates importtables2(connection), which copies establishment identity, configuration,
    ''' accounting references, tariffs, prices, regimes and surcharges in full, with no date or
    ''' application filter. It needs only the connection argument, so the same call fits any import
    ''' day.
    ''' </summary>
    Public Shared Function Maj_Function_ImportTables2() As Boolean
        Dim Requete As New System.Text.StringBuilder

        Requete.AppendLine("CREATE OR REPLACE FUNCTION importtables2(character varying)")
        Requete.AppendLine(" RETURNS void AS")
        Requete.AppendLine(" $BODY$DECLARE")
        Requete.AppendLine(" Connect ALIAS FOR $1;")
        Requete.AppendLine(" BEGIN")
        Requete.AppendLine(" -- Récupération des données de configuration établissement + comptabilité")
        Requete.AppendLine(" INSERT INTO TSF_EtabInfos")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_EtabInfos')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" etabinfos_id numeric,")
        Requete.AppendLine(" etabinfos_adr1 varchar(40),")
        Requete.AppendLine(" etabinfos_adr2 varchar(40),")
        Requete.AppendLine(" etabinfos_cp char(6),")
        Requete.AppendLine(" etabinfos_ville varchar(30),")
        Requete.AppendLine(" etabinfos_tel varchar(20),")
        Requete.AppendLine(" etabinfos_fax varchar(20),")
        Requete.AppendLine(" etabinfos_num_etab char(8),")
        Requete.AppendLine(" etabinfos_academie varchar(50),")
        Requete.AppendLine(" etabinfos_departement varchar(50),")
        Requete.AppendLine(" etabinfos_zone char(1),")
        Requete.AppendLine(" etabinfos_mail varchar(50),")
        Requete.AppendLine(" etabinfos_ape varchar(10),")
        Requete.AppendLine(" etabinfos_siret varchar(20),")
        Requete.AppendLine(" etabinfos_fct_direction varchar(30),")
        Requete.AppendLine(" etabinfos_fct_gestion varchar(30),")
        Requete.AppendLine(" etabinfos_fct_autre varchar(30),")
        Requete.AppendLine(" etabinfos_nom_direction varchar(20),")
        Requete.AppendLine(" etabinfos_nom_gestion varchar(20),")
        Requete.AppendLine(" etabinfos_nom_autre varchar(20),")
        Requete.AppendLine(" etabinfos_code_pays varchar(10),")
        Requete.AppendLine(" etabinfos_note varchar(50),")
        Requete.AppendLine(" etabinfos_code_2p5 char(4),")
        Requete.AppendLine(" etabinfos_couleur int4,")
        Requete.AppendLine(" etabinfos_web varchar(150),")
        ' The logo column is bytea and passes through dblink inside the same record as the text
        ' columns.
        Requete.AppendLine(" etabinfos_logoedition bytea")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Etab")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Etab')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" etabinfos_id numeric,")
        Requete.AppendLine(" etab_nom varchar(40)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_EtabConfig")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_EtabConfig')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" etabconfig_id numeric,")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" etabconfig_look_vacances bool,")
        Requete.AppendLine(" etabconfig_codage char(1),")
        Requete.AppendLine(" etabconfig_save_tentative bool,")
        Requete.AppendLine(" etabconfig_nb_jours_archive int2,")
        Requete.AppendLine(" etabconfig_codage_multi bool,")
        Requete.AppendLine(" etabconfig_carte2_use bool,")
        Requete.AppendLine(" etabconfig_j_ouvres int2,")
        Requete.AppendLine(" etabconfig_save_anomalie bool")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_EtabCompta")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_EtabCompta')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" etabcompta_id numeric,")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" etabcompta_num_be int4,")
        Requete.AppendLine(" etabcompta_visa_be text,")
        Requete.AppendLine(" etabcompta_num_fqe int4,")
        Requete.AppendLine(" etabcompta_visa_fqe text,")
        Requete.AppendLine(" etabcompta_num_fact int4,")
        Requete.AppendLine(" etabcompta_visa_fact text,")
        Requete.AppendLine(" etabcompta_num_bfm int4,")
        Requete.AppendLine(" etabcompta_visa_bfm text,")
        Requete.AppendLine(" etabcompta_delai_exig int2,")
        Requete.AppendLine(" etabcompta_cpt_cpy bool,")
        Requete.AppendLine(" etabcompta_taux_particip int2,")
        Requete.AppendLine(" etabcompta_max_versement int4,")
        Requete.AppendLine(" etabcompta_rmp_due bool,")
        Requete.AppendLine(" etabcompta_remb_seuil_bas int4,")
        Requete.AppendLine(" etabcompta_remb_seuil_haut int4,")
        Requete.AppendLine(" etabcompta_visa_remb_disktg text,")
        Requete.AppendLine(" etabcompta_visa_prelev_disktg text")
        Requete.AppendLine(" );")

        ' ConfigDefaut__INT_CompteSynchro later selects establishments from this table whose login
        ' and password are filled and whose payment flag is set, so these columns decide which
        ' establishments get default synchronisation rows.
        Requete.AppendLine(" INSERT INTO INT_EtabEspaceNum")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM INT_EtabEspaceNum')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" etabespacenum_id numeric,")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" etabespacenum_login varchar(4),")
        Requete.AppendLine(" etabespacenum_pwd varchar(20),")
        Requete.AppendLine(" etabespacenum_synchrook bool,")
        Requete.AppendLine(" etabespacenum_datelastsynchro timestamp without time zone,")
        Requete.AppendLine(" etabespacenum_bornereserv int2,")
        Requete.AppendLine(" etabespacenum_autorisepaiement bool,")
        Requete.AppendLine(" etabespacenum_autorisereserv bool,")
        Requete.AppendLine(" etabespacenum_encaissdrccreanceplusancienne bool")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO ZZZ_CodageCarte")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM ZZZ_CodageCarte')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" codagecarte_id numeric,")
        Requete.AppendLine(" codagecarte_codage char(1),")
        Requete.AppendLine(" codagecarte_debut varchar(8),")
        Requete.AppendLine(" codagecarte_fin varchar(8),")
        Requete.AppendLine(" etab_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO RSV_Config")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RSV_Config')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" config_id numeric,")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" config_active int2,")
        Requete.AppendLine(" config_conf_elv int2,")
        Requete.AppendLine(" config_conf_com int2,")
        Requete.AppendLine(" config_conf_stg int2,")
        Requete.AppendLine(" config_save_tentative bool")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_ExploitSelf")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_ExploitSelf')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" exploitself_id numeric,")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" exploitself_autorisations int8,")
        Requete.AppendLine(" exploitself_nbmulti_elv_arg int2,")
        Requete.AppendLine(" exploitself_nbmulti_com_arg int2,")
        Requete.AppendLine(" exploitself_nbmulti_elv_for int2,")
        Requete.AppendLine(" exploitself_nbmulti_com_for int2,")
        Requete.AppendLine(" exploitself_seuil_averto int2,")
        Requete.AppendLine(" exploitself_nbmulti_stg_arg int2,")
        Requete.AppendLine(" exploitself_nbmulti_stg_for int2,")
        Requete.AppendLine(" exploitself_save_tentative bool,")
        Requete.AppendLine(" exploitself_nbrepasneg_elv int2,")
        Requete.AppendLine(" exploitself_nbrepasneg_com int2,")
        Requete.AppendLine(" exploitself_nbrepasneg_stg int2")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_LimiteCouvert")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_LimiteCouvert')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" limitecouvert_id numeric,")
        Requete.AppendLine(" limitecouvert_lun int4,")
        Requete.AppendLine(" limitecouvert_mar int4,")
        Requete.AppendLine(" limitecouvert_mer int4,")
        Requete.AppendLine(" limitecouvert_jeu int4,")
        Requete.AppendLine(" limitecouvert_ven int4,")
        Requete.AppendLine(" limitecouvert_sam int4,")
        Requete.AppendLine(" limitecouvert_dim int4,")
        Requete.AppendLine(" limitecouvert_usage int2,")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" limitecouvert_borne int2,")
        Requete.AppendLine(" limitecouvert_lib varchar(50)")
        Requete.AppendLine(" );")

        ' TSC_Compte and TSC_CptAffect tie accounts to establishments and to an application code
        ' (cptaffect_application); importtables5 filters balances through this link with its
        ' CptAffectUsed argument, and Corriger__TSC_HoteCompteSolde selects accounts by the first
        ' character of Compte_Cpt_Affect.
        Requete.AppendLine(" INSERT INTO TSC_Compte")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Compte')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" compte_id numeric,")
        Requete.AppendLine(" compte_cpt_affect varchar(10),")
        Requete.AppendLine(" compte_lib varchar(30),")
        Requete.AppendLine(" compte_bloque bool,")
        Requete.AppendLine(" appli_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_CptAffect")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_CptAffect')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" cptaffect_id numeric,")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" compte_id numeric,")
        Requete.AppendLine(" cptaffect_application int4")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_Tva")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Tva')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" tva_id numeric,")
        Requete.AppendLine(" tva_taux int4")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_Tarif")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Tarif')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" tarif_id numeric,")
        Requete.AppendLine(" tva_id numeric,")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" tarif_num_tarif int2,")
        Requete.AppendLine(" tarif_lib varchar(20),")
        Requete.AppendLine(" tarif_couleur int4,")
        Requete.AppendLine(" tarif_cj bool")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_Prix")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Prix')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" prix_id numeric,")
        Requete.AppendLine(" tarif_id numeric,")
        Requete.AppendLine(" prix_borne int2,")
        Requete.AppendLine(" prix_montant int4,")
        Requete.AppendLine(" prix_usage int2")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Regime")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Regime')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" regime_id numeric,")
        Requete.AppendLine(" regime_lib varchar(30),")
        Requete.AppendLine(" regime_num int4,")
        Requete.AppendLine(" regime_defaut_mode int2,")
        Requete.AppendLine(" regime_defaut_tarif_self numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_Majoration")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSC_Majoration')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" majoration_id numeric,")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" majoration_lib varchar(20),")
        Requete.AppendLine(" majoration_montant int4,")
        Requete.AppendLine(" majoration_type int2,")
        Requete.AppendLine(" majoration_usage int2,")
        Requete.AppendLine(" majoration_objet numeric,")
        Requete.AppendLine(" majoration_autoforcer_anomalie_self boolean")
        Requete.AppendLine(" );")

        Requete.AppendLine(" RETURN;")
        Requete.AppendLine(" END;$BODY$")
        Requete.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        Requete.AppendLine(" ALTER FUNCTION importtables2(character varying) OWNER TO postgres;")

        If Not BDD.ExecuteUpdate(Requete.ToString, False) Then Return False

        Requete.Remove(0, Requete.Length)

        Return True
    End Function
    ''' <summary>
    ''' Creates importtables3 with seven character varying arguments: connection, reference day,
    ''' start and end of a planning window, and the AppliUsed, CptAffectUsed and AvecAide values
    ''' forwarded to get_importwhere. Reference tables are copied in full or with fixed filters;
    ''' host tables are restricted by the condition text get_importwhere returns for each table
    ''' name. All inserts run inside one function call, so an error in any of them undoes the rows
    ''' already inserted by that call.
    ''' </summary>
    Public Shared Function Maj_Function_ImportTables3() As Boolean
        Dim Requete As New System.Text.StringBuilder

        Requete.AppendLine("CREATE OR REPLACE FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying)")
        Requete.AppendLine(" RETURNS void AS")
        Requete.AppendLine("$BODY$DECLARE")
        ' The arguments are text spliced into remote query strings, so dates must be written in a
        ' form the remote server accepts as a date literal, and the position of each alias fixes
        ' the order in which callers pass them.
        Requete.AppendLine(" Connect ALIAS FOR $1;")
        Requete.AppendLine(" DateJour ALIAS FOR $2;")
        Requete.AppendLine(" DateDebut ALIAS FOR $3;")
        Requete.AppendLine(" DateFin ALIAS FOR $4;")
        Requete.AppendLine(" AppliUsed ALIAS FOR $5;")
        Requete.AppendLine(" CptAffectUsed ALIAS FOR $6;")
        Requete.AppendLine(" AvecAide ALIAS FOR $7;")
        Requete.AppendLine("BEGIN")
        Requete.AppendLine(" -- Récupération des données de configuration hote + carte jetable")

        ' Scales and QF justification codes are copied first and in full; TSF_HoteInfos below
        ' carries bareme_id and hoteinfos_typejustqf columns that hold their keys.
        Requete.AppendLine("INSERT INTO TSC_Bareme")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM TSC_Bareme')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  bareme_id numeric,")
        Requete.AppendLine("  bareme_lib varchar(50),")
        Requete.AppendLine("  bareme_plafond_1_enfant integer,")
        Requete.AppendLine("  bareme_plafond_2_enfants integer,")
        Requete.AppendLine("  bareme_plafond_3_enfants integer,")
        Requete.AppendLine("  bareme_plafond_4_enfants integer,")
        Requete.AppendLine("  bareme_plafond_5_enfants integer,")
        Requete.AppendLine("  bareme_plafond_enfant_supplementaire integer")
        Requete.AppendLine(");")

        Requete.AppendLine("INSERT INTO COL_IdfTypeJustQf")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM COL_IdfTypeJustQf')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  code varchar(10),")
        Requete.AppendLine("  libelle varchar(100)")
        Requete.AppendLine(");")

        Requete.AppendLine(" INSERT INTO RTD_Config")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_Config')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" config_id numeric,")
        Requete.AppendLine(" config_message_prof varchar(100),")
        Requete.AppendLine(" config_message_tut varchar(100),")
        Requete.AppendLine(" config_message_sms varchar(120)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO RTD_RetardMotif")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_RetardMotif')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" retardmotif_id numeric,")
        Requete.AppendLine(" retardmotif_code varchar(20),")
        Requete.AppendLine(" retardmotif_lib varchar(50)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO RTD_Grille")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RTD_Grille')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" grille_id numeric,")
        Requete.AppendLine(" grille_lun char(168),")
        Requete.AppendLine(" grille_mar char(168),")
        Requete.AppendLine(" grille_mer char(168),")
        Requete.AppendLine(" grille_jeu char(168),")
        Requete.AppendLine(" grille_ven char(168),")
        Requete.AppendLine(" grille_sam char(168),")
        Requete.AppendLine(" grille_dim char(168),")
        Requete.AppendLine(" grille_lib varchar(20)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_JetDistrib")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_JetDistrib')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" jetdistrib_id numeric,")
        Requete.AppendLine(" jetdistrib_lib varchar(20),")
        Requete.AppendLine(" etab_id numeric")
        Requete.AppendLine(" );")

        ' Only disposable cards with neither a burn nor a purge timestamp are copied; the
        ' TSF_Quota import below applies the same two tests to its joined card, so quotas kept for
        ' a card match the cards imported here.
        Requete.AppendLine(" INSERT INTO TSF_Jet")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * ")
        Requete.AppendLine(" FROM TSF_Jet")
        Requete.AppendLine(" WHERE (TSF_Jet.Jet_Brule IS Null")
        Requete.AppendLine(" AND TSF_Jet.Jet_Purge IS Null)')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" jet_id numeric,")
        Requete.AppendLine(" jetdistrib_id numeric,")
        Requete.AppendLine(" jet_cj int8,")
        Requete.AppendLine(" tarif_id numeric,")
        Requete.AppendLine(" jet_active timestamp,")
        Requete.AppendLine(" jet_brule timestamp,")
        Requete.AppendLine(" jet_purge timestamp,")
        Requete.AppendLine(" jet_utilisateur varchar(80),")
        Requete.AppendLine(" jet_memo varchar(250),")
        Requete.AppendLine(" tarif_mnt int4")
        Requete.AppendLine(" );")

        ' Divisions flagged as outgoing are left out; Division_Sortante = False is evaluated on
        ' the remote side and needs no quoting.
        Requete.AppendLine(" INSERT INTO TSF_Division")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * ")
        Requete.AppendLine(" FROM TSF_Division")
        Requete.AppendLine(" WHERE TSF_Division.Division_Sortante = False')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" division_id numeric,")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" niveau_id numeric,")
        Requete.AppendLine(" grille_id numeric,")
        Requete.AppendLine(" division_divcod varchar(50),")
        Requete.AppendLine(" division_lib varchar(20),")
        Requete.AppendLine(" division_sortante bool")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_HoteInfos")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteInfos.*")
        Requete.AppendLine(" FROM TSF_HoteInfos")
        ' get_importwhere is evaluated on the local server while this function body runs: ' || ...
        ' || ' ends the remote query literal, concatenates the condition text returned for
        ' 'TSF_HoteInfos', and reopens a literal holding a space before the closing quote. The
        ' returned text must therefore be a valid condition on the remote tables. The table name
        ' is a plain literal here because it sits outside the remote query string.
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteInfos', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" hoteinfos_id numeric,")
        Requete.AppendLine(" hoteinfos_tel_dom varchar(20),")
        Requete.AppendLine(" hoteinfos_tel_bur varchar(20),")
        Requete.AppendLine(" hoteinfos_erenom varchar(30),")
        Requete.AppendLine(" hoteinfos_erepre varchar(30),")
        Requete.AppendLine(" hoteinfos_ereadr1 varchar(30),")
        Requete.AppendLine(" hoteinfos_ereadr2 varchar(30),")
        Requete.AppendLine(" hoteinfos_erelcom varchar(30),")
        Requete.AppendLine(" hoteinfos_erecld char(6),")
        Requete.AppendLine(" hoteinfos_elenoet char(5),")
        Requete.AppendLine(" hoteinfos_ereno char(5),")
        Requete.AppendLine(" hoteinfos_mail1 varchar(50),")
        Requete.AppendLine(" hoteinfos_mail2 varchar(50),")
        Requete.AppendLine(" hoteinfos_web varchar(50),")
        Requete.AppendLine(" hoteinfos_identifiant varchar(15),")
        Requete.AppendLine(" hoteinfos_annexe varchar(20),")
        Requete.AppendLine(" hoteinfos_gsm varchar(14),")
        Requete.AppendLine(" hoteinfos_gsm_tuteur varchar(15),")
        Requete.AppendLine(" hoteinfos_corres_debut date,")
        Requete.AppendLine(" hoteinfos_corres_fin date,")
        Requete.AppendLine(" hoteinfos_redoublant bool,")
        Requete.AppendLine(" hoteinfos_tag1 varchar(50),")
        Requete.AppendLine(" hoteinfos_tag2 varchar(50),")
        Requete.AppendLine(" hoteinfos_lastmodif date,")
        Requete.AppendLine(" hoteinfos_bookmark1 bool,")
        Requete.AppendLine(" hoteinfos_bookmark2 bool,")
        Requete.AppendLine(" hoteinfos_bookmark3 bool,")
        Requete.AppendLine(" hoteinfos_creation date,")
        Requete.AppendLine(" hoteinfos_immatriculation varchar(25),")
        Requete.AppendLine(" hoteinfos_tel_dom_bis varchar(20),")
        Requete.AppendLine(" hoteinfos_tel_bur_bis varchar(20),")
        Requete.AppendLine(" hoteinfos_erenom_bis varchar(30),")
        Requete.AppendLine(" hoteinfos_erepre_bis varchar(30),")
        Requete.AppendLine(" hoteinfos_ereadr1_bis varchar(30),")
        Requete.AppendLine(" hoteinfos_ereadr2_bis varchar(30),")
        Requete.AppendLine(" hoteinfos_erecld_bis char(6),")
        Requete.AppendLine(" hoteinfos_erelcom_bis varchar(30),")
        Requete.AppendLine(" hoteinfos_mail2_bis varchar(50),")
        Requete.AppendLine(" hoteinfos_gsm_tuteur_bis varchar(15),")
        Requete.AppendLine(" hoteinfos_ine char(11),")
        Requete.AppendLine(" hoteinfos_numelv numeric,")
        Requete.AppendLine(" hoteinfos_revenu_fiscal integer,")
        Requete.AppendLine(" hoteinfos_nb_enfants_charge smallint,")
        Requete.AppendLine(" hoteinfos_infos_foyer_forcees bool,")
        Requete.AppendLine(" hoteinfos_idcollectivite varchar(15),")
        Requete.AppendLine(" hoteinfos_typejustqf varchar(10),")
        Requete.AppendLine(" hoteinfos_nom_utilisateur varchar(40),")
        Requete.AppendLine(" hoteinfos_prenom_utilisateur varchar(40),")
        Requete.AppendLine(" hoteinfos_statut varchar(10),")
        Requete.AppendLine(" bareme_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Hote")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Hote.*")
        Requete.AppendLine(" FROM TSF_Hote")
        ' Each host-related table passes its own name as the second argument, so the condition
        ' returned can differ per table and refer to that table's columns.
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_Hote', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" regime_id numeric,")
        Requete.AppendLine(" division_id numeric,")
        Requete.AppendLine(" etab_id numeric,")
        Requete.AppendLine(" hoteinfos_id numeric,")
        Requete.AppendLine(" hote_elecom int2,")
        Requete.AppendLine(" hote_elenom varchar(25),")
        Requete.AppendLine(" hote_elepre varchar(25),")
        Requete.AppendLine(" hote_carte int4,")
        Requete.AppendLine(" hote_carte2 varchar(20),")
        Requete.AppendLine(" hote_mode int2,")
        Requete.AppendLine(" hote_carte_pass bool,")
        Requete.AppendLine(" hote_elesexe char(1),")
        Requete.AppendLine(" hote_photo varchar(255),")
        Requete.AppendLine(" hote_cas_particulier bool,")
        Requete.AppendLine(" hote_naissance date,")
        Requete.AppendLine(" hote_fiche_bloque bool,")
        Requete.AppendLine(" hote_supprime bool,")
        Requete.AppendLine(" hote_cache bool,")
        Requete.AppendLine(" hote_carte_codee int4,")
        Requete.AppendLine(" hote_date_sortie date,")
        Requete.AppendLine(" hote_carte_expiration date,")
        Requete.AppendLine(" hote_pwd varchar(10),")
        Requete.AppendLine(" hote_carte3 varchar(20)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_HoteMemo")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteMemo.*")
        Requete.AppendLine(" FROM TSF_HoteMemo")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteMemo', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" hotememo_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" hotememo_memo1 text,")
        Requete.AppendLine(" hotememo_memo2 text, ")
        Requete.AppendLine(" hotememo_memo3 text ")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Message")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Message.*")
        Requete.AppendLine(" FROM TSF_Message")
        ' A message is kept when its display end is on or after DateJour or has no end; ''' ||
        ' DateJour || ''' places DateJour between single quotes in the remote query, and this test
        ' is ANDed with the host condition.
        Requete.AppendLine(" WHERE (TSF_Message.Message_Aff_Fin >= ''' || DateJour || '''")
        Requete.AppendLine(" OR TSF_Message.Message_Aff_Fin IS Null)")
        Requete.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_Message', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" message_id numeric,")
        Requete.AppendLine(" message_lib varchar(255),")
        Requete.AppendLine(" message_aff_debut date,")
        Requete.AppendLine(" message_aff_fin date,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" message_date_lecture timestamp,")
        Requete.AppendLine(" message_acquitte boolean")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_PlanningPresence")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_PlanningPresence.* ")
        Requete.AppendLine(" FROM TSF_PlanningPresence")
        ' Planning rows are limited to DateDebut through DateFin, both bounds inclusive; DateJour
        ' here only feeds get_importwhere.
        Requete.AppendLine(" WHERE (TSF_PlanningPresence.PlanningPresence_Date >= ''' || DateDebut || '''")
        Requete.AppendLine(" AND TSF_PlanningPresence.PlanningPresence_Date <= ''' || DateFin || ''')")
        Requete.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_PlanningPresence', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" planningpresence_id numeric,")
        Requete.AppendLine(" planningpresence_date date,")
        Requete.AppendLine(" hote_id numeric")
        Requete.AppendLine(" );")

        ' TSF_Groupe is copied in full, while its membership table TSF_GroupeHote below is
        ' filtered per host.
        Requete.AppendLine(" INSERT INTO TSF_Groupe")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Groupe')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" groupe_id numeric,")
        Requete.AppendLine(" groupe_lib varchar(20),")
        Requete.AppendLine(" groupe_note varchar(50)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_GroupeHote")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_GroupeHote.* ")
        Requete.AppendLine(" FROM TSF_GroupeHote")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_GroupeHote', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" groupe_id numeric,")
        Requete.AppendLine(" hote_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_HoteProfil")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteProfil.*")
        Requete.AppendLine(" FROM TSF_HoteProfil")
        ' The inner join lets the condition built for 'TSF_HoteProfil' use TSF_Hote columns, while
        ' selecting TSF_HoteProfil.* keeps the result to the profile columns declared below; a
        ' profile whose host row is missing remotely is dropped by the join.
        Requete.AppendLine(" INNER JOIN TSF_Hote ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteProfil', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" hoteprofil_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" groupe_id numeric,")
        Requete.AppendLine(" hoteprofil_pass_max_passages int2,")
        Requete.AppendLine(" hoteprofil_pass_self_valid date,")
        Requete.AppendLine(" hoteprofil_pass_self_repas int2,")
        Requete.AppendLine(" hoteprofil_pass_acces_valid date,")
        Requete.AppendLine(" hoteprofil_reserve int2,")
        Requete.AppendLine(" hoteprofil_self int2,")
        Requete.AppendLine(" hoteprofil_general int2,")
        Requete.AppendLine(" hoteprofil_acces int2,")
        Requete.AppendLine(" hoteprofil_cafeteria int2,")
        Requete.AppendLine(" hoteprofil_forfait_module int2,")
        Requete.AppendLine(" config_id numeric,")
        Requete.AppendLine(" hoteprofil_photocopie int2,")
        Requete.AppendLine(" hoteprofil_photocopie_mntnegatif integer,")
        Requete.AppendLine(" hoteprofil_photocopie_debut date,")
        Requete.AppendLine(" hoteprofil_photocopie_fin date")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Opposition")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Opposition.* ")
        Requete.AppendLine(" FROM TSF_Opposition")
        ' Oppositions whose end is before DateJour are skipped; open-ended ones are kept whenever
        ' the host condition also matches.
        Requete.AppendLine(" WHERE (TSF_Opposition.Opposition_Fin >= ''' || DateJour || ''' OR TSF_Opposition.Opposition_Fin IS Null)")
        Requete.AppendLine(" AND ' || get_importwhere(DateJour, 'TSF_Opposition', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" opposition_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" groupe_id numeric,")
        Requete.AppendLine(" opposition_debut date,")
        Requete.AppendLine(" opposition_raison varchar(50),")
        Requete.AppendLine(" opposition_usage int2,")
        Requete.AppendLine(" opposition_borne int2,")
        Requete.AppendLine(" opposition_fin date,")
        Requete.AppendLine(" opposition_generer_par int2")
        Requete.AppendLine(" );")

        ' The declared list ends with retardmotif_code and retardmotif_lib, so RTD_Retard must
        ' expose those two columns at that position on both servers.
        Requete.AppendLine(" INSERT INTO RTD_Retard")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT RTD_Retard.*")
        Requete.AppendLine(" FROM RTD_Retard")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'RTD_Retard', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1( ")
        Requete.AppendLine("  retard_id numeric, ")
        Requete.AppendLine("  hote_id numeric, ")
        Requete.AppendLine("  retard_manuel bool, ")
        Requete.AppendLine("  retard_sms bool, ")
        Requete.AppendLine("  retard_date_heure timestamp, ")
        Requete.AppendLine("  retard_acquitte timestamp, ")
        Requete.AppendLine("  retard_lettre timestamp, ")
        Requete.AppendLine("  retard_local bool, ")
        Requete.AppendLine("  retard_num_serie numeric, ")
        Requete.AppendLine("  retardmotif_code varchar(20),")
        Requete.AppendLine("  retardmotif_lib varchar(50)")
        Requete.AppendLine("); ")

        Requete.AppendLine(" INSERT INTO TSF_Quota")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Quota.*")
        Requete.AppendLine(" FROM TSF_Quota")
        ' The LEFT JOIN keeps quotas without a card, whose TSF_Jet columns are then null. A quota
        ' passes when its end is not before DateJour and either it belongs to a card neither
        ' burned nor purged, or the host condition for 'TSF_Quota' holds. Example: a quota on a
        ' live card passes even if the host condition rejects it, while a quota on a burned card
        ' depends on the host condition alone.
        Requete.AppendLine(" LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id")
        Requete.AppendLine(" WHERE (TSF_Quota.Quota_Fin >= ''' || DateJour || ''' OR TSF_Quota.Quota_Fin IS Null)")
        Requete.AppendLine(" AND (   (TSF_Quota.Jet_Id IS NOT Null AND TSF_Jet.Jet_Brule IS Null AND TSF_Jet.Jet_Purge IS Null)")
        Requete.AppendLine(" OR (' || get_importwhere(DateJour, 'TSF_Quota', AppliUsed, CptAffectUsed, AvecAide) || ') ")
        Requete.AppendLine(" ) ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" quota_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" groupe_id numeric,")
        Requete.AppendLine(" quota_qte int4,")
        Requete.AppendLine(" quota_mnt int4,")
        Requete.AppendLine(" quota_borne int2,")
        Requete.AppendLine(" quota_usage int2,")
        Requete.AppendLine(" quota_debut date,")
        Requete.AppendLine(" quota_fin date,")
        Requete.AppendLine(" jet_id numeric,")
        Requete.AppendLine(" quota_frequence int2")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_Automatic")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_Automatic.*")
        Requete.AppendLine(" FROM TSF_Automatic")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_Automatic', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" automatic_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" automatic_debut date,")
        Requete.AppendLine(" automatic_raison varchar(50),")
        Requete.AppendLine(" automatic_action int2,")
        Requete.AppendLine(" automatic_borne int2")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_HotePrioritaireOccas")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HotePrioritaireOccas.*")
        Requete.AppendLine(" FROM TSF_HotePrioritaireOccas")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HotePrioritaireOccas', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" hoteprioritaireoccas_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" hoteprioritaireoccas_usage int2,")
        Requete.AppendLine(" hoteprioritaireoccas_date date")
        Requete.AppendLine(" );")

        ' Instead of copying balance rows, the remote query rebuilds one row per host and account.
        ' The first branch takes the latest TSC_HoteCompte snapshot without a period; the second
        ' sums credits minus debits of journal lines up to the end of DateJour that have no Bfm_Id
        ' and no TSC_JournalCreance row. The outer query adds both per pair, stamps DateJour as
        ' the date and leaves Periode_Id null. Example: snapshot 500, credits 300, debits 120 give
        ' 500 + 180 = 680; a pair with only journal lines gets just the journal sum.
        Requete.AppendLine(" INSERT INTO TSC_HoteCompte")
        Requete.AppendLine(" SELECT *")
        ' The ::int8 cast and the ::date cast of DateJour make the returned values match the
        ' hotecompte_solde int8 and hotecompte_date date entries of the column list below.
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT Compte_Id, Hote_Id, SUM(HoteCompte_Solde)::int8 AS HoteCompte_Solde, ''' || DateJour || '''::date AS HoteCompte_Date, Null::numeric AS Periode_Id ")
        Requete.AppendLine(" FROM ( ")
        Requete.AppendLine(" ")
        Requete.AppendLine(" SELECT TSC_HoteCompte.Compte_Id, TSC_HoteCompte.Hote_Id, TSC_HoteCompte.HoteCompte_Solde, TSC_HoteCompte.HoteCompte_Date ")
        Requete.AppendLine(" FROM TSC_HoteCompte ")
        Requete.AppendLine(" WHERE TSC_HoteCompte.Periode_Id Is Null  ")
        ' The correlated subquery takes, per host and account, the latest HoteCompte_Date over all
        ' their rows; rows sharing that date all reach the outer SUM, and when the latest row
        ' carries a period the Periode_Id filter leaves no snapshot for that pair.
        Requete.AppendLine(" AND TSC_HoteCompte.HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) FROM TSC_HoteCompte AS HC WHERE TSC_HoteCompte.Hote_Id = HC.Hote_Id AND TSC_HoteCompte.Compte_Id = HC.Compte_Id) ")
        Requete.AppendLine(" AND ' || get_importwhere(DateJour, 'TSC_HoteCompte', AppliUsed, CptAffectUsed, AvecAide) || ' ")
        Requete.AppendLine(" ")
        Requete.AppendLine(" UNION ")
        Requete.AppendLine(" ")
        ' Null::date keeps this branch's rows distinct from the dated snapshots under UNION, which
        ' merges identical rows; COALESCE turns a missing credit or debit into 0 so one absent
        ' side does not make the line's amount null.
        Requete.AppendLine(" SELECT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0))::int8 as HoteCompte_Solde, Null::date AS HoteCompte_Date ")
        Requete.AppendLine(" FROM TSC_Journal ")
        Requete.AppendLine(" LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id ")
        Requete.AppendLine(" WHERE Bfm_Id IS Null ")
        Requete.AppendLine(" AND JournalCreance_Id IS Null ")
        Requete.AppendLine(" AND Hote_Id IS NOT Null ")
        ' In the remote text the doubled quotes become ordinary ones: with DateJour = D the test
        ' reads Journal_Date_Heure_Action <= ('D'::date || ' 23:59:59')::timestamp, which takes in
        ' every action up to the last second of that day.
        Requete.AppendLine(" AND Journal_Date_Heure_Action <= (''' || DateJour || '''::date || '' 23:59:59'')::timestamp ")
        ' The only call in these functions that passes a sixth argument, False, to
        ' get_importwhere; the journal lines summed here use that six-argument form, while
        ' importtables4 copies TSC_Journal rows with the five-argument form.
        Requete.AppendLine(" AND ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide, False) || '   ")
        Requete.AppendLine(" GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id ")
        Requete.AppendLine(" ")
        Requete.AppendLine(" ORDER BY Hote_Id, Compte_Id, HoteCompte_Date ")
        Requete.AppendLine(" ")
        Requete.AppendLine(" ) AS HoteCompteEpure ")
        Requete.AppendLine(" ")
        ' Grouping the derived table HoteCompteEpure by host and account adds the snapshot and the
        ' journal sum of each pair into one TSC_HoteCompte row.
        Requete.AppendLine(" GROUP BY HoteCompteEpure.Hote_Id, HoteCompteEpure.Compte_Id ')")
        Requete.AppendLine(" ")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" compte_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" hotecompte_solde int8,")
        Requete.AppendLine(" hotecompte_date date,")
        Requete.AppendLine(" periode_id numeric")
        Requete.AppendLine(" );")

        ' Tariff and surcharge assignments are two-column link tables, each filtered by the host
        ' condition for its own table name.
        Requete.AppendLine(" INSERT INTO TSC_HoteTarif")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSC_HoteTarif.*")
        Requete.AppendLine(" FROM TSC_HoteTarif")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSC_HoteTarif', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" tarif_id numeric,")
        Requete.AppendLine(" hote_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_HoteMajoration")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSC_HoteMajoration.*")
        Requete.AppendLine(" FROM TSC_HoteMajoration")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSC_HoteMajoration', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" majoration_id numeric,")
        Requete.AppendLine(" hote_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_CarteRemplace")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_CarteRemplace.*")
        Requete.AppendLine(" FROM TSF_CarteRemplace")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_CarteRemplace', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" carteremplace_id numeric, ")
        Requete.AppendLine(" hote_id numeric, ")
        Requete.AppendLine(" carteremplace_carte int4, ")
        Requete.AppendLine(" carteremplace_datedistrib timestamp, ")
        Requete.AppendLine(" carteremplace_datedebut date, ")
        Requete.AppendLine(" carteremplace_datefin date, ")
        Requete.AppendLine(" carteremplace_emploi int2, ")
        Requete.AppendLine(" carteremplace_anomalie int4, ")
        Requete.AppendLine(" carteremplace_remarque varchar(50),")
        Requete.AppendLine(" carteremplace_utiliseappli smallint, ")
        Requete.AppendLine(" carteremplace_imprimee boolean ")
        Requete.AppendLine(" );")

        Requete.AppendLine(" RETURN;")
        Requete.AppendLine(" END;$BODY$")
        Requete.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        Requete.AppendLine(" ALTER FUNCTION importtables3(character varying, character varying, character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;")

        ' Sent through BDD.ExecuteCommand, whereas the first functions use ExecuteUpdate; here too
        ' only the Boolean result reaches the caller.
        If Not BDD.ExecuteCommand(Requete.ToString, False) Then Return False

        Requete.Remove(0, Requete.Length)

        Return True
    End Function
    ''' <summary>
    ''' Creates importtables4(connection, day, AppliUsed, CptAffectUsed, AvecAide): aid
    ''' configuration, BFM and FQE headers in full, and host aids, invoices and journal lines
    ''' filtered through get_importwhere. The quoted type name "varchar" is PostgreSQL's internal
    ''' name for character varying, so the signature is five character varying arguments, and the
    ''' ALTER FUNCTION at the end must spell the same list.
    ''' </summary>
    Public Shared Function Maj_Function_ImportTables4() As Boolean
        Dim Requete As New System.Text.StringBuilder

        Requete.AppendLine("CREATE OR REPLACE FUNCTION importtables4( ""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") RETURNS void AS")
        Requete.AppendLine("$BODY$DECLARE")
        Requete.AppendLine("Connect ALIAS FOR $1;")
        Requete.AppendLine("DateJour ALIAS FOR $2;")
        Requete.AppendLine("AppliUsed ALIAS FOR $3;")
        Requete.AppendLine("CptAffectUsed ALIAS FOR $4;")
        Requete.AppendLine("AvecAide ALIAS FOR $5;")
        Requete.AppendLine("BEGIN")
        Requete.AppendLine("-- Récupération des données de la compta + configuration aide")
        ' AID_Source and AID_Aide are copied in full whatever AvecAide holds; that argument only
        ' reaches get_importwhere.
        Requete.AppendLine("INSERT INTO AID_Source")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM AID_Source')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  source_id numeric,")
        Requete.AppendLine("  source_lib varchar(50),")
        Requete.AppendLine("  compte_id numeric")
        Requete.AppendLine(");")

        Requete.AppendLine("INSERT INTO AID_Aide")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM AID_Aide')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  aide_id numeric,")
        Requete.AppendLine("  source_id numeric,")
        Requete.AppendLine("  aide_usage int2,")
        Requete.AppendLine("  aide_mnt_aide int2,")
        Requete.AppendLine("  bareme_id numeric")
        Requete.AppendLine(");")

        Requete.AppendLine("INSERT INTO AID_HoteAide")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT AID_HoteAide.* ")
        Requete.AppendLine("	FROM AID_HoteAide")
        ' Aid assignments that ended before DateJour are skipped; those with no end are kept when
        ' the host condition matches.
        Requete.AppendLine("	WHERE (AID_HoteAide.HoteAide_Date_Fin >= ''' || DateJour || ''' OR AID_HoteAide.HoteAide_Date_Fin IS Null)")
        Requete.AppendLine("   AND ' || get_importwhere(DateJour, 'AID_HoteAide', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  hote_id numeric,")
        Requete.AppendLine("  aide_id numeric,")
        Requete.AppendLine("  hoteaide_montant_max int4,")
        Requete.AppendLine("  hoteaide_date_debut date,")
        Requete.AppendLine("  hoteaide_date_fin date,")
        Requete.AppendLine("  hoteaide_nb_repas_seuil int2")
        Requete.AppendLine(");")


        Requete.AppendLine("INSERT INTO TSC_Bfm")
        Requete.AppendLine("SELECT *")
        ' The remote query lists TSC_Bfm columns explicitly and puts DateJour in place of
        ' bfm_date, so every imported BFM carries the import day instead of its stored date: with
        ' DateJour D the remote text holds 'D'::date AS bfm_date.
        Requete.AppendLine("FROM dblink(Connect, 'SELECT bfm_id, etab_id, bfm_num, bfm_titre, ''' || DateJour || '''::date AS bfm_date, bfm_user FROM TSC_Bfm')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  bfm_id numeric,")
        Requete.AppendLine("  etab_id numeric,")
        Requete.AppendLine("  bfm_num numeric,")
        Requete.AppendLine("  bfm_titre varchar(50),")
        Requete.AppendLine("  bfm_date date,")
        Requete.AppendLine("  bfm_user varchar(20)")
        Requete.AppendLine(");")

        ' TSC_Fqe, unlike TSC_Bfm, keeps its stored date.
        Requete.AppendLine("INSERT INTO TSC_Fqe")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM TSC_Fqe')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  fqe_id numeric,")
        Requete.AppendLine("  etab_id numeric,")
        Requete.AppendLine("  fqe_num numeric,")
        Requete.AppendLine("  fqe_titre varchar(50),")
        Requete.AppendLine("  fqe_date date,")
        Requete.AppendLine("  fqe_user varchar(20)")
        Requete.AppendLine(");")

        Requete.AppendLine("INSERT INTO TSC_Facture")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT TSC_Facture.*")
        Requete.AppendLine("  FROM TSC_Facture ")
        Requete.AppendLine("  WHERE ' || get_importwhere(DateJour, 'TSC_Facture', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  facture_id numeric,")
        Requete.AppendLine("  hote_id numeric,")
        Requete.AppendLine("  facture_num_fact varchar(10),")
        Requete.AppendLine("  facture_mnt_fact int4,")
        Requete.AppendLine("  facture_date_heure timestamp,")
        Requete.AppendLine("  facture_date_limite date,")
        Requete.AppendLine("  facture_mnt_regle int4,")
        Requete.AppendLine("  facture_facture bool,")
        Requete.AppendLine("  facture_creance bool,")
        Requete.AppendLine("  facture_date_debut date,")
        Requete.AppendLine("  facture_date_fin date,")
        Requete.AppendLine("  facture_tva int4,")
        Requete.AppendLine("  facture_titre varchar(50),")
        Requete.AppendLine("  facture_coderolmre varchar(20)")
        Requete.AppendLine(");")

        ' Journal lines come across unchanged, filtered by the five-argument host condition; their
        ' division_divcod column is what Corriger__TSF_HistoDivision groups on, and
        ' journal_num_tarif with journal_lib_tarif what Corriger__TSF_HistoTarif groups on.
        Requete.AppendLine("INSERT INTO TSC_Journal")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT TSC_Journal.*")
        Requete.AppendLine("  FROM TSC_Journal ")
        Requete.AppendLine("  WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("  journal_id numeric,")
        Requete.AppendLine("  hote_id numeric,")
        Requete.AppendLine("  journal_piece numeric,")
        Requete.AppendLine("  journal_num_tarif int4,")
        Requete.AppendLine("  journal_lib_tarif varchar(50),")
        Requete.AppendLine("  journal_usage int2,")
        Requete.AppendLine("  journal_mnt_credit int4,")
        Requete.AppendLine("  journal_taux_tva int4,")
        Requete.AppendLine("  journal_solde_avant int4,")
        Requete.AppendLine("  journal_mode int2,")
        Requete.AppendLine("  journal_anomalie int8,")
        Requete.AppendLine("  journal_acte int4,")
        Requete.AppendLine("  journal_detail varchar(50),")
        Requete.AppendLine("  journal_mnt_debit int4,")
        Requete.AppendLine("  journal_date_heure timestamp,")
        Requete.AppendLine("  journal_date_heure_action timestamp,")
        Requete.AppendLine("  compte_id numeric,")
        Requete.AppendLine("  journal_local bool,")
        Requete.AppendLine("  journal_num_serie numeric,")
        Requete.AppendLine("  aide_id numeric,")
        Requete.AppendLine("  jet_id numeric,")
        Requete.AppendLine("  fqe_id numeric,")
        Requete.AppendLine("  bfm_id numeric,")
        Requete.AppendLine("  regime_id numeric,")
        Requete.AppendLine("  journal_passage_ok bool,")
        Requete.AppendLine("  journal_user varchar(20),")
        Requete.AppendLine("  journal_majoration int2,")
        Requete.AppendLine("  caution_id numeric,")
        Requete.AppendLine("  division_divcod varchar(20),")
        Requete.AppendLine("  bareme_lib varchar(50)")
        Requete.AppendLine(");")

        Requete.AppendLine("RETURN;")
        Requete.AppendLine("END;$BODY$")
        Requete.AppendLine("LANGUAGE 'plpgsql' VOLATILE;")
        Requete.AppendLine("ALTER FUNCTION importtables4(""varchar"",  ""varchar"", ""varchar"",  ""varchar"",  ""varchar"") OWNER TO postgres;")

        If Not BDD.ExecuteCommand(Requete.ToString, False) Then Return False

        Requete.Remove(0, Requete.Length)

        Return True
    End Function
    ''' <summary>
    ''' Creates importtables5: restaurant rights, reservation settings and passages, preparation
    ''' records and per-account balances. Unlike the other import functions it deletes one local
    ''' table itself, TSC_HoteCompteSolde, before refilling it.
    ''' </summary>
    Public Shared Function Maj_Function_ImportTables5() As Boolean
        Dim Requete As New System.Text.StringBuilder

        Requete.AppendLine("CREATE OR REPLACE FUNCTION importtables5(character varying, character varying, character varying, character varying, character varying)")
        Requete.AppendLine(" RETURNS void AS")
        Requete.AppendLine("   $BODY$DECLARE")
        Requete.AppendLine(" Connect ALIAS FOR $1;")
        Requete.AppendLine(" DateJour ALIAS FOR $2;")
        Requete.AppendLine(" AppliUsed ALIAS FOR $3;")
        Requete.AppendLine(" CptAffectUsed ALIAS FOR $4;")
        Requete.AppendLine(" AvecAide ALIAS FOR $5;")
        Requete.AppendLine("   BEGIN")
        Requete.AppendLine(" -- Récupération des données Resto + Reserv")
        Requete.AppendLine(" INSERT INTO TSF_DroitResto")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_DroitResto')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" droitresto_id numeric,")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" droitresto_elecom int2,")
        Requete.AppendLine(" droitresto_en_service bool,")
        Requete.AppendLine(" droitresto_borne int2,")
        Requete.AppendLine(" droitresto_note varchar(50),")
        Requete.AppendLine(" droitresto_lib varchar(50)")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_DroitRestoGrille")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_DroitRestoGrille')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" droitrestogrille_id numeric,")
        Requete.AppendLine(" droitresto_id numeric,")
        Requete.AppendLine(" droitrestogrille_semaine int2,")
        Requete.AppendLine(" droitrestogrille_usage int2,")
        Requete.AppendLine(" droitrestogrille_lun char(168),")
        Requete.AppendLine(" droitrestogrille_mar char(168),")
        Requete.AppendLine(" droitrestogrille_mer char(168),")
        Requete.AppendLine(" droitrestogrille_jeu char(168),")
        Requete.AppendLine(" droitrestogrille_ven char(168),")
        Requete.AppendLine(" droitrestogrille_sam char(168),")
        Requete.AppendLine(" droitrestogrille_dim char(168)")
        Requete.AppendLine(" );")


        ' Host restaurant rights are filtered by the host condition, while the rights, their
        ' weekly grids and the regime links are copied in full.
        Requete.AppendLine(" INSERT INTO TSF_HoteDroitResto")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSF_HoteDroitResto.*")
        Requete.AppendLine(" FROM TSF_HoteDroitResto")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSF_HoteDroitResto', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" droitresto_id numeric,")
        Requete.AppendLine(" hote_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSF_RegimeDroitResto")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_RegimeDroitResto')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" regime_id numeric,")
        Requete.AppendLine(" droitresto_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO TSC_JournalResto")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSC_JournalResto.* ")
        Requete.AppendLine(" FROM TSC_JournalResto")
        ' Restaurant details are joined to TSC_Journal and filtered with the condition built for
        ' 'TSC_Journal' from the same kind of arguments importtables4 uses for the journal lines
        ' themselves.
        Requete.AppendLine(" INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" journalresto_id numeric,")
        Requete.AppendLine(" journal_id numeric,")
        Requete.AppendLine(" journalresto_borne int2,")
        Requete.AppendLine(" journalresto_tag varchar(50),")
        Requete.AppendLine(" journalresto_cft_service int2,")
        Requete.AppendLine(" journalresto_cft_ticket int2,")
        Requete.AppendLine(" journalresto_cft_plateau bool,")

        Requete.AppendLine(" journalresto_lib_tarif varchar(50),")
        Requete.AppendLine(" journalresto_mnt_tarif int4,")
        Requete.AppendLine(" facture_id numeric")

        Requete.AppendLine(" );")

        ' Reservation slots are copied in full; only the reservation passages below are filtered.
        Requete.AppendLine(" INSERT INTO RSV_Reserv")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM RSV_Reserv')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" reserv_id numeric,")
        Requete.AppendLine(" reserv_borne_reserv int2,")
        Requete.AppendLine(" reserv_elecom int2,")
        Requete.AppendLine(" reserv_borne_self int2,")
        Requete.AppendLine(" reserv_debut time,")
        Requete.AppendLine(" reserv_fin time,")
        Requete.AppendLine(" reserv_usage int2,")
        Requete.AppendLine(" reserv_pour int2,")
        Requete.AppendLine(" reserv_lib varchar(50),")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" reserv_jour_reserv int2")
        Requete.AppendLine(" );")

        Requete.AppendLine(" INSERT INTO RSV_Passage")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT RSV_Passage.* ")
        Requete.AppendLine(" FROM RSV_Passage")
        ' Only passages marked OK and reserved for DateJour or later are copied; past or failed
        ' reservations stay on the remote side.
        Requete.AppendLine(" WHERE RSV_Passage.Passage_Ok")
        Requete.AppendLine(" AND RSV_Passage.Passage_Reserv_Pour >= ''' || DateJour || '''")
        Requete.AppendLine(" AND ' || get_importwhere(DateJour, 'RSV_Passage', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" passage_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" passage_usage int2,")
        Requete.AppendLine(" passage_reserv_manuel bool,")
        Requete.AppendLine(" passage_reserv_le timestamp,")
        Requete.AppendLine(" passage_reserv_pour date,")
        Requete.AppendLine(" passage_borne_self int2,")
        Requete.AppendLine(" passage_borne_reserv int2,")
        Requete.AppendLine(" appli_id numeric,")
        Requete.AppendLine(" passage_local bool,")
        Requete.AppendLine(" passage_num_serie numeric,")
        Requete.AppendLine(" passage_ok bool, ")
        Requete.AppendLine(" passage_anomalie int8")
        Requete.AppendLine(" );")

        ' Preparation records are copied in full with no date filter.
        Requete.AppendLine(" INSERT INTO TSF_Preparation")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT * FROM TSF_Preparation')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" preparation_id numeric,")
        Requete.AppendLine(" preparation_date timestamp,")
        Requete.AppendLine(" preparation_reception timestamp")
        Requete.AppendLine(" );")

        Requete.AppendLine(" --Suppression des données du solde")
        ' Emptying the balance table inside the function lets importtables5 run again without
        ' stacking a second set of balances, even when deletetablesdistantes was not called; the
        ' DELETE and the INSERT below belong to the same call, so a failing import also restores
        ' the deleted rows.
        Requete.AppendLine(" DELETE FROM TSC_HoteCompteSolde;")

        Requete.AppendLine(" INSERT INTO TSC_HoteCompteSolde")
        Requete.AppendLine(" SELECT *")
        Requete.AppendLine(" FROM dblink(Connect, 'SELECT TSC_HoteCompteSolde.* ")
        Requete.AppendLine("   FROM TSC_HoteCompteSolde")
        Requete.AppendLine("    WHERE Compte_Id IN (")
        Requete.AppendLine("      SELECT DISTINCT Compte_Id ")
        Requete.AppendLine("         FROM TSC_CptAffect")
        ' CptAffectUsed is spliced without quotes into an IN list, so it is expected as text such
        ' as 1,3, giving CptAffect_Application IN (1,3 ) on the remote side. Balances are kept
        ' only for accounts assigned to one of those applications and for hosts matching the host
        ' condition.
        Requete.AppendLine("      WHERE CptAffect_Application IN ('  || CptAffectUsed || ' ")
        Requete.AppendLine(" )) AND ' || get_importwhere(DateJour, 'TSC_HoteCompteSolde', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine(" AS Table1(")
        Requete.AppendLine(" compte_id numeric,")
        Requete.AppendLine(" hote_id numeric,")
        Requete.AppendLine(" hotecomptesolde_solde bigint,")
        Requete.AppendLine(" periode_id numeric")
        Requete.AppendLine(" );")

        Requete.AppendLine(" RETURN;")
        Requete.AppendLine(" END;$BODY$")
        Requete.AppendLine(" LANGUAGE 'plpgsql' VOLATILE;")
        Requete.AppendLine(" ALTER FUNCTION importtables5(character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;")

        If Not BDD.ExecuteCommand(Requete.ToString, False) Then Return False

        Requete.Remove(0, Requete.Length)

        Return True
    End Function
    ''' <summary>
    ''' Creates importtables6: access readers, reader groups and clusters in full, host reader
    ''' rights and photocopy details filtered per host, and access passages kept only for hosts
    ''' holding a quota whose window covers the passage.
    ''' </summary>
    Public Shared Function Maj_Function_ImportTables6() As Boolean
        Dim Requete As New System.Text.StringBuilder

        Requete.AppendLine("CREATE OR REPLACE FUNCTION importtables6(character varying, character varying, character varying, character varying, character varying)")
        Requete.AppendLine("RETURNS void AS")
        Requete.AppendLine("$BODY$DECLARE")
        Requete.AppendLine("Connect ALIAS FOR $1;")
        Requete.AppendLine("DateJour ALIAS FOR $2;")
        Requete.AppendLine("AppliUsed ALIAS FOR $3;")
        Requete.AppendLine("CptAffectUsed ALIAS FOR $4;")
        Requete.AppendLine("AvecAide ALIAS FOR $5;")
        Requete.AppendLine("BEGIN ")
        Requete.AppendLine("-- Récupération des données Acces + Retard + Photocopie")
        Requete.AppendLine("INSERT INTO ACC_Lecteur")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM ACC_Lecteur')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("lecteur_id numeric,")
        Requete.AppendLine("lecteur_lib varchar(20),")
        Requete.AppendLine("lecteur_note varchar(50),")
        Requete.AppendLine("lecteur_actif bool,")
        Requete.AppendLine("lecteur_libre bool,")
        Requete.AppendLine("lecteur_photo varchar(100),")
        Requete.AppendLine("lecteur_adr_pic int2,")
        Requete.AppendLine("lecteur_type int2,")
        Requete.AppendLine("lecteur_timer_lun varchar(96),")
        Requete.AppendLine("lecteur_timer_mar varchar(96),")
        Requete.AppendLine("lecteur_timer_mer varchar(96),")
        Requete.AppendLine("lecteur_timer_jeu varchar(96),")
        Requete.AppendLine("lecteur_timer_ven varchar(96),")
        Requete.AppendLine("lecteur_timer_sam varchar(96),")
        Requete.AppendLine("lecteur_timer_dim varchar(96),")
        Requete.AppendLine("lecteur_grille_lun varchar(96),")
        Requete.AppendLine("lecteur_grille_mar varchar(96),")
        Requete.AppendLine("lecteur_grille_mer varchar(96),")
        Requete.AppendLine("lecteur_grille_jeu varchar(96),")
        Requete.AppendLine("lecteur_grille_ven varchar(96),")
        Requete.AppendLine("lecteur_grille_sam varchar(96),")
        Requete.AppendLine("lecteur_grille_dim varchar(96),")
        Requete.AppendLine("lecteur_pouss_lun varchar(96),")
        Requete.AppendLine("lecteur_pouss_mar varchar(96),")
        Requete.AppendLine("lecteur_pouss_mer varchar(96),")
        Requete.AppendLine("lecteur_pouss_jeu varchar(96),")
        Requete.AppendLine("lecteur_pouss_ven varchar(96),")
        Requete.AppendLine("lecteur_pouss_sam varchar(96),")
        Requete.AppendLine("lecteur_pouss_dim varchar(96),")
        Requete.AppendLine("lecteur_telecommandable bool,")
        Requete.AppendLine("lecteur_timer_ignorevacances boolean")
        Requete.AppendLine(");")

        Requete.AppendLine("INSERT INTO ACC_GroupeLecteur")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM ACC_GroupeLecteur')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("lecteur_id numeric,")
        Requete.AppendLine("groupe_id numeric,")
        Requete.AppendLine("groupelecteur_modifie bool,")
        Requete.AppendLine("groupelecteur_grille_lun char(96),")
        Requete.AppendLine("groupelecteur_grille_mar char(96),")
        Requete.AppendLine("groupelecteur_grille_mer char(96),")
        Requete.AppendLine("groupelecteur_grille_jeu char(96),")
        Requete.AppendLine("groupelecteur_grille_ven char(96),")
        Requete.AppendLine("groupelecteur_grille_sam char(96),")
        Requete.AppendLine("groupelecteur_grille_dim char(96),")
        Requete.AppendLine("tarif_id numeric,")
        Requete.AppendLine("groupelecteur_debut date,")
        Requete.AppendLine("groupelecteur_fin date")
        Requete.AppendLine(");")

        ' Host reader rights follow the host condition for 'ACC_HoteLecteur'; group reader rights
        ' above are copied in full.
        Requete.AppendLine("INSERT INTO ACC_HoteLecteur")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT ACC_HoteLecteur.* ")
        Requete.AppendLine(" FROM ACC_HoteLecteur")
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'ACC_HoteLecteur', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine("  AS Table1(")
        Requete.AppendLine("lecteur_id numeric,")
        Requete.AppendLine("hote_id numeric,")
        Requete.AppendLine("hotelecteur_modifie bool,")
        Requete.AppendLine("hotelecteur_grille_lun varchar(96),")
        Requete.AppendLine("hotelecteur_grille_mar varchar(96),")
        Requete.AppendLine("hotelecteur_grille_mer varchar(96),")
        Requete.AppendLine("hotelecteur_grille_jeu varchar(96),")
        Requete.AppendLine("hotelecteur_grille_ven varchar(96),")
        Requete.AppendLine("hotelecteur_grille_sam varchar(96),")
        Requete.AppendLine("hotelecteur_grille_dim varchar(96),")
        Requete.AppendLine("tarif_id numeric,")
        Requete.AppendLine("hotelecteur_debut date,")
        Requete.AppendLine("hotelecteur_fin date")
        Requete.AppendLine(");")

        Requete.AppendLine("INSERT INTO ACC_Regroupement")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM ACC_Regroupement')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("regroupement_id numeric,")
        Requete.AppendLine("regroupement_lib varchar(30),")
        Requete.AppendLine("regroupement_presentmax integer,")
        Requete.AppendLine("regroupement_actionpresentmax smallint,")
        Requete.AppendLine("regroupement_nbpresent integer,")
        Requete.AppendLine("regroupement_adr_pic smallint")
        Requete.AppendLine(");")

        Requete.AppendLine("INSERT INTO ACC_RegroupementLecteur")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT * FROM ACC_RegroupementLecteur')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("regroupement_id numeric,")
        Requete.AppendLine("lecteur_id numeric")
        Requete.AppendLine(");")


        Requete.AppendLine("INSERT INTO ACC_Passage")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT ACC_Passage.* ")
        Requete.AppendLine(" FROM ACC_Passage")
        ' A passage is kept when it was not refused, its host has a quota on one of the AppliUsed
        ' applications (spliced as a comma-separated list, like CptAffectUsed in importtables5),
        ' and that quota's window covers the passage; the host condition for 'ACC_Passage' is
        ' ANDed at the end.
        Requete.AppendLine(" WHERE (NOT ACC_Passage.Passage_Refus")
        Requete.AppendLine("        AND ")

        Requete.AppendLine("        Exists ( SELECT 1 ")
        Requete.AppendLine("                 FROM TSF_Quota ")
        Requete.AppendLine("                 WHERE ACC_Passage.Hote_Id = TSF_Quota.Hote_Id ")
        Requete.AppendLine("                   AND TSF_Quota.Appli_Id IN (' || AppliUsed || ') ")
        Requete.AppendLine("                   AND ")
        Requete.AppendLine("                   ( ")
        Requete.AppendLine("                     ( ")
        Requete.AppendLine("                       --Quotas de type Periode ")
        Requete.AppendLine("                       Quota_Frequence IS Null ")
        ' Quotas with no frequency must have started by both DateJour and the passage day and must
        ' not have ended before either of them; a null start or end leaves that side open.
        Requete.AppendLine("                       AND (Quota_Debut IS Null OR (Quota_Debut <= ''' || DateJour || '''::date AND Quota_Debut <= Passage_Date_Heure::date)) ")
        Requete.AppendLine("                       AND (Quota_Fin   IS Null OR (Quota_Fin   >= ''' || DateJour || '''::date AND Quota_Fin   >= Passage_Date_Heure::date)) ")
        Requete.AppendLine("                     ) ")
        Requete.AppendLine("                     OR ")
        Requete.AppendLine("                     ( ")
        Requete.AppendLine("                       --Quotas de type Frequence ")
        Requete.AppendLine("                       Quota_Frequence IS NOT Null ")
        Requete.AppendLine("                       AND ")
        Requete.AppendLine("                       ( ")
        ' The Frequence members are concatenated into the text here in VB, when the function is
        ' created, so the stored function holds their values; a change to Frequence has no effect
        ' until Maj_Function_ImportTables6 runs again. The + joins the two leading literals before
        ' & appends the values.
        Requete.AppendLine("                         " + "   (Quota_Frequence IN (" & Frequence.Matin & "," & Frequence.ApresMidi & "," & Frequence.Journee & ")             AND Passage_Date_Heure::date >= (CURRENT_DATE - 1)) ")
        ' Quotas with a frequency keep passages from a look-back window set by that frequency: 1
        ' day for Matin, ApresMidi and Journee, 8 for the weekday and Semaine values, then 32,
        ' 100, 190 and 370 days. The windows count from CURRENT_DATE on the remote server, not
        ' from DateJour. Example: a Frequence.Mois quota keeps a passage 20 days old and drops one
        ' 40 days old.
        Requete.AppendLine("                         " + "OR (Quota_Frequence IN (" & Frequence.Lundi & "," & Frequence.Mardi & "," & Frequence.Mercredi & "," & Frequence.Jeudi & "," & Frequence.Vendredi & "," & Frequence.Samedi & "," & Frequence.Dimanche & "," & Frequence.Semaine & ") AND Passage_Date_Heure::date >= (CURRENT_DATE - 8)) ")
        Requete.AppendLine("                         " + "OR (Quota_Frequence = " & Frequence.Mois & "                   AND Passage_Date_Heure::date >= (CURRENT_DATE - 32)) ")
        Requete.AppendLine("                         " + "OR (Quota_Frequence = " & Frequence.Trimestre & "                   AND Passage_Date_Heure::date >= (CURRENT_DATE - 100)) ")
        Requete.AppendLine("                         " + "OR (Quota_Frequence = " & Frequence.Semestre & "                   AND Passage_Date_Heure::date >= (CURRENT_DATE - 190)) ")
        Requete.AppendLine("                         " + "OR (Quota_Frequence IN (" & Frequence.AnneeScolaire & "," & Frequence.AnneeCivile & ")             AND Passage_Date_Heure::date >= (CURRENT_DATE - 370)) ")
        ' Frequency values of 17 and above match with no date limit.
        Requete.AppendLine("                         " + "OR (Quota_Frequence >= 17) ")
        Requete.AppendLine("                       ) ")
        Requete.AppendLine("                     ) ")
        Requete.AppendLine("                   ) ")
        Requete.AppendLine("               ) ")
        Requete.AppendLine("       )")
        ' The host condition is wrapped in parentheses so any OR it contains stays grouped apart
        ' from the passage tests before it.
        Requete.AppendLine("       AND ( ' || get_importwhere(DateJour, 'ACC_Passage', AppliUsed, CptAffectUsed, AvecAide) || ' ) ')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("passage_id numeric,")
        Requete.AppendLine("hote_id numeric,")
        Requete.AppendLine("lecteur_id numeric,")
        Requete.AppendLine("passage_remote bool,")
        Requete.AppendLine("passage_refus bool,")
        Requete.AppendLine("passage_date_heure timestamp,")
        Requete.AppendLine("passage_local bool,")
        Requete.AppendLine("passage_num_serie numeric")
        Requete.AppendLine(");")

        Requete.AppendLine("INSERT INTO TSC_JournalPhotocopie")
        Requete.AppendLine("SELECT *")
        Requete.AppendLine("FROM dblink(Connect, 'SELECT TSC_JournalPhotocopie.* ")
        Requete.AppendLine(" FROM TSC_JournalPhotocopie")
        Requete.AppendLine("  INNER JOIN TSC_Journal ON TSC_JournalPhotocopie.Journal_Id = TSC_Journal.Journal_Id")
        ' Photocopy details use the same join-to-journal filter as TSC_JournalResto in
        ' importtables5, with the condition built for 'TSC_Journal'.
        Requete.AppendLine(" WHERE ' || get_importwhere(DateJour, 'TSC_Journal', AppliUsed, CptAffectUsed, AvecAide) || ' ')")
        Requete.AppendLine("AS Table1(")
        Requete.AppendLine("journalphotocopie_id numeric,")
        Requete.AppendLine("journal_id numeric,")
        Requete.AppendLine("journalphotocopie_qte int4,")
        Requete.AppendLine("journalphotocopie_borne int2")
        Requete.AppendLine(");")

        Requete.AppendLine("RETURN;")
        Requete.AppendLine("END;$BODY$")
        Requete.AppendLine("  LANGUAGE 'plpgsql' VOLATILE;")
        Requete.AppendLine("ALTER FUNCTION importtables6(character varying, character varying, character varying, character varying, character varying) OWNER TO postgres;")

        If Not BDD.ExecuteCommand(Requete.ToString, False) Then Return False

        Requete.Remove(0, Requete.Length)

        Return True
    End Function

#End Region

#Region "Fonctions de corrections d'anomalies"

    ''' <summary>
    ''' Rebuilds TSC_HoteCompteSolde from TSC_Journal: every row is deleted, then one row per host
    ''' and account is inserted holding total credits minus total debits, limited to accounts whose
    ''' Compte_Cpt_Affect starts with 4. The two statements are sent separately, so a False from the
    ''' insert is returned after the delete has already run. Example: credits 1000 and debits 250 on
    ''' such an account give a stored balance of 750.
    ''' </summary>
    Public Shared Function Corriger__TSC_HoteCompteSolde() As Boolean
        Dim Requete As String

        Requete = " DELETE "
        Requete &= " FROM TSC_HoteCompteSolde "

        If Not BDD.ExecuteDelete(Requete, False) Then Return False

        ' The insert names no target columns, so the three selected values fill the first three
        ' columns of tsc_hotecomptesolde by position, and any later column, such as the periode_id
        ' column that importtables5 fills, takes its default.
        Requete = " INSERT INTO tsc_hotecomptesolde" & vbCrLf
        Requete &= " SELECT tsc_journal.compte_id, tsc_journal.hote_id , " & vbCrLf
        Requete &= "   (sum(coalesce(journal_mnt_credit,0)) - sum(coalesce(journal_mnt_debit,0))) as hotecomptesolde_solde" & vbCrLf
        Requete &= " FROM tsc_journal" & vbCrLf
        Requete &= "   INNER JOIN tsc_compte ON tsc_journal.compte_id = tsc_compte.compte_id" & vbCrLf
        ' The inner joins on tsc_compte and tsf_hote drop journal lines whose account or host row
        ' no longer exists, so their amounts are not counted.
        Requete &= "   INNER JOIN tsf_hote ON tsc_journal.hote_id = tsf_hote.hote_id" & vbCrLf
        Requete &= " WHERE Compte_Cpt_Affect LIKE '4%' " & vbCrLf
        Requete &= "   GROUP BY tsc_journal.compte_id, tsc_journal.hote_id " & vbCrLf
        ' COALESCE gives each missing amount 0 before summing, so a host with only debits gets a
        ' negative balance rather than a null one.
        Requete &= " HAVING ( sum(coalesce(journal_mnt_credit,0)) - sum(coalesce(journal_mnt_debit,0))) is not null" & vbCrLf
        Requete &= "   ORDER BY tsc_journal.hote_id;" & vbCrLf

        If Not BDD.ExecuteInsert(Requete, False) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Realigns TSF_HistoDivision with the journal: for each division code and establishment found
    ''' on journal lines, the first and last action timestamps become the history row's period. The
    ''' journal summary and the current history are loaded into one DataSet and matched in memory
    ''' with DataTable.Select; history rows with no journal counterpart are deleted, missing ones
    ''' inserted, the rest updated. Statements are sent one by one, so a False leaves the changes
    ''' made before it in place.
    ''' </summary>
    Public Shared Function Corriger__TSF_HistoDivision() As Boolean
        Dim DS As New DataSet
        Dim DrsSelonJournal As DataRow() = Nothing
        Dim DrsSelonHistoDivision As DataRow() = Nothing

        Dim Reqselect As String = "  SELECT Division_Divcod, Etab_Id, MIN(Journal_Date_Heure_Action) AS debut, MAX(Journal_Date_Heure_Action) AS fin "
        Reqselect &= " FROM TSC_Journal "
        ' Etab_Id comes from the host's current TSF_Hote row through USING (Hote_Id), so lines of
        ' a host that changed establishment count for the new one, and lines of hosts no longer in
        ' TSF_Hote are ignored.
        Reqselect &= "   INNER JOIN TSF_Hote USING (Hote_Id) "
        Reqselect &= " WHERE Division_Divcod IS NOT NULL "
        Reqselect &= " GROUP BY Division_Divcod, Etab_Id "
        ' MIN and MAX of Journal_Date_Heure_Action per code and establishment give the first and
        ' last action recorded for that pair.
        If Not BDD.ExecuteSelect(Reqselect, "SelonJournal", DS, False) Then Return False

        Reqselect = "  SELECT HistoDivision_Id, HistoDivision_Divcod, Etab_Id, HistoDivision_Debut, HistoDivision_Fin "
        Reqselect &= " FROM TSF_HistoDivision "
        If Not BDD.ExecuteSelect(Reqselect, "SelonHistoDivision", DS, False) Then Return False

        ' History rows deleted in this loop stay in the in-memory table, but the next loop only
        ' looks up pairs present in the journal summary and so never matches them; running the
        ' loops in this order needs no refresh of the DataSet.
        For Each RowSelonHistoDivision As DataRow In DS.Tables("SelonHistoDivision").Rows
            ' ToTxtBDD renders the code as a literal for the DataTable filter expression, while
            ' the numeric Etab_Id is appended as it is.
            DrsSelonJournal = DS.Tables("SelonJournal").Select("Division_Divcod = " & VELRELIA.Conversion.Convert.ToTxtBDD(RowSelonHistoDivision("HistoDivision_Divcod")) & _
                                                               " AND Etab_Id = " & RowSelonHistoDivision("Etab_Id"))
            If DrsSelonJournal Is Nothing OrElse DrsSelonJournal.Length < 1 Then
                Reqselect = "  DELETE FROM TSF_HistoDivision "
                Reqselect &= " WHERE HistoDivision_Id = " & RowSelonHistoDivision("HistoDivision_Id")
                If Not BDD.ExecuteDelete(Reqselect, False) Then Return False
            End If
        Next RowSelonHistoDivision

        For Each RowSelonJournal As DataRow In DS.Tables("SelonJournal").Rows
            DrsSelonHistoDivision = DS.Tables("SelonHistoDivision").Select("HistoDivision_Divcod = " & VELRELIA.Conversion.Convert.ToTxtBDD(RowSelonJournal("Division_Divcod")) & _
                                                               " AND Etab_Id = " & RowSelonJournal("Etab_Id"))
            ' A pair absent from the history gets a new row whose id comes from
            ' NextId('TSF_HistoDivision').
            If DrsSelonHistoDivision Is Nothing OrElse DrsSelonHistoDivision.Length < 1 Then
                Reqselect = "  INSERT INTO TSF_HistoDivision "
                Reqselect &= " (HistoDivision_Id, HistoDivision_Divcod, Etab_Id, HistoDivision_Debut, HistoDivision_Fin)"
                Reqselect &= " VALUES ("
                Reqselect &= "NextId('TSF_HistoDivision'), "
                Reqselect &= VELRELIA.Conversion.Convert.ToTxtBDD(RowSelonJournal("Division_Divcod")) & ", "
                Reqselect &= RowSelonJournal("Etab_Id") & ", "
                Reqselect &= VELRELIA.Conversion.Convert.ToDateBDD(RowSelonJournal("debut")) & ", "
                Reqselect &= VELRELIA.Conversion.Convert.ToDateBDD(RowSelonJournal("fin")) & ") "
                If Not BDD.ExecuteInsert(Reqselect, False) Then Return False
            Else
                ' When several history rows share the pair, only the first returned by Select is
                ' updated; the others keep their dates.
                Reqselect = "  UPDATE TSF_HistoDivision SET "
                Reqselect &= "   HistoDivision_Debut = " & VELRELIA.Conversion.Convert.ToDateBDD(RowSelonJournal("debut")) & ", "
                Reqselect &= "   HistoDivision_Fin = " & VELRELIA.Conversion.Convert.ToDateBDD(RowSelonJournal("fin"))
                Reqselect &= " WHERE HistoDivision_Id = " & DrsSelonHistoDivision(0)("HistoDivision_Id")
                If Not BDD.ExecuteUpdate(Reqselect, False) Then Return False
            End If
        Next RowSelonJournal

        Return True
    End Function

    ''' <summary>
    ''' Same realignment as Corriger__TSF_HistoDivision, keyed on the tariff number and label
    ''' carried by journal lines; lines missing either value are left out of the summary, and
    ''' establishments play no part.
    ''' </summary>
    Public Shared Function Corriger__TSF_HistoTarif() As Boolean
        Dim DS As New DataSet
        Dim DrsSelonJournal As DataRow() = Nothing
        Dim DrsSelonHistoTarif As DataRow() = Nothing

        Dim Reqselect As String = "  SELECT Journal_Num_Tarif, Journal_Lib_Tarif, MIN(Journal_Date_Heure_Action) AS debut, MAX(Journal_Date_Heure_Action) AS fin "
        Reqselect &= " FROM TSC_Journal "
        Reqselect &= " WHERE Journal_Num_Tarif IS NOT NULL AND Journal_Lib_Tarif IS NOT NULL "
        Reqselect &= " GROUP BY Journal_Num_Tarif, Journal_Lib_Tarif "
        If Not BDD.ExecuteSelect(Reqselect, "SelonJournal", DS, False) Then Return False

        Reqselect = "  SELECT HistoTarif_Id, HistoTarif_Num_Tarif, HistoTarif_Lib, HistoTarif_Debut, HistoTarif_Fin "
        Reqselect &= " FROM TSF_HistoTarif "
        If Not BDD.ExecuteSelect(Reqselect, "SelonHistoTarif", DS, False) Then Return False

        For Each RowSelonHistoTarif As DataRow In DS.Tables("SelonHistoTarif").Rows
            ' Journal_Num_Tarif is numeric and goes into the filter as it is, while the label goes
            ' through ToTxtBDD; a history row whose number matches but whose label differs is
            ' treated as unmatched and deleted.
            DrsSelonJournal = DS.Tables("SelonJournal").Select("Journal_Num_Tarif = " & RowSelonHistoTarif("HistoTarif_Num_Tarif") & _
                                                               " AND Journal_Lib_Tarif = " & VELRELIA.Conversion.Convert.ToTxtBDD(RowSelonHistoTarif("HistoTarif_Lib")))
            If DrsSelonJournal Is Nothing OrElse DrsSelonJournal.Length < 1 Then
                Reqselect = "  DELETE FROM TSF_HistoTarif "
                Reqselect &= " WHERE HistoTarif_Id = " & RowSelonHistoTarif("HistoTarif_Id")
                If Not BDD.ExecuteDelete(Reqselect, False) Then Return False
            End If
        Next RowSelonHistoTarif

        ' Each number and label pair from the journal is inserted when absent, otherwise its
        ' HistoTarif_Debut and HistoTarif_Fin are reset to the journal's first and last action
        ' timestamps.
        For Each RowSelonJournal As DataRow In DS.Tables("SelonJournal").Rows
            DrsSelonHistoTarif = DS.Tables("SelonHistoTarif").Select("HistoTarif_Num_Tarif = " & RowSelonJournal("Journal_Num_Tarif") & _
                                                               " AND HistoTarif_Lib = " & VELRELIA.Conversion.Convert.ToTxtBDD(RowSelonJournal("Journal_Lib_Tarif")))
            If DrsSelonHistoTarif Is Nothing OrElse DrsSelonHistoTarif.Length < 1 Then
                Reqselect = "  INSERT INTO TSF_HistoTarif "
                Reqselect &= " (HistoTarif_Id, HistoTarif_Num_Tarif, HistoTarif_Lib, HistoTarif_Debut, HistoTarif_Fin)"
                Reqselect &= " VALUES ("
                Reqselect &= "NextId('TSF_HistoTarif'), "
                Reqselect &= RowSelonJournal("Journal_Num_Tarif") & ", "
                Reqselect &= VELRELIA.Conversion.Convert.ToTxtBDD(RowSelonJournal("Journal_Lib_Tarif")) & ", "
                Reqselect &= VELRELIA.Conversion.Convert.ToDateBDD(RowSelonJournal("debut")) & ", "
                Reqselect &= VELRELIA.Conversion.Convert.ToDateBDD(RowSelonJournal("fin")) & ") "
                If Not BDD.ExecuteInsert(Reqselect, False) Then Return False
            Else
                Reqselect = "  UPDATE TSF_HistoTarif SET "
                Reqselect &= "   HistoTarif_Debut = " & VELRELIA.Conversion.Convert.ToDateBDD(RowSelonJournal("debut")) & ", "
                Reqselect &= "   HistoTarif_Fin = " & VELRELIA.Conversion.Convert.ToDateBDD(RowSelonJournal("fin"))
                Reqselect &= " WHERE HistoTarif_Id = " & DrsSelonHistoTarif(0)("HistoTarif_Id")
                If Not BDD.ExecuteUpdate(Reqselect, False) Then Return False
            End If
        Next RowSelonJournal

        Return True
    End Function

    ''' <summary>
    ''' Pushes each id counter in ZZZ_ServeurId past the largest id already present in its table.
    ''' For every counter row the table's maximum id is read; when it is greater than or equal to
    ''' the stored next id, the counter becomes maximum + 1 and the change is listed. Counters are
    ''' only raised, never lowered. The report appears in a message box, so the routine needs an
    ''' interactive session, and it returns True even when some tables could not be read.
    ''' </summary>
    Public Shared Function Corriger__ZZZ_ServeurId() As Boolean
        Dim DS As New DataSet
        Dim DsMaxExistant As DataSet
        Dim Texte As String = ""

        Dim Req As String = "  SELECT ServeurId_Nom_Table, ServeurId_Prochain_Id "
        Req &= " FROM ZZZ_ServeurId "
        ' Read once; the loop then issues one SELECT per counter row and one UPDATE per counter
        ' that needs raising.
        If Not BDD.ExecuteSelect(Req, "ServeurId", DS, False) Then Return False

        For Each Table As DataRow In DS.Tables("ServeurId").Rows()
            DsMaxExistant = New DataSet
            ' The id column is derived by dropping the first four characters of the table name and
            ' adding _Id: TSF_Hote gives MAX(Hote_Id), INT_CompteSynchro gives
            ' MAX(CompteSynchro_Id). A name shorter than four characters makes Substring throw.
            ' COALESCE turns an empty table's maximum into 0.
            Req = "  SELECT COALESCE(MAX(" & Table("ServeurId_Nom_Table").ToString.Substring(4) & "_Id),0) AS IdMax "
            Req &= " FROM " & Table("ServeurId_Nom_Table")
            ' AndAlso stops at the first false test, so a table whose select fails or returns no
            ' row is skipped without stopping the loop. The comparison between two Object values
            ' is late-bound, which Option Strict Off allows. Example: stored next id 120 with a
            ' maximum of 150 becomes 151; a maximum of 90 leaves 120 untouched.
            If BDD.ExecuteSelect(Req, "IdMaxActuel", DsMaxExistant, False) AndAlso DsMaxExistant.Tables("IdMaxActuel").Rows.Count > 0 AndAlso DsMaxExistant.Tables("IdMaxActuel").Rows(0).Item("IdMax") >= Table("ServeurId_Prochain_Id") Then
                Req = "  UPDATE ZZZ_ServeurId "
                Req &= " SET ServeurId_Prochain_Id = " & DsMaxExistant.Tables("IdMaxActuel").Rows(0).Item("IdMax") + 1
                Req &= " WHERE ServeurId_Nom_Table = " & VELRELIA.Conversion.Convert.ToTxtBDD(Table("ServeurId_Nom_Table"))
                If Not BDD.ExecuteUpdate(Req, False) Then Return False
                ' Each raised counter adds a line of the form " - TSF_Hote (120 -> 151)" to the
                ' report.
                Texte &= " - " & Table("ServeurId_Nom_Table") & " (" & Table("ServeurId_Prochain_Id") & " -> " & DsMaxExistant.Tables("IdMaxActuel").Rows(0).Item("IdMax") + 1 & ")" & vbCrLf
            End If
        Next Table

        ' An empty report means no counter needed raising, shown as an information message instead
        ' of a warning.
        If Texte.Length > 0 Then
            MessageBox.Show("Liste des tables corrigées :" & vbCrLf & Texte, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show("Aucune anomalie d'ID détectée.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Adds default INT_CompteSynchro rows: for each establishment in INT_EtabEspaceNum with a
    ''' filled login and password and payment allowed, two rows are inserted, one for Appli.Hote
    ''' labelled Self and one for Appli.HoteForfait labelled Forfait, both with a null Compte_Id.
    ''' Nothing checks for existing rows, so a second run adds another pair per establishment;
    ''' deletetablesdistantes leaves the table empty and this routine refills it.
    ''' </summary>
    Public Shared Function ConfigDefaut__INT_CompteSynchro() As Boolean
        Dim Texte As New System.Text.StringBuilder
        Dim DS As New DataSet

        'Récupération des etab alimentés en argentique, ajout de 2 compte ESN par défaut
        Texte.AppendLine("SELECT Etab_Id")
        Texte.Append(" FROM INT_EtabEspaceNum")
        ' Rows whose login or password is null are excluded as well, since comparing null is not
        ' true; a null payment flag used as the boolean test likewise excludes the row.
        Texte.Append(" WHERE EtabEspaceNum_Login <> '' AND EtabEspaceNum_Pwd <> ''")
        Texte.Append(" AND EtabEspaceNum_AutorisePaiement;")
        If Not BDD.ExecuteSelect(Texte.ToString, "Etab", DS, False) Then Return False
        ' Clearing the builder after the select keeps that query out of the first insert batch.
        Texte.Remove(0, Texte.Length)

        ' DS.Tables(0) is the single table loaded above; when no establishment qualifies, the loop
        ' does nothing and True is returned.
        For Each Row As DataRow In DS.Tables(0).Rows
            Texte.AppendLine("INSERT INTO INT_CompteSynchro ")
            Texte.Append("(CompteSynchro_Id, Compte_Id, Appli_Id, Etab_Id, CompteSynchro_Lib")
            Texte.Append(") VALUES (")
            Texte.Append("NextId('INT_CompteSynchro'),")
            Texte.Append("null,")
            ' Appli.Hote and Appli.HoteForfait are concatenated straight into the text, so the
            ' Appli_Id stored is whatever value each member converts to.
            Texte.Append(Appli.Hote & ",")
            Texte.Append(Row.Item("Etab_Id") & ",")
            Texte.Append("'" & "Self" & "'")
            Texte.Append(");")

            Texte.AppendLine("INSERT INTO INT_CompteSynchro ")
            Texte.Append("(CompteSynchro_Id, Compte_Id, Appli_Id, Etab_Id, CompteSynchro_Lib")
            Texte.Append(") VALUES (")
            Texte.Append("NextId('INT_CompteSynchro'),")
            Texte.Append("null,")
            Texte.Append(Appli.HoteForfait & ",")
            Texte.Append(Row.Item("Etab_Id") & ",")
            Texte.Append("'" & "Forfait" & "'")
            Texte.Append(");")

            ' Both inserts for one establishment go out in one call; a False stops the loop and
            ' leaves the rows of earlier establishments in place.
            If Not BDD.ExecuteInsert(Texte.ToString, False) Then Return False
            ' The builder is reused on each pass, so emptying it here is required; without it the
            ' next call would resend the previous establishment's inserts as well.
            Texte.Remove(0, Texte.Length)
        Next Row

        Return True
    End Function
#End Region

End Class
