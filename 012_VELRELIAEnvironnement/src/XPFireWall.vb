''' <summary>
''' Opens or closes Windows firewall exceptions for a port, a program or a named service by running
''' netsh "firewall set" commands in a hidden process. Each shared method turns its enum arguments
''' into their member names, which become words of the command. It builds the argument string and
''' runs netsh only when the OS version is at least 5.1.2600. A method returns True only when netsh
''' exits with code 0. Exceptions go to a message box instead of to the caller, so callers see only
''' the Boolean.
''' </summary>
Public Class XPFireWall
    Public Enum Mode
        Enable = 0
        Disable = 1
    End Enum
    Public Enum Scope
        All = 0
        Subnet = 1
    End Enum
    Public Enum Protocol
        TCP = 0
        UDP = 1
        ALL = 2
    End Enum

    Public Shared Function SetPort(ByVal protocol As Protocol, ByVal port As Integer, ByVal RuleName As String, ByVal mode As Mode, ByVal scope As Scope) As Boolean
        SetPort = False
        ' GetName gives the member name, so Protocol.TCP becomes "TCP" on the command line.
        Dim SProto As String = [Enum].GetName(protocol.GetType, protocol)
        Dim SMode As String = [Enum].GetName(mode.GetType, mode)
        Dim SScope As String = [Enum].GetName(scope.GetType, scope)
        Dim WinXP As New Version(5, 1, 2600)

        ' On versions below 5.1.2600 the whole block is skipped, and the function keeps its
        ' initial False.
        If Environment.OSVersion.Version > WinXP Or Environment.OSVersion.Version = WinXP Then
            ' Quotes are stripped from the rule name so it stays one quoted argument. For example,
            ' TCP, 80, "Web", Enable, All gives: firewall set portopening TCP 80 "Web" Enable All.
            Dim Args As String = "firewall set portopening " & SProto & " " & port & " " & Chr(34) & Replace(RuleName, Chr(34), "") & Chr(34) & " " & SMode & " " & SScope
            Dim prclogin As New Process
            With prclogin.StartInfo
                .FileName = "netsh"
                .Arguments = Args
                .CreateNoWindow = True
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .RedirectStandardOutput = True
                .RedirectStandardError = True
            End With
            Try
                prclogin.Start()
                ' This waits at most 20 seconds. If netsh is still running, reading ExitCode
                ' throws, and the Catch turns that into a message box and a False result.
                prclogin.WaitForExit(20000)
                If prclogin.ExitCode = 0 Then
                    SetPort = True
                End If
            Catch Ex As Exception
                MessageBox.Show(Ex.Message)
            Finally
                prclogin.Close()
                prclogin.Dispose()
            End Try
        End If
    End Function
    Public Shared Function SetProgram(ByVal prog As String, ByVal RuleName As String, ByVal mode As Mode, ByVal scope As Scope) As Boolean
        SetProgram = False
        Dim SMode As String = [Enum].GetName(mode.GetType, mode)
        Dim SScope As String = [Enum].GetName(scope.GetType, scope)
        Dim WinXP As New Version(5, 1, 2600)

        If Environment.OSVersion.Version > WinXP Or Environment.OSVersion.Version = WinXP Then
            ' The program path and the rule name both lose any quotes and are wrapped in quotes,
            ' so a path with spaces stays a single argument.
            Dim Args As String = "firewall set allowedprogram " & Chr(34) & Replace(prog, Chr(34), "") & Chr(34) & " " & Chr(34) & Replace(RuleName, Chr(34), "") & Chr(34) & " " & SMode & " " & SScope
            Dim prclogin As New Process
            With prclogin.StartInfo
                .FileName = "netsh"
                .Arguments = Args
                .CreateNoWindow = True
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .RedirectStandardOutput = True
                .RedirectStandardError = True
            End With
            Try
                prclogin.Start()
                prclogin.WaitForExit(20000)
                If prclogin.ExitCode = 0 Then
                    SetProgram = True
                End If
            Catch Ex As Exception
                MessageBox.Show(Ex.Message)
            Finally
                prclogin.Close()
                prclogin.Dispose()
            End Try
        End If
    End Function
    Public Shared Function SetService(ByVal sService As String, ByVal mode As Mode, ByVal scope As Scope) As Boolean
        SetService = False
        Dim SMode As String = [Enum].GetName(mode.GetType, mode)
        Dim SScope As String = [Enum].GetName(scope.GetType, scope)
        Dim WinXP As New Version(5, 1, 2600)

        If Environment.OSVersion.Version > WinXP Or Environment.OSVersion.Version = WinXP Then
            ' The service name is not quoted, so spaces are removed along with quotes to keep it
            ' one word. For example, "My Service" becomes MyService.
            Dim Args As String = "firewall set service " & Replace(Replace(sService, Chr(34), ""), " ", "") & " " & SMode & " " & SScope
            Dim prclogin As New Process
            With prclogin.StartInfo
                .FileName = "netsh"
                .Arguments = Args
                .CreateNoWindow = True
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .RedirectStandardOutput = True
                .RedirectStandardError = True
            End With
            Try
                prclogin.Start()
                prclogin.WaitForExit(20000)
                ' A nonzero exit code from netsh leaves the result False without showing a
                ' message.
                If prclogin.ExitCode = 0 Then
                    SetService = True
                End If
            Catch Ex As Exception
                MessageBox.Show(Ex.Message)
            Finally
                prclogin.Close()
                prclogin.Dispose()
            End Try
        End If
    End Function
End Class
