' Shared helpers and global state for the application. Utils holds stateless helpers for trimming
' text, building unique serial numbers, searching and sorting DataTables and ValueLists, loading
' images into rows as JPEG bytes, building the window title, and sending a printer popup.
' Variables holds process-wide shared fields: database connections, configuration objects, lookup
' dictionaries, the current user and folders. Several Utils methods read Variables, so the
' database connections and AppDir must be set up before those methods are called.
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports Infragistics.Win
Imports VELRELIA.DataClass
Imports Infragistics.Shared

Public Class Utils
	''' <summary>
	''' Last value returned by GetNumSerie, kept so that two calls never return the same number in a
	''' row.
	''' </summary>
	Private Shared NumSerieOld As Int64

	Public Shared Function GetNPremieresLignes(ByVal sMsg As String, Optional ByVal nbLignesAGarder As Int32 = 20) As String
		Dim result As String = sMsg
		' Carriage returns are removed so that CRLF and LF texts both split into lines on LF
		' alone.
		Dim TabLignes As String() = sMsg.Replace(vbCr, "").Split(CChar(vbLf))

		' The text is rebuilt only when it is too long. For example, 25 lines with the default of
		' 20 gives the first 20 lines, each ending in CRLF, then "...". Shorter text is returned
		' unchanged.
		If TabLignes.Length > nbLignesAGarder Then
			result = ""
			For i = 0 To nbLignesAGarder - 1
				result &= TabLignes(i) & vbCrLf
			Next
			result &= "..."
		End If

		Return result
	End Function

	Public Shared Function GetNumSerie() As Int64
		Dim NumSerie As Int64
		Do
			' Appending one random digit to the tick count as text amounts to ticks × 10 + digit,
			' which is then converted back to Int64.
			NumSerie = Now.Ticks.ToString & VELRELIA.Conversion.Convert.Random(0, 9).ToString
		Loop Until NumSerie <> NumSerieOld
		NumSerieOld = NumSerie
		Return NumSerie
	End Function


	Public Shared Function GetNextPiece() As Int32
		Dim ds As New DataSet

		' Reads the next journal piece number from the database sequence function. Returns -1 when
		' the query fails.
		If Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds) = False Then Return -1
		Return ds.Tables(0).Rows(0)(0)
	End Function

	Public Shared Function GetValeurFiltreeDansTable(ByVal dt As DataTable, ByVal sColonneId As String, ByVal sValeurId As String, ByVal sChampVoulu As String) As String
		For Each oRow As DataRow In dt.Rows
			' Uses VB loose comparison between the cell object and the string, and returns the
			' first matching row only.
			If oRow(sColonneId) = sValeurId Then
				Return oRow(sChampVoulu)
			End If
		Next
		' Reached only when no row matches, so callers get an exception rather than an empty
		' value.
		Throw New Exception("L'identifiant ('" & sColonneId & "') de valeur " & sValeurId & " n'existe pas dans la table '" & dt.TableName & "'.")
	End Function

	Public Shared Sub LoadImageDataInDataSet(ByRef oDataSet As DataSet, ByVal sNomChampCheminImage As String, ByVal sNomChampDonneesImage As String, ByVal ratioWidthByHeight As Double)
		'L'image sera converti et redimentionner de facon a avoir du format 4/3. 
		Dim oColDonneesImage As DataColumn = oDataSet.Tables(0).Columns(sNomChampDonneesImage)
		' Adds the byte-array column when it is missing, so each row of table 0 can receive JPEG
		' data. Only table 0 is processed.
		If oColDonneesImage Is Nothing Then
			oDataSet.Tables(0).Columns.Add(New DataColumn(sNomChampDonneesImage, GetType(Byte()), Nothing, MappingType.Element))
		End If


		For Each oRow As DataRow In oDataSet.Tables(0).Rows
			LoadImageDataInDataRow(oRow, sNomChampCheminImage, sNomChampDonneesImage, ratioWidthByHeight)
		Next
	End Sub

	Public Shared Sub LoadImageDataInDataRow(ByRef oDataRow As DataRow, ByVal sNomChampCheminImage As String, ByVal sNomChampDonneesImage As String, ByVal ratioWidthByHeight As Double)
		'L'image sera converti et redimentionner de facon a avoir du format 4/3. 
		Dim sFileName As String = IIf(IsDBNull(oDataRow(sNomChampCheminImage)), "", oDataRow(sNomChampCheminImage))
		sFileName = sFileName.Trim
		If sFileName.Length > 0 AndAlso VELRELIA.IO.File.IsFileExist(sFileName) Then
			Dim oImage As Bitmap
			oImage = Bitmap.FromFile(sFileName)

			Dim ratio As Double = oImage.Width / oImage.Height
			' The new height is H × (W/H) / r = W / r, so the output width-to-height ratio is r.
			' For example, 1000×500 with r = 4/3 gives a height of 750.
			oImage = Graphisme.Image.Resize(oImage, oImage.Width, oImage.Height * ratio / ratioWidthByHeight, True)
			Dim ms As New MemoryStream
			oImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg) 'MemoryStream
			oDataRow(sNomChampDonneesImage) = ms.ToArray
		End If
	End Sub

	Public Shared Function SelectRowsFromDatatable(ByVal dtTable As DataTable, ByVal sColonneRecherche As String, ByVal sValeurRecherche As String) As DataRow()
		Dim alResultat As New List(Of DataRow)
		For Each dr As DataRow In dtTable.Rows
			' Collects every matching row, unlike GetValeurFiltreeDansTable, which stops at the
			' first. Returns an empty array when nothing matches.
			If dr(sColonneRecherche) = sValeurRecherche Then
				alResultat.Add(dr)
			End If
		Next
		Return alResultat.ToArray
	End Function

	Public Shared Function TrierDataTable(ByVal dsSource As DataSet, ByVal tableIndex As Integer, ByVal sOrder As String) As DataTable
		Return TrierDataTable(dsSource.Tables(tableIndex), sOrder)
	End Function

	Public Shared Function TrierDataTable(ByVal dsSource As DataSet, ByVal tableName As String, ByVal sOrder As String) As DataTable
		Return TrierDataTable(dsSource.Tables(tableName), sOrder)
	End Function

	Public Shared Function TrierDataTable(ByVal dtSource As DataTable, ByVal sOrder As String) As DataTable
		' Clone copies only the schema, so the sorted rows are added one by one below.
		Dim dt As DataTable = dtSource.Clone
		Dim dr As DataRow, oOldRow As DataRow, oOldColumn As DataColumn
		Dim aSortedRows() As DataRow

		' An empty filter selects all rows; sOrder is a DataTable sort expression such as "Nom
		' ASC".
		aSortedRows = dtSource.Select("", sOrder)

		'retrieve the sorted data 
		For Each oOldRow In aSortedRows
			dr = dt.NewRow
			For Each oOldColumn In dt.Columns
				' Values are copied by column name, so each column in the clone takes its value
				' from the source row.
				dr(oOldColumn.ColumnName) = oOldRow(oOldColumn.ColumnName)
			Next
			'Add row to sorted table
			dt.Rows.Add(dr)
		Next
		Return dt
	End Function

	Public Shared Function TrierValueList(ByVal list As ValueList) As ValueList
		' The clone keeps the list settings; its items are cleared and then rebuilt in sorted
		' order.
		Dim NewList As ValueList = list.Clone()
		NewList.ResetValueListItems()
		For Each oItem As ValueListItem In list.ValueListItems
			Dim index As Int32 = 0
			While index < NewList.ValueListItems.Count
				' Insertion sort on DisplayText. Each item goes before the first item that
				' compares greater, so equal items keep their original order: B, A, B becomes A,
				' B, B.
				If oItem.DisplayText.CompareTo(NewList.ValueListItems(index).DisplayText) < 0 Then
					Exit While
				End If
				index += 1
			End While
			NewList.ValueListItems.Insert(index, oItem)
		Next
		Return NewList
	End Function


	Public Shared Function TitleVersion(ByVal _Soft As String, ByVal _IpBDD As String, ByVal _PortBDD As String) As String
		Dim _TitleSoft As String
		Dim Acces As String
		Dim VersionPatch As String = ""
		' Builds the title as: product name, version, patch info, client code, server access and
		' user.
		Dim VersionSoft As String = "V " & VELRELIA.IO.File.GetVersion(Variables.AppDir & "\BIN\TS.exe")
		If System.IO.File.Exists(Variables.AppDir & "\BIN\VersionTS.txt") = True Then
			Try
				Dim FVersion As New System.IO.StreamReader(Variables.AppDir & "\BIN\VersionTS.txt")
				' The first line of the version file is skipped; only the second line is parsed.
				FVersion.ReadLine()
				Dim Ligne As String = FVersion.ReadLine
				FVersion.Close()
				Dim Annee, Mois, Jour, Heure, Minute As String
				Annee = 0
				Minute = 0
				Heure = 0
				Jour = 0
				Mois = 0
				If Ligne.Length > 0 Then
					' The first two characters are read as a number, and the other parts are taken
					' from the last eight characters in pairs.
					Annee = CInt(Ligne.Substring(0, 2))
					Minute = Ligne.Substring(Ligne.Length - 8, 2)
					Heure = Ligne.Substring(Ligne.Length - 6, 2)
					Jour = Ligne.Substring(Ligne.Length - 4, 2)
					Mois = Ligne.Substring(Ligne.Length - 2, 2)
					VersionPatch = " (" & Heure & "/" & Minute & "/" & Annee & ")"
				End If
			Catch ex As Exception
				' Any read or parse error, such as a line shorter than eight characters, is shown
				' as an unrecognised patch instead of stopping the title from being built.
				VersionPatch = " (patch non reconnu)"
			End Try
		End If
		Dim CodeClient As Object = ""
		Try
			' If reading the client code throws, the title is built without it.
			CodeClient = "Code Client : " & Data.GetCode2p5PremierEtablissement
		Catch ex As Exception
			CodeClient = ""
		End Try

		Dim NomBase As String = GlobalInit.GetDBName

		Dim StrNomBase As String = ""
		' The database name appears only when it is non-empty and differs from the default name.
		If NomBase.Length <> 0 AndAlso NomBase <> "LorbeVo" Then
			StrNomBase = " Base='" & NomBase & "'"
		End If

		If _IpBDD <> "" Then
			Try
				' A reverse DNS lookup shows the server host name. If the lookup fails, the raw IP
				' and port are shown instead.
				Acces = "Serveur : " & System.Net.Dns.GetHostEntry(_IpBDD).HostName & " (" & (_IpBDD) & ":" & _PortBDD & StrNomBase & ")"
			Catch ex As Exception
				Acces = "Serveur : " & _IpBDD & ":" & _PortBDD & StrNomBase
			End Try
		Else
			' An empty IP means the database is local, so this machine's name and address are
			' shown.
			Acces = "Ce PC est le serveur (" & VELRELIA.Environnement.Environnement.GetMachineName & " : " & VELRELIA.Environnement.Environnement.GetIpAdresse & ":" & _PortBDD & StrNomBase & ")"
		End If

		Dim _ProfilUtilisateur As String
		Select Case _Soft.ToUpper
			Case "TS"
				_TitleSoft = "LorbeVo OPTIMUM"
				_ProfilUtilisateur = "Utilisateur : " & Variables.User_Nom
			Case "ELRETRA"
				_TitleSoft = "DROITS CONSTATES"
				_ProfilUtilisateur = "Utilisateur : " & Variables.User_Nom
			Case "SELF"
				_TitleSoft = "SELF"
				' In SELF, a user id of -99 means nobody has logged in.
				_ProfilUtilisateur = "Utilisateur : " & IIf(Variables.User_Id = -99, "Non identifié", Variables.User_Nom)
			Case "CENTRALE"
				_TitleSoft = "CENTRALE"
				_ProfilUtilisateur = ""
			Case Else
				_TitleSoft = _Soft.ToUpper
				_ProfilUtilisateur = ""
		End Select

		Dim _Version As String

		_Version = _TitleSoft & "  " & VersionSoft & VersionPatch & "   " & CodeClient & "   " & Acces & "   " & _ProfilUtilisateur
		Return _Version

	End Function

	''' <summary>
	''' Envoie un PopupBroadcast aux machines d'intendance pouvant imprimer.
	''' </summary>
	''' <param name="sMsg">Message, à mettre en tant qu'entête du texte de la notif.</param>
	Public Shared Sub SendNotifPrinter_PopupBroadcast(ByVal sMsg As String)
		Dim alListePC As New ArrayList()
		Dim pcname As String = ""

		Dim ds As New DataSet
		Dim sSql As String
		Try
			sSql = " SELECT Pc_Nom, "
			' Intendance PCs are those not flagged as self, central or kiosk; a null flag counts
			' as false.
			sSql &= " NOT (COALESCE(Pc_Self, False) OR COALESCE(Pc_Centrale, False) OR COALESCE(Pc_Kiosk, False)) As Pc_Intendance "
			sSql &= " FROM ZZZ_Pc"
			If Variables.BDD.ExecuteSelect(sSql, "PC", ds) Then
				For Each oRow As DataRow In ds.Tables(0).Rows()
					' Skips rows that have no name or are not intendance PCs.
					If Not (Not IsDBNull(oRow("Pc_Nom")) AndAlso oRow("Pc_Intendance")) Then
						Continue For
					End If
					pcname = oRow("PC_Nom")

					' Only the current machine is kept, so the popup goes at most to this PC.
					If pcname.ToUpper = My.Computer.Name.ToUpper Then
						alListePC.Add(pcname) 'pour le moment on ne veut pas de trace.
					End If
				Next
				If alListePC.Count > 0 Then
					Dim cr As New ClientWinSock.Remote
					' The message is prefixed with NOTIF_IMPRIMANTE, so the receiver can tell what
					' kind of popup it is.
					cr.SendPopup("NOTIF_IMPRIMANTE" & sMsg, False, alListePC)
				End If
			End If
		Catch ex As Exception
		End Try

	End Sub

End Class

Public Class Variables

	''' <summary>
	''' Numéros des états (Crystal et modèle RTF EditionDir\<numéro>.rtf) que les parties nomment.
	''' </summary>
	Public Enum ETATS
		Paiement_Internet = 2010
	End Enum

	Public Shared fMain As Object

	'--Configuration de la variable AppDir, qui représente le répertoire d'installation de l'application
	Public Shared _AppDir As String

	Public Shared Property AppDir() As String
		Get
			Return _AppDir
		End Get
		Set(ByVal Value As String)

			_AppDir = Value

			' Setting AppDir also moves both connections' log files into the new folder.
			' Connections created after this assignment do not get these paths.
			If BDD IsNot Nothing Then
				BDD.FichierLog = Value & "\LogPostgre.txt"
			End If

			If BDDServeur IsNot Nothing Then
				BDDServeur.FichierLog = Value & "\LogPostgreServeur.txt"
			End If

		End Set
	End Property


	Public Shared FilterDir, EditionDir As String

	Public Shared ConfigTS, ConfigEVROTEC, ConfigVision As VELRELIA.Config.XMLConfig

#Region " Gestion des communications avec le serveur "
	Public Shared _ConfigDir As String = ""
	''' <summary>
	''' Retourne le répertoire contenant les fichiers de configurations.
	''' </summary>
	''' <remarks>Ce répertoire est fixe : C:\VELRELIA\Config</remarks>
	Public Shared ReadOnly Property ConfigDir() As String
		Get
			' Lazy initialisation. Returns Nothing when InitialiserConfigDir reports failure.
			If _ConfigDir = "" AndAlso Not InitialiserConfigDir() Then
				Return Nothing
			End If

			Return _ConfigDir
		End Get
	End Property

	Private Shared Function InitialiserConfigDir() As Boolean
		Try
			' Creates the config folder if needed, then moves *.CFG files from the shared
			' application-data folder into it.
			_ConfigDir = VELRELIA.Config.CheminMachine("C:\VELRELIA\Config")
			If Not Directory.Exists(_ConfigDir) Then
				Directory.CreateDirectory(_ConfigDir)
			End If

			'Je suis obligé de vérifier les contenus de l'AppDir avant d'avoir initialisé le BDD.

			'Vérifier si le répertoire existe
			Dim sAppDataDir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\LorbeVo"
			If Directory.Exists(sAppDataDir) Then
				'Energie non modifié : Copie les fichiers, puis supprime les précedants
				Dim aFichiersTrouves As String() = Directory.GetFiles(sAppDataDir, "*.CFG")
				If aFichiersTrouves.Length > 0 Then
					For Each sFileName As String In aFichiersTrouves
						Dim sDestinationFileName As String = Path.Combine(_ConfigDir, Path.GetFileName(sFileName))
						' Existing destination files are never overwritten. When the destination
						' already exists, the source copy may be deleted instead, depending on the
						' current date.
						If Not System.IO.File.Exists(sDestinationFileName) Then
							System.IO.File.Copy(sFileName, sDestinationFileName)
						Else
							If System.DateTime.Now.Year >= 2016 Then
								System.IO.File.Delete(sFileName)
							End If
						End If
					Next

				Else
					'Supprimer le répertoire s'il n'a pas de fichier de config.
					Try
						' A shared folder with no config files is removed; errors during removal
						' are ignored.
						Directory.Delete(sAppDataDir, True)
					Catch
					End Try
				End If
			End If
			Return True
		Catch ex As Exception
			' Any failure, such as a folder that cannot be created or a file that cannot be
			' copied, makes ConfigDir return Nothing.
			Return False
		End Try
	End Function

#End Region


#Region " Gestion de la configuration est l'accés aux données "
	''' <summary>
	''' Main application connection; its log file path follows AppDir.
	''' </summary>
	Public Shared BDD As New VELRELIA.Database.BddNpgsql
	''' <summary>
	''' Second connection, logged to a separate file under AppDir.
	''' </summary>
	Public Shared BDDServeur As New VELRELIA.Database.BddNpgsql
	Public Shared ListAppli As Dictionary(Of Int32, TSF_Appli)
	Public Shared ListAppliTarif, ListAppliOpposition, ListAppliQuota, ListAppliReservation, ListAppliAide, ListAppliAccesPermis As ValueList
	Public Shared IpBDD As String
	Public Shared PortBDD As String
	Public Shared ListExploitSelf As Dictionary(Of Int64, TSF_ExploitSelf)

	Public Shared ListEtabConfig As Dictionary(Of Int64, TSF_EtabConfig)


	Public Shared ListConfigReserv As Dictionary(Of Int32, RSV_Config)
	Public Shared ListConfigCafet As Dictionary(Of Int32, CFT_Config)
	Public Shared ConfigGeneral As ZZZ_Config
	Public Shared ListParametre As Dictionary(Of String, ZZZ_Parametre)

#End Region

#Region "Proxy"
	Public Shared Proxy As System.Net.WebProxy
	Public Shared ProxyFtp As System.Net.WebProxy
#End Region


#Region "Connection"
	Public Shared User_Id As Int32
	Public Shared User_Nom As String

#End Region


#Region " Informations Dookee "

	Public Shared NbDivTotal As Integer
#End Region


#Region " Gestion des droits "
	Public Shared ListDroits As New Dictionary(Of Droit, clsDroit)
#End Region

#Region "Edition"
	Public Shared Rapport As New clsRapport
	Public Shared Panier As Panier
	Public Shared Trace As VELRELIA.IO.FileRW
	Public Shared Memoire As VELRELIA.IO.FileRW
	' L'application de l'onglet en cours (034 Import : la grille des tarifs du self)
	Public Shared OngletCourant As Appli = Appli.Self
#End Region

#Region "LibBorne"
	Public Shared ListLibBorne As LibBorne
#End Region

End Class
