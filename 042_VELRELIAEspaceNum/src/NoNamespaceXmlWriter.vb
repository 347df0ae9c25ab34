''' <summary>
''' XmlTextWriter qui n'écrit aucune déclaration ni préfixe de namespace (XML simple des
''' réservations envoyées à l'espace numérique).
''' </summary>
Friend Class NoNamespaceXmlWriter
    Inherits System.Xml.XmlTextWriter

    Private _IgnoreAttribut As Boolean = False

    Public Sub New(ByVal w As System.IO.TextWriter)
        MyBase.New(w)
        Formatting = System.Xml.Formatting.Indented
    End Sub

    Public Overrides Sub WriteStartElement(ByVal prefix As String, ByVal localName As String, ByVal ns As String)
        MyBase.WriteStartElement(Nothing, localName, Nothing)
    End Sub

    Public Overrides Sub WriteStartAttribute(ByVal prefix As String, ByVal localName As String, ByVal ns As String)
        ' Les attributs xmlns et xsi:* (namespaces, type nil) ne sont pas écrits
        _IgnoreAttribut = (prefix = "xmlns" OrElse localName = "xmlns" OrElse ns = "http://www.w3.org/2000/xmlns/" OrElse ns = "http://www.w3.org/2001/XMLSchema-instance")
        If Not _IgnoreAttribut Then MyBase.WriteStartAttribute(Nothing, localName, Nothing)
    End Sub

    Public Overrides Sub WriteString(ByVal text As String)
        If Not _IgnoreAttribut Then MyBase.WriteString(text)
    End Sub

    Public Overrides Sub WriteEndAttribute()
        If Not _IgnoreAttribut Then MyBase.WriteEndAttribute()
        _IgnoreAttribut = False
    End Sub

    Public Overrides Sub WriteQualifiedName(ByVal localName As String, ByVal ns As String)
        If Not _IgnoreAttribut Then MyBase.WriteQualifiedName(localName, Nothing)
    End Sub

End Class
