' Part of a Windows Forms user control that exposes one Boolean flag through a read-write
' property.
Partial Public Class TS_HoteCafet
    Inherits System.Windows.Forms.UserControl

#Region "Propriétés"
#Region "Privé"
#End Region

    ''' <summary>
    ''' Reads and writes _Carte_Pass directly, with no validation or change notification.
    ''' </summary>
    Public Property Carte_Pass() As Boolean
        Get
            Return _Carte_Pass
        End Get
        Set(ByVal value As Boolean)
            _Carte_Pass = value
        End Set
    End Property
#End Region

End Class
