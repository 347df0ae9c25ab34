' Starts the import program in one of two modes and, in the unattended mode, turns command-line
' switches into settings on the shared oImport object before loading, checking and importing the
' file. Main picks the mode by scanning the arguments. The interactive mode authenticates the
' user, checks import rights and hands control to frmMain. The command-line mode runs
' LigneDeCommande, LoadData and ImportData_ParLigneDeCommande in that order and returns 0 only
' when all three succeed. Each GetLC_ parser first stores a sentinel such as -1 in its oImport
' property and returns False to stop the run; several read properties set by earlier parsers, so
' their call order matters, and failures are shown in a message box and written to LogImport.txt
' through Trace.
Option Explicit On

Imports VELRELIA.Global
Imports System.IO
Imports VELRELIA.IO
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage

Friend Module modMain
    ''' <summary>
    ''' Each resource manager reads one named resource set from the assembly that defines
    ''' Ressources. In this module, rmMessageGlobal supplies the access-denied text, rmMessage the
    ''' field-selection errors in LoadData, and rmUsage the display text of the Aucun usage entry.
    ''' </summary>
    Public rmMessageGlobal As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources).Assembly)
    Public rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources).Assembly)
    Public rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_Import", GetType(Ressources).Assembly)
    Public rmAppli As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(Ressources).Assembly)
    Public rmChampsDispo As New System.Resources.ResourceManager("VELRELIA.Ressources.ChampsDispo", GetType(Ressources).Assembly)
    Public rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_Import", GetType(Ressources).Assembly)
    Public EscapeDown As Boolean = False
    Public ListeHoteReconnu As String = String.Empty
    Public ListeHoteDoublon As String = String.Empty
    ''' <summary>
    ''' Shared import state. LigneDeCommande fills its settings, LoadData builds its tables and
    ''' ImportData_ParLigneDeCommande runs the import from them. Main creates it before any parser
    ''' touches it.
    ''' </summary>
    Public WithEvents oImport As ImportData
    ''' <summary>
    ''' Module-level structure value, so assigning its fields updates this copy directly.
    ''' ImportData_ParLigneDeCommande zeroes its counters before each command-line import.
    ''' </summary>
    Public cptFiche As CompteurFiche
    Public Const DIV_NULL As String = " Sans division"
    Public Const AUCUNE_SELECTION As String = "***Pas de selection***"

    ''' <summary>
    ''' Returns the process exit code: -1 when the command-line import fails or help is shown, and 0
    ''' when it succeeds. The interactive path leaves the default 0 and instead runs the message
    ''' loop until frmMain closes.
    ''' </summary>
    Function Main() As Integer
        Dim f As frmMain
        Dim ListeArgs() As String
        Dim sArgs As String

        'Récupération de la config dans le fichier .INI
        VELRELIA.Global.GlobalInit.InitGlobalConfigBasic()

        ' Element 0 is the program path, so user arguments start at index 1.
        ListeArgs = System.Environment.GetCommandLineArgs

        ' Initialisation de l'objet principal
        oImport = New ImportData

        ' A single import or help switch anywhere in the arguments selects unattended mode. Help
        ' switches take this path so that LigneDeCommande can show the usage form.
        oImport.ParLigneDeCommande = False
        For Each sArgs In ListeArgs
            If sArgs = "-import" OrElse sArgs = "-i" OrElse sArgs = "-?" OrElse sArgs = "/?" OrElse sArgs = "-help" Then
                oImport.ParLigneDeCommande = True
                Exit For
            End If
        Next

        ' The log is opened before the branch, so both modes and every parser failure can write to
        ' LogImport.txt beside the executable.
        Trace = New FileRW(Application.StartupPath & "\LogImport.txt")

        If oImport.ParLigneDeCommande Then
            ' Demarrage par la ligne de commande
            VELRELIA.Global.GlobalInit.InitConfigGeneral()
            VELRELIA.Global.GlobalInit.InitParametre()
            VELRELIA.Global.GlobalInit.InitAppli()

            ' The command-line path runs without a login, under a fixed user id and name.
            User_Id = -99
            User_Nom = "HYPER"

            VELRELIA.Global.GlobalInit.InitEtab(False)
            ' Pessimistic default: the exit code becomes 0 only after parsing, loading and
            ' importing all succeed.
            Main = -1
            If LigneDeCommande(ListeArgs) Then
                If LoadData() Then
                    ' frmMain is created only after LoadData, and fMain is assigned before the
                    ' import step runs.
                    f = New frmMain
                    fMain = f

                    ' Import des fiches
                    If ImportData_ParLigneDeCommande() Then
                        Main = 0
                    End If
                End If
            End If
            ' Ends the application whatever the outcome; the exit code is already stored in Main.
            Application.Exit()
        Else
            ' Demarrage normal
            Application.EnableVisualStyles()
            ' In interactive mode a caller can pass the user id and name as the first two
            ' arguments. With any argument present, index 1 must convert to an integer and index 2
            ' must exist.
            If ListeArgs.Length > 1 Then
                User_Id = CInt(ListeArgs(1))
                User_Nom = ListeArgs(2)
            End If

            ' When no id was supplied, a login is requested. An id of 0 returned from it means no
            ' user, and the program exits.
            If User_Id = 0 Then
                User_Id = VELRELIA.Passe.Passe.GetUser(ConfigTS)

                If User_Id = 0 Then
                    Application.Exit()
                    Exit Function
                End If
            End If

            ' Initialisation mode connecté ou non
            ' en mode commande, le code est incorporé dans le dll (modifié l'init globale elretra)
            VELRELIA.Global.GlobalInit.InitGlobalDroit()


            ' Verification des droits d'acces
            If Autorisation.TypeAcces(VELRELIA.Global.Droit.Import, False) <> TypeAcces.Total Then
                ' Anything short of full access to the Import right stops the interactive session
                ' here.
                MessageBox.Show(rmMessageGlobal.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
                Application.Exit()
            Else
                ' Recherche informations etab
                GlobalInit.InitEtab(True)

                ' Initialisation informations communes
                ' Indique qu'il faut utiliser les données en cache et non
                ' pas recharger depuis la BDD à chaque fois
                If Not GlobalInit.InitGlobalData("Import") Then
                    ' Shared data could not be loaded, so there is nothing to show.
                    Application.Exit()
                    Exit Function
                End If

                Application.EnableVisualStyles()
                Application.DoEvents()

                ' Chargement de l'interface de visualisation
                f = New frmMain
                fMain = f
                ' Blocks until the main form closes.
                Application.Run(f)
            End If
        End If
    End Function

    ''' <summary>
    ''' Validates the whole command line into oImport and returns False at the first bad switch,
    ''' after showing the problem with the full command line and logging it. The order of the parser
    ''' calls matters. The file type is read before the file name because GEP and ARD take a folder.
    ''' The establishment and host type are read before the accounts, which are looked up with them.
    ''' The application is read before the usage, whose list depends on it. The file type and data
    ''' type are then cross-checked.
    ''' </summary>
    Private Function LigneDeCommande(ByVal Args() As String) As Boolean
        Dim sLC As String
        Dim sArg As String

        ' Any help switch shows the usage form and stops the run, so Main returns -1 without
        ' importing.
        If Array.IndexOf(Args, "/?") <> -1 OrElse Array.IndexOf(Args, "-?") <> -1 OrElse Array.IndexOf(Args, "-help") <> -1 Then
            Dim sUsage As String = String.Empty

            Application.EnableVisualStyles()

            Dim f As New frmLigneDeCommande
            f.ShowDialog()

            Return False
        End If

        ' The rebuilt command line, made of the arguments each followed by a space, is used only
        ' in error messages and the log.
        sLC = ""
        For Each sArg In Args
            sLC = sLC & sArg & " "
        Next

        If Not GetLC_TypeDonnees(GetArg(Args, "-import,-i")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -import(-i) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -import(-i) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_TypeFile(GetArg(Args, "-format,-f")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -format(-f) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -format(-f) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_FileName(GetArg(Args, "-fichier,-fic")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -fichier(-fic) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -fichier(-fic) à vérifier (" & sLC & ")")
            Return False
        End If

        ' This runs after GetLC_FileName, so the separator and delimiter set here replace the CSV
        ' defaults that InitFileExtension may have just written.
        If Not GetLC_Separateur(GetArg(Args, "-separ,-s")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -separ(-s) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -separ(-s) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_Delimiteur(GetArg(Args, "-delim,-d")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -delim(-d) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -delim(-d) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_Etab(GetArg(Args, "-etab,-e")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -etab(-e) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -etab(-e) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_TypeHote(GetArg(Args, "-hote,-h")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -hote(-h) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -hote(-h) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_RazCartes(GetArg(Args, "-razcartes,-rc")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -razcartes(-rc) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -razcartes(-rc) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_OppositionAppli(GetArg(Args, "-appli,-a")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -appli(-a) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -appli(-a) à vérifier (" & sLC & ")")
            Return False
        End If

        ' The usage list depends on the application parsed just above.
        If CInt(oImport.OppositionAppli) <> -1 Then
            If Not GetLC_OppositionUsage(GetArg(Args, "-usage,-u")) Then
                MessageBox.Show("Anomalie dans la ligne de commande : paramètre -usage(-u) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
                Trace.AddToLogFile("Ligne de commande : paramètre -usage(-u) à vérifier (" & sLC & ")")
                Return False
            End If
        End If

        If Not GetLC_OppositionHeureDebut(GetArg(Args, "-heuredebut,-hd")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -heuredebut(-hd) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -heuredebut(-hd) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_OppositionHeureFin(GetArg(Args, "-heurefin,-hf")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -heurefin(-hf) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -heurefin(-hf) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_OppositionTrancheComplete(GetArg(Args, "-tranchecomplete,-tc")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -tranchecomplete(-tc) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -tranchecomplete(-tc) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_OppositionQueOppositionsDuJour(GetArg(Args, "-oppositionsdujour,-odj")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -oppositionsdujour(-odj) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -oppositionsdujour(-odj) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_EncaissCredit(GetArg(Args, "-cptcredit,-cc")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -cptcredit(-cc) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -cptcredit(-cc) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_EncaissDebit(GetArg(Args, "-cptdebit,-cd")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -cptdebit(-cd) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -cptdebit(-cd) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_FichierChamps(GetArg(Args, "-champs,-c")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -champs(-c) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -champs(-c) à vérifier (" & sLC & ")")
            Return False
        End If

        If Not GetLC_ChampIdentification(GetArg(Args, "-identif,-id")) Then
            MessageBox.Show("Anomalie dans la ligne de commande : paramètre -identif(-id) à vérifier " & vbCrLf & vbCrLf & "Ligne de commande :" & vbCrLf & sLC)
            Trace.AddToLogFile("Ligne de commande : paramètre -identif(-id) à vérifier (" & sLC & ")")
            Return False
        End If

        ' Only AUTRE needs an extra check. GetLC_Separateur stores ';' when -separ is absent, so
        ' the only separator refused is a value whose first character is Z. The other listed types
        ' pass, and any value outside the list is refused.
        Select Case oImport.TypeFile
            Case TypeImport.GEP
            Case TypeImport.SCONET
            Case TypeImport.APLON
            Case TypeImport.ARD
            Case TypeImport.CHARLEMAGNE
            Case TypeImport.AUTRE
                If oImport.Separateur = "Z" Then
                    MessageBox.Show("Anomalie dans la ligne de commande : séparateur manquant pour le type de fichier AUTRE")
                    Trace.AddToLogFile("Ligne de commande : séparateur manquant pour le type de fichier AUTRE")
                    Return False
                End If
            Case TypeImport.OMT
            Case Else
                MessageBox.Show("Anomalie dans la ligne de commande : type de fichier inconnu")
                Trace.AddToLogFile("Ligne de commande : type de fichier inconnu")
                Return False
        End Select

        ' GetLC_TypeDonnees already refuses Bourse, AideELRETRA and RevenuELRETRA, and each of
        ' their branches below also ends in refusal. From the command line, only Fiche,
        ' Opposition, Encaiss and Revenu can pass.
        Select Case oImport.TypeDonnees
            Case TypeDonnees.Fiche
                ' A Fiche import is accepted only for these three file names, compared on the name
                ' without its folder. For example, C:\Data\ElevesAplon.txt passes.
                If Path.GetFileName(oImport.FileName) <> "ElevesAplon.txt" AndAlso _
                    Path.GetFileName(oImport.FileName) <> "ElevesCharlemagne.txt" AndAlso _
                    Path.GetFileName(oImport.FileName) <> "CommensauxCharlemagne.txt" Then
                    MessageBox.Show("Anomalie dans la ligne de commande : -import Fiche interdit")
                    Trace.AddToLogFile("Ligne de commande : -import Fiche interdit")
                    Return False
                End If
            Case TypeDonnees.Bourse
                If oImport.BoursePeriode = -1 Then
                    MessageBox.Show("Anomalie dans la ligne de commande : période scolaire introuvable pour les bourses")
                    Trace.AddToLogFile("Ligne de commande : période scolaire introuvable pour les bourses")
                    Return False
                Else
                    MessageBox.Show("Anomalie dans la ligne de commande : -import Bourse interdit")
                    Trace.AddToLogFile("Ligne de commande : -import Bourse interdit")
                    Return False
                End If

            Case TypeDonnees.Opposition
                ' Both must have been resolved; the parsers store -1 when they cannot.
                If CInt(oImport.OppositionAppli) = -1 OrElse CInt(oImport.OppositionUsage) = -1 Then
                    MessageBox.Show("Anomalie dans la ligne de commande : opposition : paramètre -appli(-a) et/ou -usage(-u) à vérifier")
                    Trace.AddToLogFile("Ligne de commande : opposition : paramètre -appli(-a) et/ou -usage(-u) à vérifier")
                    Return False
                End If

            Case TypeDonnees.Encaiss
                ' Both accounts must have resolved to an id; -1 is the parsers' failure value.
                If oImport.EncaissCredit = -1 OrElse oImport.EncaissDebit = -1 Then
                    MessageBox.Show("Anomalie dans la ligne de commande : encaissement : paramètre -cptcredit(-cc) et/ou -cptdebit(-cd) à vérifier")
                    Trace.AddToLogFile("Ligne de commande : encaissement : paramètre -cptcredit(-cc) et/ou -cptdebit(-cd) à vérifier")
                    Return False
                End If

            Case TypeDonnees.AideELRETRA
                If oImport.AideELRETRAPeriode = -1 Then
                    MessageBox.Show("Anomalie dans la ligne de commande : période scolaire introuvable pour l'aide ELRETRA")
                    Trace.AddToLogFile("Ligne de commande : période scolaire introuvable pour l'aide ELRETRA")
                    Return False
                ElseIf oImport.AideELRETRA = -1 Then
                    MessageBox.Show("Anomalie dans la ligne de commande : paramètre -aidedrc à vérifier")
                    Trace.AddToLogFile("Ligne de commande : paramètre -aidedrc à vérifier")
                    Return False
                Else
                    MessageBox.Show("Anomalie dans la ligne de commande : -import AideELRETRA interdit")
                    Trace.AddToLogFile("Ligne de commande : -import AideELRETRA interdit")
                    Return False
                End If

            Case TypeDonnees.Revenu
                ' OK pas de controle particulier

            Case TypeDonnees.RevenuELRETRA
                If oImport.RevenuELRETRAPeriode = -1 Then
                    MessageBox.Show("Anomalie dans la ligne de commande : période scolaire introuvable pour les infos de foyer ELRETRA")
                    Trace.AddToLogFile("Ligne de commande : période scolaire introuvable pour les infos de foyer ELRETRA")
                    Return False
                Else
                    MessageBox.Show("Anomalie dans la ligne de commande : -import RevenuELRETRA interdit")
                    Trace.AddToLogFile("Ligne de commande : -import RevenuELRETRA interdit")
                    Return False
                End If

            ' Any other data type is refused without a message.
            Case Else

                Return False
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Returns the value that follows the first alias found, trimmed, trying the comma-separated
    ''' aliases in order. For example, with arguments {exe, -i, Fiche} and "-import,-i", -import is
    ''' absent and -i is at index 1, so "Fiche" is returned. Matching is exact string equality, and
    ''' an alias that is the last argument is skipped. DefautValue, empty by default, comes back
    ''' when nothing matches.
    ''' </summary>
    Private Function GetArg(ByVal Args() As String, ByVal ValueToFind As String, _
                                Optional ByVal DefautValue As String = "") As String
        Dim i As Integer = 0
        Dim ListeValueToFind() As String
        Dim sValueToFind As String
        Dim s As String = String.Empty

        ListeValueToFind = ValueToFind.Split(CChar(","))
        For Each sValueToFind In ListeValueToFind
            i = Array.IndexOf(Args, sValueToFind)
            If i > -1 AndAlso Args.Length > i + 1 Then
                s = Args(i + 1).Trim
                Return s
            End If
        Next

        Return DefautValue
    End Function

    ''' <summary>
    ''' Matches the value against the TypeDonnees member names ignoring case, so numbers are not
    ''' accepted. Bourse, AideELRETRA and RevenuELRETRA are recognised and stored but return False,
    ''' which makes LigneDeCommande stop. An empty or unknown value leaves -1.
    ''' </summary>
    Private Function GetLC_TypeDonnees(ByVal sValue As String) As Boolean
        oImport.TypeDonnees = CType(-1, TypeDonnees)

        If sValue = "" Then
            Return False
        Else
            For Each iType As Integer In [Enum].GetValues(GetType(TypeDonnees))
                If [Enum].GetName(GetType(TypeDonnees), iType).ToUpper.CompareTo(sValue.ToUpper) = 0 Then
                    oImport.TypeDonnees = CType(iType, TypeDonnees)
                    Select Case oImport.TypeDonnees
                        Case TypeDonnees.Bourse, TypeDonnees.AideELRETRA, TypeDonnees.RevenuELRETRA
                            Return False
                        Case Else
                            Return True
                    End Select
                End If
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Accepts either a TypeImport member name, ignoring case, or a number that is a defined
    ''' TypeImport value. Anything else leaves the -1 sentinel and returns False.
    ''' </summary>
    Private Function GetLC_TypeFile(ByVal sValue As String) As Boolean
        oImport.TypeFile = CType(-1, TypeImport)

        If sValue = "" Then
            Return False
        ElseIf Not IsNumeric(sValue) Then
            For Each iType As Integer In [Enum].GetValues(GetType(TypeImport))
                If [Enum].GetName(GetType(TypeImport), iType).ToUpper.CompareTo(sValue.ToUpper) = 0 Then
                    oImport.TypeFile = CType(iType, TypeImport)
                    Return True
                End If
            Next
            Return False
        Else
            If [Enum].IsDefined(GetType(TypeImport), CInt(sValue)) Then
                oImport.TypeFile = CType(CInt(sValue), TypeImport)
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Stores the path and checks that it exists; the stored name stays -1 only when the value is
    ''' empty. For GEP and ARD the value is a folder that must hold F_ELE.dbf or RESPONSABLES.txt
    ''' respectively, and that file's extension sets FileExt. For other types the path is a file and
    ''' its own extension is used. TypeFile must already be parsed.
    ''' </summary>
    Private Function GetLC_FileName(ByVal sValue As String) As Boolean
        oImport.FileName = "-1"

        If sValue = "" Then
            Return False
        Else
            oImport.FileName = sValue

            If oImport.TypeFile = TypeImport.GEP Then
                ' The backslash lets the marker file name be appended directly. For example,
                ' C:\Import becomes C:\Import\ and then C:\Import\F_ELE.dbf.
                If Not oImport.FileName.EndsWith("\") Then
                    oImport.FileName &= "\"
                End If
                If Not Directory.Exists(oImport.FileName) Then
                    Return False
                ElseIf Not System.IO.File.Exists(oImport.FileName & "F_ELE.dbf") Then
                    Return False
                Else
                    InitFileExtension(oImport.FileName & "F_ELE.dbf")
                End If

            ElseIf oImport.TypeFile = TypeImport.ARD Then
                If Not oImport.FileName.EndsWith("\") Then
                    oImport.FileName &= "\"
                End If
                If Not Directory.Exists(oImport.FileName) Then
                    Return False
                ElseIf Not System.IO.File.Exists(oImport.FileName & "RESPONSABLES.txt") Then
                    Return False
                Else
                    InitFileExtension(oImport.FileName & "RESPONSABLES.txt")
                End If
            Else
                If Not System.IO.File.Exists(oImport.FileName) Then
                    Return False
                Else
                    InitFileExtension(oImport.FileName)
                End If
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Always succeeds. Empty keeps ';', the word tab in any case gives the tab character, and any
    ''' other value keeps only its first character, so ",x" gives ','.
    ''' </summary>
    Private Function GetLC_Separateur(ByVal sValue As String) As Boolean
        oImport.Separateur = ";"c

        If sValue <> "" Then
            If sValue.ToLower = "tab" Then
                oImport.Separateur = Chr(9)
            Else
                oImport.Separateur = CChar(sValue)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Always succeeds. The null character is kept when -delim is absent; otherwise the first
    ''' character of the value is used.
    ''' </summary>
    Private Function GetLC_Delimiteur(ByVal sValue As String) As Boolean
        oImport.Delimiteur = vbNullChar

        If sValue <> "" Then
            oImport.Delimiteur = CChar(sValue)
        End If
        Return True
    End Function

    ''' <summary>
    ''' The establishment id is mandatory: empty, non-numeric and -1 are refused. The id set here is
    ''' used afterwards by the account lookups.
    ''' </summary>
    Private Function GetLC_Etab(ByVal sValue As String) As Object
        oImport.Etab = -1

        If sValue = "" Then
            Return False
        ElseIf Not IsNumeric(sValue) Then
            Return False
        Else
            oImport.Etab = CInt(sValue)
            If oImport.Etab = -1 Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Accepts the plural or singular host name ignoring case, or the digits 0 to 2. An empty or
    ''' other value leaves -1 and returns False, so -hote is mandatory. GetLC_EncaissCredit later
    ''' reads the host type to pick the default account.
    ''' </summary>
    Private Function GetLC_TypeHote(ByVal sValue As String) As Object
        oImport.TypeHote = CType(-1, TypeHote)
        Select Case sValue.ToUpper
            Case "ELEVES".ToUpper, "ELEVE".ToUpper, "0"
                oImport.TypeHote = TypeHote.Eleve

            Case "COMMENSAUX".ToUpper, "COMMENSAL".ToUpper, "1"
                oImport.TypeHote = TypeHote.Commensal

            Case "STAGIAIRES".ToUpper, "STAGIAIRE".ToUpper, "2"
                oImport.TypeHote = TypeHote.Stagiaire

        End Select
        Return CInt(oImport.TypeHote) <> -1
    End Function

    ''' <summary>
    ''' Optional flag that never fails. o, oui, true or vrai in any case, or a number above 0, give
    ''' True; absent, 0, negative or any other word give False. For example, -rc 2 is True and -rc
    ''' non is False.
    ''' </summary>
    Private Function GetLC_RazCartes(ByVal sValue As String) As Boolean
        oImport.RazCartes = False

        If sValue = "" Then
            oImport.RazCartes = False
        ElseIf Not IsNumeric(sValue) Then
            Select Case sValue.ToLower
                Case "o", "oui", "true", "vrai"
                    oImport.RazCartes = True
            End Select
        Else
            oImport.RazCartes = CInt(sValue) > 0
        End If
        Return True
    End Function

    ''' <summary>
    ''' An absent value leaves -1 and still returns True. A value that is given but does not resolve
    ''' to an open period returns False.
    ''' </summary>
    Private Function GetLC_BoursePeriode(ByVal sValue As String) As Boolean
        oImport.BoursePeriode = -1

        If sValue <> "" Then
            oImport.BoursePeriode = GetPeriodeFromLC(sValue, oImport.Etab)
            If oImport.BoursePeriode = -1 Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same rules as GetLC_BoursePeriode, applied to the AideELRETRA period.
    ''' </summary>
    Private Function GetLC_AideELRETRAPeriode(ByVal sValue As String) As Boolean
        oImport.AideELRETRAPeriode = -1

        If sValue <> "" Then
            oImport.AideELRETRAPeriode = GetPeriodeFromLC(sValue, oImport.Etab)
            If oImport.AideELRETRAPeriode = -1 Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Empty means Appli.Cantine. A word is matched against the display text of the
    ''' ListAppliOpposition entries ignoring case, and a number against their stored values; the
    ''' first match wins. No match leaves -1 and returns False.
    ''' </summary>
    Private Function GetLC_OppositionAppli(ByVal sValue As String) As Boolean
        oImport.OppositionAppli = CType(-1, Appli)

        If sValue = "" Then
            oImport.OppositionAppli = Appli.Cantine
        ElseIf Not IsNumeric(sValue) Then
            For Each item As Infragistics.Win.ValueListItem In ListAppliOpposition.ValueListItems
                If item.DisplayText.ToUpper.CompareTo(sValue.ToUpper) = 0 Then
                    oImport.OppositionAppli = CType(CInt(item.DataValue), Appli)
                    Return True
                End If
            Next
        Else
            For Each item As Infragistics.Win.ValueListItem In ListAppliOpposition.ValueListItems
                If item.DataValue = sValue Then
                    oImport.OppositionAppli = CType(CInt(item.DataValue), Appli)
                    Return True
                End If
            Next
        End If

        Return CInt(oImport.OppositionAppli) <> -1
    End Function

    ''' <summary>
    ''' Resolves the usage within the list of the application chosen by GetLC_OppositionAppli, so
    ''' that call must come first.
    ''' </summary>
    Private Function GetLC_OppositionUsage(ByVal sValue As String) As Boolean
        Dim ListUsage As Infragistics.Win.ValueList

        oImport.OppositionUsage = CType(-1, Usage)

        ListUsage = ListeUsage(oImport.OppositionAppli)
        ' With more than one usage, an Aucun entry is inserted first in the list. It then becomes
        ' the default below and can be named on the command line. A single-usage list gets no such
        ' entry.
        If ListUsage.ValueListItems.Count > 1 Then
            ListUsage.ValueListItems.Insert(0, Usage.Aucun, CStr(rmUsage.GetObject(CStr(Usage.Aucun))))
        End If


        If sValue = "" Then
            ' For an empty value, Cantine defaults to CantineII and any other application to the
            ' first list entry. That entry is Aucun when the list had several usages, and the only
            ' usage otherwise.
            If oImport.OppositionAppli = Appli.Cantine Then
                oImport.OppositionUsage = Usage.CantineII
            Else
                oImport.OppositionUsage = CType(CInt(ListUsage.ValueListItems.Item(0).DataValue), Usage)
            End If
        ElseIf Not IsNumeric(sValue) Then
            For Each item As Infragistics.Win.ValueListItem In ListUsage.ValueListItems
                If item.DisplayText.ToUpper.CompareTo(sValue.ToUpper) = 0 Then
                    oImport.OppositionUsage = CType(CInt(item.DataValue), Usage)
                    Return True
                End If
            Next
        Else
            For Each item As Infragistics.Win.ValueListItem In ListUsage.ValueListItems
                If item.DataValue = sValue Then
                    oImport.OppositionUsage = CType(CInt(item.DataValue), Usage)
                    Return True
                End If
            Next
        End If

        Return CInt(oImport.OppositionUsage) <> -1
    End Function

    ''' <summary>
    ''' Both hour parsers default to 11:30. A given value can be any text CDate accepts. It is
    ''' formatted to HH:mm and parsed again, so only hours and minutes are kept; for example,
    ''' 14:05:30 becomes 14:05. Unparsable text returns False.
    ''' </summary>
    Private Function GetLC_OppositionHeureDebut(ByVal sValue As String) As Boolean
        oImport.OppositionHeureDebut = CDate("11:30")

        If sValue = "" Then
            oImport.OppositionHeureDebut = CDate("11:30")
        Else
            Try
                oImport.OppositionHeureDebut = CDate(String.Format("{0:HH:mm}", CDate(sValue)))
            Catch ex As Exception
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same rules as the start hour, including the 11:30 default.
    ''' </summary>
    Private Function GetLC_OppositionHeureFin(ByVal sValue As String) As Boolean
        oImport.OppositionHeureFin = CDate("11:30")

        If sValue = "" Then
            oImport.OppositionHeureFin = CDate("11:30")
        Else
            Try
                oImport.OppositionHeureFin = CDate(String.Format("{0:HH:mm}", CDate(sValue)))
            Catch ex As Exception
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same yes/no rules as GetLC_RazCartes: o, oui, true, vrai or a positive number mean True, and
    ''' it never fails.
    ''' </summary>
    Private Function GetLC_OppositionTrancheComplete(ByVal sValue As String) As Boolean
        oImport.OppositionTrancheComplete = False

        If sValue = "" Then
            oImport.OppositionTrancheComplete = False
        ElseIf Not IsNumeric(sValue) Then
            Select Case sValue.ToLower
                Case "o", "oui", "true", "vrai"
                    oImport.OppositionTrancheComplete = True
            End Select
        Else
            oImport.OppositionTrancheComplete = CInt(sValue) > 0
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same yes/no rules as GetLC_OppositionTrancheComplete.
    ''' </summary>
    Private Function GetLC_OppositionQueOppositionsDuJour(ByVal sValue As String) As Boolean
        oImport.OppositionQueOppositionsDuJour = False

        If sValue = "" Then
            oImport.OppositionQueOppositionsDuJour = False
        ElseIf Not IsNumeric(sValue) Then
            Select Case sValue.ToLower
                Case "o", "oui", "true", "vrai"
                    oImport.OppositionQueOppositionsDuJour = True
            End Select
        Else
            oImport.OppositionQueOppositionsDuJour = CInt(sValue) > 0
        End If
        Return True
    End Function

    ''' <summary>
    ''' Resolves the credit account id. Empty or SELF takes the establishment's default account for
    ''' the canteen application. CAFETERIA or CAFET, and PHOTOCOPIE, take the default account of
    ''' those applications. All of these use the host type parsed earlier. Any other value is
    ''' treated as an account affectation code and looked up in the database.
    ''' </summary>
    Private Function GetLC_EncaissCredit(ByVal sValue As String) As Boolean
        oImport.EncaissCredit = -1

        If sValue = "" Then
            oImport.EncaissCredit = GetDefaultCompte(oImport.Etab, GetCompteAffect(Appli.Cantine, oImport.TypeHote), 4)
        Else
            Dim rValue As DataSet
            Dim sSQL As String

            Select Case sValue.ToUpper
                Case "SELF".ToUpper
                    oImport.EncaissCredit = GetDefaultCompte(oImport.Etab, GetCompteAffect(Appli.Cantine, oImport.TypeHote), 4)

                Case "CAFETERIA".ToUpper, "CAFET".ToUpper
                    oImport.EncaissCredit = GetDefaultCompte(oImport.Etab, GetCompteAffect(Appli.Cafeteria, oImport.TypeHote), 4)

                Case "PHOTOCOPIE".ToUpper
                    oImport.EncaissCredit = GetDefaultCompte(oImport.Etab, GetCompteAffect(Appli.Photocopie, oImport.TypeHote), 4)

                Case Else
                    ' The code must begin with 4, belong to no application and be linked to the
                    ' establishment. Exactly one matching row is required, so zero or several
                    ' matches return False.
                    rValue = New DataSet
                    sSQL = "  SELECT TSC_Compte.Compte_Id " & _
                                " FROM TSC_Compte " & _
                                "   INNER JOIN TSC_CompteEtab ON TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id " & _
                                " WHERE TSC_Compte.Compte_Cpt_Affect = " & ToTxtBDD(sValue.Trim) & _
                                "   AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' " & _
                                "   AND TSC_Compte.Appli_Id IS NULL " & _
                                "   AND TSC_CompteEtab.Etab_Id = " & oImport.Etab

                    If Not Variables.BDD.ExecuteSelect(sSQL, "EncaissCredit", rValue) Then
                        Return False
                    End If

                    If rValue.Tables(0).Rows.Count <> 1 Then
                        Return False
                    End If

                    oImport.EncaissCredit = CInt(rValue.Tables(0).Rows(0).Item("Compte_Id"))

            End Select
        End If

        ' Also False when the default-account lookup yields -1.
        Return oImport.EncaissCredit <> -1
    End Function

    ''' <summary>
    ''' Resolves the debit account id. Empty and CHEQUE give 2, CB gives 3, and ESPECE or ESPECES
    ''' give 1; these numbers are used directly as Compte_Id values. Other values are looked up by
    ''' affectation code or by payment-method abbreviation.
    ''' </summary>
    Private Function GetLC_EncaissDebit(ByVal sValue As String) As Boolean
        oImport.EncaissDebit = -1

        If sValue = "" Then
            oImport.EncaissDebit = 2
        Else
            Dim rValue As DataSet
            Dim sSQL As String

            Select Case sValue.ToUpper
                Case "CHEQUE".ToUpper
                    oImport.EncaissDebit = 2

                Case "CB".ToUpper
                    oImport.EncaissDebit = 3

                Case "ESPECE".ToUpper, "ESPECES".ToUpper
                    oImport.EncaissDebit = 1

                Case Else
                    ' Ids -1 and 0 are excluded, and the code must begin with 5, belong to no
                    ' application and be linked to the establishment. Exactly one row is needed.
                    ' Because of the joins, an account with several payment methods yields several
                    ' rows and is refused, as is a value matching two accounts.
                    rValue = New DataSet
                    sSQL = "  SELECT TSC_Compte.Compte_Id " & _
                                " FROM TSC_Compte " & _
                                "   INNER JOIN TSC_MoyPaiement ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id " & _
                                "   INNER JOIN TSC_CompteEtab ON TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id " & _
                                " WHERE TSC_Compte.Compte_Id <> " & CStr(-1) & _
                                "   AND TSC_Compte.Compte_Id <> " & CStr(0) & _
                                "   AND ( TSC_Compte.Compte_Cpt_Affect = " & ToTxtBDD(sValue.Trim) & _
                                "         OR " & _
                                "         TSC_MoyPaiement.MoyPaiement_Abreviation = " & ToTxtBDD(sValue.Trim) & _
                                "       ) " & _
                                "   AND TSC_Compte.Compte_Cpt_Affect LIKE '5%' " & _
                                "   AND TSC_Compte.Appli_Id IS NULL " & _
                                "   AND TSC_CompteEtab.Etab_Id = " & oImport.Etab

                    If Not Variables.BDD.ExecuteSelect(sSQL, "EncaissDebit", rValue) Then
                        Return False
                    End If

                    If rValue.Tables(0).Rows.Count <> 1 Then
                        Return False
                    End If

                    oImport.EncaissDebit = CInt(rValue.Tables(0).Rows(0).Item("Compte_Id"))

            End Select
        End If
        Return oImport.EncaissDebit <> -1
    End Function

    ''' <summary>
    ''' The field file is mandatory and must exist; LoadData reads the field selection from it as
    ''' XML.
    ''' </summary>
    Private Function GetLC_FichierChamps(ByVal sValue As String) As Boolean
        oImport.FichierChamps = "-1"
        If sValue <> "" Then
            oImport.FichierChamps = sValue
            If Not System.IO.File.Exists(oImport.FichierChamps) Then
                Return False
            End If
        Else
            ' Le fichier champs est obligatoire
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Optional. Empty or NOMPRENOM leave an empty string. The listed aliases, ignoring case, map
    ''' to the ChampsDispo field names that LoadData requires to be selected. Any other value
    ''' returns False.
    ''' </summary>
    Private Function GetLC_ChampIdentification(ByVal sValue As String) As Boolean
        oImport.ChampIdentification = ""
        If sValue = "" Then
            Return True
        End If

        Select Case sValue.ToLower
            Case "NOMPRENOM".ToLower
                oImport.ChampIdentification = ""
            Case "IDENTIFIANT".ToLower, "HoteInfos_Identifiant".ToLower
                oImport.ChampIdentification = ChampsDispo.HoteInfos_Identifiant.ToString
            Case "IDSCONET".ToLower, "HoteInfos_Elenoet".ToLower
                oImport.ChampIdentification = ChampsDispo.HoteInfos_Elenoet.ToString
            Case "INE".ToLower, "HoteInfos_Ine".ToLower
                oImport.ChampIdentification = ChampsDispo.HoteInfos_Ine.ToString
            Case Else
                Return False
        End Select
        Return True

    End Function

    ''' <summary>
    ''' Turns a period code into a Periode_Id, or -1. The first four characters give the school year
    ''' and everything from index 5 gives the term number; for example, 2324T2 gives 2023/2024 and
    ''' term 2, and index 4 is not read. Returns -1 when the code is shorter than six characters,
    ''' the query fails, no period matches, or the period is already closed for the establishment.
    ''' </summary>
    Private Function GetPeriodeFromLC(ByVal sPeriode As String, ByVal etab_id As Integer) As Integer
        Dim idPeriode As Integer

        idPeriode = -1
        If sPeriode.Length >= 6 Then
            Dim sAnneeSco As String
            Dim iNumTrim As Integer
            Dim rPeriode As DataSet
            Dim sSQL As String

            sAnneeSco = "20" & sPeriode.Substring(0, 2) & "/20" & sPeriode.Substring(2, 2)

            iNumTrim = -1
            ' A non-numeric term part keeps -1, and that -1 is still sent in the query.
            If IsNumeric(sPeriode.Substring(5)) Then
                iNumTrim = CInt(sPeriode.Substring(5))
            End If
            rPeriode = Nothing
            sSQL = ""
            sSQL = "  SELECT Periode_Id "
            sSQL += " FROM TSC_Periode "
            sSQL += "   INNER JOIN TSC_AnneeSco ON TSC_AnneeSco.AnneeSco_Id = TSC_Periode.AnneeSco_Id "
            sSQL += " WHERE TRIM(AnneeSco_Annee_Sco) = " & ToTxtBDD(sAnneeSco)
            sSQL += "   AND Periode_Num_Trim = " & iNumTrim
            If Not Variables.BDD.ExecuteSelect(sSQL, "Periode", rPeriode) Then
                Return -1
            End If
            If rPeriode.Tables(0).Rows.Count = 0 Then
                ' Code de période inconnu ET parametre CL non vérifié
                Return -1
            End If

            ' Only the first row is used if several periods match.
            idPeriode = CInt(rPeriode.Tables(0).Rows(0).Item("Periode_Id"))

            If IsPeriodeCloturee(etab_id, idPeriode) Then
                ' Période déjà clôturée
                Return -1
            End If
        Else
            ' La période est obligatoire
            Return -1
        End If
        Return idPeriode
    End Function

    ''' <summary>
    ''' Sets FileExt from the extension, ignoring case; extensions other than these four leave
    ''' FileExt unchanged. CSV also resets the separator to ';' and the delimiter to the null
    ''' character.
    ''' </summary>
    Friend Sub InitFileExtension(ByVal FileName As String)
        Dim sExt As String

        sExt = System.IO.Path.GetExtension(FileName).ToLower
        Select Case sExt
            Case ".dbf"
                oImport.FileExt = TypeExt.DBF
            Case ".txt"
                oImport.FileExt = TypeExt.TXT
            Case ".xml"
                oImport.FileExt = TypeExt.XML
            Case ".csv"
                oImport.FileExt = TypeExt.CSV
                ' Parametres par defaut si non specifié
                oImport.Separateur = ";"c
                oImport.Delimiteur = vbNullChar
        End Select
    End Sub

    ''' <summary>
    ''' Loads the source file, applies the field selection from the field file and checks that the
    ''' selected fields suit the data type. Each failure shows a message and returns False, and any
    ''' exception is shown the same way.
    ''' </summary>
    Private Function LoadData() As Boolean
        ' Si Csv ou Txt, le fichier est d'abord lu en texte

        Dim rFields As DataSet
        Dim dtFields As DataTable
        Dim DrFields() As DataRow
        Dim drAssociation As DataRow
        Dim drSelected As DataRow
        Dim ex As Exception

        ' CSV and TXT are first read as ANSI text before ImportFile converts the content to a
        ' table; other formats go straight to ImportFile.
        If oImport.FileExt = TypeExt.CSV OrElse _
            oImport.FileExt = TypeExt.TXT Then
            oImport.TypeEncodage = TypeEncoding.ANSI
            oImport.ReadFileTxt()
        End If

        Try
            ' Conversion d'importation en DataTable
            oImport.ImportFile()

            ' The null checks let this run without a main form, as on the command-line path, where
            ' fMain is assigned only after LoadData.
            If Not fMain Is Nothing AndAlso _
                Not fMain.ProgressBar Is Nothing Then
                fMain.ProgressBar.Position = 40
            End If

            ' Selection dans la DataTable des champs a importer
            oImport.SelectChamp()
            If Not fMain Is Nothing AndAlso _
                Not fMain.ProgressBar Is Nothing Then
                fMain.ProgressBar.Position = 60
            End If

            If Not fMain Is Nothing AndAlso _
                Not fMain.ProgressBar Is Nothing Then
                fMain.ProgressBar.Position = 0
            End If

            ' Récuperation de la configuration
            rFields = New DataSet
            ' Only the first table of the XML is used; its rows supply the NameTS and Selection
            ' values read below.
            rFields.ReadXml(oImport.FichierChamps)
            dtFields = rFields.Tables(0)

            ' Réinitialisation de la selection
            For Each drAssociation In oImport._dtAssociation.Rows
                ' Every previous selection is cleared first, so fields absent from the field file
                ' end up unselected.
                If Not IsDBNull(drAssociation("Selection")) AndAlso Not drAssociation("Selection") Is Nothing Then
                    drAssociation("Selection") = DBNull.Value
                End If
            Next

            ' Modification de la selection
            For Each drAssociation In oImport._dtAssociation.Rows
                ' Rows are paired by NameTS. Only the first matching row of the field file is
                ' used, and rows with no match keep the cleared value.
                DrFields = dtFields.Select("NameTS = '" & drAssociation("NameTS") & "'")
                If DrFields.Length > 0 Then
                    If DrFields(0)("Selection") <> drAssociation("Selection").ToString Then
                        drAssociation("Selection") = DrFields(0)("Selection")
                    End If
                End If
            Next


            ' Builds ListFieldsSelect from the association rows. Every selected field must exist
            ' in the source file.
            oImport.RempliFieldsSelect()
            If Not oImport.IsFieldsSelectDansAllFields Then
                MessageBox.Show("Certains champs du fichier des champs à sélectionner ne sont pas parmi les champs contenus dans le fichier source")
                Return False
            End If

            ' Last name and first name are always required, whatever the data type.
            If Not oImport.ListFieldsSelect.Contains("Hote_Elenom") OrElse Not oImport.ListFieldsSelect.Contains("Hote_Elepre") Then
                MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxHoteNomPrenomNonSelectionne"), _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' An identification field chosen with -identif must also be selected.
            If oImport.ChampIdentification <> "" AndAlso Not oImport.ListFieldsSelect.Contains(oImport.ChampIdentification) Then
                MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxChampIdentificationNonSelectionne"), _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            Select Case oImport.TypeDonnees
                Case TypeDonnees.Fiche
                Case TypeDonnees.Bourse
                    ' A grant needs either Bourse_Part alone, or both Bourse_Taux and
                    ' Bourse_NbTaux. For example, Bourse_Taux without Bourse_NbTaux fails unless
                    ' Bourse_Part is present.
                    If Not oImport.ListFieldsSelect.Contains("Bourse_Part") AndAlso _
                        (Not oImport.ListFieldsSelect.Contains("Bourse_Taux") OrElse _
                            Not oImport.ListFieldsSelect.Contains("Bourse_NbTaux")) Then
                        MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxBourseNonSelectionne"), _
                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                Case TypeDonnees.Opposition
                Case TypeDonnees.Encaiss
                    If Not oImport.ListFieldsSelect.Contains("Encaiss_Montant") Then
                        MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxEncaissMontantNonSelectionne"), _
                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                Case TypeDonnees.AideELRETRA
                    If Not oImport.ListFieldsSelect.Contains("AideELRETRA_Montant") Then
                        MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxAideELRETRAMontantNonSelectionne"), _
                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Case TypeDonnees.Revenu
                    ' The taxable income is always required. The number of dependent children is
                    ' also required unless the UseRevenuFiscalAuLieuDeQF parameter is true.
                    If Not oImport.ListFieldsSelect.Contains("HoteInfos_Revenu_Fiscal") OrElse _
                        (Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) AndAlso _
                            Not oImport.ListFieldsSelect.Contains("HoteInfos_Nb_Enfants_Charge")) Then
                        MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxRevenuNonSelectionne"), _
                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If


                Case TypeDonnees.RevenuELRETRA
                    ' Same rule, applied to the Creance fields.
                    If Not oImport.ListFieldsSelect.Contains("Creance_Revenu_Fiscal") OrElse _
                        (Not CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) AndAlso _
                            Not oImport.ListFieldsSelect.Contains("Creance_Nb_Enfants_Charge")) Then
                        MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxRevenuNonSelectionne"), _
                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

            End Select

        Catch ex
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Runs the import after LoadData. It sets the update mode, resets the counters, builds the
    ''' final table and checks unique identifiers. It then saves, validates the entries by data type
    ''' and imports them. Finally it shows the report, except when the run is unattended and
    ''' successful while the checked process is running. Returns whether the import went through.
    ''' </summary>
    Private Function ImportData_ParLigneDeCommande() As Boolean
        Dim bImportOK As Boolean = True

        ' Only Fiche imports may insert new records; the other data types only update existing
        ' ones.
        If oImport.TypeDonnees = TypeDonnees.Fiche Then
            ' Mise à jour insertion
            oImport.TypeMaj = TypeMaj.UpdateInsert
        Else
            ' Mise à jour
            oImport.TypeMaj = TypeMaj.Update
        End If

        ' Four of the five counters are zeroed before the import fills them.
        cptFiche.NonReconnue = 0
        cptFiche.Insert = 0
        cptFiche.Update = 0
        cptFiche.Doublon = 0

        ' The preview is built with no selection on both criteria and then copied, so later steps
        ' work on a separate table named Import.
        SelectPreview(AUCUNE_SELECTION, AUCUNE_SELECTION)
        oImport._dtImportFinal = oImport._dtPreview.Copy
        oImport._dtImportFinal.TableName = "Import"

        ' Gestion du Champs Unique --> Controle
        If oImport.ListFieldsSelect.Contains("HoteInfos_Elenoet") AndAlso Not IsChampUniqueAvantImport("Id. Sconet/Siècle", "HoteInfos_Elenoet", "00000", True) Then
            Return False
        End If

        If oImport.ListFieldsSelect.Contains("HoteInfos_Ine") AndAlso Not IsChampUniqueAvantImport("I.N.E.", "HoteInfos_Ine", "00000000000", True) Then
            Return False
        End If

        ' Sauvegarde de l'import dans la BDD
        SaveDb()

        ' On vide le rapport qui contient tout les msgbox
        ' affiche avant l'affichage du rapport final
        Rapport.Clear()

        ' Only these three data types are validated here; the others keep bImportOK True.
        If oImport.TypeDonnees = TypeDonnees.Fiche Then
            bImportOK = IsSaisieFicheValide()
        End If

        If oImport.TypeDonnees = TypeDonnees.Opposition Then
            bImportOK = IsSaisieOppositionValide()
        End If

        If oImport.TypeDonnees = TypeDonnees.Encaiss Then
            bImportOK = IsSaisieEncaissValide()
        End If

        ' Verifications terminées

        ' Import des Hotes
        If bImportOK Then
            ' The report is emptied again so the final report holds only the import's messages.
            Rapport.Clear()
            bImportOK = Import()
        End If

        ' The report is skipped only when a process with this name is running, the run comes from
        ' the command line and the import succeeded. A failure is always reported.
        If Process.GetProcessesByName("Kiosk").Length = 0 OrElse _
                Not oImport.ParLigneDeCommande OrElse _
                Not bImportOK Then
            AfficherRapportImport(bImportOK)
        End If

        Return bImportOK
    End Function

    ''' <summary>
    ''' Per-run tallies of records that were not recognised, inserted, updated, duplicated or in
    ''' error.
    ''' </summary>
    Public Structure CompteurFiche
        Public NonReconnue As Integer
        Public Insert As Integer
        Public Update As Integer
        Public Doublon As Integer
        Public Erreur As Integer
    End Structure

End Module
