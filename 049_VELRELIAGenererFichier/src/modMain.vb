' Starts the tool by loading global configuration, opening a log file, resolving the user and
' checking rights and database access, and exits early if any step fails. Only the first
' establishment configuration is used to choose which of two main forms to run; any other
' establishment gets an error message. The module also offers a database backup that runs once per
' process and a single name=value parameter file.
Imports System.IO
Imports VELRELIA.[Global]
Imports VELRELIA.DataClass
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources

Module modMain
    Private rmMessageGlobal As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Set only after a successful backup, so SaveDb copies at most once; a failure leaves it
    ''' False, and a later call tries again.
    ''' </summary>
    Private bSaveDBOk As Boolean = False
    Sub Main()

        GlobalInit.InitGlobalConfigBasic()

        Variables.Trace = New IO.FileRW(Application.StartupPath & "\Log" & Application.ProductName & ".txt")

        'Verification des autorisations
        Application.EnableVisualStyles()

        ' A user id of 0 means no user yet; GetUser is asked, and if it also returns 0 the program
        ' ends.
        If Variables.User_Id = 0 Then
            Variables.User_Id = VELRELIA.Passe.Passe.GetUser(Variables.ConfigTS)
            If Variables.User_Id = 0 Then
                Application.Exit()
                Return
            End If
        End If

        GlobalInit.InitGlobalDroit()

        ' Any access to FICHIERALINEA other than read-write, including read-only, ends the program
        ' after a message.
        If Autorisation.TypeAcces(Droit.FICHIERALINEA, False) <> TypeAcces.Lecture_Ecriture Then
            MessageBox.Show(rmMessageGlobal.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            Application.Exit()
            Return
        End If

        GlobalInit.InitEtab(True)

        'Verification de l'accès à la base de données
        If Not GlobalInit.InitGlobalData(Application.ProductName) Then
            Application.Exit()
            Return
        End If

        Application.EnableVisualStyles()
        Application.DoEvents()

        Dim bInteractive As Boolean
        Dim oEtabConfig As TSF_EtabConfig : oEtabConfig = Nothing
        bInteractive = False

        ' The loop exits on its first pass, so only the first value in the configuration list is
        ' kept.
        For Each oEtabConfig In Variables.ListEtabConfig.Values
            Exit For
        Next

        ' The code test is checked before the postal-code prefix test, so it wins if both match.
        If oEtabConfig.EtabInfos_Code_2p5 = 2893 Then
            Dim fMain As New frmPelviTec()
            Variables.fMain = fMain
            Application.Run(fMain)
        ElseIf oEtabConfig.EtabInfos_Cp.StartsWith("34") Then
            Dim fMain As New frmTALMEREX()
            Variables.fMain = fMain
            Application.Run(fMain)
        Else
            MessageBox.Show("Cet outil n'est pas destiné à votre établissement." & vbCrLf & vbCrLf & "Ce programme va maintenant se fermer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Public Sub SaveDb()
        If bSaveDBOk Then Return
        Try
            Application.DoEvents()
            [Global].DataBase.SaveBDDDansTemp(Nothing)
            bSaveDBOk = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Sub SauverParametre(ByVal sNomParam As String, ByVal sValeurParam As String)
        Try
            ' Overwrites the whole file with one name=value line, so saving a parameter discards
            ' any other stored parameter; write errors are ignored.
            System.IO.File.WriteAllText("C:\VELRELIA\Temp\" & Application.ProductName & ".conf", sNomParam & "=" & sValeurParam)
        Catch
        End Try
    End Sub
    Friend Function ChargerParametre(ByVal sNomParam As String) As String
        Try
            ' Returns the text after the first matching "name=" prefix, so "Dossier=C:\x" read
            ' with "Dossier" gives "C:\x"; a missing file, a read error or no match gives "".
            For Each sLigne As String In System.IO.File.ReadAllLines("C:\VELRELIA\Temp\" & Application.ProductName & ".conf")
                If sLigne.StartsWith(sNomParam & "=") Then
                    Return sLigne.Substring((sNomParam & "=").Length)
                End If
            Next
        Catch
        End Try
        Return ""
    End Function

End Module
