' Counts, checks and inserts RTD_Retard rows and loads one row's details, building every SQL
' statement as a concatenated string run through Variables.BDD or a supplied BddNpgsql connection.
' The overloads of each operation funnel into one full-parameter version. In those versions -1
' means "no host filter", "no type filter" or "let the database assign the id", and Etab_Id 0
' means "no single establishment". Database failures are shown in a message box and turned into a
' fixed return value (0, False), so callers cannot tell an error from an empty result. InfosRetard
' runs its own query once, at construction, and exposes the row read-only.
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.Environnement
Imports VELRELIA.DateTime

Public Class Retard
	''' <summary>
	''' Read only by IsInRetard, which fetches the message under key "23" for the report.
	''' </summary>
	Private Shared rmAnomalie As New System.Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(Ressources.Ressources).Assembly)

#Region "GetNbPassages"
	''' <summary>
	''' Counts for one host; host id wins over any establishment filter, so the 0 passed here is
	''' never used.
	''' </summary>
	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _DateDebut As Date, ByVal _DateFin As Date) As Integer
		Return Retard.GetNbPassages(_Hote_Id, _DateDebut, _DateFin, -1, 0)
	End Function

	''' <summary>
	''' Counts across hosts: with host id -1, _Etab_Id selects one establishment, or 0 falls back to
	''' the authorised list.
	''' </summary>
	Public Shared Function GetNbPassages(ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Elecom As TypeHote, ByVal _Etab_Id As Integer) As Integer
		Return Retard.GetNbPassages(-1, _DateDebut, _DateFin, _Elecom, _Etab_Id)
	End Function

	''' <summary>
	''' Counts distinct Retard_Num_Serie values, so several rows sharing a serial count once. The
	''' host filter takes precedence, then _Etab_Id, then Autorisation.GetListEtab. The window is
	''' half-open: with start 08:00 and end 12:00 a row at 08:00 counts and one at 12:00 does not.
	''' </summary>
	Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Elecom As TypeHote, ByVal _Etab_Id As Integer) As Integer
		Dim req As String
		Dim dsNbPassage As DataSet

		req = "SELECT COUNT(DISTINCT RTD_Retard.Retard_Num_Serie) AS NbPassage "
		req += "FROM RTD_Retard "
		req += "  INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = RTD_Retard.Hote_Id "
		' "WHERE True" lets every later condition begin with AND, whichever branches are added.
		req += "WHERE True "
		If _Hote_Id <> -1 Then
			req += vbTab & "AND RTD_Retard.Hote_Id = " & _Hote_Id & " "
		ElseIf _Etab_Id <> 0 Then
			req += " AND TSF_Hote.Etab_Id = " & _Etab_Id
		Else
			req += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
		End If
		req += vbTab & "AND RTD_Retard.Retard_Date_Heure >= " & Conversion.Convert.ToDateBDD(_DateDebut.ToString) & " "
		req += vbTab & "AND RTD_Retard.Retard_Date_Heure < " & Conversion.Convert.ToDateBDD(_DateFin.ToString) & " "
		' -1 disables the type filter; otherwise the enum value is written as its number.
		If _Elecom <> -1 Then
			req += vbTab & "AND TSF_Hote.Hote_Elecom = " & _Elecom & " "
		End If

		dsNbPassage = New DataSet
		' On failure the user sees the error and the count is reported as 0.
		If Not Variables.BDD.ExecuteSelect(req, "NbPassage", dsNbPassage) Then
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return 0
		End If

		' COUNT always yields exactly one row, so Rows(0) exists; the value is converted
		' implicitly to Integer.
		Return dsNbPassage.Tables(0).Rows(0).Item("NbPassage")
	End Function
#End Region

#Region "IsInRetard / IsErreurPassage"
	''' <summary>
	''' Looks up the grid of the host's division, takes the column for _Jour's weekday and tests the
	''' bit at the index GetNumMinute computes from _Jour with 5 and 6:00 AM. A clear bit adds a red
	''' line to Variables.Rapport and returns False. A host with no grid returns True; a database
	''' error returns False.
	''' </summary>
	Public Shared Function IsInRetard(ByVal _Hote_Id As Integer, ByVal _Jour As Date) As Boolean
		Dim req As String
		Dim ds As New DataSet
		Dim estEnRetard As Boolean
		Dim grilleJour As String = ""

		' The inner joins mean a host without a division, or a division without a grid, yields no
		' row; only the first row is used.
		req = "SELECT RTD_Grille.* "
		req += "FROM RTD_Grille "
		req += vbTab & "INNER JOIN TSF_Division ON RTD_Grille.Grille_Id = TSF_Division.Grille_Id "
		req += vbTab & "INNER JOIN TSF_Hote ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
		req += "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "

		If Not Variables.BDD.ExecuteSelect(req, "Liste", ds) Then
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Else
			If ds.Tables(0).Rows.Count > 0 Then
				With ds.Tables(0).Rows(0)
					' All seven weekdays are covered, so grilleJour is always replaced by a column
					' value.
					Select Case _Jour.DayOfWeek
						Case System.DayOfWeek.Monday
							grilleJour = .Item("Grille_Lun")
						Case System.DayOfWeek.Tuesday
							grilleJour = .Item("Grille_Mar")
						Case System.DayOfWeek.Wednesday
							grilleJour = .Item("Grille_Mer")
						Case System.DayOfWeek.Thursday
							grilleJour = .Item("Grille_Jeu")
						Case System.DayOfWeek.Friday
							grilleJour = .Item("Grille_Ven")
						Case System.DayOfWeek.Saturday
							grilleJour = .Item("Grille_Sam")
						Case System.DayOfWeek.Sunday
							grilleJour = .Item("Grille_Dim")
					End Select


					estEnRetard = Conversion.Convert.IsBitTrue(grilleJour, DateTime.DateTime.GetNumMinute(_Jour, 5, #6:00:00 AM#))
					If Not estEnRetard Then
						Variables.Rapport.Add(rmAnomalie.GetString(CStr(23)), Color.Red)
					End If
					Return estEnRetard
				End With
			Else
				' Hosts without a grid are never reported and are treated as passing.
				Return True
			End If

		End If
	End Function
#End Region

#Region "IsRetardExiste / SavePassage"
	''' <summary>
	''' True when the host already has a row strictly within five minutes either side. For 08:10 the
	''' bounds are 08:05 and 08:15, both excluded. A database error returns False, the same as "no
	''' row".
	''' </summary>
	Public Shared Function IsRetardExiste(ByVal _Hote_Id As Integer, ByVal _Retard_Date_Heure As Date) As Boolean
		Dim ds As New DataSet
		Dim req As String

		req = "SELECT Hote_Id "
		req += "FROM RTD_Retard "
		req += "WHERE Hote_Id = " & _Hote_Id & " "
		req += vbTab & "AND Retard_Date_Heure > " & Conversion.Convert.ToDateBDD(_Retard_Date_Heure.AddMinutes(-5)) & " "
		req += vbTab & "AND Retard_Date_Heure < " & Conversion.Convert.ToDateBDD(_Retard_Date_Heure.AddMinutes(5)) & " "

		If Not Variables.BDD.ExecuteSelect(req, "Liste", ds) Then
			MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Else
			Return (ds.Tables(0).Rows.Count > 0)
		End If
	End Function

	''' <summary>
	''' Uses Variables.BDD, shows errors and lets the database assign the id.
	''' </summary>
	Public Shared Function SavePassage(ByVal _Hote_Id As Integer, ByVal _Retard_Date_Heure As String, ByVal _Retard_Manuel As Boolean, ByVal _Retard_Acquitte As String, ByVal _Retard_Lettre As String, ByVal _Retard_Sms As Boolean, ByVal _RetardMotif_Code As String, ByVal _RetardMotif_Lib As String, ByVal _Local As Boolean, ByVal _NumSerie As String) As Boolean
		Return SavePassage(Variables.BDD, True, -1, _Hote_Id, _Retard_Date_Heure, _Retard_Manuel, _Retard_Acquitte, _Retard_Lettre, _Retard_Sms, _RetardMotif_Code, _RetardMotif_Lib, _Local, _NumSerie)
	End Function
	''' <summary>
	''' Same as above, but inserts with the caller's Retard_Id.
	''' </summary>
	Public Shared Function SavePassage(ByVal _Retard_Id As Integer, ByVal _Hote_Id As Integer, ByVal _Retard_Date_Heure As String, ByVal _Retard_Manuel As Boolean, ByVal _Retard_Acquitte As String, ByVal _Retard_Lettre As String, ByVal _Retard_Sms As Boolean, ByVal _RetardMotif_Code As String, ByVal _RetardMotif_Lib As String, ByVal _Local As Boolean, ByVal _NumSerie As String) As Boolean
		Return SavePassage(Variables.BDD, True, _Retard_Id, _Hote_Id, _Retard_Date_Heure, _Retard_Manuel, _Retard_Acquitte, _Retard_Lettre, _Retard_Sms, _RetardMotif_Code, _RetardMotif_Lib, _Local, _NumSerie)
	End Function
	''' <summary>
	''' Caller chooses the connection and whether errors are shown; the id is database-assigned.
	''' </summary>
	Public Shared Function SavePassage(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Hote_Id As Integer, ByVal _Retard_Date_Heure As String, ByVal _Retard_Manuel As Boolean, ByVal _Retard_Acquitte As String, ByVal _Retard_Lettre As String, ByVal _Retard_Sms As Boolean, ByVal _RetardMotif_Code As String, ByVal _RetardMotif_Lib As String, ByVal _Local As Boolean, ByVal _NumSerie As String) As Boolean
		Return SavePassage(_BDD, _MessageErreur, -1, _Hote_Id, _Retard_Date_Heure, _Retard_Manuel, _Retard_Acquitte, _Retard_Lettre, _Retard_Sms, _RetardMotif_Code, _RetardMotif_Lib, _Local, _NumSerie)
	End Function
	''' <summary>
	''' Builds one INSERT whose value order must match the column list. Empty optional fields become
	''' SQL Null. Returns False on failure, with a message box only when _MessageErreur is set.
	''' </summary>
	Public Shared Function SavePassage(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Retard_Id As Integer, ByVal _Hote_Id As Integer, ByVal _Retard_Date_Heure As String, ByVal _Retard_Manuel As Boolean, ByVal _Retard_Acquitte As String, ByVal _Retard_Lettre As String, ByVal _Retard_Sms As Boolean, ByVal _RetardMotif_Code As String, ByVal _RetardMotif_Lib As String, ByVal _Local As Boolean, ByVal _NumSerie As String) As Boolean
		Dim req As String

		req = "INSERT INTO RTD_Retard "
		req += "(Retard_Id, Hote_Id, Retard_Date_Heure, Retard_Manuel, Retard_Acquitte, Retard_Lettre, Retard_Sms, RetardMotif_Code, RetardMotif_Lib, Retard_Local, Retard_Num_Serie) "
		req += "VALUES ("
		' -1 leaves the id to NextId('RTD_Retard'), evaluated by the database in the same
		' statement.
		If _Retard_Id <> -1 Then
			req += _Retard_Id & ", "
		Else
			req += "NextId('RTD_Retard'), "
		End If
		req += _Hote_Id & ", "
		req += Conversion.Convert.ToDateBDD(_Retard_Date_Heure) & ", "
		' Boolean arguments are concatenated as their text, True or False.
		req += _Retard_Manuel & ", "
		' In VB, Nothing compares equal to "", so Nothing also becomes Null here and for
		' _Retard_Lettre.
		If _Retard_Acquitte <> "" Then
			req += Conversion.Convert.ToDateBDD(_Retard_Acquitte) & ", "
		Else
			req += "Null, "
		End If
		If _Retard_Lettre <> "" Then
			req += Conversion.Convert.ToDateBDD(_Retard_Lettre) & ", "
		Else
			req += "Null, "
		End If
		req += _Retard_Sms & ", "
		' Motif code and label become Null when Nothing or empty.
		If _RetardMotif_Code IsNot Nothing AndAlso _RetardMotif_Code <> "" Then
			req += Conversion.Convert.ToTxtBDD(_RetardMotif_Code) & ", "
		Else
			req += "Null, "
		End If
		If _RetardMotif_Lib IsNot Nothing AndAlso _RetardMotif_Lib <> "" Then
			req += Conversion.Convert.ToTxtBDD(_RetardMotif_Lib) & ", "
		Else
			req += "Null, "
		End If
		req += _Local & ", "
		' The serial has no Null branch and is always written as text; it is the value
		' GetNbPassages counts.
		req += Conversion.Convert.ToTxtBDD(_NumSerie) & " "
		req += ")"

		If Not _BDD.ExecuteInsert(req, False) Then
			If _MessageErreur Then
				MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
			Return False
		Else
			Return True
		End If
	End Function
#End Region

#Region "ChargerRetard"
	''' <summary>
	''' Holds host, establishment and configuration data for one RTD_Retard id, loaded once by the
	''' constructor. Failures are stored in Error_Message rather than thrown, so an empty
	''' Error_Message is the only sign the load succeeded.
	''' </summary>
	Public Class InfosRetard
		''' <summary>
		''' These defaults are what the properties return when the load fails or stops early.
		''' </summary>
		Private _Hote_Id As Integer = 0
		Private _Etab_Id As Integer = 0
		Private _Hote_TypeHote As TypeHote = TypeHote.Eleve
		Private _Hote_EleNom As String = ""
		Private _Hote_ElePre As String = ""
		Private _Hote_Carte As String = ""
		Private _Hote_Carte2 As String = ""
		Private _Hote_Mode As Mode = Mode.Forfait
		Private _Hote_Carte_Pass As Boolean = False
		Private _Hote_Cas_Particulier As Boolean = False
		Private _Mode_Lib As String = ""
		Private _Regime_Lib As String = ""
		Private _Division_Divcod As String = ""
		Private _Etab_Nom As String = ""
		Private _Error_Message As String = ""
		Private _Message_Eleve As String = ""
		Private _Message_Prof As String = ""

		Public ReadOnly Property Hote_Id() As Integer
			Get
				Return _Hote_Id
			End Get
		End Property
		Public ReadOnly Property Etab_Id() As Integer
			Get
				Return _Etab_Id
			End Get
		End Property
		Public ReadOnly Property Hote_TypeHote() As TypeHote
			Get
				Return _Hote_TypeHote
			End Get
		End Property
		Public ReadOnly Property Hote_EleNom() As String
			Get
				Return _Hote_EleNom
			End Get
		End Property
		Public ReadOnly Property Hote_ElePre() As String
			Get
				Return _Hote_ElePre
			End Get
		End Property
		Public ReadOnly Property Hote_Carte() As String
			Get
				Return _Hote_Carte
			End Get
		End Property
		Public ReadOnly Property Hote_Carte2() As String
			Get
				Return _Hote_Carte2
			End Get
		End Property
		Public ReadOnly Property Hote_Mode() As Mode
			Get
				Return _Hote_Mode
			End Get
		End Property
		Public ReadOnly Property Hote_Carte_Pass() As Boolean
			Get
				Return _Hote_Carte_Pass
			End Get
		End Property
		Public ReadOnly Property Hote_Cas_Particulier() As Boolean
			Get
				Return _Hote_Cas_Particulier
			End Get
		End Property
		Public ReadOnly Property Mode_Lib() As String
			Get
				Return _Mode_Lib
			End Get
		End Property
		Public ReadOnly Property Regime_Lib() As String
			Get
				Return _Regime_Lib
			End Get
		End Property
		Public ReadOnly Property Division_Divcod() As String
			Get
				Return _Division_Divcod
			End Get
		End Property
		Public ReadOnly Property Etab_Nom() As String
			Get
				Return _Etab_Nom
			End Get
		End Property
		Public ReadOnly Property Error_Message() As String
			Get
				Return _Error_Message
			End Get
		End Property
		Public ReadOnly Property Message_Eleve() As String
			Get
				Return _Message_Eleve
			End Get
		End Property
		Public ReadOnly Property Message_Prof() As String
			Get
				Return _Message_Prof
			End Get
		End Property


		''' <summary>
		''' Runs the query immediately; there is no way to reload the object.
		''' </summary>
		Public Sub New(ByVal retardId As Integer)
			InitRetard(retardId)
		End Sub

		Private Sub InitRetard(ByVal retardId As Integer)
			Dim req As String
			Dim ds As DataSet
			Dim row As DataRow

			Try
				' Columns are read by name from the joined row. The LEFT JOIN keeps hosts without
				' a configuration, whose messages then stay "".
				req = "SELECT * "
				req += "FROM HoteCentrale "
				req += vbTab & "INNER JOIN RTD_Retard ON HoteCentrale.Hote_Id = RTD_Retard.Hote_Id "
				req += vbTab & "LEFT JOIN RTD_Config ON HoteCentrale.Config_Id = RTD_Config.Config_Id "
				req += " WHERE RTD_Retard.Retard_Id = " & retardId

				ds = New DataSet
				If Not Variables.BDD.ExecuteSelect(req, "Liste", ds) Then
					_Error_Message = Variables.BDD.ErrorMessage
				ElseIf ds.Tables(0).Rows.Count > 0 Then
					row = ds.Tables(0).Rows(0)

					' IIf evaluates both branches. Nothing assigned to an Integer or enum field
					' becomes 0, so a Null id or mode reads as 0.
					_Hote_Id = IIf(IsDBNull(row("Hote_Id")), Nothing, row("Hote_Id"))
					_Hote_TypeHote = IIf(IsDBNull(row("Hote_EleCom")), Nothing, row("Hote_EleCom"))
					_Hote_Mode = IIf(IsDBNull(row("Hote_Mode")), Nothing, row("Hote_Mode"))
					' The mode value is used as an index into ListeMode; an out-of-range value
					' throws, and the Catch below records it.
					_Mode_Lib = Liste.ListeMode.ValueListItems(_Hote_Mode).DisplayText

					_Hote_EleNom = IIf(IsDBNull(row("Hote_EleNom")), "", row("Hote_EleNom"))
					_Hote_ElePre = IIf(IsDBNull(row("Hote_ElePre")), "", row("Hote_ElePre"))
					_Hote_Carte = IIf(IsDBNull(row("Hote_Carte")), "", row("Hote_Carte"))
					_Hote_Carte2 = IIf(IsDBNull(row("Hote_Carte2")), "", row("Hote_Carte2"))
					_Hote_Carte_Pass = IIf(IsDBNull(row("Hote_Carte_Pass")), False, row("Hote_Carte_Pass"))
					_Hote_Cas_Particulier = IIf(IsDBNull(row("Hote_Cas_Particulier")), False, row("Hote_Cas_Particulier"))
					_Regime_Lib = IIf(IsDBNull(row("Regime_Lib")), "", row("Regime_Lib"))
					_Division_Divcod = IIf(IsDBNull(row("Division_Divcod")), "", row("Division_Divcod"))

					_Etab_Id = IIf(IsDBNull(row("Etab_Id")), Nothing, row("Etab_Id"))
					_Etab_Nom = IIf(IsDBNull(row("Etab_Nom")), "", row("Etab_Nom"))

					_Message_Prof = IIf(IsDBNull(row("Config_Message_Prof")), "", row("Config_Message_Prof"))
					' Message_Eleve is filled from the Config_Message_Tut column.
					_Message_Eleve = IIf(IsDBNull(row("Config_Message_Tut")), "", row("Config_Message_Tut"))
				Else
					' No RTD_Retard row has this id, or its host has no HoteCentrale row.
					_Error_Message = "Auncune données ne correspond à ce retard."
				End If
			Catch ex As Exception
				' Any exception, including a failed cast, ends the load. Fields assigned before it
				' keep their values, and the rest keep their defaults.
				_Error_Message = ex.Message
			End Try
		End Sub

	End Class
#End Region
End Class
