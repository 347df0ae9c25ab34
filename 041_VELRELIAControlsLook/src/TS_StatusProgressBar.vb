''' <summary>
''' The progress panel of a status bar (the main window's, a grid's): Position runs from 0 to
''' Maximum (100 unless set), LabelMessage is the text shown on it, Visible shows the panel. Long
''' treatments (grids, editions) move it as they go.
''' </summary>
Public Class TS_StatusProgressBar

    Private _Panel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel

    Public Sub New(ByVal Panel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel)
        _Panel = Panel
        If _Panel.ProgressBarInfo.Maximum <= _Panel.ProgressBarInfo.Minimum Then _Panel.ProgressBarInfo.Maximum = 100
    End Sub

    Public Property Position() As Integer
        Get
            Return _Panel.ProgressBarInfo.Value
        End Get
        Set(ByVal Value As Integer)
            _Panel.ProgressBarInfo.Value = Math.Max(_Panel.ProgressBarInfo.Minimum, Math.Min(_Panel.ProgressBarInfo.Maximum, Value))
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return _Panel.ProgressBarInfo.Maximum
        End Get
        Set(ByVal Value As Integer)
            _Panel.ProgressBarInfo.Maximum = Value
        End Set
    End Property

    Public Property LabelMessage() As String
        Get
            Return _Panel.ProgressBarInfo.Label
        End Get
        Set(ByVal Value As String)
            _Panel.ProgressBarInfo.Label = Value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return _Panel.Visible
        End Get
        Set(ByVal Value As Boolean)
            _Panel.Visible = Value
        End Set
    End Property

    ''' <summary>Shows the bar at its start with the message of the treatment that begins.</summary>
    Public Sub AffichProgressBar(ByVal Message As String)
        Me.Position = 0
        Me.LabelMessage = Message
        Me.Visible = True
    End Sub

End Class
