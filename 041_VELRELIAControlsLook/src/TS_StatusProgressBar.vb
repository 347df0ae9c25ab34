''' <summary>
''' Progress bar of the main window's status bar: Position runs from 0 to 100 and LabelMessage is
''' the text shown on it. Long treatments (grids, editions) move it from any thread.
''' </summary>
Public Class TS_StatusProgressBar
    Inherits Infragistics.Win.UltraWinProgressBar.UltraProgressBar

    Private Delegate Sub SetPositionCallback(ByVal Value As Integer)
    Private Delegate Sub SetTexteCallback(ByVal Value As String)

    Public Property Position() As Integer
        Get
            Return Me.Value
        End Get
        Set(ByVal Value As Integer)
            If Me.InvokeRequired Then
                Me.Invoke(New SetPositionCallback(Sub(v) Me.Position = v), Value)
            Else
                Me.Value = Value
            End If
        End Set
    End Property

    Public Property LabelMessage() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            If Me.InvokeRequired Then
                Me.Invoke(New SetTexteCallback(Sub(v) Me.LabelMessage = v), Value)
            Else
                Me.Text = Value
                Me.Refresh()
            End If
        End Set
    End Property

    ''' <summary>Shows the bar at its start with the message of the treatment that begins.</summary>
    Public Sub AffichProgressBar(ByVal Message As String)
        Me.Position = 0
        Me.LabelMessage = Message
        Me.Visible = True
    End Sub

End Class
