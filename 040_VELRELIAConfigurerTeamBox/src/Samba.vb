' Connects this machine to a remote UNC share with given credentials through the Windows NetUseAdd
' API and reports the outcome as a Boolean.
Imports System.Runtime.InteropServices

Public Class Samba

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure USE_INFO_2
        Dim ui2_local As String
        Dim ui2_remote As String
        Dim ui2_password As String
        Dim ui2_status As UInt32
        Dim ui2_asg_type As Int32
        Dim ui2_refcount As UInt32
        Dim ui2_usecount As UInt32
        Dim ui2_username As String
        Dim ui2_domainname As String
    End Structure

    Public Shared Function Connecter(UNC As String,
                                     Optional User As String = "teamuser",
                                     Optional Domain As String = "WORKGROUP",
                                     Optional Pwd As String = "<PASSWORD>") As Boolean
        Try
            ' A null local name makes a connection without a drive letter.
            Dim u As New USE_INFO_2 With {
                    .ui2_local = Nothing,
                    .ui2_asg_type = -1, '= USE_WILDCARD
                    .ui2_remote = UNC,
                    .ui2_username = User,
                    .ui2_password = Pwd,
                    .ui2_domainname = Domain
                    }
            ' A null server name runs the call on the local machine.
            Dim intRet As UInt32 = Samba.NetUseAdd(Nothing, 2, u, Nothing)
            ' 1219, a credential conflict with an existing session to that server, also counts as
            ' connected.
            Return (intRet = 0 OrElse intRet = 1219)
        Catch
            ' Any marshaling or DLL load failure becomes False instead of an exception.
            Return False
        End Try
    End Function

    <DllImport("NetApi32.dll", SetLastError:=True, CharSet:=CharSet.Unicode)>
    Private Shared Function NetUseAdd(UncServerName As String, Level As UInt32, ByRef Buf As USE_INFO_2, ByRef ParmError As UInt32) As UInt32
    End Function

End Class
