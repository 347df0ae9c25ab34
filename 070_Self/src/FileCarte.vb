''' <summary>
''' The cards of pointage mode, in the XML file SelfPointage_cfg_usage_date.xml: one Passage
''' element per card presented (raw card, date, serial number), later handed to RecupPointage.exe.
''' </summary>
Public Class FileCarte
    Private _FileName As String
    Private Doc As New System.Xml.XmlDocument

    Public ReadOnly Property FileName() As String
        Get
            Return _FileName
        End Get
    End Property

    ''' <summary>
    ''' Load reads an existing file; otherwise the file is written at the first card.
    ''' </summary>
    Public Sub New(ByVal Fichier As String, ByVal bCharger As Boolean)
        _FileName = Fichier
        Doc.AppendChild(Doc.CreateElement("Passages"))
        If bCharger AndAlso System.IO.File.Exists(Fichier) Then Load()
    End Sub

    Public Sub Load()
        Doc.Load(_FileName)
    End Sub

    ''' <summary>
    ''' Number of passages in the file, all cards or only CarteBrute's.
    ''' </summary>
    Public Function Passages(Optional ByVal CarteBrute As String = Nothing) As Integer
        If CarteBrute Is Nothing Then Return Doc.DocumentElement.ChildNodes.Count
        Return Doc.DocumentElement.SelectNodes("Passage[@Carte='" & CarteBrute.Replace("'", "") & "']").Count
    End Function

    Public Function Exists(ByVal CarteBrute As String) As Boolean
        Return Passages(CarteBrute) > 0
    End Function

    Public Sub Write(ByVal CarteBrute As String, ByVal DatePassage As Date, ByVal NumSerie As String)
        Dim el As System.Xml.XmlElement = Doc.CreateElement("Passage")
        el.SetAttribute("Carte", CarteBrute)
        el.SetAttribute("Date", DatePassage.ToString("yyyy-MM-dd HH:mm:ss"))
        el.SetAttribute("Serie", NumSerie)
        Doc.DocumentElement.AppendChild(el)
        Doc.Save(_FileName)
    End Sub

    ''' <summary>
    ''' Cancels the last card written (remote card FFF99999).
    ''' </summary>
    Public Sub DeleteLastEntry()
        If Doc.DocumentElement.LastChild Is Nothing Then Exit Sub
        Doc.DocumentElement.RemoveChild(Doc.DocumentElement.LastChild)
        Doc.Save(_FileName)
    End Sub

    Public Sub Close()
        Doc.Save(_FileName)
    End Sub
End Class
