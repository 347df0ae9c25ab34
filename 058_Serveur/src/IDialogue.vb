''' <summary>
''' Interface pour la gestion d'un dialogue
''' </summary>
Public Interface IDialogue
    ''' <summary>
    ''' Mirrors four SocketMirozo events. Error and LecteurLordalin have no counterpart.
    ''' </summary>
    Sub Receive(ByVal e As ReceiveEventArgs)
    Sub InfoMessage(ByVal e As InfoMessageEventArgs)
    Sub Progress(ByVal e As ProgressEventArgs)
    Sub EndCommand(ByVal e As EndCommandEventArgs)
End Interface
