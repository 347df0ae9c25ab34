' Synchronizes with an external CSV exchange in one of three modes chosen by command-line flags:
' importing staff records, exporting the meals of one day, or exporting the meals of one month.
' The constructor parses the flags and resolves the source file name into the shared
' sFichierSource. Synchroniser then dispatches to a mode routine, which hands two steps, one after
' the other, to DeclencherEtape_MultiThread. Import turns the newest TURBO CSV into a fixed-header
' file and feeds it, with a generated XML mapping, to BIN\Import.exe. Export runs BIN\Export.exe
' with a generated field list and reshapes its output into the exchange file. The fileTraitement
' field carries the intermediate file from the first step to the second, and the step methods
' report errors through sExceptionMessage instead of throwing.
Imports System.Data.SqlClient
Imports VELRELIA.Message
Imports System.Threading
Imports System.IO
Imports System.Text
Imports VELRELIA.Mapping
Imports System.Text.RegularExpressions
Imports VELRELIA.Global
Imports VELRELIA.TypeOutil
Imports VELRELIA.Conversion
Imports VELRELIA.Outils
Imports VELRELIA.ExportTypeFille
Imports VELRELIA.ConditionOperateur


Public Class Synchro_3549_JaldeLin
    Inherits SynchroRacine

    ''' <summary>
    ''' Base folder used only when no -REP directory was given; CreateDirFileEchange appends a
    ''' subfolder to it.
    ''' </summary>
    Private DEFAULT_DIR As String = "C:\VELRELIA\ECHANGES"
    ''' <summary>
    ''' Intermediate CSV path, set by the first step of each mode and read by the second. It is
    ''' either the prepared import file or the raw export produced by Export.exe.
    ''' </summary>
    Private fileTraitement As String
    ''' <summary>
    ''' Optional date taken from the argument after -EXPORT-JOUR or -EXPORT-MOIS. It stays empty
    ''' when that argument is missing or is not a date, and the current date is then used.
    ''' </summary>
    Private dateJour As String = ""
    ''' <summary>
    ''' Exchange directory, kept without a trailing backslash. Once set, by -REP or by the first
    ''' CreateDirFileEchange call, it is never changed, so later calls reuse it whatever folder name
    ''' they pass.
    ''' </summary>
    Private repertoireTraitement As String
    ''' <summary>
    ''' Defaults to import, so a run with no export flag imports staff records.
    ''' </summary>
    Private TypeTraitement As Traitement = Traitement.import

    Private Enum Traitement
        import
        exportJour
        exportMois
    End Enum

    Private Shared ReadOnly FTP_URL_CHU As String = "ftp://ftp.example/depot"
    Private Shared ReadOnly FTP_USER_CHU As String = "utilisateur"
    Private Shared ReadOnly FTP_PWD_CHU As String = "<FTP_PASSWORD>"
    Private Shared ReadOnly BORNE_SELF As String = 5

#Region "Initialisartion"
    ''' <summary>
    ''' Flags are matched case-insensitively and may come in any order; if both export flags appear,
    ''' the later one wins. A value argument is read by looking ahead, so it is also examined as a
    ''' flag on the next pass, where it matches no case. Any failure, including a missing source
    ''' file or directory, is logged and then ends the whole process with End instead of returning a
    ''' half-built object.
    ''' </summary>
    Public Sub New(params As String())
        Try
            For idx As Integer = 0 To params.Length - 1
                Select Case params(idx).ToUpper
                    Case "-EXPORT-JOUR"
                        TypeTraitement = Traitement.exportJour
                        If params.Length > idx + 1 AndAlso IsDate(params(idx + 1)) Then
                            dateJour = params(idx + 1)
                        End If
                    Case "-EXPORT-MOIS"
                        TypeTraitement = Traitement.exportMois
                        If params.Length > idx + 1 AndAlso IsDate(params(idx + 1)) Then
                            dateJour = params(idx + 1)
                        End If
                    Case "-REP"
                        If params.Length > idx + 1 Then
                            repertoireTraitement = params(idx + 1)
                            ' Strips one trailing backslash because every later path is built as
                            ' repertoireTraitement & "\" & name; "D:\ech\" becomes "D:\ech".
                            If repertoireTraitement.EndsWith("\") Then
                                repertoireTraitement = repertoireTraitement.Substring(0, repertoireTraitement.Length - 1)
                            End If
                        End If
                End Select
            Next

            ' Only the import mode can fail here, since the export modes always build a non-empty
            ' name.
            If Not InitialiserNomFichierSource() Then
                Dim sMessage As String = "Le fichier '" & repertoireTraitement & "\TURBO...CSV' " & _
                                         "contenant les salariés n'a pas été trouvé."
                If Not bDepuisService Then
                    MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' In service mode no dialog is shown; the exception carries the message to the log
                ' call below.
                Throw New Exception(sMessage)
            End If

        Catch ex As Exception
            EcritLog(ex.Message, True, True)
            End
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when a successful sync was already recorded today and a successful Divers
    ''' event of today mentions the current source file name in its detail; in every other case the
    ''' sync runs. For example, after TURBO17.CSV was processed today, a second run on the same file
    ''' returns False, while a newer TURBO18.CSV returns True.
    ''' </summary>
    Friend Overrides Function IsSynchroRequise() As Boolean
        Dim dtHeureDerniereSynchro As DateTime = Evenement.GetLastEventSynchroReussie(1312, -1)

        ' MinValue means no successful sync was found, and a last success before midnight today
        ' also means a sync is due.
        If dtHeureDerniereSynchro <> DateTime.MinValue AndAlso dtHeureDerniereSynchro >= Now.Date Then
            'Vérification si un évènement.

            'Initialisation de la requete SQL
            Using dsEvenement As New DataSet
                Dim sRequeteSQL As String = "  SELECT EventSynchro_Id"
                sRequeteSQL &= " FROM TSF_EventSynchro"
                sRequeteSQL &= " WHERE EventSynchro_Date_Heure::date = " & Convert.ToDateBDD(Now.Date)
                sRequeteSQL &= "   AND EventSynchro_Ok = True"
                sRequeteSQL &= "   AND EventSynchro_Acte = " & Acte.Divers
                ' Only the file name is searched, because for import sFichierSource points to the
                ' temporary copy, not the original path.
                sRequeteSQL &= "   AND POSITION(" & Convert.ToTxtBDD(Path.GetFileName(Me.sFichierSource)) & " IN EventSynchro_Detail) > 0 "

                'Exécution de la requete SQL
                If Not BDD.ExecuteSelect(sRequeteSQL, "SynchroRequise", dsEvenement) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                Return dsEvenement.Tables("SynchroRequise").Rows.Count = 0
            End Using

        End If

        Return True
    End Function
#End Region

#Region "Fenetre d'avancement :"

    ''' <summary>
    ''' Each mode registers two steps on the progress window, matching the two steps its Synchro
    ''' routine triggers.
    ''' </summary>
    Protected Overrides Sub PreparerContenuFenetreAvancement()

        Select Case TypeTraitement
            Case Traitement.import
                fAvancement.DefinirTitre("Synchronisation des fiches salariés BRAREVEL PHARMA")
                fAvancement.AjouterEtape("Préparation du fichier au format de l'import LORBEVO")
                fAvancement.AjouterEtape("Mise à jour des fiches BRAREVEL PHARMA (cette étape peut être longue)")

            Case Traitement.exportJour
                fAvancement.DefinirTitre("Synchronisation des repas du jour BRAREVEL PHARMA")
                fAvancement.AjouterEtape("Exportation des repas du jour depuis LORBEVO")
                fAvancement.AjouterEtape("Traitement du fichier exporté au format BRAREVEL PHARMA")

            Case Traitement.exportMois
                fAvancement.DefinirTitre("Synchronisation des repas du mois BRAREVEL PHARMA")
                fAvancement.AjouterEtape("Exportation des repas du mois depuis LORBEVO")
                fAvancement.AjouterEtape("Traitement du fichier exporté au format BRAREVEL PHARMA")

        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Dispatches on the mode fixed by the constructor; the chosen routine fills rapport.
    ''' </summary>
    Friend Overrides Function Synchroniser(ByRef rapport As String) As Boolean

        Select Case TypeTraitement
            Case Traitement.import
                Return SynchroImport(rapport)
            Case Traitement.exportJour
                Return SynchroExportJour(rapport)
            Case Traitement.exportMois
                Return SynchroExportMois(rapport)
        End Select

    End Function

    ''' <summary>
    ''' Text of the question used when the same file was already processed today.
    ''' </summary>
    Friend Overrides Function GetMessageSynchroNonRequise() As String

        'Variables
        Dim sMessage As String = ""

        Select Case TypeTraitement
            Case Traitement.import
                sMessage = "Les toutes dernières fiches salariés" & vbNewLine

            Case Traitement.exportJour
                sMessage = "La synchronisation des repas du jour" & vbNewLine

            Case Traitement.exportMois
                sMessage = "La synchronisation des repas du mois" & vbNewLine
        End Select

        sMessage &= "du LABORATOIRE BRAREVEL PHARAM ont déjà été traitées." & vbNewLine & vbNewLine
        sMessage &= "Voulez-vous synchroniser à nouveau ?"

        Return sMessage

    End Function

    ''' <summary>
    ''' Confirmation text shown before starting, worded by mode.
    ''' </summary>
    Friend Overrides Function GetMessageSynchroPrete() As String
        'Variables
        Dim sMessage As String = ""

        Select Case TypeTraitement
            Case Traitement.import
                sMessage = "La synchronisation des fiches salariés" & vbNewLine

            Case Traitement.exportJour
                sMessage = "La synchronisation des passages du jour" & vbNewLine

            Case Traitement.exportMois
                sMessage = "La synchronisation des passages du mois" & vbNewLine
        End Select

        sMessage &= "du LABORATOIRE BRAREVEL PHARMA est prête à démarrer." & vbNewLine & vbNewLine
        sMessage &= "Voulez-vous continuer ?"

        Return sMessage
    End Function

#Region "Fonctions privées"

    Private Sub ChangeDroitSelf()
        Dim sSQL As String = " UPDATE TSF_ExploitSelf Set ExploitSelf_NbMulti_Com_For = 99;"
        BDD.ExecuteUpdate(sSQL)
    End Sub

    ''' <summary>
    ''' Sets sFichierSource and returns whether it is non-empty. For import, it picks the
    ''' highest-numbered TURBO file in the exchange directory and copies it to AppDir\Temp, so later
    ''' steps never read the original. For exports, it only builds the output name PLRJ or PLRM
    ''' followed by the yyyyMMdd of the chosen date; that file does not exist yet. An unparsable
    ''' dateJour silently falls back to today.
    ''' </summary>
    Private Function InitialiserNomFichierSource() As Boolean

        Dim dateEncours = DateTime.Now
        If dateJour <> "" Then
            Try
                dateEncours = DateTime.Parse(dateJour)
            Catch
            End Try
        End If

        Select Case TypeTraitement
            Case Traitement.import
                'Va rechercher le fichier d'export ayant le numéro le plus elevé
                sFichierSource = ""

                'contrôle du repertoire tmp
                CreateDirFileEchange("Downloads")
                Dim SuffixeFichier As String
                Dim sNumFicCourant As String = "0"
                ' Today's date as an integer in yyyyMMdd form; file numbers above it are ignored.
                Dim numfic As Integer = System.DateTime.Now.ToString("yyyyMMdd")
                Dim sFichier As String = ""

                'contrôle du paramètrage, du repertoire source et récupération des fichiers
                If Not (System.IO.Directory.Exists(repertoireTraitement)) Then
                    Dim sMessage As String = "Répertoire source '" & repertoireTraitement & "' non trouvé."
                    If Not bDepuisService Then
                        MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Throw New Exception(sMessage)
                Else
                    ' The wildcard may match regardless of case, but the StartsWith test below
                    ' keeps only names that begin with uppercase TURBO.
                    For Each fichier As String In System.IO.Directory.GetFiles(repertoireTraitement, "TURBO*")
                        sFichier = System.IO.Path.GetFileName(fichier)
                        If sFichier.StartsWith("TURBO") Then
                            Try
                                ' The suffix is the name minus TURBO and .CSV, and ToUpper lets
                                ' .csv match too. TURBO12.csv gives 12, while TURBO_A.CSV fails
                                ' the Integer conversion and is skipped by the empty Catch.
                                SuffixeFichier = sFichier.ToUpper.Replace("TURBO", "").Replace(".CSV", "")
                                ' Keeps the largest number not above today's yyyyMMdd value: with
                                ' TURBO3.CSV and TURBO17.CSV, TURBO17.CSV wins. Equal numbers pass
                                ' the <= test, so the later file in enumeration order is kept.
                                ' Negative suffixes never qualify because the running maximum
                                ' starts at "0".
                                If CType(sNumFicCourant, Integer) <= CType(SuffixeFichier, Integer) AndAlso CType(SuffixeFichier, Double) <= numfic Then
                                    sFichierSource = fichier
                                    sNumFicCourant = SuffixeFichier
                                End If
                            Catch
                            End Try
                        End If
                    Next

                    If sFichierSource <> "" Then
                        sFichier = AppDir & "\Temp\" & System.IO.Path.GetFileName(sFichierSource)
                        ' Overwrites any earlier copy in Temp, so a re-run works on the current
                        ' content.
                        System.IO.File.Copy(sFichierSource, sFichier, True)
                        sFichierSource = sFichier
                    End If
                End If

            Case Traitement.exportJour
                sFichierSource = AppDir & "\Temp\PLRJ" & dateEncours.ToString("yyyyMMdd") & ".CSV"

            Case Traitement.exportMois
                sFichierSource = AppDir & "\Temp\PLRM" & dateEncours.ToString("yyyyMMdd") & ".CSV"

        End Select

        Return sFichierSource.Length > 0

    End Function

    ''' <summary>
    ''' Resolves the exchange directory and, when fileName is given, publishes the current
    ''' sFichierSource there under that name. dirName only matters on a first call made while
    ''' repertoireTraitement is still empty, such as the Uploads folder under DEFAULT_DIR for an
    ''' export run without -REP.
    ''' </summary>
    Private Sub CreateDirFileEchange(ByVal dirName As String, Optional ByVal fileName As String = "")

        If repertoireTraitement = "" Then
            repertoireTraitement = DEFAULT_DIR & "\JaldeLin\" & dirName
        End If

        ' Export modes create the folder on demand. Import leaves it alone so that a missing
        ' source directory is still detected.
        If (Not TypeTraitement = Traitement.import) AndAlso (Not System.IO.Directory.Exists(repertoireTraitement)) Then
            'contrôle du repertoire
            System.IO.Directory.CreateDirectory(repertoireTraitement)
        End If

        If fileName <> "" Then
            ' The target is deleted before copying, and the copy throws if sFichierSource itself
            ' is missing.
            If File.Exists(repertoireTraitement & "\" & fileName) Then
                File.Delete(repertoireTraitement & "\" & fileName)
            End If

            File.Copy(sFichierSource, repertoireTraitement & "\" & fileName, True)
        End If
    End Sub

    Private Function InitialiserNomFichierSource_PAR_FTP_OBSOLETE() As Boolean

        Dim dateEncours = DateTime.Now
        If dateJour <> "" Then
            Try
                dateEncours = DateTime.Parse(dateJour)
            Catch
            End Try
        End If

        Select Case TypeTraitement
            Case Traitement.import
                'Va rechercher le fichier d'export ayant le numéro le plus elevé

                Dim dt As DataSet = Nothing
                If dt Is Nothing Then
                    Return False
                Else
                    sFichierSource = ""
                    Dim SuffixeFichier As String
                    Dim sNumFicCourant As String = "0"

                    Dim dtCurrent = DateTime.Now
                    Dim numfic As Integer = dtCurrent.ToString("yyyyMMdd")

                    For Each rowDocument As DataRow In dt.Tables(0).Rows
                        Dim sNomFic As String = rowDocument.Item("Nom")

                        If Not rowDocument.Item("IsRepertoire") AndAlso Regex.IsMatch(sNomFic.ToUpper, "TURBO") Then
                            Try
                                SuffixeFichier = sNomFic.ToUpper.Replace("TURBO", "").Replace(".CSV", "")
                                If sFichierSource = "" OrElse CType(sNumFicCourant, Integer) <= CType(SuffixeFichier, Integer) AndAlso CType(SuffixeFichier, Double) <= numfic Then
                                    sFichierSource = sNomFic
                                    sNumFicCourant = SuffixeFichier
                                End If
                            Catch
                            End Try
                        End If
                    Next
                End If

            Case Traitement.exportJour
                sFichierSource = AppDir & "\Temp\PLRJ" & dateEncours.ToString("yyyyMMdd") & ".CSV"

            Case Traitement.exportMois
                sFichierSource = AppDir & "\Temp\PLRM" & dateEncours.ToString("yyyyMMdd") & ".CSV"

        End Select

        Return sFichierSource.Length > 0

    End Function

    Private Sub MT1_TelechargerFTP_OBSOLETE()
        sExceptionMessage = ""

        Try
            sFichierSource = AppDir & "\Temp\" & sFichierSource

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' First import step: converts the copied source CSV into a semicolon file in AppDir\Temp with
    ''' the header the import mapping expects, deleting any previous file first. When no row
    ''' qualifies, no file is written, so MT2_ImporterFiches finds none and skips the import.
    ''' </summary>
    Private Sub MT1_PreparerFichierImport()

        sExceptionMessage = ""

        Try
            fileTraitement = AppDir & "\Temp\FichierImportJaldeLin.csv"
            If File.Exists(fileTraitement) Then
                File.Delete(fileTraitement)
            End If

            Dim headerTitle As String = "Nom;Prenom;Identifiant;Division;Expiration;PassageMultiSelf;Regime"
            ' The source is read as semicolon-separated. A Nothing result leaves the reader's
            ' message in sExceptionMessage, and the throw keeps that message through the Catch.
            Dim dt As DataTable = Convert.FromCsvToDataTable(sFichierSource, sExceptionMessage, "", ";", "", Nothing, True)
            If dt Is Nothing Then
                Throw New Exception(sExceptionMessage)
            End If

            Dim contenu As String = ""
            Dim expiration As String = ""

            For Each row As DataRow In dt.Rows
                ' Rows need at least seven columns, and rows whose second column reads "erreur" in
                ' any case are dropped.
                If row.ItemArray.Length > 6 AndAlso Not row.Item(1).ToString.Trim.ToLower.Equals("erreur") Then
                    expiration = row.Item(4).ToString
                    ' Source columns are reordered as 1→Nom, 2→Prenom, 0→Identifiant, 6→Division,
                    ' 4→Expiration, 5→PassageMultiSelf, and every record gets the fixed regime
                    ' Commensal. For example, a row a;b;c;d;e;f;g becomes b;c;a;g;e;f;Commensal.
                    contenu &= row.Item(1) & ";" & row.Item(2) & ";" & row.Item(0) & ";" & row.Item(6) & ";" & expiration & ";" & row.Item(5) & ";" & "Commensal" & vbCrLf
                End If
            Next
            If contenu.Length > 0 Then
                ' Code page 1252 is the Windows Western European encoding, so accented names are
                ' written as single bytes.
                File.WriteAllText(fileTraitement, headerTitle & vbCrLf & contenu, Encoding.GetEncoding(1252)) 'encoding car Write conserve les accents.

            End If
        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Second import step: regenerates the mapping file and runs BIN\Import.exe synchronously on
    ''' the prepared file. Nothing runs when either file is missing, which is the case when the
    ''' first step wrote no rows. Only a non-zero exit code counts as failure; on success, the
    ''' processed source is copied back into the exchange directory under its own name.
    ''' </summary>
    Private Sub MT2_ImporterFiches()

        sExceptionMessage = ""

        Try
            Dim sFichierMappage As String = AppDir & "\Temp\ImportMappageJaldeLinFiches.xml"

            'Création du fichier de mappage
            CreerFichierMappagePourImport(sFichierMappage)

            If File.Exists(fileTraitement) AndAlso File.Exists(sFichierMappage) Then
                'Paramétrage du lancement de l'import
                Dim brarevel As New Process
                brarevel.StartInfo.FileName = AppDir & "\BIN\Import.exe"
                ' Paths are quoted to protect spaces in AppDir. The -id IDENTIFIANT and -s ;
                ' arguments must agree with the Identifiant column and the separator written by
                ' MT1_PreparerFichierImport.
                brarevel.StartInfo.Arguments = "-i Fiche -f AUTRE -fic """ & fileTraitement & """ -s ; -d """ & """""" & " -e 1 -h Commensaux -rc False -id IDENTIFIANT " & "-c """ & sFichierMappage & """"

                'Démarrage du processus
                brarevel.Start()

                'Attente de la fin d'exéuction du processus
                brarevel.WaitForExit()

                'Si pas d'erreur  
                If brarevel.ExitCode <> 0 Then 'UNIQUEMENT GESTION DES ERREURS BLOQUANTES DU PROGRAMME
                    Throw New Exception("Erreur lors de l'import du fichier pour mettre à jour les fiches des salariés de BRAREVEL PHARMA")
                Else

                    ' repertoireTraitement was already set when the source file was found, so the
                    ' Downloads name has no effect here. The Temp copy is written over the
                    ' original TURBO file.
                    CreateDirFileEchange("Downloads", Path.GetFileName(sFichierSource))
                End If
            End If

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' First export step: writes the field list, removes the previous output file, then runs
    ''' BIN\Export.exe synchronously into fileTraitement for one day or one whole month. If the
    ''' field file is missing, nothing is exported and the next step finds no data.
    ''' </summary>
    Private Sub MT1_ExportRepas()

        sExceptionMessage = ""

        Try
            'Création du fichier des Champs
            Dim sFichierChamps As String = AppDir & "\Temp\ExportChampsJaldeLin.xml"

            '*Faire export des consommations + le traiter
            If TypeTraitement = Traitement.exportJour Then
                fileTraitement = AppDir & "\Temp\ExportJourJaldeLin.csv"
                Dim dateDebut As DateTime = Now
                Dim dateFin As DateTime = Now
                ' A given day exports just that day; otherwise today is exported, with start and
                ' end equal.
                If dateJour <> "" Then
                    dateDebut = DateTime.Parse(dateJour)
                    dateFin = dateDebut
                End If
                CreerFichierChampsPourExport(sFichierChamps)
                If File.Exists(sFichierChamps) Then
                    If File.Exists(sFichierSource) Then
                        ' Removing the old output here lets the Synchro routines tell from its
                        ' mere existence whether this run produced data.
                        File.Delete(sFichierSource)
                    End If

                    Dim JourExport As New Process
                    JourExport.StartInfo.FileName = AppDir & "\BIN\Export.exe"
                    JourExport.StartInfo.Arguments = "-e 8 -c """ & sFichierChamps & """ -d " & dateDebut.ToShortDateString & " -t " & dateFin.ToShortDateString & " -u 3 -f 2 -s """ & fileTraitement & """"

                    'Démarrage du processus
                    JourExport.Start()

                    'Attente de la fin d'exéuction du processus
                    JourExport.WaitForExit()

                    'Si pas d'erreur  
                    If JourExport.ExitCode <> 0 Then 'UNIQUEMENT GESTION DES ERREURS BLOQUANTES DU PROGRAMME
                        Throw New Exception("Erreur lors de l'exportation du fichier des consommations jour")
                    End If
                End If
            Else
                fileTraitement = AppDir & "\Temp\ExportMoisJaldeLin.csv"
                ' Month bounds run from day 1 to DaysInMonth, so any day of a 30-day month gives 1
                ' to 30, and February of a leap year gives 1 to 29.
                Dim dateDebut As New DateTime(Now.Year, Now.Month, 1)
                Dim dateFin As New DateTime(Now.Year, Now.Month, DateTime.DaysInMonth(Now.Year, Now.Month))
                If dateJour <> "" Then
                    ' dateJour was checked with IsDate when the arguments were read, so Parse is
                    ' expected to succeed; only its year and month are kept.
                    dateDebut = DateTime.Parse(dateJour)
                    dateDebut = New DateTime(dateDebut.Year, dateDebut.Month, 1)
                    dateFin = New DateTime(dateDebut.Year, dateDebut.Month, DateTime.DaysInMonth(dateDebut.Year, dateDebut.Month))
                End If
                CreerFichierChampsPourExport(sFichierChamps)

                If File.Exists(sFichierChamps) Then
                    If File.Exists(sFichierSource) Then
                        File.Delete(sFichierSource)
                    End If

                    Dim MoisExport As New Process
                    MoisExport.StartInfo.FileName = AppDir & "\BIN\Export.exe"
                    MoisExport.StartInfo.Arguments = "-e 8 -c """ & sFichierChamps & """ -d " & dateDebut.ToShortDateString & " -t " & dateFin.ToShortDateString & " -u 3 -f 2 -s """ & fileTraitement & """"

                    'Démarrage du processus
                    MoisExport.Start()

                    'Attente de la fin d'exéuction du processus
                    MoisExport.WaitForExit()

                    'Si pas d'erreur  
                    If MoisExport.ExitCode <> 0 Then 'UNIQUEMENT GESTION DES ERREURS BLOQUANTES DU PROGRAMME
                        Throw New Exception("Erreur lors de l'exportation du fichier des consommations mois")
                    End If
                End If
            End If

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Second export step: turns the raw export into the exchange file named by sFichierSource, one
    ''' line per row as first column;yyyyMMdd;meal label;fifth column, with no header. The label is
    ''' PLRepas for a day and C_PRepas for a month. The file is written, and then copied to the
    ''' exchange directory, only when at least one row qualifies.
    ''' </summary>
    Private Sub MT2_PreparerFichierExport()

        sExceptionMessage = ""

        Try
            '*Traiter pour obéir aux règles de BRAREVEL PHARMA et préparer le fichier CSV

            '-créer un fichier avec en têtes : id.USER;MISEDATE;repas.typerepas;Volume_piece
            'le réceptionner avec les pièces associées .CSV
            'le transformer pour la prise en compte de BRAREVEL PHARMA.
            Dim repas As String
            If TypeTraitement = Traitement.exportJour Then
                repas = "PLRepas"
            Else
                repas = "C_PRepas"
            End If


            ' Deleted again so that a failure below leaves no file, and the report then says there
            ' was nothing to export.
            If File.Exists(sFichierSource) Then
                File.Delete(sFichierSource)
            End If

            ' The raw export is read without the header option used for the import file.
            Dim dt As DataTable = Convert.FromCsvToDataTable(fileTraitement, sExceptionMessage, "", ";", "", Nothing, False)
            Dim contenu As String = ""

            If dt IsNot Nothing Then
                For Each row As DataRow In dt.Rows
                    ' Rows need at least five columns, and column 3 must parse as a date;
                    ' otherwise the exception ends the loop and nothing is written.
                    If row.ItemArray.Length > 4 Then
                        ' A daily row 42;X;Y;<date>;3 gives 42;<that date as yyyyMMdd>;PLRepas;3.
                        contenu &= row.Item(0) & ";" & DateTime.Parse(row.Item(3)).ToString("yyyyMMdd") & ";" & repas & ";" & row.Item(4) & vbCrLf
                    End If
                Next
            End If

            If contenu.Length > 0 Then
                File.WriteAllText(sFichierSource, contenu, Encoding.GetEncoding(1252)) 'encoding car Write conserve les accents.
                ' Copies the result into the exchange directory, which is the Uploads folder when
                ' -REP was not given.
                CreateDirFileEchange("Uploads", Path.GetFileName(sFichierSource))
            End If
        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    Private Sub MT3_TransfertFtp()

        sExceptionMessage = ""

    End Sub

    ''' <summary>
    ''' Writes the XML mapping read by Import.exe, where each row pairs a target field name with a
    ''' column header of the prepared CSV. The Selection values must therefore stay identical to
    ''' headerTitle in MT1_PreparerFichierImport. WriteXml on a DataSet named DocumentElement
    ''' produces one Mapping element per pair.
    ''' </summary>
    Private Function CreerFichierMappagePourImport(sFichierMappage As String) As Boolean

        If File.Exists(sFichierMappage) Then
            File.Delete(sFichierMappage)
        End If

        Dim dsMappage As New DataSet("DocumentElement")
        dsMappage.Tables.Add("Mapping")
        dsMappage.Tables("Mapping").Columns.Add("NameTS")
        dsMappage.Tables("Mapping").Columns.Add("Selection")

        AjouterMappage(dsMappage, "Hote_Elenom", "Nom")
        AjouterMappage(dsMappage, "Hote_Elepre", "Prenom")
        AjouterMappage(dsMappage, "HoteInfos_Identifiant", "Identifiant")
        AjouterMappage(dsMappage, "Division_Divcod", "Division")
        AjouterMappage(dsMappage, "Hote_Carte_Expiration", "Expiration")
        AjouterMappage(dsMappage, "Regime_Lib", "Regime")
        AjouterMappage(dsMappage, "HoteProfil_Self", "PassageMultiSelf")


        'Enregistrement du fichier de Mappage
        dsMappage.WriteXml(sFichierMappage)

        Return True

    End Function

    ''' <summary>
    ''' Appends one target-field/source-column pair to the Mapping table; duplicates are not
    ''' checked.
    ''' </summary>
    Private Sub AjouterMappage(dsMappage As DataSet, ByVal sNameTS As String, ByVal sSelection As String)
        Dim rowNewMappage As DataRow = dsMappage.Tables("Mapping").NewRow
        rowNewMappage.Item("NameTS") = sNameTS
        rowNewMappage.Item("Selection") = sSelection
        dsMappage.Tables("Mapping").Rows.Add(rowNewMappage)
    End Sub

    ''' <summary>
    ''' Writes the fields Export.exe is asked to output, as one Champs element with a Nom child per
    ''' field, in the order listed.
    ''' </summary>
    Private Function CreerFichierChampsPourExport(sFichierChamps As String) As Boolean

        If File.Exists(sFichierChamps) Then
            File.Delete(sFichierChamps)
        End If

        Dim dsChamps As New DataSet("Export")
        dsChamps.Tables.Add("Champs")
        dsChamps.Tables("Champs").Columns.Add("Nom")

        dsChamps.Tables("Champs").Rows.Add("HoteInfos_Identifiant")
        dsChamps.Tables("Champs").Rows.Add("Division_Divcod")


        'Enregistrement du fichier des Champs
        dsChamps.WriteXml(sFichierChamps)

        Return True

    End Function

#End Region

#Region "Fonctions de synchronisation"

    ''' <summary>
    ''' Step 2 reads the fileTraitement written by step 1, so the order matters.
    ''' </summary>
    Private Function SynchroImport(ByRef rapport As String) As Boolean

        ' Etape 1 : Traitement du fichier pour obtenir le bon fichier en entrée 
        DeclencherEtape_MultiThread("  PreparerFichierImport ... ", New ThreadStart(AddressOf MT1_PreparerFichierImport), "Préparation du fichier au format de l'import LORBEVO")

        ' Etape 2 : Import les fiches
        DeclencherEtape_MultiThread("  ImporterFiches ... ", New ThreadStart(AddressOf MT2_ImporterFiches), "Mise à jour des fiches")

        ' The report uses the name of the copied TURBO file.
        rapport = "Importation des salariés depuis le fichier '" & Path.GetFileName(sFichierSource) & "' réalisé avec succès."

        SynchroImport = True

    End Function

    ''' <summary>
    ''' Both steps share fileTraitement and sFichierSource. Whether sFichierSource exists afterwards
    ''' selects the report text, since earlier copies were deleted during the run.
    ''' </summary>
    Private Function SynchroExportJour(ByRef rapport As String) As Boolean

        'Etape 5 : Export des consommations
        DeclencherEtape_MultiThread("  ExportationJour ... ", New ThreadStart(AddressOf MT1_ExportRepas), "Exportation des repas du jour")

        'Etape 6 : Traitement du fichier d'export passage de l'export turbo en fichier TS.
        DeclencherEtape_MultiThread("  TraitementFichier ... ", New ThreadStart(AddressOf MT2_PreparerFichierExport), "Traitement du fichier du jour pour BRAREVEL PHARMA")

        If File.Exists(sFichierSource) Then
            rapport = "Exportation du fichier '" & Path.GetFileName(sFichierSource) & "' des repas du jour réalisé avec succès."
        Else
            rapport = "Aucune données à exporter."
        End If

        SynchroExportJour = True

    End Function

    ''' <summary>
    ''' Same sequence as the daily export; the month range and the C_PRepas label come from
    ''' TypeTraitement inside the shared step methods.
    ''' </summary>
    Private Function SynchroExportMois(ByRef rapport As String) As Boolean

        'Etape 5 : Export des consommations
        DeclencherEtape_MultiThread("  ExportationMensuel ... ", New ThreadStart(AddressOf MT1_ExportRepas), "Exportation des repas du mois")

        'Etape 6 : Traitement du fichier d'export passage de l'export turbo en fichier TS.
        DeclencherEtape_MultiThread("  TraitementFichier ... ", New ThreadStart(AddressOf MT2_PreparerFichierExport), "Traitement du fichier du mois pour BRAREVEL PHARMA")

        If File.Exists(sFichierSource) Then
            rapport = "Exportation du fichier '" & Path.GetFileName(sFichierSource) & "' des repas du mois réalisé avec succès."
        Else
            rapport = "Aucune données à exporter."
        End If

        SynchroExportMois = True

    End Function

#End Region

End Class
