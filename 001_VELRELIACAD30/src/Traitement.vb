' ListData is a byte list that can render itself as text. Traitement gathers the parts of one
' received block: function code, sub-function, length and data bytes, the bytes covered by the
' checksum, and an end-of-block flag. GetLRC computes the XOR checksum over the bytes added to
' LRC.
Imports System.Collections.Generic


Public Class ListData
    Inherits List(Of Byte)

    ''' <summary>
    ''' Keeps bytes of 32 or more as characters and turns a line feed (10) into CR LF. Every other
    ''' control byte is dropped, including CR (13) and zero. For example, {0, 65, 13, 10, 66} gives
    ''' "A", CR LF, "B".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sVal As String = ""
        For i As Integer = 0 To Count - 1
            If Me.Item(i) >= 32 Then
                sVal &= Chr(Me.Item(i))
            ElseIf Me.Item(i) = 10 Then
                sVal &= vbCrLf
            End If
        Next
        Return sVal
    End Function
End Class

Public Class Traitement
    Private _CodeFonction As Char
    Private _CodeSousFonction As New ListData
    Private _CompteRendu As Char
    Private _Data As New ListData
    Private _LenDataBlock As Integer = 0
    Private _LngMsg As New ListData
    Private _LRC As List(Of Byte)
    Private _FinBloc As Boolean
    Private _TypeTraitement As TypeTraitement

    Public Enum TypeTraitement
        [Data]
        Affichage
        Impression
    End Enum

    Public Sub New(ByVal TypeDeDonnee As TypeTraitement)
        ' Data always starts with one zero byte at index 0, so received bytes land from index 1
        ' onward.
        _Data.Add(0)
        _TypeTraitement = TypeDeDonnee
        ' The checksum bytes are kept in their own list so GetLRC can cover exactly the bytes the
        ' caller chose.
        _LRC = New List(Of Byte)
    End Sub

    Public Property CodeFonction() As Char
        Get
            Return _CodeFonction
        End Get
        Set(ByVal value As Char)
            _CodeFonction = value
        End Set
    End Property

    Public ReadOnly Property CodeSousFonction() As ListData
        Get
            Return _CodeSousFonction
        End Get
    End Property

    Public Property CompteRendu() As Char
        Get
            Return _CompteRendu
        End Get
        Set(ByVal value As Char)
            _CompteRendu = value
        End Set
    End Property

    Public Property [Data]() As ListData
        Get
            Return _Data
        End Get
        Set(ByVal value As ListData)
            _Data = value
        End Set
    End Property

    Public Property LenDataBlock() As Integer
        Get
            Return _LenDataBlock
        End Get
        Set(ByVal value As Integer)
            _LenDataBlock = value
        End Set
    End Property

    Public Property LngMsg() As ListData
        Get
            Return _LngMsg
        End Get
        Set(ByVal value As ListData)
            _LngMsg = value
        End Set
    End Property

    Public Property LRC() As List(Of Byte)
        Get
            Return _LRC
        End Get
        Set(ByVal value As List(Of Byte))
            _LRC = value
        End Set
    End Property

    Public Property FinBloc() As Boolean
        Get
            Return _FinBloc
        End Get
        Set(ByVal value As Boolean)
            _FinBloc = value
        End Set
    End Property

    Public Property TypeDonnee() As Traitement.TypeTraitement
        Get
            Return _TypeTraitement
        End Get
        Set(ByVal value As Traitement.TypeTraitement)
            _TypeTraitement = value
        End Set
    End Property

    ''' <summary>
    ''' XORs every byte in LRC in order. An empty list gives 0, and for example 3 Xor 5 gives 6.
    ''' Adding the received checksum byte itself makes the result 0 when the block is intact.
    ''' </summary>
    Public Function GetLRC() As Byte
        Dim LCR As Byte = 0

        For i As Integer = 0 To _LRC.Count - 1
            LCR = LCR Xor _LRC(i)
        Next

        Return LCR
    End Function
End Class
