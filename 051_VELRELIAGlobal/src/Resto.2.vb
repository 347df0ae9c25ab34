Imports Infragistics.Win
Imports VELRELIA.DataClass
Imports VELRELIA.Ressources
Imports VELRELIA.Protocole
Imports VELRELIA.Validation
Imports VELRELIA.Data
Imports VELRELIA.Constantes
Imports VELRELIA.Graphisme
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement

Partial Public Class Resto
	''' <summary>Numéro de l'avis d'absence (courrier EditionDir\&lt;n&gt;.rtf, 078 frmAvisAbsence) : l'édition Self.AvisAbsentsRepas.</summary>
	Public Const Avis_Absence As Integer = 110

#Region "COMPTE"
	''' <summary>
	''' Retourne le compte d'un HOTE pour la CAFETERIA
	''' </summary>
	''' <param name="_Compte_Id4">Numéro de compte passé en ByRef</param>
	''' <param name="_Compte_Id7">Numéro de compte passé en ByRef</param>
	Public Shared Sub GetCompteCafet(ByVal _Hote_EleCom As TypeHote, ByVal _Etab_Id As Integer, ByRef _Compte_Id4 As Integer, ByRef _Compte_Id7 As Integer)
		' Host types not listed leave _Compte_Id4 and _Compte_Id7 untouched, so callers keep
		' whatever values they passed in.
		Select Case _Hote_EleCom
			Case TypeHote.Eleve
				Data.GetDefaultCompte(_Etab_Id, CompteAffecte.CafetEleves, _Compte_Id4, _Compte_Id7)
			Case TypeHote.Commensal
				Data.GetDefaultCompte(_Etab_Id, CompteAffecte.CafetCommensaux, _Compte_Id4, _Compte_Id7)
			Case TypeHote.Stagiaire
				Data.GetDefaultCompte(_Etab_Id, CompteAffecte.CafetStagiaires, _Compte_Id4, _Compte_Id7)
			Case TypeHote.Jetable
				Data.GetDefaultCompte(_Etab_Id, CompteAffecte.CafetJetables, _Compte_Id4, _Compte_Id7)
		End Select
	End Sub

	''' <summary>
	''' Retourne le compte d'un HOTE pour le SELF
	''' </summary>
	''' <param name="_Compte_Id4">Numéro de compte passé en ByRef</param>
	''' <param name="_Compte_Id7">Numéro de compte passé en ByRef</param>
	Public Shared Sub GetCompteSelf(ByVal _Hote_EleCom As TypeHote, ByVal _Etab_Id As Integer, ByRef _Compte_Id4 As Integer, ByRef _Compte_Id7 As Integer)
		' Same mapping as GetCompteCafet but for the Self accounts. Unlisted host types again
		' leave the ByRef values untouched.
		Select Case _Hote_EleCom
			Case TypeHote.Eleve
				Data.GetDefaultCompte(_Etab_Id, CompteAffecte.SelfEleves, _Compte_Id4, _Compte_Id7)
			Case TypeHote.Commensal
				Data.GetDefaultCompte(_Etab_Id, CompteAffecte.SelfCommensaux, _Compte_Id4, _Compte_Id7)
			Case TypeHote.Stagiaire
				Data.GetDefaultCompte(_Etab_Id, CompteAffecte.SelfStagiaires, _Compte_Id4, _Compte_Id7)
			Case TypeHote.Jetable
				Data.GetDefaultCompte(_Etab_Id, CompteAffecte.SelfJetables, _Compte_Id4, _Compte_Id7)
		End Select
	End Sub
#End Region
#Region "HEURES REPAS"
	''' <summary>
	''' Retourne l'heure de début du repas en fonction de l'USAGE
	''' </summary>
	''' <param name="_Usage">Usage du repas</param>
	''' <remarks></remarks>
	Public Shared Function GetHeureDebutRepas(ByVal _Usage As Usage) As Date
		If _Usage = Usage.Petit_Dejeuner Then
			Return Variables.ConfigGeneral.Config_Pdj_Debut
		ElseIf _Usage = Usage.Collation Then
			Return Variables.ConfigGeneral.Config_Coll_Debut
		ElseIf _Usage = Usage.Dejeuner Then
			Return Variables.ConfigGeneral.Config_Dej_Debut
		ElseIf _Usage = Usage.Gouter Then
			Return Variables.ConfigGeneral.Config_Gout_Debut
		ElseIf _Usage = Usage.Diner Then
			Return Variables.ConfigGeneral.Config_Din_Debut
		Else
			' Usage.Tous and any other usage without a configured window fall back to the
			' current time, converted back from its culture-formatted long time string.
			Return Date.Now.ToLongTimeString
		End If
	End Function

	''' <summary>
	''' Retourne l'heure de fin du repas en fonction de l'USAGE
	''' </summary>
	''' <param name="_Usage">Usage du repas</param>
	''' <remarks></remarks>
	Public Shared Function GetHeureFinRepas(ByVal _Usage As Usage) As Date
		If _Usage = Usage.Petit_Dejeuner Then
			Return Variables.ConfigGeneral.Config_Pdj_Fin
		ElseIf _Usage = Usage.Collation Then
			Return Variables.ConfigGeneral.Config_Coll_Fin
		ElseIf _Usage = Usage.Dejeuner Then
			Return Variables.ConfigGeneral.Config_Dej_Fin
		ElseIf _Usage = Usage.Gouter Then
			Return Variables.ConfigGeneral.Config_Gout_Fin
		ElseIf _Usage = Usage.Diner Then
			Return Variables.ConfigGeneral.Config_Din_Fin
		Else
			' Same fallback as the start time, so for these usages start and end are the same
			' moment.
			Return Date.Now.ToLongTimeString
		End If
	End Function


	''' <summary>
	''' Retourne les heures de debut et de fin du repas en fonction de l'usage
	''' </summary>
	''' <param name="_Usage">Usage</param>
	''' <param name="_Debut">Heure de debut du repas passé en ByRef</param>
	''' <param name="_Fin">Heure de fin du repas passé en ByRef</param>
	''' <remarks></remarks>
	Public Shared Sub GetHeuresRepas(ByVal _Usage As Usage, ByRef _Debut As Date, ByRef _Fin As Date)
		' A _Debut equal to Nothing (DateTime.MinValue) means no window was supplied, so both
		' bounds are taken straight from the configuration. Only _Debut is tested, and _Fin is
		' overwritten in that case.
		If _Debut = Nothing Then
			If _Usage = Usage.Petit_Dejeuner Then
				_Debut = Variables.ConfigGeneral.Config_Pdj_Debut : _Fin = Variables.ConfigGeneral.Config_Pdj_Fin
			ElseIf _Usage = Usage.Collation Then
				_Debut = Variables.ConfigGeneral.Config_Coll_Debut : _Fin = Variables.ConfigGeneral.Config_Coll_Fin
			ElseIf _Usage = Usage.Dejeuner Then
				_Debut = Variables.ConfigGeneral.Config_Dej_Debut : _Fin = Variables.ConfigGeneral.Config_Dej_Fin
			ElseIf _Usage = Usage.Gouter Then
				_Debut = Variables.ConfigGeneral.Config_Gout_Debut : _Fin = Variables.ConfigGeneral.Config_Gout_Fin
			ElseIf _Usage = Usage.Diner Then
				_Debut = Variables.ConfigGeneral.Config_Din_Debut : _Fin = Variables.ConfigGeneral.Config_Din_Fin
			End If
		Else
			' A supplied window is only ever widened to cover the configured one. For example,
			' 12:00-13:00 with a configured lunch of 11:30-13:30 becomes 11:30-13:30, while
			' 11:00-14:00 is left unchanged.
			If _Usage = Usage.Petit_Dejeuner Then
				If _Debut > Variables.ConfigGeneral.Config_Pdj_Debut Then
					_Debut = Variables.ConfigGeneral.Config_Pdj_Debut
				End If
				If _Fin < Variables.ConfigGeneral.Config_Pdj_Fin Then
					_Fin = Variables.ConfigGeneral.Config_Pdj_Fin
				End If
			ElseIf _Usage = Usage.Collation Then
				If _Debut > Variables.ConfigGeneral.Config_Coll_Debut Then
					_Debut = Variables.ConfigGeneral.Config_Coll_Debut
				End If
				If _Fin < Variables.ConfigGeneral.Config_Coll_Fin Then
					_Fin = Variables.ConfigGeneral.Config_Coll_Fin
				End If
			ElseIf _Usage = Usage.Dejeuner Then
				If _Debut > Variables.ConfigGeneral.Config_Dej_Debut Then
					_Debut = Variables.ConfigGeneral.Config_Dej_Debut
				End If
				If _Fin < Variables.ConfigGeneral.Config_Dej_Fin Then
					_Fin = Variables.ConfigGeneral.Config_Dej_Fin
				End If
			ElseIf _Usage = Usage.Gouter Then
				If _Debut > Variables.ConfigGeneral.Config_Gout_Debut Then
					_Debut = Variables.ConfigGeneral.Config_Gout_Debut
				End If
				If _Fin < Variables.ConfigGeneral.Config_Gout_Fin Then
					_Fin = Variables.ConfigGeneral.Config_Gout_Fin
				End If
			ElseIf _Usage = Usage.Diner Then
				If _Debut > Variables.ConfigGeneral.Config_Din_Debut Then
					_Debut = Variables.ConfigGeneral.Config_Din_Debut
				End If
				If _Fin < Variables.ConfigGeneral.Config_Din_Fin Then
					_Fin = Variables.ConfigGeneral.Config_Din_Fin
				End If
			End If
		End If
	End Sub

#End Region

#Region "GET LIST JOUR REPAS"
	''' <summary>
	''' Retourne la liste des JOURs dans lesquels il y a eu au moins un REPAS
	''' </summary>
	''' <param name="_Hote_Id">Numéro de l'HOTE</param>
	''' <param name="_Jours">Liste (string) des jours à vérifier</param>
	''' <returns>Array string de la liste</returns>
	''' <remarks></remarks>
	Public Shared Function GetJoursRepas(ByVal _Hote_Id As Integer, ByVal _Jours As String, ByVal _Acte As Acte, ByVal _Usage As Usage, Optional ByVal _OnlyPlateauStd As Boolean = True) As String()

		Dim strSQL As String
		strSQL = "SELECT DISTINCT TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY') As Jour "
		strSQL += "FROM TSC_Journal "
		strSQL += "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
		strSQL += "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
		strSQL += "WHERE TSC_Journal.Journal_Passage_Ok "
		strSQL += "	AND TSC_Journal.Hote_Id = " & _Hote_Id & " "

		If _OnlyPlateauStd Then
			If _Acte = Acte.Cafeteria Then
				strSQL += "	AND TSC_Journal.Journal_Acte = " & _Acte & " "
				strSQL += "	AND TSC_JournalResto.JournalResto_Cft_Plateau "
			Else
				' In this branch the _Acte passed in is not used. BorneMeteor entries count
				' whatever their plateau flag is, and LUSSIApp entries count only if flagged
				' as plateau.
				strSQL += "	AND (TSC_Journal.Journal_Acte = " & Acte.BorneMeteor
				strSQL += "        OR "
				strSQL += "	     (TSC_Journal.Journal_Acte = " & Acte.LUSSIApp & " AND TSC_JournalResto.JournalResto_Cft_Plateau) "
				strSQL += "       )"
			End If
		Else
			' Nothing for an enum is 0, so an acte whose value is 0 adds no acte filter here.
			If _Acte <> Nothing Then
				strSQL += "	AND TSC_Journal.Journal_Acte = " & _Acte & " "
			End If
		End If
		If _Usage <> Usage.Tous Then
			strSQL += "	AND TSC_Journal.Journal_Usage = " & _Usage & " "
		End If
		' _Jours is inserted as-is into the IN list. It must already be a comma-separated list
		' of quoted 'DD/MM/YY' strings, matching the TO_CHAR format used above.
		strSQL += "	AND TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY') IN (" & _Jours & ") "

		Dim DataSet_Journal As New DataSet
		If Variables.BDD.ExecuteSelect(strSQL, "JourRepas", DataSet_Journal) = False Then
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			' On a query failure the message is shown and the function returns Nothing, not an
			' empty array.
			Exit Function
		End If

		'--- Renvoie la liste de jours après traitement 
		Dim DataRow_Jours As DataRow
		Dim strJour As String = ""
		For Each DataRow_Jours In DataSet_Journal.Tables("JourRepas").Rows
			If strJour <> "" Then
				strJour += ","
			End If
			strJour &= DataRow_Jours("Jour")
		Next

		' When no day matches, strJour is empty and Split returns a one-element array holding
		' an empty string.
		Return strJour.Split(",")

	End Function

#End Region

#Region "EXPLOIT SELF"
	''' <summary>
	''' Recupere le nombre de passages maximum globaux autorises par la table TSF_ExploitSelf
	''' </summary>
	''' <param name="_Hote_Elecom">Elecom</param>
	''' <param name="_Hote_Mode">Mode d'abonnement</param>
	''' <param name="_Etab_Id">Numéro de l'établissement</param>
	''' <returns>Le nombre de passages maximum</returns>
	''' <remarks></remarks>
	Public Shared Function GetExploitSelf_NbPassageAutorise(ByVal _Hote_Elecom As TypeHote, ByVal _Hote_Mode As Mode, ByVal _Etab_Id As Integer) As Integer
		' ListExploitSelf is indexed by the establishment id, not by a position.
		Dim _ExploitSelf As TSF_ExploitSelf = Variables.ListExploitSelf.Item(_Etab_Id)
		Return GetExploitSelf_NbPassageAutorise(_Hote_Elecom, _Hote_Mode, _ExploitSelf)
	End Function

	''' <summary>
	''' Recupere le nombre de passages maximum a partir de l'objet ExploitSelf
	''' </summary>
	''' <param name="_Hote_Elecom">Elecom</param>
	''' <param name="_Hote_Mode">Mode d'abonnement</param>
	''' <param name="_ExploitSelf">Objet ExploitSelf</param>
	''' <returns>Le nombre de passages maximum</returns>
	''' <remarks></remarks>
	Public Shared Function GetExploitSelf_NbPassageAutorise(ByVal _Hote_Elecom As TypeHote, ByVal _Hote_Mode As Mode, ByVal _ExploitSelf As TSF_ExploitSelf) As Integer

		Dim ValeurRetour As Integer = 0

		Select Case _Hote_Elecom
			Case TypeHote.Eleve
				Select Case _Hote_Mode
					Case Mode.Argent
						ValeurRetour = _ExploitSelf.ExploitSelf_NbMulti_Elv_Arg
					Case Mode.Forfait
						ValeurRetour = _ExploitSelf.ExploitSelf_NbMulti_Elv_For
					Case Mode.ForfaitModule
						'Modifié car la table exploitself n'était pas renseigné pour ces deux champs, donc 2 passages possible avec cartable forfait par module "Le hasard fait bien les choses lol ;o)"
						If _ExploitSelf.ExploitSelf_NbMulti_Elv_Arg = 1 AndAlso _ExploitSelf.ExploitSelf_NbMulti_Elv_For = 1 Then
							ValeurRetour = 1
						Else
							ValeurRetour = 2
						End If
				End Select
			Case TypeHote.Commensal
				Select Case _Hote_Mode
					Case Mode.Argent
						ValeurRetour = _ExploitSelf.ExploitSelf_NbMulti_Com_Arg
					Case Mode.Forfait
						ValeurRetour = _ExploitSelf.ExploitSelf_NbMulti_Com_For
					Case Mode.ForfaitModule
						'Modifié car la table exploitself n'était pas renseigné pour ces deux champs, donc 2 passages possible avec cartable forfait par module "Le hasard fait bien les choses lol ;o)"
						If _ExploitSelf.ExploitSelf_NbMulti_Com_Arg = 1 AndAlso _ExploitSelf.ExploitSelf_NbMulti_Com_For = 1 Then
							ValeurRetour = 1
						Else
							ValeurRetour = 2
						End If
				End Select
			Case TypeHote.Stagiaire
				Select Case _Hote_Mode
					Case Mode.Argent
						ValeurRetour = _ExploitSelf.ExploitSelf_NbMulti_Stg_Arg
					Case Mode.Forfait
						ValeurRetour = _ExploitSelf.ExploitSelf_NbMulti_Stg_For
					Case Mode.ForfaitModule
						'Modifié car la table exploitself n'était pas renseigné pour ces deux champs, donc 2 passages possible avec cartable forfait par module "Le hasard fait bien les choses lol ;o)"
						If _ExploitSelf.ExploitSelf_NbMulti_Stg_Arg = 1 AndAlso _ExploitSelf.ExploitSelf_NbMulti_Stg_For = 1 Then
							ValeurRetour = 1
						Else
							ValeurRetour = 2
						End If
				End Select
		End Select
		' Returns 0 for TypeHote.Jetable, for any other host type and for any mode not listed.
		Return ValeurRetour

	End Function
#End Region


	''' <summary>
	''' Retourne la limite couvert calculée d'après les bornes du plateau standard.
	''' </summary>
	''' <param name="_Appli">Application</param>
	''' <param name="_Usage">Usage du repas</param>
	''' <param name="_Borne">Bornes du plateau standard</param>
	''' <param name="JourDeLaSemaine">Jour concerné par la demande de validation</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetLimiteCouvert(ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _Borne As Integer, ByVal JourDeLaSemaine As DayOfWeek) As Integer

		'--- Préparation des variables 
		Dim strCondParamBorne As String = ""
		Dim iParamBorne As Integer
		Dim i As Integer
		Dim strSQL As String
		Dim DataSet_LimiteCouvert As DataSet
		Dim dsLimiteCouvert As DataSet

		'--- Constitue les paramètres concernés pour la requête
		dsLimiteCouvert = New DataSet
		' Only the first Appli_Nb_Bornes_Used positions of _Borne are examined. Bits above
		' that count never reach the query.
		For i = 1 To Variables.ListAppli.Item(_Appli).Appli_Nb_Bornes_Used
			If Convert.IsBitTrue(_Borne, i) Then
				' Loop position i selects mask value 2^(i-1). For example, positions 1 and 3
				' give masks 1 and 4, which build "LimiteCouvert_Borne & 1 = 1 OR
				' LimiteCouvert_Borne & 4 = 4".
				iParamBorne = 2 ^ (i - 1)
				If strCondParamBorne <> "" Then strCondParamBorne += vbTab + "OR "
				strCondParamBorne += "LimiteCouvert_Borne & " & iParamBorne & " = " & iParamBorne
			End If
		Next

		'--- Récupére la limite couvert en fonction du jour et des bornes 
		strSQL = "SELECT "
		strSQL += " CASE "
		' The vbTab prefixes keep the concatenated SQL fragments apart. Without them, the
		' previous column name and the next keyword would be glued into one token.
		strSQL += vbTab + "WHEN " & JourDeLaSemaine & " = " & DayOfWeek.Monday & " THEN LimiteCouvert_Lun"
		strSQL += vbTab + "WHEN " & JourDeLaSemaine & " = " & DayOfWeek.Tuesday & " THEN LimiteCouvert_Mar"
		strSQL += vbTab + "WHEN " & JourDeLaSemaine & " = " & DayOfWeek.Wednesday & " THEN LimiteCouvert_Mer"
		strSQL += vbTab + "WHEN " & JourDeLaSemaine & " = " & DayOfWeek.Thursday & " THEN LimiteCouvert_Jeu"
		strSQL += vbTab + "WHEN " & JourDeLaSemaine & " = " & DayOfWeek.Friday & " THEN LimiteCouvert_Ven"
		strSQL += vbTab + "WHEN " & JourDeLaSemaine & " = " & DayOfWeek.Saturday & " THEN LimiteCouvert_Sam"
		strSQL += vbTab + "WHEN " & JourDeLaSemaine & " = " & DayOfWeek.Sunday & " THEN LimiteCouvert_Dim"
		strSQL += " END As NbCouvert "
		strSQL += vbTab + "FROM TSF_LimiteCouvert"
		strSQL += " WHERE Appli_Id = " & _Appli
		strSQL += vbTab + "AND LimiteCouvert_Usage = " & _Usage
		' If no examined bit is set, no borne condition is added, so any limit row for this
		' application and usage can match. The OR list is wrapped in parentheses so it stays
		' inside the AND conditions.
		If strCondParamBorne <> "" Then strSQL += "   AND (" & strCondParamBorne & ")"

		DataSet_LimiteCouvert = New DataSet
		If Variables.BDD.ExecuteSelect(strSQL, "LimiteCouvert", DataSet_LimiteCouvert) = False Then
			' A failed query and a missing limit row both return 0, so callers cannot tell
			' them apart.
			Return 0
		End If

		' Only the first returned row is used. If several rows match the selected bornes,
		' which one wins depends on the order the database returns them in.
		If DataSet_LimiteCouvert.Tables(0).Rows.Count > 0 Then
			Return DataSet_LimiteCouvert.Tables(0).Rows(0)("NbCouvert")
		Else
			Return 0
		End If

	End Function

	''' <summary>
	''' Récupère le nombre de repas d'un HOTE pendant une période
	''' </summary>
	''' <param name="_Hote_Id">Numéro de l'HOTE</param>
	''' <param name="_Acte">Type de l'acte : soit CAFETERIA ou SELF ou JETABLE</param>
	''' <param name="_Usage">Usage du repas</param>
	''' <param name="_DateDebut">Date de début</param>
	''' <param name="_DateFin">Date de Fin (peut être à vide auquel cas c'est la date du jour qui est prise en compte)</param>
	''' <returns>Le nombre de repas</returns>
	''' <remarks></remarks>
	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date) As Integer
		' This overload and the ones leading to the full version always show the error box on
		' failure.
		Return GetNbPassages(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, -1, -1)
	End Function

	''' <summary>
	''' Récupère le nombre de repas d'un HOTE pendant une période
	''' </summary>
	''' <param name="_Hote_Id">Numéro de l'HOTE</param>
	''' <param name="_Acte">Type de l'acte : soit CAFETERIA ou SELF ou JETABLE</param>
	''' <param name="_Usage">Usage du repas</param>
	''' <param name="_DateDebut">Date de début</param>
	''' <param name="_DateFin">Date de Fin (peut être à vide auquel cas c'est la date du jour qui est prise en compte)</param>
	''' <param name="_bAfficheMessageBox">Affichage ou non de la messagebox en cas d'erreur</param>
	''' <returns>Le nombre de repas</returns>
	''' <remarks></remarks>
	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _bAfficheMessageBox As Boolean) As Integer
		' The error box display is chosen by the caller. Borne, Elecom and host filters are
		' off, only-plateau is off and all authorised establishments are counted.
		Return GetNbPassages(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, -1, -1, False, 0, _bAfficheMessageBox)
	End Function

	''' <summary>
	''' A host id of -1 counts every host across the authorised establishments.
	''' </summary>
	Public Shared Function GetNbPassages(ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date) As Integer
		Return GetNbPassages(-1, _Acte, _Usage, _DateDebut, _DateFin, -1, -1)
	End Function

	Public Shared Function GetNbPassages(ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Elecom As TypeHote) As Integer
		Return GetNbPassages(-1, _Acte, _Usage, _DateDebut, _DateFin, -1, _Elecom)
	End Function
	Public Shared Function GetNbPassages(ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Elecom As TypeHote, ByVal _Etab_Id As Integer) As Integer
		Return GetNbPassages(-1, _Acte, _Usage, _DateDebut, _DateFin, -1, _Elecom, False, _Etab_Id)
	End Function

	''' <summary>
	''' Récupère le nombre de repas d'un HOTE pendant une période et avec une borne particulière
	''' </summary>
	''' <param name="_Hote_Id">Numéro de l'HOTE</param>
	''' <param name="_Acte">Type de l'acte : soit CAFETERIA ou SELF ou JETABLE</param>
	''' <param name="_Usage">Usage du repas</param>
	''' <param name="_DateDebut">Date de début</param>
	''' <param name="_DateFin">Date de Fin (peut être à vide auquel cas c'est la date du jour qui est prise en compte)</param>
	''' <param name="_Borne">Code de la borne</param>
	''' <returns>Le nombre de repas</returns>
	''' <remarks></remarks>
	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer) As Integer
		Return GetNbPassages(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, _Borne, -1)
	End Function

	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer, ByVal _Elecom As TypeHote) As Integer
		Return GetNbPassages(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, _Borne, _Elecom, False)
	End Function

	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer, ByVal _Elecom As TypeHote, ByVal _OnlyPlateauStd As Boolean) As Integer
		Return GetNbPassages(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, _Borne, _Elecom, _OnlyPlateauStd, 0)
	End Function

	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer, ByVal _Elecom As TypeHote, ByVal _OnlyPlateauStd As Boolean, ByVal _Etab_Id As Integer) As Integer
		' Passes True so that a query error is shown to the user.
		Return GetNbPassages(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, _Borne, _Elecom, _OnlyPlateauStd, _Etab_Id, True)
	End Function

	''' <summary>
	''' Récupère le "vrai" nombre de repas d'un HOTE pendant une période et avec une borne particulière
	''' en excluant les plateaux de ventes pourqu'ils ne soient pas comptabilisés.
	''' </summary>
	''' <param name="_Hote_Id">Numéro de l'HOTE</param>
	''' <param name="_Acte">Type de l'acte : soit CAFETERIA ou SELF ou JETABLE</param>
	''' <param name="_Usage">Usage du repas</param>
	''' <param name="_DateDebut">Date de début</param>
	''' <param name="_DateFin">Date de Fin (peut être à vide auquel cas c'est la date du jour qui est prise en compte)</param>
	''' <param name="_Borne">Code de la borne</param>
	''' <param name="_Elecom">Elecom, pour éviter de decrementer à ceux qui paye à l'heure</param>
	''' <param name="_OnlyPlateauStd">Dans le cas d'une archive à la réouverture d'une panière, seul les plateaux standards sont comptabilisés</param>
	''' <param name="_Etab_Id">Etablissement paramétre de la struture. Si 0, c'est toute la base</param>
	''' <param name="_bAfficheMessageBox">Affichage ou non de la messagebox en cas d'erreur</param>
	''' <returns>Le nombre de repas</returns>
	''' <remarks></remarks>
	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer, ByVal _Elecom As TypeHote, ByVal _OnlyPlateauStd As Boolean, ByVal _Etab_Id As Integer, ByVal _bAfficheMessageBox As Boolean) As Integer

		Dim strSQL As String
		strSQL = "SELECT COUNT(TSC_Journal.Journal_Num_Serie) AS NbPassage "
		strSQL += "FROM TSC_Journal "
		strSQL += "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
		strSQL += "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
		strSQL += "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
		strSQL += "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
		strSQL += " WHERE TSC_Journal.Journal_Passage_Ok "
		' -1 is the "no filter" value for _Hote_Id, _Borne and _Elecom. When a host is given,
		' _Etab_Id is ignored.
		If _Hote_Id <> -1 Then
			strSQL += "	AND TSC_Journal.Hote_Id = " & _Hote_Id & " "
		Else	' on compte que pour un etablissement
			' _Etab_Id = 0 widens the count to every establishment returned by
			' Autorisation.GetListEtab.
			If _Etab_Id <> 0 Then
				' A row matches through its host's establishment or through the establishment
				' of the distributor of its Jet. This is how rows whose host join finds no
				' TSF_Hote are still counted.
				strSQL += " AND (TSF_Hote.Etab_Id = " & _Etab_Id
				strSQL += "   OR TSF_JetDistrib.Etab_Id = " & _Etab_Id & ")"
			Else
				strSQL += " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ")"
				strSQL += "   OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & "))"

			End If
		End If
		' _OnlyPlateauStd only has an effect for Acte.Cafeteria. For other actes every row
		' counts.
		If _Acte = Acte.Cafeteria Then
			If _OnlyPlateauStd Then
				strSQL += vbTab + "AND TSC_JournalResto.JournalResto_Cft_Plateau "
			End If
		End If
		strSQL += "	AND TSC_Journal.Journal_Acte = " & _Acte & " "
		If _Usage <> Usage.Tous Then
			If _Usage <> -1 Then
				strSQL += "	AND TSC_Journal.Journal_Usage = " & _Usage & " "
			End If
		End If
		' The range is half-open: _DateDebut is included and _DateFin is excluded. Passing the
		' day after the last day counts that last day whole.
		strSQL += "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(_DateDebut.ToString) & " "
		' A _DateFin equal to Nothing removes the upper bound entirely, so every row from
		' _DateDebut onward counts.
		If _DateFin <> Nothing Then
			strSQL += "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(_DateFin.ToString) & " "
		End If
		If _Borne <> -1 Then
			strSQL += "	AND TSC_JournalResto.JournalResto_Borne = " & _Borne & " "
		End If
		' Filtering on Hote_Elecom drops rows whose host join finds no TSF_Hote, since the
		' NULL column cannot equal the value.
		If _Elecom <> -1 Then
			strSQL += "	AND TSF_Hote.Hote_Elecom = " & _Elecom & " "
		End If

		Dim DataSet_NbPassage As New DataSet
		If Variables.BDD.ExecuteSelect(strSQL, "NbPassage", DataSet_NbPassage) = False Then
			If _bAfficheMessageBox Then
				MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
			' A failed query returns 0, the same as a period with no meals.
			Return 0
		End If

		' COUNT without GROUP BY always returns exactly one row, so Rows(0) exists whenever
		' the query succeeds.
		Return DataSet_NbPassage.Tables(0).Rows(0)("NbPassage")
	End Function

	''' <summary>
	''' Counts only rows that carry an invoice. The arguments have the same meaning and sentinel
	''' values as in GetNbPassages.
	''' </summary>
	Public Shared Function GetNbPassagesFactures(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer, ByVal _Elecom As TypeHote, ByVal _OnlyPlateauStd As Boolean, ByVal _Etab_Id As Integer) As Integer

		Dim strSQL As String
		strSQL = "SELECT COUNT(TSC_Journal.Journal_Num_Serie) AS NbPassage "
		strSQL += "FROM TSC_Journal "
		strSQL += "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
		strSQL += "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
		strSQL += "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
		strSQL += "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
		strSQL += " WHERE TSC_Journal.Journal_Passage_Ok "

		' Only rows already linked to an invoice are counted. Otherwise the filters are the
		' same as in GetNbPassages.
		strSQL += "   AND TSC_JournalResto.Facture_Id IS NOT Null "

		If _Hote_Id <> -1 Then
			strSQL += "	AND TSC_Journal.Hote_Id = " & _Hote_Id & " "
		Else	' on compte que pour un etablissement
			If _Etab_Id <> 0 Then
				strSQL += " AND (TSF_Hote.Etab_Id = " & _Etab_Id
				strSQL += "   OR TSF_JetDistrib.Etab_Id = " & _Etab_Id & ")"
			Else
				strSQL += " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ")"
				strSQL += "   OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & "))"

			End If
		End If
		If _Acte = Acte.Cafeteria Then
			If _OnlyPlateauStd Then
				strSQL += vbTab + "AND TSC_JournalResto.JournalResto_Cft_Plateau "
			End If
		End If
		strSQL += "	AND TSC_Journal.Journal_Acte = " & _Acte & " "
		If _Usage <> Usage.Tous Then
			If _Usage <> -1 Then
				strSQL += "	AND TSC_Journal.Journal_Usage = " & _Usage & " "
			End If
		End If
		strSQL += "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(_DateDebut.ToString) & " "
		If _DateFin <> Nothing Then
			strSQL += "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(_DateFin.ToString) & " "
		End If
		If _Borne <> -1 Then
			strSQL += "	AND TSC_JournalResto.JournalResto_Borne = " & _Borne & " "
		End If
		If _Elecom <> -1 Then
			strSQL += "	AND TSF_Hote.Hote_Elecom = " & _Elecom & " "
		End If

		Dim DataSet_NbPassage As New DataSet
		If Variables.BDD.ExecuteSelect(strSQL, "NbPassage", DataSet_NbPassage) = False Then
			' Unlike GetNbPassages, the error box is always shown here before 0 is returned.
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return 0
		End If

		Return DataSet_NbPassage.Tables(0).Rows(0)("NbPassage")
	End Function

#Region "NB POINTS ET REPAS RESTANTS"
	''' <summary>
	''' Retourne le nombre de PTS de solde restant  en tenant compte du TARIF
	''' </summary>
	''' <param name="_Hote_Id">Numéro de l'HOTE</param>
	''' <param name="_Hote_EleCom">Type de l'HOTE</param>
	''' <param name="_Appli_Id">Numéro de l'application</param>
	''' <param name="_Usage">Code du repas</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_ResteSolde">Solde restant</param>
	''' <param name="_SoldeCompte">Solde du compte</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetNbPoints(ByVal _Hote_Id As Integer, _
											ByVal _Hote_EleCom As TypeHote, _
											ByVal _Appli_Id As Appli, _
											ByVal _Usage As Usage, _
											ByVal _Num_Borne As Integer, _
											ByRef _ResteSolde As Integer, _
											ByVal _SoldeCompte As Integer) As Integer

		' The balance is scaled by 100 before dividing by the tariff. Balances above about
		' 21.4 million overflow Integer and throw.
		Dim iSoldeCos As Integer = _SoldeCompte * 100	' solde contrat
		Dim iNbPoints As Integer
		Dim iTarif As Integer
		Data.GetTarif(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, iTarif)
		If iTarif <> 0 Then
			' "/" divides as floating point and the result is rounded to the nearest Integer.
			' For example, a balance of 5 with a tariff of 300 gives 500 / 300 = 1.67, so 2.
			iNbPoints = iSoldeCos / iTarif
			_ResteSolde = iNbPoints - iTarif
		Else
			' With a zero tariff no points are given, and _ResteSolde receives the balance
			' unchanged (500 / 100 = 5).
			iNbPoints = 0
			_ResteSolde = iSoldeCos / 100
		End If
		Return iNbPoints
	End Function

	Public Shared Function GetNbRepas(ByVal _Hote_Id As Integer, _
										ByVal _Hote_EleCom As TypeHote, _
										ByVal _Etab_Id As Integer, _
										ByVal _Appli_Id As Appli, _
										ByVal _Usage As Usage, _
										ByVal _Num_Borne As Integer, _
										ByRef _ResteSolde As Integer) As Integer
		Return GetNbRepas(_Hote_Id, _Hote_EleCom, _Etab_Id, _Appli_Id, _Usage, _Num_Borne, _ResteSolde, False)
	End Function

	''' <summary>
	''' Recupere le nombre de repas restant a partir du solde a afficher pour un HOTE
	''' </summary>
	''' <param name="_Hote_Id">Numéro de l'HOTE</param>
	''' <param name="_Hote_EleCom">Elecom</param>
	''' <param name="_Etab_Id">Numéro d'établissement</param>
	''' <param name="_Appli_Id">Numéro de l'application</param>
	''' <param name="_Usage">Code du repas</param>
	''' <param name="_Num_Borne">Numéro de la borne</param>
	''' <param name="_ResteSolde">Solde restant</param>
	''' <param name="_bRefusDejaAide">true = le repas a deja a permis d'aider -> alerte en rouge</param>
	''' <returns>Le nombre de repas restant</returns>
	''' <remarks>Méthode reliée à son homonyme dans la base en VB6</remarks>
	Public Shared Function GetNbRepas(ByVal _Hote_Id As Integer, _
										ByVal _Hote_EleCom As TypeHote, _
										ByVal _Etab_Id As Integer, _
										ByVal _Appli_Id As Appli, _
										ByVal _Usage As Usage, _
										ByVal _Num_Borne As Integer, _
										ByRef _ResteSolde As Integer, _
										ByVal _bRefusDejaAide As Boolean) As Integer

		Dim _CompteAffecte As CompteAffecte
		' Hosts of type Jetable, and applications other than Cafeteria and Self, leave
		' _CompteAffecte at its default enum value.
		Select Case _Appli_Id
			'--- CAFETERIA
			Case Appli.Cafeteria
				Select Case _Hote_EleCom
					Case TypeHote.Eleve
						_CompteAffecte = CompteAffecte.CafetEleves
					Case TypeHote.Commensal
						_CompteAffecte = CompteAffecte.CafetCommensaux
					Case TypeHote.Stagiaire
						_CompteAffecte = CompteAffecte.CafetStagiaires
				End Select
				'--- SELF
			Case Appli.Self
				Select Case _Hote_EleCom
					Case TypeHote.Eleve
						_CompteAffecte = CompteAffecte.SelfEleves
					Case TypeHote.Commensal
						_CompteAffecte = CompteAffecte.SelfCommensaux
					Case TypeHote.Stagiaire
						_CompteAffecte = CompteAffecte.SelfStagiaires
				End Select
		End Select

		Dim _Compte_Id4, _Solde As Integer
		' The balance is always read from the account returned for kind 4. That account
		' depends on the establishment and on the account mapping chosen above.
		_Compte_Id4 = Data.GetDefaultCompte(_Etab_Id, _CompteAffecte, 4)

		_Solde = Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)

		' The remaining-meal count itself is worked out from this balance by the overload that
		' takes a balance.
		Return GetNbRepas(_Hote_Id, _Hote_EleCom, _Appli_Id, _Usage, _Num_Borne, _ResteSolde, _Solde, _bRefusDejaAide)

	End Function

#End Region

End Class
