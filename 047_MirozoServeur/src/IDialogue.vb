''' <summary>
''' Mirrors four SocketMirozo events; it has no Error or LecteurLordalin member.
''' </summary>
Public Interface IDialogue

    Sub Receive(e As ReceiveEventArgs)

    Sub InfoMessage(e As InfoMessageEventArgs)

    Sub Progress(e As ProgressEventArgs)

    Sub EndCommand(e As EndCommandEventArgs)

End Interface
