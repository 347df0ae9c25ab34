Module modMain
    ''' <summary>
    ''' Démarrage de SauveTS : avec "-save" (-h serveur -p port -u utilisateur -f fichier -d base), la sauvegarde
    ''' se fait sans fenêtre (DataBase.SaveBDDDansTemp, l'archivage, la tâche planifiée) ; sinon la fenêtre s'ouvre.
    ''' </summary>
    <STAThread()>
    Public Sub Main(ByVal args As String())
        VELRELIA.Global.GlobalInit.InitGlobalConfigBasic(False, False)

        If args.Length > 0 AndAlso args(0).ToLower = "-save" Then
            Dim objSave As New clsSaveRestoreTS
            For i As Integer = 1 To args.Length - 2 Step 2
                ' La tâche planifiée entoure le fichier de simples quotes
                Dim sValeur As String = args(i + 1).Trim("'"c)
                Select Case args(i).ToLower
                    Case "-h" : objSave.AdressIp = sValeur
                    Case "-p" : objSave.PortServer = sValeur
                    Case "-u" : objSave.User = sValeur
                    Case "-f" : objSave.FileName = sValeur
                    Case "-d" : objSave.DBName = sValeur
                End Select
            Next
            objSave.Start()
        Else
            Application.EnableVisualStyles()
            Application.Run(New frmMain)
        End If
    End Sub
End Module
