' Startup and runtime control for the central process that drives the PIC cards. Demarrage loads
' the resources, the command line and the EVROTEC configuration, opens the database connections,
' and may synchronise data if the last refresh is old enough. It then validates the configuration,
' builds the card maps, starts the serial driver and the timers, and runs the main form. The order
' matters: ChargeEVROTEC sets FICHIER_LOG and the configuration that ConfigBDD reads, and
' AnalyseConfigEVROTEC creates Trans before anything touches Trans.CartesPIC. fMain must exist
' before InitTrans starts its timers. Later, MessageArrive turns listener messages into door and
' ticket orders through the shared Trans, AppliUsed and Synchroniser.
Imports System.Data
Imports System.Threading

Imports VELRELIA.Global
Imports VELRELIA.ListenerWinSock
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports VELRELIA.IO
Imports VELRELIA.DriverPIC
Imports VELRELIA.Passe
Imports VELRELIA.Database
Imports VELRELIA.Validation

Imports VELRELIA.Forms

Module modMain

    ''' <summary>
    ''' Created when the module initialises, so Demarrage can post progress messages before fMain
    ''' exists; it is closed with Ferme just before Application.Run.
    ''' </summary>
    Public fSplash As New frmSplash
    Public fMain As frmMain
    Public fMaintenance As frmMaintenance
    Public UsageReserv As Usage
    ''' <summary>
    ''' Empty until ChargeEVROTEC sets it to LogCentrale.txt in Variables.AppDir, so every
    ''' AddToLogFile call in this module relies on that call having run first.
    ''' </summary>
    Public FICHIER_LOG As String = ""

    ''' <summary>
    ''' Keys are the Appli values found on the PIC cards. AnalyseConfigEVROTEC first adds each key
    ''' with Nothing, then replaces each value with an ArrayList of the positive Borne numbers of
    ''' that application's cards.
    ''' </summary>
    Public AppliUsed As New Hashtable

    ''' <summary>
    ''' True only when the network path is enabled and iModeSynchro is 1; MessageArrive drops
    ''' RefreshData orders while it is False.
    ''' </summary>
    Public Synchroniser As Boolean
    ''' <summary>
    ''' Driver form whose CartesPIC is indexed by PIC address; AnalyseConfigEVROTEC replaces it, and
    ''' RechargerEVROTEC closes the old one first.
    ''' </summary>
    Public Trans As frmTransPIC

    Public ComptRefreshData As Integer = 0
    Public ComptRefreshDataBis As Integer = 0
    Public ComptExtinctionLecteurs As Integer = 0

    Public BornePic As New Hashtable
    ''' <summary>
    ''' Its MessageArrive event is wired in Demarrage, but listening only starts in InitTrans, and
    ''' only for the first running process.
    ''' </summary>
    Public Listener As New Listener(12001)
    Public LigneDeCmd As CommandLine
    ''' <summary>
    ''' Custom message box used by ErreurInconnue, because it carries detail text, establishment
    ''' name and version; elsewhere the standard MessageBox is used.
    ''' </summary>
    Public msgBox As New VELRELIA.Message.MessageBox
    ''' <summary>
    ''' Key is "address_application", e.g. the card at address 5 of application 3 gives "5_3"; the
    ''' value lists the distinct Afficheur numbers of the readers linked to that card.
    ''' </summary>
    Public AfficheursParPIC As New Dictionary(Of String, ArrayList)

    ''' <summary>
    ''' Filled by GetTagRefresh; Demarrage builds the last-sync moment from its Date (day part) and
    ''' Heure (time part).
    ''' </summary>
    Public TagRefresh As sTagRefresh


    ''' <summary>
    ''' Each fatal check shows a message and calls Application.Exit; most then use End so the
    ''' process stops at once instead of carrying on with the next step.
    ''' </summary>
    Public Sub Demarrage()

        ' Ressources
        rmMsg = New Resources.ResourceManager("VELRELIA.Ressources.Message_Centrale", GetType(VELRELIA.Ressources.Ressources).Assembly)
        ' These resource managers, with rmMsg, must exist before any GetString call below, since
        ' every splash text and error text comes from them.
        rmUsage = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
        rmUsageAbrev = New Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(VELRELIA.Ressources.Ressources).Assembly)
        rmAppli = New Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' Analyse ligne de commande
        LigneDeCmd = New CommandLine

        ' Analyse Evrotec ------------------------------------------------
        If Not ChargeEVROTEC() Then
            ' ChargeEVROTEC has already shown its error; Exit Sub keeps the startup from going on.
            Application.Exit()
            Exit Sub
        End If

        ' Vérif si un update est disponible
        GlobalInit.CheckUpdateDispo("-s")

        ' Config Connexion ------------------------------------------------
        ConfigBDD()


        ' Moyen logiciel d'ignorer la synchro de données 
        If GlobalInit.InitGlobalConfigTS() Then
            If Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1") = "127.0.0.1" OrElse Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1") = GetIpAdresse AndAlso Not Variables.ConfigEVROTEC.Value("bCheminLocal", False) AndAlso Not Variables.ConfigEVROTEC.Value("bCheminLocalement", False) Then
                MessageBox.Show("Lancement de la centrale impossible", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Exit Sub
            End If
        End If
        ' The central process always runs under this fixed user identity.
        Variables.User_Id = -99
        Variables.User_Nom = "HYPER"

        ' Analyse configuration EVROTEC
        fSplash.Message = rmMsg.GetString("splash_analyse_config")
        ' Builds Trans, AppliUsed and AfficheursParPIC; a False result ends the process here.
        If Not AnalyseConfigEVROTEC() Then
            MessageBox.Show(rmMsg.GetString("erreur_evrotec") & ControlChars.NewLine & ControlChars.NewLine & rmMsg.GetString("impossible_continuer"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Application.Exit()
            End
        End If

        '-- Vérif synchro ----------------------------------------------
        fSplash.Message = rmMsg.GetString("splash_synchro_data")
        If Variables.ConfigEVROTEC.Value("bCheminReseau", False) Then
            If Variables.ConfigEVROTEC.Value("iModeSynchro", 1) = 1 Then
                ' Multi-instance mode combined with synchronisation mode 1 is refused.
                If LigneDeCmd.MultiInstance Then
                    MessageBox.Show(rmMsg.GetString("erreur_evrotec") & ControlChars.NewLine & ControlChars.NewLine & "Vous ne pouvez pas synchroniser les données avec plusieurs configuration EVROTEC.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Application.Exit()
                    End
                End If

                Synchroniser = True
                ' Export puis import des Data
                If Variables.BDDServeur.IsConnectable Then

                    ' Dernière synchro + de 2/3 minutes
                    GetTagRefresh()
                    ' Example: last refresh at 10:00:00. At 10:01:30, now minus two minutes is
                    ' 09:59:30, which is not later, so no sync runs. At 10:02:01 the sync runs.
                    ' Holding Ctrl at startup always skips it.
                    If Now.AddMinutes(-2) > New Date(TagRefresh.Date.Year, TagRefresh.Date.Month, TagRefresh.Date.Day, TagRefresh.Heure.Hour, TagRefresh.Heure.Minute, TagRefresh.Heure.Second) AndAlso _
                       Not GetKeyState(Keys.ControlKey) Then

                        ' Purge table de synchro
                        ImportExportData.SetSynchroEnCours(False)

                        ' Import only runs when the export succeeded, and only an import failure
                        ' is logged. The import is limited to the application ids from
                        ' GetListAppliPicUsed.
                        If ImportExportData.ExportData() AndAlso Not ImportExportData.ImportData(GetListAppliPicUsed) Then
                            FileRW.AddToLogFile(FICHIER_LOG, "Erreur lors de l'importation des données : " & Variables.BDD.ErrorMessage)
                        End If

                        ' The tag is stamped after any attempt, even a failed import, so a restart
                        ' within two minutes skips the sync.
                        SetTagRefresh()
                    End If
                End If
            Else
                Synchroniser = False
            End If
        Else
            Synchroniser = False
        End If


        '-- Vérif exercice changé
        If VerifConfig.VerifCodeEtab = VerifConfig.Result.Erreur Then
            MessageBox.Show(rmMsg.GetString("erreur_param4"))
            Application.Exit()
            End
        End If


        ' Analyse configuration LorbeVo ----------------------------
        If Variables.ListAppli(Appli.Reservation).IsActivate AndAlso VerifConfig.VerifPlageHoraire() = VerifConfig.Result.Erreur Then
            ' The time-range check is enforced only when the reservation application is active.
            MessageBox.Show(rmMsg.GetString("erreur_param2"))
            Application.Exit()
            End
        End If


        ' Test si Horodateur déclaré ds EVROTEC et ACC_Reglage si Accès
        If Variables.ListAppli(Appli.Acces).IsActivate Then
            ' Every active display-type card of the access application must have a matching
            ' Lecteur_Adr_Pic row in ACC_Lecteur; its Lecteur_Type is copied onto the card.
            Dim tmpDS As New DataSet
            Dim tmpSQL As String = "SELECT Lecteur_Adr_Pic, Lecteur_Type"
            tmpSQL &= " FROM ACC_Lecteur"
            If Not Variables.BDD.ExecuteSelect(tmpSQL, "Liste", tmpDS) Then
                MessageBox.Show(Variables.BDD.ErrorMessage)
                ' Returning here skips InitTrans and Application.Run, so the main form is never
                ' shown.
                Exit Sub
            End If

            Dim Pic As CartePIC
            Dim Rows() As DataRow
            For Each Pic In Trans.CartesPIC.Values
                If Pic.Application = CInt(Appli.Acces) AndAlso _
                   Pic.Type = CartePIC.TypePIC.Afficheur AndAlso _
                   Pic.Etat = CartePIC.EtatPIC.Actif Then
                    'rechercher si adresse de l'horodateur existe
                    Rows = tmpDS.Tables(0).Select("Lecteur_Adr_Pic = " & Pic.Adresse)
                    If Rows.Length = 0 Then
                        MessageBox.Show("Impossible de continuer ! " & Chr(13) & Chr(13) & "Des lecteurs d'accès configurés dans EVROTEC, ne sont pas déclarés dans LorbeVo.", "Centrale", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                        End
                    Else : Pic.TypeLecteurAcces = Rows(0).Item("Lecteur_Type")
                    End If

                End If
            Next

        End If

        ' Init Listener ----------------------------------------------
        fSplash.Message = rmMsg.GetString("splash_init_com")
        ' Attached before the listener starts, so no early message is lost to a missing handler.
        AddHandler Listener.MessageArrive, AddressOf MessageArrive

        ' Démarrage -------------------------------------------------------
        fMain = New frmMain

        ' Init TRANS driver pic
        InitTrans()

        ' Bye bye splash
        fSplash.Message = rmMsg.GetString("splash_chargement_param")
        fSplash.Ferme()

        ' Blocks on the message loop until fMain closes.
        Application.Run(fMain)

    End Sub

    ' Touche Ctrl enfoncée (au démarrage : pas de synchro)
    Private Function GetKeyState(ByVal Touche As Keys) As Boolean
        ' Only ControlKey is handled; any other key returns False. The test reads the modifier
        ' state at the moment of the call.
        Return Touche = Keys.ControlKey AndAlso (Control.ModifierKeys And Keys.Control) = Keys.Control
    End Function

    ''' <summary>
    ''' Handler with the ThreadException signature. The report gathers the first establishment by
    ''' Etab_Id (name, postal code, city, code), up to eleven caller frames and the exception text.
    ''' The Finally block calls Application.Exit whenever bQuitter is False, which includes the
    ''' normal path after the dialog.
    ''' </summary>
    Public Sub ErreurInconnue(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        Dim ds As New DataSet
        Dim bQuitter As Boolean = False

        Try
            Dim tmpMsg, tmpNomEtab, tmpCP, tmpRNE As String
            Dim tmpPile As StackTrace
            Dim tmpFrames As StackFrame()
            Dim tmpSQL As String = "  SELECT TSF_Etab.Etab_Nom, TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, TSF_EtabInfos.EtabInfos_Code_2p5 "
            tmpSQL &= " FROM TSF_Etab "
            tmpSQL &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
            tmpSQL &= " ORDER BY TSF_Etab.Etab_Id"
            If Not Variables.BDD.ExecuteSelect(tmpSQL, "Liste", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Exit Try skips the report and goes straight to Finally, which exits the
                ' application.
                Exit Try
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                tmpNomEtab = CType(Convert.SiDbNull(ds.Tables(0).Rows(0).Item("Etab_Nom"), Convert.RetourDbNull.String), String) & " "
                tmpNomEtab &= CType(Convert.SiDbNull(ds.Tables(0).Rows(0).Item("EtabInfos_Cp"), Convert.RetourDbNull.String), String) & " "
                tmpNomEtab &= CType(Convert.SiDbNull(ds.Tables(0).Rows(0).Item("EtabInfos_Ville"), Convert.RetourDbNull.String), String) & " "

                ' A null code is converted with the DoubleZero option before being cast to String.
                tmpRNE = CType(Convert.SiDbNull(ds.Tables(0).Rows(0).Item("EtabInfos_Code_2p5"), Convert.RetourDbNull.DoubleZero), String)
            Else
                tmpNomEtab = "Base sans établissement"
                tmpRNE = "0000"
            End If

            tmpCP = ""
            ' Skipping one frame leaves out this handler itself; these are the frames that called
            ' the handler, while the exception's own stack is already in e.Exception.ToString.
            tmpPile = New StackTrace(1, True)
            tmpFrames = tmpPile.GetFrames()
            For iIndex As Integer = 0 To tmpFrames.Length - 1
                ' Indexes 0 to 10 are kept, so at most eleven frames are listed.
                If iIndex > 10 Then Exit For
                With tmpFrames(iIndex)
                    tmpCP &= ControlChars.NewLine & "[" & .GetMethod.DeclaringType.FullName & "." & .GetMethod.Name & "] Line " & .GetFileLineNumber()
                End With
            Next

            msgBox.TextDetail = e.Exception.ToString & ControlChars.NewLine + "Pile:" + tmpCP
            ' Detail text is cut to at most 999 characters; shorter text is kept whole.
            msgBox.TextDetail = msgBox.TextDetail.Substring(0, Math.Min(msgBox.TextDetail.Length, 999))
            msgBox.NomEtablissement = tmpNomEtab
            msgBox.Code2p5 = tmpRNE
            msgBox.VersionTS = My.Application.Info.Version.ToString()

            tmpMsg = "Une erreur inconnue est survenue." & vbCrLf
            tmpMsg &= "Nous vous prions de bien vouloir nous excuser pour ce désagrément." & vbCrLf
            tmpMsg &= vbCrLf & "Cliquez sur OK pour Terminer le programme ou Annuler pour ignorer l'erreur." & vbCrLf
            tmpMsg &= "Cependant une erreur critique peut engendrer d'autres erreurs en chaine." & vbCrLf
            tmpMsg &= "Il est recommandé de quitter le programme puis de le relancer." & vbCrLf
            tmpMsg &= vbCrLf & "Merci de votre compréhension."
            msgBox.Show(tmpMsg, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            ' Reached if building the report throws. A minimal report is shown, then this Finally
            ' exits and sets bQuitter so the outer Finally does not exit a second time.
            Try
                Dim tmpMsg As String = "Une erreur irrécupérable est survenue." & vbCrLf
                tmpMsg &= "Nous vous prions de bien vouloir nous excuser pour ce désagrément." & vbCrLf
                tmpMsg &= "L'application va se terminer."
                msgBox.TextDetail = e.Exception.ToString
                msgBox.NomEtablissement = ""
                msgBox.VersionTS = ""
                msgBox.Show(tmpMsg, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Application.Exit()
                bQuitter = True
            End Try
        Finally
            If bQuitter = False Then
                Application.Exit()
            End If
        End Try

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Reuses the form when Affichage.IsInstance accepts it; otherwise it builds one through
    ''' Activator, which needs a parameterless constructor. frm is passed ByVal, so callers must
    ''' keep the returned form.
    ''' </summary>
    Public Function AfficherForm(ByVal frm As Form, ByVal typeFrm As Type) As Form

        If Affichage.IsInstance(frm) Then
            frm.Visible = True
            frm.Focus()
        Else
            frm = CType(Activator.CreateInstance(typeFrm), Form)
            frm.Show()
            frm.Focus()
        End If
        AfficherForm = frm

    End Function

#Region " EVROTEC, Data, Init Scrut-PIC "

    ''' <summary>
    ''' Loads the configuration file named on the command line, then sets FICHIER_LOG.
    ''' Multi-instance runs log which .cfg file was loaded.
    ''' </summary>
    Private Function ChargeEVROTEC() As Boolean
        If Not GlobalInit.InitGlobalConfigEVROTEC(LigneDeCmd.FileEVROTEC) Then
            MessageBox.Show(rmMsg.GetString("erreur_evrotec") & ControlChars.NewLine & ControlChars.NewLine & rmMsg.GetString("impossible_continuer"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Return False
        End If

        FICHIER_LOG = Variables.AppDir & "\LogCentrale.txt"

        If LigneDeCmd.MultiInstance Then
            FileRW.AddToLogFile(FICHIER_LOG, "Chargement " & LigneDeCmd.FileEVROTEC & ".cfg")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Stops the scan timer and the listener, closes the serial port and the driver form, then
    ''' repeats the startup sequence without synchronisation or checks. AnalyseConfigEVROTEC creates
    ''' a new Trans that InitTrans then opens.
    ''' </summary>
    Public Sub RechargerEVROTEC()
        AfficherMessage("Rechargement de la configuration en cours", Color.Green)

        ' Arret de tout
        fMain.tmrScrut.Stop()

        Listener.StopListen()

        Trans.FermerPort()
        ' The port is released before the form closes, so the new driver can open it again in
        ' InitTrans.
        CType(Trans, Form).Close()

        ' Analyse Evrotec ------------------------------------------------
        If Not ChargeEVROTEC() Then
            Application.Exit()
            Exit Sub
        End If

        ' Config Connexion ------------------------------------------------
        ConfigBDD()


        ' Analyse configuration EVROTEC
        AnalyseConfigEVROTEC()


        ' Init TRANS driver pic
        InitTrans()

        ' The grid reloads from the new Trans cards.
        fMain.GridPic.Charger()
        AfficherMessage("Configuration EVROTEC rechargée", Color.Green)
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of application ids. Reservation is replaced by the distinct
    ''' Appli_Id values of RSV_Reserv. Ids are wrapped in asterisks while building so Contains
    ''' matches whole ids: "*2*" is not found inside "*12*". Example: keys 4 and Reservation, with
    ''' table rows 7 and 4, give "4,7" (order follows Hashtable enumeration). A query failure
    ''' returns "-1".
    ''' </summary>
    Public Function GetListAppliPicUsed() As String
        Dim tmpListAppli As String = ""
        Dim bAppliReservPresent As Boolean = False
        ' Enumerates a clone, so the loop never runs on the live Hashtable.
        For Each iAppli As Integer In AppliUsed.Clone.Keys
            Select Case iAppli
                Case CInt(Appli.Reservation)
                    If Not bAppliReservPresent Then
                        Dim dsR As New DataSet
                        If Not Variables.BDD.ExecuteSelect("SELECT DISTINCT Appli_Id FROM RSV_Reserv", "AppliReservation", dsR) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage)
                            Return "-1"
                        End If
                        For Each drR As DataRow In dsR.Tables("AppliReservation").Rows
                            If Not tmpListAppli.Contains("*" & drR("Appli_Id") & "*") Then
                                If tmpListAppli.Length > 0 Then
                                    tmpListAppli &= ","
                                End If
                                tmpListAppli &= "*" & drR("Appli_Id") & "*"
                            End If
                        Next
                    End If
                    ' Set after the first Reservation key, so the table query runs at most once.
                    bAppliReservPresent = True
                Case Else
                    If Not tmpListAppli.Contains("*" & iAppli & "*") Then
                        If tmpListAppli.Length > 0 Then
                            tmpListAppli &= ","
                        End If
                        tmpListAppli &= "*" & iAppli & "*"
                    End If
            End Select
        Next
        ' Removes the markers once duplicates have been filtered.
        tmpListAppli = tmpListAppli.Replace("*", "")
        Return tmpListAppli
    End Function

    Private Sub ConfigBDD()
        Dim sServer As String, sPort As String, sDBName As String, sConnect As String


        ' Tenter une connexion réseau si activée
        If Variables.ConfigEVROTEC.Value("bCheminReseau") Then
            If Not Validate.IsValidIP(Variables.ConfigEVROTEC.Value("sIpReseau")) Then
                MessageBox.Show("Adresse IP du serveur de données non valide." & vbCr & "Vérifier les paramètres dans EVROTEC", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                End
            End If
            ' The port defaults to 5432 when the key is absent.
            If Not Validate.IsValidPortIP(Variables.ConfigEVROTEC.Value("iPortIpReseau", 5432)) Then
                MessageBox.Show("Port du serveur de données incorrect." & vbCr & "Vérifier les paramètres EVROTEC", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                End
            End If

            sServer = Variables.ConfigEVROTEC.Value("sIpReseau")
            sPort = Variables.ConfigEVROTEC.Value("iPortIpReseau", 5432)
            sDBName = GlobalInit.GetDBName()
            sConnect = "Server=" & sServer & _
                         ";Port=" & sPort & _
                         ";User Id=" & PG_USER & _
                         ";Password=" & PG_PWD & _
                         ";Database=" & sDBName & _
                         ";Encoding=UNICODE;CommandTimeout=1200"

            Variables.BDDServeur.ConnectionString = sConnect
            ' The version check runs only when this connection succeeded.
            If GlobalInit.InitConnexionBDD(sServer, _
                                           sPort, _
                                           False) Then
                'Différentiel de structure de la base de données par rapport à la version présente sur le disque
                If Not GlobalInit.VerifVersionBDD() Then
                    Application.Exit()
                    End
                End If
            End If

        End If


        ' Config BDD locale
        If Not Variables.ConfigEVROTEC.Value("bCheminReseau", False) OrElse _
           (Not LigneDeCmd.MultiInstance AndAlso Variables.ConfigEVROTEC.Value("iModeSynchro", 1) = 1) Then
            If Not GlobalInit.InitConnexionBDD("127.0.0.1", Variables.ConfigEVROTEC.Value("iPortIpLocal", 5432)) Then
                Application.Exit()
                End
            End If
        End If

        ' Init Data Globale
        If Not GlobalInit.InitGlobalData("Centrale") Then
            Application.Exit()
            End
        End If

        ' Sauve la connexion utilisée
        GlobalInit.SaveConnexion("Centrale")

    End Sub


    ''' <summary>
    ''' Returns False when there are no cards, when only the centre or student applications appear,
    ''' or when any exception is raised (it is logged). Stops and restarts of Trans are left to the
    ''' callers.
    ''' </summary>
    Private Function AnalyseConfigEVROTEC() As Boolean
        Dim TmpPic, TmpPic2 As CartePIC
        Dim bAppliUsed As Boolean = False

        Try
            ' Récupére les cartes PIC de l'EVROTEC 
            ' = Chargement du fichier -> PIC
            Trans = New frmTransPIC()
            Trans.AppliConteneur = Appli.Centrale

            If Trans.CartesPIC Is Nothing OrElse Trans.CartesPIC.Count = 0 Then
                Return False
            End If

            ' Récupére la liste des appli utilisée
            AppliUsed.Clear()
            For Each TmpPic In Trans.CartesPIC.Values
                ' Each application is added once, with a Nothing value that is replaced below.
                If Not AppliUsed.Contains(CType(CInt(TmpPic.Application), Appli)) Then
                    AppliUsed.Add(CType(CInt(TmpPic.Application), Appli), Nothing)
                    ' Only an application other than Centrale and the two student applications
                    ' counts as "used".
                    If TmpPic.Application <> Appli.Centrale AndAlso _
                       TmpPic.Application <> Appli.Application_Eleve AndAlso _
                       TmpPic.Application <> Appli.Appli_Eleve_FPC Then
                        bAppliUsed = True
                    End If
                End If
            Next

            ' Erreur si aucune appli utilisée dans la config EVROTEC
            If Not bAppliUsed Then
                MessageBox.Show(rmMsg.GetString("aucune_appli_centrale"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' Pour chaque Appli ...
            Dim tmpBornes As ArrayList
            ' The keys are enumerated through a clone because Item is reassigned inside the loop,
            ' which would break an enumerator over the Hashtable itself.
            For Each iAppli As Appli In AppliUsed.Clone.Keys
                tmpBornes = New ArrayList

                ' Recherche les bornes associé à l'appli
                For Each TmpPic In Trans.CartesPIC.Values
                    ' Only cards with a positive Borne take part; each Borne number is listed once
                    ' per application.
                    If TmpPic.Borne > 0 And TmpPic.Application = iAppli Then
                        If Not tmpBornes.Contains(TmpPic.Borne) Then tmpBornes.Add(TmpPic.Borne)

                        ' Analyser Afficheur associé
                        If TmpPic.LecteurAssocie2 > 0 Then
                            For Each TmpPic2 In Trans.CartesPIC.Values
                                ' Si lecteur 2 + même systeme + autre afficheur alors on l'afficheur associé
                                If TmpPic2.Adresse = TmpPic.LecteurAssocie2 AndAlso _
                                    TmpPic2.Application = TmpPic.Application AndAlso _
                                    TmpPic2.Afficheur <> TmpPic.Afficheur Then
                                    If Not AfficheursParPIC.ContainsKey(TmpPic.Adresse & "_" & TmpPic.Application) Then
                                        AfficheursParPIC.Add(TmpPic.Adresse & "_" & TmpPic.Application, New ArrayList)
                                    End If
                                    If Not AfficheursParPIC(TmpPic.Adresse & "_" & TmpPic.Application).Contains(TmpPic2.Afficheur) Then
                                        AfficheursParPIC(TmpPic.Adresse & "_" & TmpPic.Application).Add(TmpPic2.Afficheur)
                                    End If
                                End If
                            Next
                        End If

                        ' Analyser Afficheur associé
                        If TmpPic.LecteurAssocie3 > 0 Then
                            For Each TmpPic2 In Trans.CartesPIC.Values
                                ' Si lecteur 3 + même systeme + autre afficheur alors on l'afficheur associé
                                If TmpPic2.Adresse = TmpPic.LecteurAssocie3 AndAlso _
                                    TmpPic2.Application = TmpPic.Application AndAlso _
                                    TmpPic2.Afficheur <> TmpPic.Afficheur Then
                                    If Not AfficheursParPIC.ContainsKey(TmpPic.Adresse & "_" & TmpPic.Application) Then
                                        AfficheursParPIC.Add(TmpPic.Adresse & "_" & TmpPic.Application, New ArrayList)
                                    End If
                                    If Not AfficheursParPIC(TmpPic.Adresse & "_" & TmpPic.Application).Contains(TmpPic2.Afficheur) Then
                                        AfficheursParPIC(TmpPic.Adresse & "_" & TmpPic.Application).Add(TmpPic2.Afficheur)
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next

                ' Reassigning an existing key keeps the Hashtable's key set unchanged.
                AppliUsed.Item(iAppli) = tmpBornes
            Next
        Catch ex As Exception
            FileRW.AddToLogFile(FICHIER_LOG, "AnalyseConfigEVROTEC " & ex.Message)
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Timers and the listener are stopped while the port is reset, purged and the clock is set,
    ''' then restarted. A failed RazCommunication quits the main form instead.
    ''' </summary>
    Private Sub InitTrans()
        ' Start Scrutation
        fMain.tmrScrut.Stop()

        fMain.tmrReserv.Stop()
        fMain.tmrSurveil.Stop()

        Listener.StopListen()

        ' The COM port number defaults to 1.
        Trans.PortCom = CInt(Variables.ConfigEVROTEC.Value("iPortComMultiservice", 1))

        If Not Trans.RazCommunication Then
            fMain.Quitter()
            Exit Sub
        End If
        Trans.Purger()

        Trans.SynchroDateTime()

        fMain.tmrScrut.Start()

        ' Gestion reservation
        fMain.tmrReserv.Start()
        fMain.tmrSurveil.Start()
        ' With reservation in use, the tick handler also runs once right away rather than waiting
        ' for the first interval.
        If AppliUsed.Contains(Appli.Reservation) Then
            fMain.tmrReserv.Start()
            fMain.tmrReserv_Tick(Nothing, Nothing)
        End If

        ' The process count includes this one, so only an instance with no other process of the
        ' same assembly name starts listening.
        If Process.GetProcessesByName(My.Application.Info.AssemblyName).Length <= 1 Then
            FileRW.AddToLogFile(FICHIER_LOG, "Start écoute du service LorbeVo")
            Listener.Start()
        End If

        Dim tmpText As String = ""
        If LigneDeCmd.MultiInstance Then
            tmpText &= LigneDeCmd.FileEVROTEC & ".cfg"
        End If
        ' Example: multi-instance with file "site2" on port 3 shows "site2.cfg   COM3"; a single
        ' instance shows "   COM3".
        tmpText &= Space(3) & "COM" & Trans.PortCom.ToString
        fMain.lblInfoCom.Text = tmpText

        If LigneDeCmd.MultiInstance Then
            fMain.NotifyIcon.Text = "Centrale LorbeVo"
            fMain.NotifyIcon.Text &= vbCrLf & "Configuration : " & LigneDeCmd.FileEVROTEC.ToUpper
            fMain.NotifyIcon.Text &= vbCrLf & "Port COM : COM" & Trans.PortCom.ToString
        End If

    End Sub

    ''' <summary>
    ''' Field 0 of the split message is the order code, and the remaining fields belong to each
    ''' handler. Unknown codes are ignored. Any exception, including a non-numeric code, is logged
    ''' with the raw message.
    ''' </summary>
    Private Sub MessageArrive(ByVal sender As Object, ByVal e As MessageEventArgs)
        Dim tmpComposants As String()
        Dim sMessage As String = e.Message
        Try
            tmpComposants = sMessage.Split(VELRELIA.Global.Centrale.Separateur, StringSplitOptions.None)
            Select Case CInt(tmpComposants(0))
                Case CInt(VELRELIA.Global.Centrale.Ordre.RetardImprimerTicket)
                    RetardImprimerTicket(tmpComposants)
                Case CInt(VELRELIA.Global.Centrale.Ordre.Afficher)
                    MessageBox.Show("Afficher (à developper)")
                Case CInt(VELRELIA.Global.Centrale.Ordre.AccesOuverture)
                    AccesOuvrir(tmpComposants)
                Case CInt(VELRELIA.Global.Centrale.Ordre.AccesOuverturePermanente)
                    AccesOuvrirPermanent(tmpComposants)
                Case CInt(VELRELIA.Global.Centrale.Ordre.AccesInhiberOuverturePermanente)
                    AccesInhiberOuvrirPermanent(tmpComposants)
                Case CInt(VELRELIA.Global.Centrale.Ordre.RefreshData)
                    If Synchroniser Then
                        RefreshData()
                    End If
            End Select
        Catch ex As Exception
            FileRW.AddToLogFile(FICHIER_LOG, ex.Message & " sMessage=" & sMessage)
        End Try

    End Sub

#End Region

#Region " Gestion Accès "

    ''' <summary>
    ''' Field 1 is the PIC address. The card, its second and its third linked reader are opened,
    ''' then a presence is recorded. iError records the last step reached for the log. Unknown
    ''' addresses are ignored silently.
    ''' </summary>
    Private Sub AccesOuvrir(ByVal _Composants As String())
        Dim AdressePic As Integer = CInt(_Composants(1))
        Dim iError As String = "0"
        Try
            If Trans.CartesPIC.Contains(AdressePic) Then
                iError = "1"

                iError = "2"
                Dim tmpCarte As CartePIC = CType(Trans.CartesPIC(AdressePic), CartePIC)
                If tmpCarte IsNot Nothing Then
                    iError = "3"
                    Trans.LaisserPasser(tmpCarte.Adresse)
                    iError = "4"
                    Trans.LaisserPasser(tmpCarte.LecteurAssocie2)
                    iError = "5"
                    Trans.LaisserPasser(tmpCarte.LecteurAssocie3)
                    iError = "6"
                    Acces.AjoutPresence(AdressePic)
                    iError = "7"
                    AfficherMessage("Télécommande d'ouverture lecteur " & tmpCarte.LibelleAdresse, Color.Turquoise)
                Else
                    ' Reached when the address key exists but holds no card; only a log line is
                    ' written.
                    FileRW.AddToLogFile(FICHIER_LOG, "Télécommande d'ouverture lecteur Adr=" & AdressePic)
                End If
            End If
        Catch ex As Exception
            FileRW.AddToLogFile(FICHIER_LOG, ex.Message & " Error=" & iError & " AdressePIC=" & AdressePic)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the relays of the card and its two linked readers in Travail until
    ''' AccesInhiberOuvrirPermanent returns them to Repos. Unlike AccesOuvrir, exceptions here reach
    ''' MessageArrive's handler.
    ''' </summary>
    Private Sub AccesOuvrirPermanent(ByVal _Composants As String())
        Dim AdressePic As Integer = CInt(_Composants(1))
        If Trans.CartesPIC.Contains(AdressePic) Then
            Dim tmpCarte As CartePIC = CType(Trans.CartesPIC.Item(AdressePic), CartePIC)
            Trans.Relais(tmpCarte.Adresse, frmTransPIC.CommandeRelais.Travail)
            Trans.Relais(tmpCarte.LecteurAssocie2, frmTransPIC.CommandeRelais.Travail)
            Trans.Relais(tmpCarte.LecteurAssocie3, frmTransPIC.CommandeRelais.Travail)
            AfficherMessage("Télécommande ouverture permanente " & tmpCarte.LibelleAdresse, Color.Turquoise)
        End If
    End Sub

    Private Sub AccesInhiberOuvrirPermanent(ByVal _Composants As String())
        Dim AdressePic As Integer = CInt(_Composants(1))

        If Trans.CartesPIC.Contains(AdressePic) Then
            Dim tmpCarte As CartePIC = CType(Trans.CartesPIC.Item(AdressePic), CartePIC)
            Trans.Relais(tmpCarte.Adresse, frmTransPIC.CommandeRelais.Repos)
            Trans.Relais(tmpCarte.LecteurAssocie2, frmTransPIC.CommandeRelais.Repos)
            Trans.Relais(tmpCarte.LecteurAssocie3, frmTransPIC.CommandeRelais.Repos)
            AfficherMessage("Télécommande inhibe l'ouverture permanente " & tmpCarte.LibelleAdresse, Color.Turquoise)
        End If
    End Sub

    ''' <summary>
    ''' Expects field 1 as the PIC address and field 2 as the reader number, and prints through a
    ''' PassageRetard built from that address.
    ''' </summary>
    Private Sub RetardImprimerTicket2(ByVal _Composants As String())
        Dim AdressePic As Integer
        Dim iLecteur As Integer
        AdressePic = CInt(_Composants(1))
        iLecteur = CInt(_Composants(2))
        Dim pR As New PassageRetard(AdressePic)

        pR.ImprimerTicket(iLecteur)
        pR = Nothing
    End Sub

    ''' <summary>
    ''' Fields 1 to 11 are: address, last name, first name, division, regime, card, second card,
    ''' establishment, teacher message, student message and pass date. The date is parsed with CDate
    ''' in the current culture. A missing field or a bad conversion throws and is logged with the
    ''' address read so far.
    ''' </summary>
    Private Sub RetardImprimerTicket(ByVal _Composants As String())
        ' Voir Class CentraleNew et sub Centrale.ImprimerTicket(ByVal tmpComposants As String())
        ' pour connaitre les composant envoyé
        Dim adrPic As Integer
        Dim pR As PassageRetard
        If _Composants.Length > 0 Then
            Try
                adrPic = CInt(_Composants(1))
                pR = New PassageRetard
                pR.Hote_EleNom = _Composants(2)
                pR.Hote_ElePre = _Composants(3)
                pR.Division_Divcod = _Composants(4)
                pR.Regime_Lib = _Composants(5)
                pR.Hote_Carte = _Composants(6)
                pR.Hote_Carte2 = _Composants(7)
                pR.Etab_Nom = _Composants(8)
                pR.Message_Professeur = _Composants(9)
                pR.Message_Eleve = _Composants(10)
                pR._Date_Passage = CDate(_Composants(11))
                pR.ImprimerTicket(adrPic)
            Catch ex As Exception
                FileRW.AddToLogFile(FICHIER_LOG, "[RetardImprimerTicket] adr" & adrPic & " " & ex.Message)
            End Try
        Else
            FileRW.AddToLogFile(FICHIER_LOG, "[RetardImprimerTicket] Aucune données reçues")
        End If

        pR = Nothing
    End Sub


#End Region


End Module
