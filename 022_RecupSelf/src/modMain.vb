' Loads the global configuration first, because the database connection reads its local address
' and port from it, then runs the main form.
Imports VELRELIA.Message
Imports VELRELIA.Ressources

Module modMain

	<STAThread()> _
	Sub Main()
		Call VELRELIA.[Global].GlobalInit.InitGlobalConfigEVROTEC()
		Call VELRELIA.[Global].GlobalInit.InitConnexionBDD(VELRELIA.[Global].Variables.ConfigEVROTEC.Value("sIpLocal", "127.0.0.1"), VELRELIA.[Global].Variables.ConfigEVROTEC.Value("iPortIpLocal", "5432"))
		Application.EnableVisualStyles()
		Dim Main As New frmMain
		Application.Run(Main)
	End Sub

End Module
