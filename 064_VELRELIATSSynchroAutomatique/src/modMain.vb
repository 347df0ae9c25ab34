Imports System.IO
Imports VELRELIA.Global

Module modMain
    Dim resultat As Boolean = False
    Dim rapport As String = ""
    'Globales partagees
    Friend dateSynchro As DateTime = Now()
    Friend msgBox As Message.MessageBox = New Message.MessageBox()
    Friend bDepuisService As Boolean = False

    Private sLogFile As String = String.Empty


    Public Sub Main()
        'S'assurer de ne lancer qu'une seule instance de l'appli :
        If Process.GetProcessesByName(Application.ProductName).Length > 1 Then
            'Cette synchro automatique se lance deja
            Environnement.Environnement.SetFocusAppli(Application.ProductName)
            ' The short pause before ending keeps focus on the instance that was already running.
            Threading.Thread.Sleep(500) 'Vite fait pour que la main reste sur la 1ere instance lancee
            End
        End If



        'Traitement des parametres
        'NOTE : Son execution depuis le service sera declenchee avec le parametre -s
        Dim AppParams() As String = System.Environment.GetCommandLineArgs()
        ' Index 0 holds the executable path, so only the arguments after it are read.
        For i As Integer = 1 To (AppParams.Length - 1)
            ' Options are matched case-insensitively, and the help option ends the process before
            ' any initialisation.
            Select Case AppParams(i).ToUpper()
                Case "-S", "-SERVICE"
                    bDepuisService = True
                Case "-?", "-H", "-HELP", "--HELP"
                    MessageBox.Show("Cet outil permet d'effectuer des synchronisations entre Lorbevo" & vbCrLf &
                                    "et d'autres outils externes." & vbCrLf & vbCrLf &
                                    "Cette synchronisation est réservée à seulement quelques clients" & vbCrLf &
                                    "pour qui elle fonctionne sans aucun paramétrage.," & vbCrLf & vbCrLf &
                                    "Pour utiliser cet outil de manière silencieuse dans une tâche" & vbCrLf &
                                    "planifiée, il suffit de lui passer le paramètre ""-s"".",
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End
            End Select
        Next

        'Customisation de notre MessageBox qui sert aux notifications
        msgBox.FontSize = 10
        msgBox.BackColor = Color.Yellow
        msgBox.TimeBeforeClose = 30

        Dim synchro As SynchroRacine = Nothing
        Try

            'Important : Initialiser ce module pour avoir accès aux variables globales AppDir, AppName ...
            If Not AppelerLesGlobalInit() Then
                End
            End If


            'Tentative de connexion à la BDD grâce aux infos entrées dans config.xml
            Dim NumCli As Integer = -1
            Dim CodCli As Integer = -1
            Dim sNomCli As String = ""
            Dim sPays As String = ""
            Dim sErrMess As String = ""

            'Recuperation du code du client VELRELIA et du code source du PAYS (France >> 33)
            If Not Data.GetEtabPrincipalInfos(CodCli, sNomCli, NumCli, sPays, sErrMess) Then
                ' Thrown before sLogFile is set, so this error is not written to the log, but it
                ' still sets the failure note.
                Throw New Exception("Erreur lors de la recherche du code client VELRELIA." & vbCrLf & vbCrLf & "Détail : " & sErrMess)
            End If

            sLogFile = Variables.AppDir & "\Log" & Application.ProductName & ".txt"

            'Instanciation de la bonne synchro en fonction du code client
            Select Case NumCli
                Case 3317
                    synchro = New Synchro_3317_PriveRen()
                Case 3549
                    synchro = New Synchro_3549_JaldeLin(AppParams)
                Case 3752
                    synchro = New Synchro_3752_Renvilio()
            End Select


            ' With no synchronisation for this client, a service run ends silently and a manual
            ' run only shows a notice.
            If synchro Is Nothing Then
                If Not bDepuisService Then
                    msgBox.Show("Aucune synchronisation automatique n'existe pour le client " & NumCli & ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                End
                '-------------------------------------------------------------------
                'Cas particulier

            ElseIf Not synchro.IsSynchroRequise() Then
                'La synchro n'est pas requise + on est depuis le service
                '   => On ne lance pas la synchronisation
                If bDepuisService OrElse MessageBox.Show(synchro.GetMessageSynchroNonRequise(),
                                                         Application.ProductName,
                                                         MessageBoxButtons.YesNoCancel,
                                                         MessageBoxIcon.Question) <> DialogResult.Yes Then
                    End
                Else
                    'Note : Question posée uniquement lancement manuel
                    '       Si on est depuis le service, on n'appelle pas cette fonction
                End If
                '-------------------------------------------------------------------
                'Cas normal 
            Else
                ' On a manual run, any answer other than Yes, including Cancel, ends the process
                ' without synchronising.
                If Not bDepuisService AndAlso
                   MessageBox.Show(synchro.GetMessageSynchroPrete(),
                                   Application.ProductName,
                                   MessageBoxButtons.YesNoCancel,
                                   MessageBoxIcon.Question) <> DialogResult.Yes Then
                    '       Si on est depuis le service, on n'appelle pas cette fonction
                    End
                End If
            End If

            If Not bDepuisService Then
                synchro.AfficherFenetreAvancement()
            End If

            ' Opened without append, so each run truncates the log and it only ever holds the
            ' latest run.
            EcritLog("*****************", True, False)
            EcritLog("Début de " & Application.ProductName)
            resultat = synchro.Synchroniser(rapport)
            ' The source file is archived whenever Synchroniser returns, even when it returns
            ' False; an exception skips archiving.
            synchro.DeplacerFichierDansArchives()

            ' Note -8 is the same key that the failure branch sets, so a run without an exception
            ' clears an earlier failure note.
            Try
                'Supprimer la note  (Evenement synchro automatique en echec)
                Evenement.RemoveNote(-8)
            Catch
            End Try


        Catch ex As Exception
            EcritLog("###" & ex.Message & "###")
            If Not bDepuisService Then
                msgBox.Show(ex.Message, "Synchronisation automatique", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' The report is replaced by the error, and resultat keeps its False value, so no
            ' success message is shown.
            rapport = "Erreur : " & ex.Message
            Dim sNote As String = "La dernière tentative de synchronisation automatique a échoué." & vbCrLf
            sNote += "Nous vous invitons à contacter le service technique VELRELIA au 05.55.01.23.45 pour corriger ce problème." & vbCrLf
            sNote += vbCrLf & "(Détail :" & ex.Message & ")"
            Evenement.SetNote(-8, sNote)
        End Try


        EcritLog("Fin de " & Application.ProductName)
        EcritLog("***********************", True)



        'Enregistrer l'evenement (Synchro automatique declanchement)
        Try
            ' Failures here are ignored so that the progress window is still closed afterwards.
            Evenement.SetEvenSynchro(Acte.SynchroAutomatique, resultat, rapport, dateSynchro)
        Catch
        End Try


        'Message de notification personnalisé
        If resultat AndAlso Not bDepuisService Then
            MessageBox.Show(rapport,
                            "Synchronisation automatique",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        End If

        ' synchro is still Nothing if the exception happened before it was created.
        If Not bDepuisService AndAlso Not synchro Is Nothing Then
            synchro.FermerFenetreAvancement()
        End If
        End
    End Sub

    Private Function AppelerLesGlobalInit() As Boolean
        'Charger la config entrée dans le fichier config.xml
        If Not GlobalInit.InitGlobalConfigBasic() Then Return False 'Pas de message, GlobalInit gere deja

        'Connexion à la BDD
        If Not GlobalInit.InitConnexionBDD(Variables.ConfigTS.Value("sIpServerBDD"), Variables.ConfigTS.Value("sPortServerBDD")) Then Return False 'Pas de message, GlobalInit gere deja

        'Récupération de la config qui existe déjà dans la table CONFIG de la BDD
        If Not GlobalInit.InitGlobalConfigTS() Then Return False 'Pas de message, GlobalInit gere deja

        'Pour Pt-Blanc
        If Not GlobalInit.InitParametre(True) Then Return False 'Pas de message, GlobalInit gere deja

        'Initialiser les variables globales "DateSynchro"
        GlobalInit.InitAppli()

        'Pour avoir le CodeTypeEntite et le code de l'Etab Principal
        GlobalInit.InitEtab()

        Return True
    End Function

    ''' <summary>
    ''' Writes nothing while sLogFile is empty, which is the case until the client lookup succeeds.
    ''' The file is opened and closed on every call.
    ''' </summary>
    Friend Sub EcritLog(ByVal message As String, Optional ByVal bSautLigneAvant As Boolean = True, Optional ByVal append As Boolean = True)
        If Not sLogFile = "" Then
            Dim dtParam As DateTime = New DateTime()
            dtParam = DateTime.Now()
            Dim stream As StreamWriter = New StreamWriter(sLogFile, append)
            ' With bSautLigneAvant False the text goes on the current line, for example "OK" after
            ' a step name.
            If bSautLigneAvant Then stream.Write(vbCrLf & dtParam.ToString() & " - ")
            stream.Write(message)
            stream.Close()
        End If
    End Sub

End Module

''' <summary>
''' Subclasses must set sFichierSource, and must set sExceptionMessage before each step, because
''' DeclencherEtape_MultiThread reads its Length.
''' </summary>
Public MustInherit Class SynchroRacine
    Protected sFichierSource As String
    Protected sExceptionMessage As String
    Protected fAvancement As frmAvancement = Nothing

    Private Shared ReadOnly REP_ARCHIVES As String = "Archives_" & Application.ProductName
    Private Shared ReadOnly REP_IMPORT_DU As String = Application.ProductName & " du "

    Friend MustOverride Function IsSynchroRequise() As Boolean
    Protected MustOverride Sub PreparerContenuFenetreAvancement()
    Friend MustOverride Function Synchroniser(ByRef rapport As String) As Boolean
    Friend MustOverride Function GetMessageSynchroNonRequise() As String
    Friend MustOverride Function GetMessageSynchroPrete() As String


    Friend Sub DeplacerFichierDansArchives()
        Try
            ' A run at 14:05 archives into "<dir of source>\Archives_<ProductName>\<ProductName>
            ' du yyyy-MM-dd 14h05". The colon is replaced because Windows folder names cannot
            ' contain it. Runs within the same minute share a folder.
            Dim sPathArchives As String = Path.Combine(Path.Combine(Path.GetDirectoryName(sFichierSource),
                                                                    REP_ARCHIVES),
                                                       REP_IMPORT_DU & dateSynchro.ToString("yyyy-MM-dd HH:mm").Replace(":", "h"))
            Dim sFichierSourceNomSeul As String = Path.GetFileName(sFichierSource)

            'Créer le répertoire s'il n'existe pas
            If Not Directory.Exists(sPathArchives) Then
                Directory.CreateDirectory(sPathArchives)
            End If

            'Déplacer le fichier source
            If sFichierSource.CompareTo(sPathArchives & "\" & sFichierSourceNomSeul) <> 0 Then
                File.Move(sFichierSource, sPathArchives & "\" & sFichierSourceNomSeul)
            End If

            'Supprimer vieilles archives (Age > 1 mois)
            Dim sListeRepertoiresObsoletes() As String = Directory.GetDirectories(Path.Combine(Path.GetDirectoryName(sFichierSource),
                                                                                               REP_ARCHIVES),
                                                                                  REP_IMPORT_DU & "*")
            For Each sPath In sListeRepertoiresObsoletes
                Try
                    ' This strips the folder prefix and restores ':' so the suffix parses as a
                    ' date. Folders whose suffix does not parse are kept by the catch below.
                    Dim dtRepertoire As Date = Date.Parse(sPath.Substring(Path.Combine(Path.Combine(Path.GetDirectoryName(sFichierSource),
                                                                                                    REP_ARCHIVES),
                                                                                       REP_IMPORT_DU).Length).Replace("h", ":"))
                    If dtRepertoire < Now().AddMonths(-1) Then
                        'Répertoire vraiment très ancien (1 mois et plus) => Supprimer
                        Directory.Delete(sPath, True)
                    End If
                Catch ex As Exception
                    'Pas grave ... : On ne supprime pas ce répertoire
                End Try
            Next
        Catch ex As Exception
            'Pas grave ... : On conserve le fichier à la racine
        End Try
    End Sub

    Friend Sub AfficherFenetreAvancement()
        fAvancement = New frmAvancement()
        PreparerContenuFenetreAvancement()
        fAvancement.Show()
    End Sub

    Friend Sub FermerFenetreAvancement()
        If Not fAvancement Is Nothing Then
            fAvancement.FermerFenetre()
        End If
    End Sub

    ''' <summary>
    ''' The step runs on a worker thread while messages are pumped, so the progress window stays
    ''' responsive. A step reports failure through sExceptionMessage, because an exception on that
    ''' thread is not caught here.
    ''' </summary>
    Protected Sub DeclencherEtape_MultiThread(ByVal sNomEtapeDansLog As String, ByVal fctEtape As Threading.ThreadStart, ByVal sErreurEtape As String)
        EcritLog(sNomEtapeDansLog)
        Dim th As System.Threading.Thread = New Threading.Thread(fctEtape)
        th.Start()

        While th.IsAlive
            Application.DoEvents()
        End While

        If sExceptionMessage.Length > 0 Then
            Throw New Exception(sErreurEtape & vbCrLf & sExceptionMessage)
        Else
            EcritLog("OK", False)
            If fAvancement IsNot Nothing Then
                fAvancement.ValiderEtape()
                ' The pause lets the user see the validated step.
                Threading.Thread.Sleep(500)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when this host's name, compared case-insensitively, equals the most
    ''' recently connected PC that is not a kiosk, Raspberry or box.
    ''' </summary>
    Protected Function IsPcSynchroAutomatique() As Boolean
        Dim SQL As String
        Dim DS As DataSet = New DataSet()

        SQL = "  SELECT Pc_Nom"
        SQL += " FROM ZZZ_Pc"
        SQL += " WHERE Pc_Kiosk = False"
        SQL += "   AND Pc_Raspberry = False"
        SQL += "   AND Pc_Box = False"
        SQL += " ORDER BY Pc_Connexion DESC, Pc_Nom"
        SQL += " LIMIT 1"

        'Remplissage de la table des pcs
        If Not Variables.BDD.ExecuteSelect(SQL, "PcSynchroAutomatique", DS) Then Throw New Exception(Variables.BDD.ErrorMessage)
        Dim NomDuPC As String = System.Net.Dns.GetHostName()
        ' This placeholder contains spaces, which a host name cannot, so an empty table gives
        ' False.
        Dim NomSynchroAutomatique As String = "Faut trouver le nom"
        If DS.Tables("PcSynchroAutomatique").Rows.Count > 0 Then
            NomSynchroAutomatique = DS.Tables("PcSynchroAutomatique").Rows(0).Item("Pc_Nom")
        End If
        Return NomDuPC.ToLower().CompareTo(NomSynchroAutomatique.ToLower()) = 0
    End Function

End Class
