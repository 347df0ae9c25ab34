' Carries one informational text for an event. It starts empty, but the constructor stores
' whatever it is given, Nothing included.
Imports Microsoft.VisualBasic
Imports System

Public Class InfosEventArgs
    Inherits EventArgs

    Private _InfosMessage As String = ""

    Public Sub New(ByVal msg As String)
        _InfosMessage = msg
    End Sub

    Public Property InfosMessage() As String
        Get
            Return _InfosMessage
        End Get
        Set(ByVal value As String)
            _InfosMessage = value
        End Set
    End Property
End Class
