' Opens a TCP session to an IP board on port 503 and works as a text console: button clicks send
' line commands, and replies are collected up to a '>' prompt and appended to the console box.
' _CodeFonction holds the last command sent, and ReceiveAsync checks each complete reply against
' it to switch button states or to send the next command, as in the Bluetooth MAC address
' sequence. Receiving runs as an asynchronous loop that re-arms itself, and its callback also
' stores the socket later used for sending and disconnecting. The command buttons are enabled only
' after the first prompt arrives, which is also after that socket has been stored. Control Tags
' hold state: cmdConnexion.Tag marks connected, cmdEtatDap.Tag and cmdEtatBadge.Tag mark an active
' diagnostic mode, and cmdFermer.Tag marks a close in progress.
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms

Public Class frmConsole

    ''' <summary>
    ''' Board address from the constructor; used as the connect host and shown in the reboot prompt.
    ''' </summary>
    Private _Ip As String = ""
    ''' <summary>
    ''' Set only by ReceiveAsync from the callback state, so it stays Nothing until the first
    ''' receive completes; SendCommandConsole and Deconnexion both use it.
    ''' </summary>
    Private _SocketClient As Socket
    ''' <summary>
    ''' Last command sent; decides how the next complete reply is handled and whether ReceiveBytes
    ''' waits for a prompt.
    ''' </summary>
    Private _CodeFonction As EnumCodeFonction
    ''' <summary>
    ''' Buffer reused by every BeginReceive; VB array bounds are inclusive, so it holds 2049 bytes.
    ''' </summary>
    Private receiveDatas(2048) As Byte
    ''' <summary>
    ''' Gathers bytes across receives until a reply is complete; cleared after each reply is
    ''' decoded.
    ''' </summary>
    Private listData As New List(Of Byte)

    ''' <summary>
    ''' These delegates let the helpers below call themselves again on the UI thread from the socket
    ''' callback.
    ''' </summary>
    Private Delegate Sub ControlEnabledDelegate(ctrl As Control, enabled As Boolean)
    Private Delegate Sub ControlTextDelegate(ctrl As Control, text As String)
    Private Delegate Sub TextConsoleDelegate(text As String)
    Private ACK_Receive As Boolean = False

    ''' <summary>
    ''' Stored in _CodeFonction; the _CLOSE and BLUETOOTH_* values are sent from code, either by the
    ''' toggle buttons or by the chained sequence in ReceiveAsync.
    ''' </summary>
    Public Enum EnumCodeFonction
        CONNEXION = 0
        PARAM
        VERSIONS
        DATE_HEURE
        ALIMENTATION
        REBOOT
        ETAT_DAP
        ETAT_DAP_CLOSE
        ETAT_BADGE
        ETAT_BADGE_CLOSE
        ETAT_BLUETOOTH
        ETAT_BLUETOOTH_CLOSE
        BLUETOOTH_ENTER
        BLUETOOTH_MACADDRESS
        BLUETOOTH_EXIT
        RELAI_A
        RELAI_B
    End Enum

    ''' <summary>
    ''' Only stores the address; the connection starts in the Load handler.
    ''' </summary>
    Sub New(ip As String)
        InitializeComponent()
        _Ip = ip
        lblIp.Text = "(" & ip & ")"
    End Sub

    Private Sub frmConsole_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' La connexion est activée
        Connexion()
    End Sub

    Private Sub cmdConnexion_Click(sender As Object, e As EventArgs) Handles cmdConnexion.Click

        ' Tag Nothing means disconnected; ReceiveAsync sets it to True when the SDCard> prompt
        ' confirms the connection, and Deconnexion clears it.
        If cmdConnexion.Tag Is Nothing Then
            Connexion()
        Else
            If _SocketClient IsNot Nothing Then
                Deconnexion()
            End If
        End If

    End Sub

    Private Sub frmConfigBluetooth_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Disconnects only when connected; cmdFermer.Tag is set first so the receive error handler
        ' leaves the controls of the closing form alone.
        If cmdConnexion.Tag IsNot Nothing Then
            If _SocketClient IsNot Nothing Then
                ' L'utilisateur ferme le formulaire sans déconnexion au préalable
                cmdFermer.Tag = True
                Deconnexion()
            End If
        End If

    End Sub

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub cmdVersion_Click(sender As Object, e As EventArgs) Handles cmdVersion.Click
        SendCommandConsole(EnumCodeFonction.VERSIONS)
    End Sub

    Private Sub cmdAlim_Click(sender As Object, e As EventArgs) Handles cmdAlim.Click
        SendCommandConsole(EnumCodeFonction.ALIMENTATION)
    End Sub

    Private Sub cmdEtatDap_Click(sender As Object, e As EventArgs) Handles cmdEtatDap.Click
        ' A set Tag means the DAP diagnostic is active, so the same button sends the exit command
        ' instead.
        SendCommandConsole(IIf(cmdEtatDap.Tag Is Nothing, EnumCodeFonction.ETAT_DAP, EnumCodeFonction.ETAT_DAP_CLOSE))
    End Sub

    Private Sub txtConsole_DoubleClick(sender As Object, e As EventArgs) Handles txtConsole.DoubleClick
        txtConsole.Clear()
    End Sub

    Private Sub cmdEtatBadge_Click(sender As Object, e As EventArgs) Handles cmdEtatBadge.Click
        SendCommandConsole(IIf(cmdEtatBadge.Tag Is Nothing, EnumCodeFonction.ETAT_BADGE, EnumCodeFonction.ETAT_BADGE_CLOSE))
    End Sub

    Private Sub cmdMacAddressBluetooth_Click(sender As Object, e As EventArgs) Handles cmdMacAddressBluetooth.Click
        ' Starts the Bluetooth sequence that ReceiveAsync continues step by step.
        SendCommandConsole(EnumCodeFonction.ETAT_BLUETOOTH)
    End Sub

    Private Sub cmdRelaiA_Click(sender As Object, e As EventArgs) Handles cmdRelaiA.Click
        SendCommandConsole(EnumCodeFonction.RELAI_A)
    End Sub

    Private Sub cmdRelaiB_Click(sender As Object, e As EventArgs) Handles cmdRelaiB.Click
        SendCommandConsole(EnumCodeFonction.RELAI_B)
    End Sub

    Private Sub cmdDateHeure_Click(sender As Object, e As EventArgs) Handles cmdDateHeure.Click
        SendCommandConsole(EnumCodeFonction.DATE_HEURE)
    End Sub

    Private Sub cmdParam_Click(sender As Object, e As EventArgs) Handles cmdParam.Click
        SendCommandConsole(EnumCodeFonction.PARAM)
    End Sub

    Private Sub cmdReboot_Click(sender As Object, e As EventArgs) Handles cmdReboot.Click
        ' PerformClick goes through cmdConnexion_Click, which disconnects because the Tag is set
        ' after a successful connection.
        If MessageBox.Show("Redémarrer la carte IP " & _Ip & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            SendCommandConsole(EnumCodeFonction.REBOOT)
            ' Déconnexion
            cmdConnexion.PerformClick()
        End If
    End Sub

#Region "Private"
    Private Sub Connexion()

        ' Connexion au port de la carte IP
        Dim _Client As New TcpClient
        ' These timeouts bound synchronous socket calls such as the Send in SendCommandConsole,
        ' not the asynchronous receive.
        _Client.ReceiveTimeout = 1000
        _Client.SendTimeout = 1000
        ' CONNEXION mode makes ReceiveBytes keep partial data until the first '>' prompt.
        _CodeFonction = EnumCodeFonction.CONNEXION

        Try
            Dim result = _Client.BeginConnect(_Ip, 503, Nothing, Nothing)

            ' Waits at most 2 seconds for the connect; on timeout the thrown exception ends up in
            ' the message box below.
            Dim success = result.AsyncWaitHandle.WaitOne(2000)

            If Not success Then
                Throw New Exception("TimeOut de connexion")
            End If

            ' The raw socket is passed as state so ReceiveAsync can recover it and store it in
            ' _SocketClient.
            _Client.Client.BeginReceive(receiveDatas, 0, receiveDatas.Length, SocketFlags.None, AddressOf ReceiveAsync, _Client.Client)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub Deconnexion()

        Try
            ' Shutdown and Disconnect run only while connected; Close always runs, which makes the
            ' pending receive fail and ends the loop through its Catch.
            If _SocketClient.Connected Then
                _SocketClient.Shutdown(SocketShutdown.Both)
                _SocketClient.Disconnect(False)
            End If
            _SocketClient.Close()
            cmdConnexion.Text = "Connexion"
            cmdConnexion.Tag = Nothing
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Callback of each BeginReceive: ends the read, handles a complete reply, then re-arms itself;
    ''' any exception stops the loop and resets the buttons unless the form is closing.
    ''' </summary>
    Private Sub ReceiveAsync(ByVal result As IAsyncResult)

        ' The socket client for this connection
        _SocketClient = CType(result.AsyncState, Socket)

        ' The Socket object that callback created, pass the result Object (IAsyncResult)
        Try
            Dim nb As Integer = _SocketClient.EndReceive(result)

            If nb > 0 Then

                ' Decodes only once ReceiveBytes reports a complete reply; otherwise the bytes
                ' stay in listData for the next receive.
                If ReceiveBytes(nb) Then

                    Dim data As String = Encoding.UTF8.GetString(listData.ToArray, 0, listData.Count)
                    listData.Clear()
                    Dim afficher As Boolean = True

                    ' Each branch needs both the pending command and the exact prompt; a reply
                    ' that matches none is only displayed.
                    If _CodeFonction = EnumCodeFonction.CONNEXION AndAlso data.Equals("SDCard>") Then
                        ControlText(cmdConnexion, "Déconnexion")
                        ControlEnabled(grpButtons, True)
                        cmdConnexion.Tag = True
                    ElseIf _CodeFonction = EnumCodeFonction.ETAT_BADGE AndAlso data.Equals("Diag_Card>") Then
                        ' Entering badge diagnostic disables the other commands and the DAP
                        ' button, and turns this button into the exit toggle.
                        ControlEnabled(pnlCommande, False)
                        ControlEnabled(cmdEtatDap, False)
                        ControlText(cmdEtatBadge, "Quitter")
                        cmdEtatBadge.Tag = True
                    ElseIf _CodeFonction = EnumCodeFonction.ETAT_BADGE_CLOSE AndAlso data.Equals("SDCard>") Then
                        ControlEnabled(pnlCommande, True)
                        ControlEnabled(cmdEtatDap, True)
                        ControlText(cmdEtatBadge, "Lecture Badge")
                        cmdEtatBadge.Tag = Nothing

                    ElseIf _CodeFonction = EnumCodeFonction.ETAT_BLUETOOTH AndAlso data.Equals("Bluetooth>") Then
                        ' Mise en mode commande : $$$
                        SendCommandConsole(EnumCodeFonction.BLUETOOTH_ENTER)
                    ElseIf _CodeFonction = EnumCodeFonction.BLUETOOTH_ENTER AndAlso data.Equals("CMD>") Then
                        ' Lecture de l'adresse MAC : GB
                        SendCommandConsole(EnumCodeFonction.BLUETOOTH_MACADDRESS)
                        ' Hides the CMD> prompt; the next reply is expected to hold the MAC
                        ' address.
                        afficher = False
                    ElseIf _CodeFonction = EnumCodeFonction.BLUETOOTH_MACADDRESS Then
                        ' Builds the MAC from the first 12 characters of the reply, with ':' after
                        ' every second one except the last, e.g. "0123456789AB" gives
                        ' "01:23:45:67:89:AB".
                        Dim text As String = "Adresse MAC: "
                        For i = 1 To 12
                            text &= data(i - 1)
                            If i Mod 2 = 0 AndAlso i < 12 Then text &= ":"
                        Next
                        TextConsole(text & vbCrLf)
                        ' Sortie du mode commande : ---
                        SendCommandConsole(EnumCodeFonction.BLUETOOTH_EXIT)
                        afficher = False
                    ElseIf _CodeFonction = EnumCodeFonction.BLUETOOTH_EXIT AndAlso data.StartsWith("END") Then
                        ' Leaves the Bluetooth diagnostic with the shared "^" command, and the END
                        ' reply is not displayed.
                        SendCommandConsole(EnumCodeFonction.ETAT_BLUETOOTH_CLOSE)
                        afficher = False

                    ElseIf _CodeFonction = EnumCodeFonction.ETAT_DAP AndAlso data.Equals("Dap>") Then
                        ' DAP mode works like badge mode, disabling the badge button instead.
                        ControlEnabled(pnlCommande, False)
                        ControlEnabled(cmdEtatBadge, False)
                        ControlText(cmdEtatDap, "Quitter")
                        cmdEtatDap.Tag = True
                    ElseIf _CodeFonction = EnumCodeFonction.ETAT_DAP_CLOSE AndAlso data.Equals("SDCard>") Then
                        ControlEnabled(pnlCommande, True)
                        ControlEnabled(cmdEtatBadge, True)
                        ControlText(cmdEtatDap, "Etat DAP")
                        cmdEtatDap.Tag = Nothing
                    End If

                    ' afficher stays True in every branch except the hidden Bluetooth steps.
                    If afficher Then TextConsole(data)

                End If

            End If

            ' Re-arms for the next chunk, including after an incomplete reply.
            _SocketClient.BeginReceive(receiveDatas, 0, receiveDatas.Length, SocketFlags.None, AddressOf ReceiveAsync, _SocketClient)

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            ' A set cmdFermer.Tag means the form is closing, so the controls are not touched.
            If cmdFermer.Tag Is Nothing Then
                TextConsole(vbCrLf & "Déconnexion Socket" & vbCrLf)
                ControlEnabled(pnlCommande, True)
                ControlText(cmdEtatDap, "Etat DAP")
                ControlEnabled(cmdEtatDap, True)
                cmdEtatDap.Tag = Nothing
                ControlText(cmdEtatBadge, "Etat Badge")
                ControlEnabled(cmdEtatBadge, True)
                cmdEtatBadge.Tag = Nothing
                ' Commands stay disabled until a new connection sees the SDCard> prompt again.
                ControlEnabled(grpButtons, False)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Appends received bytes to listData and returns True as soon as a '&gt;' byte is appended.
    ''' With no '&gt;' in the chunk, CONNEXION mode returns False to keep waiting, while other modes
    ''' return True so the chunk is shown at once; e.g. a chunk "SDC" waits during connection but is
    ''' displayed after "version".
    ''' </summary>
    Private Function ReceiveBytes(nb As Integer) As Boolean
        For i = 0 To nb - 1
            Dim data As Byte = receiveDatas(i)
            listData.Add(data)
            If data = Asc(">") Then
                Return True
            End If
        Next
        Return _CodeFonction <> EnumCodeFonction.CONNEXION
    End Function

    Private Sub ControlEnabled(ctrl As Control, enabled As Boolean)
        If Me.InvokeRequired Then
            ' Marshall the call to the creating thread
            Me.Invoke(New ControlEnabledDelegate(AddressOf ControlEnabled), ctrl, enabled)
        Else
            ' Running on the UI thread
            ctrl.Enabled = enabled
        End If
    End Sub

    Private Sub ControlText(ctrl As Control, text As String)
        ' Checks the target control rather than the form; both were created on the same UI thread.
        If ctrl.InvokeRequired Then
            ' Marshall the call to the creating thread
            Me.Invoke(New ControlTextDelegate(AddressOf ControlText), ctrl, text)
        Else
            ' Running on the UI thread
            ctrl.Text = text
        End If
    End Sub


    Private Sub TextConsole(text As String)
        If Me.InvokeRequired Then
            ' Marshall the call to the creating thread
            Me.Invoke(New TextConsoleDelegate(AddressOf TextConsole), text)
        Else
            ' Running on the UI thread
            txtConsole.AppendText(text)
        End If
    End Sub

    ''' <summary>
    ''' Stores the command in _CodeFonction before sending so that the reply is read in its context,
    ''' then sends the mapped text followed by CRLF.
    ''' </summary>
    Private Sub SendCommandConsole(codeFonction As EnumCodeFonction)

        Dim cmd As String = ""
        Dim sendBytes As Byte()
        _CodeFonction = codeFonction

        Select Case codeFonction
            Case EnumCodeFonction.VERSIONS
                cmd = "version"
            Case EnumCodeFonction.DATE_HEURE
                cmd = "date"
            Case EnumCodeFonction.PARAM
                cmd = "param"
            Case EnumCodeFonction.ALIMENTATION
                cmd = "alim"
            Case EnumCodeFonction.REBOOT
                cmd = "reboot"
            Case EnumCodeFonction.ETAT_BADGE
                cmd = "diag -c"
            Case EnumCodeFonction.ETAT_DAP
                cmd = "diag -d"
            Case EnumCodeFonction.ETAT_BLUETOOTH
                cmd = "diag -b"
            Case EnumCodeFonction.BLUETOOTH_ENTER
                cmd = "$$$"
            Case EnumCodeFonction.BLUETOOTH_MACADDRESS
                cmd = "GB"
            Case EnumCodeFonction.BLUETOOTH_EXIT
                cmd = "---"
            Case EnumCodeFonction.ETAT_DAP_CLOSE,
                 EnumCodeFonction.ETAT_BADGE_CLOSE,
                 EnumCodeFonction.ETAT_BLUETOOTH_CLOSE
                ' One exit string for all three diagnostic modes; an SDCard> reply then restores
                ' the DAP or badge buttons.
                cmd = "^"
            Case EnumCodeFonction.RELAI_A
                ' The two relay commands differ only in their first numeric argument, 8 or 0.
                cmd = "out -p 8 1 600"
            Case EnumCodeFonction.RELAI_B
                cmd = "out -p 0 1 600"
        End Select

        sendBytes = Encoding.UTF8.GetBytes(cmd & vbCrLf)
        ' Uses the socket stored by ReceiveAsync, so it needs a completed first receive; a command
        ' value with no case sends just CRLF.
        _SocketClient.Send(sendBytes, sendBytes.Length, SocketFlags.None)

    End Sub
#End Region

End Class
