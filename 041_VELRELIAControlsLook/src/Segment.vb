' Holds the drawing data for one segment: its on/off/inactive state, bounding rectangle, fill
' brush and region. The constructor sets the rectangle and region, while the state starts at Off
' and the brush at the system Control brush. Every member is a plain read/write property with no
' checks.
Imports System.Drawing

Public Class Segment
    Private _Etat As EtatSegment = EtatSegment.Off
    Private _RectF As RectangleF
    Private _BackColor As System.Drawing.Brush = System.Drawing.SystemBrushes.Control
    Private _Region As System.Drawing.Region

    Public Sub New(ByVal rect As RectangleF, ByVal reg As Region)
        _RectF = rect
        _Region = reg
    End Sub
    ''' <summary>
    ''' Only Off is numbered explicitly, so On is 1 and Inactif is 2.
    ''' </summary>
    Public Enum EtatSegment
        Off = 0
        [On]
        Inactif
    End Enum
    Public Property Etat() As EtatSegment
        Get
            Return _Etat
        End Get
        Set(ByVal value As EtatSegment)
            _Etat = value
        End Set
    End Property

    Public Property RectF() As RectangleF
        Get
            Return _RectF
        End Get
        Set(ByVal value As RectangleF)
            _RectF = value
        End Set
    End Property

    Public Property BackColor() As System.Drawing.Brush
        Get
            Return _BackColor
        End Get
        Set(ByVal value As System.Drawing.Brush)
            _BackColor = value
        End Set
    End Property

    Public Property Region() As System.Drawing.Region
        Get
            Return _Region
        End Get
        Set(ByVal value As System.Drawing.Region)
            _Region = value
        End Set
    End Property
End Class
