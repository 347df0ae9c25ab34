' Imports absence records from a dated dBASE file and turns each recognised pupil into a blocking
' entry in the application database. The flow runs from ImportAbsentMoliere, which can first run
' an external executable to produce the file, to ImportAbsentFichier. ImportAbsentFichier reads
' the file through Jet OLE DB, matches each row against TSF_Hote on a name key, and fills
' DataSetAbsents. When asked, it also replaces earlier generated rows in TSF_Opposition through
' DeleteOpposition and InsertOpposition. The directory paths and the auto-run settings come from
' ConfigTS in the parameterless constructor, are checked by IsConfigValide and are written back by
' SaveConfig.
Imports VELRELIA.Conversion
Imports System.Text
Imports System.Text.Encoding
Imports System.IO

Public Class OMTMoliere
    ''' <summary>
    ''' The executable and the library must both sit in the running application's directory;
    ''' ImportAbsentMoliere refuses to start if either one is missing.
    ''' </summary>
    Private Const APP_MOLIERE As String = "AppAbsMatin.exe" 'application Exe située dans le répertoire de l'application
    Private Const DLL_MOLIERE As String = "AbsMatin.dll" 'bibliothèque située dans le répertoire de l'application
    ''' <summary>
    ''' Together with _AutoHeure, only stored, loaded and saved in this class; nothing here acts on
    ''' them.
    ''' </summary>
    Private _AutoGenererAbs As Boolean = False
    Private _AutoHeure As String = ""
    Private _ConfigurationValide As Boolean = False
    Private _DataSetAbsents As DataSet = Nothing
    ''' <summary>
    ''' When False, ImportAbsentMoliere only has the file generated and checked, and skips the
    ''' import.
    ''' </summary>
    Private _GetAbsent As Boolean = True
    Private _LogFichier As String = ""
    ''' <summary>
    ''' Set to the number of grouped rows read from the file, which ImportAbsentFichier uses as the
    ''' denominator of its summary line.
    ''' </summary>
    Private _NombreMoliere As Integer = 0
    ''' <summary>
    ''' Counts successful inserts only; ImportAbsentFichier resets it per import and
    ''' InsertOpposition increments it.
    ''' </summary>
    Private _NombreOpposition As Integer = 0
    Private _RepInstallMoliere As String = "" 'Répertoire où est installé le logiciel Molière
    ''' <summary>
    ''' Paths are joined by plain concatenation (for example with "abs0503.dbf" or "BaseAbs.dbf"),
    ''' so both directories must end with a backslash.
    ''' </summary>
    Private _RepFichierAbs As String = "" 'Répertoire où se trouve le fichier abs[jjmm].dbf

    '================================================================================
    ' Paramètres de la classe
    '================================================================================
    Public Property AutoGenererAbs() As Boolean
        Get
            Return _AutoGenererAbs
        End Get
        Set(ByVal value As Boolean)
            _AutoGenererAbs = value
        End Set
    End Property
    Public Property AutoHeure() As String
        Get
            Return _AutoHeure
        End Get
        Set(ByVal value As String)
            _AutoHeure = value
        End Set
    End Property
    ''' <summary>
    ''' Recomputed on every read, so it reflects the current disk state and the current property
    ''' values.
    ''' </summary>
    Public ReadOnly Property ConfigurationValide() As Boolean
        Get
            Return IsConfigValide()
        End Get
    End Property
    ''' <summary>
    ''' Nothing before any import; each import resets it to Nothing, and it stays so when the file
    ''' is missing or holds no rows.
    ''' </summary>
    Public ReadOnly Property DataSetAbsents() As System.Data.DataSet
        Get
            Return _DataSetAbsents
        End Get
    End Property
    Public Property GetAbsent() As Boolean
        Get
            Return _GetAbsent
        End Get
        Set(ByVal value As Boolean)
            _GetAbsent = value
        End Set
    End Property
    Public Property LogFichier() As String
        Get
            Return _LogFichier
        End Get
        Set(ByVal value As String)
            _LogFichier = value
        End Set
    End Property
    Public ReadOnly Property NombreMoliere() As Integer
        Get
            Return _NombreMoliere
        End Get
    End Property
    Public ReadOnly Property NombreOpposition() As Integer
        Get
            Return _NombreOpposition
        End Get
    End Property
    Public Property RepInstallMoliere() As String
        Get
            Return _RepInstallMoliere
        End Get
        Set(ByVal value As String)
            _RepInstallMoliere = value
        End Set
    End Property
    Public Property RepFichierAbs() As String
        Get
            Return _RepFichierAbs
        End Get
        Set(ByVal value As String)
            _RepFichierAbs = value
        End Set
    End Property
    ''' <summary>
    ''' Stores the paths exactly as given, so callers must include the trailing backslash that the
    ''' other constructor adds itself.
    ''' </summary>
    Public Sub New(ByVal RepertoireInstallMoliere As String, ByVal RepertoireFichierAbs As String)
        _RepInstallMoliere = RepertoireInstallMoliere
        _RepFichierAbs = RepertoireFichierAbs
    End Sub
    ''' <summary>
    ''' Leaves every field at its default when ConfigTS is Nothing, and IsConfigValide then reports
    ''' an invalid configuration.
    ''' </summary>
    Public Sub New()
        If ConfigTS IsNot Nothing Then
            _RepInstallMoliere = ConfigTS.Value("MoliereRepertoireInstall", "")
            ' Appends the separator only to non-empty paths, so an empty setting stays empty and
            ' fails the Length checks in IsConfigValide.
            If _RepInstallMoliere.Length > 0 AndAlso Not _RepInstallMoliere.EndsWith("\") Then _RepInstallMoliere += "\"
            _RepFichierAbs = ConfigTS.Value("MoliereFichierAbs", "")
            If _RepFichierAbs.Length > 0 AndAlso Not _RepFichierAbs.EndsWith("\") Then _RepFichierAbs += "\"
            _AutoGenererAbs = ConfigTS.Value("MoliereAutoAbs", False)
            _AutoHeure = ConfigTS.Value("MoliereAutoHeure", "10:00")
        End If
    End Sub
    '================================================================================
    ' Récupérer un libellé d'erreur
    '================================================================================
    Private Function GetErreur(ByVal numErreur As Integer) As String
        ' Maps codes 0 to 8 to user messages; any other code yields an empty string, which callers
        ' treat as no error.
        Select Case numErreur
            Case 0 : Return "Traitement terminé."
            Case 1 : Return "Date non valide."
            Case 2 : Return "Le fichier des absences ou des élèves est introuvable."
            Case 3 : Return "Erreur au cours de la lecture du fichier des élèves de Molière."
            Case 4 : Return "Impossible de trouver le fichier BaseAbs.dbf dans le répertoire d'installation de Molière."
            Case 5 : Return "Impossible de trouver le fichier d'environnement (Moliere.env) dans le répertoire d'installation de Molière."
            Case 6 : Return "Erreur à l'ouverture du fichier d'environnement de Molière (Moliere.env)."
            Case 7 : Return "Erreur lors de la lecture du fichier d'environnement de Molière (Moliere.env)."
            Case 8 : Return "Erreur lors de la création du fichier abs[jjmm].dbf. La configuration du répertoire d'échange dans Molière n'est pas configuré."
            Case Else : Return ""
        End Select
    End Function
    '================================================================================
    ' Insérer une opposition
    '================================================================================
    Private Function InsertOpposition(ByVal dr As DataRow) As String
        ' The borne count comes from ListAppli.Item(1) and sets the bit mask built below.
        Dim appli_nb_bornes_used As Integer = ListAppli.Item(1).Appli_Nb_Bornes_Used
        ' Makes sure the reason label exists before the opposition is written; a failure there
        ' stops the insert and returns that message.
        Dim Ret As String = InsertOppositionRaison(dr.Item("Opposition_Raison"))
        If Ret <> "" Then Return Ret

        Dim instr As String = "INSERT INTO TSF_Opposition "
        instr += " (Opposition_Id, Hote_Id, Appli_Id, Groupe_Id, Opposition_Debut, Opposition_Fin, Opposition_Raison, Opposition_Usage, Opposition_Borne, Opposition_Generer_Par) "
        instr += " VALUES ("
        instr += " NextId('TSF_Opposition'), "
        instr &= dr.Item("Hote_Id") & ", "
        ' Appli_Id 1, usage 3 and generator 2 are the exact values that DeleteOpposition filters
        ' on, so rows written here are the ones a later import clears.
        instr += 1 & ", "
        instr += " Null, "
        ' Start and end are both today's date, whatever date the imported file was for, so the
        ' entry covers a single day.
        instr += ToDateBDD(Date.Today.ToShortDateString) & ", "
        instr += ToDateBDD(Date.Today.ToShortDateString) & ", "
        instr &= ToTxtBDD(dr.Item("Opposition_Raison")) & ", "
        instr += 3 & ", "
        ' Because ^ binds tighter than -, this is 2^n minus 1, a mask with the lowest n bits set;
        ' for n = 3 it is 8 - 1 = 7, written into the SQL as 7.
        instr += (2 ^ appli_nb_bornes_used - 1) & ", "
        instr &= 2 'Opposition générée par importation Molière
        instr += ")"
        ' Returns the database error text on failure, and the counter is left unchanged.
        If BDD.ExecuteInsert(instr) = False Then Return BDD.ErrorMessage
        _NombreOpposition += 1
        Return ""
    End Function
    '================================================================================
    ' Insérer une raison d'opposition
    '================================================================================
    Private Function InsertOppositionRaison(ByVal sRaison As String) As String
        ' INSERT ... SELECT with NOT EXISTS adds a label only once; calling it again with the same
        ' text inserts no row and still returns an empty string.
        Dim instr As String = "INSERT INTO TSF_OppositionRaison "
        instr += " SELECT NextId('TSF_OppositionRaison') As OppositionRaison_Id, "
        instr += ToTxtBDD(sRaison) & " As OppositionRaison_Libelle"
        instr += " WHERE NOT EXISTS ("
        instr += "   SELECT 1 FROM TSF_OppositionRaison "
        instr += "       WHERE OppositionRaison_Libelle = " & ToTxtBDD(sRaison) & ")"
        If BDD.ExecuteInsert(instr) = False Then Return BDD.ErrorMessage
        Return ""
    End Function
    '================================================================================
    ' Récupérer une liste de nom au format txt de la BDD, sans doublons
    ' ['Toto','tiTi','Roberto']
    '================================================================================
    Private Sub ListeNoms(ByVal ds As DataSet, ByRef lstNom As String)
        ' Appends to whatever lstNom already holds, as a comma-separated list of names formatted
        ' by ToTxtBDD for use in an SQL IN clause.
        Dim snom As String
        Dim drow As DataRow
        Dim col As New System.Collections.Generic.List(Of String)()
        For Each drow In ds.Tables(0).Rows
            ' Trims and upper-cases before de-duplicating, so "Martin " and "MARTIN" give one
            ' entry; rows MARTIN, Martin and DURAND produce two list items.
            snom = ToTxtBDD(drow.Item("ELENOM").ToString.Trim.ToUpper)
            If col.Contains(snom) = False Then
                col.Add(snom)
                If lstNom.Length > 0 Then lstNom += ","
                lstNom = lstNom & snom
            End If
        Next
    End Sub
    '================================================================================
    ' Supprimer les opposition Molière
    '================================================================================
    Public Function DeleteOpposition() As String
        ' Removes only the rows this class generates (same Appli_Id, usage and generator values as
        ' InsertOpposition), leaving manually entered oppositions alone.
        Dim instr As String = "DELETE FROM TSF_Opposition "
        instr += " WHERE Appli_Id = " & 1
        instr += "   AND Opposition_Usage = " & 3
        instr += "   AND Opposition_Generer_Par = " & 2 'Opposition générée par importation Molière
        If BDD.ExecuteDelete(instr) = False Then Return BDD.ErrorMessage
        Return ""
    End Function
    '================================================================================
    ' Méthode permettant d'importer les absents depuis Molière (fichier .dbf)
    ' Les absents sont mis en opposition dans l'application Lorbevo
    '================================================================================
    Public Function ImportAbsentFichier() As String
        ' The overloads default to today's date and to creating oppositions.
        Return ImportAbsentFichier(Date.Today, True)
    End Function
    Public Function ImportAbsentFichier(ByVal MettreEnOpposition As Boolean) As String
        Return ImportAbsentFichier(Date.Today, MettreEnOpposition)
    End Function
    Public Function ImportAbsentFichier(ByVal dateAbs As Date, ByVal MettreEnOpposition As Boolean) As String
        Dim bddDbf As New VELRELIA.Database.BddOleDb
        Dim dsGlossmatin As New DataSet
        Dim ErrMessage As String
        Dim Msg As String
        Dim col As New System.Collections.Generic.List(Of String)()
        Dim oneObj As String
        Dim req As String
        ' The file name is "abs" plus day and month; for day 5 of month 3 it is abs0503.dbf inside
        ' the exchange directory.
        Dim nomAbsFichier As String = Me._RepFichierAbs & "abs" & dateAbs.ToString("ddMM") & ".dbf"
        ' With the dBASE provider the directory is the database and each .dbf file is a table, so
        ' the table name is the file name without its extension.
        Dim tableAbs As String = System.IO.Path.GetFileNameWithoutExtension(nomAbsFichier)
        Dim NomEvent As String = "Synchro. Molière"

        ' Cleared first so that an early return never leaves results from an earlier run visible.
        _DataSetAbsents = Nothing

        If File.Exists(nomAbsFichier) = False Then Return "Le fichier " & nomAbsFichier & " n'existe pas."
        ' Locale 1252 makes the provider read the file's text with the Windows-1252 code page.
        bddDbf.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _RepFichierAbs & ";Extended Properties=""dBASE IV"";User ID=;Password=;Locale Identifier=1252;"
        '----------------------------------------------------------------------------------------------------
        'on importe les données dans GLOSSMATIN
        '----------------------------------------------------------------------------------------------------
        req = " SELECT ELENOM, ELEPRE, DIVCOD, DATEABS, MOTIF"
        req += " FROM " & tableAbs
        ' Grouping on every selected column collapses identical rows, so a pupil listed twice with
        ' the same reason counts once.
        req += " GROUP BY ELENOM, ELEPRE, DIVCOD, DATEABS, MOTIF;"
        If bddDbf.ExecuteSelect(req, "moliere", dsGlossmatin) = False Then Return bddDbf.ErrorMessage
        '----------------------------------------------------------------------------------------------------
        'on récupère la liste des noms
        '----------------------------------------------------------------------------------------------------
        Dim lstNom As String = ""
        ListeNoms(dsGlossmatin, lstNom)
        ' Counts the grouped rows, not distinct names; a name repeated with two reasons counts
        ' twice.
        _NombreMoliere = dsGlossmatin.Tables(0).Rows.Count
        '----------------------------------------------------------------------------------------------------
        'on récupère l'ensemble des hotes dans LorbeVo pour les noms figurant dans la liste
        '----------------------------------------------------------------------------------------------------
        If dsGlossmatin.Tables(0).Rows.Count > 0 Then
            Dim lstMoliere As New System.Collections.Generic.List(Of String)()
            Dim lstSpecialChar As New System.Collections.Generic.List(Of String)()
            Dim dsCafet As New DataSet
            ' Builds the same key as the loop below: surname plus the first 7 characters of the
            ' first name, passed through NoSpecialChar, so the two sides can be compared as plain
            ' strings.
            req = "SELECT NoSpecialChar(Hote_Elenom || Substring(Hote_Elepre From 1 For " & 7 & ")) As NOM_PRENOM, "
            req += " Hote_Id, Hote_Elenom, Hote_Elepre, Division_Divcod"
            req += "   FROM TSF_Hote"
            req += " INNER JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
            req += "   WHERE Hote_Elecom = " & CByte(0)
            req += " AND Not Hote_Supprime"
            req += " AND Not Division_Sortante"
            ' Limits the host query to surnames present in the file; lstNom is non-empty here
            ' because the file has at least one row.
            req += " AND Hote_Elenom IN (" & lstNom & ")"
            If BDD.ExecuteSelect(req, "hote", dsCafet) = False Then Return BDD.ErrorMessage
            '----------------------------------------------------------------------------------------------------
            'on supprime les oppositions Molière
            '----------------------------------------------------------------------------------------------------
            If MettreEnOpposition Then
                ' Deleting before inserting lets repeated imports on the same day replace the
                ' generated oppositions rather than add duplicates.
                ErrMessage = DeleteOpposition()
                If ErrMessage <> "" Then Return ErrMessage
            End If
            Dim dernierNom As Boolean = False
            _DataSetAbsents = New DataSet
            _DataSetAbsents.Tables.Add("hote")
            ' Column set of the result table: Hote_Id is 0 and Hote_Inconnu True for unmatched
            ' rows, and B_SELECT is True only for single matches.
            With _DataSetAbsents.Tables(0)
                .Columns.Add("Hote_Id", GetType(Integer))
                .Columns.Add("B_SELECT", GetType(Boolean))
                .Columns.Add("Hote_Elenom", GetType(String))
                .Columns.Add("Hote_Elepre", GetType(String))
                .Columns.Add("Division_Divcod", GetType(String))
                .Columns.Add("Opposition_Raison", GetType(String))
                .Columns.Add("Hote_Inconnu", GetType(Boolean))
            End With
            _NombreOpposition = 0
            '----------------------------------------------------------------------------------------------------
            'on met en opposition tous les absents de Molière présents dans LorbeVo
            '----------------------------------------------------------------------------------------------------
            For Each drow As DataRow In dsGlossmatin.Tables(0).Rows
                Try
                    Dim nom, pre, nom_pre As String
                    nom = drow.Item("ELENOM").ToString.Trim
                    ' The first name is converted with FromDBFtoText before building the key, and
                    ' that converted value is what goes into unmatched result rows.
                    pre = FromDBFtoText(drow.Item("ELEPRE").ToString.Trim)
                    ' Takes the first 7 characters only when available, matching the SQL
                    ' Substring, which returns the whole first name when it is shorter.
                    If pre.Length >= 7 Then
                        nom_pre = NoSpecialChar(nom & pre.Substring(0, 7), False)
                    Else
                        nom_pre = NoSpecialChar(nom & pre, False)
                    End If
                    ' Single quotes are doubled so a name such as O'NEIL does not break the
                    ' DataTable.Select filter expression.
                    Dim aDrows() As DataRow = dsCafet.Tables(0).Select("NOM_PRENOM = '" & nom_pre.Replace("'", "''") & "'")
                    dernierNom = False
                    ' The loop ends only through the Exit Do in case 0 or case 1; case else
                    ' narrows or empties aDrows and loops again.
                    Do
                        Select Case aDrows.Length
                            Case 0 'les données doivent être corrigés dans Molière
                                Dim raison As String = drow.Item("MOTIF").ToString
                                Dim byteList As New List(Of Byte)
                                Dim byteSourceString() As Byte = System.Text.Encoding.GetEncoding("WINDOWS-1252").GetBytes(raison)
                                Dim byteConvertedString() As Byte = System.Text.Encoding.Convert(System.Text.Encoding.GetEncoding("WINDOWS-1252"), _
                                    System.Text.Encoding.UTF8, byteSourceString)
                                Dim sCharDec As String = System.Text.Encoding.UTF8.GetString(byteConvertedString)
                                For Each bi As Byte In byteSourceString
                                    Console.WriteLine(String.Format("{0} {1}", bi.ToString(), System.Text.Encoding.Default.GetString(New Byte() {bi})))
                                Next
                                raison = FromDBFtoText(raison)

                                ' An unmatched pupil is still listed, unselected and flagged
                                ' unknown, and a log line is added, but no opposition is inserted.
                                Dim drw As DataRow = _DataSetAbsents.Tables(0).NewRow()
                                drw.Item("B_SELECT") = False
                                drw.Item("Hote_Id") = 0
                                drw.Item("Hote_Elenom") = drow.Item("ELENOM").ToString
                                drw.Item("Hote_Elepre") = pre
                                drw.Item("Division_Divcod") = drow.Item("DIVCOD").ToString
                                drw.Item("Opposition_Raison") = FromDBFtoText(drow.Item("MOTIF").ToString)
                                drw.Item("Hote_Inconnu") = True
                                _DataSetAbsents.Tables(0).Rows.Add(drw)
                                col.Add(String.Format("{0} {1} {2} non trouvé dans LorbeVo", drw.Item("Hote_Elenom").ToString, drw.Item("Hote_Elepre").ToString, drw.Item("Division_Divcod").ToString))
                                Exit Do
                            Case 1 '1 et 1 seul élève trouvé(e) dans LorbeVo
                                ' A single match takes its identity and division from the host row
                                ' and its reason from the file.
                                Dim drw As DataRow = _DataSetAbsents.Tables(0).NewRow()
                                drw.Item("B_SELECT") = True
                                drw.Item("Hote_Id") = aDrows(0).Item("Hote_Id")
                                drw.Item("Hote_Elenom") = aDrows(0).Item("Hote_Elenom")
                                drw.Item("Hote_Elepre") = FromDBFtoText(aDrows(0).Item("Hote_Elepre"))
                                drw.Item("Division_Divcod") = aDrows(0).Item("Division_Divcod")
                                drw.Item("Opposition_Raison") = FromDBFtoText(drow.Item("MOTIF").ToString)
                                drw.Item("Hote_Inconnu") = False
                                _DataSetAbsents.Tables(0).Rows.Add(drw)
                                If MettreEnOpposition Then
                                    ' A failed insert is logged for this pupil and the loop goes
                                    ' on with the next row.
                                    ErrMessage = InsertOpposition(drw)
                                    If ErrMessage.Equals(String.Empty) Then
                                        col.Add(String.Format("{0} {1} {2} mis en opposition pour raison : {3} ", drw.Item("Hote_Elenom").ToString, drw.Item("Hote_Elepre").ToString, drw.Item("Division_Divcod").ToString, drw.Item("Opposition_Raison").ToString))
                                    Else
                                        col.Add(String.Format("Erreur lors de la mise en opposition de {0} {1} {2} : {3} ", drw.Item("Hote_Elenom").ToString, drw.Item("Hote_Elepre").ToString, drw.Item("Division_Divcod").ToString, ErrMessage))
                                    End If
                                End If
                                Exit Do
                            Case Else
                                ' Several matches are first narrowed by division code; if the key
                                ' is still ambiguous, the second pass empties aDrows so the row
                                ' falls into case 0. For example, two PIERRE MARTIN hosts in
                                ' different divisions resolve to one, while two in the same
                                ' division end up unknown.
                                If dernierNom Then
                                    aDrows = New DataRow() {} 'on rend une collection vide
                                    dernierNom = False
                                Else
                                    ' The division comparison trims the stored code and
                                    ' upper-cases and trims the file's code, so "3a " in the file
                                    ' matches "3A" in the database.
                                    aDrows = dsCafet.Tables(0).Select("NOM_PRENOM = '" & nom_pre.Replace("'", "''") & "' AND Trim(Division_Divcod) = '" & drow.Item("DIVCOD").ToString.Trim.ToUpper.Replace("'", "''") & "'")
                                    dernierNom = True
                                End If
                        End Select
                    Loop
                Catch ex As Exception
                    col.Add(ex.ToString)
                    Msg = ex.Message
                    GoTo label_erreur
                End Try
            Next
            ' {2} appears twice to pluralise both words; 1 gives "1/5 opposition générée", while 2
            ' gives "2/5 oppositions générées".
            NomEvent = String.Format("{0}/{1} opposition{2} générée{2} depuis Molière", _NombreOpposition, _NombreMoliere, IIf(_NombreOpposition > 1, "s", ""))
            col.Add(NomEvent)
        Else
            NomEvent = "Aucune absence dans Molière"
            col.Add(NomEvent)
        End If
        ' Both the log lines and the synchronisation event are written only when a log file is
        ' configured.
        If _LogFichier.Length > 0 Then
            VELRELIA.IO.FileRW.AddToLogFile(_LogFichier, col.ToArray)
            Evenement.SetEvenSynchro(Acte.Modif_Opposition, True, NomEvent, Date.Now)
        End If
        Return ""
' Reached only through the GoTo in the Catch block, returning the exception message instead of an
' empty string.
label_erreur:
        Return Msg
    End Function
    '================================================================================
    ' Méthode permettant de faire générer le fichier des absents par Molière (fichier .dbf)
    ' puis de l'importer dans l'application Lorbevo
    '================================================================================
    Public Function ImportAbsentMoliere() As String
        ' The overloads default to today's date and to creating oppositions.
        Return ImportAbsentMoliere(Date.Today, True)
    End Function
    Public Function ImportAbsentMoliere(ByVal MettreEnOpposition As Boolean) As String
        Return ImportAbsentMoliere(Date.Today, MettreEnOpposition)
    End Function
    Public Function ImportAbsentMoliere(ByVal dateAbs As Date, ByVal MettreEnOpposition As Boolean) As String
        Dim ret As String
        Try
            Dim P As Process
            Dim err As String = ""
            ' The helper receives the date as dd/MM/yyyy, while the file it must produce is named
            ' with ddMM.
            Dim sDate As String = dateAbs.ToString("dd/MM/yyyy")
            Dim nomExe As String = My.Application.Info.DirectoryPath
            Dim nomDll As String = My.Application.Info.DirectoryPath
            ' IIf adds a separator only when the application directory path does not already end
            ' with one.
            nomExe &= IIf(nomExe.EndsWith("\"), "", "\") & APP_MOLIERE
            nomDll &= IIf(nomDll.EndsWith("\"), "", "\") & DLL_MOLIERE

            ' Cleared up front so that a failed generation never exposes results from an earlier
            ' run.
            _DataSetAbsents = Nothing
            If File.Exists(nomExe) = False Then
                ret = String.Format("Impossible de trouver le fichier '{0}'", nomExe)
                GoTo label_retour
            End If
            If File.Exists(nomDll) = False Then
                ret = String.Format("Impossible de trouver le fichier '{0}'", nomDll)
                GoTo label_retour
            End If

            ' Each argument is wrapped in double quotes so that a date or install path containing
            ' spaces reaches the helper as a single argument.
            P = Process.Start(nomExe, String.Format("""{0}"" ""{1}""", sDate, _RepInstallMoliere))
            ' Blocks the calling thread until the helper exits, so the file check below sees the
            ' finished output.
            P.WaitForExit()

            'Récupérer les valeurs générées lors du bloc secondaire de Molière
            If err.Length > 0 AndAlso CInt(err) > 0 Then
                ret = GetErreur(CInt(err))
                GoTo label_retour
            End If

            Dim nomAbsFichier As String = Me._RepFichierAbs & "abs" & dateAbs.ToString("ddMM") & ".dbf"
            ' A missing file here usually means the exchange directory set in this class differs
            ' from the one the helper writes to, which is why the message asks for both path
            ' settings to be checked.
            If File.Exists(nomAbsFichier) = False Then
                ret = String.Format("Impossible de trouver le fichier '{0}'.{1}Vérifier la configuration des chemins d'échanges dans LorbeVo et Molière.", nomAbsFichier, ControlChars.NewLine)
                GoTo label_retour
            End If

            ' On importe les absents dans LorbeVo
            If _GetAbsent Then err = ImportAbsentFichier(dateAbs, MettreEnOpposition)
            ' An empty string means success; this is also what is returned when _GetAbsent is
            ' False and the import is skipped.
            ret = err
        Catch ex As System.Exception
            ' Exceptions such as a failed Process.Start are turned into their message, so the
            ' method reports errors only through its return value.
            ret = ex.Message
        End Try
label_retour:
        Return ret
    End Function
    '================================================================================
    ' Si la configuration est valide
    '================================================================================
    Private Function IsConfigValide() As Boolean
        ' Empty Then branches are used as negations: any failed check returns False at once.
        If ConfigTS Is Nothing Then Return False
        ' Vérifier la présence de l'install de Molière
        If _RepInstallMoliere.Length <> 0 AndAlso Directory.Exists(_RepInstallMoliere) AndAlso File.Exists(_RepInstallMoliere & "MOLIERE.ENV") Then
        Else
            Return False
        End If
        ' Vérifier le répertoire d'échange et la présence du fichier BaseAbs.dbf dans le répertoire d'installation
        If _RepFichierAbs.Length <> 0 AndAlso Directory.Exists(_RepFichierAbs) AndAlso File.Exists(_RepInstallMoliere & "BaseAbs.dbf") Then
        Else
            Return False
        End If
        Return True
    End Function
    '================================================================================
    ' Sauvegarder la configuration
    '================================================================================
    Public Sub SaveConfig()
        ' Writes the same four keys the parameterless constructor reads; the Boolean is stored
        ' through CStr, giving "True" or "False".
        Try
            ConfigTS.Value("MoliereRepertoireInstall") = _RepInstallMoliere
            ConfigTS.Value("MoliereFichierAbs") = _RepFichierAbs
            ConfigTS.Value("MoliereAutoAbs") = CStr(_AutoGenererAbs)
            ConfigTS.Value("MoliereAutoHeure") = _AutoHeure
            ConfigTS.Save()

        Catch ex As System.Exception

        End Try
    End Sub
End Class
