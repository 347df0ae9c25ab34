''' <summary>
''' Adds a formula id and formula details to the base button. FormuleEventArgs adds nothing to
''' ArticleEventArgs, so formula details have the same shape as article details. Clear resets the
''' base state, then the id and the details.
''' </summary>
Public Class TS_BoutonCafetFormule
    Inherits TS_BoutonCafet

    Private _FormuleInfo As FormuleEventArgs
    ''' <summary>
    ''' -1 means no formula is assigned; Clear restores this value.
    ''' </summary>
    Private _Formule_Id As Integer = -1
    Public Property Formule_Id() As Integer
        Get
            Return _Formule_Id
        End Get
        Set(value As Integer)
            _Formule_Id = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer's property grid and its generated code, so FormuleInfo is only set
    ''' at run time.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public Property FormuleInfo() As FormuleEventArgs
        Get
            Return _FormuleInfo
        End Get
        Set(value As FormuleEventArgs)
            _FormuleInfo = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Sub Clear()
        MyBase.Clear()
        _Formule_Id = -1
        _FormuleInfo = Nothing
    End Sub

End Class

''' <summary>
''' An empty subclass that lets formula data be told apart from article data by its type.
''' </summary>
Public Class FormuleEventArgs
    Inherits ArticleEventArgs

    Public Sub New()
        MyBase.New()
    End Sub

End Class
