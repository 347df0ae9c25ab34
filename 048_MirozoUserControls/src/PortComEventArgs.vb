''' <summary>
''' Event data carrying a COM port number and an IPG flag, both set only at construction and
''' read-only; the one-argument constructor sets the flag to False.
''' </summary>
Public Class PortComEventArgs
    Inherits EventArgs

    Private _numCom As Integer
    Private _isIPG As Boolean

    Public Sub New(ByVal numCom As Integer)
        Me.New(numCom, False)
    End Sub

    Public Sub New(ByVal numCom As Integer, ByVal isIPG As Boolean)
        _numCom = numCom
        _isIPG = isIPG
    End Sub

    Public ReadOnly Property NumCom As Integer
        Get
            Return _numCom
        End Get
    End Property

    Public ReadOnly Property IsIPG As Boolean
        Get
            Return _isIPG
        End Get
    End Property
End Class
