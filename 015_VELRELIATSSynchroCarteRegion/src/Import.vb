' Downloads one CSV file per configured establishment from an FTP server and uses it to set the
' second card number of matching host records in the database. ImportCarteRegion checks the FTP
' settings, then calls DownloadFile for each distinct establishment file. DownloadFile skips files
' whose remote modification time matches the local .tag file; otherwise it downloads the file,
' parses it with GetFileToDataTable, matches rows in CompareHote and then rewrites the tag.
' CompareHote fills counters in the shared _RapportFinale, which is saved per file name for the
' summary messages. Exceptions whose message starts with the ADD_NOTE marker create a user note,
' while other exceptions are only logged.
Imports System.IO
Imports System.Net
Imports VELRELIA.Global
Imports VELRELIA.IO
Imports VELRELIA.Conversion
Imports VELRELIA.Web

''' <summary>
''' Create one instance, optionally change RepDestination or ConfigCarteRegion, then call
''' ImportCarteRegion and listen to Progress and EndImport.
''' </summary>
Class Import

    ''' <summary>
    ''' GetFileToDataTable rejects the file unless its header maps exactly this many recognised
    ''' column titles.
    ''' </summary>
    Private Const NB_CHAMPS As Short = 5
    ''' <summary>
    ''' Marker put at the start of an exception message. The catch blocks test StartsWith to decide
    ''' whether to show a message and create a note, and they remove it with Replace before logging
    ''' or rethrowing.
    ''' </summary>
    Private Const ADD_NOTE As String = "[NOTE]"
    Public Event Progress(ByVal sender As Object, ByVal e As ProgressEventArgs)
    Public Event EndImport(ByVal sender As Object, ByVal e As Rapport)
    ''' <summary>
    ''' When true, no message boxes are shown, and files whose counters are all zero after a
    ''' successful run produce no synchronisation event.
    ''' </summary>
    Private _bModeSilencieux As Boolean
    Private _configCarteRegion As VELRELIA.DataClass.ZZZ_ConfigCarteRegion
    ''' <summary>
    ''' Set by ImportCarteRegion before each file and incremented by CompareHote. Rapport is a
    ''' structure, so adding it to the dictionary stores a copy of its counters as they are at that
    ''' moment.
    ''' </summary>
    Private _RapportFinale As Rapport
    ''' <summary>
    ''' Folder that holds the downloaded CSV files and their .tag files.
    ''' </summary>
    Private _repDestination As String

    ''' <summary>
    ''' The configuration is loaded from the database once, here. ImportCarteRegion later reads the
    ''' FTP URL, login and password from it.
    ''' </summary>
    Public Sub New(ByVal bModeSilencieux As Boolean)

        Me._bModeSilencieux = bModeSilencieux
        Me._configCarteRegion = New VELRELIA.DataClass.ZZZ_ConfigCarteRegion(Variables.BDD)
        Me._configCarteRegion.Charger()
        Me._repDestination = String.Format("{0}\Temp", Variables.AppDir)

    End Sub

    Public ReadOnly Property bModeSilencieux() As Boolean
        Get
            Return _bModeSilencieux
        End Get
    End Property

    ''' <summary>
    ''' Replacing the configuration before ImportCarteRegion changes the FTP server and the card
    ''' format that GetCarte2 uses.
    ''' </summary>
    Public Property ConfigCarteRegion() As DataClass.ZZZ_ConfigCarteRegion
        Get
            Return _configCarteRegion
        End Get
        Set(ByVal Value As DataClass.ZZZ_ConfigCarteRegion)
            _configCarteRegion = Value
        End Set
    End Property

    ''' <summary>
    ''' After an import this holds only the report of the last file processed. The totals for all
    ''' files go to the EndImport event.
    ''' </summary>
    Public ReadOnly Property RapportFinale() As Rapport
        Get
            Return _RapportFinale
        End Get
    End Property

    Public Property RepDestination() As String
        Get
            Return _repDestination
        End Get
        Set(ByVal Value As String)
            _repDestination = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the whole import. A failure for one file is caught inside the loop, so the other files
    ''' are still processed. Only errors carrying the marker set bImportOk to False. Unmarked
    ''' errors, such as "already processed" or "not on the FTP", leave the run counted as successful
    ''' with zero counters for that file. After the loop, one synchronisation event is written per
    ''' file, notes are cleared on success, and EndImport receives the summed counters.
    ''' </summary>
    Public Sub ImportCarteRegion()
        Dim sMsg As String = ""

        Dim bImportOk As Boolean = True
        Dim dcFichier As Dictionary(Of String, Rapport)
        dcFichier = New Dictionary(Of String, Rapport)
        Try

            ' Missing FTP settings throw with the marker. The outer catch then records a failed
            ' synchronisation event, sets a note and rethrows, so no summary is produced.
            If (_configCarteRegion.UrlFtp.Trim.Length = 0) OrElse (_configCarteRegion.Login.Trim.Length = 0) OrElse (_configCarteRegion.Pwd.Trim.Length = 0) Then
                sMsg = "La configuration du module 'Carte région' est incomplète." & vbCrLf
                sMsg &= "Veuillez vérifier la configuration dans le menu Configuration/Configuration globale de LorbeVo" & vbCrLf
                sMsg &= "le chemin ftp, l'identifiant et mot de passe de connexion."
                Throw New Exception(ADD_NOTE & sMsg)
            End If

            'on parcours la liste des établissement configuré dans lorbevo
            For Each ec As DataClass.TSF_EtabConfig In Variables.ListEtabConfig.Values
                ' Establishments with no number are skipped. The file name is the trimmed number
                ' followed by ".csv".
                If ec.EtabInfos_Num_Etab.Length > 0 Then
                    Dim fichier As String = String.Format("{0}.csv", ec.EtabInfos_Num_Etab.Trim())
                    ' The key is lower-case, so two establishments whose numbers differ only by
                    ' case are imported once. The FTP request uses the upper-case name: for
                    ' example, "a12" gives key "a12.csv" and remote file "A12.CSV".
                    If Not dcFichier.ContainsKey(fichier.ToLower) Then
                        ' A fresh report is needed so the counters of the previous file do not
                        ' carry into this one.
                        _RapportFinale = New Rapport()
                        _RapportFinale.FichesTotale = 0
                        _RapportFinale.FichesMiseAJour = 0
                        _RapportFinale.FichesErreur = 0
                        Try
                            Me.DownloadFile(fichier.ToUpper(), ec.Etab_Id)
                        Catch ex As Exception
                            LogFile(ex.Message.Replace(ADD_NOTE, ""))
                            If ex.Message.StartsWith(ADD_NOTE) Then
                                If Not bModeSilencieux Then MessageBox.Show(ex.Message.Replace(ADD_NOTE, ""), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Dim sMsgNote As String = "La dernière tentative d'import des cartes région vers LorbeVo a échoué." & vbCrLf
                                sMsgNote &= "Nous vous invitons à contacter le service technique VELRELIA au 01.02.03.04.05 pour corriger ce problème." & vbCrLf & vbCrLf
                                sMsgNote &= "(Détail :" & ex.Message.Replace(ADD_NOTE, "") & ")"
                                Evenement.SetNote(Note.Type.maj_carteregion, sMsgNote)
                                bImportOk = False
                            End If
                        End Try
                        ' The report is stored even when the download failed, so every attempted
                        ' file appears in the summary.
                        dcFichier.Add(fichier.ToLower, _RapportFinale)
                    End If
                End If
            Next

        Catch ex As Exception
            ' This catch receives the configuration error and anything thrown outside the inner
            ' catch. It rethrows without the marker, so the summary and EndImport are skipped.
            sMsg = ex.Message.Replace(ADD_NOTE, "")
            Evenement.SetEvenSynchro(Acte.maj_carteregion, False, sMsg, System.DateTime.Now)
            If ex.Message.StartsWith(ADD_NOTE) Then

                Dim sMsgNote As String = "La dernière tentative d'import des cartes région vers LorbeVo a échoué." & vbCrLf
                sMsgNote &= "Nous vous invitons à contacter le service technique VELRELIA au 01.02.03.04.05 pour corriger ce problème." & vbCrLf & vbCrLf
                sMsgNote &= "(Détail :" & sMsg & ")"
                Evenement.SetNote(Note.Type.maj_carteregion, sMsgNote)
            End If
            LogFile(sMsg)
            Throw New Exception(sMsg)
        End Try

        ' Accumulates the counters of every file. This total is what EndImport reports.
        Dim rapportAll As Rapport = New Rapport
        ' sMsg is never reset inside the loop. The event for the second file therefore contains
        ' the text of the first file followed by its own.
        sMsg = "Importation des cartes région terminée. "
        For Each fichier As String In dcFichier.Keys
            sMsg &= String.Format("Etablissement {0} ", fichier.ToUpper())
            ' IIf adds the plural "s" only when the count exceeds one: 1 gives "fiche" and 2 gives
            ' "fiches".
            sMsg &= String.Format("{0}/{1} fiche{2} mise à jour. ", dcFichier(fichier).FichesMiseAJour, dcFichier(fichier).FichesTotale, IIf(dcFichier(fichier).FichesMiseAJour > 1, "s", ""))
            If dcFichier(fichier).FichesAJour > 0 Then sMsg &= String.Format("{0} fiche{1} déjà à jour (non traitée{1}). ", dcFichier(fichier).FichesAJour, IIf(dcFichier(fichier).FichesAJour > 1, "s", ""))
            If dcFichier(fichier).FichesErreur > 0 Then sMsg &= String.Format("{0} fiche{1} non traitée{1}.", dcFichier(fichier).FichesErreur, IIf(dcFichier(fichier).FichesErreur > 1, "s", ""))

            rapportAll.FichesErreur += dcFichier(fichier).FichesErreur
            rapportAll.FichesMiseAJour += dcFichier(fichier).FichesMiseAJour
            rapportAll.FichesTotale += dcFichier(fichier).FichesTotale
            rapportAll.FichesAJour += dcFichier(fichier).FichesAJour

            ' All four counters are zero when the file was missing or already processed. In silent
            ' mode with no failure, such files leave no event.
            If bImportOk AndAlso bModeSilencieux AndAlso dcFichier(fichier).FichesErreur = 0 AndAlso dcFichier(fichier).FichesMiseAJour = 0 AndAlso dcFichier(fichier).FichesTotale = 0 AndAlso dcFichier(fichier).FichesAJour = 0 Then
                'Mode silencieux, pas de carte région cette nuit (pas terrible), alors ne rien logger dans la table évènement sync.
                Continue For
            End If

            Evenement.SetEvenSynchro(Acte.maj_carteregion, bImportOk, sMsg, System.DateTime.Now)
        Next

        ' Notes from earlier failures are removed only after a run with no marked error. A failure
        ' during removal is ignored.
        Try
            If bImportOk Then
                'suppression des notes 
                Evenement.RemoveNote(Note.Type.maj_carteregion)
            End If
        Catch
        End Try

        ' Logs the full message built across all files.
        LogFile(sMsg)

        OnEndImport(rapportAll)

    End Sub


    ''' <summary>
    ''' Loads candidate hosts: not deleted, in a division that is not outgoing or in no division,
    ''' and with a card expiry that is empty or earlier than today. The SQL builds NOM_PRENOM as the
    ''' last name plus the first 7 characters of the first name, passed through the database
    ''' NoSpecialChar function, so it can be compared with the key built in .NET below. Each file
    ''' row is matched by collectivity id, then by name key, then by birth date when several hosts
    ''' match. Exactly one match leads to a duplicate check, an "already up to date" count or an
    ''' update.
    ''' </summary>
    Private Sub CompareHote(ByVal dtFile As DataTable, ByVal EtabId As Integer)
        Dim pourcent As Double
        'On charge la table TSF_Hote
        Dim dsHote As New DataSet
        Dim sSQL As String = "SELECT Hote_Id, NoSpecialChar(Hote_Elenom || Substring(Hote_Elepre From 1 For " & 7 & ")) As NOM_PRENOM," & _
                            " Hote_Elenom, Hote_Elepre, Hote_Carte, Hote_Carte2, Hote_Carte2 As Hote_Carte2_Orig, Hote_Naissance, HoteInfos_IdCollectivite " & _
                            " FROM TSF_Hote" & _
                            "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id" & _
                            "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id" & _
                            " WHERE Not Hote_Supprime" & _
                            "  AND ((TSF_Hote.Division_Id IS NOT Null " & _
                            vbTab & "AND TSF_Division.Division_Sortante = False) " & _
                            vbTab & "OR TSF_Hote.Division_Id IS Null) " & _
                            " AND (Hote_Carte_Expiration Is Null" & _
                            " OR Hote_Carte_Expiration < " & Conversion.Convert.ToDateBDD(Date.Now.Date) & ")"
        If Not Variables.BDD.ExecuteSelect(sSQL, "Hote", dsHote) Then Throw New Exception(Variables.BDD.ErrorMessage)
        ' Case-insensitive Select means name keys and card numbers match regardless of letter
        ' case.
        dsHote.Tables("Hote").CaseSensitive = False
        dtFile.CaseSensitive = False

        Dim dRow As DataRow
        Dim Nom As String = ""
        Dim Prenom As String = ""
        Dim NomPrenom As String
        Dim sCarte2 As String
        Dim rows() As DataRow = Nothing
        pourcent = 0.0
        ' The loop body runs only when rows exist, so the division below never uses a zero total.
        ' With 4 rows, progress reports 25, 50, 75 and 100.
        _RapportFinale.FichesTotale = dtFile.Rows.Count
        For Each dRow In dtFile.Rows
            Try
                rows = Nothing
                Nom = dRow.Item("hote_elenom").ToString
                Prenom = dRow.Item("hote_elepre").ToString
                pourcent += 100 / _RapportFinale.FichesTotale
                OnProgress(New ProgressEventArgs(pourcent, String.Format("{0} {1}", Nom, Prenom)))
                'On cherche si dans dsHote on a la même personne par rapport au nom et prénom
                'si on a un numéro collectivité alors on cherche d'abord avec
                If Not IsDBNull(dRow("id")) AndAlso dRow("id").ToString().Trim().Length > 0 Then
                    ' The file id is compared as text with the stored collectivity id.
                    rows = dsHote.Tables("Hote").Select(String.Format("HoteInfos_IdCollectivite = '{0}'", dRow("id").ToString().Trim()))
                End If
                ' With no id match, the key is the trimmed last name plus at most 7 characters of
                ' the trimmed first name, matching the SQL Substring. For example, "DUPONT" and
                ' "Jean-Baptiste" give "DUPONTJean-Ba" before special characters are removed.
                If rows Is Nothing OrElse rows.Length = 0 Then
                    If dRow.Item("Hote_Elepre").ToString.Trim.Length >= 7 Then
                        NomPrenom = Conversion.Convert.NoSpecialChar(Nom.Trim & Prenom.Trim.Substring(0, 7), False)
                    Else
                        NomPrenom = Conversion.Convert.NoSpecialChar(Nom.Trim & Prenom.Trim, False)
                    End If
                    ' Single quotes are doubled so names such as "D'ARC" do not break the Select
                    ' expression.
                    rows = dsHote.Tables("Hote").Select(String.Format("NOM_PRENOM = '{0}'", NomPrenom.Replace("'", "''")))
                End If
                ' Several candidates are narrowed only when exactly one of them has the birth date
                ' given in the file. If none match, or the file has no usable date, rows keeps
                ' several entries and falls to the "not found" branch.
                If Not rows Is Nothing AndAlso rows.Length > 1 Then
                    'Si on a plusieurs fiche TS pour le même nom + prénom, alors on essai avec la date de naissance 
                    Dim dtNaissanceOnFile As Date = Nothing
                    Dim relatedRows() As DataRow = Nothing
                    If dRow.Table.Columns.Contains("Hote_Naissance") AndAlso Not IsDBNull(dRow("Hote_Naissance")) AndAlso Date.TryParse(dRow("Hote_Naissance"), dtNaissanceOnFile) Then
                        Dim drTS As DataRow
                        For Each drTS In rows
                            If Not IsDBNull(drTS("Hote_Naissance")) AndAlso Date.TryParse(drTS("Hote_Naissance"), Date.MinValue) AndAlso CType(drTS("Hote_Naissance"), Date).Equals(dtNaissanceOnFile) Then
                                If relatedRows Is Nothing Then
                                    relatedRows = New DataRow() {drTS}
                                Else
                                    'Si on trouve 2 personnes avec la même date de naissance et le même nom prénom alors on abandonne
                                    relatedRows = Nothing
                                    _RapportFinale.FichesErreur += 1
                                    LogFile(String.Format("{0} {1} plusieurs fiches trouvées dans TS. Date de naissance non renseignée. NON mis à jour.", Nom, Prenom))
                                    Exit For
                                End If
                            End If
                        Next
                        If Not relatedRows Is Nothing Then rows = relatedRows
                    End If
                End If
                If Not rows Is Nothing AndAlso rows.Length = 1 Then
                    ' The card number is normalised to the configured format before any
                    ' comparison.
                    sCarte2 = GetCarte2(dRow.Item("Hote_Carte2"))
                    Dim doublons() As DataRow = dsHote.Tables("Hote").Select("Hote_Carte2 = '" & sCarte2.Replace("'", "''") & "' AND Hote_Id <> " & rows(0)("Hote_Id"))
                    If doublons.Length > 0 Then
                        'On cherche à mettre à jour avec une carte2 déjà attribuée à quelqu'un d'autre dans lorbevo
                        '======================================================================================
                        _RapportFinale.FichesErreur += 1
                        LogFile(String.Format("{0} {1} ({2}) est déjà attribué à {3} {4}", Nom, Prenom, sCarte2, doublons(0).Item("Hote_Elenom"), doublons(0).Item("Hote_Elepre")))
                        Continue For

                    ElseIf sCarte2.ToLower() = rows(0).Item("Hote_Carte2_Orig").ToString.ToLower Then
                        'On cherche à mettre à jour avec la même carte2
                        '==============================================
                        _RapportFinale.FichesAJour += 1
                        LogFile(String.Format("{0} {1} ({2}) à jour", Nom, Prenom, dRow("Hote_Carte2")))
                    Else
                        ' The new card is written to the in-memory row before the database update,
                        ' so later duplicate checks in this run see it.
                        rows(0).Item("Hote_Carte2") = sCarte2
                        rows(0).Item("HoteInfos_IdCollectivite") = dRow.Item("id")
                        UpdateCarte2(rows(0))
                        _RapportFinale.FichesMiseAJour += 1
                        LogFile(String.Format("{0} {1} mis à jour carte2: {2}", Nom, Prenom, sCarte2))
                    End If
                Else
                    _RapportFinale.FichesErreur += 1
                    LogFile(String.Format("{0} {1} non trouvé dans TS.", Nom, Prenom))
                End If
            Catch ex As Exception
                _RapportFinale.FichesErreur += 1
                LogFile(String.Format("{0} {1} erreur de traitement: {2}", Nom, Prenom, ex.Message))
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Applies the configured format code. Codes 0 to 2 keep the value in its current base. Code 0
    ''' trims it, and codes 1 and 2 left-pad it with zeros. Codes 3 and up convert between bases and
    ''' may also pad. For example, "1234" with code 1 gives "00001234". PadLeft never shortens a
    ''' value. Any other code returns the input as it is.
    ''' </summary>
    Private Function GetCarte2(ByVal carte2 As String) As String
        Try
            Select Case _configCarteRegion.CarteRegionFormat
                Case 0 'Alphanumerique
                    Return carte2.Trim
                Case 1 'Numérique 8 rangs
                    Return carte2.PadLeft(8, "0")
                Case 2 'Numérique 10 rangs
                    Return carte2.PadLeft(10, "0")
                Case 3 'Conversion en hexa
                    Return Conversion.Convert.Base10To16(carte2)
                Case 4 'Conversion en décimal
                    Return Conversion.Convert.Base16To10(carte2)
                Case 5 'Conversion en hexa 8 rangs
                    Return Conversion.Convert.Base10To16(carte2).PadLeft(8, "0")
                Case 6 'Conversion en décimal 8 rangs
                    Return Conversion.Convert.Base16To10(carte2).PadLeft(8, "0")
                Case 7 'Conversion en hexa 10 rangs
                    Return Conversion.Convert.Base10To16(carte2).PadLeft(10, "0")
                Case 8 'Conversion en décimal 10 rangs
                    Return Conversion.Convert.Base16To10(carte2).PadLeft(10, "0")
                Case Else
                    Return carte2
            End Select
        Catch e As Exception
            ' When a conversion throws, the raw value is used as the card number and the failure
            ' is logged.
            LogFile(String.Format("Conversion impossible {0}. {1}", carte2, e.Message))
            Return carte2
        End Try
    End Function

    ''' <summary>
    ''' Any previous local copy is deleted first, so a failed download cannot leave an old file to
    ''' be parsed. The tag is written only after CompareHote returns, so a file whose parsing or
    ''' matching throws is downloaded again on the next run.
    ''' </summary>
    Private Sub DownloadFile(ByVal fileName As String, ByVal EtabId As Integer)
        Dim fileTemp As String = String.Format("{0}\{1}", _repDestination, fileName)
        If System.IO.File.Exists(fileTemp) Then System.IO.File.Delete(fileTemp)
        Dim sMsg As String
        Dim fileNameFtp As String = String.Format("{0}/{1}", _configCarteRegion.UrlFtp, fileName)
        OnProgress(New ProgressEventArgs(String.Format("Connexion au ftp et téléchargement du fichier {0}.", fileName)))
        If Internet.IsFtpFileExists(fileNameFtp, _configCarteRegion.Login, _configCarteRegion.Pwd) Then
            Dim info As FtpWebResponse = Internet.GetFtpFileInfos(fileNameFtp, _configCarteRegion.Login, _configCarteRegion.Pwd)

            Dim dateDernierImport As Date = GetDateTag(fileName)
            ' The comparison is skipped when no tag exists (GetDateTag returns Date.MinValue) or
            ' no remote information was returned.
            If Not info Is Nothing AndAlso Not dateDernierImport = Date.MinValue Then
                If info.LastModified.Equals(dateDernierImport) Then
                    'Ok on a déjà traité ce fichier
                    sMsg = String.Format("Pas de traitement nécessaire : Fichier {0} déjà traité.", fileName)
                    ' Thrown without the marker: the file counts as handled with zero counters and
                    ' no note is created.
                    Throw New Exception(sMsg)
                End If
            End If

            If Internet.DownloadFile(fileNameFtp, fileTemp, _configCarteRegion.Login, _configCarteRegion.Pwd) Then
                'Ok fichier téléchargé

                CompareHote(GetFileToDataTable(fileTemp), EtabId)
                ' Records the remote modification time so the next run can skip an unchanged file.
                TagFile(fileName.ToLower, info.LastModified)
            Else
                sMsg = String.Format("Erreur lors du téléchargement du fichier {0}.", fileNameFtp)
                ' A failed download carries the marker, so it creates a note and marks the run as
                ' failed.
                Throw New Exception(ADD_NOTE & sMsg)
            End If
        Else
            'Fichier ftp non trouvé 
            sMsg = String.Format("Fichier {0} non trouvé sur le ftp.", fileNameFtp)
            Throw New Exception(sMsg)
        End If
    End Sub

    ''' <summary>
    ''' Parses the CSV file into a table with five typed columns. Header titles are mapped to column
    ''' positions. Each data line is split on every comma, and quotes are trimmed only at the ends
    ''' of each cell.
    ''' </summary>
    Public Function GetFileToDataTable(ByVal fileName As String) As DataTable
        Dim dtTable As New DataTable
        Dim sMsg As String

        If System.IO.File.Exists(fileName) Then
            Dim bLigneOk As Boolean
            Dim sLigneCursor As String()
            Dim sCellule As String
            Dim sChamps As String
            Dim iKey As Integer
            Dim sLigneEntetes As String = Nothing
            Dim iColCpt As Integer = -1
            Dim sSeparateur As String = ""
            Dim cSeparateur As Char = ","
            Dim sQualificateur As String = """"
            Dim dDate As Date

            Dim ChampsCorrespondances As New Dictionary(Of Integer, String)

            ' The column names are the keys that ChampsCorrespondances maps header positions to,
            ' and that CompareHote reads.
            dtTable.Columns.Add("id", GetType(Integer))
            dtTable.Columns.Add("hote_elenom", GetType(String))
            dtTable.Columns.Add("hote_elepre", GetType(String))
            dtTable.Columns.Add("hote_carte2", GetType(String))
            dtTable.Columns.Add("hote_naissance", GetType(Date))

            'Parcour du fichier 
            Dim reader As New StreamReader(fileName)
            'Première ligne entête
            'Numéro de dossier,Nom du jeune,Prénom du jeune,Numéro de carte
            sLigneEntetes = reader.ReadLine()
            ' An empty header maps nothing, so the count check below rejects the file.
            If Not sLigneEntetes.Equals(String.Empty) Then
                'On vérifie que l'entête du fichier contient les champs que l'on souhaite importer
                sLigneCursor = sLigneEntetes.Split(cSeparateur)
                For iCol As Integer = 0 To sLigneCursor.Length - 1
                    sChamps = sLigneCursor(iCol).Trim(""""c)
                    If sChamps = "Numéro de dossier" Then
                        ChampsCorrespondances.Add(iCol, "id")
                    ElseIf sChamps = "Nom du jeune" Then
                        ChampsCorrespondances.Add(iCol, "hote_elenom")
                    ElseIf sChamps = "Prénom du jeune" Then
                        ChampsCorrespondances.Add(iCol, "hote_elepre")
                    ElseIf sChamps = "Numéro de carte" Then
                        ChampsCorrespondances.Add(iCol, "hote_carte2")
                    ElseIf sChamps = "Date de naissance" Then
                        ChampsCorrespondances.Add(iCol, "hote_naissance")
                    End If
                Next
                ' The empty string starts the loop. Its first pass splits "" into one empty cell,
                ' stores nothing, and therefore adds no row.
                sLigneEntetes = "" 'Pour la lancer la boucle quand on lira la ligne suivante dans le fichier
            End If
            ' Each of the five recognised titles must appear in the header. Extra columns are
            ' ignored.
            If Not ChampsCorrespondances.Count = NB_CHAMPS Then
                sMsg = "L'entête du fichier n'est pas correcte." & vbCrLf
                sMsg &= "Veuillez vérifier la 1ère ligne du fichier."
                Throw New Exception(sMsg)
            End If
            OnProgress(New ProgressEventArgs(String.Format("Lecture du fichier {0}", fileName)))
            ' ReadLine returns Nothing at the end of the file, which ends the loop.
            While sLigneEntetes IsNot Nothing 'lecture des diverses lignes 
                sLigneCursor = sLigneEntetes.Split(cSeparateur)
                bLigneOk = False
                If sLigneCursor.Length > 0 Then
                    Dim drow As DataRow = dtTable.NewRow
                    For Each iKey In ChampsCorrespondances.Keys
                        ' Positions beyond the end of a short line, and empty cells, are skipped,
                        ' leaving DBNull in that column.
                        If sLigneCursor.Length > iKey Then
                            If sLigneCursor(iKey).Length > 0 Then
                                sCellule = sLigneCursor(iKey).Trim(""""c)
                                sChamps = ChampsCorrespondances(iKey)
                                'Contrôle des valeurs 
                                Select Case sChamps
                                    Case "id" 'Numéro de dossier
                                        Dim test As Integer
                                        ' An id that is not an integer rejects the whole line
                                        ' through Exit For, even if earlier cells were already
                                        ' stored.
                                        If Not Integer.TryParse(sCellule, test) Then
                                            bLigneOk = False
                                            Exit For
                                        End If
                                    Case "hote_carte2"
                                        ' Cards longer than 10 characters reject the line, which
                                        ' matches the widest padded format.
                                        If sCellule.Length > 10 Then
                                            bLigneOk = False
                                            Exit For
                                        End If
                                    Case "hote_naissance"
                                        If Date.TryParse(sCellule, dDate) Then
                                            ' A parsed birth date is rewritten as a short date
                                            ' string before being stored in the Date column.
                                            sCellule = dDate.ToShortDateString
                                        Else
                                            bLigneOk = False
                                            Exit For
                                        End If
                                End Select
                                drow(sChamps) = sCellule
                                ' A line is kept once any cell has been stored and no later cell
                                ' failed. A line containing only a name is added with DBNull in
                                ' its other columns.
                                bLigneOk = True
                            End If
                        End If
                    Next
                    If bLigneOk Then dtTable.Rows.Add(drow)
                End If
                sLigneEntetes = reader.ReadLine
            End While 'on passe à la ligne suivante 
            reader.Close()
        Else
            sMsg = String.Format("Fichier {0} non trouvé.", fileName)
            Throw New Exception(ADD_NOTE & sMsg)
        End If
        Return dtTable
    End Function

    ''' <summary>
    ''' Returns the date stored in the tag file. It returns Date.MinValue when the file is missing,
    ''' its text does not parse, or reading throws.
    ''' </summary>
    Private Function GetDateTag(ByVal fileName As String) As Date
        GetDateTag = Nothing
        fileName = String.Format("{0}\{1}.tag", _repDestination, fileName)
        Try
            If System.IO.File.Exists(fileName) Then
                Dim f As New FileRW(fileName)
                Dim sDate As String = f.ReadText()
                Dim dDate As Date = Nothing
                If Date.TryParse(sDate, dDate) Then Return dDate
            End If
        Catch
        End Try
        Return GetDateTag
    End Function


    ''' <summary>
    ''' Inserts an unacknowledged note with no reminder, created by and addressed to user id 1,
    ''' dated now.
    ''' </summary>
    Private Sub InsertNote(ByVal sNote As String)
        Dim sSQL As String = "INSERT INTO TSF_Note "
        sSQL &= " (Note_Id, User_Id_Cree, User_Id_Destine, Note_Date_Heure, Note_Texte, Note_Rappel, Note_Acquitte "
        sSQL &= " ) VALUES ("
        sSQL &= "NextId('TSF_Note'), "
        sSQL &= 1 & ", "
        sSQL &= 1 & ", "
        sSQL &= Conversion.Convert.ToDateBDD(Date.Now.ToString) & ", "
        sSQL &= Conversion.Convert.ToTxtBDD(sNote) & ", "
        sSQL &= "Null, " 'Note_Rappel
        sSQL &= "False " 'Note_Acquitte
        sSQL &= ")"
        Variables.BDD.ExecuteInsert(sSQL)
    End Sub

    ''' <summary>
    ''' Appends to the log in the application folder. Write failures are ignored so that logging
    ''' never interrupts the import.
    ''' </summary>
    Private Sub LogFile(ByVal sTxt As String)
        Try
            FileRW.AddToLogFile(String.Format("{0}/LogTSSynchroCarteRegion.txt", Variables.AppDir), sTxt)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The tag holds the date as text. GetDateTag must parse it back to the same value for the
    ''' equality test in DownloadFile to recognise the file. Errors are logged rather than thrown,
    ''' so a completed import is not reported as failed.
    ''' </summary>
    Private Sub TagFile(ByVal fileName As String, ByVal dtDate As Date)
        'Utilisée en cas de fichier unique pour identifier la date du dernier fichier que l'on souhaite traiter
        fileName = String.Format("{0}\{1}.tag", _repDestination, fileName)
        Try
            If System.IO.File.Exists(fileName) Then System.IO.File.Delete(fileName)
            Dim f As New FileRW(fileName)
            f.WriteText(dtDate)
        Catch e As Exception
            LogFile(fileName & " " & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the card and then, when an id is present, the collectivity id through a join on the
    ''' host record, and records a per-host event. A database failure throws and is counted by
    ''' CompareHote. If only the second update fails, the card change has already been applied.
    ''' </summary>
    Private Sub UpdateCarte2(ByVal row As DataRow)
        Dim sSQL As String = "UPDATE TSF_Hote SET Hote_Carte2 = " & Conversion.Convert.ToTxtBDD(row("Hote_Carte2"))
        sSQL &= " WHERE Hote_Id = " & row("Hote_Id")
        If Not Variables.BDD.ExecuteUpdate(sSQL) Then Throw New Exception(Variables.BDD.ErrorMessage)

        If Not IsDBNull(row("HoteInfos_IdCollectivite")) AndAlso row("HoteInfos_IdCollectivite").ToString.Trim.Length > 0 Then
            sSQL = "UPDATE TSF_HoteInfos SET HoteInfos_IdCollectivite = " & Conversion.Convert.ToTxtBDD(row("HoteInfos_IdCollectivite"))
            sSQL &= " FROM TSF_Hote WHERE Hote_Id = " & row("Hote_Id")
            sSQL &= " AND TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
            If Not Variables.BDD.ExecuteUpdate(sSQL) Then Throw New Exception(Variables.BDD.ErrorMessage)
        End If
        Evenement.SetEvenFiche(row("Hote_Id"), Acte.maj_carteregion, String.Format("Carte2 {0} vers {1}", 0, row("Hote_Carte2").ToString))

    End Sub


    ''' <summary>
    ''' Raises Progress with a percentage and text, or with text only as used by DownloadFile and
    ''' GetFileToDataTable.
    ''' </summary>
    Protected Sub OnProgress(ByVal e As ProgressEventArgs)
        RaiseEvent Progress(Me, e)
    End Sub

    ''' <summary>
    ''' Raises EndImport with the counters summed over all files.
    ''' </summary>
    Protected Sub OnEndImport(ByVal rapp As Rapport)
        RaiseEvent EndImport(Me, rapp)
    End Sub

    ''' <summary>
    ''' Per-file counters: total rows read, hosts updated, hosts already holding the card, and rows
    ''' rejected or unmatched.
    ''' </summary>
    Structure Rapport
        Public FichesTotale As Integer
        Public FichesMiseAJour As Integer
        Public FichesAJour As Integer
        Public FichesErreur As Integer
    End Structure

End Class
