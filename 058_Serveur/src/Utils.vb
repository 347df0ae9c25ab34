' Defines event argument types for errors and informational messages. ErrorEventArgs is built
' either from a Materiel.Commande, copying its message and error code, or from a message with a
' local Erreur code, which is how ServeurMirozo reports failures while closing a client socket.
' InfoMessageEventArgs pairs a text with an Infos code that defaults to Aucune, and a private
' helper assembles a short text description of the calling stack frames.
Imports System.Net.Sockets
Imports System.Security.Permissions

Public Class ErrorEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Aucune is 0 and the remaining members are numbered consecutively from 1.
    ''' </summary>
    Public Enum Erreur
        Aucune = 0
        CFinconnu
        CRCincorrect
        ErreurConnexion
        ErreurDeconnexion
        StopExplorer
        StopEnvoi
        StopReception
        ErreurTailleFichier
        ErreurMirozo  'erreur Mirozo.bin
        ErreurReception
        TimeOut
    End Enum

    Private _CodeErreur As Erreur = Erreur.Aucune
    ''' <summary>
    ''' Assigning Nothing to an enum gives its zero value; only the command constructor sets this
    ''' field, so the message constructor leaves it at zero.
    ''' </summary>
    Private _CmdCodeErreur As Materiel.Commande.EnumErrorCode = Nothing
    Private _ErrorMessage As String
    Private _Ip As String

    Public Sub New(ByVal cmd As Materiel.Commande, ByVal ip As String)
        Me._ErrorMessage = cmd.ErrorMessage
        ' The command's EnumErrorCode is stored in both fields as the same number, so CodeErreur
        ' reads that number as an Erreur member: a code numbered 3 would read as ErreurConnexion.
        Me._CodeErreur = cmd.ErrorCode
        Me._CmdCodeErreur = cmd.ErrorCode
        Me._Ip = ip
    End Sub

    Public Sub New(ByVal Message As String, ByVal CodeErreur As Erreur, ByVal ip As String)
        Me._ErrorMessage = Message
        Me._CodeErreur = CodeErreur
        Me._Ip = ip
    End Sub

    Public ReadOnly Property CodeErreur() As Erreur
        Get
            Return _CodeErreur
        End Get
    End Property

    Public ReadOnly Property CmdCodeErreur() As Materiel.Commande.EnumErrorCode
        Get
            Return _CmdCodeErreur
        End Get
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return Me._ErrorMessage
        End Get
    End Property

    Public ReadOnly Property Ip() As String
        Get
            Return Me._Ip
        End Get
    End Property
End Class

Public Class InfoMessageEventArgs
    Inherits EventArgs

    Public Enum Infos
        Aucune = 0
        Connexion
        Deconnexion
    End Enum

    Private _InfoMessage As String
    Private _CodeInfos As Infos

    Public Sub New(ByVal Message As String, ByVal CodeInfos As Infos)
        Me._InfoMessage = Message
        Me._CodeInfos = CodeInfos
    End Sub

    ''' <summary>
    ''' With no code given, CodeInfos is Aucune.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        Me.New(Message, Infos.Aucune)
    End Sub

    Public ReadOnly Property InfoMessage() As String
        Get
            Return Me._InfoMessage
        End Get
    End Property

    Public ReadOnly Property CodeInfos() As Infos
        Get
            Return Me._CodeInfos
        End Get
    End Property

    ''' <summary>
    ''' Frame 0 of the trace is the caller of Trace, since Trace itself is skipped;
    ''' GetFileLineNumber gives 0 when no line information is available.
    ''' </summary>
    Private Sub Trace()
        Dim traceText As String = ""
        Dim s As StackFrame()
        'Let's collect up our stack information
        Dim t As StackTrace = New StackTrace(1, True)
        s = t.GetFrames
        For i As Integer = 0 To s.Length - 1
            'To prevent a counting error, just make sure 
            '	we dont go over 10 entries
            If (i > 10) Then
                traceText += ControlChars.CrLf & Chr(9) & " ..."
                Exit For
            End If
            'Only print out the class that made the original call,
            '	not these utility functions.
            If Not s(i).GetMethod().DeclaringType.FullName.StartsWith("System") Then
                traceText += ControlChars.CrLf & Chr(9) & "[" & _
                 s(i).GetMethod().DeclaringType.FullName & "." & _
                 s(i).GetMethod().Name & "]" & " Line " & s(i).GetFileLineNumber()

            End If

        Next
    End Sub

End Class
