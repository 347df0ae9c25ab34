' Builds outgoing command frames for the reader and decodes its replies. Each class derives from
' Commande and passes a function letter, a sub-function letter and an optional payload to
' GetDatas. Each Protected Friend constructor turns a received Commande (CfReceive, CsfReceive,
' GetMessage) into typed fields. Fichier keeps state between frames: DecodeTrame and its helpers
' advance _Etape on each reply, so GetBytes must be called again after each decoded reply to get
' the next frame of a multi-frame transfer. FichierInfos parses one comma-separated directory
' entry sent back during SD card exploration.
Imports System.IO

''' <summary>
''' Requests accept, refuse, reset or state for the turnstile sub-functions and decodes the matching
''' replies into a sub-function and a running Cumul count.
''' </summary>
Public Class DapTourniquet

    Inherits Commande

    Public Enum EnumSousFonction
        ACCEPT
        REFU
        RESET
        ETAT_DAP
    End Enum

    ''' <summary>
    ''' Filled from the reply text by implicit conversion, so a non-numeric message throws and is
    ''' caught in the parsing constructor, leaving 0.
    ''' </summary>
    Private _Cumul As Int16 = 0
    Private _SousFonction As EnumSousFonction
    Private _numCom As String = "1"

    Public ReadOnly Property Cumul As Int16
        Get
            Return _Cumul
        End Get
    End Property

    Public ReadOnly Property SousFonction As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property

    Public ReadOnly Property NumCom As String
        Get
            Return _numCom
        End Get
    End Property

    Sub New(sousFonction As EnumSousFonction)
        ' Passes the integer 3, which is implicitly converted to "3", so this form targets number
        ' "3" rather than the field's initial "1".
        Call Me.New(sousFonction, 3)
    End Sub

    Sub New(sousFonction As EnumSousFonction, numCom As String)
        MyBase.Fonction = EnumFonction.DAP_TOURNIQUET
        _SousFonction = sousFonction
        _numCom = numCom
    End Sub

    ''' <summary>
    ''' Lowercase "d" replies map "a"/"r"/"n" to ACCEPT/RESET/REFU; uppercase "D","A" replies set
    ''' ACCEPT. Any other letter leaves _SousFonction at its default value, which is ACCEPT because
    ''' it is the first enum member.
    ''' </summary>
    Protected Friend Sub New(c As Commande)
        ' Tags the received command c with this function, not the new object.
        c.Fonction = EnumFonction.DAP_TOURNIQUET

        Try
            If c.CfReceive = "d" Then
                If c.CsfReceive = "a" Then
                    _SousFonction = EnumSousFonction.ACCEPT
                    _Cumul = c.GetMessage
                ElseIf c.CsfReceive = "r" Then
                    _SousFonction = EnumSousFonction.RESET
                    _Cumul = 0
                ElseIf c.CsfReceive = "n" Then
                    'dap refusé
                    _SousFonction = EnumSousFonction.REFU
                    _Cumul = 0
                End If
            ElseIf c.CfReceive = "D" Then
                If c.CsfReceive = "A" Then
                    _SousFonction = EnumSousFonction.ACCEPT
                    If Not c.GetMessage.Equals("") Then
                        ' CInt throws on non-numeric text; the catch below logs it and _Cumul
                        ' keeps 0. Above 10, the count is taken from the first raw payload byte
                        ' rather than from the text.
                        If CInt(c.GetMessage) > 10 Then
                            _Cumul = c.GetMessageBytes(0).ToString
                        Else
                            _Cumul = c.GetMessage
                        End If

                    End If

                End If
            End If


        Catch ex As Exception
            Console.WriteLine("DapTourniquet " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Maps the sub-function to its sub-function letter; RESET and any unlisted value fall to "R".
    ''' Only ETAT_DAP is sent without the number encoded in the system default code page.
    ''' </summary>
    Public Overrides Function GetBytes() As Byte()
        Select Case _SousFonction
            Case EnumSousFonction.ACCEPT
                Return GetDatas("D", "A", Text.Encoding.Default.GetBytes(_numCom))
            Case EnumSousFonction.REFU
                Return GetDatas("D", "N", Text.Encoding.Default.GetBytes(_numCom))
            Case EnumSousFonction.ETAT_DAP
                Return GetDatas("D", "D")
            Case Else
                Return GetDatas("D", "R", Text.Encoding.Default.GetBytes(_numCom))
        End Select
    End Function



End Class

''' <summary>
''' Reads or sets the reader's clock, using the 14-character layout HHmmssddMMyyyy in both
''' directions.
''' </summary>
Public Class DateHeure
    Inherits Commande

    Public Enum EnumSousFonction
        GET_DATE_HEURE
        SET_DATE_HEURE
    End Enum

    Private _SousFonction As EnumSousFonction

    Private _DateHeure As DateTime

    Public ReadOnly Property m As DateTime
        Get
            Return _DateHeure
        End Get
    End Property

    ''' <summary>
    ''' Leaves _SousFonction at its default GET_DATE_HEURE, so GetBytes sends "H","G" with an empty
    ''' payload.
    ''' </summary>
    Public Sub New()
        MyBase.New("H"c, "G"c)

    End Sub

    Public Sub New(dt As DateTime)
        MyBase.New("H"c, "S"c)
        _SousFonction = EnumSousFonction.SET_DATE_HEURE
        _DateHeure = dt

    End Sub

    Protected Friend Sub New(c As Commande)


        c.Fonction = EnumFonction.DATE_HEURE
        ' Example: trimmed "14302501032024" becomes "01/03/2024 14:30:25" after the two colon
        ' inserts. DateTime.Parse reads it with the current culture, so day and month are taken in
        ' that culture's order. Shorter messages fall back to the local time. A long enough
        ' message whose letters are not "h"/"g" leaves MinValue.
        If c.GetMessage.Trim.Length >= 14 Then

            If c.CfReceive = "h" AndAlso c.CsfReceive = "g" Then
                Dim trame As String = c.GetMessage.Trim
                _DateHeure = DateTime.Parse(trame.Substring(6, 2) & "/" & trame.Substring(8, 2) & "/" & trame.Substring(10) & " " & trame.Substring(0, 6).Insert(2, ":").Insert(5, ":"))
            End If
        Else
            _DateHeure = DateTime.Now
        End If

    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim msg As String = ""
        Dim csf As Char = "0"
        Select Case _SousFonction
            Case EnumSousFonction.GET_DATE_HEURE
                csf = "G"
            Case EnumSousFonction.SET_DATE_HEURE
                csf = "S"
                ' Uses the same layout the reply parser expects, so a value set here reads back
                ' field for field.
                msg = _DateHeure.ToString("HHmmssddMMyyyy")
        End Select


        Return GetDatas("H"c, csf, Text.Encoding.Default.GetBytes(msg))
    End Function

End Class

''' <summary>
''' Drives SD card file operations on the reader. Sends and receives take several frames paced by
''' _Etape; other operations take one frame.
''' </summary>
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
    ''' Chunk size of each outgoing data frame, 2048 bytes.
    ''' </summary>
    Private MAX_FILE_DATA As Integer = 2 * 1024
    ''' <summary>
    ''' Step of a multi-frame exchange: 0 is the opening frame, 1 the data or continuation frames, 2
    ''' the closing frame of a send.
    ''' </summary>
    Private _Etape As Integer = 0
    Private _Source As String = ""
    Private _Destination As String = ""
    ''' <summary>
    ''' Stays -1 until a DeleteDir reply carrying two fields is decoded.
    ''' </summary>
    Private _CodeErreur As Integer = -1
    ''' <summary>
    ''' Shared by sending and receiving; kept open across calls so each chunk continues where the
    ''' previous one stopped.
    ''' </summary>
    Private _FileTransfert As FileStream = Nothing
    Private _FileName As String = ""
    Private _FichierInfos As FichierInfos
    Private _NbRepNonSupprime As Integer = 0
    Private _OpenFile As Boolean = False
    Private _SousFonction As EnumSousFonction
    Private _SizeFile As Long = 0
    Private _SizeDataTransfert As Long = 0

    ''' <summary>
    ''' Permet de créer l'objet Fichier à envoyer à partir du PC
    ''' </summary>
    ''' <param name="sousFonction"></param>
    ''' <param name="source">Si SendFile alors chemin du fichier local sinon chemin fichier du lecteur</param>
    ''' <param name="destination">Si SendFile alors chemin fichier du lecteur sinon chemin du fichier local, par défaut = ""</param>
    ''' <param name="openFile"></param>
    ''' <remarks></remarks>
    Sub New(sousFonction As EnumSousFonction, source As String, Optional destination As String = "", Optional openFile As Boolean = False)
        MyBase.New("F"c)
        Fonction = EnumFonction.FICHIER
        _SousFonction = sousFonction
        _Source = source
        _Destination = destination
        _OpenFile = openFile
        _FileName = Path.GetFileName(_Source)

    End Sub

    ''' <summary>
    ''' Permet de créer l'objet Fichier à partir des données renvoyées par le lecteur
    ''' </summary>
    ''' <param name="c"></param>
    Protected Friend Sub New(c As Commande)
        ' Only "F","N" replies are decoded, as "code;count". For example "0;2" gives code 0 and 2
        ' directories not deleted. Fewer than two fields keeps -1 and 0.
        MyBase.New()
        c.Fonction = EnumFonction.FICHIER
        Try
            If c.GetMessage.Length > 0 Then
                If c.CfReceive = "F" AndAlso c.CsfReceive = "N" Then
                    Dim infosFile() As String = c.GetMessage.Split(";")
                    _SousFonction = EnumSousFonction.DeleteDir
                    If infosFile.Length > 1 Then
                        _CodeErreur = infosFile(0)
                        _NbRepNonSupprime = infosFile(1)
                    End If


                End If
            End If

        Catch ex As Exception
            Console.WriteLine("[Fichier] " & ex.Message)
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

    ''' <summary>
    ''' Répertoires non supprimés
    ''' </summary>
    ''' <returns></returns>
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
    ''' The frame depends on both sub-function and step. ReceiveFile sends "R" plus the reader path,
    ''' then "F". ExploreSdCard sends "A" with the path only at step 0. A step with no case leaves
    ''' csf at "0".
    ''' </summary>
    Public Overrides Function GetBytes() As Byte()
        Dim csf As Char = "0"
        Dim msg As New List(Of Byte)
        Select Case _SousFonction
            Case EnumSousFonction.ReceiveFile
                Select Case _Etape
                    Case 0 : csf = "R"c : msg.AddRange(Text.Encoding.Default.GetBytes(_Source))
                    Case 1 : csf = "F"c
                End Select
            Case EnumSousFonction.ExploreSdCard
                csf = "A"c : If _Etape = 0 Then msg.AddRange(Text.Encoding.Default.GetBytes(_Source))
            Case EnumSousFonction.SendFile, EnumSousFonction.SendFileWithTmp
                Select Case _Etape
                    ' "T" opens a plain send and "S" a send through a temporary file; both carry
                    ' the destination path on the reader.
                    Case 0 : csf = IIf(_SousFonction = EnumSousFonction.SendFile, "T", "S") : Console.WriteLine(_SousFonction.ToString) : msg.AddRange(Text.Encoding.Default.GetBytes(_Destination))
                    ' Each call consumes the next chunk and may move to step 2, so calling
                    ' GetBytes twice for one reply would skip data.
                    Case 1 : csf = "D"c : msg.AddRange(SendFile())
                    ' The closing frame carries the local time as ASCII yyMMddHHmmss.
                    Case 2 : csf = "E"c : msg.AddRange(Text.Encoding.ASCII.GetBytes(DateTime.Now.ToString("yyMMddHHmmss")))
                End Select
            Case EnumSousFonction.DeleteFile : csf = "M" : msg.AddRange(Text.Encoding.Default.GetBytes(_Source))
            Case EnumSousFonction.DeleteDir : csf = "N"c : msg.AddRange(Text.Encoding.Default.GetBytes(_Source))
            Case EnumSousFonction.CreateDir : csf = "C"c : msg.AddRange(Text.Encoding.Default.GetBytes(_Source))
            Case EnumSousFonction.RenameMoveFile : csf = "G"c : msg.AddRange(Text.Encoding.Default.GetBytes(_Source & ";" & _Destination))
            Case EnumSousFonction.Version : csf = "V"c
        End Select
        Return GetDatas("F"c, csf, msg.ToArray)
    End Function

    ''' <summary>
    ''' Sets the inherited EventReceive, EventProgress and EndCommande flags from the reply letter
    ''' and returns the same object. Letters from "b" onward that have no statements leave all state
    ''' unchanged.
    ''' </summary>
    Public Function DecodeTrame() As Fichier

        Select Case CsfReceive
            Case "r" 'pret a recevoir le fichier = réponse fonction class
                EventReceive = False
                ReceiveFile()


            Case "f" 'reponse class 10 dl fichier wait reponse + event progress
                EventProgress = True
                ReceiveFile()

            Case "z" 'reponse class 10 dl fich ok + event progress
                EventProgress = True
                EventReceive = True
                EndCommande = True
                ReceiveFile()


            Case "d" 'reponse dl fichier class 11, wait reponse, +progress
                EventProgress = True

            Case "e" 'fichier reçu ok + event progress
                EventReceive = True
                EventProgress = True
                EndCommande = True
            ' Acknowledges the send header; step 1 makes the next GetBytes emit the first data
            ' chunk.
            Case "s", "t" '_SendFile avec TMP + _SendFile
                EventReceive = False
                _Etape = 1
            Case "a" 'ack suivant => explorer repertoire
                ' Each "a" reply carries one entry and only the latest is kept; step 1 makes later
                ' "A" requests go without the path.
                _FichierInfos = New FichierInfos(GetMessage)
                _Etape = 1
            Case "c"
                EventReceive = False
                EndCommande = True


            Case "m" ', DeleteFile
                EndCommande = True
            Case "n" 'DeleteDir
                EndCommande = True
            Case "g" 'RenameMoveFile
                EndCommande = True
            Case "b"

            Case "h" 'erreur erase 
            Case "i" 'list version ack 
                'VERSION_ACK + size file + list + ';' + '0'
            Case "j" 'pas de carte sd

            Case "k" 'version = event

            Case "l"


            Case "o" 'reponse sendfirmware header ok

            Case "p" 'reponse sendfirmware data ok
            Case "q" ' sendfirmware +event receive
        End Select


        Return Me
    End Function

    ''' <summary>
    ''' "r" gives the announced size, or 0 when not numeric. "f" and "z" append the payload to the
    ''' destination path plus ".tmp", creating the folder and stream on first data.
    ''' </summary>
    Private Sub ReceiveFile()

        Select Case CsfReceive
            Case "r"

                _Etape = 1
                _SizeFile = If(IsNumeric(GetMessage), CLng(GetMessage), 0)
                'attente n°1ere trame
            Case "f", "z"

                If _FileTransfert Is Nothing Then
                    Dim dir As String = Path.GetDirectoryName(_Destination)
                    If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir) : Console.WriteLine("create dir : " & dir)
                    _FileTransfert = New FileStream(_Destination & ".tmp", FileMode.Create)
                End If
                'ajout données

                _FileTransfert.Write(GetMessageBytes.ToArray, 0, GetMessageBytes.Count)
                ' Because the stream was created with FileMode.Create, its length is the total
                ' written so far and serves as progress.
                _SizeDataTransfert = _FileTransfert.Length
                If CsfReceive = "z" Then  'fin réception fichier
                    _FileTransfert.Close()
                    ' The rename only happens when sizes match. Example: 5000 announced, then
                    ' chunks of 2048, 2048 and 904 give 5000 and the file is renamed. Otherwise
                    ' the ".tmp" file stays in place.
                    If _SizeFile = _SizeDataTransfert Then RenameReceiveFile()

                    EndCommande = True
                End If
        End Select


    End Sub

    'Renomme le fichier final sans l'extension .tmp
    Private Sub RenameReceiveFile()
        ' Drops the last extension (".tmp") from the closed stream's path. Any existing file at
        ' the final path is deleted so File.Move can succeed.
        Dim chemin As String = Path.GetDirectoryName(_FileTransfert.Name)
        If Not chemin.EndsWith("\") Then chemin &= "\"
        chemin &= Path.GetFileNameWithoutExtension(_FileTransfert.Name)
        If File.Exists(chemin) Then File.Delete(chemin)
        File.Move(_FileTransfert.Name, chemin)
        ' Makes FileTransfert.Name report the final path. GetField returns Nothing when no such
        ' private field exists, so this relies on the runtime's FileStream having "_fileName".
        _FileTransfert.GetType().GetField("_fileName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(_FileTransfert, chemin)
    End Sub


    ''' <summary>
    ''' Opens the source on the first call and records its size. When more than 2048 bytes remain,
    ''' it reads a full chunk; otherwise it reads the remainder, closes the stream and moves to step
    ''' 2. Example: 5000 bytes go out as 2048, 2048, then 904. An empty file yields a zero-length
    ''' final chunk. On error the message is logged and whatever was gathered is returned.
    ''' </summary>
    Private Function SendFile() As Byte()
        Dim data As New List(Of Byte)
        Try
            If _FileTransfert Is Nothing Then _FileTransfert = New FileStream(_Source, FileMode.Open) : _SizeFile = _FileTransfert.Length
            Dim nbtoread As Long = _FileTransfert.Length - _SizeDataTransfert
            If nbtoread > MAX_FILE_DATA Then
                Dim buffer(MAX_FILE_DATA - 1) As Byte
                _FileTransfert.Read(buffer, 0, MAX_FILE_DATA)
                data.AddRange(buffer)
                _SizeDataTransfert += MAX_FILE_DATA
            Else
                'dernier envoie
                Dim buffer(nbtoread - 1) As Byte
                _FileTransfert.Read(buffer, 0, nbtoread)
                data.AddRange(buffer)
                _SizeDataTransfert += buffer.Length
                _FileTransfert.Close()
                _Etape = 2
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Return data.ToArray
    End Function

End Class


''' <summary>
''' One entry of a reader directory listing, or a locally built entry.
''' </summary>
Public Class FichierInfos
    Public Enum Attrib
        File
        Directory
        Other
    End Enum

    Private _attribut As Attrib = Attrib.Other
    Private _dateModif As DateTime = DateTime.MinValue
    Private _fullPath As String = ""
    Private _name As String = ""
    Private _size As Long = 0

    ''' <summary>
    ''' Name is set to the whole path given.
    ''' </summary>
    Sub New(fullPath As String, attribut As Attrib)
        _fullPath = fullPath
        _attribut = attribut
        _name = fullPath
    End Sub

    ''' <summary>
    ''' Expects "name,size,dd/MM/yyyy HH:mm:ss,attr". For example "report.txt,1200,05/02/2024
    ''' 09:15:30,32" gives a 1200-byte File dated 5 February 2024 09:15:30. Fewer than four fields
    ''' keeps all defaults, and FullPath always stays empty here.
    ''' </summary>
    Sub New(data As String)
        Try
            Dim infos() As String = data.Split(",")
            If infos.Length > 3 Then
                _name = infos(0)

                _size = infos(1)

                If infos(2).Length > 0 Then
                    ' Splitting on "/", ":" and space yields day, month, year, hour, minute,
                    ' second, which is why index 2 is passed as the year.
                    Dim date_time() As String = infos(2).Split("/"c, ":"c, " "c)
                    _dateModif = New DateTime(date_time(2), date_time(1), date_time(0), date_time(3), date_time(4), date_time(5))
                End If


                Select Case infos(3)
                    Case "16" : _attribut = Attrib.Directory
                    Case "32" : _attribut = Attrib.File
                    Case Else : _attribut = Attrib.Other
                End Select

            End If


        Catch ex As Exception
            Console.WriteLine("[FileInfos] " & ex.Message & " " & data)
        End Try
    End Sub
    Public ReadOnly Property Attribut As Attrib
        Get
            Return _attribut
        End Get
    End Property

    Public ReadOnly Property DateModif As DateTime
        Get
            Return _dateModif
        End Get
    End Property

    Public Property FullPath As String
        Get
            Return _fullPath
        End Get
        Set(value As String)
            _fullPath = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public ReadOnly Property Size As Long
        Get
            Return _size
        End Get
    End Property

End Class

''' <summary>
''' Decodes system replies from the reader: watchdog status, error code and state.
''' </summary>
Public Class InfosSystem

    Inherits Commande

    Public Enum EnumSousFonction
        ERREURS_SYSTEM
        ETAT_SYSTEM
        CHIEN_GARDE
    End Enum

    Private _SousFonction As EnumSousFonction
    Private _NomMirozo As String = ""
    Private _BluetoothConnecte As Boolean = False
    Private _Temperature As String = ""
    Private _CodeErreur As Integer = 0

    Public ReadOnly Property SousFonction As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property

    Public ReadOnly Property NomMirozo As String
        Get
            Return _NomMirozo
        End Get
    End Property

    Public ReadOnly Property BluetoothConnecte As Boolean
        Get
            Return _BluetoothConnecte
        End Get
    End Property

    Public ReadOnly Property Temperature As String
        Get
            Return _Temperature
        End Get
    End Property

    Public ReadOnly Property CodeErreur As Integer
        Get
            Return _CodeErreur
        End Get
    End Property

    ''' <summary>
    ''' Only function letter "S" is decoded; any other leaves c untagged and _SousFonction at its
    ''' default ERREURS_SYSTEM.
    ''' </summary>
    Protected Friend Sub New(c As Commande)

        Try
            If c.CfReceive = "S" Then
                c.Fonction = EnumFonction.INFOS_SYSTEM
                Select Case c.CsfReceive
                    Case "C"c
                        ' Semicolon fields: 0 is the name, 2 the temperature, 3 the Bluetooth flag
                        ' ("1" means connected); field 1 is not read.
                        Dim datas As String() = c.GetMessage.Split(";")
                        _SousFonction = EnumSousFonction.CHIEN_GARDE
                        If datas.Length > 0 Then _NomMirozo = datas(0)
                        If datas.Length > 2 Then _Temperature = datas(2)
                        If datas.Length > 3 Then _BluetoothConnecte = datas(3).Equals("1")
                    Case "E"
                        _SousFonction = EnumSousFonction.ERREURS_SYSTEM
                        ' A non-numeric message throws here; the error is logged and _CodeErreur
                        ' keeps 0.
                        _CodeErreur = CInt(c.GetMessage)
                        'recup erreur system
                    Case "S"
                        _SousFonction = EnumSousFonction.ETAT_SYSTEM
                End Select
            End If

        Catch ex As Exception
            Console.WriteLine("InfosSystem " & ex.Message)
        End Try

    End Sub


End Class
