' Sends a string between windows one byte per posted window message and rebuilds it on the
' receiving side. The sender encodes the text, posts each byte as lParam, then posts a zero as end
' marker. The receiver passes each received lParam to ReconstruireMessage, which collects bytes
' until that zero, decodes them and raises ReconstructionOK. Both sides must use the same Encode
' setting, because the bytes are decoded with it. For example, "AB" in UTF-8 goes out as 65, 66
' and 0.
Imports System.Threading

Public Class CommunicationInterProcessus

    ' user32.dll through its stand-in (User32.vb)
    Private Shared Function RegisterWindowMessage(ByVal lpString As String) As UInt32
        Return User32.RegisterWindowMessage(lpString)
    End Function
    Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
        Return User32.FindWindow(lpClassName, lpWindowName)
    End Function
    Private Shared Function PostMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Return User32.PostMessage(hwnd, wMsg, wParam, lParam)
    End Function
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    'Spécifique aux lecteurs chèques
    Public Shared CANAL_VELRELIA_TS_ELRETRA As Integer = RegisterWindowMessage("VELRELIA_TS_ELRETRA")

    'Spécifique à toutes les unités opérationnelles
    Public Shared DEMANDE_CHARGER_HOTE As String = "ChargerHote"
    Public Shared DEMANDE_LIBERATION_LECTEUR_CHEQUE As String = "LiberationLecteurCheque"
    Public Shared DEMANDE_REECOUTE_LECTEUR_CHEQUE As String = "ReecouteDuLecteurCheque"

    Public Event ReconstructionOK(ByVal Result As String)

    ''' <summary>
    ''' Keeps the arguments of the last EnvoyerMessage call; EnvoyerMessageOctetParOctet reads them,
    ''' possibly on another thread.
    ''' </summary>
    Private hwnd As Integer = 0, wMsg As Integer = 0, wParam As Integer = 0, lParam As String = ""

    ''' <summary>
    ''' Starts empty and gathers received bytes across calls until the end marker arrives.
    ''' </summary>
    Private tempA(-1) As Byte
    Private enc As Text.Encoding = Text.Encoding.UTF8

    Public Property Encode() As Text.Encoding
        Get
            Return enc
        End Get
        Set(ByVal value As Text.Encoding)
            enc = value
        End Set
    End Property

    Public Sub ReconstruireMessage(ByVal b As IntPtr)

        If b <> 0 Then
            ' Grows the buffer by one byte: it copies the old bytes and appends b. After 65 then
            ' 66, tempA holds {65, 66}.
            Dim tempB(0 To tempA.Length) As Byte
            tempA.CopyTo(tempB, 0)
            tempB(tempA.Length) = b
            ReDim tempA(0 To tempB.Length - 1)
            tempB.CopyTo(tempA, 0)
        Else
            Dim msgRecu As String

            ' Uses reference checks against the shared encoding instances; any other Encoding
            ' object falls through to Default.
            If enc Is Text.Encoding.UTF8 Then
                msgRecu = Text.Encoding.UTF8.GetString(tempA)
            ElseIf enc Is Text.Encoding.Unicode Then
                msgRecu = Text.Encoding.Unicode.GetString(tempA)
            ElseIf enc Is Text.Encoding.ASCII Then
                msgRecu = Text.Encoding.ASCII.GetString(tempA)
            Else
                msgRecu = Text.Encoding.Default.GetString(tempA)
            End If

            RaiseEvent ReconstructionOK(msgRecu)

            ' Empties the buffer so the next message starts fresh.
            ReDim tempA(-1)

        End If

    End Sub

    Public Sub EnvoyerMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String, Optional ByVal bBloquant As Boolean = False)

        Me.hwnd = hwnd
        Me.wMsg = wMsg
        Me.wParam = wParam
        Me.lParam = lParam

        ' Without bBloquant, a new thread does the posting, so the call returns before any byte is
        ' sent.
        If Not bBloquant Then
            Dim th As New Thread(AddressOf EnvoyerMessageOctetParOctet)
            th.Start()
        Else
            EnvoyerMessageOctetParOctet()
        End If

    End Sub

    Private Sub EnvoyerMessageOctetParOctet()
        Dim tabByte() As Byte

        If enc Is Text.Encoding.UTF8 Then
            tabByte = Text.Encoding.UTF8.GetBytes(lParam)
        ElseIf enc Is Text.Encoding.Unicode Then
            tabByte = Text.Encoding.Unicode.GetBytes(lParam)
        ElseIf enc Is Text.Encoding.ASCII Then
            tabByte = Text.Encoding.ASCII.GetBytes(lParam)
        Else
            tabByte = Text.Encoding.Default.GetBytes(lParam)
        End If

        For i As Integer = 0 To tabByte.Length - 1
            PostMessage(hwnd, wMsg, wParam, tabByte(i))
        Next

        ' The zero tells ReconstruireMessage to decode and raise the event.
        PostMessage(hwnd, wMsg, wParam, 0)

    End Sub

End Class
