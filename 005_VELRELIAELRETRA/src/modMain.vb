''' <summary>
''' Runs the application's startup and shutdown and holds shared database checks for the "Droits
''' Constatés" module. Demarrage walks a fixed chain: load the TS config, vet the EVROTEC path,
''' connect to the database, log in, check rights and module activation, seed school years, civil
''' years and editions, then show pending notes and the configuration check form. A failing check
''' calls FermeAppli and returns False. FermeAppli closes frmMain's MDI children behind a static
''' re-entry flag, and ErreurInconnue, shaped as a thread exception handler, reports crashes. The
''' remaining functions query the shared BDD object and answer yes/no questions about configuration,
''' grant assignment and civil-year rollover.
''' </summary>
Module modMain

    ''' <summary>
    ''' One message box shared by every routine here; ErreurInconnue fills its detail, establishment
    ''' and version properties before showing it.
    ''' </summary>
    Public msgBox As New VELRELIA.Message.MessageBox

    Public ColorElv As Color = Color.FromArgb(255, 255, 192)
    Public ColorCom As Color = Color.FromArgb(192, 255, 192)
    Public ColorStg As Color = Color.Khaki

#Region " Subs et Fonctions "

    ''' <summary>
    ''' Procedure de demarrage du logiciel
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Demarrage() As Boolean
        ' Built only near the end of Demarrage, after every other check has passed.
        Dim fVerifConfig As frmVerifConfig

        'Charge la config TS
        If VELRELIA.Global.GlobalInit.InitGlobalConfigTS() = False Then
            ' Initialiser la config si necessaire
            If VELRELIA.Global.Variables.ConfigTS Is Nothing Then VELRELIA.Global.Variables.ConfigTS = New VELRELIA.Config.XMLConfig(VELRELIA.Global.Variables.ConfigDir & "\TS.CFG")

            ' Contruction d'une configuration par defaut
            ' Lance l'ecran de com pour le configurer
            Dim ps As New frmOptions
            ' InitTS puts the options form into first-time TS setup. ShowDialog blocks until the
            ' user closes it, and only then is the config reloaded and tested.
            ps.InitTS = True
            ps.ShowDialog()
            ' Si toujours pas de config, quitter le logiciel
            If Not VELRELIA.Global.GlobalInit.InitGlobalConfigTS() Then
                ' The user closed the options form without producing a loadable TS config, so
                ' startup stops here.
                FermeAppli()
                Return False
            End If
        End If

        ' The return value is ignored. This runs only once a TS config has been loaded, either
        ' first time or through the options form.
        Call VELRELIA.Global.GlobalInit.StartServiceTS()

        'Charge la config EVROTEC
        If VELRELIA.Global.GlobalInit.InitGlobalConfigEVROTEC() = True Then
            'On verifie si on n'utilise pas un chemin local alors que l'on est connecte au serveur de la BDD distant
            If VELRELIA.Global.Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1") = "127.0.0.1" OrElse VELRELIA.Global.Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1") = VELRELIA.Environnement.Environnement.GetIpAdresse Then
                If ((VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminLocal", False) And VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminLocalement", False)) = False) Then
                    msgBox.Show("Lancement des Droits Constatés impossible", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    FermeAppli()
                    Return False
                End If
            End If
        End If
        ' The TS config is loaded again here, independently of the first attempt's outcome, and
        ' startup stops if it fails at this point.
        If Not VELRELIA.Global.GlobalInit.InitGlobalConfigTS() Then
            FermeAppli()
            Return False
        End If


        ' Every query later in startup (notes, years, editions) goes through the shared BDD
        ' object, so a failed connection must end startup before them.
        If Not VELRELIA.Global.GlobalInit.InitConnexionBDD() Then
            FermeAppli()
            Return False
        End If

        ' The update check's result is ignored. The splash is hidden before the login prompt and
        ' any later dialog appears.
        Call VELRELIA.Global.GlobalInit.CheckUpdateDispo("-s")
        My.Application.SplashScreen.Hide()

        ' Si on n'a pas encore d'utilisateur
        If VELRELIA.Global.Variables.User_Id = 0 Then
            'Lance l'ecran de saisie du mdp
            VELRELIA.Global.Variables.User_Id = VELRELIA.Passe.Passe.GetUser(VELRELIA.Global.Variables.ConfigTS)
            ' Si retour 0 -> Sortir du soft
            If VELRELIA.Global.Variables.User_Id = 0 Then
                ' A User_Id already non-zero skips the login prompt entirely. A zero returned by
                ' the prompt means the user gave up, so the application closes.
                FermeAppli()
                Return False
            End If
        End If

        ' The result is not checked; startup goes on whatever it returns.
        Call VELRELIA.Global.GlobalInit.InitGlobalDroit()

        ' Loads the global data for "TS"; a False result ends startup.
        If VELRELIA.Global.GlobalInit.InitGlobalData("TS", True) = False Then
            FermeAppli()
            Return False
        End If

        ' Looks up this module's entry in ListAppli by its TypeAppli key and refuses to run when
        ' that entry is not activated.
        If VELRELIA.Global.Variables.ListAppli(VELRELIA.Global.TypeAppli.ELRETRA).IsActivate() = False Then
            msgBox.Show("Le module Droits Constatés n'est pas activé sur votre installation du logiciel LorbeVo." & vbCrLf & "Veuillez contacter VELRELIA pour vous le procurer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            FermeAppli()
            Return False
        End If

        'Vérifier les droits de l'utilisateur
        If VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.DroitsConstate, True) = VELRELIA.Global.TypeAcces.Interdit Then
            ' Only the Interdit level blocks; any other access level lets startup continue.
            FermeAppli()
            Return False
        End If

        'Afficher les notes provenant du SAV
        AfficheNote()

        'Charger la config globale du module Droits Constatés (ConfigGlobale)
        VELRELIA.Global.ELRETRA.ChargerConfigGlobale()

        ' Verifier l'existance des années scolaires en cours et futures
        VerifierAnneeScolaire()

        ' Verifier l'existance des années civiles en cours et futures
        VerifierAnneeCivile()

        ' Vérifier que la liste des éditions est correcte
        If (VerifierListeEditionsELRETRA() = False) Then
            ' AjouterEdition has already shown the database error, so this second message only
            ' says which step failed.
            msgBox.Show("Erreur d'initialisation des éditions du module Droits Constatés", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            FermeAppli()
            Return False
        End If

        'Vérifier si la config a été faite
        fVerifConfig = New frmVerifConfig()
        ' ConfigOk is read right after construction, so the form's constructor must have worked it
        ' out. The form is shown modally only when the configuration is incomplete; otherwise it
        ' is dropped unshown.
        If fVerifConfig.ConfigOk = False Then
            fVerifConfig.ShowDialog()
        Else
            fVerifConfig = Nothing
        End If

        ' True is reached only after every blocking check above has passed.
        Return True
    End Function

    Public Sub FermeAppli()
        ' Une seule fermeture : Application.Exit redéclenche la fermeture de frmMain (sous Mono sans
        ' garde), dont le gestionnaire rappelle FermeAppli.
        Static bFermeture As Boolean
        ' The flag is set before any dialog or close, so a re-entrant call made during the message
        ' loop below also returns at once.
        If bFermeture Then Exit Sub
        bFermeture = True
        ' The count is re-read after each OK, so the user is prompted repeatedly until no other
        ' message box remains open.
        While VELRELIA.Message.frmMessageBox.NbMessageBoxOuvertes > 0
            'Sécurité au cas où un MessageBox ne se fermerait pas
            msgBox.Show("Veuillez fermer toutes les fenêtres de message puis cliquez sur OK", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End While

        ' Refresh paints the end screen immediately. The closing work that follows runs on the UI
        ' thread and does not pump messages until DoEvents.
        Dim fEndScreen As VELRELIA.Forms.frmEndScreen = New VELRELIA.Forms.frmEndScreen
        fEndScreen.Show()
        fEndScreen.Refresh()

        Try
            Dim fenetre As Form
            ' MdiChildren returns an array snapshot, so closing a child does not disturb this
            ' loop. Any exception from a Close or Dispose is swallowed so that shutdown still
            ' reaches Application.Exit.
            For Each fenetre In frmMain.MdiChildren
                fenetre.Close()
                fenetre.Dispose()
            Next
        Catch
        End Try
        ' Lets pending close and paint messages run before the exit request.
        Application.DoEvents()

        Application.Exit()
    End Sub

    ''' <summary>
    ''' The signature matches Application.ThreadException. The handler lets the user either continue
    ''' or quit, and falls back to a forced exit if building the report itself fails.
    ''' </summary>
    Public Sub ErreurInconnue(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Dim ds As DataSet = New DataSet
        Dim Message, etab_nom, etab_code As String
        Dim st As StackFrame()
        Dim Trace As StackTrace
        Dim i As Integer
        Dim calledFrom As String

        Try
            Message = "Une erreur inconnue est survenue."
            Message &= vbCrLf & "Nous vous prions de bien vouloir nous excuser pour ce désagrément."
            Message &= vbCrLf & vbCrLf + "Cliquez sur OK pour Terminer le programme ou Annuler pour ignorer l'erreur."
            Message &= vbCrLf & "Cependant une erreur critique peut engendrer d'autres erreurs en chaine."
            Message &= vbCrLf & "Il est recommandé de quitter le programme puis de le relancer."
            Message &= vbCrLf & vbCrLf + "Merci de votre compréhension."


            ' Demande de l'établissement pour le ticket 0004310
            ' Seul celui de plus petit id est insterrogé
            Dim sql As String = ""
            ' The inner join leaves out establishments without an EtabInfos row; only the first
            ' row returned is used below.
            sql &= "  SELECT TSF_Etab.Etab_Nom, TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, TSF_EtabInfos.EtabInfos_Code_2p5 "
            sql &= " FROM TSF_Etab "
            sql &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
            sql &= " ORDER BY TSF_Etab.Etab_Id"

            ' Exit Try leaves the whole Try block, so when this query fails the retry/cancel
            ' dialog is not shown. Only the cursor reset at the end runs.
            If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "Liste", ds) Then
                msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                ' The label is name, postal code and town, each followed by one space.
                etab_nom = Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("Etab_Nom"), Conversion.Convert.RetourDbNull.Null) & " "
                etab_nom &= Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("EtabInfos_Cp"), Conversion.Convert.RetourDbNull.Null) & " "
                etab_nom &= Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("EtabInfos_Ville"), Conversion.Convert.RetourDbNull.Null) & " "
                etab_code = Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("EtabInfos_Code_2p5"), Conversion.Convert.RetourDbNull.Vide)
            Else
                'Base vide
                etab_nom = "Base sans établissement"
                ' Used when the query succeeds but returns no establishment.
                etab_code = "0000"
            End If

            calledFrom = ""
            ' Skipping one frame drops ErreurInconnue itself. This is the handler's own call
            ' stack, while the exception's stack is already inside e.Exception.ToString.
            ' GetFileLineNumber gives 0 when no symbol file is available.
            Trace = New StackTrace(1, True)
            st = Trace.GetFrames

            ' Récupération des premiers éléments de la pile
            For i = 0 To st.Length - 1
                ' i runs from 0 to 10 before the exit, so at most 11 frames are listed: a 30-frame
                ' stack yields 11 lines.
                If i > 10 Then Exit For
                calledFrom = calledFrom & vbCr & vbLf & "[" & st(i).GetMethod.DeclaringType.FullName & "." & st(i).GetMethod.Name & "] Line " & st(i).GetFileLineNumber
            Next

            msgBox.TextDetail = e.Exception.ToString & vbCrLf & "Pile:" & calledFrom
            ' Caps the detail at 999 characters: a 1500-character text is cut to 999, and a
            ' 400-character one is left whole. Math.Min keeps Substring in range for short texts.
            msgBox.TextDetail = msgBox.TextDetail.Substring(0, Math.Min(msgBox.TextDetail.Length, 999))

            msgBox.NomEtablissement = etab_nom
            msgBox.Code2p5 = etab_code
            msgBox.VersionTS = My.Application.Info.Version.ToString

            ' Cancel quits. Retry returns from the handler and the program carries on after the
            ' failed operation.
            If msgBox.Show(Message, "Erreur", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Cancel Then
                Application.Exit()
            End If
        Catch ex As Exception
            ' Une erreur ne doit jamais arriver ici, sinon on affiche un message unadapté:
            '   "Une erreur est peut être survenue"
            ' En plus l'erreur necessite une fermeture du prog
            Try
                Message = "Une erreur irrécupérable est survenue."
                Message &= vbCrLf & "Nous vous prions de bien vouloir nous excuser pour ce désagrément."
                Message &= vbCrLf & "L'application va se terminer."

                ' Only the raw exception text is kept here; the stack walk and establishment
                ' lookup are not retried, since one of them may be what failed.
                msgBox.TextDetail = e.Exception.ToString
                msgBox.NomEtablissement = ""
                msgBox.VersionTS = ""

                msgBox.Show(Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Finally guarantees the exit request even if showing this last message throws.
                Application.Exit()
            End Try
        End Try
        ' Runs on both paths, including after an exit has been requested, to restore the default
        ' cursor.
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Verifie si l'année scolaire en cours est présente sous 4 annees.
    ''' </summary>
    Public Sub VerifierAnneeScolaire()
        ' Covers the school year of today and of the same date one, two and three years ahead;
        ' each call inserts its year only when absent.
        VerifierAnneeScolaire(VELRELIA.Global.Data.GetAnneeScolaire(Now))
        VerifierAnneeScolaire(VELRELIA.Global.Data.GetAnneeScolaire(Now.AddYears(1)))
        VerifierAnneeScolaire(VELRELIA.Global.Data.GetAnneeScolaire(Now.AddYears(2)))
        VerifierAnneeScolaire(VELRELIA.Global.Data.GetAnneeScolaire(Now.AddYears(3)))
    End Sub

    ''' <summary>
    ''' Verifie si l'année scolaire en cours est dans la base
    ''' </summary>
    ''' <param name="sAnneeScolaire">Année scolaire attendue</param>
    Public Sub VerifierAnneeScolaire(ByVal sAnneeScolaire As String)
        Dim sql As String
        ' Verification de l'existance de l'annee scolaire en court
        sql = "  SELECT AnneeSco_Id"
        sql &= " FROM TSC_AnneeSco"
        ' Looks the year up by its label, not by id, so the label format from GetAnneeScolaire
        ' must match what is stored.
        sql &= " WHERE AnneeSco_Annee_Sco = " & Conversion.Convert.ToTxtBDD(sAnneeScolaire)

        Dim ds As New DataSet
        ' A failed lookup returns silently, unlike a failed insert, which shows the database
        ' error.
        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "AnneeSco", ds) = False Then Exit Sub

        If ds.Tables(0).Rows.Count <= 0 Then
            ' AnneeSco duannee scoalire en cours Inexistant, Insertion
            sql = "INSERT INTO" & vbTab & "TSC_AnneeSco ("
            sql &= "anneesco_id, "
            sql &= "anneesco_annee_sco "
            sql &= ") "
            sql &= "VALUES ("
            ' NextId is evaluated by the database inside the INSERT to supply the new id.
            sql &= "NextId('TSC_AnneeSco'), "
            sql &= Conversion.Convert.ToTxtBDD(sAnneeScolaire) & ")"

            ' On failure the error is shown and the caller still goes on to the next year; nothing
            ' is reported back.
            If VELRELIA.Global.Variables.BDD.ExecuteInsert(sql) = False Then
                msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Verifie si l'année civile en cours est présente sous 4 annees.
    ''' </summary>
    Public Sub VerifierAnneeCivile()
        ' Year labels are plain four-digit strings: for current year Y it checks Y, Y+1, Y+2 and
        ' Y+3.
        VerifierAnneeCivile(Now.Year.ToString)
        VerifierAnneeCivile(Now.AddYears(1).Year.ToString)
        VerifierAnneeCivile(Now.AddYears(2).Year.ToString)
        VerifierAnneeCivile(Now.AddYears(3).Year.ToString)
    End Sub

    ''' <summary>
    ''' Verifie si l'année civile en cours est dans la base
    ''' </summary>
    ''' <param name="sAnneeCivile">Année civile attendue</param>
    Public Sub VerifierAnneeCivile(ByVal sAnneeCivile As String)
        Dim sql As String
        ' Verification de l'existance de l'annee civile en court
        sql = "  SELECT AnneeCivile_Id"
        sql &= " FROM TSC_AnneeCivile"
        ' Matches on AnneeCivile_Lib as text; IsBasculeAnneeCivileNecessaire later casts this same
        ' column to an integer, so stored labels must stay numeric.
        sql &= " WHERE AnneeCivile_Lib = " & Conversion.Convert.ToTxtBDD(sAnneeCivile)

        Dim ds As New DataSet
        ' As with school years, a failed lookup exits without any message.
        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "AnneeCivile", ds) = False Then Exit Sub

        If ds.Tables(0).Rows.Count <= 0 Then
            ' Annee civile en cours Inexistante, Insertion
            sql = "INSERT INTO" & vbTab & "TSC_AnneeCivile ("
            sql &= "AnneeCivile_Id, "
            sql &= "AnneeCivile_Lib "
            sql &= ") "
            sql &= "VALUES ("
            ' The id comes from the database's NextId function, as for school years.
            sql &= "NextId('TSC_AnneeCivile'), "
            sql &= Conversion.Convert.ToTxtBDD(sAnneeCivile) & ")"

            If VELRELIA.Global.Variables.BDD.ExecuteInsert(sql) = False Then
                msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
    End Sub


    ''' <summary>
    ''' Vérifie si la config par envois a déjà été faite
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function VerifierEtabConfig(ByVal Etab_Id As Integer) As Boolean
        ' Etab_Id 0 means "all establishments the user may access"; any other value checks that
        ' one establishment alone.
        Dim ds As New DataSet
        Dim sql As String

        sql = "  SELECT EtabConfig_Id "
        sql &= " FROM ELRETRA_EtabConfig "
        If Etab_Id <> 0 Then
            sql &= " WHERE Etab_Id = " & Etab_Id
        Else
            ' GetListEtab is pasted straight into the IN list, so it must return a non-empty,
            ' comma-separated id list for the SQL to parse.
            sql &= " WHERE Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        End If

        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "EtabConfig", ds) = False Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If (Etab_Id = 0) Then
            sql = "SELECT COUNT(Etab_Id) FROM TSF_Etab WHERE Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
            ' The count query goes into the same DataSet as a second table, NbEtabAutorises,
            ' alongside EtabConfig.
            If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "NbEtabAutorises", ds) = False Then
                msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' Compares configuration rows with accessible establishments: 3 establishments with 2
            ' config rows gives False, 3 with 3 gives True.
            Return (ds.Tables("EtabConfig").Rows.Count = ds.Tables("NbEtabAutorises").Rows(0).Item(0))
        Else        'Si Etablissement spécifié
            ' For a single establishment, any config row at all counts as configured.
            Return (ds.Tables(0).Rows.Count > 0)
        End If
    End Function


    ''' <summary>
    ''' Vérifier que la liste des éditions est correcte
    ''' </summary>
    ''' <returns>True si tout va bien, False en cas d'erreur</returns>
    ''' <remarks></remarks>
    Public Function VerifierListeEditionsELRETRA() As Boolean
        ' ds starts as Nothing; the reads of ds.Tables below rely on ExecuteSelect supplying the
        ' DataSet.
        Dim ds As DataSet = Nothing
        Dim ListeEditions As String = String.Empty

        ' Each number is wrapped in stars, giving for example "*3*,*12*". Searching for "*1*" then
        ' cannot match inside "*12*", which a bare Contains("1") would.
        If VELRELIA.Global.Variables.BDD.ExecuteSelect("SELECT GROUP_Concat('*' || Edition_Num || '*') AS Liste_Edition_Num FROM ELRETRA_Edition", "LstEditions", ds) = False Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' An empty ELRETRA_Edition table makes the concatenation NULL. ListeEditions then stays empty
        ' and every edition below is inserted.
        If ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0).Item("Liste_Edition_Num")) Then
            ListeEditions = ds.Tables(0).Rows(0).Item("Liste_Edition_Num")
        End If

        ' Each block below inserts one missing edition. The first failed insert stops the check,
        ' and editions already inserted stay in the table, so a later run only adds the rest.
        If ListeEditions.Contains("*" & Edition.ELRETRA.BordereauELRETRA & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.BordereauELRETRA, "BORDEREAU DES DROITS CONSTATES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.BordereauReleveELRETRA & "*") = False Then
            ' Shares its default title with the previous edition; the two rows differ only by
            ' Edition_Num.
            If AjouterEdition(Edition.ELRETRA.BordereauReleveELRETRA, "BORDEREAU DES DROITS CONSTATES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.Statistiques & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.Statistiques, "STATISTIQUES DES DROITS CONSTATES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.RemisesDePrincipe & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.RemisesDePrincipe, "REMISES DE PRINCIPE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.RemisesDOrdre & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.RemisesDOrdre, "REMISES D'ORDRE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeHotesAuForfaitSansCreance & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeHotesAuForfaitSansCreance, "LISTE DES HOTES AU FORFAIT SANS CREANCE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.SuiviDesSituations & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.SuiviDesSituations, "SUIVI DES SITUATIONS") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.AvisDetaille & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.AvisDetaille, "AVIS DETAILLE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.Relance1 & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.Relance1, "RELANCE N°1") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.Relance2 & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.Relance2, "RELANCE N°2") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.Relance3 & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.Relance3, "RELANCE N°3") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.Facture & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.Facture, "FACTURE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.AppelAPaiement & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.AppelAPaiement, "APPEL A PAIEMENT") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.BordereauDesBourses & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.BordereauDesBourses, "BORDEREAU DES BOURSES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesAttributionsDeBourse & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesAttributionsDeBourse, "LISTE DES ATTRIBUTIONS DE BOURSES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesAttributionsDeSubvention & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesAttributionsDeSubvention, "LISTE DES ATTRIBUTIONS D'AIDES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.StatistiquesBourseEtAide & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.StatistiquesBourseEtAide, "STATISTIQUES DES BOURSES ET AIDES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesAttributionsDeRappels & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesAttributionsDeRappels, "LISTE DES ATTRIBUTIONS DE RAPPELS") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.CreancesEnAttente & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.CreancesEnAttente, "CRÉANCES EN ATTENTE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ExcedentEnAttente & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ExcedentEnAttente, "EXCEDENTS EN ATTENTE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesEncaissements & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesEncaissements, "LISTE DES ENCAISSEMENTS") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.AutorisationPrealableDePoursuite & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.AutorisationPrealableDePoursuite, "AUTORISATION PREALABLE DE POURSUITE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.LettreContentieuse & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.LettreContentieuse, "LETTRE CONTENTIEUSE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.LettreDeRecouvrement & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.LettreDeRecouvrement, "LETTRE DE RECOUVREMENT") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.EtatExecutoire & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.EtatExecutoire, "ETAT EXECUTOIRE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesForfaits & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesForfaits, "LISTE DES FORFAITS") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesBourses & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesBourses, "LISTE DES BOURSES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesAides & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesAides, "LISTE DES AIDES") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesTaux & "*") = False Then
            ' Present numbers are skipped, so running this on every startup inserts each edition
            ' at most once while its number stays in the table.
            If AjouterEdition(Edition.ELRETRA.ListeDesTaux, "LISTE DES TAUX POUR LES STATISTIQUES ELRETRA") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesReaffectationsAAvances & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesReaffectationsAAvances, "LISTE DES REAFFECTATIONS D'AVANCE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.Historique_remboursements & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.Historique_remboursements, "HISTORIQUE DES REMBOURSEMENTS ELRETRA") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.ListeDesCreancesSaisieMultiple & "*") = False Then
            If AjouterEdition(Edition.ELRETRA.ListeDesCreancesSaisieMultiple, "LISTE DES CRÉANCES POUR LA SAISIE MULTIPLE") = False Then
                Return False
            End If
        End If

        If ListeEditions.Contains("*" & Edition.ELRETRA.HistoNonDeductiblePayes & "*") = False Then
            ' The last edition checked; adding a new edition type means adding one more block like
            ' this before the final Return.
            If AjouterEdition(Edition.ELRETRA.HistoNonDeductiblePayes, "HISTO DES BOURSES ET AIDES NON DÉDUCTIBLES PAYÉES") = False Then
                Return False
            End If
        End If

        ' Reached only when every edition either existed or was inserted successfully.
        Return True
    End Function


    ''' <summary>
    ''' Concatenating the enum with "&amp;" writes its numeric value into the SQL, matching the
    ''' numbers searched for above. The same title fills both Edition_Titre and
    ''' Edition_Titre_Defaut, so the editable title starts equal to the default.
    ''' </summary>
    Private Function AjouterEdition(ByVal Edition_Num As Edition.ELRETRA, ByVal Edition_Titre As String) As Boolean
        Dim sql As String = "  INSERT INTO ELRETRA_Edition (Edition_Id, Edition_Num, Edition_Titre, Edition_Titre_Defaut)"
        sql &= " VALUES("
        sql &= "NextId('ELRETRA_Edition'),"
        sql &= Edition_Num & ","
        sql &= Conversion.Convert.ToTxtBDD(Edition_Titre) & ", "
        sql &= Conversion.Convert.ToTxtBDD(Edition_Titre) & ") "
        If VELRELIA.Global.Variables.BDD.ExecuteInsert(sql) = False Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Vérifie si les dernieres bourses saisies ont été affectées à la période
    ''' </summary>
    ''' <returns>True si les tranches ont été affectées</returns>
    ''' <remarks></remarks>
    Public Function VerifierBourse(ByVal Periode_Id As Integer) As Boolean
        Dim sql As String
        Dim ds As New DataSet

        sql = "  SELECT ELRETRA_Bourse.Bourse_Id "
        sql &= " FROM ELRETRA_Bourse "
        ' True only when every bourse has a row for this period. An empty ELRETRA_Bourse gives True. A
        ' query failure also gives False, the same as "not assigned".
        sql &= " WHERE Bourse_Id NOT IN (SELECT ELRETRA_BoursePeriode.Bourse_Id FROM ELRETRA_BoursePeriode WHERE Periode_Id = " & Periode_Id & ") "
        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "Bourse", ds) = False Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Returns True when no bourse lacks the period: with bourses 1, 2 and 3 and the period
        ' holding 1 and 3, bourse 2 is returned and the result is False.
        Return (ds.Tables(0).Rows.Count = 0)
    End Function

    ''' <summary>
    ''' Vérifie si les dernieres subventions saisies ont été affectées à la période
    ''' </summary>
    ''' <returns>True si les tranches ont été affectées</returns>
    ''' <remarks></remarks>
    Public Function VerifierSubvention(ByVal Periode_Id As Integer) As Boolean
        Dim ds As New DataSet
        Dim sql As String

        sql = "  SELECT ELRETRA_Subvention.Subvention_Id "
        sql &= " FROM ELRETRA_Subvention "
        ' Same rule as VerifierBourse: an empty ELRETRA_Subvention gives True, and a query failure
        ' gives False.
        sql &= " WHERE Subvention_Id NOT IN (SELECT ELRETRA_SubventionPeriode.Subvention_Id FROM ELRETRA_SubventionPeriode WHERE Periode_Id = " & Periode_Id & ") "
        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "Subvention", ds) = False Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Reads the result table by its name "Subvention", the same table as index 0 here.
        If ds.Tables("Subvention").Rows.Count > 0 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Si les créances n'ont pas été transferé dans le bon compte, alors on doit effectuer la bascule d'année civile
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsBasculeAnneeCivileNecessaire() As Boolean
        'Verifier que le compte utilisé dans la créance correspond a celui défini dans la config.
        Dim ds As New DataSet
        Dim sql As String = ""
        ' AnneeCivile_Lib is cast to an integer so it can be compared numerically with the current
        ' year.
        sql &= "  SELECT C.Creance_Id, C.Compte_Id, C.Periode_Id, AC.AnneeCivile_Lib::int4, EC.EtabConfig_CompteCreance, EC.EtabConfig_CompteCreancePassee "
        sql &= " FROM ELRETRA_Creance AS C "
        sql &= "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id "
        sql &= "   INNER JOIN TSC_Periode AS P ON P.Periode_Id = C.Periode_Id "
        sql &= "   INNER JOIN TSC_AnneeCivile AS AC ON AC.AnneeCivile_Id = P.AnneeCivile_Id "
        ' Only claims of establishments the user may access are examined; the joins also drop
        ' claims without an EtabConfig, period or civil year.
        sql &= " WHERE C.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        sql &= "   AND "
        sql &= "     ( "
        sql &= "       ( "
        ' Claims from past civil years must sit on EtabConfig_CompteCreancePassee. Claims from the
        ' current year or later must sit on EtabConfig_CompteCreance. With current year Y, a claim
        ' of Y-1 still on EtabConfig_CompteCreance is returned, so a rollover is needed.
        sql &= "         (AnneeCivile_Lib::int4) < " & Now.Year
        sql &= "         AND "
        sql &= "         C.Compte_Id <> EC.EtabConfig_CompteCreancePassee "
        sql &= "       ) "
        sql &= "       OR "
        sql &= "       ( "
        sql &= "         (AnneeCivile_Lib::int4) >= " & Now.Year
        sql &= "         AND "
        sql &= "         C.Compte_Id <> EC.EtabConfig_CompteCreance "
        sql &= "       ) "
        sql &= "     ) "

        ' A failed query returns False, the same answer as "no rollover needed".
        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "CreancesNonBasculees", ds) = False Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' A single misplaced claim is enough to require the rollover.
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Called from Demarrage once User_Id is known, because the query filters notes by recipient.
    ''' </summary>
    Private Sub AfficheNote()
        'Affichage des rappels
        Dim ds As DataSet
        Dim sql As String
        Dim Frappel As TSAnnexe.frmRappel

        sql = "SELECT Note_Id "
        sql &= "FROM TSF_Note "
        ' Selects this user's notes that are not yet acknowledged and whose reminder date is now
        ' or earlier.
        sql &= "WHERE User_Id_Destine = " & VELRELIA.Global.Variables.User_Id & " "
        sql &= "AND Note_Acquitte = False "
        sql &= "AND Note_Rappel <= " & Conversion.Convert.ToDateBDD(Now) & " "

        ds = New DataSet
        If VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "Note", ds) = False Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Each note opens its own modal reminder form, one after another, so startup waits
            ' until all have been closed.
            For Each rowDr As DataRow In ds.Tables("Note").Rows
                Frappel = New TSAnnexe.frmRappel
                Frappel.Note_Id = rowDr("Note_Id")
                Frappel.ShowDialog()
            Next
        End If
    End Sub


#End Region


End Module
