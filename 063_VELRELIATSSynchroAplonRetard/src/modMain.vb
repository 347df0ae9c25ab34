' Synchronizes lateness records ("retards") between the local database and exchange files on disk,
' for the EVROTEC given on the command line. Main loads the configuration and opens the database
' connection. It then runs six steps in a fixed order, each on its own thread while the main
' thread pumps messages and waits: path checks that build Config, export of unacknowledged
' retards, student import through an external tool, quota update, reason import, and import of
' retards from the exchange file. Steps report failure only through the shared sExceptionMessage
' field, which Main checks after each thread ends and turns into an exception that skips the
' remaining steps. The outcome, the accumulated report text and the run timestamp are then
' recorded through Evenement.SetEvenSynchro.
Option Explicit On

Imports System.IO
Imports VELRELIA.[Global]

Module modMain


    ''' <summary>
    ''' Built by MT1_VerifConfig and read by every later step for file paths and quota settings, so
    ''' MT1 must run before any other step or they meet Nothing.
    ''' </summary>
    Private Config As ConfigEvrotecAplon
    Private Const REP_ARCHIVES As String = "Archives"
    Private Const REP_IMPORT_DU As String = "Import du "
    ''' <summary>
    ''' Becomes True only after all six steps finish without a reported error; it stays False on any
    ''' exception, including when APLON mode is off.
    ''' </summary>
    Private resultat As Boolean = False
    ''' <summary>
    ''' Report text passed to SetEvenSynchro; steps append lines to it separated by vbCrLf, with no
    ''' leading break before the first line.
    ''' </summary>
    Private rapport As String = ""
    ''' <summary>
    ''' Captured once when the module initialises, so the acknowledgment stamp of exported retards,
    ''' the acknowledgment stamp of imported ones and the archive folder name all share the same
    ''' instant for one run.
    ''' </summary>
    Private dateSynchro As Date = Now
    Private sLogFile As String = String.Empty
    ''' <summary>
    ''' Error channel from the worker threads to Main: each step clears it when it starts and sets
    ''' it on a fatal error; an empty string means the step succeeded or only logged a skipped file.
    ''' </summary>
    Private sExceptionMessage As String = ""

    '---------------------------------------------------------------------------
    '   Arguments possibles :
    'OBLIGATOIRES :
    '   EVROTEC=XXXX    Numéro de l'EVROTEC à synchroniser
    '---------------------------------------------------------------------------
    <STAThread()>
    Public Sub Main()

        'Vérifie qu'il n'y a qu'un seul executable
        Dim processes() As Process = System.Diagnostics.Process.GetProcessesByName(Application.ProductName)
        ' The list includes the current process, so a length above one means another copy with the
        ' same product name is already running; this copy brings that one to the front and quits.
        If processes.Length > 1 Then
            Environnement.Environnement.SetFocusAppli(Application.ProductName)
            System.Threading.Thread.Sleep(500)
            End
        End If

        ' Index 0 holds the executable path, which is why the loop below starts at 1.
        Dim keysargs() As String = System.Environment.GetCommandLineArgs()
        ' Used as is when no -EVROTEC= argument is given; if several are given, the last one wins.
        Dim sEvrotec As String = "EVROTEC"
        Dim key As String

        'Récupération du numéro de l'EVROTEC à synchroniser
        For i As Integer = 1 To keysargs.Length - 1
            key = keysargs(i)
            ' The prefix test ignores case but the value keeps it, e.g. "-evrotec=12" gives "12".
            If key.ToUpper.StartsWith("-EVROTEC=") Then
                sEvrotec = key.Substring("-EVROTEC=".Length)
            End If
        Next

        ' The End statements below terminate the process at once, so an initialisation failure
        ' writes no log line and records no synchronization event.
        Try
            'Lecture de la configuration du frontal (sur la borne)
            If Not GlobalInit.InitGlobalConfigBasic(False) Then
                End
            End If

            'Connexion à la BDD
            If Not GlobalInit.InitConnexionBDD(Variables.ConfigTS.Value("sIpServerBDD"), Variables.ConfigTS.Value("sPortServerBDD"), False, GlobalInit.GetDBName(), False) Then
                End
            End If

            'Lecture de l'EVROTEC
            If Not GlobalInit.InitGlobalConfigEVROTEC(sEvrotec) Then
                End
            End If

            'Lecture des paramètres
            If Not GlobalInit.InitParametre(True) Then
                End
            End If

            'Initialisation des données propres à l'application
            GlobalInit.InitAppli()

            'Fichier de LOG
            sLogFile = Variables.AppDir + "\LogTSSynchroAplonRetard.txt"
            ' append=False truncates the log file, so it only ever holds the current run.
            EcritLog("*****************", True, False)

            EcritLog("Début de TSSynchroAplonRetard")

            ' Without APLON mode nothing is synchronized: the Else branch raises an error, which
            ' is logged, shown and recorded as a failed run.
            If Variables.ConfigEVROTEC.Value("bKSKModeAPLON", False) Then
                EcritLog("  VerifConfig ... ")
                ' Each step runs on a worker thread while this thread spins on DoEvents until it
                ' ends, so the steps never overlap and sExceptionMessage is read only after the
                ' step that wrote it has finished.
                Dim thr5 As New System.Threading.Thread(AddressOf MT1_VerifConfig)
                thr5.Start()
                Do While thr5.IsAlive
                    Application.DoEvents()
                Loop
                ' The step cleared sExceptionMessage at its own start, so a non-empty value here
                ' can only come from this step.
                If sExceptionMessage.Length > 0 Then
                    Throw New Exception("Initialisation de la configuration EVROTEC" & vbCrLf & sExceptionMessage)
                End If
                ' bSautLigneAvant=False writes "OK" on the same log line as the step name.
                EcritLog("OK", False)

                ' Export runs before the import of retards from APLON; retards imported later are
                ' stamped as acknowledged, so the export filter on Retard_Acquitte IS NULL skips
                ' them in this and later runs.
                EcritLog("  ExportRetard ... ")
                Dim thr1 As New System.Threading.Thread(AddressOf MT2_ExportRetard)
                thr1.Start()
                Do While thr1.IsAlive
                    Application.DoEvents()
                Loop
                If sExceptionMessage.Length > 0 Then
                    Throw New Exception("Export des retards" & vbCrLf & sExceptionMessage)
                End If
                EcritLog("OK", False)

                ' Runs before the quota step, whose INSERT covers every host still without a quota
                ' row, including any the import adds.
                EcritLog("  ImportEleves ... ")
                Dim thr2 As New System.Threading.Thread(AddressOf MT3_ImportEleves)
                thr2.Start()
                Do While thr2.IsAlive
                    Application.DoEvents()
                Loop
                If sExceptionMessage.Length > 0 Then
                    Throw New Exception("Import des élèves" & vbCrLf & sExceptionMessage)
                End If
                EcritLog("OK", False)

                EcritLog("  MajQuota ... ")
                Dim thr4 As New System.Threading.Thread(AddressOf MT4_MajQuota)
                thr4.Start()
                Do While thr4.IsAlive
                    Application.DoEvents()
                Loop
                If sExceptionMessage.Length > 0 Then
                    Throw New Exception("Mise à jour du quota" & vbCrLf & sExceptionMessage)
                End If
                EcritLog("OK", False)

                EcritLog("  ImportMotifsRetard ... ")
                Dim thr3 As New System.Threading.Thread(AddressOf MT5_ImportMotifsRetard)
                thr3.Start()
                Do While thr3.IsAlive
                    Application.DoEvents()
                Loop
                If sExceptionMessage.Length > 0 Then
                    Throw New Exception("Import des motifs de retard" & vbCrLf & sExceptionMessage)
                End If
                EcritLog("OK", False)

                EcritLog("  ImportRetardsDepuisAplon ... ")
                Dim thr6 As New System.Threading.Thread(AddressOf MT6_ImportRetardsDepuisAplon)
                thr6.Start()
                Do While thr6.IsAlive
                    Application.DoEvents()
                Loop
                If sExceptionMessage.Length > 0 Then
                    Throw New Exception("Import des retards depuis APLON" & vbCrLf & sExceptionMessage)
                End If
                EcritLog("OK", False)

            Else
                Throw New Exception("Pas de mode APLON dans EVROTEC donc pas de synchro")
            End If

            ' Reached only when every step above ended with an empty sExceptionMessage.
            resultat = True

        Catch ex As Exception
            ' On any failure the message, prefixed by the step title, is logged and shown, and
            ' execution falls through to the event record below with resultat still False.
            EcritLog("###" + ex.Message + "###")
            Dim oMsgBox As New Message.MessageBox
            oMsgBox.FontSize = 10
            oMsgBox.BackColor = Color.Yellow
            oMsgBox.TimeBeforeClose = 30
            oMsgBox.Show(ex.Message, "Synchronisation des retards", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        EcritLog("Fin de TSSynchroAplonRetard")
        EcritLog("***********************")
        ' Reached on both success and failure; rapport then holds the lines of whatever steps
        ' completed before an error.
        Evenement.SetEvenSynchro(Acte.TS_SYNCHRO_APLON_RETARD, resultat, rapport, dateSynchro, SousActe.AUCUN)
        End

    End Sub 'Main

    ''' <summary>
    ''' Raises an error when bCheminLocal is False while bCheminLocalement is True; in every other
    ''' combination it goes on to build Config and check its paths. Any exception, including one
    ''' from VerifierChemins, is returned through sExceptionMessage rather than thrown, since this
    ''' runs on a worker thread.
    ''' </summary>
    Private Sub MT1_VerifConfig()

        sExceptionMessage = ""
        Try
            If Not Variables.ConfigEVROTEC.Value("bCheminLocal", False) AndAlso Variables.ConfigEVROTEC.Value("bCheminLocalement", False) Then
                Throw New Exception("La synchronisation ne peut être lancée que depuis la borne serveur.")
            End If

            Config = New ConfigEvrotecAplon
            Config.VerifierChemins()

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Appends every retard not yet acknowledged to the exchange file as one tab-separated line,
    ''' then stamps those retards with dateSynchro so the next run skips them. An IOException while
    ''' the file is open is retried, for up to five attempts one second apart; other errors stop the
    ''' step at once.
    ''' </summary>
    Private Sub MT2_ExportRetard()

        Dim iNbFailures As Integer = 0

        While True
            sExceptionMessage = ""
            Dim swExport As System.IO.StreamWriter = Nothing
            Try
                Dim sql As String = ""
                Dim dsRetards As New DataSet

                ' COALESCE gives '0' for a missing identifier and 'XX' for a missing reason code,
                ' so the empty-string checks in the loop only catch values stored as empty text.
                sql = "  SELECT RTD_Retard.Retard_Id, "
                sql &= "   COALESCE(TSF_HoteInfos.HoteInfos_Identifiant, '0') AS HoteInfos_Identifiant, "
                sql &= "   RTD_Retard.Retard_Date_Heure, "
                sql &= "   COALESCE(RTD_Retard.RetardMotif_Code, 'XX') AS RetardMotif_Code "
                sql &= " FROM RTD_Retard "
                sql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = RTD_Retard.Hote_Id "
                sql &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
                sql &= " WHERE RTD_Retard.Retard_Acquitte IS NULL "

                If Not Variables.BDD.ExecuteSelect(sql, "RetardsAExporter", dsRetards) Then
                    Throw New Exception(Variables.BDD.ErrorMessage)
                End If

                If dsRetards.Tables("RetardsAExporter").Rows.Count > 0 Then
                    ' Counted only once there is something to write, so the IOException handler
                    ' retries only failures around the file; with no rows pending nothing is
                    ' retried.
                    iNbFailures += 1
                    ' True appends, so lines already present in the file are kept and the new ones
                    ' follow them.
                    swExport = New StreamWriter(Config.sCheminFichierEchangeRetard, True)
                    Dim sLigneRetard As String = ""
                    Dim sIdsRetardExportes As String = ""

                    Dim row As DataRow
                    For Each row In dsRetards.Tables("RetardsAExporter").Rows
                        ' Seven tab-separated fields are written: index 0 identifier (or "-1" when
                        ' empty), 1 date dd/MM/yyyy, 2 time HH:mm:ss, 3 and 4 empty, 5 reason code
                        ' (or "XX" when empty), 6 the letter "O".
                        sLigneRetard = CStr(IIf(row.Item("HoteInfos_Identifiant").Length = 0, "-1", row.Item("HoteInfos_Identifiant")))
                        '1 : identifiant
                        '2 : date
                        '3 : heure
                        '4 : classe
                        '5 : motif
                        sLigneRetard &= vbTab
                        sLigneRetard &= CDate(row.Item("Retard_Date_Heure")).ToString("dd/MM/yyyy")
                        sLigneRetard &= vbTab
                        sLigneRetard &= CDate(row.Item("Retard_Date_Heure")).ToString("HH:mm:ss")
                        sLigneRetard &= vbTab
                        sLigneRetard &= vbTab
                        sLigneRetard &= vbTab
                        sLigneRetard &= IIf(row.Item("RetardMotif_Code").Length = 0, "XX", row.Item("RetardMotif_Code"))
                        sLigneRetard &= vbTab
                        sLigneRetard &= "O"
                        swExport.WriteLine(sLigneRetard)

                        ' Ids are collected as a comma list for the IN clause below; for example
                        ' retards 12 and 15 give "12,15".
                        If sIdsRetardExportes.Length > 0 Then sIdsRetardExportes &= ","
                        sIdsRetardExportes &= row.Item("Retard_Id")
                    Next
                    ' The file is closed before the database is updated, so retards are
                    ' acknowledged only once every line has been written.
                    swExport.Flush()
                    swExport.Close()

                    ' Reset after the file is closed, so an IOException raised later cannot
                    ' trigger a retry.
                    iNbFailures = 0

                    If sIdsRetardExportes.Length > 0 Then
                        sql = "  UPDATE RTD_Retard "
                        ' All exported retards share the one dateSynchro stamp; because the SELECT
                        ' above filters on Retard_Acquitte IS NULL, they are not exported again.
                        sql &= " SET Retard_Acquitte = " & Conversion.Convert.ToDateBDD(CStr(dateSynchro))
                        sql &= " WHERE Retard_Id IN (" & sIdsRetardExportes & ")"
                        If Not Variables.BDD.ExecuteUpdate(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)
                    End If

                    EcritLog("(" & CStr(dsRetards.Tables("RetardsAExporter").Rows.Count) & " retards exportés) ", False)
                    If rapport.Length > 0 Then rapport &= vbCrLf
                    rapport &= CStr(dsRetards.Tables("RetardsAExporter").Rows.Count) & " retards exportés vers APLON avec succès."
                Else
                    EcritLog("(Aucun nouveau retard à exporter) ", False)
                    If rapport.Length > 0 Then rapport &= vbCrLf
                    rapport &= "Aucun nouveau retard à exporter vers APLON."
                End If

            Catch ex As IO.IOException
                If swExport IsNot Nothing Then
                    Try
                        swExport.Close()
                    Catch exx As Exception
                    End Try
                End If
                ' With the counter at 1 to 4 the loop sleeps and starts over from the SELECT, so a
                ' file that stays locked is tried five times in total before the step fails with
                ' the IO message. A counter of 0 means the failure came after the file work and is
                ' not retried.
                If iNbFailures > 0 AndAlso iNbFailures < 5 Then
                    System.Threading.Thread.Sleep(1000)
                    Continue While
                Else
                    sExceptionMessage = ex.Message
                    Exit Sub
                End If
            Catch ex As Exception
                sExceptionMessage = ex.Message
                If swExport IsNot Nothing Then
                    Try
                        swExport.Close()
                    Catch exx As Exception
                    End Try
                End If
                Exit Sub
            End Try

            Exit While
        End While
    End Sub

    ''' <summary>
    ''' Imports the student file. It prepends a fixed header row, writes the result to a temporary
    ''' file in code page 1252, runs Import.exe on it with an XML column mapping, fills missing grid
    ''' and config links, then archives the source file. A missing file is only logged. IOExceptions
    ''' during the read and the temp-file write are retried, up to five attempts; once those are
    ''' used up the step logs "NON TRAITE" and returns without setting sExceptionMessage, so Main
    ''' carries on with the next step.
    ''' </summary>
    Private Sub MT3_ImportEleves()

        Dim iNbFailures As Integer = 0

        While True
            sExceptionMessage = ""

            Dim srFic As StreamReader = Nothing
            If Not File.Exists(Config.sCheminFichierEleves) Then
                EcritLog("(Pas de fichier élèves à importer) ", False)

            Else
                Try
                    Dim sql As String = ""
                    Dim sEnTete As String
                    Dim sLigne As String
                    Dim newFic As String
                    Dim mappageFic As String
                    Dim process As Process

                    iNbFailures += 1

                    ' Fixed temp name, so each run overwrites the previous temporary copy.
                    newFic = Path.GetTempPath & "ElevesAplon.txt"
                    srFic = New StreamReader(Config.sCheminFichierEleves, System.Text.Encoding.GetEncoding(1252))
                    ' The whole source is taken as data rows, so any header line already present
                    ' in it would become a data row after the one added here.
                    sLigne = srFic.ReadToEnd()

                    'Préparation de l'en-tête
                    sEnTete = """Identifiant"""
                    sEnTete &= vbTab & """Nom"""
                    sEnTete &= vbTab & """Prénom"""
                    sEnTete &= vbTab & """Classe"""
                    sEnTete &= vbTab & """Régime"""
                    ' The card column name must match the one chosen in PreparerFichierMappage,
                    ' because the mapping refers to columns by these header names; both places
                    ' read bCartesLorbeVo.
                    If Config.bCartesLorbeVo Then
                        sEnTete &= vbTab & """NumCarte"""
                    Else
                        sEnTete &= vbTab & """NumCarte2"""
                    End If
                    sEnTete &= vbTab & """Sexe"""
                    sEnTete &= vbTab & """Date de naissance"""
                    sEnTete &= vbTab & """Redoublant"""
                    sEnTete &= vbTab & """Etablissement précédent"""
                    sEnTete &= vbTab & """Type classe précédent"""
                    sEnTete &= vbTab & """Classe prochaine"""
                    sEnTete &= vbTab & """Etablissement d'origine"""
                    sEnTete &= vbTab & """Date de sortie"""
                    sEnTete &= vbTab & """INE"""
                    sEnTete &= vbTab & """Rue"""
                    sEnTete &= vbTab & """Complément de rue"""
                    sEnTete &= vbTab & """Ville"""
                    sEnTete &= vbTab & """CP"""
                    sEnTete &= vbTab & """Téléphone"""
                    sEnTete &= vbTab & """Photo"""
                    sEnTete &= vbTab & """Type de classe"""
                    sEnTete &= vbTab & """Lundi"""
                    sEnTete &= vbTab & """Mardi"""
                    sEnTete &= vbTab & """Mercredi"""
                    sEnTete &= vbTab & """Jeudi"""
                    sEnTete &= vbTab & """Vendredi"""
                    sEnTete &= vbTab & """Samedi"""
                    sEnTete &= vbTab & """Nombre Repas"""
                    sEnTete &= vbTab & """Portable"""
                    sEnTete &= vbTab & """Email"""
                    sEnTete &= vbTab & """Unité Pédagogique APLON"""
                    ' vbCrLf separates the header from the first source line, and the temp file
                    ' keeps the source's 1252 encoding.
                    File.WriteAllText(newFic, sEnTete & vbCrLf & sLigne, System.Text.Encoding.GetEncoding(1252))

                    srFic.Close()

                    ' Reset once the file work is done; an IOException from here on is not retried
                    ' and goes straight to the "NON TRAITE" log.
                    iNbFailures = 0

                    'Préparation du fichier de mappage
                    mappageFic = Path.GetTempPath & "ImportMappageAPLON.xml"
                    PreparerFichierMappage(mappageFic)

                    'Import
                    process = New Process
                    process.StartInfo.FileName = Variables.AppDir & "\BIN\Import.exe"
                    ' The command line carries the quoted paths of the temp file and of the
                    ' mapping file written just above. WaitForExit blocks this worker thread until
                    ' the tool ends, and a non-zero exit code becomes an error that stops the
                    ' whole run.
                    process.StartInfo.Arguments = "-i Fiche -f AUTRE -fic """ & newFic & """ -s tab -d """"""" _
                     & " -e 1 -h Eleve -rc True -id IDENTIFIANT" _
                     & " -c """ & mappageFic & """"
                    process.Start()
                    process.WaitForExit()
                    If process.ExitCode <> 0 Then Throw New Exception("Erreur lors de l'import du fichier des élèves")

                    ' Divisions without a grid get the grid with the lowest id, and profiles
                    ' without a config get the config with the lowest id. If RTD_Grille or
                    ' RTD_Config is empty, MIN returns NULL and those rows stay NULL.
                    sql = "  UPDATE TSF_Division "
                    sql &= " SET Grille_Id = (SELECT MIN(Grille_Id) FROM RTD_Grille) "
                    sql &= " WHERE Grille_Id IS NULL "
                    If Not Variables.BDD.ExecuteUpdate(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)

                    sql = "  UPDATE TSF_HoteProfil "
                    sql &= " SET Config_Id = (SELECT MIN(Config_Id) FROM RTD_Config) "
                    sql &= " WHERE Config_Id IS NULL "
                    If Not Variables.BDD.ExecuteUpdate(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)

                    ' Archived only after both updates succeed; on any earlier failure the file
                    ' stays in place for the next run.
                    DeplacerFichierDansArchives(Config.sCheminFichierEleves)

                Catch ex As IO.IOException
                    If srFic IsNot Nothing Then
                        Try
                            srFic.Close()
                        Catch exx As Exception
                        End Try
                    End If
                    ' Same retry rule as MT2_ExportRetard: at most five attempts, one second
                    ' apart.
                    If iNbFailures > 0 AndAlso iNbFailures < 5 Then
                        System.Threading.Thread.Sleep(1000)
                        Continue While
                    Else
                        EcritLog("(NON TRAITE : " + ex.Message + ") ", False)
                    End If
                Catch ex As Exception
                    sExceptionMessage = ex.Message
                    Exit Sub
                End Try
            End If
            Exit While
        End While
    End Sub

    ''' <summary>
    ''' Aligns the TSF_Quota rows of the APLON_RETARD application with the configured quota. With a
    ''' positive iQuotaNombre it overwrites every existing host quota for that application, then
    ''' inserts one for each host that still lacks one, is not deleted, and is in a non-outgoing
    ''' division or in none. With zero or less it deletes them all.
    ''' </summary>
    Private Sub MT4_MajQuota()

        sExceptionMessage = ""

        Try
            Dim sql As String = ""

            If Config.iQuotaNombre > 0 Then
                ' The frequency label comes from a resource table keyed by the frequency number as
                ' text; only the log line uses it.
                Dim oResourceGestion As New System.Resources.ResourceManager("VELRELIA.Ressources.Frequence", GetType(Ressources.Ressources).Assembly)

                EcritLog("(Quota : " & CStr(Config.iQuotaNombre) & " par " & oResourceGestion.GetString(CStr(Config.iQuotaFrequence)) & ") ", False)
                Dim iQuotaBorne As Integer = 0
                ' Builds a bit mask with one bit for each of the first Appli_Nb_Bornes_Used
                ' positions. The sum of 2^(i-1) for i from 1 to N equals 2^N - 1, so 3 gives 1+2+4
                ' = 7 and 0 gives 0.
                For i As Integer = 1 To Variables.ListAppli(5).Appli_Nb_Bornes_Used
                    iQuotaBorne += 2 ^ (i - 1)
                Next

                ' Quota_Mnt, Quota_Debut and Quota_Fin are reset to NULL on existing rows,
                ' matching the INSERT below, which leaves them out.
                sql = "  UPDATE TSF_Quota "
                sql &= " SET "
                sql &= "   Quota_Qte = " & CStr(Config.iQuotaNombre) & ", "
                sql &= "   Quota_Mnt = Null, "
                sql &= "   Quota_Borne = " & CStr(iQuotaBorne) & ", "
                sql &= "   Quota_Usage = " & CStr(QuotaUsage.RACHAT_FORFAIT) & ", "
                sql &= "   Quota_Debut = Null, "
                sql &= "   Quota_Fin = Null, "
                sql &= "   Quota_Frequence = " & CStr(Config.iQuotaFrequence) & " "
                sql &= " WHERE Hote_Id IS NOT NULL "
                sql &= "   AND Appli_Id = " & CStr(AppliID.APLON_RETARD)
                If Not Variables.BDD.ExecuteUpdate(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)

                ' Runs after the UPDATE. The NOT IN filter keeps hosts that already have a row for
                ' this application from getting a second one, and each new row takes its id from
                ' NextId('TSF_Quota').
                sql = "  INSERT INTO TSF_Quota "
                sql &= " (Quota_Id, Hote_Id, Appli_Id, Quota_Qte, Quota_Borne, Quota_Usage, Quota_Frequence) "
                sql &= " (SELECT NextId('TSF_Quota'), "
                sql &= "         H.Hote_Id, "
                sql &= "     " & CStr(AppliID.APLON_RETARD) & ", "
                sql &= "     " & CStr(Config.iQuotaNombre) & ", "
                sql &= "     " & CStr(iQuotaBorne) & ", "
                sql &= "     " & CStr(QuotaUsage.RACHAT_FORFAIT) & ", "
                sql &= "     " & CStr(Config.iQuotaFrequence) & " "
                sql &= "  FROM TSF_Hote H "
                sql &= vbTab & " LEFT JOIN TSF_Division ON H.Division_Id = TSF_Division.Division_Id "
                sql &= "  WHERE (TSF_Division.Division_Sortante = False OR H.Division_Id IS Null) "
                sql &= vbTab & " AND H.Hote_Supprime = False "
                sql &= "    AND H.Hote_Id NOT IN (SELECT Q.Hote_Id FROM TSF_Quota Q WHERE Q.Appli_Id = " & CStr(AppliID.APLON_RETARD) & ") "
                sql &= " )"
                If Not Variables.BDD.ExecuteInsert(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)

            Else
                EcritLog("(Quota : aucun) ", False)
                ' Only host-level rows are removed; rows with a NULL Hote_Id are left untouched,
                ' as they are by the UPDATE above.
                sql = "  DELETE FROM TSF_Quota "
                sql &= " WHERE Hote_Id IS NOT NULL "
                sql &= "   AND Appli_Id = " & CStr(AppliID.APLON_RETARD)
                If Not Variables.BDD.ExecuteDelete(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)
            End If

        Catch ex As Exception
            sExceptionMessage = ex.Message
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole reason table with the contents of the reasons file. It deletes every row
    ''' first, then inserts one row per line that splits into exactly two tab fields (code, label),
    ''' skipping any other line. A missing file leaves the table unchanged. On a retried IOException
    ''' the delete runs again, so rows inserted by a failed pass are not duplicated.
    ''' </summary>
    Private Sub MT5_ImportMotifsRetard()

        Dim iNbFailures As Integer = 0

        While True
            sExceptionMessage = ""

            Dim srFic As StreamReader = Nothing
            If Not File.Exists(Config.sCheminFichierMotifsRetard) Then
                EcritLog("(Pas de fichier de motifs à importer) ", False)

            Else
                Dim iNbMotifs As Integer
                Try
                    Dim sql As String = ""
                    Dim sLigne As String
                    Dim single_line() As String

                    iNbFailures += 1

                    srFic = New StreamReader(Config.sCheminFichierMotifsRetard, System.Text.Encoding.GetEncoding(1252))

                    'Suppression des motifs
                    sql = " DELETE FROM RTD_RetardMotif "
                    ' The delete happens before any line is read, so a file with no valid line
                    ' leaves RTD_RetardMotif empty.
                    If Not Variables.BDD.ExecuteDelete(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)

                    'Insertion des nouveaux motifs de retard
                    iNbMotifs = 0
                    Do While Not srFic.EndOfStream
                        sLigne = srFic.ReadLine
                        single_line = sLigne.Split(CChar(vbTab))
                        ' A line such as "AB<tab>label" is inserted; a line with a third field or
                        ' with no tab is ignored and not counted.
                        If single_line.Length = 2 Then
                            sql = "  INSERT INTO RTD_RetardMotif "
                            sql &= " (RetardMotif_Id, RetardMotif_Code, RetardMotif_Lib) "
                            sql &= " VALUES (NextId('RTD_RetardMotif'), "
                            sql &= "     " & Conversion.Convert.ToTxtBDD(single_line(0)) & ", "
                            sql &= "     " & Conversion.Convert.ToTxtBDD(single_line(1)) & ") "
                            If Not Variables.BDD.ExecuteInsert(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)
                            iNbMotifs += 1
                        End If
                    Loop

                    srFic.Close()

                    iNbFailures = 0

                    EcritLog("(" & CStr(iNbMotifs) & " motifs importés) ", False)

                    ' Archived after the count is logged; a move failure is swallowed inside
                    ' DeplacerFichierDansArchives.
                    DeplacerFichierDansArchives(Config.sCheminFichierMotifsRetard)

                Catch ex As IO.IOException
                    If srFic IsNot Nothing Then
                        Try
                            srFic.Close()
                        Catch exx As Exception
                        End Try
                    End If
                    If iNbFailures > 0 AndAlso iNbFailures < 5 Then
                        System.Threading.Thread.Sleep(1000)
                        Continue While
                    Else
                        EcritLog("(NON TRAITE : " + ex.Message + ") ", False)
                    End If
                Catch ex As Exception
                    sExceptionMessage = ex.Message
                    Exit Sub
                End Try
            End If
            Exit While
        End While
    End Sub

    ''' <summary>
    ''' Imports retards recorded by APLON from the retards file, in two passes over it. The first
    ''' pass collects the host identifiers and the earliest date; the database is then queried once
    ''' for existing retards and once for host ids. The second pass inserts each line marked "O"
    ''' whose host exists and which has no retard for that host within five minutes. Inserted rows
    ''' are stamped with dateSynchro as acknowledged, so MT2_ExportRetard never sends them back.
    ''' </summary>
    Private Sub MT6_ImportRetardsDepuisAplon()

        Dim iNbFailures As Integer = 0

        While True
            sExceptionMessage = ""

            Dim srFic As StreamReader = Nothing

            If Not File.Exists(Config.sCheminFichierRetards) Then
                EcritLog("(Pas de fichier de retards à importer) ", False)

            Else
                Dim iNbRetards As Integer
                Try
                    Dim sql As String = ""
                    Dim single_line() As String
                    Dim sListTmp As String

                    iNbFailures += 1

                    srFic = New StreamReader(Config.sCheminFichierRetards, System.Text.Encoding.GetEncoding(1252))

                    Dim sIdentifiants As String = ""
                    ' Seeded with Now; each parsed date earlier than the current value replaces
                    ' it, so after the loop this holds the earliest line date, or Now when no
                    ' valid line is earlier.
                    Dim dDateMax As Date = Now
                    Dim dDate As Date = Now
                    Do While Not srFic.EndOfStream
                        sListTmp = srFic.ReadLine
                        single_line = sListTmp.Split(CChar(vbTab))
                        '1 : identifiant
                        '2 : date
                        '3 : heure
                        '4 : classe
                        '5 : motif
                        If single_line.Length = 7 Then
                            ' Only lines with exactly seven fields count; their identifiers are
                            ' formatted by Conversion.Convert.ToTxtBDD for the IN lists of the two
                            ' queries.
                            If sIdentifiants.Length > 0 Then sIdentifiants &= ","
                            sIdentifiants &= Conversion.Convert.ToTxtBDD(single_line(0))
                            ' Date and time come from fields 3 and 4 and are parsed with the
                            ' current culture. A line that does not parse throws FormatException,
                            ' which is not an IOException, so it stops the step as a general
                            ' error.
                            dDate = DateTime.Parse(single_line(3) + " " + single_line(4))
                            If Date.Compare(dDateMax, dDate) > 0 Then
                                dDateMax = dDate
                            End If
                        End If
                    Loop

                    srFic.Close()

                    iNbFailures = 0

                    Dim dsRetards As New DataSet
                    sql = "  SELECT RTD_Retard.Retard_Id, "
                    sql &= "   TSF_Hote.Hote_Id, "
                    sql &= "   COALESCE(TSF_HoteInfos.HoteInfos_Identifiant, '0') AS HoteInfos_Identifiant, "
                    sql &= "   RTD_Retard.Retard_Date_Heure, "
                    sql &= "   COALESCE(RTD_Retard.RetardMotif_Code, 'XX') AS RetardMotif_Code "
                    sql &= " FROM RTD_Retard "
                    sql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = RTD_Retard.Hote_Id "
                    sql &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
                    ' Without any valid line the WHERE is dropped and every retard is loaded; the
                    ' second pass then finds no seven-field line and inserts nothing.
                    If sIdentifiants.Length > 0 Then
                        sql &= " WHERE HoteInfos_Identifiant IN (" & sIdentifiants & ") "
                        ' The five-minute margin matches the window of the duplicate test below.
                        ' For an earliest file time of 08:10, retards from 08:05 on are loaded.
                        sql &= "   AND RTD_Retard.Retard_Date_Heure >= " & Conversion.Convert.ToDateBDD(CStr(dDateMax.AddMinutes(-5)))
                    End If
                    If Not Variables.BDD.ExecuteSelect(sql, "RetardsTS", dsRetards) Then
                        Throw New Exception(Variables.BDD.ErrorMessage)
                    End If

                    sql = "  SELECT Hote_Id, HoteInfos_Identifiant "
                    sql &= " FROM TSF_Hote "
                    sql &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
                    If sIdentifiants.Length > 0 Then
                        sql &= " WHERE HoteInfos_Identifiant IN (" & sIdentifiants & ") "
                    End If
                    If Not Variables.BDD.ExecuteSelect(sql, "HoteId", dsRetards) Then
                        Throw New Exception(Variables.BDD.ErrorMessage)
                    End If

                    iNbRetards = 0
                    ' The file is reopened for the second pass. Fields 0, 3, 4 and 5 give
                    ' identifier, date, time and reason code, and only lines whose field 6 is "O"
                    ' are imported.
                    srFic = New StreamReader(Config.sCheminFichierRetards, System.Text.Encoding.GetEncoding(1252))
                    Do While Not srFic.EndOfStream
                        sListTmp = srFic.ReadLine
                        single_line = sListTmp.Split(CChar(vbTab))
                        If single_line.Length = 7 AndAlso single_line(6) = "O" Then
                            ' Host lookup in memory; an identifier with no matching host is
                            ' skipped silently and not counted.
                            Dim id() As DataRow = dsRetards.Tables("HoteId").Select("HoteInfos_Identifiant = " & Conversion.Convert.ToTxtBDD(single_line(0)))
                            If id.Length > 0 Then
                                dDate = DateTime.Parse(single_line(3) + " " + single_line(4))
                                ' Duplicate test on the in-memory rows: a line at 08:10 matches an
                                ' existing retard of the same host between 08:05 and 08:15. Rows
                                ' inserted in this loop are not added to RetardsTS, so two lines
                                ' in one file for the same host within five minutes are both
                                ' inserted.
                                sql = "  Hote_Id = " & id(0)("Hote_Id")
                                sql &= " AND Retard_Date_Heure >= " & Conversion.Convert.ToDateBDD(CStr(dDate.AddMinutes(-5)))
                                sql &= " AND Retard_Date_Heure <= " & Conversion.Convert.ToDateBDD(CStr(dDate.AddMinutes(5)))
                                Dim aRows() As DataRow = dsRetards.Tables("RetardsTS").Select(sql)
                                If aRows.Length = 0 Then
                                    'Le retard n'existe pas déjà
                                    sql = "  INSERT INTO RTD_Retard "
                                    ' Stored as manual and not local, acknowledged at dateSynchro,
                                    ' with a fixed label and the reason code from field 5.
                                    sql &= "   (Retard_Id, Hote_Id, Retard_Manuel, Retard_Sms, Retard_Date_Heure, Retard_Acquitte, Retard_Lettre, RetardMotif_Code, RetardMotif_Lib, Retard_Local, Retard_Num_Serie) "
                                    sql &= " VALUES ("
                                    sql &= "NextId('RTD_Retard'), "
                                    sql &= id(0)("Hote_Id") & ", "
                                    sql &= "True, "
                                    sql &= "Null, "
                                    sql &= Conversion.Convert.ToDateBDD(CStr(dDate)) & ", "
                                    sql &= Conversion.Convert.ToDateBDD(CStr(dateSynchro)) & ", "
                                    sql &= " Null, "
                                    sql &= Conversion.Convert.ToTxtBDD(single_line(5)) & ", "
                                    sql &= " 'Provenant de APLON', "
                                    sql &= "False, "
                                    sql &= Utils.GetNumSerie().ToString() & " "
                                    sql &= ")"
                                    If Not Variables.BDD.ExecuteInsert(sql) Then Throw New Exception(Variables.BDD.ErrorMessage)
                                    iNbRetards += 1
                                End If
                            End If
                        End If
                    Loop
                    srFic.Close()

                    iNbFailures = 0

                    EcritLog("(" & CStr(iNbRetards) & " retards importés) ", False)

                    DeplacerFichierDansArchives(Config.sCheminFichierRetards)

                Catch ex As IO.IOException
                    If srFic IsNot Nothing Then
                        Try
                            srFic.Close()
                        Catch exx As Exception
                        End Try
                    End If
                    If iNbFailures > 0 AndAlso iNbFailures < 5 Then
                        System.Threading.Thread.Sleep(1000)
                        Continue While
                    Else
                        EcritLog("(NON TRAITE : " + ex.Message + ") ", False)
                    End If
                Catch ex As Exception
                    ' Unlike the other steps this handler does not return at once, but the Exit
                    ' While below ends the step in the same way.
                    sExceptionMessage = ex.Message
                End Try
            End If
            Exit While
        End While
    End Sub

    ''' <summary>
    ''' Opens, writes and closes the log file on every call, so each message is on disk even when
    ''' the process later stops through End. With bSautLigneAvant True the message starts a new line
    ''' prefixed by the timestamp and " - "; with False it continues the current line. append False
    ''' truncates the file first.
    ''' </summary>
    Private Sub EcritLog(ByVal message As String, Optional ByVal bSautLigneAvant As Boolean = True, Optional ByVal append As Boolean = True)
        Dim swLOG As StreamWriter
        Dim dtLOG As New DateTime

        dtLOG = Now
        swLOG = New StreamWriter(sLogFile, append)
        If bSautLigneAvant Then swLOG.Write(vbCrLf & dtLOG.ToString & " - ")
        swLOG.Write(message)
        swLOG.Close()
    End Sub

    ''' <summary>
    ''' Moves an imported file into an "Archives\Import du &lt;run time&gt;" folder next to it, then
    ''' deletes archive folders older than one month. Every exception is swallowed, so a failed move
    ''' leaves the source in place and the caller still reports success.
    ''' </summary>
    Private Sub DeplacerFichierDansArchives(ByVal sFichierSource As String)
        Try
            ' The run time is formatted yyyy-MM-dd HH:mm with the colon turned into "h", since a
            ' colon cannot appear in a Windows folder name. Because dateSynchro is fixed, all
            ' files archived in one run share this folder.
            Dim sRepertoireArchives As String = IO.Path.Combine(IO.Path.Combine(IO.Path.GetDirectoryName(sFichierSource), REP_ARCHIVES), REP_IMPORT_DU & dateSynchro.ToString("yyyy-MM-dd HH:mm").Replace(":", "h"))
            Dim sNomFichier As String = IO.Path.GetFileName(sFichierSource)

            'Vérifie ou créé le répertoire 'Archives\Import du ...'
            If Not IO.Directory.Exists(sRepertoireArchives) Then
                IO.Directory.CreateDirectory(sRepertoireArchives)
            End If

            'Déplace le fichier dans le répertoire 'Archives\Import du ...'
            If sFichierSource.CompareTo(sRepertoireArchives & "\" & sNomFichier) <> 0 Then
                IO.File.Move(sFichierSource, sRepertoireArchives & "\" & sNomFichier)
            End If

            'Supprime les répertoires 'Archives\Import du ...' de plus d'un mois
            Dim aRepertoiresSources As String() = IO.Directory.GetDirectories(IO.Path.Combine(IO.Path.GetDirectoryName(sFichierSource), REP_ARCHIVES), "Import du *")
            For Each sRepSource As String In aRepertoiresSources
                Try
                    ' Reverses the naming: the text after the "Import du " prefix has "h" turned
                    ' back into ":" and is parsed. A folder whose name does not parse is skipped
                    ' by the inner Catch and kept.
                    Dim sRepDate As String = sRepSource.Substring(IO.Path.Combine(IO.Path.Combine(IO.Path.GetDirectoryName(sFichierSource), REP_ARCHIVES), REP_IMPORT_DU).Length).Replace("h", ":")
                    Dim dateRepDate As Date = DateTime.Parse(sRepDate)
                    If Date.Compare(dateRepDate, Now.AddMonths(-1)) < 0 Then
                        IO.Directory.Delete(sRepSource, True)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the XML column mapping passed to Import.exe: a DataSet named DocumentElement with one
    ''' Mapping table whose rows pair a database field (NameTS) with a header name (Selection). Each
    ''' Selection must equal one of the header names written in MT3_ImportEleves, including accents.
    ''' </summary>
    Private Sub PreparerFichierMappage(ByVal sFicMappageTemp As String)
        Dim dsMappage As New DataSet("DocumentElement")
        dsMappage.Tables.Add("Mapping")
        dsMappage.Tables("Mapping").Columns.Add("NameTS")
        dsMappage.Tables("Mapping").Columns.Add("Selection")

        AjouterMappage(dsMappage, "Hote_Elenom", "Nom")
        AjouterMappage(dsMappage, "Hote_Elepre", "Prénom")
        AjouterMappage(dsMappage, "HoteInfos_Ine", "INE")
        AjouterMappage(dsMappage, "HoteInfos_Identifiant", "Identifiant")
        AjouterMappage(dsMappage, "Division_Divcod", "Classe")
        AjouterMappage(dsMappage, "Regime_Lib", "Régime")
        AjouterMappage(dsMappage, "Hote_Elesexe", "Sexe")
        If Config.bCartesLorbeVo Then
            AjouterMappage(dsMappage, "Hote_Carte", "NumCarte")
        Else
            AjouterMappage(dsMappage, "Hote_Carte2", "NumCarte2")
        End If
        AjouterMappage(dsMappage, "HoteInfos_Web", "Unité Pédagogique APLON")
        AjouterMappage(dsMappage, "Hote_Photo", "Photo")

        dsMappage.WriteXml(sFicMappageTemp)
    End Sub

    ''' <summary>
    ''' Appends one NameTS/Selection pair; the table must already have both columns, as set up by
    ''' PreparerFichierMappage.
    ''' </summary>
    Private Sub AjouterMappage(ByVal dsMappage As DataSet, ByVal sNameTS As String, ByVal sSelection As String)
        Dim row As DataRow = dsMappage.Tables("Mapping").NewRow
        row.Item("NameTS") = sNameTS
        row.Item("Selection") = sSelection
        dsMappage.Tables("Mapping").Rows.Add(row)
    End Sub

End Module
