' Subclasses an existing window so that its screen-saver system command passes through WndProc,
' which raises onScreenSaverStart on each such command and blocks it while Enable is False.
' StartSaver sends that same command to the desktop window. IsScreenSaverRunning picks one of two
' checks by platform and version.
Option Strict Off
Option Explicit On

Public Class ScreenSaver
    Inherits NativeWindow
#Region "Declaration"
    Private Const WM_SYSCOMMAND As Int32 = &H112
    Private Const SC_SCREENSAVE As Int32 = &HF140
    Private Const MAXIMUM_ALLOWED As Int32 = &H2000000
    Private Const ERROR_ACCESS_DENIED As Int32 = 5
    Private Const SPI_GETSCREENSAVERRUNNING As Int32 = 114

    Private bEnable As Boolean
    Public Event onScreenSaverStart()

    Private Declare Function GetDesktopWindow Lib "user32.dll" () As Int32
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32
    Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Int32
    Private Declare Function OpenDesktop Lib "user32.dll" Alias "OpenDesktopA" (ByVal lpszDesktop As String, ByVal dwFlags As Int32, ByVal fInherit As Boolean, ByVal dwDesiredAccess As Int32) As Int32
    Private Declare Function CloseDesktop Lib "user32.dll" (ByVal hDesktop As Int32) As Int32
    Private Declare Function SystemParametersInfo Lib "user32.dll" Alias "SystemParametersInfoA" (ByVal uAction As Int32, ByVal uParam As Int32, ByRef lpvParam As Int32, ByVal fuWinIni As Int32) As Int32
    Private Declare Function GetLastError Lib "kernel32.dll" () As Int32
#End Region

#Region "Constructeur"
    Public Sub New(ByVal handle As IntPtr)
        ' AssignHandle routes this window's messages through WndProc; the screen saver is allowed
        ' until Enable is set to False.
        AssignHandle(handle)
        bEnable = True
    End Sub
#End Region

#Region "Proprieté"
    Public Property Enable() As Boolean
        Get
            Return bEnable
        End Get

        Set(ByVal Value As Boolean)
            bEnable = Value
        End Set
    End Property
#End Region

#Region "Evènement"
    Private Function IsScreenSaverRunningNT() As Boolean
        Dim hDesktop As Integer
        ' Both a successful open and an access-denied failure count as running; any other failure
        ' falls through and returns the default False.
        hDesktop = OpenDesktop("screen-saver", 0, False, MAXIMUM_ALLOWED)

        If hDesktop = 0 Then
            If GetLastError() = ERROR_ACCESS_DENIED Then
                Return True
            End If
        Else
            CloseDesktop(hDesktop)
            Return True
        End If
    End Function

    Private Function IsScreenSaverRunningNT5_W98_Later() As Boolean
        Dim lResult As Integer
        Dim lRunning As Integer
        ' lRunning is filled ByRef, and both a nonzero call result and a nonzero flag are needed
        ' to return True.
        lResult = SystemParametersInfo(SPI_GETSCREENSAVERRUNNING, 0, lRunning, 0)

        If lResult Then
            If lRunning Then
                Return True
            End If
        End If
    End Function

    Public Function IsScreenSaverRunning() As Boolean
        Dim osv As System.OperatingSystem

        osv = System.Environment.OSVersion()

        Select Case osv.Platform

            Case PlatformID.Win32NT

                ' NT with a major version below 5 uses the desktop check. Version 5 and later,
                ' like Win32Windows, uses SystemParametersInfo. Any other platform returns the
                ' default False.
                If osv.Version.Major < 5 Then
                    Return IsScreenSaverRunningNT()
                Else
                    Return IsScreenSaverRunningNT5_W98_Later()
                End If

            Case PlatformID.Win32Windows
                Return IsScreenSaverRunningNT5_W98_Later()

        End Select
    End Function
#End Region

#Region "Méthode"
    Public Sub StartSaver()
        SendMessage(GetDesktopWindow(), WM_SYSCOMMAND, SC_SCREENSAVE, 0)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)

        If m.Msg = WM_SYSCOMMAND Then
            If m.WParam.ToInt32 = SC_SCREENSAVE Then
                ' The event is raised before Enable is checked, so listeners are told of every
                ' request, even ones that are then blocked.
                RaiseEvent onScreenSaverStart()
                If bEnable = False Then
                    ' Sets the result to -1 and returns without calling MyBase.WndProc, so default
                    ' handling never sees the command.
                    m.Result = New IntPtr(-1)
                    Exit Sub
                End If
            End If
        End If

        ' All other messages, and allowed screen-saver commands, go on to default processing.
        MyBase.WndProc(m)

    End Sub
#End Region
End Class
