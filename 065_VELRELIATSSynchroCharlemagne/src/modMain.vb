Imports System.IO
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.IO
Imports VELRELIA.Message
Imports System.Threading

Module modMain

    Private configCharlemagne As Charlemagne

    ' Dossier qui hébergera les fichiers d'import déjà traités
    Private Const REP_ARCHIVES As String = "ArchivesCharlemagne"
    Private Const REP_IMPORT_DU As String = "Import du "

    Private resultat As Boolean = False '= True Restauration avec succes
    Private rapport As String = ""
    ''' <summary>
    ''' Captured once at startup. It serves both as the sync event date and in the archive folder
    ''' name.
    ''' </summary>
    Private dateSynchro As DateTime = Now
    Private sLogFile As String = String.Empty
    Private sExceptionMessage As String = ""
    Private dsCharlemagneImport As DataSet = New DataSet()

    Private bModeImport As Boolean = False
    Private bModeExport As Boolean = False
    Private bDepuisService As Boolean = False

    Sub Main()
        ' Si une instance de TSSynchroCharlemagne est déjà lancée : Arrêt du processus
        If Process.GetProcessesByName(Application.ProductName).Length > 1 Then
            ' Mise en avant de l'application déjà lancée
            Environnement.Environnement.SetFocusAppli(Application.ProductName)
            ' Gives the focus call time to act before the process ends.
            Thread.Sleep(500)
            End
        End If

        ' Analyse des paramètres d'appel
        Dim sArguments As String() = Environment.GetCommandLineArgs
        Dim oMessageBox As MessageBox

        ' Index 0 is the executable path. Flags are case-insensitive and order-free, and unknown
        ' ones are ignored.
        For iArgument As Integer = 1 To sArguments.Length - 1

            Dim sParametre As String = sArguments(iArgument).ToUpper

            If sParametre = "-I" OrElse sParametre = "-IMPORT" Then
                bModeImport = True
            ElseIf sParametre = "-E" OrElse sParametre = "-EXPORT" Then
                bModeExport = True
            ElseIf sParametre = "-S" OrElse sParametre = "-SERVICE" Then
                bDepuisService = True
            End If

        Next iArgument

        oMessageBox = New MessageBox()
        oMessageBox.FontSize = 10
        oMessageBox.BackColor = Drawing.Color.Yellow
        ' Auto-closes after 30 seconds so the error dialog cannot hold the process open
        ' indefinitely.
        oMessageBox.TimeBeforeClose = 30 ' secondes

        ' Vérification des paramètres d'appel
        If bModeImport AndAlso bModeExport Then
            ' On ne peut pas demander d'avoir la fois un import et un export
            End ' Fin du processus
        End If
        If Not bModeImport AndAlso Not bModeExport Then
            ' Il faut demander soit un import, soit un export
            End ' Fin du processus
        End If

        ' Traitement  : Import des données nécessaires à Lorbevo depuis Charlemagne
        If bModeImport Then

            Dim bShareSambaTeamboxConnected As Boolean = False
            Dim sSambaServerShare As String = ""

            Try

                ' Basic config must load first because the database address and port below are
                ' read from it. Every End in this block happens before sLogFile is set, so none of
                ' them is logged.
                If Not GlobalInit.InitGlobalConfigBasic(False) Then End

                If Not GlobalInit.InitConnexionBDD( _
                       Variables.ConfigTS.Value("sIpServerBDD"), _
                       Variables.ConfigTS.Value("sPortServerBDD"), _
                       False, _
                       GlobalInit.GetDBName(), _
                       False) Then
                    End
                End If

                ' Initialisation de la configuration  et des paramètres
                If Not GlobalInit.InitGlobalConfigTS() Then
                    End ' Arrêt du processus
                End If

                If Not GlobalInit.InitParametre(True) Then
                    End ' Arrêt du processus
                End If

                GlobalInit.InitAppli()

                GlobalInit.InitEtab()

                ' Création du fichier log
                sLogFile = Variables.AppDir & "\Log" & Application.ProductName & ".txt"

                Try

                    ' Chargement de la config Charlemagne
                    configCharlemagne = New Charlemagne()
                    If Not configCharlemagne.ChargerConfig() Then
                        Throw New Exception(Variables.BDD.ErrorMessage)
                    End If

                    ' Si le traitement n'est pas lancé depuis le PC en charge : On arrête !
                    If Not configCharlemagne.IsPcLiaisonCharlemagne Then
                        If bDepuisService Then
                            ' From the service, a run on the wrong PC ends silently, with no log
                            ' line and no alert.
                            Exit Sub
                        End If
                        Throw New Exception("Ce PC n'est pas celui en charge de la liaison avec Charlemagne")
                    End If

                    If configCharlemagne.ConfigCharlemagne_ImportFichierXml.StartsWith("\\") AndAlso _
                       configCharlemagne.ConfigCharlemagne_ImportFichierXml.Contains("download\partenaires") Then

                        sSambaServerShare = configCharlemagne.ConfigCharlemagne_ImportFichierXml
                        ' Keeps the share root up to the end of "download". For example,
                        ' "\\srv\x\download\partenaires\f.xml" gives "\\srv\x\download".
                        sSambaServerShare = sSambaServerShare.Substring(0, sSambaServerShare.IndexOf("download\partenaires") + "download".Length)

                        If Not Samba.Connecter(sSambaServerShare, "teambox_user", "WORKGROUP", "<password>") Then
                            Throw New Exception("Impossible de se connecter au partage sécurisé de la Teambox.")
                        End If

                        ' Set only after a successful connect, so the Finally below disconnects
                        ' only a share this run opened.
                        bShareSambaTeamboxConnected = True

                    End If

                    ' Teste technique sur le chemin via la config charlemagne (Pas via le fichier XML)
                    ' Ceci afin de générer les bons mails d'alertes pour l'exploitant
                    configCharlemagne.VerifierCheminImport()

                Catch ex As Exception
                    EcritLog(ex.Message)
                    ' Exit Sub still runs the outer Finally, so an opened share is released. The
                    ' sync event and the failure note are not written on this path.
                    Exit Sub
                End Try

                ' Vérification de la présence du fichier d'import
                If Not System.IO.File.Exists(configCharlemagne.ConfigCharlemagne_ImportFichierXml) Then
                    ' With no file there is no log line, no sync event and no change to the note.
                    Exit Sub
                End If

                ' Passing append as False overwrites the log, so the file holds only the latest
                ' run that found an import file.
                EcritLog("*****************", True, False)
                EcritLog("Début de " & Application.ProductName & " - Mode Import")

                ' MT1_ChargerXmlCharlemagne
                DeclencherEtape_MultiThread( _
                    "  ChargerXmlCharlemagne ... ", _
                    AddressOf MT1_ChargerXmlCharlemagne, _
                    "Chargement du fichier XML issu de Charlemagne")

                ' MT2_IdentifierEtablissements
                DeclencherEtape_MultiThread( _
                    "  IdentifierEtablissements ... ", _
                    AddressOf MT2_IdentifierEtablissements, _
                    "Identification des établissements")

                ' MT3_PreparerDivisions
                DeclencherEtape_MultiThread( _
                    "  PreparerDivisions ... ", _
                    AddressOf MT3_PreparerDivisions, _
                    "Préparation des divisions")

                ' MT4_PreparerRegimes
                DeclencherEtape_MultiThread( _
                    "  PreparerRegimes ... ", _
                    AddressOf MT4_PreparerRegimes, _
                    "Préparation des qualités")

                ' MT5_ImportEleves
                DeclencherEtape_MultiThread( _
                    "  ImportEleves ... ", _
                    AddressOf MT5_ImportEleves, _
                    "Import des élèves et de leurs responsables")

                ' The staff import runs only when it is enabled in the configuration.
                If configCharlemagne.ConfigCharlemagne_ImportTraiterCommensaux Then
                    ' MT6_ImportCommensaux
                    DeclencherEtape_MultiThread( _
                        "  ImportCommensaux ... ", _
                        AddressOf MT6_ImportCommensaux, _
                        "Import des commensaux")
                End If

                ' Déplacement du fichier d'import dans le répertoire Archives
                DeplacerFichierDansArchives(configCharlemagne.ConfigCharlemagne_ImportFichierXml)

                ' The only place resultat becomes True.
                resultat = True
                rapport = "Importation du fichier '" & configCharlemagne.ConfigCharlemagne_ImportFichierXml & "'"

                ' Mise à jour de la date du dernier import réussi
                configCharlemagne.UpdateDateDernierImport()

                Try
                    ' Suppression de l'alerte qui prévenait depuis plusieurs jours qu'il n'y a pas eu d'import de Charlemagne
                    Evenement.RemoveNote(-4)
                Catch
                End Try

            Catch ex As Exception
                EcritLog("###" & ex.Message & "###")
                ' Dialogs appear only in interactive runs. Service runs rely on the log, the note
                ' and the sync event.
                If bDepuisService = False Then
                    oMessageBox.Show(ex.Message, _
                        "Synchronisation des données entre Lorbevo et Charlemagne", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                End If
                rapport = "Erreur : " & ex.Message

                ' Affichage d'une alerte à l'utilisateur s'il existe un problème récurant sur l'import des élèves
                Dim sMessageAlerteNonityImportEleves As String = "La dernière tentative d'import des élèves de Charlemagne vers Lorbevo a échoué." & vbNewLine
                sMessageAlerteNonityImportEleves &= "Nous vous invitons à contacter le service technique VELRELIA au 01.23.45.67.89 pour corriger ce problème." & vbNewLine
                sMessageAlerteNonityImportEleves &= vbNewLine & "(Détail :" & ex.Message & ")"
                ' Uses the same note id that a successful import removes. The alert stays visible
                ' until the next success, and each failure replaces its text.
                Evenement.SetNote(-4, sMessageAlerteNonityImportEleves)

            Finally
                If bShareSambaTeamboxConnected Then
                    Try
                        Samba.Deconnecter(sSambaServerShare)
                    Catch
                    End Try
                End If
            End Try

            EcritLog("Fin de " & Application.ProductName & " - Mode Import")
            EcritLog("***********************")

            Try
                ' Recorded for success and for caught failures alike. The early Exit Sub paths
                ' above skip it.
                Evenement.SetEvenSynchro(Acte.Synch_Pronote_Plein, _
                              resultat, _
                              rapport, _
                              dateSynchro, _
                              SousActe.Aucun)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs one step on a worker thread and pumps window messages until it ends. Steps report
    ''' failure only through sExceptionMessage, so each step must reset it on entry and catch
    ''' everything. An exception left unhandled on the worker thread would end the whole process.
    ''' </summary>
    Private Sub DeclencherEtape_MultiThread( _
        ByVal sNomEtapeDansLog As String, _
        ByVal fctEtape As ThreadStart, _
        ByVal sErreurEtape As String)

        EcritLog(sNomEtapeDansLog)

        Dim myThread As New Thread(fctEtape)
        myThread.Start()

        ' Attente de la fin du traitement
        While myThread.IsAlive
            Application.DoEvents()
        End While

        ' S'il y a eu erreur
        If sExceptionMessage.Length > 0 Then
            Throw New Exception(sErreurEtape & vbNewLine & sExceptionMessage)
        End If

        EcritLog("OK", False)

    End Sub

    Private Sub MT1_ChargerXmlCharlemagne()

        sExceptionMessage = ""
        Try

            ' Si la liaison se fait à partir de la base Pronote : Le fichier source de Charlemagne est un fichier XML transformé (Styple XSL) puis chargé à la fin
            If Path.GetFileNameWithoutExtension(configCharlemagne.ConfigCharlemagne_ImportFichierXml) = "Pronote" Then

                Dim sXmlCharlemagneResultat As String = Variables.AppDir & "\Temp\PronoteEnCharlemagne.xml"
                Pronote.TransformerXmlPronoteEnXmlCharlemagne(configCharlemagne.ConfigCharlemagne_ImportFichierXml, sXmlCharlemagneResultat)
                dsCharlemagneImport = VELRELIA.IO.XML.ChargerFichierXmlDansDataSet(sXmlCharlemagneResultat)

            Else
                ' Si la liaison se fait directement à partir de Charlemagne : Chargement direct du fichier issu de Charlemagne 
                dsCharlemagneImport = VELRELIA.IO.XML.ChargerFichierXmlDansDataSet(configCharlemagne.ConfigCharlemagne_ImportFichierXml)

            End If

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    Private Sub MT2_IdentifierEtablissements()

        sExceptionMessage = ""

        Dim sEtablissement As String

        Try

            ' Throws if the ETABLISSEMENT table is missing, which surfaces as this step's error.
            dsCharlemagneImport.Tables("ETABLISSEMENT").Columns.Add("etab_id", GetType(Integer))

            Dim bIsImportEtablissementPossible As Boolean = False

            ' Rapprochement du libellé de l'établissement fourni par Charlemagne avec l'établissement de Lorbevo
            For Each rowEtab As DataRow In dsCharlemagneImport.Tables("ETABLISSEMENT").Rows

                ' Schools with no pupil rows are skipped and keep a null etab_id, so the later
                ' steps skip them too.
                If Utils.SelectRowsFromDatatable(dsCharlemagneImport.Tables("ELEVE"), _
                                                 "Etablissement", _
                                                 rowEtab("Identifiant")).Length = 0 Then
                    Continue For
                End If

                sEtablissement = Convert.NoSpecialChar(rowEtab("Libelle"), True)

                For Each etabTS As TSF_EtabConfig In Variables.ListEtabConfig.Values
                    If sEtablissement.Equals(Convert.NoSpecialChar(etabTS.Etab_Nom, True)) Then
                        rowEtab("etab_id") = etabTS.Etab_Id
                        Exit For
                    End If
                Next

                ' In this mode an unmatched school falls back to school id 1.
                If (Charlemagne.IsClientUtilisantLiaisonBasePronoteEtNonPasLiaisonCharlemagne AndAlso IsDBNull(rowEtab("etab_id"))) Then
                    ' En liaison via la base Pronote : L'établissement principal est "la source" des données élèves
                    rowEtab("etab_id") = 1 ' Par défaut
                End If

                If IsDBNull(rowEtab("etab_id")) Then
                    EcritLog("    ATTENTION : L'établissement '" & rowEtab("Libelle") & "' de Charlemagne n'existe pas dans Lorbevo et ne sera donc pas importé. Vérifiez l'orthographe de part et d'autre.")
                    Continue For
                End If

                ' One importable school is enough. The loop still continues so that every school
                ' gets its etab_id.
                If bIsImportEtablissementPossible = False Then

                    bIsImportEtablissementPossible = configCharlemagne.IsEtablissementAImporter(rowEtab("etab_id"))

                End If

            Next rowEtab

            ' Also raised when no school in the file has any pupils.
            If bIsImportEtablissementPossible = False Then
                Throw New Exception("Aucun des établissements présents dans le fichier de Charlemagne n'est à importer dans Lorbevo." & vbNewLine & _
                                    "Cela est certainement dû à une différence d'orthographe entre les noms des établissements dans Charlemagne et dans Lorbevo.")
            End If

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    ' Rapprochement du divcod des classes : Doit être fait après l'identification des établissements
    Private Sub MT3_PreparerDivisions()

        sExceptionMessage = ""

        Dim iIdEtabCourant As Integer
        Dim sDivcod As String
        Dim dsDivision As DataSet

        Try

            ' Insertion d'une colonne à la table des divisions
            dsCharlemagneImport.Tables("CLASSE").Columns.Add("division_id", GetType(Integer))

            ' Chargement des divisions de Lorbevo
            dsDivision = New DataSet
            Dim sSQL As String

            sSQL = "  SELECT Division_Id, Etab_Id, Division_Divcod, Division_Lib "
            sSQL &= " FROM TSF_Division "
            If Not Variables.BDD.ExecuteSelect(sSQL, "DivisionTS", dsDivision) Then
                Throw New Exception(Variables.BDD.ErrorMessage)
            End If

            iIdEtabCourant = 0

            ' Parcours des divisions de Charlemagne
            For Each drCharlemagne As DataRow In dsCharlemagneImport.Tables("CLASSE").Rows
                Dim drsEtablissement As DataRow() = Utils.SelectRowsFromDatatable(dsCharlemagneImport.Tables("ETABLISSEMENT"), _
                                                                                  "Identifiant", _
                                                                                  drCharlemagne("ETABLISSEMENT"))
                ' Skips classes whose school id is absent or duplicated in ETABLISSEMENT.
                If drsEtablissement.Length <> 1 Then
                    Continue For
                End If

                If IsDBNull(drsEtablissement(0)("etab_id")) Then
                    Continue For
                End If

                Dim sEtabId As String = drsEtablissement(0)("etab_id")
                Dim iEtabId As Integer = 0

                If Integer.TryParse(sEtabId, iEtabId) = False Then
                    Continue For
                End If

                iIdEtabCourant = drsEtablissement(0)("etab_id")

                If configCharlemagne.IsEtablissementAImporter(iIdEtabCourant) = False Then
                    ' On ne traite pas de classe non présente dans un établissement importable
                    Continue For
                End If

                sDivcod = drCharlemagne("Code").ToString.Trim

                ' Rapprochement de la division à partir du divcod
                For Each drLorbevo As DataRow In dsDivision.Tables("DivisionTS").Rows
                    ' Matches only within the current school, since the same code may exist in
                    ' several schools.
                    If (drLorbevo("Etab_Id") = iIdEtabCourant) AndAlso _
                       (sDivcod.Equals(drLorbevo("Division_Divcod").ToString.Trim)) Then
                        ' Copies the local spelling back into Code, so later steps use the local
                        ' class code.
                        drCharlemagne("Code") = drLorbevo("Division_Divcod")
                        drCharlemagne("division_id") = drLorbevo("division_id")
                        Exit For
                    End If
                Next drLorbevo

                ' A class still unmatched after both passes keeps a null division_id. That is not
                ' an error here.
                If IsDBNull(drCharlemagne("division_id")) Then
                    ' S'il n'a pas été trouvé par le critère divcod : On tente donc un rapprochement par le divcod sans caractères spéciaux
                    ' C'est un cas fréquent avec des établissements privés qui mettent volontairement des codes incohérents
                    ' pour englober plusieurs projets
                    sDivcod = Convert.NoSpecialChar(drCharlemagne("Code"), True)

                    For Each drLorbevo As DataRow In dsDivision.Tables("DivisionTS").Rows

                        If (drLorbevo("Etab_Id") = iIdEtabCourant) AndAlso _
                           (sDivcod.Equals(Convert.NoSpecialChar(drLorbevo("Division_Divcod"), False))) Then
                            drCharlemagne("Code") = drLorbevo("Division_Divcod")
                            drCharlemagne("division_id") = drLorbevo("division_id")
                            Exit For
                        End If

                    Next drLorbevo

                End If


            Next drCharlemagne

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub


    Private Sub MT4_PreparerRegimes()

        sExceptionMessage = ""

        Try

            ' Insertion d'une colonne à la table des qualités (qui seront prises en compte comme des régimes dans Lorbevo)
            dsCharlemagneImport.Tables("REGIME").Columns.Add("regime_id", GetType(Integer))

            ' Chargement des régimes de Lorbevo
            Dim dsRegime As New DataSet
            Dim sSql As String

            sSql = "  SELECT Regime_Id, Regime_Lib, Regime_Num "
            sSql &= " FROM TSF_Regime "
            If Not Variables.BDD.ExecuteSelect(sSql, "RegimeTS", dsRegime) Then
                Throw New Exception(Variables.BDD.ErrorMessage)
            End If

            ' The first of four passes that finds a match wins: label exact, label normalised,
            ' code against the local label exact, then code normalised. An unmatched regime keeps
            ' a null regime_id without error.
            Dim sRegime As String

            ' Parcours des régimes de Charlemagne
            For Each drCharlemagne As DataRow In dsCharlemagneImport.Tables("REGIME").Rows

                ' Rapprochement du régime à partir de son libellé
                sRegime = drCharlemagne("Libelle").ToString.Trim
                For Each drLorbevo As DataRow In dsRegime.Tables("RegimeTS").Rows
                    If sRegime.Equals(drLorbevo("Regime_Lib").ToString.Trim) Then
                        ' Overwritten only on a match, so the second pass still normalises the
                        ' file's own label.
                        drCharlemagne("Libelle") = drLorbevo("Regime_Lib")
                        drCharlemagne("regime_id") = drLorbevo("Regime_Id")
                        Exit For
                    End If
                Next

                If IsDBNull(drCharlemagne("regime_id")) Then
                    sRegime = Convert.NoSpecialChar(drCharlemagne("Libelle"), True)
                    For Each drLorbevo As DataRow In dsRegime.Tables("RegimeTS").Rows
                        If sRegime.Equals(Convert.NoSpecialChar(drLorbevo("Regime_Lib"), False)) Then
                            drCharlemagne("Libelle") = drLorbevo("Regime_Lib")
                            drCharlemagne("regime_id") = drLorbevo("Regime_Id")
                            Exit For
                        End If
                    Next
                End If

                If IsDBNull(drCharlemagne("regime_id")) Then
                    sRegime = drCharlemagne("Code").ToString.Trim
                    For Each drLorbevo As DataRow In dsRegime.Tables("RegimeTS").Rows
                        If sRegime.Equals(drLorbevo("Regime_Lib").ToString.Trim) Then
                            drCharlemagne("Libelle") = drLorbevo("Regime_Lib")
                            drCharlemagne("regime_id") = drLorbevo("Regime_Id")
                            Exit For
                        End If
                    Next
                End If

                If IsDBNull(drCharlemagne("regime_id")) Then
                    sRegime = Convert.NoSpecialChar(drCharlemagne("Code"), True)
                    For Each drLorbevo As DataRow In dsRegime.Tables("RegimeTS").Rows
                        If sRegime.Equals(Convert.NoSpecialChar(drLorbevo("Regime_Lib"), False)) Then
                            drCharlemagne("Libelle") = drLorbevo("Regime_Lib")
                            drCharlemagne("regime_id") = drLorbevo("Regime_Id")
                            Exit For
                        End If
                    Next
                End If

            Next drCharlemagne

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    Private Sub MT5_ImportEleves()

        sExceptionMessage = ""
        Try

            ' The backup comes before any pupil import. If it fails, the step stops before
            ' anything is changed.
            Try
                ' Sauvegarde de la base de données avant import des élèves
                [Global].DataBase.SaveBDDDansTemp(Nothing)
            Catch ex As Exception
                Throw New Exception("Erreur lors de la sauvegarde avant import du fichier des élèves (" & ex.Message & ")")
            End Try

            Dim sFichierElevesChar As String = Variables.AppDir & "\Temp\ElevesCharlemagne.txt"
            Dim sMappageElevesXML As String = Variables.AppDir & "\Temp\ImportMappageCharlemagneEleves.xml"

            ' Import des élèves de Charlemagne en parcourant isolément les établissements
            For Each drEtab As DataRow In dsCharlemagneImport.Tables("ETABLISSEMENT").Rows

                ' Schools left unmatched by the earlier steps are skipped here.
                If Not IsDBNull(drEtab("Etab_Id")) Then

                    Dim sEtabId As String = drEtab("Etab_Id")
                    Dim iEtabId As Integer = 0

                    If Integer.TryParse(sEtabId, iEtabId) = False Then
                        Continue For
                    End If

                    If configCharlemagne.IsEtablissementAImporter(drEtab("Etab_Id")) = False Then
                        ' On ne traite que les établissements actifs
                        Continue For
                    End If

                    ' Création du fichier des élèves de Charlemagne à importer dans Lorbevo
                    configCharlemagne.CreerFichierEleves(dsCharlemagneImport, _
                                                         sFichierElevesChar, _
                                                         sMappageElevesXML, _
                                                         drEtab("Identifiant"))

                    ' If no files were produced for a school, that school is skipped without
                    ' error.
                    If System.IO.File.Exists(sFichierElevesChar) AndAlso _
                       System.IO.File.Exists(sMappageElevesXML) Then

                        Dim sNomChampIdentifiantEleve As String = "IDENTIFIANT"

                        If Charlemagne.IsClientUtilisantLiaisonBasePronoteEtNonPasLiaisonCharlemagne Then
                            ' Pour la base Pronote : Les Elèves sont identifiés par leurs INE et non par leur Identifiant
                            sNomChampIdentifiantEleve = "INE"
                        End If

                        ' Lancement du  traitement 
                        Dim myProc As New Process
                        ' Paramétrage du processus
                        myProc.StartInfo.FileName = Variables.AppDir & "\BIN\Import.exe"
                        ' Each school is imported separately under its own local id, passed with
                        ' -e.
                        myProc.StartInfo.Arguments = "-i Fiche -svg 0 -f AUTRE -fic """ & sFichierElevesChar & """ -s tab -d """""" -e " & drEtab("Etab_Id") & " -h Eleve -rc False -id " & sNomChampIdentifiantEleve & " -c """ & sMappageElevesXML & """"
                        ' Démarrer le processus
                        myProc.Start()
                        ' Attendre la fin du processus
                        myProc.WaitForExit()
                        ' Tester la valeur de retour
                        If myProc.ExitCode <> 0 Then
                            ' Stops at the first failing school. Schools imported before it stay
                            ' imported.
                            Throw New Exception("Erreur lors de l'import du fichier des élèves")
                        End If

                    End If

                End If

            Next drEtab

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub

    Private Sub MT6_ImportCommensaux()

        sExceptionMessage = ""
        Try

            Dim sFichierCommensaux As String = Variables.AppDir & "\Temp\CommensauxCharlemagne.txt"
            Dim sMappageCommensaux As String = Variables.AppDir & "\Temp\ImportMappageCharlemagneCommensaux.xml"

            ' Identification des identifiants de l'établissement principal
            Dim iEtabId As Integer = -1
            Dim sEtabNom As String = ""
            Dim iEtabType As Integer = -1
            Dim sEtabAlias As String = ""
            Dim sMessageErreur As String = ""

            ' Staff are always imported under the main school's id, whatever school they come from
            ' in the file.
            If Not Data.GetEtabPrincipalInfos(iEtabId, sEtabNom, iEtabType, sEtabAlias, sMessageErreur) Then
                Throw New Exception("Erreur lors de l'import du fichier des commensaux." & sMessageErreur)
            End If

            ' The step is skipped only when both ENSEIGNANT and PERSONNEL are missing or empty.
            If dsCharlemagneImport.Tables.Contains("ENSEIGNANT") = False OrElse _
               dsCharlemagneImport.Tables("ENSEIGNANT").Rows.Count = 0 Then

                If dsCharlemagneImport.Tables.Contains("PERSONNEL") = False OrElse _
                    dsCharlemagneImport.Tables("PERSONNEL").Rows.Count = 0 Then

                    ' Appended to the step's log line without a timestamp. The caller then appends
                    ' "OK" after it.
                    EcritLog("(Pas de commensaux à importer) dans " & sEtabNom & " ", False)
                    Exit Sub

                End If
            End If

            ' Création du fichier des commensaux de Charlemagne à importer dans Lorbevo
            configCharlemagne.CreerFichierCommensaux(dsCharlemagneImport, _
                                                      sFichierCommensaux, _
                                                      sMappageCommensaux)

            ' Lancement du  traitement 
            Dim myProc As New Process
            ' Paramétrage du processus
            myProc.StartInfo.FileName = Variables.AppDir & "\BIN\Import.exe"
            myProc.StartInfo.Arguments = _
                "-i Fiche -svg 0 -f AUTRE -fic """ & sFichierCommensaux & _
                """ -s tab -d """""" -e " & iEtabId & " -h Commensal -rc False -c """ & sMappageCommensaux & """"
            ' Démarrer le processus
            myProc.Start()
            ' Attendre la fin du processus
            myProc.WaitForExit()
            ' Tester la valeur de retour
            If myProc.ExitCode <> 0 Then
                Throw New Exception("Erreur lors de l'import du fichier des commensaux")
            End If

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub


    Private Sub EcritLog(ByVal message As String, _
                         Optional ByVal bSautLigneAvant As Boolean = True, _
                         Optional ByVal append As Boolean = True)


        ' Nothing is written until the log path is set, so failures before that point leave no
        ' trace in the file.
        If sLogFile <> "" Then

            Dim time As DateTime
            time = New DateTime
            time = Now

            ' The file is opened and closed on every call, so each entry reaches disk even if the
            ' process ends abruptly.
            Dim debugStreamWriter As New StreamWriter(sLogFile, append)
            ' Without the leading newline, the text continues the previous line, as the "OK" after
            ' each step name does.
            If bSautLigneAvant Then
                debugStreamWriter.Write(ControlChars.NewLine & time.ToString & " - ")
            End If
            debugStreamWriter.Write(message)
            debugStreamWriter.Close()
        End If

    End Sub

    Private Sub DeplacerFichierDansArchives(ByVal sFichierSource As String)

        ' Déplacement du fichier de sauvegarde dans le répertoire Archives
        Try

            ' The folder name is "Import du " plus the run time as yyyy-MM-dd HHhmm. The colon is
            ' replaced because it is not allowed in folder names. Runs started in the same minute
            ' share one folder.
            Dim sRepArchives As String = Path.Combine(Path.Combine(Path.GetDirectoryName(sFichierSource), REP_ARCHIVES), REP_IMPORT_DU & dateSynchro.ToString("yyyy-MM-dd HH:mm").Replace(":", "h"))
            Dim sNomFichier As String = Path.GetFileName(sFichierSource)

            ' Création du répertoire Archives s'il n'existe pas encore
            If Not Directory.Exists(sRepArchives) Then
                Directory.CreateDirectory(sRepArchives)
            End If

            ' Déplacement du fichier saure dans le répertoire Archives
            If sFichierSource.CompareTo(sRepArchives & "\" & sNomFichier) <> 0 Then
                ' If a file of that name is already there, the move throws. The outer Catch
                ' swallows it, and the purge below is skipped for that run.
                System.IO.File.Move(sFichierSource, sRepArchives & "\" & sNomFichier)
            End If

            ' Suppression des imports trop vieux
            ' Suppression des fichiers de sauvegarde trop vieux
            For Each sDossierVieux As String In Directory.GetDirectories(Path.Combine(Path.GetDirectoryName(sFichierSource), REP_ARCHIVES), REP_IMPORT_DU & "*")

                Try
                    ' Reads the time back from the folder name by undoing the colon replacement.
                    ' Names that do not parse are left alone.
                    Dim dDateDossier As DateTime = DateTime.Parse(sDossierVieux.Substring(Path.Combine(Path.Combine(Path.GetDirectoryName(sFichierSource), REP_ARCHIVES), REP_IMPORT_DU).Length).Replace("h", ":"))
                    ' Folders older than one month are deleted along with their contents.
                    If dDateDossier < Now.AddMonths(-1) Then
                        Directory.Delete(sDossierVieux, True) ' True signifie avec tous les sous répertoires
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception

        End Try

    End Sub

End Module
