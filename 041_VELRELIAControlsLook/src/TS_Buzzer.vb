' Keeps a buzzer beep duration as text, plus icon and label visibility flags. Each property setter
' mirrors its value onto a control, and changes in the duration combo are copied back into the
' stored duration.
Imports VELRELIA.Config
Imports VELRELIA.Environnement
Imports VELRELIA.Ressources
Imports VELRELIA.Database
Imports VELRELIA.Graphisme

Public Class TS_Buzzer

#Region "Variables"
    ''' <summary>
    ''' The default "500" matches entry 2 in the table below, which is the initial _ValueDuree.
    ''' </summary>
    Private _Duree As String = "500"
    '0 = 0
    '1 = 200
    '2 = 500
    '3 = 1000
    '4 = 1500
    '5 = 2000
    '6 = 3000
    Private _ValueDuree As Integer = 2
    Private _IconeVisible As Boolean = True
    Private _LabelVisible As Boolean = True
#End Region

#Region "Propriétés"
    Public Property Duree() As String
        Get
            Return _Duree
        End Get
        Set(ByVal Value As String)
            _Duree = Value
            ' Showing the new duration in the combo keeps display and field in step; user edits
            ' come back through cboDureeBip_ValueChanged.
            cboDureeBip.Text = _Duree
        End Set
    End Property

    Public Property IconeVisible() As Boolean
        Get
            Return _IconeVisible
        End Get
        Set(ByVal Value As Boolean)
            _IconeVisible = Value
            ' The control is shown or hidden as soon as the property is set.
            imgIcone.Visible = Value
        End Set
    End Property

    Public Property LabelVisible() As Boolean
        Get
            Return _LabelVisible
        End Get
        Set(ByVal Value As Boolean)
            _LabelVisible = Value
            lblLabel.Visible = Value
        End Set
    End Property
#End Region

#Region "Evènements"
    Private Sub cboDureeBip_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDureeBip.ValueChanged
        ' CStr turns the combo's Value into the string that Duree returns; for example, a Value of
        ' 1000 is stored as "1000".
        _Duree = CStr(cboDureeBip.Value)
    End Sub
#End Region

End Class
