' Stand-in for System.ServiceProcess.ServiceController (Windows service manager), whose Mono version
' throws NotImplementedException outside Windows. No Windows service is registered on this machine,
' so GetServices lists none, and the loops of the callers that look for the "LorbeVo" service find
' nothing to stop, start or send a command to, as on a PC where that service is not installed.

Public Enum ServiceControllerStatus
    Stopped = 1
    StartPending = 2
    StopPending = 3
    Running = 4
    ContinuePending = 5
    PausePending = 6
    Paused = 7
End Enum

Public Class ServiceController

    Private _ServiceName As String
    Private _Status As ServiceControllerStatus = ServiceControllerStatus.Stopped

    Public Shared Function GetServices() As ServiceController()
        Return New ServiceController() {}
    End Function

    Public ReadOnly Property ServiceName() As String
        Get
            Return _ServiceName
        End Get
    End Property

    Public ReadOnly Property Status() As ServiceControllerStatus
        Get
            Return _Status
        End Get
    End Property

    Public Sub Start()
        Throw New InvalidOperationException("Le service " & _ServiceName & " n'est pas installé sur cet ordinateur.")
    End Sub

    Public Sub [Stop]()
        Throw New InvalidOperationException("Le service " & _ServiceName & " n'est pas installé sur cet ordinateur.")
    End Sub

    Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
        If _Status <> desiredStatus Then Throw New TimeoutException()
    End Sub

    Public Sub ExecuteCommand(ByVal command As Integer)
        Throw New InvalidOperationException("Le service " & _ServiceName & " n'est pas installé sur cet ordinateur.")
    End Sub

End Class
