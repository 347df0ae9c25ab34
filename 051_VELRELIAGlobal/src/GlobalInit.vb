' Prepares the application's shared startup state. An InitGlobalConfig* method reads an XML config
' file into a shared config object and derives AppDir and the working folders. InitConnexionBDD
' then builds and tests the database connection string. InitGlobalData or InitGlobalConfigService
' load parameters, applications, establishments, divisions, week rotation and proxy settings into
' shared lists. Order matters: the short InitConnexionBDD overloads read ConfigTS, InitGlobalData
' needs a live connection, and InitGlobalDroit must fill ListDroits before InitEtab or
' InitDivision run with bDroits True. Interactive paths report failures in message boxes and
' return False, while the service path reports through a ByRef string.
Option Explicit On

Imports System.Net
Imports System.Windows.Forms
Imports System.ServiceProcess

Imports VELRELIA.DataClass
Imports VELRELIA.Environnement
Imports VELRELIA.Validation
Imports VELRELIA.Config
Imports VELRELIA.IO
Imports VELRELIA.IO.File

''' <summary>
''' Interface avec tous les objets et fichiers globaux relatifs au lancement de l'application
''' 
''' </summary>
''' <remarks></remarks>
Public Class GlobalInit

    ''' <summary>
    ''' Defaults to "-s" as the argument passed to the version tool and forwards to the two-argument
    ''' form.
    ''' </summary>
    Public Shared Sub CheckUpdateDispo(Optional ByVal sParam As String = "-s")
        CheckUpdateDispo(sParam, True)
    End Sub
    ''' <summary>
    ''' Needs AppDir to be set already, because the tool is looked up under AppDir\BIN. The
    ''' VerifConnexion flag takes no part in the body. VerifVersionBDD calls this with an empty
    ''' argument.
    ''' </summary>
    Public Shared Sub CheckUpdateDispo(ByVal sParam As String, ByVal VerifConnexion As Boolean)
        Try
            ' When the executable is absent nothing happens and no message is shown, so a missing
            ' tool is silent.
            If System.IO.File.Exists(AppDir & "\BIN\TSVersion.exe") Then
                Environnement.Environnement.RunAppli(AppDir & "\BIN\TSVersion.exe", sParam)
            End If
        Catch ex As Exception
            ' Any failure from RunAppli is shown to the user and swallowed, so callers always
            ' continue.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the built-in default name unless the "Hyper" registry key holds a "Clef" value. Only
    ''' then is the name read from the "Nom" value of the sibling "Bdd" key.
    ''' </summary>
    Public Shared Function GetDBName() As String
        Dim RetVal As String = "LorbeVo"
        Dim regkey As String = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\Hyper"
        ' GetValue returns Nothing when the key or value is missing. The mere presence of "Clef",
        ' whatever its content, switches the name source.
        If My.Computer.Registry.GetValue(regkey, "Clef", Nothing) IsNot Nothing Then
            regkey = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\Bdd"
            ' The default applies only when the "Bdd" key exists but "Nom" is missing. If the
            ' whole key is missing, GetValue returns Nothing, which the next line covers.
            RetVal = My.Computer.Registry.GetValue(regkey, "Nom", "LorbeVo")
            ' Guards against Nothing so callers always get a non-null name.
            If RetVal Is Nothing Then RetVal = "LorbeVo"
        End If
        Return RetVal
    End Function
    ''' <summary>
    ''' Has two modes. With bJusteTextePourLog it returns a one-paragraph text and shows nothing.
    ''' Otherwise it builds step-by-step remedies, shows them in a modal form and returns
    ''' BDD.ErrorMessage. InitConnexionBDD calls it with bEvrotec False.
    ''' </summary>
    Public Shared Function AfficherMessageErreurClairConnexionBdd(dbName As String, IpServer As String, PortServer As String, bEvrotec As Boolean, bJusteTextePourLog As Boolean) As String
        Dim strNomComputer As String = Conversion.Convert.GetComputerName(IpServer)
        Dim MsgConnexion As String
        If bJusteTextePourLog Then
            MsgConnexion = "Impossible de se connecter à la base de données '" & dbName & "' "
            ' The computer name is added only when GetComputerName returned something different
            ' from the IP string given. A lookup that just echoes the IP adds no duplicate text.
            If strNomComputer <> IpServer Then
                MsgConnexion &= "sur l'ordinateur '" & strNomComputer & "' "
            End If
            MsgConnexion &= "(IP:" & IpServer & " Port:" & PortServer & ")" & vbCrLf & vbCrLf
            ' Ends with the error kept by BDD from the last connection attempt, so this must run
            ' right after that attempt.
            MsgConnexion &= BDD.ErrorMessage
            Return MsgConnexion
        End If
        Dim bInstallationRequise As Boolean = False
        ' An error text starting with "Installation requise" means the remedies below do not
        ' apply, so strSolutions stays empty and the form gets no steps.
        If BDD.ErrorMessage.StartsWith("Installation requise") Then
            bInstallationRequise = True
        End If
        Dim strSolutions As String = ""
        ' bEvrotec picks between two sets of steps for fixing the server address; the shared
        ' "Sinon" section follows both.
        If Not bInstallationRequise Then
            strSolutions &= "- Si votre serveur de données LorbeVo n'est pas l'ordinateur " & IIf(strNomComputer <> IpServer, "'" & strNomComputer & "' ", "") & "d'adresse IP " & IpServer & " :" & vbCrLf
            If bEvrotec Then
                strSolutions &= "     1. Ouvrir la barre de raccourcis LorbeVo (Ctrl + F5)" & vbCrLf
                strSolutions &= "     2. Cliquer sur 'Configuration EVROTEC' (bouton 14)" & vbCrLf
                strSolutions &= "     3. Saisir la bonne adresse IP de votre serveur dans la case 'Adresse IP Serveur'" & vbCrLf
                strSolutions &= "     4. Cliquer sur 'Enregistrer et Fermer'" & vbCrLf
            Else
                strSolutions &= "     1. Au lancement de LorbeVo, aller dans la fenêtre 'Options'" & vbCrLf
                strSolutions &= "     2. Saisir la bonne adresse IP de votre serveur dans la case 'Adresse IP'" & vbCrLf
                strSolutions &= "     3. Cliquer sur 'Ok'" & vbCrLf
            End If
            strSolutions &= vbCrLf
            strSolutions &= "- Sinon :" & vbCrLf
            strSolutions &= "   a. Vérifier votre connexion réseau" & vbCrLf
            strSolutions &= "   b. Si cela n'est pas suffisant, vérifier que le serveur de données est bien allumé, démarré. Pour cela :" & vbCrLf
            strSolutions &= "     1. Aller sur votre serveur de données LorbeVo (ordinateur " & IIf(strNomComputer <> IpServer, "'" & strNomComputer & "' ", "") & "d'adresse IP " & IpServer & ")" & vbCrLf
            strSolutions &= "     2. Une fois sur ce serveur, ouvrir la barre de raccourcis LorbeVo (Ctrl + F5)" & vbCrLf
            strSolutions &= "     3. Cliquer sur 'Administration' (bouton 7)" & vbCrLf
            strSolutions &= "     4. Dans le cadre 'Administration du serveur LorbeVo', vérifier que le service Base de données est 'Démarré'" & vbCrLf
            strSolutions &= "     5. Si il ne l'est pas, cliquer sur 'Démarrer'. Sinon cliquer sur 'Arrêter' puis sur 'Démarrer'."
        End If
        ' The form receives the raw parts as well as the built remedies, so it can lay them out
        ' itself.
        Dim ErreurConnexionBdd As New VELRELIA.Message.frmErreurConnexionBdd(dbName, IpServer, PortServer, bEvrotec, strNomComputer, strSolutions, BDD.ErrorMessage)

        ErreurConnexionBdd.ShowDialog()
        ' The return value is the same error text whether or not the dialog was shown.
        Return BDD.ErrorMessage
    End Function

#Region "Initialisation Globale"

    ''' <summary>
    ''' Appeler le sub InitGlobalConfig()
    ''' </summary>
    ''' <returns>True si pas de problèmes, False sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function InitGlobalConfigBasic() As Boolean
        ' Defaults to testing the connection.
        Return InitGlobalConfigBasic(True)
    End Function
    ''' <summary>
    ''' Defaults to showing error messages during the connection test.
    ''' </summary>
    Public Shared Function InitGlobalConfigBasic(ByVal VerifConnexion As Boolean) As Boolean
        Return InitGlobalConfigBasic(VerifConnexion, True)
    End Function
    ''' <summary>
    ''' Unlike InitGlobalConfigTS, a missing TS.CFG returns False with no message. Only EditionDir
    ''' is created here, not FilterDir. The connection test is optional.
    ''' </summary>
    Public Shared Function InitGlobalConfigBasic(ByVal VerifConnexion As Boolean, ByVal WithErrorMessage As Boolean) As Boolean
        ' ConfigDir must already be set by the caller's environment; it is not computed here.
        Dim ConfigFile As String = ConfigDir & "\TS.CFG"
        'vérift de l'existance du fichier CFG
        If Not System.IO.File.Exists(ConfigFile) Then
            'Aucun fichier CFG trouver, Pas d'initiailisation, on retourne False
            Return False
        End If

        'Initialisation du fichier de coniguration
        ConfigTS = New XMLConfig(ConfigFile)

        'Vérif si un dossier local est paramétré
        If ConfigTS.Value("sCheminLocal", "") = "" Then
            ' Defaults the local folder to the drive of the startup path. For example, a startup
            ' path of D:\Apps\x yields "D:\VELRELIA". The default is written back into the config.
            ConfigTS.SetValue("sCheminLocal", Application.StartupPath.Substring(0, 1) & ":\VELRELIA")
        End If
        'Recup du dossier local
        AppDir = ConfigTS.Value("sCheminLocal")
        ' EditionDir and FilterDir are always derived from AppDir, so changing sCheminLocal moves
        ' both.
        EditionDir = AppDir & "\Editions"
        FilterDir = AppDir & "\Filtres"

        'Creation du dossier local s'il n'existe pas
        Try
            ' CreateDirectory also creates the missing parent AppDir, so this one call sets up the
            ' local root.
            If Not (System.IO.Directory.Exists(EditionDir)) Then System.IO.Directory.CreateDirectory(EditionDir)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        'Test de connexion à la base
        If VerifConnexion Then
            ' Passes WithErrorMessage through so a silent start stays silent on connection failure
            ' too.
            If Not InitConnexionBDD(WithErrorMessage) Then Return False
        End If

        'Tout c'est bien passé, on retourne True
        Return True
    End Function

    ''' <summary>
    ''' Interactive start for the main application. It reads TS.CFG, sets the folders and opens the
    ''' trace, Memoire and basket files under AppDir. It does not test the database connection.
    ''' </summary>
    Public Shared Function InitGlobalConfigTS() As Boolean
        Dim ConfigFile As String = ConfigDir & "\TS.CFG"
        'vérift de l'existance du fichier CFG
        If Not System.IO.File.Exists(ConfigFile) Then
            'Aucun fichier CFG trouver, Pas d'initiailisation, on retourne False
            MessageBox.Show("Configuration incomplète." & _
                    vbCr & vbCr & _
                    "Veuillez compléter les paramètres de configuration", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returns before ConfigTS is assigned, so a later short InitConnexionBDD overload
            ' would read whatever ConfigTS held before.
            Return False
        End If

        'Initialisation du fichier de coniguration
        ConfigTS = New XMLConfig(ConfigFile)

        'Vérif si un dossier local est paramétré
        If ConfigTS.Value("sCheminLocal", "") = "" Then
            ' Same drive-letter default as InitGlobalConfigBasic.
            ConfigTS.SetValue("sCheminLocal", Application.StartupPath.Substring(0, 1) & ":\VELRELIA")
        End If
        'Recup du dossier local
        AppDir = ConfigTS.Value("sCheminLocal")
        EditionDir = AppDir & "\Editions"

        'Creation du dossier local s'il n'existe pas
        Try
            If Not (System.IO.Directory.Exists(EditionDir)) Then System.IO.Directory.CreateDirectory(EditionDir)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ' FilterDir here is AppDir\Filtres, while InitGlobalConfigEVROTEC uses a folder under
        ' Editions.
        FilterDir = AppDir & "\Filtres"

        'Trace du logiciel
        Variables.Trace = New FileRW(AppDir & "\Trace.txt")
        'Trace des Enregistrement
        Memoire = New FileRW(AppDir & "\Memoire.txt")
        'Fichier panier
        Variables.Panier = New Panier(AppDir & "\Panier.XML")

        'Creation du dossier local s'il n'existe pas
        Try
            ' FilterDir is created only after the trace, Memoire and basket objects are built. A
            ' failure here therefore still leaves those globals set.
            If Not (System.IO.Directory.Exists(FilterDir)) Then System.IO.Directory.CreateDirectory(FilterDir)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        'Tout c'est bien passé, on retourne True
        Return True
    End Function

    ''' <summary>
    ''' Uses the default config base name.
    ''' </summary>
    Public Shared Function InitGlobalConfigEVROTEC() As Boolean
        Return InitGlobalConfigEVROTEC("EVROTEC")
    End Function
    ''' <summary>
    ''' The argument may be a full path to an existing file, which is used as is, or a base name
    ''' resolved to ConfigDir\&lt;name&gt;.CFG. For example, "ABC" that is not a file becomes
    ''' ConfigDir\ABC.CFG. Sets the same shared AppDir and folders as the other InitGlobalConfig
    ''' methods and creates both folders. No connection test is made.
    ''' </summary>
    Public Shared Function InitGlobalConfigEVROTEC(ByVal FichierEvrotec As String) As Boolean
        'Variables Initiales EVROTEC
        Dim ConfigFile As String
        'Défini le nom du fichier
        If Not System.IO.File.Exists(FichierEvrotec) Then
            ' An empty argument falls back to the default base name.
            FichierEvrotec = IIf(FichierEvrotec = "", "EVROTEC", FichierEvrotec)
            ' When a non-default file is missing, the next check leaves through Exit Function,
            ' which returns the Boolean default False. For the default name, execution continues
            ' and builds an XMLConfig on the missing path.
            ConfigFile = ConfigDir & "\" & FichierEvrotec & ".CFG"
            'vérift de l'existance du fichier CFG
            If Not System.IO.File.Exists(ConfigFile) Then
                'Pas d'initiailisation, on retourne False
                If FichierEvrotec.ToUpper <> "EVROTEC" Then Exit Function
            End If
        Else
            ' An existing path is used directly without adding a .CFG suffix.
            ConfigFile = FichierEvrotec
        End If
        'Initialisation du fichier de coniguration
        ConfigEVROTEC = New XMLConfig(ConfigFile)

        'Vérif si un dossier local est paramétré
        If ConfigEVROTEC.Value("sCheminLocal", "") = "" Then
            ' This and the next three blocks write defaults for keys absent from the file, so
            ' later readers of ConfigEVROTEC always find a value.
            ConfigEVROTEC.SetValue("sCheminLocal", Application.StartupPath.Substring(0, 1) & ":\VELRELIA")
        End If
        'Recup du dossier local
        AppDir = ConfigEVROTEC.Value("sCheminLocal")

        'Vérif si un dossier de réseau est paramétré
        If ConfigEVROTEC.Value("sCheminReseau", "") = "" Then
            ConfigEVROTEC.SetValue("sCheminReseau", Application.StartupPath.Substring(0, 1) & ":\VELRELIA")
        End If

        ' A missing value is detected by comparing with "" and is stored as the Boolean True.
        If ConfigEVROTEC.Value("bCheminLocal", "") = "" Then
            ConfigEVROTEC.SetValue("bCheminLocal", True)
        End If

        If ConfigEVROTEC.Value("bCheminLocalement", "") = "" Then
            ConfigEVROTEC.SetValue("bCheminLocalement", True)
        End If

        ' EditionDir is set but FilterDir is assigned only after EditionDir exists, since
        ' FilterDir lies inside it.
        EditionDir = AppDir & "\Editions"

        'Creation du dossier local s'il n'existe pas
        Try
            If Not (System.IO.Directory.Exists(EditionDir)) Then System.IO.Directory.CreateDirectory(EditionDir)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' FilterDir is nested inside Editions here, unlike the TS and Basic variants.
        FilterDir = AppDir & "\Editions\Fitres"

        'Trace du logiciel
        Variables.Trace = New FileRW(AppDir & "\Trace.txt")
        'Trace des Enregistrement
        Memoire = New FileRW(AppDir & "\Memoire.txt")
        'Creation du dossier local s'il n'existe pas
        Try
            If Not (System.IO.Directory.Exists(FilterDir)) Then System.IO.Directory.CreateDirectory(FilterDir)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        'Tout c'est bien passé, on retourne True
        Return True
    End Function

    ''' <summary>
    ''' Start for the Vision program. It reads Vision.CFG into ConfigVision, sets AppDir and
    ''' connects using the IP and port from that file rather than from ConfigTS. No folders are
    ''' created.
    ''' </summary>
    Public Shared Function InitGlobalConfigVision() As Boolean
        Dim ConfigFile As String = ConfigDir & "\Vision.CFG"
        'vérift de l'existance du fichier CFG
        If Not System.IO.File.Exists(ConfigFile) Then
            'Aucun fichier CFG trouver, Pas d'initiailisation, on retourne False
            MessageBox.Show("Configuration incomplète." & _
                    vbCr & vbCr & _
                    "Veuillez compléter les paramètres de configuration", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Initialisation du fichier de coniguration
        ConfigVision = New XMLConfig(ConfigFile)

        'Vérif si un dossier local est paramétré
        If ConfigVision.Value("sCheminLocal", "") = "" Then
            ' Same drive-letter default for the local folder as the other configurations.
            ConfigVision.SetValue("sCheminLocal", Application.StartupPath.Substring(0, 1) & ":\VELRELIA")
        End If
        'Recup du dossier local
        AppDir = ConfigVision.Value("sCheminLocal")

        'Test de connexion à la base
        If Not InitConnexionBDD(ConfigVision.Value("sIpServerBDD"), ConfigVision.Value("sPortServerBDD")) Then Return False

        'Tout c'est bien passé, on retourne True
        Return True
    End Function

    ''' <summary>
    ''' Initialise et Charge les donnée nécessaires à TS_Service
    ''' </summary>
    ''' <param name="ErrorMessage">Message éventuel d'erreur</param>
    ''' <returns>True si pas de problèmes, False sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function InitGlobalConfigService(ByRef ErrorMessage As String) As Boolean
        'Initialiser ConfigTS et AppDir
        Dim ConfigFile As String = ConfigDir & "\TS.CFG"
        'vérif de l'existance du fichier CFG
        If Not System.IO.File.Exists(ConfigFile) Then
            'Aucun fichier CFG trouver, Pas d'initiailisation, on retourne False
            ErrorMessage = "Impossible de trouver le fichier '" & ConfigFile & "'"
            Return False
        End If
        'Initialisation du fichier de coniguration
        ConfigTS = New XMLConfig(ConfigFile)
        'Vérif si un dossier local est paramétré
        If ConfigTS.Value("sCheminLocal", "") = "" Then
            ConfigTS.SetValue("sCheminLocal", Application.StartupPath.Substring(0, 1) & ":\VELRELIA")
        End If
        'Recup du dossier local
        AppDir = ConfigTS.Value("sCheminLocal")

        'Tmp User
        User_Id = 1
        ' The service runs without a login, so user id 1 named "admin" is set before any step that
        ' reads User_Id. InitEtab is called later without rights, so no filter is applied.
        User_Nom = "admin"

        'TEST DE CONNEXION A LA BASE
        If Not InitConnexionBDD(ConfigTS.Value("sIpServerBDD"), ConfigTS.Value("sPortServerBDD"), False, GetDBName(), False) Then
            ' Pooling is False and messages are off because no user is present. The reported
            ' connection string has its password text replaced by asterisks before it goes into
            ' the error.
            ErrorMessage = "Impossible de se connecter à la base de données '" & BDD.ConnectionString.Replace("DB_PASSWORD", "**********") & "'"
            Return False
        End If

        'INIT FINAL
        Dim Message As String = ""
        ' Every step below signals failure by throwing. The single Catch turns any of them,
        ' including a missing "VersionBDD" key, into ErrorMessage and False.
        Dim VersionBDD As Integer = 0
        Try
            'LECTURE DES PARAMETER ET CONTROLE VERSION
            ListParametre = ZZZ_Parametre.GetAllParameters(BDD, True)

            ' The version must be an integer string. CInt on a non-numeric value throws and ends
            ' here with its message.
            VersionBDD = CInt(ListParametre("VersionBDD").Parametre_Valeur)
            ' Only state 0 (exactly the supported version) is accepted. Both "upgrade needed" and
            ' "software too old" abort, since the service cannot prompt.
            If GetEtatVersion(VersionBDD, Message) <> 0 Then Throw New Exception(Message)

            'Initialisation des variables
            InitAppliService()

            'INITIALISATION DES ETABLISSEMENTS ET DIVISION
            InitEtab()

            ' InitEtab reports query failures with a message box, not an exception, so
            ' BDD.ErrorMessage is checked explicitly afterwards.
            If BDD.ErrorMessage <> "" Then Throw New Exception(BDD.ErrorMessage)

            'Initialisation du proxy
            InitProxy()
        Catch ex As Exception
            ' The message of the first failing step is what the service receives.
            ErrorMessage = ex.Message
            Return False
        End Try

        'Tout c'est bien passé, on retourne True
        Return True
    End Function

    ''' <summary>
    ''' Initialisation des variables globales pour TS_Update
    ''' </summary>
    ''' <param name="_Soft">Soft</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function InitGlobalData(ByVal _Soft As String) As Boolean
        ' Defaults to loading establishments and divisions without the rights filter.
        Return InitGlobalData(_Soft, False)
    End Function
    ''' <summary>
    ''' Order matters. InitParametre fills ListParametre, which InitAppli reads for UseAccesPeage.
    ''' InitConfigGeneral must precede InitSemaine, which updates ConfigGeneral. With bDroits True,
    ''' ListDroits must already exist. Only a False from InitParametre stops the sequence; the other
    ''' steps report errors through message boxes.
    ''' </summary>
    Public Shared Function InitGlobalData(ByVal _Soft As String, ByVal bDroits As Boolean) As Boolean
        'Initialisation du dico des parametres
        If Not InitParametre() Then Return False

        'Initialisation de la configuration générale
        InitConfigGeneral()

        'Initialisation du dico des applications
        InitAppli()

        'Initialisation des semaines
        InitSemaine()

        'On actualise la liste des établissements
        InitEtab(bDroits)

        'On calcul le nombre de division
        InitDivision(bDroits)

        'Sauvegarde des info de connexion du soft
        SaveConnexion(_Soft)

        'Mise à jour de la clé WinTrust du registre Windows
        UpdateRegistre(_Soft)

        'Tout c'est bien passé, on retourne True
        Return True
    End Function
    ''' <summary>
    ''' Builds ListDroits for the current User_Id from all groups the user belongs to. The query
    ''' groups by right and particularity and takes the highest access type per group. Rows for the
    ''' same right are then folded into one clsDroit.
    ''' </summary>
    Public Shared Sub InitGlobalDroit()
        Dim strSql As String
        ' Grouping also by DroitGroupe_Particularite means a user in several groups can get
        ' several rows for one right. The loop below merges them.
        strSql = "SELECT DroitGroupe_Droit_Soft, "
        strSql += " MAX(DroitGroupe_Type_Acces) As DroitGroupe_Type_Acces, "
        strSql += " DroitGroupe_Particularite"
        strSql += " FROM TSF_DroitGroupe "
        strSql += " INNER JOIN TSF_UsersInGroupe ON TSF_DroitGroupe.GroupeUser_Id = TSF_UsersInGroupe.GroupeUser_Id "
        strSql += " WHERE TSF_UsersInGroupe.User_Id = " & User_Id
        strSql += " GROUP BY DroitGroupe_Droit_Soft, DroitGroupe_Particularite"

        'Exécution de la requete
        Dim Ds As New DataSet
        ' On failure ListDroits keeps its previous value, since the assignment at the end is
        ' skipped.
        If Not BDD.ExecuteSelect(strSql, "DroitGroupe", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim drRow As DataRow
        Dim dicoDroits As New Dictionary(Of Droit, clsDroit)
        Dim clDroit As clsDroit
        Dim leDroit As Droit
        ' Rows come back in no stated order, so which row of a duplicated right supplies TypeAcces
        ' is the first one met.
        For Each drRow In Ds.Tables(0).Rows
            leDroit = CInt(drRow("DroitGroupe_Droit_Soft"))
            clDroit = New clsDroit
            ' A repeated right is merged only for Etablissements_Autorises_Affichage. For any
            ' other right, later rows are ignored and the first row's TypeAcces and particularity
            ' stay.
            If dicoDroits.ContainsKey(leDroit) Then
                'si deja present on fusionne les particularitées
                If leDroit = Droit.Etablissements_Autorises_Affichage Then
                    ' The new row's particularity is read into a scratch clsDroit only to be
                    ' split; that object is not stored.
                    clDroit.Particularite = Conversion.Convert.SiDbNull(drRow("DroitGroupe_Particularite"), Conversion.Convert.RetourDbNull.ChaineVide)
                    Dim arrPart() As String = clDroit.Particularite.Split(","c)
                    Dim clDroitOld As clsDroit = dicoDroits(leDroit)
                    For Each id As String In arrPart
                        ' Appends each id not yet found in the stored comma list. For example,
                        ' stored "1,2" merged with a new "2,5" gives "1,2,5".
                        If clDroitOld.Particularite.IndexOf(id) = -1 Then
                            clDroitOld.Particularite &= "," & id
                        End If
                    Next
                    ' The merged object is written back under the same key.
                    dicoDroits(leDroit) = clDroitOld
                End If
            Else
                leDroit = CInt(drRow("DroitGroupe_Droit_Soft"))
                ' TypeAcces is assigned straight from the column, while a null particularity
                ' becomes an empty string.
                clDroit.TypeAcces = drRow("DroitGroupe_Type_Acces")
                clDroit.Particularite = Conversion.Convert.SiDbNull(drRow("DroitGroupe_Particularite"), Conversion.Convert.RetourDbNull.ChaineVide)
                dicoDroits.Add(leDroit, clDroit)
            End If
        Next
        ''dans le cas ou l'utilisateur appartient a plusieur groupe on regroupe les etab dans utilsateur qu'on filtre
        ListDroits = dicoDroits
    End Sub

    ''' <summary>
    ''' Initialisation des données de la configuration générale
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub InitConfigGeneral()
        ' Loads the general configuration and publishes it through the shared ConfigGeneral.
        ' InitSemaine and VerifVersionPatchBDD depend on this.
        Dim _ZZZ_Config As New ZZZ_Config(BDD)
        _ZZZ_Config.Charger()
        ConfigGeneral = _ZZZ_Config
    End Sub

    ''' <summary>
    ''' Initialisation des données établissement
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub InitEtab()
        ' Defaults to loading every establishment.
        InitEtab(False)
    End Sub
    ''' <summary>
    ''' Rebuilds four shared dictionaries keyed by establishment id, one entry per row of TSF_Etab.
    ''' With bDroits True, it is limited to the ids allowed for the user.
    ''' </summary>
    Public Shared Sub InitEtab(ByVal bDroits As Boolean)
        'Initialisation des données établissement
        'Exécution de la requete
        Dim Ds As New DataSet
        Dim strSql As String
        Dim drRow As DataRow

        strSql = "SELECT Etab_Id "
        strSql += "FROM TSF_Etab "
        If bDroits Then
            ' User ids -99 and 1 bypass the filter and see all establishments. Other users need
            ' ListDroits to contain Etablissements_Autorises_Affichage, or the Item lookup throws.
            If User_Id <> -99 AndAlso User_Id <> 1 Then
                strSql += "WHERE Etab_Id IN (" & ListDroits.Item(Droit.Etablissements_Autorises_Affichage).Particularite & ") "
            End If

        End If
        strSql += " ORDER BY Etab_Id "
        ' On query failure the method leaves before the dictionaries are replaced, so the previous
        ' lists stay in place.
        If Not BDD.ExecuteSelect(strSql, "Etab", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The dictionaries are recreated before the loop, so callers never see a mix of old and
        ' new entries once loading finishes.
        ListEtabConfig = New Dictionary(Of Long, TSF_EtabConfig)
        ListExploitSelf = New Dictionary(Of Long, TSF_ExploitSelf)
        ListConfigReserv = New Dictionary(Of Integer, RSV_Config)
        ListConfigCafet = New Dictionary(Of Integer, CFT_Config)
        Dim _RSV_Config As RSV_Config
        Dim _CFT_Config As CFT_Config
        Dim _TSF_EtabConfig As TSF_EtabConfig
        Dim _TSF_ExploitSelf As TSF_ExploitSelf
        For Each drRow In Ds.Tables("Etab").Rows
            'Chargement des configurations d'établissement
            _TSF_EtabConfig = New TSF_EtabConfig(BDD)
            ' Each config class loads itself from BDD. The key used is the Etab_Id the object
            ' holds after loading, not the row value.
            _TSF_EtabConfig.Charger(CInt(drRow("Etab_Id")))
            ListEtabConfig.Add(_TSF_EtabConfig.Etab_Id, _TSF_EtabConfig)
            'Chargement de l'exploitation LorbeVo
            _TSF_ExploitSelf = New TSF_ExploitSelf(BDD)
            _TSF_ExploitSelf.Charger(CInt(drRow("Etab_Id")))
            ListExploitSelf.Add(_TSF_ExploitSelf.Etab_Id, _TSF_ExploitSelf)
            'Chargement de la configuration Reservation
            _RSV_Config = New RSV_Config(BDD)
            _RSV_Config.Charger(CInt(drRow("Etab_Id")))
            ' Reservation and cafeteria configs are kept only when loading yielded a non-zero
            ' Etab_Id. An establishment without such a config is simply absent from these two
            ' lists.
            If _RSV_Config.Etab_Id <> 0 Then ListConfigReserv.Add(_RSV_Config.Etab_Id, _RSV_Config)
            'Chargement de la configuration Cafétéria
            _CFT_Config = New CFT_Config(BDD)
            _CFT_Config.Charger(CInt(drRow("Etab_Id")))
            If _CFT_Config.Etab_Id <> 0 Then ListConfigCafet.Add(_CFT_Config.Etab_Id, _CFT_Config)

        Next
    End Sub

    ''' <summary>
    ''' Initialisation des données division
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub InitDivision()
        InitDivision(False)
    End Sub
    ''' <summary>
    ''' Stores in NbDivTotal the number of divisions, optionally limited to the establishments the
    ''' user may see.
    ''' </summary>
    Public Shared Sub InitDivision(ByVal bDroits As Boolean)
        Dim Ds As New DataSet
        Dim strSql As String

        'Nombre total de divisions
        strSql = "SELECT COUNT(Division_Id) "
        strSql += "FROM TSF_Division "
        If bDroits Then
            ' Same bypass for users -99 and 1 as in InitEtab, with the same dependency on
            ' ListDroits.
            If User_Id <> -99 AndAlso User_Id <> 1 Then
                strSql += "WHERE Etab_Id IN (" & ListDroits.Item(Droit.Etablissements_Autorises_Affichage).Particularite & ") "
            End If
        End If

        If Not BDD.ExecuteSelect(strSql, "Div", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' COUNT always returns one row, so the first cell is read directly. A failed query leaves
        ' NbDivTotal unchanged.
        NbDivTotal = Ds.Tables(0).Rows(0)(0)
    End Sub

    ''' <summary>
    ''' Connexion à la base de données
    ''' </summary>
    ''' <returns>True si pas de problèmes, False sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function InitConnexionBDD() As Boolean
        ' The short overloads read IP and port from ConfigTS, which an InitGlobalConfig method
        ' must have loaded first.
        Return InitConnexionBDD(ConfigTS.Value("sIpServerBDD"), ConfigTS.Value("sPortServerBDD"))
    End Function
    ''' <summary>
    ''' Same as above but lets the caller silence the error dialogs.
    ''' </summary>
    Public Shared Function InitConnexionBDD(ByVal WithErrorMessage As Boolean) As Boolean
        Return InitConnexionBDD(ConfigTS.Value("sIpServerBDD"), ConfigTS.Value("sPortServerBDD"), WithErrorMessage)
    End Function

    ''' <summary>
    ''' Defaults to showing errors.
    ''' </summary>
    Public Shared Function InitConnexionBDD(ByVal IpServer As String, ByVal PortServer As String) As Boolean
        Return InitConnexionBDD(IpServer, PortServer, True)
    End Function
    ''' <summary>
    ''' The database name comes from the registry through GetDBName.
    ''' </summary>
    Public Shared Function InitConnexionBDD(ByVal IpServer As String, ByVal PortServer As String, ByVal WithErrorMessage As Boolean) As Boolean
        Dim DbName As String = GetDBName()
        Return InitConnexionBDD(IpServer, PortServer, WithErrorMessage, DbName)
    End Function
    ''' <summary>
    ''' Defaults to pooled connections; the service path passes False instead.
    ''' </summary>
    Public Shared Function InitConnexionBDD(ByVal IpServer As String, ByVal PortServer As String, ByVal WithErrorMessage As Boolean, ByVal dbName As String) As Boolean
        Return InitConnexionBDD(IpServer, PortServer, WithErrorMessage, dbName, True)
    End Function
    ''' <summary>
    ''' Empty user, password and encoding make the full overload apply its built-in defaults.
    ''' </summary>
    Public Shared Function InitConnexionBDD(ByVal IpServer As String, ByVal PortServer As String, ByVal WithErrorMessage As Boolean, ByVal dbName As String, ByVal Pooling As Boolean) As Boolean
        Return InitConnexionBDD(IpServer, PortServer, WithErrorMessage, dbName, Pooling, "", "", "")
    End Function
    ''' <summary>
    ''' Validates IP and port, builds the connection string with defaults, stores it in the shared
    ''' BDD and the address in IpBDD and PortBDD. It then tests the connection. IpBDD and PortBDD
    ''' are later used by the version messages and by the production-server check.
    ''' </summary>
    Public Shared Function InitConnexionBDD(ByVal IpServer As String, ByVal PortServer As String, ByVal WithErrorMessage As Boolean, ByVal dbName As String, ByVal Pooling As Boolean, ByVal UserName As String, ByVal Password As String, ByVal Encoding As String) As Boolean
        ''Vérification IP
        If Not Validate.IsValidIP(IpServer) Then
            ' Validation happens before BDD is touched, so an invalid IP leaves the previous
            ' connection string in place.
            If WithErrorMessage Then MessageBox.Show("Adresse IP du serveur de données non valide." & vbCr & "Vérifier les paramètres dans le menu Options", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Vérification Port
        If Not IsNumeric(PortServer) Then
            ' IsNumeric only checks the text can be read as a number; the value is inserted into
            ' the string as given.
            If WithErrorMessage Then MessageBox.Show("Port du serveur de données incorrect." & vbCr & "Vérifier les paramètres dans le menu Option", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        'Valeurs par défaut de la connexion
        If UserName = "" Then UserName = "postgres"
        ' Empty values for user, password and encoding are each replaced by a fixed default, so
        ' callers can pass "" to mean "standard".
        If Password = "" Then Password = "DB_PASSWORD"
        If Encoding = "" Then Encoding = "UNICODE"

        'Initialisation de la chaine de connexion
        Dim ConnectionString As String = String.Empty
        ' Pooling is written with Boolean.ToString, so the string reads "Pooling=True" or
        ' "Pooling=False".
        ConnectionString = "Server=" & IpServer & _
            ";Port=" & PortServer & _
            ";User Id=" & UserName & _
            ";Password=" & Password & _
            ";Database=" & dbName & _
            ";Encoding=" & Encoding & _
            ";Pooling=" & Pooling.ToString & _
            ";CommandTimeout=1200"

        'Affectation de la chaine de connexion
        BDD.ConnectionString = ConnectionString
        ' The string and address are stored before the test. After a failed test BDD still holds
        ' the new, unreachable settings.
        IpBDD = IpServer
        PortBDD = PortServer

        'Test de connexion à la base
        If Not BDD.IsConnectable Then
            ' The dialog form is used only when messages are on; the error text stays in
            ' BDD.ErrorMessage either way.
            If WithErrorMessage Then AfficherMessageErreurClairConnexionBdd(dbName, IpServer, PortServer, False, False)
            Return False
        End If

        ' IsVersionPostgreSqlOk returns True, so this check never stops the connection.
        If Not IsVersionPostgreSqlOk(WithErrorMessage) Then Return False

        'Tout c'est bien passé, on retourne True
        Return True
    End Function

    ''' <summary>
    ''' Initialise les applis (Service)
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub InitAppliService()
        ' Service variant of InitAppli. Any BDD error after a step is raised as an exception so
        ' InitGlobalConfigService can report it.
        ListAppli = New Dictionary(Of Integer, TSF_Appli)
        Dim enumItem As Integer
        Dim MsgError As String
        Dim _TSF_Appli As TSF_Appli
        ' Walks every value of the Appli enum. Its values arrive as Integer because enumItem is
        ' declared that way.
        For Each enumItem In [Enum].GetValues(GetType(Appli))
            ' Appli gives some ids under several names: each id is loaded once.
            If enumItem <> 0 AndAlso Not ListAppli.ContainsKey(enumItem) Then
                'Chargement de la config établissement
                _TSF_Appli = New TSF_Appli(BDD)
                ' Each application row is loaded by its enum id.
                _TSF_Appli.Charger(enumItem)
                ' Checked after every load so the first failing id stops the whole run with its
                ' error.
                If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.InitAppliService] " & BDD.ErrorMessage)
                ' An id that loaded no row (Appli_Id still 0) is left out of ListAppli.
                If _TSF_Appli.Appli_Id <> 0 Then ListAppli.Add(_TSF_Appli.Appli_Id, _TSF_Appli)
            End If
        Next

        MsgError = ""
        ' The second argument to ListeAppli is "6" only when the UseAccesPeage parameter is the
        ' text "False", otherwise empty. A missing UseAccesPeage key throws here.
        If ListParametre("UseAccesPeage").Parametre_Valeur = "False" Then MsgError = CStr(6)

        Try
            ' Each list is built from a fixed comma-separated set of application ids.
            ' BDD.ErrorMessage is checked after each one.
            ListAppliTarif = Liste.ListeAppli("1, 3, 6, 8, 15", MsgError)
            If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.InitAppliService.ListAppliTarif] " & BDD.ErrorMessage)

            ListAppliOpposition = Liste.ListeAppli("1, 3, 6, 8")
            If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.InitAppliService.ListAppliOpposition] " & BDD.ErrorMessage)

            ListAppliQuota = Liste.ListeAppli("1, 3, 5, 6, 8")
            If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.InitAppliService.ListAppliQuota] " & BDD.ErrorMessage)

            ListAppliReservation = Liste.ListeAppli("1, 3")
            If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.InitAppliService.ListAppliTarif] " & BDD.ErrorMessage)

            ListAppliAide = Liste.ListeAppli("1, 3")
            If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.InitAppliService.ListAppliAide] " & BDD.ErrorMessage)

            ListAppliAccesPermis = Liste.ListeAppli("1, 2, 3, 6, 8")
            If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.InitAppliService.ListAppliAccesPermis] " & BDD.ErrorMessage)

            ' LibBorne is built from the database in its constructor, hence the error check right
            ' after.
            ListLibBorne = New LibBorne
            If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.InitAppliService LibBorne] " & BDD.ErrorMessage)
        Catch ex As Exception
            ' Rethrows as a plain Exception carrying only the message, which is what reaches the
            ' service's ErrorMessage.
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Initialise les applis
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub InitAppli()
        ' Same loading as InitAppliService, but without the per-step error checks: a failing load
        ' leaves that entry out and execution continues.
        ListAppli = New Dictionary(Of Integer, TSF_Appli)
        Dim enumItem As Integer
        Dim MsgError As String
        Dim _TSF_Appli As TSF_Appli
        For Each enumItem In [Enum].GetValues(GetType(Appli))
            ' Appli gives some ids under several names: each id is loaded once.
            If enumItem <> 0 AndAlso Not ListAppli.ContainsKey(enumItem) Then
                'Chargement de la config établissement
                _TSF_Appli = New TSF_Appli(BDD)
                _TSF_Appli.Charger(enumItem)
                ' Only applications whose row was found are kept.
                If _TSF_Appli.Appli_Id <> 0 Then ListAppli.Add(_TSF_Appli.Appli_Id, _TSF_Appli)
            End If
        Next

        MsgError = ""
        ' Requires ListParametre, so InitParametre must have run first.
        If ListParametre("UseAccesPeage").Parametre_Valeur = "False" Then MsgError = CStr(6)
        ListAppliTarif = Liste.ListeAppli("1, 3, 6, 8, 15", MsgError)
        ListAppliOpposition = Liste.ListeAppli("1, 3, 6, 8")
        ListAppliQuota = Liste.ListeAppli("1, 3, 5, 6, 8")
        ListAppliReservation = Liste.ListeAppli("1, 3")
        ListAppliAide = Liste.ListeAppli("1, 3")
        ListAppliAccesPermis = Liste.ListeAppli("1, 2, 3, 6, 8")
        ' Replaces the shared LibBorne instance on every call.
        ListLibBorne = New LibBorne
    End Sub

    'Initialisation du dico des paramètres
    Public Shared Function InitParametre() As Boolean
        ' The function name is set to True up front, so reaching the end without an early Return
        ' yields True.
        InitParametre = True
        'Declaration des variable
        Dim Message As String = ""
        Dim ZZZ_Parametre As New ZZZ_Parametre(BDD)
        'Vérif la version de la base de donnée, et mise à jour dans le casaire
        'False renvoyé si l'utilisateur choisi de ne pas faire les mise à jour
        If Not VerifVersionBDD(ZZZ_Parametre) Then Return False
        'Chargement des paramètres de la base de donnée
        ListParametre = ZZZ_Parametre.GetAllParameters(BDD)
        ' Proxy settings depend on the parameters just loaded, so they are rebuilt here each time.
        InitProxy()
    End Function
    'Forme appelée par les programmes de synchronisation (TSSynchro*), messages compris
    Public Shared Function InitParametre(ByVal WithErrorMessage As Boolean) As Boolean
        ' Delegates to the parameterless form, so messages are shown whatever the flag says.
        Return InitParametre()
    End Function

    ''' <summary>
    ''' Initialisation des paramètres du proxy
    ''' </summary>
    Public Shared Function InitProxy() As Boolean
        ' Builds the HTTP proxy and then the FTP proxy from ListParametre in two independent
        ' blocks. A failure in one, such as a missing key, a non-integer port or a decryption
        ' error, sets only that proxy to Nothing. The function has no Return, so it yields False;
        ' callers here ignore the result.
        Try
            ' Only the exact text "False" disables the proxy; any other value, even an empty one,
            ' tries to build it.
            If ListParametre("ProxyUse").Parametre_Valeur = "False" Then
                Proxy = Nothing
            Else
                Dim proxyAddress As String = ListParametre("ProxyAddress").Parametre_Valeur
                Dim proxyPort As String = ListParametre("ProxyPort").Parametre_Valeur
                Dim proxyUser As String = ListParametre("ProxyUser").Parametre_Valeur
                Dim proxyPassword As String = ListParametre("ProxyPwd").Parametre_Valeur
                proxyPassword = Conversion.Convert.CrypteDecrypte.DecryptedData(proxyPassword)
                Dim proxyDomain As String = ListParametre("ProxyDomain").Parametre_Valeur
                ' Uses the host and port constructor of WebProxy. CInt throws for a non-numeric
                ' port and drops to the Catch.
                Proxy = New WebProxy(proxyAddress, CInt(proxyPort))
                ' Credentials are set only when a user name is given. A domain is added only when
                ' one is configured, otherwise the two-argument NetworkCredential is used.
                If proxyUser.Length > 0 Then
                    If proxyDomain.Length > 0 Then
                        Proxy.Credentials = New NetworkCredential(proxyUser, proxyPassword, proxyDomain)
                    Else
                        Proxy.Credentials = New NetworkCredential(proxyUser, proxyPassword)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any error leaves the application without an HTTP proxy rather than failing startup.
            Proxy = Nothing
        End Try

        ' The FTP proxy follows the same rules using the keys ending in "Ftp".
        Try
            If ListParametre("ProxyUseFtp").Parametre_Valeur = "False" Then
                ProxyFtp = Nothing
            Else
                Dim proxyAddress As String = ListParametre("ProxyAddressFtp").Parametre_Valeur
                Dim proxyPort As String = ListParametre("ProxyPortFtp").Parametre_Valeur
                Dim proxyUser As String = ListParametre("ProxyUserFtp").Parametre_Valeur
                Dim proxyPassword As String = ListParametre("ProxyPwdFtp").Parametre_Valeur
                proxyPassword = Conversion.Convert.CrypteDecrypte.DecryptedData(proxyPassword)
                Dim proxyDomain As String = ListParametre("ProxyDomainFtp").Parametre_Valeur
                ProxyFtp = New WebProxy(proxyAddress, CInt(proxyPort))
                If proxyUser.Length > 0 Then
                    If proxyDomain.Length > 0 Then
                        ProxyFtp.Credentials = New NetworkCredential(proxyUser, proxyPassword, proxyDomain)
                    Else
                        ProxyFtp.Credentials = New NetworkCredential(proxyUser, proxyPassword)
                    End If
                End If
            End If
        Catch ex As Exception
            ' As above, an error leaves no FTP proxy.
            ProxyFtp = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Advances the current week of a multi-week rotation once per calendar week. The change week
    ''' is stored in ZZZ_Config, so repeated startups in the same week do nothing.
    ''' </summary>
    Public Shared Sub InitSemaine()
        'Recherche des données
        Dim Ds As DataSet
        Dim Dr As DataRow
        ' A row comes back only when the rotation has more than one week and the last change week
        ' differs from this week or was never set.
        Dim strSql As String = "SELECT Config_Nb_Semaine, Config_Semaine_Actuel "
        strSql &= "FROM ZZZ_Config "
        strSql &= "WHERE Config_Nb_Semaine > 1 "
        ' The week number comes from DateTime.DateTime.GetWeekOfYear with Monday as first day. The
        ' same call is repeated below so stored and compared values match.
        strSql &= "AND (Config_Semaine_Changement <> " & DateTime.DateTime.GetWeekOfYear(Now, DayOfWeek.Monday) & " "
        strSql &= "OR Config_Semaine_Changement IS Null) "
        Ds = New DataSet
        If Not BDD.ExecuteSelect(strSql, "Config", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Only the first returned row drives the new week number.
        If Ds.Tables("Config").Rows.Count > 0 Then
            Dr = Ds.Tables("Config").Rows(0)
            ' The week wraps back to 1 after the last week. For example, with 3 weeks and current
            ' week 3, 4 exceeds 3 so the new week is 1; with current week 2 it becomes 3.
            Dim Semaine As Integer = CInt(Dr("Config_Semaine_Actuel")) + 1
            If Semaine > CInt(Dr("Config_Nb_Semaine")) Then Semaine = 1
            ' The change week is written with the new week, which is what keeps the SELECT above
            ' from matching again until next week.
            strSql = "UPDATE ZZZ_Config "
            strSql &= "SET "
            strSql &= "Config_Semaine_Actuel = " & Semaine & ", "
            strSql &= "Config_Semaine_Changement = " & DateTime.DateTime.GetWeekOfYear(Now, DayOfWeek.Monday) & " "
            If Not BDD.ExecuteUpdate(strSql) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Mirrors the database change in the already loaded ConfigGeneral, which must have
            ' been set by InitConfigGeneral.
            ConfigGeneral.ModifierSemaineActuelle(Semaine, DateTime.DateTime.GetWeekOfYear(Now, DayOfWeek.Monday))
        End If
    End Sub

    ''' <summary>
    ''' Vérification de la version de PostgreSql (toujours valide)
    ''' </summary>
    ''' <param name="WithErrorMessage"></param>
    ''' <remarks></remarks>
    Public Shared Function IsVersionPostgreSqlOk(ByVal WithErrorMessage As Boolean) As Boolean
        ' Returns True whatever the flag, so the connection is never refused on version grounds.
        Return True
    End Function

#End Region

#Region "Start Service TS"
    ''' <summary>
    ''' Starts the Windows service with the fixed name if it exists and is stopped. An administrator
    ''' starts it directly; other users go through an elevated "net start". Any failure shows a
    ''' notice through ServiceUI.exe under AppDir\BIN.
    ''' </summary>
    Public Shared Sub StartServiceTS()
        Try
            ' Enumerates every service on the machine and stops at the first name match; if none
            ' matches nothing happens.
            Dim services() As ServiceController = ServiceController.GetServices()
            Dim service As ServiceController
            For Each service In services
                If service.ServiceName = "LorbeVo" Then
                    ' A service that is running, starting or stopping is left alone.
                    If service.Status <> ServiceControllerStatus.Stopped Then Exit Sub
                    If Environnement.Environnement.IsAdmin() Then
                        service.Start()
                    Else
                        ' Elevation is delegated to the environment helper because
                        ' ServiceController.Start needs admin rights.
                        Environnement.Environnement.ExecuteCommandeEnTantQueAdmin("net", "start LorbeVo")
                    End If
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Try
                ' The notice program gets a numeric code and a quoted message as its arguments. A
                ' failure to launch it is swallowed so this method never throws.
                Process.Start(AppDir & "\BIN\ServiceUI.exe", CStr(11) & " ""Impossible de démarrer le service LorbeVo." & vbCrLf & "Vérifiez vos droits sur votre compte Windows.""")
            Catch
            End Try
        End Try
    End Sub
#End Region

#Region "Sauvegarde de la connexion"

    ''' <summary>
    ''' Records this workstation in ZZZ_Pc by host name, with the last connection time, IP and MAC
    ''' address, and flags which program connected. Development machines are skipped.
    ''' </summary>
    Public Shared Sub SaveConnexion(ByVal _Soft As String)
        ' The DNS host name is the row key, so renaming a machine creates a new row.
        Dim NomPc As String = Dns.GetHostName
        'Exception pour les développements
        If Data.IsPcDeveloppement(NomPc) Then Exit Sub
        Dim Ds As DataSet
        'Recherche le Pc dans la base
        Dim strSql As String = "SELECT * "
        ' The name goes through ToTxtBDD for quoting, whereas the IP and MAC below are wrapped in
        ' single quotes directly.
        strSql &= "FROM ZZZ_Pc "
        strSql &= "WHERE Pc_Nom = " & Conversion.Convert.ToTxtBDD(NomPc) & " "
        Ds = New DataSet
        If Not BDD.ExecuteSelect(strSql, "PC", Ds) Then
            'Erreur lors de l'exécution de la requete
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' An existing row is updated; otherwise a new one is inserted.
        If Ds.Tables("PC").Rows.Count > 0 Then
            strSql = "UPDATE ZZZ_Pc"
            strSql &= " SET "
            ' The comparison is case-insensitive ("self", "SELF" and "Self" all match). Only the
            ' matching flag is set to True; the others keep their stored value. An unknown _Soft
            ' sets no flag and still updates the time and addresses.
            Select Case _Soft.ToLower
                Case "Self".ToLower
                    strSql &= "Pc_Self = True, "
                Case "Centrale".ToLower
                    strSql &= "Pc_Centrale = True, "
                Case "Kiosk".ToLower
                    strSql &= "Pc_Kiosk = True, "
            End Select
            strSql &= " Pc_Connexion = " & Conversion.Convert.ToDateBDD(Now) & ", "
            strSql &= " Pc_IpAddress = '" & Environnement.Environnement.GetIpAdresse & "',"
            strSql &= " Pc_MacAddress = '" & Environnement.Environnement.GetMacAdresse & "'"
            strSql &= " WHERE Pc_Nom = " & Conversion.Convert.ToTxtBDD(NomPc) & " "
            If Not BDD.ExecuteUpdate(strSql) Then
                'Erreur lors de l'exécution de la requete
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            ' For a new row, exactly one flag is True for a known program.
            strSql = "INSERT INTO ZZZ_Pc "
            strSql &= " (Pc_Self, Pc_Centrale, Pc_Kiosk, Pc_Nom, Pc_Connexion, Pc_IpAddress, Pc_MacAddress"
            strSql &= " ) VALUES ("
            Select Case _Soft.ToLower
                Case "Self".ToLower
                    strSql &= "True, "
                    strSql &= "False, "
                    strSql &= "False, "
                Case "Centrale".ToLower
                    strSql &= "False, "
                    strSql &= "True, "
                    strSql &= "False, "
                Case "Kiosk".ToLower
                    strSql &= "False, "
                    strSql &= "False, "
                    strSql &= "True, "
                ' Any other program name, such as the "TS" passed by SaveCfg, inserts the row with
                ' all three flags False.
                Case Else
                    strSql &= "False, "
                    strSql &= "False, "
                    strSql &= "False, "

            End Select
            strSql &= Conversion.Convert.ToTxtBDD(NomPc) & ", "
            strSql &= Conversion.Convert.ToDateBDD(Now) & ", "
            strSql &= "'" & Environnement.Environnement.GetIpAdresse & "', "
            strSql &= "'" & Environnement.Environnement.GetMacAdresse & "' "
            strSql &= ")"
            If Not BDD.ExecuteInsert(strSql) Then
                'Erreur lors de l'exécution de la requete
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
    End Sub

#End Region

#Region "Enregistrement du fichier CFG"

    ''' <summary>
    ''' Enregistre un fichier
    ''' </summary>
    ''' <param name="_FichierCfg"></param>
    ''' <remarks></remarks>
    Public Shared Sub SaveCfg(ByVal _FichierCfg As String)
        ' Stores a copy of a config file as binary data in ZZZ_PcCfg, tied to this workstation.
        ' The ZZZ_Pc row is created first if needed. Nothing happens for a missing file or a
        ' development machine.
        If Not System.IO.File.Exists(_FichierCfg) Then Exit Sub
        Dim NomPc As String = Dns.GetHostName
        'Exception pour les développements
        If Data.IsPcDeveloppement(NomPc) Then Exit Sub

        Dim Ds As DataSet
        'Recherche le Pc dans la base
        Dim strSql As String = "SELECT * "
        strSql &= "FROM ZZZ_Pc "
        strSql &= "WHERE Pc_Nom = " & Conversion.Convert.ToTxtBDD(NomPc) & " "
        Ds = New DataSet
        If Not BDD.ExecuteSelect(strSql, "PC", Ds) Then
            'Erreur lors de l'exécution de la requete
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' When the workstation is unknown, SaveConnexion("TS") inserts it with all program flags
        ' False. The same query is then run again to confirm the row now exists.
        If Ds.Tables("PC").Rows.Count = 0 Then
            'Pc absent de la base : on le crée
            SaveConnexion("TS")
            ' A fresh DataSet is needed; reusing the old one would keep the empty "PC" table.
            Ds = New DataSet
            If Not BDD.ExecuteSelect(strSql, "PC", Ds) Then
                'Erreur lors de l'exécution de la requete
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        ' If the row still does not exist, for instance because SaveConnexion skipped or failed,
        ' nothing is saved.
        If Ds.Tables("PC").Rows.Count = 0 Then Exit Sub
        strSql = "INSERT INTO ZZZ_PcCfg "
        strSql &= " (PcCfg_Id, Pc_Nom, PcCfg_Nom, PcCfg_Date_Modif, PcCfg_Data"
        strSql &= " ) VALUES ("
        ' The id comes from the database function NextId for this table, not from the client.
        strSql &= " NextId('ZZZ_PcCfg'), "
        strSql &= Conversion.Convert.ToTxtBDD(NomPc) & ", "
        strSql &= Conversion.Convert.ToTxtBDD(System.IO.Path.GetFileName(_FichierCfg)) & ", "
        ' The file's own last write time is stored, not the save time.
        strSql &= Conversion.Convert.ToDateBDD(System.IO.File.GetLastWriteTime(_FichierCfg)) & ", "
        ' The file content is bound to this named parameter by InsertBinaryData instead of being
        ' written into the SQL text.
        strSql &= " :dataByte "
        strSql &= ")"
        ' Each call inserts a new row; earlier copies of the same file are not replaced.
        If Not BDD.InsertBinaryData(_FichierCfg, ":dataByte", strSql) Then
            'Erreur lors de l'exécution de la requete
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

#End Region
#Region "Fonction double"

    ''Double de clef HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\WinTrust\Trust Providers\Software Publishing, 
    ''clef: State
    ''valeur: 146944

    Private Shared Sub UpdateRegistre(ByVal soft As String)

        ' Reads the State value of the key named below and writes the fixed value when they
        ' differ. A missing value reads as 0 and is therefore written. Any registry error is
        ' swallowed so startup continues. The soft argument takes no part.
        Try
            Dim regkey As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\WinTrust\Trust Providers\Software Publishing\"
            Dim regvalue As Integer = My.Computer.Registry.GetValue(regkey, "State", 0)
            ' Writing only on difference avoids a registry write on every start.
            If regvalue <> 146944 Then
                My.Computer.Registry.SetValue(regkey, "State", 146944)
            End If

        Catch
        End Try
    End Sub

#End Region

#Region "Versions"

#Region "Verif"
    ''' <summary>
    ''' Uses a new parameter object bound to the shared BDD.
    ''' </summary>
    Public Shared Function VerifVersionBDD() As Boolean
        Return VerifVersionBDD(New ZZZ_Parametre(BDD))
    End Function
    ''' <summary>
    ''' Turns the state from GetEtatVersion into user actions. On -1 the user confirms, then the
    ''' database is upgraded unless it is the protected production server. On 1 the user is told the
    ''' software is too old and an installer or update check is started. Only state 0, or a
    ''' completed upgrade, returns True.
    ''' </summary>
    Public Shared Function VerifVersionBDD(ByVal ZZZ_Parametre As ZZZ_Parametre) As Boolean
        Dim Message As String = ""
        'Verif de la version de la BDD
        Dim Etat As Integer = GetEtatVersion(ZZZ_Parametre, Message)
        Select Case Etat
            Case -1
                'Base de données à mettre à jour, on demande confirmation
                Dim Rep As DialogResult = MessageBox.Show(Message, "La structure de la base de données a changé.", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                ' The dialog's default button is No, so pressing Enter refuses the upgrade and the
                ' caller gets False.
                If Rep <> Windows.Forms.DialogResult.Yes Then
                    Return False
                Else
                    ' Lets the dialog finish repainting before the upgrade starts.
                    Application.DoEvents()
                    ' Uses IpBDD, set by InitConnexionBDD, so a connection must have been
                    ' configured before this check.
                    If Data.IsIpTeamBoxVelreliaProd(IpBDD) Then
                        MessageBox.Show("Vous utilisez une TeamBox réservée au service Production de la Société LorbeVo." & vbCrLf & "Il est interdit d'en changer la version.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ' The upgrade starts from the version GetEtatVersion just loaded into this
                    ' parameter object.
                    If Not DataBase.UpgradeDataBase(CInt(ZZZ_Parametre.Parametre_Valeur)) Then
                        MessageBox.Show("Mise à jour de la base de données impossible.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    'OUVRIR LE LOGICIEL
                    Dim zzz_config As New ZZZ_Config(BDD)
                    ' The configuration is reloaded into a local object only; the shared
                    ' ConfigGeneral is not changed here.
                    zzz_config.Charger()
                End If
            ' State 1 always returns False after the notice, whatever the installer or update
            ' check does.
            Case 1
                Dim _SurFormMsgBox2 As New VELRELIA.Message.MessageBox
                ' The notice closes by itself after this delay, so an unattended start is not
                ' blocked.
                _SurFormMsgBox2.TimeBeforeClose = 10
                'Base de données plus récente que le logiciel, mise à jour du logiciel nécessaire
                _SurFormMsgBox2.Show(Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)

                'Vérification de l'exploitation versus le numéro de version
                If CDbl(ZZZ_Parametre.Parametre_Valeur) >= 55 Then

                    ' Reached when the stored version, read as a Double, is 55 or more. This is
                    ' the usual case for state 1, since that state means the version is above 54.
                    LancerSetupDepuisTeamBox()
                Else
                    ' Reached only when CDbl gives less than 55 although CInt rounded above 54.
                    ' For example, "54.6" gives CInt 55 (state 1) but CDbl 54.6.
                    CheckUpdateDispo("", True)
                End If
                ' Tells InitParametre to stop, so InitGlobalData returns False.
                Return False
        End Select
        ' States 0 and a completed -1 upgrade end here.
        Return True
    End Function
#End Region
#Region "Verif Autres"

    ''' <summary>
    ''' Loads one named parameter and adds it to the shared ListParametre. A database error becomes
    ''' an exception. Dictionary.Add throws if the name is already present.
    ''' </summary>
    Private Shared Sub ChargerParametre(ByVal sNomParam As String)
        Dim _ZZZ_Parametre As New ZZZ_Parametre(BDD)
        _ZZZ_Parametre.Charger(sNomParam)
        If BDD.ErrorMessage <> "" Then Throw New Exception("[GlobalInit.ChargerParametre] " & BDD.ErrorMessage)
        ' The key is the name stored in the loaded object, not the requested name.
        ListParametre.Add(_ZZZ_Parametre.Parametre_Nom, _ZZZ_Parametre)
    End Sub

    ''' <summary>
    ''' Loads the "VersionBDD" parameter into the given object, which callers then reuse for the
    ''' upgrade, and compares it.
    ''' </summary>
    Private Shared Function GetEtatVersion(ByVal ZZZ_Parametre As ZZZ_Parametre, ByRef Message As String) As Integer
        'Chargement de la version 
        ZZZ_Parametre.Charger("VersionBDD")
        'Verif pour tout les version de la base de donnée
        Return GetEtatVersion(CInt(ZZZ_Parametre.Parametre_Valeur), Message)
    End Function

    ''' <summary>
    ''' Returns -1 for "upgrade needed", 1 for "software too old" and 0 for a match, with a text for
    ''' the user in Message. The supported version is 54, so for example 53 gives -1, 55 gives 1 and
    ''' 54 gives 0.
    ''' </summary>
    Private Shared Function GetEtatVersion(ByVal VersionBDD As Integer, ByRef Message As String) As Integer
        Dim msg As String = ""
        Dim NomBdd As String = GetDBName()
        ' A pending database error also yields -1, with the error text as Message, so
        ' VerifVersionBDD shows that text in its upgrade prompt.
        If BDD.ErrorMessage <> "" Then
            Message = BDD.ErrorMessage
            Return -1
        End If
        ' The message includes server address and port from IpBDD and PortBDD.
        If VersionBDD < 54 Then
            msg = "Votre base de données '" & NomBdd & "' va être mise à jour" & vbCrLf & _
                "sur le serveur: " & IpBDD & ":" & PortBDD & vbCrLf & vbCrLf
            msg &= "Cette opération peut durer 1 minute ou 2." & vbCrLf
            msg &= "Voulez-vous continuer ?" & vbCrLf & vbCrLf
            Message = msg
            Return -1
        ElseIf VersionBDD > 54 Then
            ' The wording announces that an update search follows, which VerifVersionBDD then
            ' starts.
            msg = "La structure de la base de données '" & NomBdd & "' a évolué." & vbCrLf
            msg &= "Cette version de LorbeVo n'est pas compatible avec ces changements." & vbCrLf & vbCrLf
            msg &= "Veuillez installer la dernière version de LorbeVo." & vbCrLf & vbCrLf
            msg &= "Le logiciel va maintenant rechercher une mise à jour sur le réseau."
            Message = msg
            Return 1
        End If
        'Version OK
        Return 0
    End Function

    ''' <summary>
    ''' Installs a newer program version from the database server's share. It stops the update
    ''' helpers, copies the installer folder locally behind a tray popup, keeps a copy of an older
    ''' TS.CFG, and then starts Setup.exe. Any error shows a message naming the server address.
    ''' </summary>
    Private Shared Sub LancerSetupDepuisTeamBox()
        ' The placeholder text stays in the error message if reading the server address from
        ' ConfigTS fails.
        Dim IpTeamBox As String = "Fichier TS.cfg incorrect ou non lu"
        Try
            ' The wait cursor covers the possibly long copy; Finally restores it on every path.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            IpTeamBox = ConfigTS.Value("sIpServerBDD")
            Dim popupDownloadSetup As VELRELIA.Message.frmPopupTray
            ' The installer is copied into this fixed local folder and started from there.
            Dim cheminInstall As String = "C:\VELRELIA\Temp\InstallV4"

            'Kill des liens éventuels entre le setup et TS
            Try
                ' Helper programs that could hold the installed files are stopped first; failures
                ' here are ignored.
                If Environnement.Environnement.IsAppliRunning("TSVersion") Then Environnement.Environnement.StopAppli("TSVersion")
                If Environnement.Environnement.IsAppliRunning("TSUpdate") Then Environnement.Environnement.StopAppli("TSUpdate")
                If Environnement.Environnement.IsAppliRunning("TSMaj") Then Environnement.Environnement.StopAppli("TSMaj")
            Catch ex As Exception
            End Try

            'On va chercher le Setup sur le serveur installateur
            If Not Samba.Connecter("\\" & IpTeamBox & "\download", "SHARE_USER", "WORKGROUP", "SHARE_PASSWORD") Then
                ' The share must be reachable before the copy, otherwise the outer Catch shows the
                ' error message.
                Throw New Exception("Erreur d'ouverture de la connexion au partage de la TEAM-Box.")
            End If
            ' The popup has no auto-close, so it stays up until Close is called after the copy.
            popupDownloadSetup = New VELRELIA.Message.frmPopupTray
            popupDownloadSetup.PopupTitle = "LorbeVo : Mise à jour"
            popupDownloadSetup.TimeBeforeClose = 0
            popupDownloadSetup.DisplayMode = VELRELIA.Message.PopupTrayDisplayMode.Message
            popupDownloadSetup.PopupText = "Téléchargement de l'outil d'installation en cours." & vbCrLf & "Cela peut durer plusieurs minutes." & vbCrLf & "Veuillez patienter ..."
            popupDownloadSetup.Position = VELRELIA.Message.PopupTrayPosition.BottomLeft
            popupDownloadSetup.Show()
            ' Copies the whole installer folder; the third argument is passed as True.
            IO.File.CopyDir("\\" & IpTeamBox & "\download\install\DerniereVersionTS", cheminInstall, True)
            popupDownloadSetup.Close()
            'Copier le fichier TS.cfg dans c:\velrelia pour une future maj
            Try
                ' The local config folder is created if needed so the setup can find a TS.CFG
                ' there.
                Dim repertoiretmp As String = "C:\VELRELIA\Config"
                If Not System.IO.Directory.Exists(repertoiretmp) Then
                    System.IO.Directory.CreateDirectory(repertoiretmp)
                End If
                ' The older TS.CFG is looked for under the common application data folder.
                Dim NomFichierAncienselfCfg As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "LorbeVo\TS.CFG")
                Dim NomFichierselfCfg As String = System.IO.Path.Combine(repertoiretmp, "TS.CFG")
                ' The old file is copied only when no TS.CFG exists yet in the target, so an
                ' existing one is never overwritten. Errors are ignored.
                If System.IO.File.Exists(NomFichierAncienselfCfg) Then
                    If Not System.IO.File.Exists(NomFichierselfCfg) Then
                        'Pas encore de TS.CFG mais ancien TS.CFG dispo
                        'On le copie pour sauver une eventuelle migration
                        System.IO.File.Copy(NomFichierAncienselfCfg, NomFichierselfCfg)
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Setup starts only after all steps above succeed.
            Environnement.Environnement.RunAppli(cheminInstall & "\Setup.exe")
        Catch ex As Exception
            ' Tells the user to install from removable media and includes the exception text.
            MessageBox.Show("Erreur lors du lancement du setup depuis la TEAM-Box ayant l'adresse IP '" & IpTeamBox & "'." & vbCrLf & vbCrLf & "Vous devez installer la nouvelle version de LorbeVo à l'aide du CD-ROM." & vbCrLf & vbCrLf & "Détail : " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether the setup started or failed.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Brings the "VersionBDDPatch" parameter up to the target patch number 1901011200 by calling
    ''' DataBase.PatchBDD repeatedly. It returns True when already there or after patching, and
    ''' False on refusal, the production-server block or any error.
    ''' </summary>
    Private Shared Function VerifVersionPatchBDD() As Boolean
        ' Starting point used when the stored patch number is empty.
        Dim PatchBddVersion As Long = 1901011000 'Tout premier patch de l'année (version 1901011000)
        Dim NumVersionBddDansTable As String = ""
        Dim msg As String
        Try

            Dim ZZZ_Parametre As New ZZZ_Parametre(BDD)
            ' A missing parameter leaves Parametre_Valeur as loaded by ZZZ_Parametre; an empty
            ' value is handled by the next test.
            ZZZ_Parametre.Charger("VersionBDDPatch")
            NumVersionBddDansTable = ZZZ_Parametre.Parametre_Valeur
            ' Any stored value other than the target triggers patching, including a larger one. A
            ' non-numeric value makes Long.Parse throw, which the Catch turns into False.
            If NumVersionBddDansTable = "" OrElse Long.Parse(NumVersionBddDansTable) <> 1901011200 Then
                'if txt = "" then le champ est vide et on doit alors lancer la 1ere synchro de l'année
                If NumVersionBddDansTable <> "" Then PatchBddVersion = Long.Parse(NumVersionBddDansTable)
                ' The general configuration is loaded because Resto.GetRepas below is evaluated
                ' against it.
                InitConfigGeneral()
                ' When the current usage is Usage.Tous, the confirmation dialog is skipped and the
                ' patch runs directly.
                Dim UsageRepas As Usage = Resto.GetRepas(Appli.Self, Now)
                msg = "Le patch de la base de données (V" & CStr(1901011200L) & ") va s'appliquer sur " & vbCrLf & _
                    "sur le serveur: " & IpBDD & ":" & PortBDD & vbCrLf & vbCrLf
                msg &= "Cette opération peut durer 1 minute ou 2." & vbCrLf
                msg &= "Voulez-vous continuer ?" & vbCrLf & vbCrLf
                'Il faut lancer une maj de la BDD
                If UsageRepas = Usage.Tous OrElse MessageBox.Show(msg, "Patch sur la base de données.", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' Lets the dialog finish repainting before patching starts.
                    Application.DoEvents()
                    ' Same production-server block as in VerifVersionBDD, based on IpBDD.
                    If Data.IsIpTeamBoxVelreliaProd(IpBDD) Then
                        MessageBox.Show("Vous utilisez une TeamBox réservée au service Production de la Société LorbeVo." & vbCrLf & "Il est interdit d'en changer la version.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    'On applique tous les patchs de PatchBddVersion +1 à 1er synchro de l'année en cours à ce jour 1901011000 à 1901011200
                    Do
                        ' PatchBDD returns the number it reached. The loop adds one and goes on
                        ' until the value passes the target. The Do…Loop While runs at least once,
                        ' so a stored value already past the target still gets one PatchBDD call.
                        PatchBddVersion = DataBase.PatchBDD(PatchBddVersion)
                        PatchBddVersion += 1
                    Loop While PatchBddVersion <= 1901011200
                    'On corrige le mode de Sync si il etait a Tel et pas a jour car en MA et restée à 19
                    If Not DataBase.CorrigerModeSynchro(False) Then Return False
                    ' A successful run is recorded as a maintenance event with the target patch
                    ' number.
                    Evenement.SetEvenSoft(Acte.Maintenance_base_de_donnees, "Mise à jour base de données, patch V" & CStr(1901011200L))
                    Return True
                End If
                Return False
            Else
                '1er patch OK donc les autres aussi et sinon on aura une mise à jour propre et rapide en 1903
                Return True
            End If
        Catch ex As Exception
            Try
                ' The event and trace entries record PatchBddVersion as reached when the error
                ' happened. Failures while logging are swallowed so False is still returned.
                Evenement.SetEvenSoft(Acte.Maintenance_base_de_donnees, "Erreur lors de la mise à jour BDD, patch V" & PatchBddVersion & ": " & ex.Message)
                Variables.Trace.AddToLogFile("Erreur mise à jour BDD patch V" & PatchBddVersion & ": " & ex.Message)
            Catch
            End Try
            ' Any error during the patch or while reading the version ends here.
            Return False
        End Try

    End Function
#End Region
#End Region

End Class
