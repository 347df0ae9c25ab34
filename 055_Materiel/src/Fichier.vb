' Builds outgoing file-operation frames under function letter "F" and decodes the lowercase
' replies, with the step counter _Etape choosing which frame GetBytes produces next. Sends
' announce the destination (T or S), switch to step 1 on the s/t reply, stream the source in D
' chunks, and finish with an E frame carrying a timestamp. Receives send R with the source path;
' the r reply gives the size, and f/z replies append data to a ".tmp" file beside the destination,
' which is renamed when complete. The stream field is shared: GetBytes/SendFile use it for sends
' and DecodeTrame/ReceiveFile for receives, so requests and replies must alternate in that order.
Imports Passe
Imports System.IO
Public Class Fichier
  Inherits Commande

    Public Enum EnumSousFonction
        ExploreSdCard
        SendFile
        SendFileWithTmp
        ReceiveFile
        DeleteFile
        DeleteDir
        CreateDir
        RenameMoveFile
        Version
    End Enum
    ''' <summary>
    ''' Upper bound for each D chunk; a 5000-byte file goes out as 2048, 2048, then 904 bytes.
    ''' </summary>
    Private MAX_FILE_DATA As Integer = 2048 '2 ko. seulement pour ne pas saturer la file d'attente de la chasse
    ''' <summary>
    ''' 0 is the opening request, 1 the transfer and 2 the closing E frame (sends only); advanced by
    ''' DecodeTrame, ReceiveFile and SendFile, read by GetBytes.
    ''' </summary>
    Private _Etape As Integer = 0
    Private _Source As String = ""
    Private _Destination As String = ""
    ''' <summary>
    ''' Stays -1 unless a delete-directory reply supplies a code.
    ''' </summary>
    Private _CodeErreur As Integer = -1
    ''' <summary>
    ''' Opened on the source by SendFile or on destination + ".tmp" by ReceiveFile, and closed by
    ''' whichever handles the last chunk.
    ''' </summary>
    Private _FileTransfert As IO.FileStream = Nothing
    Private _FileName As String = ""
    Private _FichierInfos As FichierInfos
    Private _NbRepNonSupprime As Integer = 0
    Private _OpenFile As Boolean = False
    Private _SousFonction As EnumSousFonction ' le type de ls trame indique en ascii
    Private _SizeFile As Long = 0 ' taille du fichier envoyé ou receptionne
    Private _SizeDataTransfert As Long = 0 ' taille deja transferee

    ''' <summary>
    ''' The file name comes from the source path, so "dir\log.txt" gives "log.txt".
    ''' </summary>
    Sub New(sousFonction As EnumSousFonction, source As String, Optional destination As String = "", Optional openFile As Boolean = False)
        MyBase.New("F")
        Fonction = EnumFonction.FICHIER
        _SousFonction = sousFonction
        _Source = source
        _Destination = destination
        _OpenFile = openFile
        _FileName = Path.GetFileName(_Source)
    End Sub
    ''' <summary>
    ''' Only a non-empty reply with function "F" and sub-letter "N" is parsed; "0;2" gives code 0
    ''' and 2 directories not deleted, while a single field leaves -1 and 0. Otherwise the
    ''' sub-function keeps its default, ExploreSdCard. Conversion errors are caught and logged.
    ''' </summary>
    Protected Friend Sub New(c As Commande)
        c.Fonction = EnumFonction.FICHIER
        Try
            If c.GetMessage.Length > 0 AndAlso c.CfReceive = "F" AndAlso c.CsfReceive = "N" Then
                Dim st As String() = c.GetMessage.Split(";")
                _SousFonction = EnumSousFonction.DeleteDir
                If st.Length > 1 Then
                    _CodeErreur = CInt(st(0))
                    _NbRepNonSupprime = CInt(st(1))
                End If
            End If
        Catch ex As Exception
            Console.WriteLine("[Fichier] " + ex.Message)
        End Try
    End Sub
    Public ReadOnly Property CodeErreur As Integer
        Get
            Return _CodeErreur
        End Get
    End Property
    Public ReadOnly Property FileTransfert As FileStream
        Get
            Return _FileTransfert
        End Get
    End Property
    Public ReadOnly Property FileName As String
        Get
            Return _FileName
        End Get
    End Property
    Public ReadOnly Property FileInfos As FichierInfos
        Get
            Return _FichierInfos
        End Get
    End Property
    Public ReadOnly Property NbRepNonSupprime As Integer
        Get
            Return _NbRepNonSupprime
        End Get
    End Property
    Public ReadOnly Property OpenFile As Boolean
        Get
            Return _OpenFile
        End Get
    End Property
    Public ReadOnly Property SousFonction As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property
    Public ReadOnly Property SizeFile As Long
        Get
            Return _SizeFile
        End Get
    End Property
    Public ReadOnly Property SizeDataTransfert As Long
        Get
            Return _SizeDataTransfert
        End Get
    End Property
    ''' <summary>
    ''' Picks the sub-letter from the sub-function and step and adds the payload; paths use the
    ''' Default encoding. Any case not matched leaves the letter "0" with an empty payload, for
    ''' example ReceiveFile at step 2.
    ''' </summary>
    Public Overrides Function GetBytes() As Byte()
        Dim _DATA As New List(Of Byte)
        Dim sf As Char = "0"
        Select Case _SousFonction
            Case EnumSousFonction.ReceiveFile
                Select Case _Etape
                    Case 0
                        sf = "R"
                        _DATA.AddRange(System.Text.Encoding.Default.GetBytes(_Source))
                    Case 1
                        sf = "F"
                End Select
            Case EnumSousFonction.ExploreSdCard
                sf = "A"
                ' Later A frames, after the first reply has moved the step to 1, carry no path.
                If _Etape = 0 Then
                    _DATA.AddRange(System.Text.Encoding.Default.GetBytes(_Source))
                End If
            Case EnumSousFonction.SendFile, EnumSousFonction.SendFileWithTmp
                Select Case _Etape
                    Case 0
                        ' "T" for SendFile, "S" for SendFileWithTmp.
                        sf = CChar(IIf(_SousFonction = EnumSousFonction.SendFile, "T", "S"))
                        Console.WriteLine(_SousFonction.ToString)
                        _DATA.AddRange(System.Text.Encoding.Default.GetBytes(_Destination))
                    Case 1
                        sf = "D"
                        ' SendFile advances the transferred count and sets step 2 itself on the
                        ' last chunk, so the following call produces the E frame.
                        _DATA.AddRange(SendFile())
                    Case 2
                        sf = "E"
                        ' Twelve ASCII digits, two each for year, month, day, hour, minute and
                        ' second.
                        _DATA.AddRange(System.Text.Encoding.ASCII.GetBytes(DateTime.Now.ToString("yyMMddHHmmss")))
                End Select
            Case EnumSousFonction.DeleteFile
                sf = "M"
                _DATA.AddRange(System.Text.Encoding.Default.GetBytes(_Source))
            Case EnumSousFonction.DeleteDir
                sf = "N"
                _DATA.AddRange(System.Text.Encoding.Default.GetBytes(_Source))
            Case EnumSousFonction.CreateDir
                sf = "C"
                _DATA.AddRange(System.Text.Encoding.Default.GetBytes(_Source))
            Case EnumSousFonction.RenameMoveFile
                sf = "G"
                ' Both paths in one payload separated by ";", e.g. "a.txt;b\a.txt".
                _DATA.AddRange(System.Text.Encoding.Default.GetBytes(_Source + ";" + _Destination))
            Case EnumSousFonction.Version
                sf = "V"
        End Select
        Return GetDatas("F", sf, _DATA.ToArray)
    End Function
    ''' <summary>
    ''' Sets the EventReceive, EventProgress and EndCommande flags according to the reply letter and
    ''' returns this same object. Letters not listed change nothing.
    ''' </summary>
    Public Function DecodeTrame() As Fichier
        Select Case CsfReceive
            Case "r"
                EventReceive = False
                ReceiveFile()
            Case "f"
                EventProgress = True
                ReceiveFile()
            Case "z"
                EventProgress = True
                EventReceive = True
                EndCommande = True
                ReceiveFile()
            Case "d"
                EventProgress = True
            Case "e"
                EventReceive = True
                EventProgress = True
                EndCommande = True
            ' Acknowledgement of T or S: step 1 makes the next GetBytes send the first D chunk.
            Case "s", "t"
                EventReceive = False
                _Etape = 1
            Case "a"
                _FichierInfos = New FichierInfos(GetMessage)
                ' Moving to step 1 drops the path from subsequent A requests.
                _Etape = 1
            Case "c"
                EventReceive = False
                EndCommande = True
            Case "m" ' delete file
                EndCommande = True
            Case "n" 'delete dir
                EndCommande = True
            Case "g" 'renamefile
                EndCommande = True
        End Select
        Return Me
    End Function
    ''' <summary>
    ''' Handles the receive side: r records the announced size and moves to step 1, and f or z
    ''' append chunk bytes to the temporary file.
    ''' </summary>
    Private Sub ReceiveFile()
        Select Case CsfReceive
            Case "r"
                _Etape = 1
                _SizeFile = IIf(IsNumeric(GetMessage), CLng(GetMessage), 0)
            Case "f", "z"
                ' The first data chunk creates the destination directory if needed and opens
                ' destination + ".tmp" with Create, replacing any earlier temporary file.
                If _FileTransfert Is Nothing Then
                    Dim repertoire As String
                    repertoire = Path.GetDirectoryName(_Destination)
                    If Not Directory.Exists(repertoire) Then
                        Directory.CreateDirectory(repertoire)
                        Console.WriteLine("create dir : " + repertoire)
                    End If
                    _FileTransfert = New FileStream(_Destination + ".tmp", FileMode.Create)
                End If
                _FileTransfert.Write(GetMessageBytes.ToArray, 0, GetMessageBytes.Count)
                ' Progress is the stream length, so chunks of 2048 and 1000 bytes give 3048.
                _SizeDataTransfert = _FileTransfert.Length
                If CsfReceive = "z" Then
                    _FileTransfert.Close()
                    ' Renames only when the written length equals the announced size; otherwise
                    ' the ".tmp" file is left, but the command still ends.
                    If _SizeFile = _SizeDataTransfert Then
                        RenameReceiveFile()
                    End If
                    EndCommande = True
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Drops the last extension from the stream's path, so "C:\x\log.txt.tmp" becomes
    ''' "C:\x\log.txt", deletes any existing target and moves the file there.
    ''' </summary>
    Private Sub RenameReceiveFile()
        Dim newName As String = IO.Path.GetDirectoryName(_FileTransfert.Name)
        If Not newName.EndsWith("\") Then
            newName += "\"
        End If
        newName += Path.GetFileNameWithoutExtension(_FileTransfert.Name)
        If File.Exists(newName) Then
            File.Delete(newName)
        End If
        File.Move(_FileTransfert.Name, newName)
        ' Overwrites the stream's private "_fileName" field by reflection, so FileTransfert.Name
        ' then reports the final path; this depends on the framework's FileStream having a field
        ' by that name.
        Dim champ As Object = _FileTransfert.GetType.GetField("_fileName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        champ.SetValue(_FileTransfert, newName)
    End Sub
    ''' <summary>
    ''' Opens the source on the first call and records its size, then returns the next chunk of at
    ''' most MAX_FILE_DATA bytes per call. Exceptions are logged, and whatever was collected is
    ''' returned, possibly empty.
    ''' </summary>
    Private Function SendFile() As Byte()
        Dim bytes As Byte()
        Dim list As New List(Of Byte)()
        Try
            If _FileTransfert Is Nothing Then
                _FileTransfert = New FileStream(_Source, FileMode.Open)
                _SizeFile = _FileTransfert.Length
            End If
            Dim diff As Long = _FileTransfert.Length - _SizeDataTransfert
            If diff > MAX_FILE_DATA Then
                ReDim bytes(MAX_FILE_DATA - 1)
                _FileTransfert.Read(bytes, 0, MAX_FILE_DATA)
                list.AddRange(bytes)
                _SizeDataTransfert += MAX_FILE_DATA
            Else
                ' The last chunk takes exactly the remaining bytes, e.g. 904 of 5000, then closes
                ' the stream and moves to step 2.
                ReDim bytes(diff - 1)
                _FileTransfert.Read(bytes, 0, diff)
                list.AddRange(bytes)
                _SizeDataTransfert += bytes.Length
                _FileTransfert.Close()
                _Etape = 2
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        Return list.ToArray
    End Function


End Class
