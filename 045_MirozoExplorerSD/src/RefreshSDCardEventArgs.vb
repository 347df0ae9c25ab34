''' <summary>
''' Event data carrying one directory path string, given to the constructor and read or replaced
''' afterwards through PathDir.
''' </summary>
Public Class RefreshSDCardEventArgs
    Inherits EventArgs

    Public Sub New(ByVal pathDir As String)

        _pathDir = pathDir

    End Sub

    Private _pathDir As String

    Property PathDir As String
        Get
            Return _pathDir
        End Get
        Set(ByVal value As String)
            _pathDir = value
        End Set
    End Property

End Class
