Imports System.Threading
Imports Infragistics.Win
Imports VELRELIA
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.ControlsActif
Imports VELRELIA.Global


Module modMain

    Public fMain As frmMain

    Public fSplash As New frmSplash
    Public Trans As DriverPIC.frmTransPIC
    Public msgBox As New Message.MessageBox
    ''' <summary>
    ''' fSplash must stay declared above this field, because module fields initialize in order and
    ''' this reads fSplash.Handle, which also forces the splash window handle to be created.
    ''' </summary>
    Private ScreenSaver As New Environnement.ScreenSaver(fSplash.Handle)
    Public bListenCom As Boolean = True
    Public UsageActuel As Usage
    ''' <summary>
    ''' Holds the meal tags filled by GetTagRepas during startup.
    ''' </summary>
    Public TagRepas As sTagRepas

    Public CafetBloquee As Boolean
    Public FctCafet As ModeCafet
    Public NumService As Integer
    Public ModeRs232 As Boolean
    Public precommandeExists As Boolean
    Public IgnorerReserv As Boolean

    Public BorneCafet As TS_Borne

    Public Structure sTagRepas
        Public [Date] As Date
        Public Heure As Date
        Public Repas As Usage
    End Structure

    ''' <summary>
    ''' MÉTHODE DE DÉMARRAGE
    ''' </summary>
    Public Sub Demarrage()

        ' ++++++++++++++++++++++++++++++++++++
        ' Récupération de la configuration EVROTEC
        '-------------------------------------
        If Not GlobalInit.InitGlobalConfigEVROTEC() Then
            ' Application.Exit only requests shutdown, so Exit Sub is needed to stop the remaining
            ' startup steps.
            Application.Exit()
            Exit Sub
        End If

        ' ConfigBDD reads the EVROTEC configuration (local or network database), so it runs once
        ' that configuration is loaded.
        ' +++++++++++++++++++++++++++++
        ' Connexion à la base de donnée
        '------------------------------
        ConfigBDD()

        ' ++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Récupération des infos de base nécessaires à l'exe
        ' + Vérification de la version de la base de données
        '--------------------------------------------------
        If Not GlobalInit.InitGlobalData("Cafet") Then
            ' A failed base-data or version check triggers a full update check before quitting.
            GlobalInit.CheckUpdateDispo() ' Verif des updates dispo
            Application.Exit()
            Exit Sub
        End If

        ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' On verifie que la librairie est la dernière disponible (Web) 
        ' + Note : Le simple fait d'afficher la page METTRA à jour la base
        '-----------------------------------------------------------------------
        GlobalInit.CheckUpdateDispo("-s -TYPEUPDATE=1")


        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Vérification que la configuration de l'EVROTEC est cohérente avec cette appli
        '--------------------------------------------------------------------------
        fSplash.Message = rmMessage.GetString("splash_analyse_config")
        If Not AnalyseConfigEVROTEC() Then
            MessageBox.Show(rmMessage.GetString("erreur_evrotec") & ControlChars.CrLf & ControlChars.CrLf & rmMessage.GetString("impossible_continuer"), "STOP", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Application.Exit()
            Exit Sub
        End If


        ' +++++++++++++++++++++++++++++++++++++++++++++++++
        ' Récupération des droits de l'utilisateur connecté
        '--------------------------------------------------
        GlobalInit.InitGlobalDroit()
        Dim infoSql As String
        Dim infouser As DataSet
        ' Only user 1 gets its name looked up. If the query fails or returns no row, it falls back
        ' to id -99 named "HYPER".
        If Variables.User_Id = 1 Then
            infouser = New DataSet
            infoSql = "SELECT User_Nom"
            infoSql &= " FROM TSF_User WHERE User_Id = " & Variables.User_Id
            If Not Variables.BDD.ExecuteSelect(infoSql, "User", infouser) Then
                Variables.User_Id = -99
                Variables.User_Nom = "HYPER"
            ElseIf infouser.Tables(0).Rows.Count > 0 Then
                Variables.User_Nom = infouser.Tables(0).Rows(0)(0)
            Else
                Variables.User_Id = -99
                Variables.User_Nom = "HYPER"
            End If
        End If


        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Vérification de la cohérence du paramétrage dans l'administration
        '--------------------------------------------------------------------------

        ' Compte
        '-------
        Dim infosCompte As String = ""
        If VerifConfig.VerifCompte(infosCompte) = VerifConfig.Result.Erreur Then
            MessageBox.Show(rmMessage.GetString("erreur_param1"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Exit Sub
        End If
        If VerifConfig.VerifLiaisonCompte(Appli.Cafet) = VerifConfig.Result.Erreur Then
            MessageBox.Show(rmMessage.GetString("erreur_param1"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Exit Sub
        End If
        ' Période Scolaire 
        '------------------
        If VerifConfig.VerifPlageHoraire = VerifConfig.Result.Erreur Then
            MessageBox.Show(rmMessage.GetString("erreur_param2"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Exit Sub
        End If
        ' Tarifs
        '-------
        Dim listTarif As New ValueList()
        ' Only the Cafet application is passed, so only its tariffs are checked.
        listTarif.ValueListItems.Add(Appli.Cafet, "Cafet")
        infosCompte = ""
        '
        ' + Mettre à jour le montant du/des tarification(s) sans rapport de la cafet ainsi que les tarifs associés au cafet
        If VerifConfig.VerifTarif(listTarif, infosCompte) = VerifConfig.Result.Erreur Then
            MessageBox.Show(rmMessage.GetString("erreur_param3"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Exit Sub
        End If
        ' Code Etablissement
        ' 
        ' *) Le code etablissement est nécessaire pour pouvoir écouter les cartes avec le même RS232
        '---------------------
        If VerifConfig.VerifCodeEtab() = VerifConfig.Result.Erreur Then
            MessageBox.Show(rmMessage.GetString("erreur_param4"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Exit Sub
        End If
        ' Repas 
        '-------
        If VerifConfig.VerifRepas() = VerifConfig.Result.Erreur Then
            MessageBox.Show(rmMessage.GetString("erreur_param5"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Exit Sub
        End If


        ' ++++++++++++++++++++++++++++++++++++++++
        ' CAFETERIA : Module / reservat. Externe ?
        '----------------------------------------
        If Variables.ListAppli(Appli.Self).IsActivate AndAlso
            Variables.ListAppli.ContainsKey(Appli.Reservation_Externe) AndAlso Variables.ListAppli(Appli.Reservation_Externe).IsActivate AndAlso
            Variables.ConfigEVROTEC.Value("bRSVPasReservSelf", False) Then
            ' IgnorerReserv is only ever set here, never cleared, so it keeps its default False
            ' unless all three conditions hold.
            IgnorerReserv = True
        End If

        ' Scre Saver
        ScreenSaver.Enable = False

        ' Récupération des tags de repas 
        modFonctions.GetTagRepas()

        ' +++++++++++++++++++++++++++++
        ' Appel de la fenêtre principale
        '-------------------------------
        fMain = New frmMain()

        ' +++++++++++++++++++++++++++++
        ' Initialisation du Driver PIC
        '-----------------------------
        fSplash.Message = rmMessage.GetString("splash_init_com")


        ' InitTrans uses fMain's timers and message area, so it must run after fMain is
        ' constructed.
        InitTrans()

        'Initialise l'affichage principal
        fSplash.Message = "Initialisation de l'affichage ..."

        fMain.InitControls()

        fSplash.Ferme()    ' On ferme le SPLASH
        ' ShowDialog blocks, so Demarrage returns only once the main window closes.
        fMain.ShowDialog() ' ON affiche la fenêtre principale

    End Sub

    Public Function AnalyseConfigEVROTEC() As Boolean

        Dim listBorne As New ArrayList
        Dim hst As Hashtable = New Hashtable

        Dim newPIC As DriverPIC.CartePIC = Nothing
        Dim newApplicationPresente As Boolean = False

        'Mode RS232
        If Variables.ConfigEVROTEC.Value("bCFTLecteurRS232", False) Then
            ModeRs232 = True

            ' The COM port defaults to 1 when iPortComCafet is not configured.
            Trans = New DriverPIC.frmTransPIC(Variables.ConfigEVROTEC.Value("iPortComCafet", 1), Appli.Cafet)

            newPIC = New DriverPIC.CartePIC()
            newPIC.Adresse = 0
            newPIC.Application = CStr(Appli.Cafet)
            Trans.AppliConteneur = Appli.Cafet
            newPIC.Borne = Variables.ConfigEVROTEC.Value("iCFTBorneRS232", 1)
            newPIC.Libelle = "Lecteur RS232"
            newPIC.Type = DriverPIC.CartePIC.TypePIC.Lecteur
            ' The RS232 reader is keyed 0 in CartesPIC. Hashtable.Add throws if key 0 is already
            ' present.
            Trans.CartesPIC.Add(0, newPIC)

            ' On considère que la borne est ok (car pas de lecteur carte déjà sur le 0 -> on pas 0 en adresse)
            Trans.LiaisonOk = True
        Else
            ModeRs232 = False
            Trans = New DriverPIC.frmTransPIC(Appli.Cafet)
        End If
        hst = Trans.CartesPIC

        ' Returning False here makes Demarrage show erreur_evrotec and exit.
        If hst Is Nothing OrElse hst.Count = 0 Then
            ' Pas de carte reconnue sur l'EVROTEC
            Return False
        Else

            For Each newPIC In hst.Values
                ' Application must hold a numeric string, because CDbl throws otherwise. With And
                ' rather than AndAlso, that conversion runs even when Borne is 0.
                If newPIC.Borne > 0 And CDbl(newPIC.Application) = Appli.Cafet Then
                    ' COnsidere que l'evrotec dispose de la configuration pour cette application
                    newApplicationPresente = True
                    If Not listBorne.Contains(newPIC.Borne) Then
                        listBorne.Add(newPIC.Borne)
                    End If
                End If
            Next
            If Not newApplicationPresente Then
                MessageBox.Show(rmMessage.GetString("aucune_appli_cafet"), "STOP", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If listBorne.Count = 0 Then
                ' Pas de borne reconnue sur l'EVROTEC pour Cafet
                Return False
            Else
                BorneCafet = New TS_Borne()

                Dim i As Integer = 0
                For Each newPIC In hst.Values
                    ' Only tpicBorneClient cards for Cafet are counted, in Hashtable enumeration
                    ' order, which follows neither key nor insertion order. The first three
                    ' matches fill slots 1 to 3 and any further ones are ignored.
                    If CDbl(newPIC.Application) = Appli.Cafet And newPIC.Type = DriverPIC.CartePIC.TypePIC.Lecteur Then
                        i = i + 1
                        Select Case i

                            ' On Récupère le lecteur de la borne 1 (si défini) pour le CAFET
                            Case 1
                                BorneCafet.Numero = newPIC.Borne
                                BorneCafet.Lecteur1 = newPIC.Adresse
                                BorneCafet.LecteurAssocie2 = newPIC.LecteurAssocie2
                                BorneCafet.LecteurAssocie3 = newPIC.LecteurAssocie3
                                BorneCafet.Afficheur1 = newPIC.Afficheur
                                BorneCafet.Imprimante1 = newPIC.Imprimante
                                BorneCafet.Totalisateur = newPIC.Totalisateur

                                ' On Récupère le lecteur de la borne 2 (si défini) pour le CAFET
                            Case 2
                                BorneCafet.Lecteur2 = newPIC.Adresse
                                ' LecteurAssocie2 and LecteurAssocie3 are overwritten by every
                                ' matched card, so the last matched card's associated readers are
                                ' the ones kept.
                                BorneCafet.LecteurAssocie2 = newPIC.LecteurAssocie2
                                BorneCafet.LecteurAssocie3 = newPIC.LecteurAssocie3
                                BorneCafet.Afficheur2 = newPIC.Afficheur
                                BorneCafet.Imprimante2 = newPIC.Imprimante

                                ' On Récupère le lecteur de la borne 3 (si défini) pour le CAFET
                            Case 3
                                BorneCafet.Lecteur3 = newPIC.Adresse
                                BorneCafet.LecteurAssocie2 = newPIC.LecteurAssocie2
                                BorneCafet.LecteurAssocie3 = newPIC.LecteurAssocie3
                                BorneCafet.Afficheur3 = newPIC.Afficheur
                                BorneCafet.Imprimante3 = newPIC.Imprimante
                        End Select
                    End If
                Next

                ' The operating mode defaults to ModeRepas. It is read on every analysis,
                ' including a reload.
                FctCafet = Variables.ConfigEVROTEC.Value("iCFTModeFonctionnement", ModeCafet.ModeRepas)

                ' -1 marks that no meal is current until one is determined.
                UsageActuel = -1

                ' In RS232 mode the single card sits at address 0, so Lecteur1 is 0 there too.
                ' Only in PIC mode does a zero Lecteur1 mean no usable reader.
                If BorneCafet.Lecteur1 = 0 AndAlso Not ModeRs232 Then
                    Return False
                End If

            End If
            Return True
        End If
    End Function
    '/// <summary>
    '/// Méthode appelée en secret qui permet de relancer EVROTEC dans l'application
    '/// </summary>
    Public Sub RechargerEVROTEC()

        fMain.AfficherMessage(rmMessage.GetString("evrotec_reload"), Color.DarkCyan)
        'Arrêt des scrutations
        fMain.tmrScrut.Stop()
        'Purge de l'écran
        fMain.RazEcran()
        'Purge de l'EVROTEC
        Trans.FermerPort()
        'Fermeture de la form TransEVROTEC
        Trans.Close()
        ' Reconfiguration du EVROTEC
        GlobalInit.InitGlobalConfigEVROTEC()
        ' Analyse de la config de l'EVROTEC
        AnalyseConfigEVROTEC()
        ' Réinit du EVROTEC
        InitTrans()
        'Purge de l'écran
        fMain.AfficherMessage(rmMessage.GetString("evrotec_reloaded"), Color.Green)

        ' Pour éviter l'erreur EVROTEC
        ' Donc, 
        '  - On force une MAJ de la connexion au moment de remettre en route le scrut (l'info mode fonct est nécessaire pour connaitre le PF de cnx)
        '  - On déclenche à une petite minute d'intervalle l'action d'un scrut
        fMain.tmrRepas_Tick(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Afficher une form (objet) : 
    '''  - Si déjà construite => Affiche "la" form déjà contruite
    '''  - sinon l'afficher.
    ''' </summary>
    ''' <param name="frm">Objet Form (obligatoire)</param>
    ''' <param name="typeFrm">Type de la form (obligatoire)</param>
    ''' <remarks></remarks>
    Public Function AfficherForm(ByVal frm As Form, ByVal typeFrm As Type) As Form
        ' The caller must keep the returned form, because a new instance replaces frm when it is
        ' not live and frm is passed ByVal.
        If Affichage.Affichage.IsInstance(frm) Then
            frm.Visible = True
            frm.Focus()
        Else
            ' typeFrm must derive from Form and have a parameterless constructor, or
            ' CreateInstance or DirectCast throws.
            frm = DirectCast(Activator.CreateInstance(typeFrm), Form)
            frm.Show()
            frm.Focus()
        End If
        Return frm
    End Function

    ''' <summary>
    ''' Configuration de la Base de Donnée
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ConfigBDD()

        Dim sIP As String
        Dim sPORT As String

        ' Base de données locale ?
        If Variables.ConfigEVROTEC.Value("bCheminReseau", False) Then
            sIP = Variables.ConfigEVROTEC.Value("sIpReseau")
            sPORT = Variables.ConfigEVROTEC.Value("iPortIpReseau")
        Else
            ' A local database is reached through loopback, so only the port comes from
            ' configuration.
            sIP = "127.0.0.1"
            sPORT = Variables.ConfigEVROTEC.Value("iPortIpLocal")
        End If

        ' Connexion à la Base de données
        If Not GlobalInit.InitConnexionBDD(sIP, sPORT) Then
            ' Application.Exit does not return control to the OS here. The caller carries on with
            ' its next step whatever the connection result.
            Application.Exit()
        End If

    End Sub

    ''' <summary>
    ''' Gestion des erreurs inconnues
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Types de l'exception</param>
    ''' <remarks></remarks>
    Public Sub ErreurInconnue(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        Dim messagestr As String
        Dim infos As New DataSet
        Dim infosEtab As String
        Dim code2p5 As String
        Dim sql As String

        Dim fermerApplication As Boolean = False

        Try

            ' Message d'erreur
            ' -----------------
            messagestr = "Une erreur inconnue est survenue."
            messagestr += ControlChars.CrLf & "Nous vous prions de bien vouloir nous excuser pour ce désagrément."
            messagestr += ControlChars.CrLf & ControlChars.CrLf & "Cliquez sur OK pour Terminer le programme ou Annuler pour ignorer l'erreur."

            ' En faisant cela, on met l'appli en sécurité et on "force" l'utilisateur à ne pas faire de chose stupide qui peut avoir comme impact de laisser travailler l'appli dans un mode critique (on rappel que tout peut arriver anormal ou non)

            ' La fenêtre de dump d'erreur permettra à un responsable "svp RELANCER l'application" qui est et demeure la procédure safe d'erreur
            messagestr += ControlChars.CrLf & "Cependant une erreur critique peut engendrer d'autres erreurs en chaine."
            messagestr += ControlChars.CrLf & "Il est recommandé de quitter le programme puis de le relancer."
            messagestr += ControlChars.CrLf & ControlChars.CrLf & "Merci de votre compréhension."

            ' Genêre SQL
            sql = "  SELECT TSF_Etab.Etab_Nom, TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, TSF_EtabInfos.EtabInfos_Code_2p5 "
            sql += " FROM TSF_Etab "
            sql += "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
            sql += " ORDER BY TSF_Etab.Etab_Id"

            ' Exécution de la requete
            If Not Variables.BDD.ExecuteSelect(sql, "Liste", infos) Then
                ' Erreur accès base
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Leaving the Try skips the dump window, but the Finally block still ends the
                ' application.
                Exit Try
            Else
                ' Traitement du résultat
                If infos.Tables(0).Rows.Count > 0 Then
                    infosEtab = SiDbNull(infos.Tables(0).Rows(0).Item("Etab_Nom"), RetourDbNull.ChaineVide) & " "
                    infosEtab &= SiDbNull(infos.Tables(0).Rows(0).Item("EtabInfos_Cp"), RetourDbNull.ChaineVide) & " "
                    infosEtab &= SiDbNull(infos.Tables(0).Rows(0).Item("EtabInfos_Ville"), RetourDbNull.ChaineVide) & " "
                    code2p5 = SiDbNull(infos.Tables(0).Rows(0).Item("EtabInfos_Code_2p5"), RetourDbNull.Zero)
                Else
                    infosEtab = "Base sans établissement"
                    ' With no establishment row, "0000" stands in for the code so the dump fields
                    ' are never empty.
                    code2p5 = "0000"
                End If
            End If

            'Récupération de la pile des APPELS
            'limité à 10 appels
            Dim Pile As String = ""
            Dim Depth As Integer
            Dim sfA As StackFrame()
            ' Skipping one frame drops this handler itself. Passing True asks for file info;
            ' without symbol files GetFileLineNumber returns 0.
            sfA = New StackTrace(1, True).GetFrames()

            For Depth = 0 To sfA.Length - 1
                ' Depth runs 0 to 10 before exiting, so at most 11 frames are listed.
                If Depth > 10 Then Exit For
                Pile &= ControlChars.CrLf & "[" & sfA(Depth).GetMethod.DeclaringType.FullName & "." & sfA(Depth).GetMethod.Name & "]" & " Line " & sfA(Depth).GetFileLineNumber
            Next

            ' Ajout des données à la fenetre
            ' --------------------------------
            msgBox.TextDetail = e.Exception.ToString & ControlChars.CrLf & "Pile:" & Pile
            ' The detail text is capped at 999 characters. Math.Min keeps Substring from throwing
            ' when the text is shorter.
            msgBox.TextDetail = msgBox.TextDetail.Substring(0, Math.Min(msgBox.TextDetail.Length, 999))

            msgBox.NomEtablissement = infosEtab
            msgBox.Code2p5 = code2p5
            msgBox.VersionTS = My.Application.Info.Version.ToString

            ' Affichage de la fenêtre dump
            '------------------------------
            msgBox.Show(messagestr, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex2 As Exception
            ' il y a eu une erreur lors de l'affichage dump d'erreur

            ' On affiche une erreur 
            messagestr = "Une erreur irrécupérable est survenue."
            messagestr += ControlChars.CrLf & "Nous vous prions de bien vouloir nous excuser pour ce désagrément."
            messagestr += ControlChars.CrLf & "L'application va se terminer."

            ' Fenetre de dump avec info minimaliste
            msgBox.TextDetail = e.Exception.ToString
            msgBox.NomEtablissement = ""
            msgBox.VersionTS = ""

            ' Affichage de la fenêtre dump minimaliste
            '------------------------------
            Try
                msgBox.Show(messagestr, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Application.Exit()
                fermerApplication = True
            End Try
        Finally
            ' Every path ends with Application.Exit, including a failed query or a shown dump. The
            ' flag only stops the catch path from calling it a second time.
            If Not fermerApplication Then
                Application.Exit()
            End If
        End Try
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ' ***************************************************************
    ' *** Ajout de l'initialisation du Driver PIC dans une méthode 
    ' *** pour appel depuis SplashScreen + le reboot
    ' ***************************************************************

    Public Sub InitTrans()

        ' Without a reader the scan timer is left untouched, but tmrRepas always starts below.
        If Variables.ConfigEVROTEC.Value("bCFTSansLecteur") Then
            fMain.AfficherMessage(rmMessage.GetString("sans_lecteur"), Color.DarkViolet)
        Else
            fMain.tmrScrut.Stop()

            Trans.PortCom = Variables.ConfigEVROTEC.Value("iPortComCafet", 1)

            ' The RS232 link skips reset, purge and clock sync, which apply only to the PIC
            ' driver.
            If Not ModeRs232 Then
                Trans.RazCommunication()
                Trans.Purger()
                Trans.SynchroDateTime()
            End If
            Trans.DisplayClient(DriverPIC.frmTransPIC.Afficheur.Init_Date)
            fMain.tmrScrut.Start()
        End If

        fMain.tmrRepas.Start()
    End Sub

    Public Function IsPrecommandeExists() As Boolean
        Dim prec As New DataSet
        Dim sqlPrec As String

        ' The lookup is limited to the meal current at this moment and to today's date.
        Dim usageRepas As Usage = Resto.GetRepas(Appli.Cafet, Now)

        sqlPrec = "SELECT Precommande_Id"
        sqlPrec &= " FROM Rsv_Passage rsv"
        sqlPrec &= " INNER JOIN Cft_Precommande p ON p.Passage_Id = rsv.Passage_Id"
        ' Construction de la table des étudiants réservé
        sqlPrec &= " WHERE rsv.Passage_Usage = " & CInt(usageRepas)
        sqlPrec &= " AND rsv.Passage_Reserv_Pour = " & ToSimpleDateBDD(Now)
        sqlPrec &= " AND rsv.Appli_Id = " & CInt(Appli.Cafet)
        ' When the query fails, the error is shown and the function falls through to its default
        ' return, False.
        If Not Variables.BDD.ExecuteSelect(sqlPrec, "Precommande", prec) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return prec.Tables(0).Rows.Count > 0
        End If
    End Function


    ''' <summary>
    ''' Buzzer du lecteur spécifié (Avec la pic correpondant dans le driver)
    ''' </summary>
    ''' <param name="pic">PIC</param>
    ''' <remarks></remarks>
    Public Sub Buzzer(ByVal pic As DriverPIC.CartePIC)
        ' Sons
        ' Buzzer bref 

        Audio.Player.JouerSonBeep()

        ' In RS232 mode the pic argument is unused. Five BEL characters go out 80 ms apart, then
        ' "S", a 500 ms wait, and "R", which blocks the caller for about 900 ms.
        If ModeRs232 Then
            Dim i As Integer
            For i = 1 To 5
                Trans.SetTrameDirectRS232(Chr(7))
                Environnement.Environnement.xWait(80)
            Next
            Trans.SetTrameDirectRS232("S")
            Environnement.Environnement.xWait(500)
            Trans.SetTrameDirectRS232("R")
        Else
            Trans.Buzzer(pic.Adresse)
        End If
    End Sub

    ''' <summary>
    ''' Lance un Laisser passer
    ''' </summary>
    ''' <param name="pic">Lecteur pour lequel on lance l'autorisation d'entrée</param>
    ''' <remarks>Le PIC contient les informations sur le lecteur associé</remarks>
    Public Sub LaisserPasser(ByVal pic As DriverPIC.CartePIC)


        ' LaisserPasser
        Trans.LaisserPasser(pic.Adresse)

        ' All three addresses are sent in turn, whether or not associated readers are defined.
        Trans.LaisserPasser(pic.LecteurAssocie2)

        Trans.LaisserPasser(pic.LecteurAssocie3)

        ' In RS232 mode "A" and then "W" are also sent directly after the pass commands.
        If ModeRs232 Then
            Trans.SetTrameDirectRS232("A")
            Trans.SetTrameDirectRS232("W")
        End If

    End Sub

End Module
