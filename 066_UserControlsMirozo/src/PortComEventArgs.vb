''' <summary>
''' Event data fixed at construction: an integer NumCom and an IsIPG flag. The one-argument
''' constructor sets IsIPG to False.
''' </summary>
Public Class PortComEventArgs
    Inherits EventArgs

    Private _numCom As Integer
    Private _isIPG As Boolean

    Public Sub New(numCom As Integer)
        Me.New(numCom, False)
    End Sub

    Public Sub New(numCom As Integer, isIPG As Boolean)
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
