' Reads the executable's appSettings and starts frmMain: interactively when no settings exist,
' through ProcessStart when both ipServeur and portServeur are supplied, and otherwise reports
' missing parameters.
Imports System.Configuration
Imports System.Windows.Forms

Module modMain
	<STAThread>
	Public Sub Main()
		Dim configData As AppSettingsSection = Nothing
		Dim result As New frmMain
		Dim i As Integer
		Try
			' If opening the configuration fails, configData stays Nothing and the interactive
			' path below runs.
			configData = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings
		Catch ex As Exception
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
		End Try

		VELRELIA.[Global].GlobalInit.InitGlobalConfigBasic(True, False)

		If configData Is Nothing OrElse configData.Settings Is Nothing OrElse configData.Settings.Count = 0 Then
			Application.EnableVisualStyles()
			Application.Run(result)
		Else
			If configData.Settings("ipServeur") IsNot Nothing Then
				result.IpServeur = configData.Settings("ipServeur").Value.Trim()
				i += 1
			End If

			If configData.Settings("portServeur") IsNot Nothing Then
				result.PortServeur = configData.Settings("portServeur").Value.Trim()
				i += 1
			End If

			' i counts the keys found, so 2 means both were set.
			If i = 2 Then
				result.ProcessStart()
			Else
				MessageBox.Show("Paramètres de configuration manquants ou incorrects.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			End If
		End If
	End Sub
End Module
