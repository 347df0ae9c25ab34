Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Principal

''' <summary>
''' Usurpation d'identité : le code placé dans le Using agit sous le compte donné (accès au
''' répertoire de sauvegarde sur le réseau). Un compte refusé lève une exception.
''' Hors Windows (Mono), advapi32 manque et il n'y a pas de compte Windows : le code garde le compte courant.
''' </summary>
Public Class Impersonation
    Implements IDisposable

    <DllImport("advapi32.dll", SetLastError:=True, CharSet:=CharSet.Unicode)>
    Private Shared Function LogonUser(ByVal lpszUsername As String, ByVal lpszDomain As String, ByVal lpszPassword As String, ByVal dwLogonType As LogonType, ByVal dwLogonProvider As LogonProvider, ByRef phToken As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function CloseHandle(ByVal handle As IntPtr) As Boolean
    End Function

    Private _Contexte As WindowsImpersonationContext = Nothing
    Private _Jeton As IntPtr = IntPtr.Zero

    Public Sub New(ByVal Utilisateur As String, ByVal Domaine As String, ByVal MotDePasse As String)
        Try
            ' NewCredentials : le compte ne sert qu'aux accès réseau, comme un "net use".
            If Not LogonUser(Utilisateur, Domaine, MotDePasse, LogonType.NewCredentials, LogonProvider.Default, _Jeton) Then
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If
        Catch ex As DllNotFoundException
            Return
        Catch ex As EntryPointNotFoundException
            Return
        End Try
        _Contexte = WindowsIdentity.Impersonate(_Jeton)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _Contexte IsNot Nothing Then _Contexte.Undo()
        _Contexte = Nothing
        If _Jeton <> IntPtr.Zero Then CloseHandle(_Jeton)
        _Jeton = IntPtr.Zero
    End Sub

End Class
