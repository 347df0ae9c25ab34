Imports System.Windows.Forms

Imports VELRELIA.DATACLASS

Imports VELRELIA.PROTOCOLE


Partial Public Class Resto
	
#Region " Méthodes "

	''' <summary>Chaine SQL pour déterminer si un résident a le droit de manger à un jour donné</summary>
	''' <param name="_Jour">Date de passage</param>
	''' <param name="_Usage">Usage du poste</param>
	Public Shared Function IsRepasPrevuSQL(ByVal _Jour As Date, ByVal _Usage As Usage, Optional ByVal _ConsidererOppositionsEleves As Boolean = False, Optional ByVal _ConsidererOppositionsCommensaux As Boolean = False, Optional ByVal _ConsidererOppositionsStagiaires As Boolean = False, Optional ByVal _Appli_Id As Appli = Appli.Self, Optional ByVal _ExclureForfaitModuleJoursHorsForfait As Boolean = False, Optional ByVal _ComptabiliserDroitsCafet As Boolean = True) As String

		Dim sql As String = ""
		Dim sqlJour As String = ""


		Dim bConsidererLesOppositions As Boolean

		'on détermine si l'une des oppositions (élèves, commensaux, stagiaires ou autres) doit être considérée lors du pointage
		bConsidererLesOppositions = _ConsidererOppositionsCommensaux Or _ConsidererOppositionsEleves Or _ConsidererOppositionsStagiaires


		' All seven DayOfWeek values are covered, so sqlJour is never left empty.
		Select Case _Jour.DayOfWeek
			Case DayOfWeek.Sunday : sqlJour = "DroitRestoGrille_Dim"
			Case DayOfWeek.Monday : sqlJour = "DroitRestoGrille_Lun"
			Case DayOfWeek.Tuesday : sqlJour = "DroitRestoGrille_Mar"
			Case DayOfWeek.Wednesday : sqlJour = "DroitRestoGrille_Mer"
			Case DayOfWeek.Thursday : sqlJour = "DroitRestoGrille_Jeu"
			Case DayOfWeek.Friday : sqlJour = "DroitRestoGrille_Ven"
			Case DayOfWeek.Saturday : sqlJour = "DroitRestoGrille_Sam"
		End Select


		Dim sql_borne As String
		Dim sql_opposition As String

		' sql_borne and sql_opposition must be chosen together. The opposition form of sql_borne
		' reads TSF_Opposition columns, which exist in the query only when sql_opposition adds the
		' join.
		If Not bConsidererLesOppositions Then

			sql_borne = "Bit_or(TSF_DroitResto.DroitResto_Borne) AS DroitResto_Borne "
			sql_opposition = ""

		Else

			'si l'opposition (élèves, commensaux ou stagiaires) est considérée, alors on doit faire intervenir la table TSF_Opposition de la manière suivante :
			'on considère le pointage de l'hôte (sans considérer le ticket repas associé au régime de restauration)
			'(qui est bloqué au niveau du self car il n'est pas dans le droit d'accès selon la programmation de la table TSF_HoteDroitResto)
			'on lui supprime la borne correspondant à un GID filiation opposé, sans limite de date, dans la table TSF_Opposition
			'exemple si :
			'	le DroitResto_Borne de l'hôte XYZ (dans la table TSF_DroitResto) = 3
			'	la TSF_Opposition de cet hôte avec le GID filiation de l'hôte XYZ (GID_Filiation de la table TSF_Hote) créé depuis le 01/01/2012 sans date de résiliation
			'	le poste est réglé avec une borne 3 comme celle programmée pour cet hôte
			'--->on n'autorise pas cet hôte car le DroitResto_Borne de l'hôte (dans la table TSF_DroitResto) va être nul après avoir retiré la borne 3 via le GID filiation de l'hôte XYZ


			'----------------------
			'Chaine des DroitResto
			'----------------------
			sql_borne = "Bit_or(TSF_DroitResto.DroitResto_Borne) & ~("

			' The CASE value is the mask of bornes to remove. Example: rights with bornes 1 and 2
			' combine by Bit_or into 3. An opposition on 2 leaves 3 & ~2 = 1, so only borne 1
			' stays allowed. An opposition on 3 leaves 0.
			sql_borne &= " CASE "
			' With no matching opposition, the LEFT JOIN yields only nulls and Bit_or returns
			' NULL. Mapping it to 0 keeps the full rights value; otherwise "& ~NULL" would turn
			' the whole borne value into NULL.
			sql_borne &= " WHEN Bit_or(TSF_Opposition.Opposition_Borne) IS NULL THEN 0 "

			If _ConsidererOppositionsEleves Then
				sql_borne &= " WHEN TSF_Hote.Hote_EleCom = " & CInt(enumEleCom.Eleves) & " THEN Bit_or(TSF_Opposition.Opposition_Borne) "
			End If

			If _ConsidererOppositionsCommensaux Then
				sql_borne &= " WHEN TSF_Hote.Hote_EleCom = " & CInt(enumEleCom.Commensaux) & " THEN Bit_or(TSF_Opposition.Opposition_Borne) "
			End If

			If _ConsidererOppositionsStagiaires Then
				sql_borne &= " WHEN TSF_Hote.Hote_EleCom = " & CInt(enumEleCom.Stagiaires) & " THEN Bit_or(TSF_Opposition.Opposition_Borne) "
			End If

			' A host whose Hote_EleCom matches none of the enabled categories keeps all its
			' bornes, since ELSE removes nothing.
			sql_borne &= " ELSE 0 "
			sql_borne &= " END ) AS DroitResto_Borne "


			'--------------------------------
			'condition de jointure pour le DroitResto
			'----------------------------------
			sql_opposition = " LEFT JOIN TSF_Opposition ON "
			' Each right row is repeated once per matching opposition row. Both Bit_or aggregates
			' give the same result with repeated rows, so the repeats do not change the borne
			' value.
			sql_opposition &= "(    TSF_Opposition.Hote_Id = TSF_Hote.Hote_Id  "
			'avec l'Appli_Id transmis
			sql_opposition &= " AND TSF_Opposition.Appli_Id = " & CInt(_Appli_Id) & " "
			'avec l'usage de l'application avec l'opposition, avec l'usage résidant ou tous usages
			sql_opposition &= " AND (    TSF_Opposition.Opposition_Usage = " & CInt(_Usage) & " "
			' An opposition set for all usages applies whatever the terminal usage is.
			sql_opposition &= "       OR TSF_Opposition.Opposition_Usage = " & CInt(Usage.Tous)
			sql_opposition &= "     ) "
			'avec la date de début de l'opposition inférieure ou égale à la date du jour
			sql_opposition &= " AND TSF_Opposition.Opposition_Debut <= " & Conversion.Convert.ToDateBDD(CStr(_Jour)) & " "
			sql_opposition &= " AND ( "
			'avec/sans date de fin
			sql_opposition &= "     TSF_Opposition.Opposition_Fin >= " & Conversion.Convert.ToDateBDD(CStr(_Jour)) & " "
			' An opposition without an end date applies from its start onward.
			sql_opposition &= "  OR TSF_Opposition.Opposition_Fin IS Null ) "
			sql_opposition &= ")"


		End If


		'---------------------------
		'Requête SQL pour les DroitRestoBuf
		'---------------------------
		'si le DroitRestoBuf concerne un hôte, le tri par droit de manger à un jour donné se fait sur le profil de l'hôte
		sql &= "SELECT TSF_HoteDroitResto.Hote_Id AS Hote_Id, "
		' Both branches return Hote_Id then DroitResto_Borne. UNION needs the same columns in the
		' same order and type on each side.
		sql &= sql_borne		'chaine des DroitResto
		sql &= "FROM TSF_DroitResto "
		sql &= "INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
		sql &= "INNER JOIN TSF_HoteDroitResto ON TSF_DroitResto.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id "
		sql &= "INNER JOIN TSF_Hote ON TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id "
		' These are inner joins. A host whose Etab_Id has no TSF_EtabConfig row never appears in
		' the result, and neither does a right without a grid row.
		sql &= "INNER JOIN TSF_EtabConfig ON TSF_Hote.Etab_Id = TSF_EtabConfig.Etab_Id "
		sql &= sql_opposition		'condition de jointure pour le DroitResto
		sql &= "WHERE TSF_DroitResto.DroitResto_En_Service "
		'comptabilisation ou non comptabilisation des droits Sélection Cafet'
		If Not _ComptabiliserDroitsCafet Then
			' This filter must stay identical in both branches of the UNION, or a host reached
			' through its regime would count rights excluded for individual hosts.
			sql &= "AND TSF_DroitResto.Appli_Id <> " & CInt(Appli.SelectionCafet) & " "
		End If
		sql &= "AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & CInt(_Usage) & " "

		' Only grid rows whose week equals the value GetSemaine gives for _Jour apply. A right
		' with no grid row for that week grants nothing that day.
		sql &= "AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & CInt(GetSemaine(_Jour)) & " "

		' The day column is text, and the day counts as allowed when it holds at least one '1'.
		' StrPos returns 0 when there is none.
		sql &= "AND StrPos(TSF_DroitRestoGrille." & sqlJour & ", '1' ) > 0 "

		' Hote_EleCom is in the GROUP BY because the CASE reads it outside any aggregate, which
		' PostgreSQL rejects otherwise. Keep it in both GROUP BY clauses, even when oppositions
		' are off.
		sql &= "GROUP BY TSF_HoteDroitResto.Hote_Id, TSF_Hote.Hote_EleCom "

		' UNION drops rows that are identical across both branches. A host reached by both
		' branches with different borne values still yields two rows.
		sql &= "UNION "

		'---------------------------
		'Requête SQL pour les DroitRestoBuf concernant Le régime sans DroitRestoBuf associé à un hôte de ce régime
		'---------------------------
		'si le DroitRestoBuf concerne un régime, le tri par droit de manger à un jour donné se fait sur le profil de l'hôte,
		'par les profils hôtes appartenant à un régime qui n'a pas de DroitRestoBuf individuel pour les hôtes
		'sur le même droit d'accès resto, c'est à dire sur la même appli et souhait individuel (le souhait du régime est alors non pris en compte pour le résident)
		sql &= "SELECT TSF_Hote.Hote_Id AS Hote_Id, "
		sql &= sql_borne		'chaine des DroitResto
		sql &= "FROM TSF_DroitResto "
		sql &= "INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
		sql &= "INNER JOIN TSF_RegimeDroitResto ON TSF_DroitResto.DroitResto_Id = TSF_RegimeDroitResto.DroitResto_Id "
		' Every host of the regime inherits the regime's right through Regime_Id.
		sql &= "INNER JOIN TSF_Hote ON TSF_RegimeDroitResto.Regime_Id = TSF_Hote.Regime_Id "
		sql &= "INNER JOIN TSF_EtabConfig ON TSF_Hote.Etab_Id = TSF_EtabConfig.Etab_Id "
		sql &= sql_opposition		'condition de jointure pour le DroitResto
		sql &= "WHERE TSF_DroitResto.DroitResto_En_Service "
		'comptabilisation ou non comptabilisation des droits Sélection Cafet'
		If Not _ComptabiliserDroitsCafet Then
			sql &= "AND TSF_DroitResto.Appli_Id <> " & CInt(Appli.SelectionCafet) & " "
		End If
		sql &= "AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & CInt(_Usage) & " "

		sql &= "AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & CInt(GetSemaine(_Jour)) & " "

		sql &= "AND StrPos(TSF_DroitRestoGrille." & sqlJour & ", '1' ) > 0 "

		'le DroitRestoBuf n'est pas déjà attribué à l'hote ou le droit est stocké au régime
		sql &= "AND NOT EXISTS"
		' A regime right counts for a host only when the host has no individual right for the same
		' Appli_Id. The subquery tests neither DroitResto_En_Service nor the day grid, so any
		' individual right for that application replaces the regime right, even on a day it grants
		' nothing.
		sql &= " (SELECT 1 FROM TSF_HoteDroitResto INNER JOIN TSF_DroitResto DR2 ON TSF_HoteDroitResto.DroitResto_Id = DR2.DroitResto_Id WHERE TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id AND DR2.Appli_Id = TSF_DroitResto.Appli_Id)"

		sql &= "GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleCom "

		Return sql

	End Function


	''' <summary>Est-ce qu'un resident ou un commensal, ayant badgé, n'a aucun tarif défini à la borne?</summary>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Jour">Date de passage</param>
	''' <param name="_Bornes">Bornes à partir desquelles le tarif est recherché</param>
	Public Shared Function IsTarifDefini( _
		ByVal _Hote_Id As Integer, _
		ByVal _Jour As Date, _
		ByVal _Appli_Id As Appli, _
		ByVal _Usage As Usage, _
		ByVal _Bornes As Integer) As Boolean

		' Any exception, such as a failure to load the host or read a tariff, is swallowed and
		' ends in False, the same answer as no tariff.
		Try

			Dim Hote As Hote
			Dim Compteur As Integer
			Dim Val As Integer
			Dim N_Tarif_Id As Integer

			Dim Lib_Tarif As String
			Dim Num_Tarif As String


			'------------------------------------------------------------------
			'si on recherche un tarif pour les deux usages => ok
			'------------------------------------------------------------------
			If _Usage = Usage.Tous Then Return True


			' The host is loaded only to test the forfait day. A host on a forfait day passes
			' without any tariff lookup.
			Hote = New Hote(_Hote_Id)

			'si jour forfait => ok
			If IsJourForfait(Hote.Hote_Mode, Hote.HoteProfil_Forfait_Module, _Jour) Then Return True


			'------------------------------------------------------------------
			'si un tarif est trouvé pour une borne choisie => ok
			'------------------------------------------------------------------
			For Compteur = 1 To ListAppli(_Appli_Id).Appli_Nb_Bornes_Used
				' Compteur is both the bit tested in _Bornes and the borne number passed to
				' GetTarif, so bornes run from 1 to Appli_Nb_Bornes_Used. When that count is 0, or
				' no tested bit is set, the result is False.
				If Conversion.Convert.IsBitTrue(_Bornes, Compteur) Then

					' Val and Num_Tarif get start values before each call; only N_Tarif_Id decides
					' the answer.
					Val = -1
					Num_Tarif = ""

					Data.GetTarif( _
						_Hote_Id, _
						_Appli_Id, _
						_Usage, _
						Compteur, _
						N_Tarif_Id, _
						Num_Tarif, _
						Val _
					)

					' The first selected borne with a non-zero tariff id ends the search, and
					' later bornes are not queried.
					If N_Tarif_Id <> 0 Then Return True

				End If
			Next

		Catch ex As Exception

		End Try


		'------------------------------------------------------------------
		'sinon => pas ok
		'------------------------------------------------------------------
		Return False


	End Function


	''' <summary>Enregistrement d'une anomalie sur la borne</summary>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Acte">Acte réalisé</param>
	''' <param name="_Usage">Usage de l'acte passage réalisé</param>
	''' <param name="_Date_Passage">Date de réalisation du pointage/repas vendu</param>
	''' <param name="_Hote_Mode">Mode de fonctionnement</param>
	''' <param name="_Regime_Id">Identifiant du régime</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_Anomalie">Anomalie</param>
	Public Shared Function SaveAnomalie( _
		ByVal _Hote_Id As Integer, _
		ByVal _Acte As Acte, _
		ByVal _Usage As Usage, _
		ByVal _Date_Passage As Date, _
		ByVal _Hote_Mode As Mode, _
		ByVal _Regime_Id As Integer, _
		ByVal _Num_Borne As Integer, _
		ByVal _Anomalie As Long, _
		ByVal Local As Boolean, _
		ByVal _NumSerie As String _
	) As Boolean

		' Uses the shared BDD connection and always shows error dialogs.
		Return SaveAnomalie(BDD, True, _Hote_Id, _Acte, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _Num_Borne, _Anomalie, Local, _NumSerie)

	End Function


	''' <summary>Enregistrement d'une anomalie sur la borne</summary>
	''' <param name="_BDD">Base de données utilisée</param>
	''' <param name="_MessageErreur">Mentionne ou non le message d'erreur rencontré</param>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Acte">Acte réalisé</param>
	''' <param name="_Usage">Usage de l'acte passage réalisé</param>
	''' <param name="_Date_Passage">Date de réalisation du pointage/repas vendu</param>
	''' <param name="_Hote_Mode">Mode de fonctionnement</param>
	''' <param name="_Regime_Id">Identifiant du régime</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_Anomalie">Anomalie</param>
	Public Shared Function SaveAnomalie( _
		ByVal _BDD As VELRELIA.Database.BddNpgsql, _
		ByVal _MessageErreur As Boolean, _
		ByVal _Hote_Id As Integer, _
		ByVal _Acte As Acte, _
		ByVal _Usage As Usage, _
		ByVal _Date_Passage As Date, _
		ByVal _Hote_Mode As Mode, _
		ByVal _Regime_Id As Integer, _
		ByVal _Num_Borne As Integer, _
		ByVal _Anomalie As Long, _
		ByVal Local As Boolean, _
		ByVal _NumSerie As String _
	) As Boolean

		Dim ds As DataSet
		Dim Sql As String

		Dim Journal_Id As Integer


		'-----------------------------------------------------------------------------------------------------
		'sauvegarde de l'anomalie si nécessaire
		'-----------------------------------------------------------------------------------------------------

		'ouverture de la connexion
		If Not _BDD.Open() Then
			' Dialogs appear only when _MessageErreur is True. Callers with no one at the screen
			' can pass False and rely on the return value.
			If _MessageErreur Then _
				MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If


		'début de la transaction
		If Not _BDD.BeginTransaction(False) Then
			If _MessageErreur Then _
				MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If


		ds = New DataSet

		'recuperation du prochain id disponible
		If Not _BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", ds, False) Then
			If _MessageErreur Then _
				MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		' The new id is read from the first cell of the first returned row.
		Journal_Id = CInt(ds.Tables(0).Rows(0).Item(0))


		'------------------------------------------
		'sauvegarde dans le TSC_Journal
		'------------------------------------------
		Sql = "INSERT INTO TSC_Journal "
		Sql &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, "
		Sql &= "Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, "
		Sql &= "Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, "
		Sql &= "Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, "
		Sql &= "Journal_Date_Heure_Action, Compte_Id, Regime_Id, Journal_Local, "
		Sql &= "Journal_Num_Serie, Journal_Passage_Ok) "
		Sql &= "VALUES ("

		' Values come in blocks of five, in the order of the column list: 22 columns and 22
		' values. A new column needs its value at the same position.
		Sql &= Journal_Id & ", "
		Sql &= _Hote_Id & ", "
		Sql &= "'', "
		Sql &= "Null, "
		Sql &= "Null, "

		Sql &= "'', "
		Sql &= CInt(_Usage) & ", "
		Sql &= "Null, "
		Sql &= "Null, "
		Sql &= "Null, "

		Sql &= CInt(_Hote_Mode) & ", "
		Sql &= _Anomalie & ", "
		Sql &= CInt(_Acte) & ", "
		Sql &= "'', "
		Sql &= "Null, "

		' Journal_Date_Heure is the recording time, and Journal_Date_Heure_Action is the passage
		' time given by the caller.
		Sql &= Conversion.Convert.ToDateBDD(Now.ToString) & ", "
		Sql &= Conversion.Convert.ToDateBDD(_Date_Passage.ToString) & ", "
		Sql &= "Null, "
		Sql &= _Regime_Id & ","
		' Concatenating a Boolean writes True or False, which PostgreSQL reads as boolean
		' literals.
		Sql &= Local & ", "
		' Nothing becomes SQL Null, while an empty string is stored as an empty string.
		If _NumSerie Is Nothing Then
			Sql &= "Null, "
		Else
			' In an E'' literal the backslash is an escape character, so it is doubled first and
			' single quotes are doubled after.
			Sql &= "E'" & _NumSerie.Replace("\", "\\").Replace("'", "''") & "', "
		End If
		' An anomaly is always recorded with Journal_Passage_Ok False.
		Sql &= "False "

		Sql &= ")"

		If Not _BDD.ExecuteInsert(Sql, False) Then
			If _MessageErreur Then _
				MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If


		'------------------------------------------
		'sauvegarde dans le TSC_JournalResto
		'------------------------------------------
		Sql = "INSERT INTO TSC_JournalResto "
		Sql &= "(JournalResto_Id, Journal_Id, JournalResto_Borne, "
		Sql &= "JournalResto_Tag, JournalResto_Cft_Service, JournalResto_Cft_Ticket, "
		Sql &= "JournalResto_Cft_Plateau) "
		Sql &= "VALUES ("

		' The TSC_JournalResto id is taken by NextId inside the INSERT, since no other statement
		' needs it.
		Sql &= "NextId('TSC_JournalResto'), "
		Sql &= Journal_Id & ", "
		Sql &= _Num_Borne & ", "
		Sql &= "'', "
		Sql &= "Null, "
		Sql &= "Null, "
		Sql &= "False "

		Sql &= ")"

		If Not _BDD.ExecuteInsert(Sql, False) Then
			If _MessageErreur Then _
				MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If


		'-----------------------------------------------------------------------------------------------------
		'validation des modifications
		'-----------------------------------------------------------------------------------------------------

		'validation des modifications et fin de la transaction
		If Not _BDD.CommitTransaction(False) Then
			If _MessageErreur Then _
				MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If


		'fermeture de la connexion
		If Not _BDD.Close() Then
			If _MessageErreur Then _
				MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If


		Return True


	End Function


	''' <summary>Enregistrement d'un passage simple sur la borne (pointage/repas Résident ou Commensal/consommateur invité occasionnel)</summary>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Acte">Acte réalisé</param>
	''' <param name="_Usage">Usage de l'acte réalisé</param>
	''' <param name="_Prix_Montant">Prix du repas vendu</param>
	''' <param name="_Date_Passage">Date de réalisation du pointage/repas vendu</param>
	''' <param name="_Hote_Mode">Mode de fonctionnement</param>
	''' <param name="_Regime_Id">Identifiant du régime</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_Compte_Id4">Identifiant du compte4 si la prestation est réalisée avec un ticket repas : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Compte_Id7">Identifiant du compte7 si la prestation est réalisée en prélevant la carte directe : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Solde">Solde à l'instant du passage : Si la carte est prélevée, le solde est celui avant règlement                   OU</param>
	''' <param name="_Tarif_Num_Tarif">Numéro du tarif</param>
	''' <param name="_Tarif_Lib">Libellé du tarif</param>
	''' <param name="_Anomalie">Anomalie</param>
	''' <param name="_Detail">Détail</param>
	Public Shared Function SavePassageSelf( _
		ByVal _Hote_Id As Integer, _
		ByVal _Acte As Acte, _
		ByVal _Usage As Usage, _
		ByVal _Prix_Montant As Integer, _
		ByVal _Date_Passage As Date, _
		ByVal _Hote_Mode As Mode, _
		ByVal _Regime_Id As Integer, _
		ByVal _Num_Borne As Integer, _
		ByVal _Compte_Id4 As Integer, _
		ByVal _Compte_Id7 As Integer, _
		ByVal _Solde As Integer, _
		ByVal _Tarif_Num_Tarif As String, _
		ByVal _Tarif_Lib As String, _
		ByVal _Anomalie As Long, _
		ByVal _Detail As String, _
		ByVal _Local As Boolean, _
		ByVal _NumSerie As String, _
		Optional ByVal _Rapport As clsRapport = Nothing _
	) As Boolean

		' The literal True is the _Aide argument and must stay Boolean. An overload with an
		' Integer _Forfait_Module at the same position takes the same number of arguments, and
		' only the exact Boolean type selects the _Aide overload.
		Return SavePassageSelf(_Hote_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie, True, _Rapport)

	End Function


	''' <summary>Enregistrement d'un passage simple sur la borne (pointage/repas Résident ou Commensal/consommateur invité occasionnel)</summary>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Acte">Acte réalisé</param>
	''' <param name="_Usage">Usage de l'acte réalisé</param>
	''' <param name="_Prix_Montant">Prix du repas vendu</param>
	''' <param name="_Date_Passage">Date de réalisation du pointage/repas vendu</param>
	''' <param name="_Hote_Mode">Mode de fonctionnement</param>
	''' <param name="_Regime_Id">Identifiant du régime</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_Compte_Id4">Identifiant du compte4 si la prestation est réalisée avec un ticket repas : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Compte_Id7">Identifiant du compte7 si la prestation est réalisée en prélevant la carte directe : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Solde">Solde à l'instant du passage : Si la carte est prélevée, le solde est celui avant règlement                   OU</param>
	''' <param name="_Tarif_Num_Tarif">Numéro du tarif</param>
	''' <param name="_Tarif_Lib">Libellé du tarif</param>
	''' <param name="_Anomalie">Anomalie</param>
	''' <param name="_Detail">Détail</param>
	''' <param name="_Aide">Aide/leurre</param>
	Public Shared Function SavePassageSelf( _
		ByVal _Hote_Id As Integer, _
		ByVal _Acte As Acte, _
		ByVal _Usage As Usage, _
		ByVal _Prix_Montant As Integer, _
		ByVal _Date_Passage As Date, _
		ByVal _Hote_Mode As Mode, _
		ByVal _Regime_Id As Integer, _
		ByVal _Num_Borne As Integer, _
		ByVal _Compte_Id4 As Integer, _
		ByVal _Compte_Id7 As Integer, _
		ByVal _Solde As Integer, _
		ByVal _Tarif_Num_Tarif As String, _
		ByVal _Tarif_Lib As String, _
		ByVal _Anomalie As Long, _
		ByVal _Detail As String, _
		ByVal _Local As Boolean, _
		ByVal _NumSerie As String, _
		ByVal _Aide As Boolean, _
		Optional ByVal _Rapport As clsRapport = Nothing _
	) As Boolean

		' True here is _DebitMajoration. As above, a Boolean literal picks the overload with
		' _DebitMajoration over the one with an Integer _Forfait_Module at the same position.
		Return SavePassageSelf(_Hote_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie, _Aide, True, _Rapport)

	End Function


	''' <summary>Enregistrement d'un passage simple sur la borne (pointage/repas Résident ou Commensal/consommateur invité occasionnel)</summary>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Acte">Acte réalisé</param>
	''' <param name="_Usage">Usage de l'acte réalisé</param>
	''' <param name="_Prix_Montant">Prix du repas vendu</param>
	''' <param name="_Date_Passage">Date de réalisation du pointage/repas vendu</param>
	''' <param name="_Hote_Mode">Mode de fonctionnement</param>
	''' <param name="_Regime_Id">Identifiant du régime</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_Compte_Id4">Identifiant du compte4 si la prestation est réalisée avec un ticket repas : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Compte_Id7">Identifiant du compte7 si la prestation est réalisée en prélevant la carte directe : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Solde">Solde à l'instant du passage : Si la carte est prélevée, le solde est celui avant règlement                   OU</param>
	''' <param name="_Tarif_Num_Tarif">Numéro du tarif</param>
	''' <param name="_Tarif_Lib">Libellé du tarif</param>
	''' <param name="_Anomalie">Anomalie</param>
	''' <param name="_Detail">Détail</param>
	''' <param name="_Aide">Aide/leurre</param>
	''' <param name="_DebitMajoration">clsTarif.Majore=TRUE=True : La prestation est sur majoration SUR CARTE BADGE - OU</param> 
	Public Shared Function SavePassageSelf( _
		ByVal _Hote_Id As Integer, _
		ByVal _Acte As Acte, _
		ByVal _Usage As Usage, _
		ByVal _Prix_Montant As Integer, _
		ByVal _Date_Passage As Date, _
		ByVal _Hote_Mode As Mode, _
		ByVal _Regime_Id As Integer, _
		ByVal _Num_Borne As Integer, _
		ByVal _Compte_Id4 As Integer, _
		ByVal _Compte_Id7 As Integer, _
		ByVal _Solde As Integer, _
		ByVal _Tarif_Num_Tarif As String, _
		ByVal _Tarif_Lib As String, _
		ByVal _Anomalie As Long, _
		ByVal _Detail As String, _
		ByVal _Local As Boolean, _
		ByVal _NumSerie As String, _
		ByVal _Aide As Boolean, _
		ByVal _DebitMajoration As Boolean, _
		Optional ByVal _Rapport As clsRapport = Nothing _
	) As Boolean


		'-----------------------------------------------------------------
		'-----------------------------------------------------------------
		'récupération du numéro de forfait module si nécessaire
		'-----------------------------------------------------------------
		'-----------------------------------------------------------------

		Dim ds As DataSet
		Dim Sql As String
		Dim Forfait As Integer		'numéro de forfait module


		'si l'hote est au forfait module, on regarde quel numéro de forfait module il faut utiliser pour le débit de sa journée
		If _Hote_Mode = Mode.ForfaitModule Then

			'----------------------------------
			'récupération du profil du hote
			'----------------------------------
			Sql = "SELECT HoteProfil_Forfait_Module "
			Sql &= "FROM TSF_HoteProfil "
			Sql &= "WHERE Hote_Id = " & _Hote_Id & " "

			ds = New DataSet
			' Uses the shared BDD and always shows the error dialog, unlike the _MessageErreur
			' switch of SaveAnomalie. One TSF_HoteProfil row is expected for the host; with none,
			' Rows(0) throws and nothing here catches it.
			If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
				'si erreur
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
			End If

			'récupération du type du forfait module (1, 2 ou 3)
			Forfait = CInt(Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("HoteProfil_Forfait_Module"), Conversion.Convert.RetourDbNull.Entier))

		Else

			' Hosts not in Mode.ForfaitModule are recorded with forfait number 0.
			Forfait = 0

		End If


		'-----------------------------------------------------------------
		'-----------------------------------------------------------------
		'enregistrement du passage avec le type du forfait module (1, 2 ou 3) => 1 appel de fonction (pour chaque forfait module)
		'-----------------------------------------------------------------
		'-----------------------------------------------------------------
		Return SavePassageSelf(_Hote_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie, _Aide, Forfait, _DebitMajoration, _Rapport)	'avec le type du forfait module (1, 2 ou 3)


	End Function


	''' <summary>Enregistrement d'un passage simple sur la borne (pointage/repas Résident ou Commensal/consommateur invité occasionnel)</summary>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Acte">Acte réalisé</param>
	''' <param name="_Usage">Usage de l'acte réalisé</param>
	''' <param name="_Prix_Montant">Prix du repas vendu</param>
	''' <param name="_Date_Passage">Date de réalisation du pointage/repas vendu</param>
	''' <param name="_Hote_Mode">Mode de fonctionnement</param>
	''' <param name="_Regime_Id">Identifiant du régime</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_Compte_Id4">Identifiant du compte4 si la prestation est réalisée avec un ticket repas : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Compte_Id7">Identifiant du compte7 si la prestation est réalisée en prélevant la carte directe : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Solde">Solde à l'instant du passage : Si la carte est prélevée, le solde est celui avant règlement                   OU</param>
	''' <param name="_Tarif_Num_Tarif">Numéro du tarif</param>
	''' <param name="_Tarif_Lib">Libellé du tarif</param>
	''' <param name="_Anomalie">Anomalie</param>
	''' <param name="_Detail">Détail</param>
	''' <param name="_Forfait_Module">Numéro de forfait module</param>
	Public Shared Function SavePassageSelf( _
		ByVal _Hote_Id As Integer, _
		ByVal _Acte As Acte, _
		ByVal _Usage As Usage, _
		ByVal _Prix_Montant As Integer, _
		ByVal _Date_Passage As Date, _
		ByVal _Hote_Mode As Mode, _
		ByVal _Regime_Id As Integer, _
		ByVal _Num_Borne As Integer, _
		ByVal _Compte_Id4 As Integer, _
		ByVal _Compte_Id7 As Integer, _
		ByVal _Solde As Integer, _
		ByVal _Tarif_Num_Tarif As String, _
		ByVal _Tarif_Lib As String, _
		ByVal _Anomalie As Long, _
		ByVal _Detail As String, _
		ByVal _Local As Boolean, _
		ByVal _NumSerie As String, _
		ByVal _Forfait_Module As Integer, _
		Optional ByVal _Rapport As clsRapport = Nothing _
	) As Boolean

		' True fills _Aide ahead of _Forfait_Module. Across these overloads, an omitted _Aide or
		' _DebitMajoration becomes True.
		Return SavePassageSelf(_Hote_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie, True, _Forfait_Module, _Rapport)

	End Function


	''' <summary>Enregistrement d'un passage simple sur la borne (pointage/repas Résident ou Commensal/consommateur invité occasionnel)</summary>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Acte">Acte réalisé</param>
	''' <param name="_Usage">Usage de l'acte réalisé</param>
	''' <param name="_Prix_Montant">Prix du repas vendu</param>
	''' <param name="_Date_Passage">Date de réalisation du pointage/repas vendu</param>
	''' <param name="_Hote_Mode">Mode de fonctionnement</param>
	''' <param name="_Regime_Id">Identifiant du régime</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_Compte_Id4">Identifiant du compte4 si la prestation est réalisée avec un ticket repas : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Compte_Id7">Identifiant du compte7 si la prestation est réalisée en prélevant la carte directe : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Solde">Solde à l'instant du passage : Si la carte est prélevée, le solde est celui avant règlement                   OU</param>
	''' <param name="_Tarif_Num_Tarif">Numéro du tarif</param>
	''' <param name="_Tarif_Lib">Libellé du tarif</param>
	''' <param name="_Anomalie">Anomalie</param>
	''' <param name="_Detail">Détail</param>
	''' <param name="_Aide">Aide/leurre</param>
	''' <param name="_Forfait_Module">Numéro de forfait module</param>
	Public Shared Function SavePassageSelf( _
		ByVal _Hote_Id As Integer, _
		ByVal _Acte As Acte, _
		ByVal _Usage As Usage, _
		ByVal _Prix_Montant As Integer, _
		ByVal _Date_Passage As Date, _
		ByVal _Hote_Mode As Mode, _
		ByVal _Regime_Id As Integer, _
		ByVal _Num_Borne As Integer, _
		ByVal _Compte_Id4 As Integer, _
		ByVal _Compte_Id7 As Integer, _
		ByVal _Solde As Integer, _
		ByVal _Tarif_Num_Tarif As String, _
		ByVal _Tarif_Lib As String, _
		ByVal _Anomalie As Long, _
		ByVal _Detail As String, _
		ByVal _Local As Boolean, _
		ByVal _NumSerie As String, _
		ByVal _Aide As Boolean, _
		ByVal _Forfait_Module As Integer, _
		Optional ByVal _Rapport As clsRapport = Nothing _
	) As Boolean

		' Forwards with _DebitMajoration True.
		Return SavePassageSelf(_Hote_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie, _Aide, _Forfait_Module, True, _Rapport)

	End Function


	''' <summary>Enregistrement d'un passage simple sur la borne (pointage/repas Résident ou Commensal/consommateur invité occasionnel)</summary>
	''' <param name="_Hote_Id">Identifiant de l'hote</param>
	''' <param name="_Acte">Acte réalisé</param>
	''' <param name="_Usage">Usage de l'acte réalisé</param>
	''' <param name="_Prix_Montant">Prix du repas vendu</param>
	''' <param name="_Date_Passage">Date de réalisation du pointage/repas vendu</param>
	''' <param name="_Hote_Mode">Mode de fonctionnement</param>
	''' <param name="_Regime_Id">Identifiant du régime</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_Compte_Id4">Identifiant du compte4 si la prestation est réalisée avec un ticket repas : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Compte_Id7">Identifiant du compte7 si la prestation est réalisée en prélevant la carte directe : Résident (pointage/repas) ou Commensal (repas acheté)</param>
	''' <param name="_Solde">Solde à l'instant du passage : Si la carte est prélevée, le solde est celui avant règlement                   OU</param>
	''' <param name="_Tarif_Num_Tarif">Numéro du tarif</param>
	''' <param name="_Tarif_Lib">Libellé du tarif</param>
	''' <param name="_Anomalie">Anomalie</param>
	''' <param name="_Detail">Détail</param>
	''' <param name="_Aide">Aide/leurre</param>
	''' <param name="_Forfait_Module">Numéro de forfait module</param>
	''' <param name="_DebitMajoration">clsTarif.Majore=TRUE=True : La prestation est sur majoration SUR CARTE BADGE - OU</param> 
	Public Shared Function SavePassageSelf( _
		ByVal _Hote_Id As Integer, _
		ByVal _Acte As Acte, _
		ByVal _Usage As Usage, _
		ByVal _Prix_Montant As Integer, _
		ByVal _Date_Passage As Date, _
		ByVal _Hote_Mode As Mode, _
		ByVal _Regime_Id As Integer, _
		ByVal _Num_Borne As Integer, _
		ByVal _Compte_Id4 As Integer, _
		ByVal _Compte_Id7 As Integer, _
		ByVal _Solde As Integer, _
		ByVal _Tarif_Num_Tarif As String, _
		ByVal _Tarif_Lib As String, _
		ByVal _Anomalie As Long, _
		ByVal _Detail As String, _
		ByVal _Local As Boolean, _
		ByVal _NumSerie As String, _
		ByVal _Aide As Boolean, _
		ByVal _Forfait_Module As Integer, _
		ByVal _DebitMajoration As Boolean, _
		Optional ByVal _Rapport As clsRapport = Nothing _
	) As Boolean

		' Every shorter overload ends here, on the shared BDD with error dialogs on.
		Return Resto.SavePassageSelf(BDD, True, _Hote_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie, _Aide, _Forfait_Module, _DebitMajoration, 0, -1, -1, False, _Rapport)

	End Function


#End Region

End Class
