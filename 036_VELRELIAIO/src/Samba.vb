#Region "Imports"

Imports System.Runtime.InteropServices

#End Region

''' <summary>
''' Gestion de la connexin Samba
''' </summary>
Public Class Samba
    ''' <summary>
    ''' Members are laid out in order and marshalled as Unicode strings, so this layout must match
    ''' the level-2 structure NetUseAdd reads; do not reorder, add or remove fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Private Structure USE_INFO_2
        ''The local device name, or an asterisk (*) if the system should use the next available device name. Use the LocalDevice parameter to specify the local device name.
        ''' <summary>
        ''' The lpszLocalName member to NULL (use ui2_local = null).
        ''' </summary>
        Dim ui2_local As String

        ''The name of the shared resource, in Universal Naming Convention (UNC) form. Use the RemoteName parameter to specify the remote resource name.
        ''' <summary>
        ''' Set lpszRemoteName to the UNC name of the resource.
        ''' </summary>
        Dim ui2_remote As String

        ''A pointer to a string that specifies the password to be used when connecting with the remote resource. Use the Password parameter to specify the password.
        ''' <summary>
        ''' If lpszPassword is NULL, use the default password.
        ''' </summary>
        Dim ui2_password As String

        ''This member is not currently used.
        Dim ui2_status As UInt32

        ''Specifies the type of shared resource. Use the AccessType parameter to specify the type of shared resource. 
        ''' <summary>
        ''' You must set lpszResourceType to USE_NETWORK.
        ''' </summary>
        Dim ui2_asg_type As Int32

        ''Currently not supported.
        ''Reference Count
        Dim ui2_refcount As UInt32

        ''Currently not supported.
        ''Use Count
        Dim ui2_usecount As UInt32

        ''The name of a user whose default credentials are to be used when connecting to the UNCName resource. Use the UserName parameter to specify the user name.
        ''' <summary>
        ''' Set this member to NULL to use the default username. 
        ''' </summary>
        Dim ui2_username As String

        ''The name of the domain associated with the use name. Use the DomainName parameter to specify the domain name.
        ''' <summary>
        ''' Set lpszDomainName to NULL to use the default domain.
        ''' </summary>
        Dim ui2_domainname As String
    End Structure

#Region "Imports Win32 API functions"

    ''https://msdn.microsoft.com/en-us/library/windows/desktop/aa370666%28v=vs.85%29.aspx
    ''https://msdn.microsoft.com/en-us/library/windows/desktop/ms681407%28v=vs.85%29.aspx
    ''http://www.pinvoke.net/default.aspx/netapi32.netuseadd
    ''http://www.pinvoke.net/default.aspx/netapi32.netusedel
    Private Declare Unicode Function NetUseAdd Lib "NetApi32.dll" (ByVal UncServerName As String, ByVal Level As UInt32, ByRef Buf As USE_INFO_2, ByRef ParmError As UInt32) As UInt32
    ''' <summary>
    ''' The first argument is passed as Nothing by both callers in this class, so the connection is
    ''' made or removed on the local machine.
    ''' </summary>
    Private Declare Unicode Function NetUseDel Lib "NetApi32.dll" (ByVal UncServerName As String, ByVal UseName As String, ByVal ForceCond As UInt32) As UInt32
#End Region

    ''' <summary>
    ''' Force levels for the ForceCond argument of NetUseDel.
    ''' </summary>
    Private Const USE_NOFORCE As UInt32 = 0
    Private Const USE_FORCE As UInt32 = 1
    Private Const USE_LOTS_OF_FORCE As UInt32 = 2

    ''' <summary>
    ''' Opens an authenticated connection to UNC without mapping a local device, because ui2_local
    ''' stays Nothing; any exception during marshalling or the call is turned into False.
    ''' </summary>
    Public Shared Function Connecter(ByVal UNC As String, Optional ByVal User As String = "velrelia", Optional ByVal Domain As String = "WORKGROUP", Optional ByVal Pwd As String = "PASSWORD_PLACEHOLDER") As Boolean
        Try
            Dim myShareInfo As New USE_INFO_2()
            With myShareInfo
                ' LocalName 
                .ui2_local = Nothing

                ' UNCName 
                .ui2_remote = UNC

                ' Authentication information 
                .ui2_asg_type = -1
                .ui2_username = User
                .ui2_password = Pwd
                .ui2_domainname = Domain

                ' Nothing will be passed to ParmError 
                Dim returncode As UInt32 = NetUseAdd(Nothing, 2, myShareInfo, Nothing)
                ' Only the codes 0 and 1219 count as success; every other code gives False, and
                ' the parameter error index is passed as Nothing, so it is never read.
                Return returncode = 0 OrElse returncode = 1219
            End With
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes the connection with USE_LOTS_OF_FORCE, the strongest of the three levels declared
    ''' above; only a return code of 0 gives True, and an exception gives False.
    ''' </summary>
    Public Shared Function Deconnecter(ByVal UNC As String) As Boolean
        Try
            Dim returncode As UInt32 = NetUseDel(Nothing, UNC, USE_LOTS_OF_FORCE)
            Return (returncode = 0)
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
