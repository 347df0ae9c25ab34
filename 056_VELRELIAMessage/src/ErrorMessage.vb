' Looks up error texts by number in the Error resources of the Ressources assembly, shows them in
' a message box and appends each one with a timestamp to the log file named at construction.
' Display runs GetMessage, then MsgBox, then LogErreur.
Imports System.IO
Imports VELRELIA.Ressources
Imports System.Globalization
Imports System.Threading

Public Class ErrorMessage

    Dim rmError As Resources.ResourceManager
    Dim ciCurrent As CultureInfo
    Dim sErrorFile As String

    Public Sub New(ByVal ErrorFile As String)
        rmError = New Resources.ResourceManager("VELRELIA.Ressources.Error", GetType(VELRELIA.Ressources.Ressources).Assembly)
        sErrorFile = ErrorFile
        ciCurrent = Thread.CurrentThread.CurrentCulture
    End Sub

    Sub Display(ByVal ErrorNumber As Integer)
        Dim Message As String

        Message = GetMessage(ErrorNumber)
        MsgBox(Message)
        LogErreur(Message)
    End Sub

    Public Function GetMessage(ByVal ErrorNumber As Integer) As String
        ' The key is the number's decimal text, so 42 looks up "42"; a missing key gives Nothing.
        GetMessage = rmError.GetString(ErrorNumber.ToString)
    End Function

    Public Sub LogErreur(ByVal Message As String)
        ' Any failure to open or write the log is swallowed, so logging cannot interrupt Display.
        Try
            Dim fs As FileStream = New FileStream(sErrorFile, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)

            Dim streamWrite As StreamWriter = New StreamWriter(fs)
            ' One line per entry: the current-culture timestamp, a comma, then the message.
            Dim CestLimportant As String = Date.Now.ToString + "," + Message + vbCrLf
            streamWrite.Write(CestLimportant)
            streamWrite.Close()
            fs.Close()
        Catch
        End Try
    End Sub

End Class
