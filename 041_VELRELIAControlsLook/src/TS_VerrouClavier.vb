''' <summary>
''' Panel that shows one of two images stacked at the same origin; setting Verrouille shows the
''' locked image and hides the unlocked one, or the reverse.
''' </summary>
Public Class TS_VerrouClavier
    Inherits System.Windows.Forms.Panel

    Private _Verrou As Boolean = False
    Public Sub New()
        MyBase.New()
        'Cet appel est nécessaire pour le concepteur.
        InitializeComponent()
        ' Both images share the origin so they overlap exactly.
        imgClavierDeverrou.Location = New System.Drawing.Point(0, 0)
        imgClavierVerrou.Location = New System.Drawing.Point(0, 0)
    End Sub

    Public Property Verrouille() As Boolean
        Get
            Return _Verrou
        End Get
        Set(ByVal Value As Boolean)
            _Verrou = Value
            imgClavierVerrou.Visible = Value
            imgClavierDeverrou.Visible = Not Value
        End Set
    End Property
End Class
