' Shared helpers on the Data class that run SQL through the shared BDD object and translate
' between the application's enumerations. The transaction helpers must be used in order:
' CommencerTransaction opens the connection and begins a transaction, and FinirTransaction or
' AnnulerTransaction then commits or rolls back and closes it. Their failures go through
' GererRetourErreur, which throws by default or shows a message box and returns a value. The query
' helpers build SQL by concatenating values, and on failure they show BDD.ErrorMessage or return a
' sentinel such as False, Nothing, -1 or an empty string. The Select Case helpers are pure
' mappings between Appli, Acte, Anomalie, Majoration and CompteAffecte and do no database work.
Option Explicit On

Imports System.Data.SqlClient
Imports VELRELIA.Conversion
Imports VELRELIA.Ressources
Imports VELRELIA.Protocole.Socket.Transfert
Imports VELRELIA.Message
Imports VELRELIA.DataClass.DataColumns
Imports VELRELIA.DataClass.DataTables
Imports VELRELIA.Environnement

Partial Public Class Data

#Region "Champs privés"

	''' <summary>
	''' Resource managers for the Rapport and Anomalie string tables, read from the assembly that
	''' defines Ressources.Ressources. They are created once and shared by every caller of the
	''' class.
	''' </summary>
	Private Shared rmErreur As New Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(Ressources.Ressources).Assembly)
	Private Shared rmAnomalie As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(Ressources.Ressources).Assembly)

#End Region

#Region "Fonctions partagées"
	'****************************************************************************************************
	' Description: Commence une transaction sur la base
	' Remarque	 : None
	'****************************************************************************************************
	Public Shared Function CommencerTransaction(Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean
		' The connection must be open before a transaction can begin. Passing False as the return
		' value means that, when the caller asks for a message box instead of an exception, the
		' method reports failure as False.
		If Not BDD.Open() Then
			Return CType(GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox), Boolean)
		End If

		' This runs only once Open has succeeded. A failure here is reported the same way as a
		' failed Open.
		If Not (BDD.BeginTransaction()) Then
			Return CType(GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox), Boolean)
		End If

		Return True
	End Function

	'****************************************************************************************************
	' Description: Termine une transaction sur la base
	' Remarque	 : None
	'****************************************************************************************************
	Public Shared Function FinirTransaction(Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean
		' The commit comes before Close, and Close is reached only if the commit succeeded. A
		' failed commit returns False or throws, depending on the flag, without calling Close.
		If Not (BDD.CommitTransaction()) Then
			Return CType(GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox), Boolean)
		End If

		If Not BDD.Close() Then
			Return CType(GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox), Boolean)
		End If

		Return True
	End Function

	'****************************************************************************************************
	' Description: Annule une transaction sur la base
	' Remarque	 : None
	'****************************************************************************************************
	Public Shared Function AnnulerTransaction(Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean
		' This mirrors FinirTransaction. The rollback is attempted first, and the connection is
		' closed only if the rollback succeeded.
		If Not (BDD.RollbackTransaction()) Then
			Return CType(GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox), Boolean)
		End If

		If Not BDD.Close() Then
			Return CType(GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox), Boolean)
		End If

		Return True
	End Function

	'****************************************************************************************************
	' Description: Associe le droit resto DroitResto_Id à l'utilisateur Hote_Id
	' Remarque	 : None
	'****************************************************************************************************
	Public Shared Function InsertHoteDroitResto(ByVal Hote_Id As Integer, ByVal DroitResto_Id As Integer) As Boolean
		' The method is idempotent. It looks for an existing (Hote_Id, DroitResto_Id) pair and
		' inserts only when none is found, so calling it twice with (5, 2) leaves a single row.
		' Unlike most helpers here, its failures return False without showing a message.
		Dim ds As New DataSet
		Dim sRequete As String

		' Recherche de l'association dans la table TSF_HoteDroitResto
		sRequete = " SELECT * FROM TSF_HoteDroitResto"
		sRequete &= " WHERE Hote_Id = " & CStr(Hote_Id)
		sRequete &= " AND DroitResto_Id = " & CStr(DroitResto_Id)

		If Not BDD.ExecuteSelect(sRequete, "DroitResto", ds) Then
			Return False
		End If

		' An empty result means the pair is not yet associated. If one or more rows are found,
		' nothing is written and the method still returns True.
		If ds.Tables(0).Rows.Count = 0 Then
			' Ajout de l'association
			sRequete = " INSERT INTO TSF_HoteDroitResto"
			sRequete &= " (DroitResto_Id, Hote_Id"
			sRequete &= " ) VALUES ( "
			sRequete &= CStr(DroitResto_Id) & ","
			sRequete &= CStr(Hote_Id)
			sRequete &= ")"

			If Not BDD.ExecuteInsert(sRequete) Then
				Return False
			End If
		End If

		Return True
	End Function

	'****************************************************************************************************
	' Description: Supprime tous les droits resto associés à l'utilisateur _Hote_Id
	' Remarque	 : None
	'****************************************************************************************************
	Public Shared Function DeleteHoteDroitResto(ByVal _Hote_Id As Integer) As Boolean
		' Appli.Toutes means no application filter, so every right of the host is removed.
		Return DeleteHoteDroitResto(_Hote_Id, Appli.Toutes)
	End Function

	'****************************************************************************************************
	' Description: Supprime tous les droits resto associés à l'utilisateur _Hote_Id, pour l'application _Appli_Id
	' Remarque	 : None
	'****************************************************************************************************
	Public Shared Function DeleteHoteDroitResto(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli) As Boolean
		Dim sRequete As String = ""

		' Supprime des droits resto dans la table TSF_HoteDroitResto
		sRequete = "  DELETE FROM TSF_HoteDroitResto "
		sRequete &= " WHERE Hote_Id = " & _Hote_Id

		' For a specific application, the subquery limits the delete to rights whose
		' TSF_DroitResto row carries that Appli_Id, given as its integer value. Rights of other
		' applications are kept.
		If _Appli_Id <> Appli.Toutes Then
			sRequete &= " AND DroitResto_Id IN (SELECT DroitResto_Id FROM TSF_DroitResto WHERE Appli_Id = " & CInt(_Appli_Id) & ")"
		End If

		If Not BDD.ExecuteDelete(sRequete) Then
			System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
			Return False
		End If

		Return True
	End Function

	'****************************************************************************************************
	' Description: Associe le CMC7 à la table HoteRib si il n'y est pas déjà
	' Remarque	 : None
	'****************************************************************************************************
	Public Shared Function AssocierCMC7SiBesoin(ByVal HoteId As Integer, ByVal sPisteCMC7 As String) As Boolean
		Dim ds As New DataSet
		Dim sRequete As String

     ' A host already holds this CMC7 in one of two cases: a stored CMC7 row equals the whole
     ' line, or a stored plain RIB row (HoteRib_Cmc7 = False) has characters 14 to 21 equal to
     ' characters 24 to 31 of the line. SQL Substring counts from 1, while .NET Substring(23, 8)
     ' counts from 0, so both take the 24th to 31st characters of the CMC7 line. The line must be
     ' at least 31 characters long, or Substring throws before any query runs.
     sRequete = "SELECT HoteRib_Rib FROM TSC_HoteRib "
     sRequete &= " WHERE Hote_Id = " & CStr(HoteId)
     sRequete &= "   AND ("
     sRequete &= "         (HoteRib_Rib = " & VELRELIA.Conversion.Convert.ToTxtBDD(sPisteCMC7) & " AND HoteRib_Cmc7 = True)"
     sRequete &= "         OR"
     sRequete &= "         (Substring(HoteRib_Rib From 14 For 8) = " & VELRELIA.Conversion.Convert.ToTxtBDD(sPisteCMC7.Substring(23, 8)) & " AND HoteRib_Cmc7 = False)"
     sRequete &= "       )"

     If Not BDD.ExecuteSelect(sRequete, "HoteRib", ds) Then
       System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
       Return False
     End If

     ' A new row is inserted only when no match was found. The id comes from the database function
     ' NextId, and the row is stored as a CMC7 line that is not the host's principal RIB.
     If ds.Tables(0).Rows.Count = 0 Then
       ' Ajout du CMC7 dans la table HoteRib
       sRequete = "INSERT INTO TSC_HoteRib "
       sRequete &= "(HoteRib_Id, Hote_Id, HoteRib_Rib, HoteRib_Rib_Principal, HoteRib_Cmc7) "
       sRequete &= "VALUES ("
       sRequete &= "NextId('TSC_HoteRib'), "
       sRequete &= CStr(HoteId) & ", "
       sRequete &= VELRELIA.Conversion.Convert.ToTxtBDD(sPisteCMC7) & ", "
       sRequete &= "False, True)"

       If Not (BDD.ExecuteInsert(sRequete)) Then
         System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
         Return False
       End If
     End If

     Return True
	End Function

	''' <summary>
	''' The account number is compared against 8-character slices. For plain RIB rows the slice
	''' starts at position 14, and for CMC7 rows it starts at position 24, which is the same
	''' position AssocierCMC7SiBesoin uses. Results are limited to non-deleted hosts in the
	''' establishments returned by Autorisation.GetListEtab. DISTINCT collapses duplicates when a
	''' host has several matching RIB rows.
	''' </summary>
	Public Shared Function FindCMC7(ByVal NumCompte As String) As DataTable
		Dim ds As DataSet = Nothing
		Dim sRequete As String

		sRequete = "SELECT DISTINCT TSC_HoteRib.Hote_Id, TSF_Hote.Etab_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, Hote_Elecom, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib "
		sRequete &= " FROM  TSC_HoteRib "
		sRequete &= "   INNER JOIN TSF_Hote ON TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id"
		sRequete &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
		sRequete &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
		sRequete &= " WHERE TSF_Hote.Hote_Supprime = False "
		sRequete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
		sRequete &= "   AND "
		sRequete &= "   ("
		sRequete &= "      (Substring(HoteRib_Rib From 14 For 8) = " & Conversion.Convert.ToTxtBDD(NumCompte) & " AND HoteRib_Cmc7 = False)"
		sRequete &= "      OR"
		sRequete &= "      (Substring(HoteRib_Rib From 24 For 8) = " & Conversion.Convert.ToTxtBDD(NumCompte) & " AND HoteRib_Cmc7 = True)"
		sRequete &= "   )"
		If Not BDD.ExecuteSelect(sRequete, "Rib", ds) Then
			System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
			Return Nothing
		End If

		' Both a query failure and an empty result return Nothing rather than an empty table, so
		' callers must test for Nothing before reading rows.
		If ds.Tables("Rib").Rows.Count = 0 Then
			Return Nothing
		End If

		Return ds.Tables("Rib")
	End Function

	''' <summary>
	''' The trigger name is inserted into the ALTER TABLE statement exactly as given, and the
	''' statement always targets TSC_Journal. The Boolean result is whatever BDD.ExecuteCommand
	''' reports.
	''' </summary>
	Public Shared Function EnableTrigger(ByVal TriggerName As String, ByVal Enable As Boolean) As Boolean
		Dim sRequete As String

		If Enable Then
			sRequete = "ALTER TABLE TSC_Journal ENABLE TRIGGER " & TriggerName & ";"
		Else
			sRequete = "ALTER TABLE TSC_Journal DISABLE TRIGGER " & TriggerName & ";"
		End If

		Return BDD.ExecuteCommand(sRequete)
	End Function

	''' <summary>
	''' The flag defaults to True, so callers that omit it get an exception carrying the message.
	''' Otherwise the message box is shown and returnValue is handed back as an Object, which
	''' callers convert with CType.
	''' </summary>
	Public Shared Function GererRetourErreur(ByVal sMessageErreur As String, ByVal returnValue As Object, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Object
		If bThrowExceptionAuLieuDeMessageBox Then
			Throw New Exception(sMessageErreur)
		Else
			System.Windows.Forms.MessageBox.Show(sMessageErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
			Return returnValue
		End If
	End Function

	''' <summary>
	''' Converts a comma-separated list of numeric Appli ids into a comma-separated list of numeric
	''' Acte ids, keeping the order. Each item goes through the enum overload below. An empty input
	''' returns an empty string, and a non-numeric item makes CInt throw.
	''' </summary>
	Public Shared Function GetActe(ByVal _ListAppli As String) As String
		Dim sActe As String = ""
		If _ListAppli.Equals(String.Empty) Then Return ""
		Dim sAppli As String
		For Each sAppli In _ListAppli.Split(","c)
			If Not sActe.Equals(String.Empty) Then sActe &= ","
			sActe &= CInt(GetActe(CType(CInt(sAppli), Appli)))
		Next
		Return sActe
	End Function

	''' <summary>
	''' Only four applications are mapped. Any other Appli value falls out of the Select and the
	''' function returns Nothing, which is the Acte value zero.
	''' </summary>
	Public Shared Function GetActe(ByVal _Appli As Appli) As Acte
		Select Case _Appli
			Case Appli.Self
				Return Acte.Self
			Case Appli.Cafeteria
				Return Acte.Cafeteria
			Case Appli.Acces
				Return Acte.Acces
			Case Appli.Photocopie
				Return Acte.Photocopie
		End Select
	End Function

	''' <summary>
	''' Carte_oubliee and Carte_Distribuee_Kiosk both map to the same anomaly. Unlisted Majoration
	''' values return Nothing, which is the Anomalie value zero.
	''' </summary>
	Public Shared Function GetAnomalie(ByVal _Majoration As Majoration) As Anomalie
		Select Case _Majoration
			Case Majoration.Repas_non_prevu
				Return Anomalie.Repas_non_prevu
			Case Majoration.Repas_non_reserve
				Return Anomalie.Repas_non_reserve
			Case Majoration.Passage_multiple_non_autorise
				Return Anomalie.Passage_multiple
			Case Majoration.Carte_oubliee, Majoration.Carte_Distribuee_Kiosk
				Return Anomalie.Carte_oubliee
			Case Majoration.Repas_reserve_non_consomme
				Return Anomalie.Repas_reserve_non_consomme
			Case Majoration.Quota_atteint
				Return Anomalie.Quota_atteint
		End Select
	End Function

	''' <summary>
	''' Finds the latest journal date that is earlier than one second before GetDateArchive,
	''' considering only rows with a NULL Jet_Id, and returns the school-year label for that date. A
	''' query failure returns Nothing, but no qualifying row returns an empty string, so callers can
	''' tell the two cases apart.
	''' </summary>
	Public Shared Function GetAnneeArchivable() As String
		Dim ds As New DataSet
		Dim sRequete As String

		sRequete = " SELECT Date(Max(Journal_Date_Heure_Action))"
		sRequete &= " FROM TSC_Journal"
		sRequete &= " WHERE Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(CStr(GetDateArchive().AddSeconds(-1)))
		sRequete &= "   AND Jet_Id IS NULL "

		If Not BDD.ExecuteSelect(sRequete, "Annee", ds) Then
			System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
			Return Nothing
		End If

		' Max over zero rows still yields one row holding NULL, so the IsDBNull test is what
		' actually detects that there is no archivable data.
		If ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
			Return GetAnneeScolaire(CType(ds.Tables(0).Rows(0)(0), Date))
		Else
			Return ""
		End If
	End Function

	Public Shared Function GetAnneeScoId(ByVal TheDate As Date) As Integer
		Dim ds As New DataSet
		Dim sRequete As String

		' Date.MinValue stands for "now", so an unset date resolves to the current school year.
		If TheDate = Date.MinValue Then TheDate = Now

		sRequete = "  SELECT AnneeSco_Id "
		sRequete &= " FROM TSC_AnneeSco "
		sRequete &= " WHERE AnneeSco_Annee_Sco = " & Conversion.Convert.ToTxtBDD(GetAnneeScolaire(TheDate))

		' Both a query failure and an unknown school-year label return -1.
		If Not BDD.ExecuteSelect(sRequete, "AnneeScoId", ds) Then
			Return -1
		End If

		If ds.Tables("AnneeScoId").Rows.Count > 0 Then
			Return CInt(ds.Tables("AnneeScoId").Rows(0)("AnneeSco_Id"))
		Else
			Return -1
		End If
	End Function

	Public Shared Function GetAnneeScoIdFromPeriode(ByVal Periode_Id As Integer) As Integer
		Dim ds As New DataSet
		Dim sRequete As String

		sRequete = "  SELECT AnneeSco_Id "
		sRequete &= " FROM TSC_Periode "
		sRequete &= " WHERE Periode_Id = " & Periode_Id

		If Not BDD.ExecuteSelect(sRequete, "AnneeScoId", ds) Then
			Return -1
		End If

		' A Periode_Id with no row gives -1, the same value used for a failed query.
		If ds.Tables("AnneeScoId").Rows.Count > 0 Then
			Return CInt(ds.Tables("AnneeScoId").Rows(0)("AnneeSco_Id"))
		Else
			Return -1
		End If
	End Function

	Public Shared Function GetAnneeScolaire(ByVal TheDate As Date) As String
		' The school year starts in the month stored in the MoisDebutAnneeSco parameter. With a
		' start month of 9, October of year Y gives "Y/Y+1" and March of year Y gives "Y-1/Y". In
		' both branches, + and - bind tighter than &, so the year arithmetic is numeric before the
		' text is concatenated.
		If TheDate.Month >= CType(ListParametre("MoisDebutAnneeSco").Parametre_Valeur, Double) Then
			Return TheDate.Year & "/" & TheDate.Year + 1
		Else
			Return TheDate.Year - 1 & "/" & TheDate.Year
		End If
	End Function

	Public Shared Function GetAllCodageEtab() As ArrayList
		Dim drw As DataRow
		Dim ds As New DataSet
		Dim sRequete As String
		Dim MyArray As New ArrayList
		Dim CodageCarte As String

		' The LEFT JOIN returns one row per coding range for each establishment, or a single row
		' with NULL range columns when an establishment has none.
		sRequete = "SELECT EtabConfig_Codage, EtabConfig_Codage_Multi, CodageCarte_Codage, CodageCarte_Debut, CodageCarte_Fin "
		sRequete &= "FROM TSF_EtabConfig "
		sRequete &= "LEFT JOIN ZZZ_CodageCarte ON TSF_EtabConfig.Etab_Id = ZZZ_CodageCarte.Etab_Id "

		If Not BDD.ExecuteSelect(sRequete, "CodageCarte", ds) Then
			System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
		Else
			CodageCarte = String.Empty
			For Each drw In ds.Tables("CodageCarte").Rows
				' A multi-coding establishment contributes each joined CodageCarte_Codage value,
				' and the others contribute their single EtabConfig_Codage. SiDbNull turns NULL
				' values into an empty string.
				If drw("EtabConfig_Codage_Multi") = True Then
					CodageCarte = Conversion.Convert.SiDbNull(drw("CodageCarte_Codage"), Conversion.Convert.RetourDbNull.ZeroLength)
				Else
					CodageCarte = Conversion.Convert.SiDbNull(drw("EtabConfig_Codage"), Conversion.Convert.RetourDbNull.ZeroLength)
				End If

				' IndexOf makes the list free of duplicates, because the same coding repeats
				' across joined rows. If the query fails, a message is shown and an empty list is
				' returned.
				If CodageCarte IsNot String.Empty And MyArray.IndexOf(CodageCarte) = -1 Then
					MyArray.Add(CodageCarte)
				End If
			Next
		End If
		Return MyArray
	End Function

	''' <summary>
	''' Retourne la liste des établissements ayant pouvant disposer de ce numéro de carte à distribuer.
	''' L'information passée par paramètre est le codage et le numéro de la carte
	''' La fonction retourne chaque établissement ayant ce numéro de carte dans ses plages de carte.
	''' </summary>
	''' <param name="_Codage">Codage de la carte à chercher</param>
   ''' <param name="_NumCarte">Numéro de la carte à chercher</param>
	''' <param name="_Etabs">Liste des établissements ayant ce numéro de carte à leur disposition</param>
   Public Shared Sub GetEtabCanHasCarte(ByVal _Codage As String, ByVal _NumCarte As String, ByRef _Etabs As String)
     ' The card number must be exactly 8 characters long. CInt then requires it to be numeric and
     ' throws otherwise.
     If _NumCarte.Length <> 8 Then
       _Etabs = ""
       Exit Sub
     End If

     Dim iNumCarte As Integer = CInt(_NumCarte)

     Dim ds As New DataSet
     Dim sRequete As String
     Dim MyArray As New ArrayList

		' The range bounds are cast to Integer in SQL so that the in-memory filters below compare
		' numbers rather than text.
		sRequete = "SELECT TSF_EtabConfig.Etab_Id, EtabConfig_Codage, EtabConfig_Codage_Multi, CodageCarte_Codage, CAST(CodageCarte_Debut AS Integer) As CodageCarte_Debut, CAST(CodageCarte_Fin AS Integer) As CodageCarte_Fin, EtabInfos_Code_2p5 "
     sRequete &= "FROM TSF_EtabConfig "
		sRequete &= "LEFT JOIN ZZZ_CodageCarte ON TSF_EtabConfig.Etab_Id = ZZZ_CodageCarte.Etab_Id "
		sRequete &= "INNER JOIN TSF_Etab ON TSF_EtabConfig.Etab_Id = TSF_Etab.Etab_Id "
		sRequete &= "INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "

     If Not BDD.ExecuteSelect(sRequete, "CodageCarte", ds) Then
       System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
       _Etabs = ""
       Exit Sub
     End If

     If ds.Tables("CodageCarte").Rows.Count = 0 Then
       _Etabs = ""
       Exit Sub
     End If

     Dim Request As String = String.Empty

     'Gestion multi codage
     Request = "CodageCarte_Debut <= " & iNumCarte & " "
		Request &= "AND CodageCarte_Fin >= " & iNumCarte & " "
		Request &= "AND EtabConfig_Codage_Multi "
		Request &= "AND CodageCarte_Codage = '" & _Codage & "' "

		' DataTable.Select evaluates the filter in memory over the rows already loaded. This first
		' pass keeps multi-coding establishments whose range for the requested coding contains the
		' card number, with both bounds inclusive.
		Dim resArray() As DataRow = ds.Tables("CodageCarte").Select(Request)

		' The mono-coding rule is tried only when no multi-coding range matched. It keeps
		' establishments whose single coding matches and whose 2p5 code ends with the card's first
		' three characters; for card 12345678, the filter is LIKE '%123'.
		If resArray.Length = 0 Then
			'Gestion codage sans choix (mono codage)
			Request = "NOT EtabConfig_Codage_Multi "
			Request &= "AND EtabConfig_Codage = '" & _Codage & "' "
			Request &= "AND EtabInfos_Code_2p5 LIKE '%" & _NumCarte.Substring(0, 3) & "'"

			resArray = ds.Tables("CodageCarte").Select(Request)
			If resArray.Length = 0 Then
				_Etabs = ""
				Exit Sub
			End If
		End If

		' Ids are appended to the existing value of the ByRef _Etabs rather than to a cleared
		' string. The comma-wrapped IndexOf test skips ids that are already present, so an id such
		' as 1 is not mistaken for part of 12.
		For Each row As DataRow In resArray
			If ("," & _Etabs & ",").IndexOf("," & row("Etab_Id").ToString() & ",") = -1 Then
				If _Etabs.Length > 0 Then _Etabs &= ","
				_Etabs &= row("Etab_Id").ToString()
			End If
		Next
	End Sub

	''' <summary>
	''' The principal establishment is the one with the smallest key in Variables.ListEtabConfig,
	''' whose Long keys are converted to Integer in the loop. The ByRef id, name, code and RNE are
	''' assigned only on success, while _sRapport always receives either an explanation or an empty
	''' string. Any exception is caught, and its message becomes the report.
	''' </summary>
	Public Shared Function GetEtabPrincipalInfos(ByRef _EtabId As Integer, ByRef _EtabNom As String, ByRef _Code2p5 As Integer, ByRef _EtabRNE As String, ByRef _sRapport As String) As Boolean
		Dim sCode2p5 As String = "0000"
		Dim sText As String = ""
		Try
			Dim listEtab As Dictionary(Of Long, DataClass.TSF_EtabConfig) = Variables.ListEtabConfig

			Dim etabPrincipalId As Integer = -1

			For Each _EtabId2 As Integer In listEtab.Keys
				If etabPrincipalId = -1 OrElse etabPrincipalId > _EtabId2 Then etabPrincipalId = _EtabId2
			Next

			If etabPrincipalId = -1 Then
				_sRapport = "Votre base de données ne contient aucun établissement."
				Return False
			End If

			sCode2p5 = listEtab(etabPrincipalId).EtabInfos_Code_2p5

			Dim Code2p5 As Integer = 0
			' The 2p5 code must parse as an integer of at least 1. A value such as "0000" or a
			' non-numeric code fails with the client-code message.
			If Not Integer.TryParse(sCode2p5, Code2p5) OrElse Code2p5 < 1 Then
				_sRapport = "Le code client VELRELIA configuré est incorrect."
				Return False
			End If

			Dim EtabNom As String = listEtab(etabPrincipalId).Etab_Nom
			If Not Integer.TryParse(sCode2p5, Code2p5) OrElse Code2p5 < 1 Then
				_sRapport = "Le code client VELRELIA configuré est incorrect."
				Return False
			End If

			Dim EtabRNE As String = listEtab(etabPrincipalId).EtabInfos_Num_Etab

			_EtabId = etabPrincipalId
			_EtabNom = EtabNom
			_Code2p5 = Code2p5
			_EtabRNE = EtabRNE
			_sRapport = ""
			Return True
		Catch ex As Exception
			_sRapport = ex.Message
		End Try
		Return False
	End Function

	Public Shared Function GetEtabCodePostal(ByVal _EtabId As Integer) As String
		Dim sCodePostal As String = ""

		Try
			' Any exception, such as an unknown establishment id or a missing postal code, is
			' swallowed and yields an empty string.
			sCodePostal = Variables.ListEtabConfig(_EtabId).EtabInfos_Cp.Trim
		Catch
			sCodePostal = ""
		End Try

		Return sCodePostal
	End Function

	''' <summary>
	''' This is the reverse of GetActe and also maps Retard. Unlisted Acte values return Nothing,
	''' which is the Appli value zero.
	''' </summary>
	Public Shared Function GetAppli(ByVal _Acte As Acte) As Appli
		Select Case _Acte
			Case Acte.Acces : Return Appli.Acces
			Case Acte.Self : Return Appli.Self
			Case Acte.Cafeteria : Return Appli.Cafeteria
			Case Acte.Retard : Return Appli.Retard
			Case Acte.Photocopie : Return Appli.Photocopie
		End Select
	End Function

	''' <summary>
	''' Value is a bit mask of Self terminals, with one bit per terminal from 1 to the
	''' Appli_Nb_Bornes_Used count of ListAppli.Item(1), each tested with IsBitTrue. The selected
	''' numbers are joined with "-". For example, terminals 1 and 3 set out of 4 gives "1-3". The
	''' ByRef libelleBorne is appended to in the same way, so a non-empty value from the caller is
	''' kept and extended.
	''' </summary>
	Public Shared Function GetBorneSelf(ByVal Value As Integer, Optional ByRef libelleBorne As String = "") As String
		Dim iBorne As Integer
		Dim iNbBorne As Integer
		Dim sBorne As String = String.Empty
		Dim sLibBorne As String
		Dim nbChecked As Integer
		Dim NBornes_Used As Integer

		NBornes_Used = ListAppli.Item(1).Appli_Nb_Bornes_Used
		For iBorne = 1 To NBornes_Used
			If Conversion.Convert.IsBitTrue(Value, iBorne) Then
				If Not sBorne.Equals(String.Empty) Then sBorne &= "-"
				If Not libelleBorne.Equals(String.Empty) Then libelleBorne &= "-"
				nbChecked += 1
				sBorne &= iBorne

				sLibBorne = ListLibBorne.GetLibBorne(Appli.Self, iBorne, LibBorne.TypeAffichage.LibSeul)
				' A terminal without a label still adds its "-" separator, which leaves an empty
				' segment in the label string.
				libelleBorne &= IIf(sLibBorne.Length = 0, "", sLibBorne)
			End If
		Next

		' A zero mask and a mask selecting every used terminal both display as "Toutes", and the
		' label is replaced the same way.
		If Value = 0 OrElse nbChecked = NBornes_Used Then
			sBorne = "Toutes"
			libelleBorne = sBorne
		End If

		Return sBorne
	End Function

	Public Shared Function GetCompteAffect(ByVal _Compte_Id As Integer) As Appli
		Return GetCompteAffectAppli(_Compte_Id, -1)
	End Function

	''' <summary>
	''' Picks the accounting assignment from the pair (application, host type). For example,
	''' (Cafeteria, Stagiaire) gives CafetStagiaires. Any pair not listed, such as Appli.Retard,
	''' falls through to -1 cast to CompteAffecte.
	''' </summary>
	Public Shared Function GetCompteAffect(ByVal Appli_Id As Appli, ByVal Hote_Elecom As TypeHote) As CompteAffecte
		Select Case Appli_Id
			Case Appli.Self
				Select Case Hote_Elecom
					Case TypeHote.Eleve : Return CompteAffecte.SelfEleves
					Case TypeHote.Commensal : Return CompteAffecte.SelfCommensaux
					Case TypeHote.Stagiaire : Return CompteAffecte.SelfStagiaires
					Case TypeHote.Jetable : Return CompteAffecte.SelfJetables
				End Select
			Case Appli.Cafeteria
				Select Case Hote_Elecom
					Case TypeHote.Eleve : Return CompteAffecte.CafetEleves
					Case TypeHote.Commensal : Return CompteAffecte.CafetCommensaux
					Case TypeHote.Stagiaire : Return CompteAffecte.CafetStagiaires
					Case TypeHote.Jetable : Return CompteAffecte.CafetJetables
				End Select
			Case Appli.Photocopie
				Select Case Hote_Elecom
					Case TypeHote.Eleve : Return CompteAffecte.PhotocopEleves
					Case TypeHote.Commensal : Return CompteAffecte.PhotocopCommensaux
					Case TypeHote.Stagiaire : Return CompteAffecte.PhotocopStagiaires
					Case TypeHote.Jetable : Return CompteAffecte.PhotocopJetables
				End Select
			Case Appli.Acces
				Select Case Hote_Elecom
					Case TypeHote.Eleve : Return CompteAffecte.AccesEleves
					Case TypeHote.Commensal : Return CompteAffecte.AccesCommensaux
					Case TypeHote.Stagiaire : Return CompteAffecte.AccesStagiaires
					Case TypeHote.Jetable : Return CompteAffecte.AccesJetables
				End Select
			Case Appli.ArticleAVendre
				Select Case Hote_Elecom
					Case TypeHote.Eleve : Return CompteAffecte.ArticleAVendreEleves
					Case TypeHote.Commensal : Return CompteAffecte.ArticleAVendreCommensaux
					Case TypeHote.Stagiaire : Return CompteAffecte.ArticleAVendreStagiaires
					Case TypeHote.Jetable : Return CompteAffecte.ArticleAVendreJetables
				End Select
		End Select
		Return CType(-1, CompteAffecte)
	End Function

	''' <summary>
	''' Reads the application of an account whose Compte_Cpt_Affect starts with "4". An _Etab_Id of
	''' zero or below drops the establishment filter, and only the first row is used.
	''' </summary>
	Public Shared Function GetCompteAppli(ByVal _Compte_Id As Integer, ByVal _Etab_Id As Integer) As Appli
		Dim ds As DataSet
		Dim Appli_Id As Appli
		Dim sRequete As String

		ds = New DataSet
		Appli_Id = CType(-1, Appli)

		sRequete = " SELECT Appli_Id"
		sRequete &= " FROM Tsc_Compte"
		sRequete &= " INNER JOIN Tsc_CompteEtab ON Tsc_CompteEtab.Compte_Id = TSC_Compte.Compte_Id"
		sRequete &= " WHERE Tsc_Compte.Compte_Id = " & _Compte_Id

		If _Etab_Id > 0 Then
			sRequete &= " AND Tsc_CompteEtab.Etab_Id = " & _Etab_Id
		End If
		sRequete &= " AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' "

		' The result stays -1 when the query fails, when no row is found, or when Appli_Id is
		' NULL.
		If Not (BDD.ExecuteSelect(sRequete, "Liste", ds)) Then
			System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
		ElseIf ds.Tables(0).Rows.Count > 0 Then
			If Not IsDBNull(ds.Tables(0).Rows(0)("Appli_Id")) Then
				Appli_Id = CType(CInt(ds.Tables(0).Rows(0)("Appli_Id")), Appli)
			End If
		End If

		Return Appli_Id
	End Function

	''' <summary>
	''' This inverts GetCompteAffect: each group of four per-host-type accounts maps back to its
	''' application, so GetCompteAffect(Appli.Self, TypeHote.Eleve) followed by this function
	''' returns Appli.Self. Bail and CautionCle map to Bail and GestClef, and anything else maps to
	''' -1.
	''' </summary>
	Public Shared Function GetCompteAffectAppli(ByVal CptAffect As CompteAffecte) As Appli
		Dim AppliRetour As Appli = CType(-1, Appli)

		Select Case CptAffect
			Case CompteAffecte.SelfEleves, CompteAffecte.SelfStagiaires, CompteAffecte.SelfCommensaux, CompteAffecte.SelfJetables
				AppliRetour = Appli.Self
			Case CompteAffecte.CafetEleves, CompteAffecte.CafetStagiaires, CompteAffecte.CafetCommensaux, CompteAffecte.CafetJetables
				AppliRetour = Appli.Cafeteria
			Case CompteAffecte.PhotocopEleves, CompteAffecte.PhotocopStagiaires, CompteAffecte.PhotocopCommensaux, CompteAffecte.PhotocopJetables
				AppliRetour = Appli.Photocopie
			Case CompteAffecte.ArticleAVendreEleves, CompteAffecte.ArticleAVendreStagiaires, CompteAffecte.ArticleAVendreCommensaux, CompteAffecte.ArticleAVendreJetables
				AppliRetour = Appli.ArticleAVendre
			Case CompteAffecte.AccesEleves, CompteAffecte.AccesStagiaires, CompteAffecte.AccesCommensaux, CompteAffecte.AccesJetables
				AppliRetour = Appli.Acces
			Case CompteAffecte.Bail
				AppliRetour = Appli.Bail
			Case CompteAffecte.CautionCle
				AppliRetour = Appli.GestClef
			Case Else
				AppliRetour = CType(-1, Appli)
		End Select

		Return AppliRetour
	End Function

#End Region

End Class
