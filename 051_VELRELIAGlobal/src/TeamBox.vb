' Finds the TEAM-Box machine recorded in ZZZ_Pc and talks to it over TCP port 12003. A single
' instance is created lazily under a lock, and its constructor reads the box's IP and MAC address
' once. Every shared method goes through GetInstance, so changes made later in ZZZ_Pc are not seen
' for the rest of the process. IsTeamBoxPresente checks reachability by ping, and UpdateTeamBox
' sends a plain 'install' message on a raw socket. SendOrder goes through the AsynchronousClient
' built together with the address.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports VELRELIA.Protocole
Imports VELRELIA.ClientWinSock

Public Class TeamBox


#Region "Variables globales"

#Region "Singleton"

    'Une instance unique
    Private Shared instance As TeamBox = Nothing

    'Le verrou
    Private Shared ReadOnly mylock As New Object

#End Region


    ''' <summary>
    ''' Stays Nothing when no row flags a box, and IsTeamBoxPresente treats that as no box present.
    ''' </summary>
    Protected adresseIp As String = Nothing
    Protected adresseMac As String = Nothing
    Dim _ErrorMessage As String = ""
    ''' <summary>
    ''' Created only when a box row is found; otherwise it stays Nothing.
    ''' </summary>
    Dim Client As AsynchronousClient

#End Region

#Region "Enum"
    Public Enum Ordre
        Maj = 1
    End Enum
#End Region

#Region "Propriétés"

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property
#End Region

#Region "Constructeurs"
    Private Sub New()
        RemplirInfosTeamBox()
    End Sub

#End Region

#Region "Fonctions propres à la TeamBox"
    Public Shared Function IsTeamBoxPresente() As Boolean
        Try
            ' In VB, comparing a String to Nothing with = is also true for an empty string, so a
            ' blank stored address counts as missing as well. The ping waits up to 5000 ms, and
            ' any exception counts as not reachable.
            If GetInstance.adresseIp = Nothing Then
                Return False
            End If
            Return My.Computer.Network.Ping(GetInstance.adresseIp, 5000)

        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Sub UpdateTeamBox()

        Try

            If Not IsTeamBoxPresente() Then
                MessageBox.Show("La TEAM-Box n'est pas joignable.", _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Uses the same port as the AsynchronousClient but writes the ASCII bytes directly and
            ' reads no reply. The stream was created with ownsSocket True, so closing it also
            ' closes the socket.
            Dim RemoteEP As New IPEndPoint(IPAddress.Parse(GetInstance.adresseIp), 12003)
            Dim SckClient As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            SckClient.Connect(RemoteEP)
            Dim mystream As New NetworkStream(SckClient, True)

            Dim msg As Byte() = Encoding.ASCII.GetBytes("install")

            mystream.Write(msg, 0, msg.Length)
            mystream.Flush()
            mystream.Close()
            SckClient.Close()

        Catch ex As Exception
            MessageBox.Show("Erreur de mise à jour de la TEAM-Box." & vbCrLf & "Détail : " & ex.Message, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' On failure, the detail returned by Client.Send is kept in ErrorMessage for the caller
    ''' instead of being shown.
    ''' </summary>
    Private Function SendOrder(ByVal _Message As String) As Boolean
        Dim pm_strErrorMessage As String = ""
        If Not Client.Send(Protocole.Action.TraitementAsynchrone, _Message, pm_strErrorMessage) Then
            _ErrorMessage = pm_strErrorMessage
            Return False
        End If
        Return True
    End Function
#End Region

#Region "Fonctions propres aux singleton"
    ''' <summary>
    ''' Both the null check and the creation happen under mylock, so concurrent first calls still
    ''' build only one instance.
    ''' </summary>
    Private Shared Function GetInstance() As TeamBox
        SyncLock mylock
            If instance Is Nothing Then
                instance = New TeamBox()
            End If
            Return instance
        End SyncLock
    End Function
#End Region

#Region "Informations sur la TeamBox"
    Private Sub RemplirInfosTeamBox()
        Try
            'Lecture de l'IP de la TeamBox
            adresseIp = Nothing
            adresseMac = Nothing
            Dim ds As New DataSet
            ' When several rows are flagged Pc_Box, only the first returned row is used.
            Dim sSql As String = "SELECT Pc_IpAddress, Pc_MacAddress FROM ZZZ_Pc WHERE Pc_Box = True"
            If Not BDD.ExecuteSelect(sSql, "HasTeamBox", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            If ds.Tables("HasTeamBox").Rows.Count > 0 Then
                adresseIp = Conversion.Convert.SiDbNull(ds.Tables("HasTeamBox").Rows(0)("Pc_IpAddress"), Conversion.Convert.RetourDbNull.RetourString)
                adresseMac = Conversion.Convert.SiDbNull(ds.Tables("HasTeamBox").Rows(0)("Pc_MacAddress"), Conversion.Convert.RetourDbNull.RetourString)
                Client = New AsynchronousClient(adresseIp, 12003)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
End Class
