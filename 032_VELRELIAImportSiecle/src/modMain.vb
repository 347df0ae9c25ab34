' Starts the import application by loading base configuration, opening a log file next to the
' executable and identifying the user from the command line or an interactive prompt. It then
' checks access rights before loading establishment and global data and running the main form. The
' resource managers and flags are public so the rest of the program can share them.
Imports System.Environment
Imports VELRELIA.Global.ResChaine
Imports VELRELIA.Global.Chaine
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global
Module modMain
    Public rmMessageGlobal As New Resources.ResourceManager("VELRELIA.Ressources.Message_Global", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_ImportSiecle", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ImportSiecle", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmAppli As New Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public EscapeDown As Boolean = False
    ''' <summary>
    ''' Set during startup from the Restauration usage list.
    ''' </summary>
    Public DinerActive As Boolean = False
    Public WithEvents oImport As ImportDataSiecle

    <STAThread()> _
    Public Function Main() As Integer
        Dim oMain As frmMain
        InitGlobalConfigBasic()

        Dim parametres As String()
        parametres = GetCommandLineArgs()
        Variables.Trace = New IO.FileRW(Application.StartupPath & "\Log" & Application.ProductName & ".txt")
        Application.EnableVisualStyles()

        ' Index 0 is the executable path, so the user id is expected at index 1 and the name at
        ' index 2.
        If parametres.Length > 1 Then
            User_Id = CInt(parametres(1)) : User_Nom = parametres(2)
        End If
        ' A zero id means no id was passed, so the user is prompted, and a zero result ends
        ' startup.
        If User_Id = 0 Then
            User_Id = Passe.Passe.GetUser(ConfigTS)
            If User_Id = 0 Then Application.Exit() : Exit Function
        End If

        InitGlobalDroit()

        ' Only Modification-level access continues; any other level shows the access message and
        ' exits.
        If Autorisation.TypeAcces(Droit.PC_Acces, False) <> TypeAcces.Modification Then
            MessageBox.Show(rmMessageGlobal.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            Application.Exit()
        Else
            InitEtab(True)
            If Not InitGlobalData("ImportSiecle") Then
                Application.Exit() : Exit Function
            End If

            ' True when the Restauration usage list holds an entry whose data value is 5.
            DinerActive = Not Liste.ListeUsage(Appli.Restauration).FindByDataValue(5) Is Nothing
            Application.EnableVisualStyles()
            Application.DoEvents()

            oMain = New frmMain
            ' The form is stored globally before Application.Run blocks until it closes.
            fMain = oMain
            Application.Run(oMain)
        End If
    End Function

End Module
