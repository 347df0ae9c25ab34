''' <summary>
''' Avancement d'un traitement long (copie, compression, import) : valeur en pourcentage, texte
''' affiché et demande d'annulation rendue par l'abonné.
''' </summary>
Public Class ProgressEventArgs
    Inherits EventArgs

    Private _Cancel As Boolean = False
    Private _CurrentFile As String = ""
    Private _Message As String = ""
    Private _ProgressValue As Double = 0

#Region " Constructeurs"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Message seul : la valeur reste hors de 0–100, la barre de progression garde sa position.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        Me.New(-1, Message)
    End Sub

    Public Sub New(ByVal ProgressValue As Double, ByVal Message As String)
        _ProgressValue = ProgressValue
        _Message = Message
    End Sub
#End Region

#Region " Propriétés"
    Public Property Cancel() As Boolean
        Get
            Return _Cancel
        End Get
        Set(ByVal value As Boolean)
            _Cancel = value
        End Set
    End Property

    Public Property CurrentFile() As String
        Get
            Return _CurrentFile
        End Get
        Set(ByVal value As String)
            _CurrentFile = value
        End Set
    End Property

    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(ByVal value As String)
            _Message = value
        End Set
    End Property

    Public Property ProgressValue() As Double
        Get
            Return _ProgressValue
        End Get
        Set(ByVal value As Double)
            _ProgressValue = value
        End Set
    End Property
#End Region

End Class
