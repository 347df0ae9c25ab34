''' <summary>
''' Adds article details to the base button; Clear resets the base state first, then the article
''' fields, so one button can be reused for another article.
''' </summary>
Public Class TS_BoutonCafetArticle
    Inherits TS_BoutonCafet

#Region "Informations de l'article"
    Protected _ArticleInfo As VELRELIA.ControlsLook.ArticleEventArgs
    ''' <summary>
    ''' These attributes keep ArticleInfo out of the designer's property grid and its generated
    ''' code, so it is only ever set at run time.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Property ArticleInfo() As ArticleEventArgs
        Get
            Return _ArticleInfo
        End Get
        Set(value As ArticleEventArgs)
            _ArticleInfo = value
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Sub Clear()
        MyBase.Clear()
        ' -1 is the same no-article value that the id fields use elsewhere.
        _Article_Id = -1
        _ArticleInfo = Nothing
    End Sub

End Class
