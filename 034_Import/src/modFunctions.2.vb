' Turns the current import source file into semicolon-separated text files in the application's
' Temp folder and shows messages during the import. Each conversion function reads the file named
' by oImport.FileName, writes its own output file (deleting any earlier copy first), and then
' points oImport.FileName at that output so the next import step reads the converted file. Each
' one returns True on success; on any exception it shows an error box and returns False, leaving
' oImport.FileName unchanged. AfficherMessage uses a different message box when the import runs
' from the command line.
Imports VELRELIA.Message
Partial Module modFunctions

#Region "Conversion XML : fichiers texte"

    ''' <summary>
    ''' Création du fichier TurboExport
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Function CreationFichierCharlemagne() As Boolean

        ' Declared outside the Try, but the value that counts is set below before it is read: True
        ' means the staff/commensal branch, False means the pupil branch.
        Dim bIsPersonnel As Boolean

        Try
            'initialisation
            Dim bIsEleve As Boolean
            Dim bIsCommensal As Boolean
            ' Shared by all three conversions, which create the Temp folder on demand before
            ' writing into it.
            Dim myLocalTempDir As String = VELRELIA.[Global].Variables.AppDir & "\Temp"
            If Not IO.Directory.Exists(myLocalTempDir) Then
                IO.Directory.CreateDirectory(myLocalTempDir)
            End If
            Dim myTurboDS As DataSet = VELRELIA.IO.XML.ChargerFichierXmlDansDataSet(oImport.FileName)

            ' A category counts as present only if its table exists and has at least one row, so
            ' an empty ELEVE table is treated as having no pupils.
            bIsEleve = (myTurboDS.Tables.Contains("ELEVE") AndAlso myTurboDS.Tables("ELEVE").Rows.Count > 0)
            ' Either a non-empty ENSEIGNANT table or a non-empty PERSONNEL table is enough to mark
            ' the file as holding commensals.
            bIsCommensal = ((myTurboDS.Tables.Contains("ENSEIGNANT") AndAlso myTurboDS.Tables("ENSEIGNANT").Rows.Count > 0) _
                OrElse (myTurboDS.Tables.Contains("PERSONNEL") AndAlso myTurboDS.Tables("PERSONNEL").Rows.Count > 0))

            'Conservation du choix eleve / commensal
            bIsPersonnel = True

            ' Decision table: commensals only gives True; both categories asks the user; no
            ' commensals gives False, even when ELEVE is also empty.
            If bIsCommensal Then
                'Traitement des commensaux
                If bIsEleve Then
                    'Le fichier contient des elèves et des commensaux => Traitement eleve OU commensaux
                    Select Case Windows.Forms.MessageBox.Show("Le fichier contient des élèves et des commensaux." & vbCrLf & "Seule une des 2 catégories peut être traitée à la fois." & vbCrLf & vbCrLf & "Voulez-vous traiter les élèves ? (répondre Non pour traiter les commensaux)", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                        ' Yes keeps the pupils.
                        Case DialogResult.Yes
                            'On traite les eleves
                            bIsPersonnel = False
                        ' No keeps the commensals.
                        Case DialogResult.No
                            'On traite les commensaux
                            bIsPersonnel = True
                        ' Cancel stops the import here with False, before any file is deleted or
                        ' written.
                        Case DialogResult.Cancel
                            Windows.Forms.MessageBox.Show("L'importation va se terminer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                    End Select
                Else
                    'Le fichier contient des commensaux
                    bIsPersonnel = True
                End If
            Else
                ' Without commensals the pupil file is produced. A file with neither category
                ' still reaches the pupil branch.
                bIsPersonnel = False
            End If

            'Suppression du fichier si existant
            Dim strFichierConversion As String = myLocalTempDir & "\TurboExport-Eleves.txt"
            ' The output name follows the chosen category, so pupil and commensal conversions
            ' never overwrite each other.
            If bIsPersonnel Then strFichierConversion = myLocalTempDir & "\TurboExport-Commensaux.txt"
            ' Any old output is removed first, so a failed creation cannot leave a stale file to
            ' be imported.
            If IO.File.Exists(strFichierConversion) Then IO.File.Delete(strFichierConversion)

            Dim myCharlemagne As New VELRELIA.[Global].Charlemagne
            ' A failed configuration load is turned into an exception carrying the database error
            ' text. The Catch below shows that text and returns False.
            If Not myCharlemagne.ChargerConfig Then Throw New Exception(VELRELIA.[Global].Variables.BDD.ErrorMessage)

            'Création des fichiers
            If bIsPersonnel Then
                'personnel
                myCharlemagne.CreerFichierCommensaux(myTurboDS, strFichierConversion, Nothing)
            Else
                'élève
                myCharlemagne.CreerFichierEleves(myTurboDS, strFichierConversion, Nothing, -1)
            End If

            'le fichier à traiter est le fichier de conversion
            oImport.FileName = strFichierConversion
            ' oImport.FileName is changed only after the helper call returns, so on failure the
            ' original source stays selected.
            Return True
        Catch ex As Exception
            ' The box names 'TurboExport.txt' whichever of the two files was being built, and
            ' appends the exception text for diagnosis.
            Windows.Forms.MessageBox.Show("Une erreur est survenue lors de la création du fichier 'TurboExport.txt'." & vbCrLf & "Veuillez vérifier votre fichier source." & vbCrLf & vbCrLf & "L'importation doit se terminer" & vbCrLf & vbCrLf & vbCrLf & "Détail de l'erreur :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds an ID;NOM;PRENOM list from a tab-separated source. Only lines whose first field is
    ''' ELEVE are used.
    ''' </summary>
    Public Function CreationFichierIdentifiantsCharlemagne() As Boolean
        Dim myLocalTempDir As String
        Dim lignes As String
        Dim tLignes As String()
        Dim SourceFile As String
        Dim DestFile As String
        Dim champsConversion As String()

        Try
            myLocalTempDir = VELRELIA.[Global].Variables.AppDir & "\Temp"
            If Not IO.Directory.Exists(myLocalTempDir) Then
                IO.Directory.CreateDirectory(myLocalTempDir)
            End If
            ' Fixed output name, deleted first so only this run's content is written.
            DestFile = myLocalTempDir & "\IDENTIFIANTS_CHARLEMAGNE.txt"
            If IO.File.Exists(DestFile) Then
                IO.File.Delete(DestFile)
            End If

            lignes = "ID_ELEVE;NOM;PRENOM"
            ' Read and written with the system default code page, so accented names keep the same
            ' encoding in both files.
            tLignes = System.IO.File.ReadAllLines(oImport.FileName, System.Text.Encoding.Default)
            SourceFile = ""
            For Each ligne As String In tLignes
                ' An empty line splits into one empty field and is skipped. An ELEVE line with
                ' fewer than five fields throws, which ends in the Catch with False.
                champsConversion = ligne.Split(vbTab)
                If champsConversion(0) = "ELEVE" Then
                    ' Fields 2 and 3 are joined with a space and trimmed. For example
                    ' "ELEVE\t12\t\tX\tY" gives "12;X;Y", because the leading space from the empty
                    ' field 2 is trimmed away.
                    SourceFile &= champsConversion(1) & ";" & (champsConversion(2) & " " & champsConversion(3)).Trim & ";" & champsConversion(4) & vbCrLf
                End If
            Next
            ' The header is written even when no ELEVE line is found, which gives a header-only
            ' file.
            System.IO.File.WriteAllText(DestFile, lignes & vbCrLf & SourceFile, System.Text.Encoding.Default)

            oImport.FileName = DestFile
            Return True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Une erreur est survenue lors de la création du fichier 'IDENTIFIANTS_CHARLEMAGNE.txt'." & vbCrLf & "Veuillez vérifier votre fichier source." & vbCrLf & vbCrLf & "L'importation doit se terminer" & vbCrLf & vbCrLf & vbCrLf & "Détail de l'erreur :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Joins ABSENCE lines to ELEVE lines by pupil ID and writes one row per matched absence with
    ''' name, start and end.
    ''' </summary>
    Public Function CreationFichierAbsencesCharlemagne() As Boolean
        Dim myLocalTempDir As String
        Dim fileLignes As String
        Dim fileTableauLignes As String()
        Dim SourceFile As String
        Dim DestFile As String
        Dim champsConversion As String()
        Dim xRow As DataRow
        Dim xTbEleve As DataTable
        Dim xTbAbsence As DataTable
        Dim xEleves As DataRow()

        Try
            myLocalTempDir = VELRELIA.[Global].Variables.AppDir & "\Temp"
            If Not IO.Directory.Exists(myLocalTempDir) Then
                IO.Directory.CreateDirectory(myLocalTempDir)
            End If
            DestFile = myLocalTempDir & "\ABSENCES_CHARLEMAGNE.txt"
            If IO.File.Exists(DestFile) Then
                IO.File.Delete(DestFile)
            End If

            fileLignes = "ID_ELEVE;NOM;PRENOM;DATEDEB;HEUREDEB;DATEFIN;HEUREFIN"
            fileTableauLignes = System.IO.File.ReadAllLines(oImport.FileName, System.Text.Encoding.Default)
            ' ID_ELEVE is typed Integer in both tables, so a non-numeric ID throws while the row
            ' is filled and the whole conversion returns False.
            xTbEleve = New DataTable("ELEVE")
            xTbEleve.Columns.Add("ID_ELEVE", GetType(Integer))
            xTbEleve.Columns.Add("NOM", GetType(String))
            xTbEleve.Columns.Add("PRENOM", GetType(String))
            xTbAbsence = New DataTable("ABSENCE")
            xTbAbsence.Columns.Add("ID_ELEVE", GetType(Integer))
            xTbAbsence.Columns.Add("DATEDEB", GetType(String))
            xTbAbsence.Columns.Add("HEUREDEB", GetType(String))
            xTbAbsence.Columns.Add("DATEFIN", GetType(String))
            xTbAbsence.Columns.Add("HEUREFIN", GetType(String))
            For Each ligne As String In fileTableauLignes
                champsConversion = ligne.Split(vbTab)
                If champsConversion(0) = "ELEVE" Then
                    xRow = xTbEleve.NewRow
                    xRow("ID_ELEVE") = champsConversion(1)
                    xRow("NOM") = (champsConversion(2) & " " & champsConversion(3)).Trim
                    xRow("PRENOM") = champsConversion(4)
                    xTbEleve.Rows.Add(xRow)
                ElseIf champsConversion(0) = "ABSENCE" Then
                    xRow = xTbAbsence.NewRow
                    ' In ABSENCE lines the pupil ID is field 2, not field 1 as in ELEVE lines.
                    xRow("ID_ELEVE") = champsConversion(2)
                    ' Dates are expected as 8 characters in year-month-day order and are
                    ' rearranged to DD/MM/YYYY. Any other length gives an empty string rather than
                    ' an error.
                    If champsConversion(3).Length = 8 Then
                        xRow("DATEDEB") = champsConversion(3).Substring(6, 2) & "/" & champsConversion(3).Substring(4, 2) & "/" & champsConversion(3).Substring(0, 4)
                    Else
                        xRow("DATEDEB") = ""
                    End If
                    If champsConversion(4).Length = 4 Then
                        ' A 4-character time becomes HH:MM, for example "0830" gives "08:30". Any
                        ' other length gives an empty field.
                        xRow("HEUREDEB") = champsConversion(4).Substring(0, 2) & ":" & champsConversion(4).Substring(2, 2)
                    Else
                        xRow("HEUREDEB") = ""
                    End If
                    If champsConversion(5).Length = 8 Then
                        xRow("DATEFIN") = champsConversion(5).Substring(6, 2) & "/" & champsConversion(5).Substring(4, 2) & "/" & champsConversion(5).Substring(0, 4)
                    Else
                        xRow("DATEFIN") = ""
                    End If
                    If champsConversion(6).Length = 4 Then
                        xRow("HEUREFIN") = champsConversion(6).Substring(0, 2) & ":" & champsConversion(6).Substring(2, 2)
                    Else
                        xRow("HEUREFIN") = ""
                    End If
                    xTbAbsence.Rows.Add(xRow)
                End If
            Next

            SourceFile = ""
            ' Runs only after every line has been loaded, so an ABSENCE line may come before its
            ' ELEVE line in the source.
            For Each xRow In xTbAbsence.Rows
                'recherche de la ligne eleve
                xEleves = xTbEleve.Select("ID_ELEVE = " & xRow("ID_ELEVE"))
                ' Only an exact single match is written. An absence whose ID has no ELEVE line, or
                ' more than one, is silently dropped.
                If xEleves.Length = 1 Then
                    'eleve trouvé
                    SourceFile &= xRow("ID_ELEVE") & ";" & xEleves(0)("NOM") & ";" & xEleves(0)("PRENOM") & ";" & xRow("DATEDEB") & ";" & xRow("HEUREDEB") & ";" & xRow("DATEFIN") & ";" & xRow("HEUREFIN") & vbCrLf
                End If
            Next

            ' Output follows the order of the absences in the source, and the header is written
            ' even when no absence matched.
            System.IO.File.WriteAllText(DestFile, fileLignes & vbCrLf & SourceFile, System.Text.Encoding.Default)

            oImport.FileName = DestFile
            Return True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Une erreur est survenue lors de la création du fichier 'ABSENCES_CHARLEMAGNE.txt'." & vbCrLf & "Veuillez vérifier votre fichier source." & vbCrLf & vbCrLf & "L'importation doit se terminer" & vbCrLf & vbCrLf & vbCrLf & "Détail de l'erreur :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

#Region "Affichage des messages et de la progression"

    ''' <summary>
    ''' In command-line mode _msgBox is used and its TimeBeforeClose is set to 10 before each Show.
    ''' Otherwise the standard Windows Forms message box is shown, and the caller gets whichever
    ''' DialogResult is returned.
    ''' </summary>
    Public Function AfficherMessage(ByVal sMsg As String, ByVal sCaption As String, ByVal msgButtons As MessageBoxButtons, ByVal msgIcon As MessageBoxIcon) As System.Windows.Forms.DialogResult
        If oImport.ParLigneDeCommande Then
            _msgBox.TimeBeforeClose = 10
            Return _msgBox.Show(sMsg, sCaption, msgButtons, msgIcon)
        Else
            Return Windows.Forms.MessageBox.Show(sMsg, sCaption, msgButtons, msgIcon)
        End If
    End Function

#End Region

End Module
