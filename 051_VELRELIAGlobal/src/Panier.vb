' Keeps a set of distinct Hote_Id strings in a one-column DataSet table and saves it to the XML
' file whose path is given to the constructor. Add and remove calls change the in-memory table,
' then rewrite the whole file. The read calls reload the table from the file, first creating an
' empty Panier document if the file is missing. Only the read calls load the file, so an add or
' remove made before any read writes out just the entries held by this instance. Errors on these
' paths are rethrown as new exceptions carrying only the original message.
Imports System.IO
Imports System.Xml
Imports System.Text

Public Class Panier

    'Propriétés :

    Private dsPanier As New DataSet
    Private _NomFichier As String = String.Empty
    Public Property FileName() As String
        Get
            Return _NomFichier
        End Get
        Set(ByVal Value As String)
            _NomFichier = Value
        End Set
    End Property

    'Méthodes :

    Public Sub New(ByVal NomFichier As String)
        _NomFichier = NomFichier
        dsPanier.DataSetName = "Panier"
        dsPanier.Tables.Add("appSettings")
        dsPanier.Tables(0).Columns.Add("Hote_Id", GetType(String))
    End Sub

    Public Sub AddToPanier(ByVal Value As String)
        Try
            Dim rows() As DataRow
            Dim i As Integer = 0
            Dim aValue() As String
            Dim Value_Split As String()

            ' An empty argument returns at once and leaves the file unchanged.
            If Value = String.Empty Then Exit Sub

            Value_Split = Value.Split(","c)
            For i = 0 To Value_Split.Length - 1
                ' Apostrophes are doubled so an id cannot break the Select filter. A match means
                ' the id is already stored, so the id is skipped. For example, "12,15,12" on an
                ' empty table adds 12 and 15, and the second 12 is skipped. Parts are not trimmed,
                ' so "12, 15" stores " 15".
                rows = dsPanier.Tables(0).Select("Hote_Id = '" + Value_Split(i).Replace("'", "''") + "'")
                If rows.Length = 0 Then
                    aValue = New String() {Value_Split(i)}
                    dsPanier.Tables(0).Rows.Add(aValue)
                End If
            Next
            dsPanier.WriteXml(_NomFichier)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the Hote_Id value of every row into one comma list and passes it to the string
    ''' overload, which removes duplicates and saves. A table without that column is ignored.
    ''' </summary>
    Public Sub AddToPanier(ByVal dt As DataTable)
        If dsPanier.Tables.Count = 0 Then Exit Sub
        Dim Hote_Id As String
        Dim row As DataRow
        If dt.Columns.Contains("Hote_Id") Then
            Hote_Id = ""

            For Each row In dt.Rows
                If Hote_Id <> "" Then
                    Hote_Id += ","
                End If
                Hote_Id += row("Hote_Id").ToString
            Next
            AddToPanier(Hote_Id)
        End If
    End Sub

    Public Sub RemoveFromPanier(ByVal Value As String)
        If dsPanier.Tables.Count = 0 Then Exit Sub
        Try
            Dim rows() As DataRow
            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim Value_Split As String()

            Value_Split = Value.Split(","c)
            For i = 0 To Value_Split.Length - 1
                rows = dsPanier.Tables(0).Select("Hote_Id = '" + Value_Split(i).Replace("'", "''") + "'")
                If rows.Length <> 0 Then
                    ' Removes every row that matches, not just the first.
                    For j = 0 To rows.Length - 1
                        dsPanier.Tables(0).Rows.Remove(rows(j))
                    Next
                End If
            Next
            dsPanier.WriteXml(_NomFichier)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Function GetFromPanier() As String
        Try
            If Not File.Exists(_NomFichier) Then
                Try
                    ' Writes a bare Panier root so the load below has a file to read.
                    Dim xtw As New XmlTextWriter(_NomFichier, Encoding.UTF8)
                    xtw.WriteStartDocument()
                    xtw.WriteStartElement("Panier")
                    xtw.WriteEndElement()
                    xtw.Flush()
                    xtw.Close()
                Catch ex As Exception
                    Throw New Exception(ex.Message)
                End Try
            End If
            ' Clear empties the rows before the reload, so the file's contents replace the
            ' in-memory rows instead of being added to them.
            dsPanier.Clear()
            LireFichier()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Dim row As DataRow = Nothing
        Dim Value As String = String.Empty

        Try
            For Each row In dsPanier.Tables(0).Rows
                Value &= CStr(row("Hote_Id")) & ","
            Next
            If Value = String.Empty Then Return String.Empty
            ' Removes the trailing comma. For example, rows 12 and 15 build "12,15," and this
            ' returns "12,15".
            Value = Value.Substring(0, Value.Length - 1)
            Return Value
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Public Function GetTaillePanier() As Integer
        Try
            If Not File.Exists(_NomFichier) Then
                Try
                    Dim xtw As New XmlTextWriter(_NomFichier, Encoding.UTF8)
                    xtw.WriteStartDocument()
                    xtw.WriteStartElement("Panier")
                    xtw.WriteEndElement()
                    xtw.Flush()
                    xtw.Close()
                Catch ex As Exception
                    Throw New Exception(ex.Message)
                End Try
            End If
            ' Same reload as GetFromPanier, so the count reflects the file's current contents.
            dsPanier.Clear()
            LireFichier()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Try
            Return dsPanier.Tables(0).Rows.Count
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Sub LireFichier()
        Dim settings As New XmlReaderSettings()
        ' With DTDs prohibited and no resolver, the reader fetches no external entities while
        ' loading.
        settings.DtdProcessing = DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using reader As XmlReader = XmlReader.Create(_NomFichier, settings)
            dsPanier.ReadXml(reader, XmlReadMode.InferSchema)
        End Using
    End Sub

    ''' <summary>
    ''' Clears the rows and saves the now-empty table, without reading the file first.
    ''' </summary>
    Public Sub ViderPanier()
        If dsPanier.Tables.Count > 0 Then
            dsPanier.Tables(0).Rows.Clear()
            dsPanier.WriteXml(_NomFichier)
        End If
    End Sub

    ''' <summary>
    ''' Checks only the in-memory table, which matches the file only after a read or write in this
    ''' instance. The integer is joined as text, so 7 gives the filter "Hote_Id = '7'".
    ''' </summary>
    Public Function IsHoteIdExiste(ByVal Hote_Id As Integer) As Boolean
        If dsPanier.Tables.Count > 0 Then
            Return dsPanier.Tables(0).Select("Hote_Id = '" & Hote_Id & "'").Length > 0
        End If
        Return False
    End Function

End Class
