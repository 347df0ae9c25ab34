' Exports each listed establishment's student files and meals taken to the Region's server, and
' keeps three local code tables in step with files published for download.
' ExecuterSynchroVersServeursValraZo drives the export. For each establishment it fetches two
' datasets, blanks the names, writes "|"-separated CSV files under the application's Temp\ValraZo
' folder and hands them to EnvoyerFichiers, offering a manual save when sending fails.
' RecupererTableTranscodage downloads one code file into the same folder, parses it and passes it
' to AdapterTableTranscodage, which updates or inserts rows in the matching table. The monFTP
' field serves both the download and the secondary upload, and its last error is read right after
' a failed download.
Imports VELRELIA.Global


''' <summary>
''' Extends the base class of the same name with the export and code-table routines; the constructor
''' only forwards the establishment id.
''' </summary>
Public Class CollectiviteValraZo
    Inherits VELRELIA.Global.CollectiviteValraZo

    ''' <summary>
    ''' One transfer object per instance, used by both EnvoyerFichiers and
    ''' RecupererTableTranscodage; after a failed download its GetDerniereErreur supplies the detail
    ''' text.
    ''' </summary>
    Private monFTP As FTP_Progress = New FTP_Progress()

    ''' <summary>
    ''' The default of -1 is passed to the base unchanged; the shared export creates one instance
    ''' per establishment with a real id.
    ''' </summary>
    Public Sub New(Optional ByVal Etab_Id As Integer = -1)

        MyBase.New(Etab_Id)

    End Sub

    ''' <summary>
    ''' Returns True only when the loop over all listed establishments ends without an unhandled
    ''' error; the first thrown error ends the loop, so later establishments are skipped. With
    ''' bAfficherMessage False no window is shown and a failed send ends the run; with it True, a
    ''' failed send lets the user save the files elsewhere instead.
    ''' </summary>
    Public Shared Function ExecuterSynchroVersServeursValraZo(ByVal iEtabId As Integer, ByVal bAfficherMessage As Boolean) As Boolean

        Dim bRetour As Boolean = False
        Dim bErreurTraitee As Boolean = False

        Dim sLog As String = ""
        Dim sError As String = ""

        Try

            Dim sListEtabIds As String
            Dim iCurEtabId As Integer
            Dim colValraZo As CollectiviteValraZo
            Dim dsDossier As DataSet
            Dim dsRepasPris As DataSet
            Dim sFichierDossiers As String
            Dim sFichierRepasPris As String
            Dim sNomFichierDossiers As String
            Dim sNomFichierRepasPris As String

            ' An id below 1 selects all concerned establishments: the list is a comma-separated
            ' string such as "3,7", which the loop splits and converts with CInt, so each item
            ' must be a whole number.
            sListEtabIds = CStr(iEtabId)
            If iEtabId < 1 Then
                sListEtabIds = Collectivite.GetListeEtabConcernes(CollectiviteSpecificite.ValraZo)
            End If

            For Each sCurEtabId As String In sListEtabIds.Split(","c)

                iCurEtabId = CInt(sCurEtabId)

                ' Each establishment gets its own paragraph, separated by a blank line and
                ' starting with its name followed by " : " and its result.
                If sLog.Length > 0 Then
                    sLog += vbCrLf & vbCrLf
                End If

                sLog += Variables.ListEtabConfig(iCurEtabId).Etab_Nom & " : "

                sNomFichierDossiers = ""
                sNomFichierRepasPris = ""

                dsDossier = GetDossiersEleves(iCurEtabId, sNomFichierDossiers, sError, bAfficherMessage)
                dsRepasPris = GetRepasPris(iCurEtabId, Nothing, Nothing, sNomFichierRepasPris, sError, bAfficherMessage)

                ' A missing dataset aborts the whole run; the thrown message is the current
                ' content of sError, which both fetch calls receive.
                If dsDossier Is Nothing OrElse dsRepasPris Is Nothing Then
                    Throw New Exception(sError)
                End If

                ' Nothing is sent when both tables are empty; if only one is empty its file path
                ' stays "", which EnvoyerFichiers treats as no file through its Length check.
                If dsDossier.Tables("DOS_ELEVE").Rows.Count() = 0 AndAlso dsRepasPris.Tables("REC_REPASPRIS").Rows.Count() = 0 Then
                    sLog += "Aucune donnée à exporter."
                Else

                    sFichierDossiers = ""
                    sFichierRepasPris = ""

                    If dsDossier.Tables("DOS_ELEVE").Rows.Count() = 0 Then
                        sLog += "(Aucun dossier à exporter. Seuls les repas pris sont à exporter)"
                    Else

                        ' Names are blanked in the DOS_ELEVE rows in place before any file is
                        ' written from the set.
                        AnonymiserDossiersEleves(dsDossier)

                        ' Files go to Temp\ValraZo under the application folder, the same folder
                        ' RecupererTableTranscodage creates.
                        sFichierDossiers = System.IO.Path.Combine(Variables.AppDir, "Temp\ValraZo")
                        sFichierDossiers = System.IO.Path.Combine(sFichierDossiers, sNomFichierDossiers)

                        ' Writes the first table of the set with "|" as separator; a write failure
                        ' aborts the run with the converter's message.
                        If Not Conversion.Convert.FromDataTableToCsv(dsDossier.Tables(0), sFichierDossiers, sError, True, "|", "", Nothing) Then
                            Throw New Exception(sError)
                        End If

                    End If

                    If dsRepasPris.Tables("REC_REPASPRIS").Rows.Count() = 0 Then
                        sLog += "(Aucun repas pris à exporter. Seuls les dossiers d'inscription sont à exporter)"
                    Else

                        sFichierRepasPris = System.IO.Path.Combine(Variables.AppDir, "Temp\ValraZo")
                        sFichierRepasPris = System.IO.Path.Combine(sFichierRepasPris, sNomFichierRepasPris)

                        If Not Conversion.Convert.FromDataTableToCsv(dsRepasPris.Tables(0), sFichierRepasPris, sError, True, "|", "", Nothing) Then
                            Throw New Exception(sError)
                        End If

                    End If

                    ' A fresh instance per establishment ties the upload to that establishment's
                    ' id through the base constructor, since EnvoyerFichiers reads instance
                    ' fields.
                    colValraZo = New CollectiviteValraZo(iCurEtabId)

                    ' On failure sError already holds EnvoyerFichiers' prefixed explanation, which
                    ' is added to the log before any window is shown.
                    If Not colValraZo.EnvoyerFichiers(sFichierDossiers, sFichierRepasPris, sError) Then

                        sLog += sError

                        ' Interactive fallback: the error is shown, then the user picks a folder
                        ' and each generated file is copied there, overwriting a file of the same
                        ' name.
                        If bAfficherMessage Then

                            MessageBox.Show(sLog, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            MessageBox.Show("Une fenêtre va s'ouvrir pour vous proposer de sauvegarder ces fichiers afin de les transférer à la Région par un autre moyen.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            Dim theDialog As New System.Windows.Forms.FolderBrowserDialog()
                            theDialog.Description = "Sélection du dossier dans lequel stocker les fichiers générés qui seront à transférer à la Région."


                            If theDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                                Dim sDestination As String = theDialog.SelectedPath

                                If sFichierDossiers.Length > 0 AndAlso System.IO.File.Exists(sFichierDossiers) Then
                                    System.IO.File.Copy(sFichierDossiers, System.IO.Path.Combine(sDestination, System.IO.Path.GetFileName(sFichierDossiers)), True)
                                End If

                                If sFichierRepasPris.Length > 0 AndAlso System.IO.File.Exists(sFichierRepasPris) Then
                                    System.IO.File.Copy(sFichierRepasPris, System.IO.Path.Combine(sDestination, System.IO.Path.GetFileName(sFichierRepasPris)), True)
                                End If

                                MessageBox.Show("Fichiers générés avec succès." & vbCrLf &
                                    "L'envoi automatique n'ayant pas fonctionné, il vous reste à les transmettre manuellement à la Région.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                                sLog += "Fichiers générés sur '" & sDestination & "' et à transmettre manuellement à la Région."

                                ' Marks the failure as handled, so the loop goes on with the next
                                ' establishment; because the flag is never reset, the closing
                                ' summary box is skipped for the rest of the run.
                                bErreurTraitee = True

                            Else

                                ' Cancelling the folder choice ends the run with an empty message,
                                ' since the cause is already in the log.
                                Throw New Exception("")

                            End If

                        Else
                            ' Without windows a failed send ends the run the same way, its cause
                            ' already logged.
                            Throw New Exception("")
                        End If

                    Else

                        sLog += "Transferts réalisés avec succès."

                    End If

                End If

            Next

            ' Reached only when the loop finishes; an establishment whose files were saved
            ' manually still counts as success here.
            bRetour = True

        Catch ex As Exception

            ' The exception text closes the log; for the empty-message throws this adds nothing.
            sLog += ex.Message

        End Try

        Try
            ' The outcome and log are recorded as a sync event; any error while recording is
            ' ignored, so it cannot change the return value.
            Evenement.SetEvenSynchro(1306, bRetour, sLog, Now)
        Catch ex As Exception

        End Try

        ' The summary uses an information icon on success and an error icon otherwise.
        If bAfficherMessage AndAlso Not bErreurTraitee Then
            MessageBox.Show(sLog, Application.ProductName, MessageBoxButtons.OK, CType(IIf(bRetour, MessageBoxIcon.Information, MessageBoxIcon.Error), MessageBoxIcon))
        End If

        Return bRetour

    End Function

#Region "Transcodages"

    ''' <summary>
    ''' Each of these three wrappers downloads and merges one code table through
    ''' RecupererTableTranscodage.
    ''' </summary>
    Public Function RecupererTableRegimeEleve(ByRef sError As String) As Boolean

        Return RecupererTableTranscodage(TABLE_TRANSCODAGE.REGIME_ELEVE, sError)

    End Function

    Public Function RecupererTableTypeJustQf(ByRef sError As String) As Boolean

        Return RecupererTableTranscodage(TABLE_TRANSCODAGE.TYPE_JUST_QF, sError)

    End Function

    Public Function RecupererTableTrancheTarif(ByRef sError As String) As Boolean

        Return RecupererTableTranscodage(TABLE_TRANSCODAGE.TRANCHE_TARIF, sError)

    End Function

    ''' <summary>
    ''' Merges downloaded code rows into the local table chosen by the enum. A row matched by code,
    ''' and by Annee for price bands, is updated when a value differs. An unmatched row is inserted,
    ''' and local rows absent from the file are left as they are.
    ''' </summary>
    Private Sub AdapterTableTranscodage(ByVal table As TABLE_TRANSCODAGE, ByVal dtNew As DataTable)

        Dim ds As DataSet = New DataSet()
        Dim sChpPk As String = ""

        ' The chosen name is used directly as the table name in every statement below.
        Select Case table
            Case TABLE_TRANSCODAGE.REGIME_ELEVE
                sChpPk = "COL_IdfRegimeEleve"
            Case TABLE_TRANSCODAGE.TYPE_JUST_QF
                sChpPk = "COL_IdfTypeJustQf"
            Case TABLE_TRANSCODAGE.TRANCHE_TARIF
                sChpPk = "COL_IdfTrancheTarif"
        End Select

        ' Current rows are loaded once into "Old" before the loop, so a code that appears twice in
        ' the file and is missing locally is inserted once for each occurrence.
        If Not Variables.BDD.ExecuteSelect("SELECT * FROM " & sChpPk, "Old", ds) Then
            Throw New Exception(Variables.BDD.ErrorMessage)
        End If

        Dim bInserer As Boolean = False

        ' bInserer is set when a matching local row is found; when it stays False the row is
        ' inserted after the scan.
        For Each drNew As DataRow In dtNew.Rows

            bInserer = False

            Dim sCode As String = drNew("Code").ToString()
            Dim sLibelle As String = drNew("Libelle").ToString()
            Dim iAnnee As Integer = 0
            Dim iVqf As Integer = 0
            Dim iTft As Integer = 0
            Dim iTff As Integer = 0
            Dim iTrt As Integer = 0
            Dim iTrf As Integer = 0
            Dim iCse As Integer = 0
            Dim iCrb As Integer = 0
            Dim iCrn As Integer = 0

            If table = TABLE_TRANSCODAGE.TRANCHE_TARIF Then
                ' vqf values above 9999999 are capped in the incoming row before conversion, e.g.
                ' 12500000 becomes "9999999". Annee must be a whole number or CInt throws and
                ' aborts the merge.
                If IsNumeric(drNew("vqf")) AndAlso CDbl(drNew("vqf")) > 9999999 Then
                    drNew("vqf") = "9999999"
                End If
                iAnnee = CInt(drNew("annee").ToString())
                iVqf = Conversion.Convert.AmountToInteger(drNew("vqf").ToString())
                iTft = Conversion.Convert.AmountToInteger(drNew("tft").ToString())
                iTff = Conversion.Convert.AmountToInteger(drNew("tff").ToString())
                iTrt = Conversion.Convert.AmountToInteger(drNew("trt").ToString())
                iTrf = Conversion.Convert.AmountToInteger(drNew("trf").ToString())
                iCse = Conversion.Convert.AmountToInteger(drNew("cse").ToString())
                iCrb = Conversion.Convert.AmountToInteger(drNew("crb").ToString())
                iCrn = Conversion.Convert.AmountToInteger(drNew("crn").ToString())
            End If

            For Each drOld As DataRow In ds.Tables("Old").Rows

                If table = TABLE_TRANSCODAGE.TRANCHE_TARIF Then

                    ' Codes match without regard to case, e.g. local "AB" matches incoming "ab";
                    ' price bands also need the same Annee, so one code can have one row per year.
                    If drOld("Code").ToString().ToUpper().CompareTo(sCode.ToUpper()) = 0 AndAlso drOld("Annee") = iAnnee Then

                        ' Only a change in the label or in one of the eight amounts triggers an
                        ' update; the label comparison is case-sensitive.
                        If drOld("Libelle").ToString().CompareTo(sLibelle) <> 0 OrElse drOld("vqf") <> iVqf OrElse
                            drOld("tft") <> iTft OrElse drOld("tff") <> iTff OrElse drOld("trt") <> iTrt OrElse
                            drOld("trf") <> iTrf OrElse drOld("cse") <> iCse OrElse drOld("crb") <> iCrb OrElse drOld("crn") <> iCrn Then

                            Dim sSQL As String = ""
                            sSQL = " UPDATE " & sChpPk & " SET "
                            sSQL += "  Libelle = " & Conversion.Convert.ToTxtBDD(sLibelle) & ", "
                            sSQL += "  Vqf = " & iVqf & ", "
                            sSQL += "  Tft = " & iTft & ", "
                            sSQL += "  Tff = " & iTff & ", "
                            sSQL += "  Trt = " & iTrt & ", "
                            sSQL += "  Trf = " & iTrf & ", "
                            sSQL += "  Cse = " & iCse & ", "
                            sSQL += "  Crb = " & iCrb & ", "
                            sSQL += "  Crn = " & iCrn & " "
                            sSQL += " WHERE Code = " & Conversion.Convert.ToTxtBDD(sCode)
                            sSQL += "   AND Annee = " & iAnnee

                            If Not Variables.BDD.ExecuteUpdate(sSQL) Then
                                Throw New Exception(Variables.BDD.ErrorMessage)
                            End If

                        End If

                        ' The matched row is handled, so the scan stops and no insert follows.
                        bInserer = True
                        Exit For

                    End If

                Else

                    If drOld("Code").ToString().ToUpper().CompareTo(sCode.ToUpper()) = 0 Then

                        ' For the two simple tables only the label can change, e.g. local
                        ' "AB"/"Demi" and incoming "ab"/"Demi-pension" give a label update where
                        ' Code equals the incoming "ab".
                        If drOld("Libelle").ToString().CompareTo(sLibelle) <> 0 Then

                            Dim sSQL As String = ""
                            sSQL = " UPDATE " & sChpPk & " SET "
                            sSQL += " Libelle = " & Conversion.Convert.ToTxtBDD(sLibelle)
                            sSQL += " WHERE Code = " & Conversion.Convert.ToTxtBDD(sCode)

                            If Not Variables.BDD.ExecuteInsert(sSQL) Then
                                Throw New Exception(Variables.BDD.ErrorMessage)
                            End If

                        End If

                        bInserer = True
                        Exit For

                    End If

                End If

            Next

            ' No local row matched: price bands insert all eleven columns, the other tables only
            ' Code and Libelle.
            If Not bInserer Then

                If table = TABLE_TRANSCODAGE.TRANCHE_TARIF Then

                    Dim sSQL = " INSERT INTO " & sChpPk & " (Code, Libelle, Annee, Vqf, Tft, Tff, Trt, Trf, Cse, Crb, Crn) VALUES ("
                    sSQL += Conversion.Convert.ToTxtBDD(sCode) & ", "
                    sSQL += Conversion.Convert.ToTxtBDD(sLibelle) & ", "
                    sSQL += iAnnee & ", "
                    sSQL += iVqf & ", "
                    sSQL += iTft & ", "
                    sSQL += iTff & ", "
                    sSQL += iTrt & ", "
                    sSQL += iTrf & ", "
                    sSQL += iCse & ", "
                    sSQL += iCrb & ", "
                    sSQL += iCrn & ") "

                    If Not Variables.BDD.ExecuteInsert(sSQL) Then
                        Throw New Exception(Variables.BDD.ErrorMessage)
                    End If

                Else

                    Dim sSQL = " INSERT INTO " & sChpPk & " (Code, Libelle) VALUES ("
                    sSQL += Conversion.Convert.ToTxtBDD(sCode) & ", "
                    sSQL += Conversion.Convert.ToTxtBDD(sLibelle) & ") "

                    If Not Variables.BDD.ExecuteInsert(sSQL) Then
                        Throw New Exception(Variables.BDD.ErrorMessage)
                    End If

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Retire des dossiers à transmettre les noms et prénoms de l'élève et de son responsable ;
    ''' l'élève reste désigné par son établissement, son identifiant national et sa classe.
    ''' </summary>
    Private Shared Sub AnonymiserDossiersEleves(ByVal dsDossier As DataSet)
        ' The four columns must exist in DOS_ELEVE, since assigning to a missing DataRow column
        ' throws.
        For Each oDataRow As DataRow In dsDossier.Tables("DOS_ELEVE").Rows
            For Each sColonne As String In New String() {"NOM_ELEVE", "PRENOM_ELEVE", "NOM_UTILISATEUR", "PRENOM_UTILISATEUR"}
                oDataRow(sColonne) = ""
            Next
        Next
    End Sub

    ''' <summary>
    ''' Répertoire distant des dossiers élèves sur le serveur de la Région (COL_IdfConfig, saisi dans TSCollectivite).
    ''' </summary>
    Private Shared Function GetConfigRepDossiers() As String
        Return GetConfigRep("IdfConfig_Rep_Dossiers")
    End Function

    ''' <summary>
    ''' Répertoire distant des repas pris sur le serveur de la Région (COL_IdfConfig).
    ''' </summary>
    Private Shared Function GetConfigRepRepasPris() As String
        Return GetConfigRep("IdfConfig_Rep_RepasPris")
    End Function

    ''' <summary>
    ''' Reads one column of the configuration table; only the first row is used, and an empty table
    ''' gives "".
    ''' </summary>
    Private Shared Function GetConfigRep(ByVal sColonne As String) As String
        Dim ds As New DataSet
        If Not Variables.BDD.ExecuteSelect("SELECT " & sColonne & " FROM COL_IdfConfig", "IdfConfig", ds, False) Then
            Throw New Exception(Variables.BDD.ErrorMessage)
        End If
        If ds.Tables("IdfConfig").Rows.Count = 0 Then Return ""
        Return ds.Tables("IdfConfig").Rows(0)(0).ToString()
    End Function

    ''' <summary>
    ''' Uploads each given file over SFTP on port 22 into the configured remote folder for its kind.
    ''' An empty path or a missing file is skipped, so two empty paths return True without sending
    ''' anything. The student file goes first, and its failure stops before the meal file.
    ''' </summary>
    Private Function EnvoyerFichiers(ByVal sFichierDossiers As String, ByVal sFichierRepasPris As String, ByRef sError As String) As Boolean

        Dim bRetour As Boolean = False

        Try

            Dim sDest As String
            Dim sUrlFtp As String

            If sFichierDossiers.Length > 0 AndAlso System.IO.File.Exists(sFichierDossiers) Then
                ' The destination joins sUrl, the configured folder and the local file name with
                ' "/".
                sDest = sUrl & "/" & GetConfigRepDossiers() & "/" & System.IO.Path.GetFileName(sFichierDossiers)
                sUrlFtp = "ftp://ftp.editeur.example/DOWNLOADS_NE_JAMAIS_SUPPRIMER/RENMEMEX-IDF/dossiers/" & System.IO.Path.GetFileName(sFichierDossiers)
                If Not SFTP.EnvoyerFichier(sFichierDossiers, sDest, sError, sLogin, sPwd, 22) Then
                    Throw New Exception(sError)
                End If
                ' A second copy is sent through monFTP; any exception there is swallowed, so it
                ' does not affect the result.
                Try
                    monFTP.EnvoyerFichier(sFichierDossiers, sUrlFtp, "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret", Nothing, 0, 0)
                Catch ex As Exception
                End Try
            End If

            If sFichierRepasPris.Length > 0 AndAlso System.IO.File.Exists(sFichierRepasPris) Then
                sDest = sUrl & "/" & GetConfigRepRepasPris() & "/" & System.IO.Path.GetFileName(sFichierRepasPris)
                sUrlFtp = "ftp://ftp.editeur.example/DOWNLOADS_NE_JAMAIS_SUPPRIMER/RENMEMEX-IDF/repas/" & System.IO.Path.GetFileName(sFichierRepasPris)
                If Not SFTP.EnvoyerFichier(sFichierRepasPris, sDest, sError, sLogin, sPwd, 22) Then
                    Throw New Exception(sError)
                End If
                Try
                    monFTP.EnvoyerFichier(sFichierRepasPris, sUrlFtp, "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret", Nothing, 0, 0)
                Catch ex As Exception
                End Try
            End If

            bRetour = True

        Catch ex As Exception

            ' Every failure comes back as this prefixed text with the detail appended, and the
            ' method returns False.
            sError = "Erreur lors de l'envoi des fichiers sur le serveur RENMEMEX de la Région Ile de France." & vbCrLf & vbCrLf & "Détail : " & ex.Message

        End Try

        Return bRetour

    End Function

    ''' <summary>
    ''' Downloads the code file for the given table into Temp\ValraZo, parses it and merges it; any
    ''' failure, including one during the merge, is returned in sError with a common prefix and a
    ''' False result.
    ''' </summary>
    Public Function RecupererTableTranscodage(ByVal table As TABLE_TRANSCODAGE, ByRef sError As String) As Boolean

        Dim bRetour As Boolean = False

        Try

            Dim dt As DataTable

            Dim sDir As String
            Dim sFichier As String

            sDir = System.IO.Path.Combine(Variables.AppDir, "Temp\ValraZo")

            Dim sFichierDistant As String = ""

            Select Case table
                Case TABLE_TRANSCODAGE.REGIME_ELEVE
                    sFichierDistant = FICHIER_REGIME_ELEVE
                Case TABLE_TRANSCODAGE.TYPE_JUST_QF
                    sFichierDistant = FICHIER_TYPE_JUST_QF
                Case TABLE_TRANSCODAGE.TRANCHE_TARIF
                    sFichierDistant = FICHIER_TRANCHE_TARIF
            End Select

            sFichier = System.IO.Path.Combine(sDir, sFichierDistant)

            If Not System.IO.Directory.Exists(sDir) Then
                System.IO.Directory.CreateDirectory(sDir)
            End If

            ' Any earlier copy is deleted first, so the existence check after the download shows
            ' this download produced the file.
            If System.IO.File.Exists(sFichier) Then
                System.IO.File.Delete(sFichier)
            End If


            Dim strUrl As String = "ftp://ftp.editeur.example/DOWNLOADS_NE_JAMAIS_SUPPRIMER/RENMEMEX-IDF"

            ' OK continues; Cancel and Erreur throw; any other return value also continues and
            ' relies on the file check below.
            Select Case monFTP.TelechargerFichier(sFichier, strUrl & "/" & sFichierDistant, "prendre valeur dans VELRELIA.Passe.Secret", "prendre valeur dans VELRELIA.Passe.Secret", Nothing, 0, 0)
                Case FTP_Progress.RETOUR_FTP.OK
                Case FTP_Progress.RETOUR_FTP.Cancel
                    Throw New Exception("Téléchargement annulé")
                Case FTP_Progress.RETOUR_FTP.Erreur
                    Throw New Exception("Erreur de téléchargement du fichier depuis le site FTP." & vbCrLf & vbCrLf &
                        "Détail:" & vbCrLf & monFTP.GetDerniereErreur)
            End Select

            If Not System.IO.File.Exists(sFichier) Then
                Throw New Exception("Fichier non téléchargé")
            End If

            dt = New DataTable()

            ' The file is read as ";"-separated text in code page 1252; a Nothing result aborts
            ' with the sError the parser was given.
            dt = Conversion.Convert.FromCsvToDataTable(sFichier, sError, "", ";", "", System.Text.Encoding.GetEncoding(1252))

            If dt Is Nothing Then
                Throw New Exception(sError)
            End If

            ' The parsed columns must include Code and Libelle, and for price bands annee and the
            ' eight amount columns, since the merge reads them by name.
            AdapterTableTranscodage(table, dt)

            bRetour = True

        Catch ex As Exception
            sError = "Erreur lors de la récupération de la table de transcodage depuis la région Ile de France." & vbCrLf & vbCrLf & "Détail : " & ex.Message
        End Try

        Return bRetour

    End Function

#End Region


End Class
