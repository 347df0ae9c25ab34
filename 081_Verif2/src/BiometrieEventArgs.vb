''' <summary>
''' Avancement d'une opération du lecteur biométrique : pourcentage et texte facultatif.
''' </summary>
Public Class ProgressEventArgs
    Inherits EventArgs

    Public ReadOnly Value As Integer
    Public ReadOnly Message As String

    Public Sub New(ByVal Value As Integer, Optional ByVal Message As String = Nothing)
        Me.Value = Value
        Me.Message = Message
    End Sub

End Class

''' <summary>
''' Message d'information ou d'erreur du lecteur biométrique.
''' </summary>
Public Class InfosEventArgs
    Inherits EventArgs

    Public ReadOnly TxtMessage As String

    Public Sub New(ByVal TxtMessage As String)
        Me.TxtMessage = TxtMessage
    End Sub

End Class
