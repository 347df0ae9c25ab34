''' <summary>
''' Plays the file held in VideoFile through an embedded player. The second constructor stores the
''' path and starts playback at once, while the default one leaves the path empty for VideoFile to
''' fill before LireVideo. Pause and resume act on the loaded media without reloading it.
''' </summary>
Public Class TS_VideoViewer
    Private _VideoFile As String
    Public Property VideoFile() As String
        Get
            Return _VideoFile
        End Get
        Set(ByVal Value As String)
            _VideoFile = Value
        End Set
    End Property
    Public Sub New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        _VideoFile = ""
    End Sub
    Public Sub New(ByVal sVideoFile As String, ByVal bLoop As Boolean)
        MyBase.New()
        InitializeComponent()
        _VideoFile = sVideoFile
        LireVideo(bLoop)
    End Sub

    ''' <summary>
    ''' Each status change that finds the player full screen puts it back inside the control.
    ''' </summary>
    Private Sub AxVideoViewer_StatusChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVideoViewer.StatusChange
        If AxVideoViewer.fullScreen Then
            AxVideoViewer.fullScreen = False
        End If
    End Sub
    Public Sub LireVideo(ByVal bLoop As Boolean)
        AxVideoViewer.settings.setMode("loop", bLoop)
        AxVideoViewer.URL = _VideoFile
        AxVideoViewer.Ctlcontrols.play()
    End Sub
    Public Sub MettreEnPause()
        AxVideoViewer.Ctlcontrols.pause()
    End Sub
    Public Sub RepriseLecture()
        AxVideoViewer.Ctlcontrols.play()
    End Sub
End Class
