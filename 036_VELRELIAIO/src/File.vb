' Wraps System.IO, WMI and shell calls in shared helpers for copying, moving, deleting, splitting
' and rejoining files, copying and searching directory trees, setting attributes, reading version
' data and managing shares. A few instance methods act on the path given to the constructor. Long
' operations report through one shared Progression value and the shared Progress event, both set
' only by SetProgression, so every subscriber sees every operation and concurrent operations
' overwrite each other's value. CutFile writes numbered parts plus a batch file that concatenates
' them, and RebuildFile reverses that by ordering parts on their numeric extension. Failures are
' handled in two styles: some methods return False, others rethrow a plain Exception that keeps
' only the message.
Imports System
Imports System.IO
Imports System.Management
Imports System.Text.RegularExpressions
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports System.Threading
Imports System.Windows.Forms

Public Class File

    Public Delegate Sub ProgressEventHandler(ByVal sender As Object, ByVal e As ProgressEventArgs)
    ''' <summary>
    ''' The event is Shared, so one subscription receives progress from every static operation in
    ''' the class. The sender is always Nothing.
    ''' </summary>
    Public Shared Event Progress As ProgressEventHandler

    ''' <summary>
    ''' This holds the last value passed to SetProgression, as a percentage from 0 to 100. It is
    ''' shared by all operations and all threads.
    ''' </summary>
    Private Shared _Progression As Double
    ''' <summary>
    ''' This single instance is reused and mutated for every Progress event, so handlers that keep a
    ''' reference will see later values.
    ''' </summary>
    Private Shared progressArgs As New ProgressEventArgs()
    ''' <summary>
    ''' This is the target of the instance methods. Rename replaces it with the new path, and Delete
    ''' sets it to Nothing once the file is gone.
    ''' </summary>
    Private m_FileName As String

#Region " New "

    Public Sub New(ByVal FileName As String)
        m_FileName = FileName
    End Sub

    ''' <summary>
    ''' This constructor leaves m_FileName as Nothing, so instance methods such as Delete or
    ''' GetVersion fail until a path is supplied by the other constructor.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

    Public Shared ReadOnly Property Progression() As Double
        Get
            Return _Progression
        End Get
    End Property

#Region "Public Method"

    'Supprimer une Arborescence
    Public Shared Sub DeleteFolderRecursively(ByVal path As String)
        ' Attributes are reset to Normal first so that read-only, hidden or system files do not
        ' block File.Delete. Subfolders are emptied depth-first before the final Directory.Delete.
        For Each f As String In Directory.GetFiles(path)
            System.IO.File.SetAttributes(f, FileAttributes.Normal)
            System.IO.File.Delete(f)
        Next
        For Each d As String In Directory.GetDirectories(path)
            DeleteFolderRecursively(d)
        Next
        Thread.Sleep(1)
        Directory.Delete(path, True)
    End Sub

    ''' <summary>
    ''' Reads the file's ACL and returns its owner.
    ''' </summary>
    Private Shared Function GetUser(ByVal FileName As String) As String
        Dim SecurityFile As FileSecurity
        Dim Info As New System.IO.FileInfo(FileName)
        SecurityFile = Info.GetAccessControl()
        Dim user As New NTAccount("test")
        ' Only the runtime type of the NTAccount instance matters here. Passing it to GetOwner
        ' asks for the owner as an account name rather than a raw SID, and the "test" value itself
        ' is never used.
        Dim sid As IdentityReference = SecurityFile.GetOwner(user.[GetType]())

        Return sid.Value

    End Function

    'Copier un fichier  sans progression
    Public Shared Function Copy(ByVal Source As String, ByVal Dest As String, Optional ByVal ForceDeleteDest As Boolean = True) As Boolean

        Try
            ' The third argument of File.Copy is the overwrite flag. With ForceDeleteDest False,
            ' an existing Dest causes an exception, which is reported as False.
            System.IO.File.Copy(Source, Dest, ForceDeleteDest)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    'Copie d'un fichier sur disque avec progression
    Public Shared Function CopyWithProgress(ByVal Source As String, ByVal Dest As String, Optional ByVal ForceDeleteDest As Boolean = True) As Boolean

        Dim bResult As Boolean = False
        ' Both streams are opened before the Try. A missing source or an existing destination in
        ' CreateNew mode therefore throws to the caller instead of returning False.
        Dim fsSource As New FileStream(Source, FileMode.Open)
        ' Create truncates an existing destination, while CreateNew refuses to touch one.
        Dim fsDest As New FileStream(Dest, IIf(ForceDeleteDest = True, FileMode.Create, FileMode.CreateNew))
        ' A VB array bound is the last index, so this buffer holds 524,289 bytes.
        Dim buffer(524288) As Byte
        Dim BytesLu As Integer

        Try

            progressArgs.CurrentFile = "Copie vers : " + Dest
            progressArgs.Cancel = False
            SetProgression(0)

            Do
                BytesLu = CInt(fsSource.Read(buffer, 0, buffer.Length))
                If BytesLu > 0 Then fsDest.Write(buffer, 0, BytesLu)
                ' Each chunk adds its share of the source length. For example, a 1,048,578-byte
                ' file is read in two full chunks of 50 each, then a zero-byte read adds nothing
                ' and ends the loop.
                SetProgression(_Progression + (BytesLu * 100) / fsSource.Length)
            Loop While (BytesLu <> 0)

            bResult = True

        Catch ex As Exception
        Finally
            ' The streams are flushed and closed whether or not the copy succeeded. Progress is
            ' then forced to 100 either way, so a listener cannot tell failure from success by the
            ' progress value alone.
            fsDest.Flush()
            fsDest.Close()
            fsSource.Close()
        End Try

        SetProgression(100)
        Return bResult

    End Function

    'Renommer un fichier
    Public Function Rename(ByVal NewName As String) As Boolean

        Try

            Dim f As New System.IO.FileInfo(m_FileName)
            ' The leading backslash is trimmed because Path.Combine would treat "\name" as rooted
            ' and discard the directory. This keeps the renamed file in its original folder.
            Dim NewPath As String = System.IO.Path.Combine(f.DirectoryName, NewName.TrimStart("\"c))

            System.IO.File.Move(m_FileName, NewPath)
            ' The stored path is updated only after Move succeeds, so a failed rename leaves the
            ' instance pointing at the old file.
            m_FileName = NewPath

            Return True

        Catch
            Return False
        End Try

    End Function

    'Déplacer un fichier d'un rep vers un autre
    Public Shared Function Move(ByVal Source As String, ByVal Dest As String, Optional ByVal ForceDeleteDest As Boolean = True) As Boolean

        ' File.Move will not overwrite an existing target, so a replace is done as
        ' delete-then-move. If the delete succeeds but the move fails, the old destination is
        ' already gone.
        If ForceDeleteDest And System.IO.File.Exists(Dest) Then
            Try
                System.IO.File.Delete(Dest)
            Catch ex As Exception
                Return False
            End Try
        End If

        Try
            System.IO.File.Move(Source, Dest)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    'Supprimer un fichier
    Public Function Delete() As Boolean

        Return Delete(False)

    End Function

    'Supprimer un fichier
    Public Function Delete(ByVal RecycleBin As Boolean) As Boolean
        ' Both checks throw rather than return False, unlike most of this class. This applies to
        ' the shared overload as well.
        If Not System.IO.Path.IsPathRooted(m_FileName) Then Throw New ArgumentException("Le chemin n'est pas un chemin absolu.", m_FileName)
        If Not System.IO.File.Exists(m_FileName) Then Throw New System.IO.FileNotFoundException("Le fichier n'existe pas.", m_FileName)

        If RecycleBin Then
            ' SHFileOperation reads pFrom as a list that ends with two null characters. Adding one
            ' here, on top of the terminator added when the string is marshalled, supplies the
            ' second.
            If Not m_FileName.EndsWith(vbNullChar) Then m_FileName &= vbNullChar

            Dim struct As New RecycleBinWin32.SHFILEOPSTRUCT()
            struct.wFunc = RecycleBinWin32.FILEOP.FO_DELETE
            ' FOF_ALLOWUNDO routes the delete to the Recycle Bin. The other flags suppress
            ' confirmation prompts, error dialogs and progress UI.
            struct.fFlags = RecycleBinWin32.FILEOP_FLAGS.FOF_ALLOWUNDO Or _
                RecycleBinWin32.FILEOP_FLAGS.FOF_NOCONFIRMATION Or _
                  RecycleBinWin32.FILEOP_FLAGS.FOF_NOCONFIRMMKDIR Or _
                  RecycleBinWin32.FILEOP_FLAGS.FOF_NOERRORUI Or _
                  RecycleBinWin32.FILEOP_FLAGS.FOF_SILENT
            struct.pFrom = m_FileName

            Dim returnCode As Integer
            Try
                returnCode = RecycleBinWin32.SHFileOperation(struct)
            Catch ex As EntryPointNotFoundException
                Throw
            End Try

            ' The result code from SHFileOperation is not inspected. Once the call returns without
            ' an exception, the method reports True and forgets the path.
            m_FileName = Nothing

            Return True

        Else

            Try
                System.IO.File.Delete(m_FileName)
                m_FileName = Nothing
                Return True
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try

        End If

    End Function

    ''' <summary>
    ''' Deletes FilePath through a new instance bound to it.
    ''' </summary>
    Public Shared Function Delete(ByVal FilePath As String, Optional ByVal RecycleBin As Boolean = False) As Boolean
        ' A temporary instance is created, so the absolute-path and existence checks of the
        ' instance overload apply here too.
        Return New File(FilePath).Delete(RecycleBin)
    End Function

    'Check si un fichier existe
    Public Shared Function Exists(ByVal FileName As String) As Boolean
        Return System.IO.File.Exists(FileName)
    End Function

    'Créer un fichier vide
    Public Shared Function Create(ByVal FileName As String) As FileStream
        Return System.IO.File.Create(FileName)
    End Function

    Public Shared Function GetLastWriteTime(ByVal FileName As String) As Date
        Return System.IO.File.GetLastWriteTime(FileName)
    End Function

    Public Shared Sub WriteAllText(ByVal FileName As String, ByVal Texte As String)
        System.IO.File.WriteAllText(FileName, Texte)
    End Sub

    'Couper un fichier
    Public Shared Function CutFile(ByVal FileName As String, ByVal SizeCut As Long) As Boolean

        Dim Chemin As String = ""
        Dim fInfo As New System.IO.FileInfo(FileName)
        Dim NomFichier As String = ""
        Dim Extension As String = ""
        Dim NomSansExt As String = ""
        Dim Taille As Long = 0
        Dim NbreFichier As Integer = 0
        Dim po As Integer = 0
        Dim i As Integer = 0
        Dim Bat As String = ""

        Chemin = System.IO.Path.GetDirectoryName(FileName)
        NomSansExt = System.IO.Path.GetFileNameWithoutExtension(FileName)
        Extension = System.IO.Path.GetExtension(FileName)
        NomFichier = System.IO.Path.GetFileName(FileName)

        Taille = fInfo.Length
        ' SizeCut is given in units of 1000 bytes. For example, 5 means parts of about 5,000
        ' bytes.
        SizeCut = (SizeCut * 1000)
        ' A file no larger than one part is not split and the method returns False. This happens
        ' before any stream is opened.
        If Taille > SizeCut Then
            NbreFichier = 1 + Convert.ToInt16(Taille / SizeCut)
        Else
            Return False
        End If


        Try
            ' The source is read one byte at a time through BinaryReader, in the same order the
            ' bytes are written to the current part.
            Dim fsRead As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.Read, 10000, True)
            Dim lecteurbrut As New BinaryReader(fsRead)
            Dim ecritureBrute As BinaryWriter = Nothing
            Dim fsWrt As FileStream = Nothing
            Dim CurrentFile As String = ""
            Dim CurrentLenWrite As Long = 0
            Dim CurrentPartFile As Integer = 1
            Dim NewFile As Boolean = True
            Dim curRW As FileRW

            CurrentFile = Chemin & "\" & NomFichier

            SetProgression(0)

            '=========================================
            'Write Bat
            '=========================================
            Bat = "@ECHO OFF" & vbCrLf
            Bat &= "@ECHO *********** Coupeur de fichiers VELRELIA ***********" & vbCrLf & vbCrLf
            Bat &= "@ECHO Reconstitution en cours... Veuillez patienter." & vbCrLf & vbCrLf
            Bat &= "COPY /B "

            For i = 0 To (Convert.ToInt32(Taille) - 1)

                SetProgression((i / Convert.ToInt32(Taille)) * 100)

                ' The counter starts at 0 for the first part but is reset to -1 afterwards, so the
                ' first part gets one byte fewer. With SizeCut 1 (1000 bytes) and a 2,500-byte
                ' file, the parts .1, .2 and .3 receive 999, 1000 and 501 bytes.
                If CurrentLenWrite = (SizeCut - 1) Then
                    ecritureBrute.Close()
                    fsWrt.Close()
                    CurrentPartFile += 1
                    NewFile = True
                    CurrentLenWrite = -1
                End If
                If NewFile = True Then
                    CurrentFile = Chemin & "\" & NomFichier & "." & CurrentPartFile.ToString
                    ' A stale part with the same number is removed first. OpenOrCreate would
                    ' otherwise leave old trailing bytes behind a shorter new part.
                    If System.IO.File.Exists(CurrentFile) Then System.IO.File.Delete(CurrentFile)
                    fsWrt = New FileStream(CurrentFile, FileMode.OpenOrCreate, FileAccess.Write, FileShare.Write, 10000, True)
                    ecritureBrute = New BinaryWriter(fsWrt)
                    NewFile = False
                    ' Each part name is appended as a quoted COPY /B operand followed by "+". This
                    ' builds a line such as COPY /B "a.zip.1"+"a.zip.2"+.
                    Bat &= """" & NomFichier & "." & CurrentPartFile.ToString & """+"
                End If
                ecritureBrute.Write(lecteurbrut.ReadByte)
                CurrentLenWrite += 1
            Next

            ' Left drops the trailing "+", and the original file name is appended as the COPY
            ' target. The batch therefore recreates the file next to its parts, with relative
            ' names.
            Bat = Left(Bat, Len(Bat) - 1) & " """ & NomFichier & """"

            Bat &= vbCrLf & "@ECHO Opération terminée."

            'Supprimer s'il existe deja
            If System.IO.File.Exists(Chemin & "\rejoindre_" & NomFichier & ".bat") Then System.IO.File.Delete(Chemin & "\rejoindre_" & NomFichier & ".bat")
            'Ecriture du bat
            curRW = New FileRW(Chemin & "\rejoindre_" & NomFichier & ".bat")
            curRW.WriteText(Bat)

            ' This closes the last part, since earlier parts are closed only at rollover. Closing
            ' the reader also closes fsRead.
            ecritureBrute.Close()
            lecteurbrut.Close()
            SetProgression(100)

            Return True

        Catch ex As Exception
            SetProgression(100)
            Throw New Exception(ex.Message)
        End Try

    End Function

    'Couper un fichier
    Public Function CutFile(ByVal SizeCut As Long) As Boolean

        Return CutFile(m_FileName, SizeCut)

    End Function

    'Reconstituer fichier à partir d'une série de fichiers
    Public Shared Function RebuildFile(ByVal File() As String, ByVal FileDest As String) As Boolean

        Dim i As Integer = 0
        Dim fiInput As FileStream
        Dim lecteurbrut As BinaryReader
        Dim fiOutput As FileStream
        Dim ecritureBrute As BinaryWriter
        Dim j As Integer = 0
        Dim IsOk As Boolean
        Dim strExt As String = Nothing
        ' This array holds one numeric key per accepted input, indexed like File, and is used as
        ' the sort key below.
        Dim ArrayNumExtOk() As Integer = {}

        '============================================
        'Supprimer s'il existe deja
        '============================================
        If System.IO.File.Exists(FileDest) Then System.IO.File.Delete(FileDest)

        '============================================
        'Ajout des fichiers a traiter dans un tableau
        '============================================
        For i = 0 To File.Length - 1
            'Recuperation de l'extension du fichier
            strExt = System.IO.Path.GetExtension(File(i))
            'check si vide
            If strExt = "" Then
                ' Entries without an extension, or with a non-numeric one, are blanked in place.
                ' File is an array, so the caller's own array is modified.
                File(i) = ""
                GoTo NextIteration
            Else
                'Suppression du . de l'extension si trouve
                strExt = Right(strExt, Len(strExt) - 1)
            End If

            'check si c'est un nombre
            If IsNumeric(strExt) = False Then
                File(i) = ""
                GoTo NextIteration
            End If

            'Ajout des extensions qui sont ok
            ReDim Preserve ArrayNumExtOk(i)
            ' After filtering, Array.Sort reorders File in step with these keys. For example,
            ' {"x.zip.2","x.zip.1","rejoindre_x.zip.bat"} gives keys {2,1}, the .bat entry is
            ' blanked, and File becomes {"x.zip.1","x.zip.2",""}, so parts are joined in numeric
            ' order.
            ArrayNumExtOk(i) = Convert.ToInt16(strExt)
NextIteration:
        Next

        '============================================
        'Ouverture du flux en ecriture
        '============================================
        fiOutput = New FileStream(FileDest, FileMode.OpenOrCreate)
        ecritureBrute = New BinaryWriter(fiOutput)

        '============================================
        'Tri des fichiers dans l'ordre des extensions
        '============================================
        System.Array.Sort(ArrayNumExtOk, File)

        '============================================
        'Boucle de lecture des fichiers en entrée
        '============================================
        Try
            ' Blanked entries fail File.Exists and are skipped, so only numbered parts are
            ' concatenated.
            For i = 0 To File.Length() - 1

                'Check si le fichier existe
                If System.IO.File.Exists(File(i)) Then

                    'Ouverture du fichier
                    fiInput = New FileStream(File(i), FileMode.Open)
                    lecteurbrut = New BinaryReader(fiInput)

                    'Copie du contenu dans le fichier de sortie
                    For j = 0 To fiInput.Length - 1
                        ecritureBrute.Write(lecteurbrut.ReadByte())
                    Next

                    'Fermeture du fichier
                    lecteurbrut.Close()
                    fiInput.Close()

                End If

            Next

            ' The output stream is closed only on success. On an exception, the error is rethrown
            ' with its message only.
            ecritureBrute.Close()
            fiOutput.Close()

            IsOk = True

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

        Return IsOk

    End Function


    ''' <summary>
    ''' Every file in the folder is passed on, and the filter in the main overload discards those
    ''' without a numeric extension.
    ''' </summary>
    Public Shared Function RebuildFile(ByVal DirFileSource As String, ByVal FileDest As String) As Boolean

        If Directory.Exists(DirFileSource) = False Then Return False

        Dim File() As String = Nothing
        Dim IsOk As Boolean

        File = Directory.GetFiles(DirFileSource)
        IsOk = RebuildFile(File, FileDest)

        Return IsOk

    End Function

    Public Shared Function RebuildFile(ByVal DirFileSource As String) As Boolean

        Dim i As Integer = 0

        If Directory.Exists(DirFileSource) = False Then Return False

        Dim File() As String = Nothing
        Dim FileDest As String

        File = Directory.GetFiles(DirFileSource)
        For i = 0 To File.Length - 1
            ' The first file whose name ends in a digit is taken as a part. It is used only to
            ' derive the output name.
            If IsNumeric(Right(File(i), 1)) = True Then Exit For
        Next

        If i >= File.Length OrElse System.IO.File.Exists(File(i)) = False Then Return False

        ' The output name strips the last extension. For example, C:\p\x.zip.3 gives C:\p\x.zip,
        ' which is the name CutFile split from.
        FileDest = Path.GetDirectoryName(File(i)) & "\" & Path.GetFileNameWithoutExtension(File(i))

        Return RebuildFile(File, FileDest)

    End Function

    Public Shared Function RebuildFile(ByVal File() As String) As Boolean

        Dim FileDest As String

        ' The first element must be an existing part, because the output name is derived from it
        ' in the same way. An empty array throws.
        If System.IO.File.Exists(File(0)) = False Then Return False

        FileDest = Path.GetDirectoryName(File(0)) & "\" & Path.GetFileNameWithoutExtension(File(0))

        Return RebuildFile(File, FileDest)

    End Function

    'Copier un répertoire
    Public Shared Function CopyDir(ByVal SourceDir As String, ByVal DestDir As String, Optional ByVal Recursif As Boolean = False) As Boolean

        Dim strSource As String
        Dim strDest As String

        ' Both prefixes end with a backslash so that CopyRepertoire can map each subfolder path by
        ' string replacement. For example, with C:\a and D:\b, C:\a\sub maps to D:\b\sub.
        strSource = SourceDir & IIf(Right(SourceDir, 1) = "\", "", "\")
        strDest = DestDir & IIf(Right(DestDir, 1) = "\", "", "\")
        If System.IO.Directory.Exists(SourceDir) = False Then Return False

        ' The original, unsuffixed paths are passed as the folders to copy, while the suffixed
        ' ones serve only as replacement prefixes.
        Return CopyRepertoire(SourceDir, DestDir, Recursif, strSource, strDest)

    End Function

    Public Shared Function GetVersion(ByVal FileName As String) As String

        Dim Version As String
        Try
            Dim FileInfo As System.Diagnostics.FileVersionInfo
            FileInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(FileName)
            Version = FileInfo.FileMajorPart & "." & FileInfo.FileMinorPart & "." & FileInfo.FileBuildPart
        Catch ex As System.IO.FileLoadException
            Throw New Exception(ex.Message)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return Version

    End Function

    Public Shared Function GetFileSize(ByVal FileName As String) As Long

        Dim fs As New System.IO.FileInfo(FileName)

        'taille en bytes
        Return fs.Length

    End Function

    Public Function GetVersion() As String

        Return GetVersion(m_FileName)

    End Function

    Public Shared Function GetVersionTotal(ByVal FileName As String) As String

        Dim Version As String
        Try
            Dim FileInfo As System.Diagnostics.FileVersionInfo
            FileInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(FileName)
            Version = FileInfo.FileVersion
        Catch ex As System.IO.FileLoadException
            Throw New Exception(ex.Message)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return Version

    End Function

    Public Function GetVersionTotal() As String

        Return GetVersionTotal(m_FileName)

    End Function

    'Check si un fichier existe
    Public Shared Function IsFileExist(ByVal FileName As String) As Boolean

        Return System.IO.File.Exists(FileName)

    End Function

    'Check si un répertoire existe
    Public Shared Function IsDirExist(ByVal DirName As String) As Boolean

        Return System.IO.Directory.Exists(DirName)

    End Function

    'Check Validité d'un chemin absolu de fichier
    Public Shared Function IsValidFilePath(ByVal FileName As String, Optional ByVal bDebutParLettreObligatoire As Boolean = True) As Boolean

        ' The default pattern requires a drive letter, colon and backslash, followed by letters,
        ' digits, a few accented letters and the punctuation listed in the brackets. The other
        ' pattern also accepts a leading backslash in place of the drive.
        Dim LetterPath As String = "^(([a-zA-Z][:])|(\\))\\[A-Za-zèéà, [\]._\+\-()0-9\\]+(([A-Za-zèéà, [\]._\+\-()0-9]+)|([.][a-zA-Z0-9èéà]+))$"
        If bDebutParLettreObligatoire = True Then LetterPath = "^([a-zA-Z][:])\\[A-Za-zèéà, [\]._\+\-()0-9\\]+(([A-Za-zèéà, [\]._\+\-()0-9]+)|([.][a-zA-Z0-9èéà]+))$"
        Dim IsOk As Boolean = False
        Try
            ' A regex match alone is not enough: the root must be under 248 characters, and in
            ' drive-letter mode the path must also be rooted. Any exception from these checks
            ' yields False.
            If Regex.IsMatch(FileName, LetterPath) Then

                'Le path root doit etre < a 248 chars
                If System.IO.Path.GetPathRoot(FileName).Length >= 248 Then
                    IsOk = False
                Else
                    If bDebutParLettreObligatoire Then
                        IsOk = System.IO.Path.IsPathRooted(FileName)
                    Else
                        IsOk = True
                    End If
                End If

            Else
                IsOk = False
            End If
        Catch ex As Exception
            IsOk = False
        End Try

        Return IsOk

    End Function

    'Partage d'un dossier
    Public Shared Function PartageDir(ByVal DirName As String, ByVal PartageName As String, ByVal Description As String) As Boolean

        Try

            ' The share is created through the WMI class Win32_Share by invoking its static Create
            ' method with filled-in parameters.
            Dim mngClass As New ManagementClass("Win32_Share")
            Dim mngInParam As ManagementBaseObject = mngClass.GetMethodParameters("Create")
            Dim mngOutParam As ManagementBaseObject

            mngInParam("Access") = Nothing
            mngInParam("Description") = Description
            mngInParam("MaximumAllowed") = Nothing
            mngInParam("Name") = PartageName
            mngInParam("Path") = DirName
            ' Type 0 requests a disk share. Access and MaximumAllowed are left null.
            mngInParam("Type") = 0 '0=normal

            ' The output parameters are not examined. True means only that the invocation did not
            ' throw.
            mngOutParam = mngClass.InvokeMethod("Create", mngInParam, Nothing)

            Return True

        Catch
            Return False
        End Try

    End Function

    'Supprimer un partage dossier
    Public Shared Function DeletePartageDir(ByVal DirName As String) As Boolean

        Dim objShare As ManagementObject
        Dim objSearcher As ManagementObjectSearcher

        Try

            ' Only shares of type 0 are searched, matching the type that PartageDir creates.
            objSearcher = New ManagementObjectSearcher("SELECT * FROM WIN32_Share Where Type='0'")
            objShare = Nothing

            For Each objShare In objSearcher.Get()

                ' The comparison is on the share's Path, not its name. Only the first matching
                ' share is deleted.
                If objShare("Path") = DirName Then
                    objShare.Delete()

                    Return True
                End If

            Next

            ' True is also returned when no share uses the folder, so the result does not tell
            ' whether anything was removed.
            Return True

        Catch
            Return False
        End Try

    End Function

    'Explorer	
    Public Shared Function Explorer(ByVal DirName As String) As Boolean

        Try

            ' Explorer is started with the folder as its argument. Start failures, such as a
            ' missing executable, are reported as False.
            Diagnostics.Process.Start("explorer.exe", DirName)

            Return True

        Catch
            Return False
        End Try

    End Function

    Public Shared Function Explorer() As Boolean

        ' With an empty argument, Explorer opens its default window.
        Return Explorer("")

    End Function

    'Check si Fichiers identiques (renvoie True s'ils sont différents)
    Public Shared Function IsFilesIdentique(ByVal file1 As String, ByVal file2 As String) As Boolean

        Dim bReturn As Boolean = False

        ' The result is inverted from the name: True means the files differ. A missing file or a
        ' read error also counts as different.
        If System.IO.File.Exists(file1) = True AndAlso System.IO.File.Exists(file2) = True Then

            Dim b1, b2 As Integer
            Dim stream1, stream2 As FileStream

            Try
                stream1 = New FileStream(file1, FileMode.Open)
                stream2 = New FileStream(file2, FileMode.Open)

                If stream1.Length = stream2.Length Then
                    For i As Integer = 0 To stream1.Length - 1
                        b1 = stream1.ReadByte()
                        b2 = stream2.ReadByte()
                        ' Lengths are equal at this point, so -1 would mean a read past the end.
                        ' Any byte mismatch ends the comparison early.
                        If b1 <> b2 OrElse b1 = -1 Then
                            bReturn = True
                            Exit For
                        End If
                    Next
                Else
                    bReturn = True
                End If

                stream1.Close()
                stream2.Close()
            Catch ex As Exception
                bReturn = True
            End Try
        Else
            bReturn = True
        End If

        Return bReturn

    End Function

    Public Shared Function GetFileInfo(ByVal FileName As String) As FileVersionInfo

        Try
            Return FileVersionInfo.GetVersionInfo(FileName)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function

    Public Function GetFileInfo() As FileVersionInfo

        Return GetFileInfo(m_FileName)

    End Function

    'Supprimer Attributs (system, hide ou ...) d'un fichier ou d'un répertoire
    Public Shared Function Attrib(ByVal PathName As String, ByVal Attribut As FileAttributes, ByVal Recursif As Boolean) As Boolean

        Dim tDir() As String
        Dim tFile() As String
        Dim CurrentFile As String
        Dim CurrentDir As String
        Dim CptFile As Integer
        Dim index As String

        Try
            If System.IO.Directory.Exists(PathName) = False Then

                If System.IO.File.Exists(PathName) = True Then
                    ' For a single file, SetAttributes replaces the whole attribute set. Passing
                    ' FileAttributes.Normal, for instance, clears read-only, hidden and system
                    ' together.
                    System.IO.File.SetAttributes(PathName, Attribut)
                    Return True
                End If

                Return False
            End If

            If System.IO.Directory.Exists(PathName) = False Then Return False

            tFile = System.IO.Directory.GetFiles(PathName)
            tDir = System.IO.Directory.GetDirectories(PathName)
            CurrentFile = ""
            CurrentDir = ""
            CptFile = 0

            SetProgression(0)

            For Each index In tFile
                CurrentFile = index
                SetProgression((CptFile / tFile.Length) * 100)
                CptFile = CptFile + 1
                ' Only files inside the folder are changed, never the folder itself. DoEvents
                ' keeps a WinForms UI responsive between files.
                System.IO.File.SetAttributes(CurrentFile, Attribut)
                Application.DoEvents()
            Next index

            SetProgression(100)

            If Recursif Then
                For Each index In tDir
                    CurrentDir = index
                    ' Each recursive call restarts progress at 0 for its own folder, so
                    ' Progression tracks the current folder, not the whole tree.
                    Attrib(CurrentDir, Attribut, Recursif)
                Next
            End If

            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function

    Public Shared Function Attrib(ByVal PathName As String, ByVal Attribut As FileAttributes) As Boolean

        Return Attrib(PathName, Attribut, False)

    End Function

    'Récupérer l'arbo. des fichiers de façon récursive
    Public Shared Function FindFile(ByVal NameFile As String, ByVal NameDir As String, ByVal Recursif As Boolean) As ArrayList

        ' A new list is created here, and every recursive Find call appends to that same instance.
        Return Find(NameFile, NameDir, Recursif, New ArrayList())

    End Function

    ' on ajoute la possibilité de chercher un fichier sans recherche récursive
    Public Shared Function FindFile(ByVal NameFile As String, ByVal NameDir As String) As ArrayList

        Return Find(NameFile, NameDir, False, New ArrayList())

    End Function

    Public Shared Sub OpenRTF(ByVal FileExe As String, ByVal NameFile As String)

        OpenRTF(FileExe, NameFile, -1, -1)

    End Sub

    'Ouverture d'un fichier RTF	
    Public Shared Sub OpenRTF(ByVal FileExe As String, ByVal NameFile As String, ByVal FormWidth As Integer, ByVal FormHeight As Integer)

        Dim ArgumentLine As String
        ArgumentLine = ""
        If FormWidth > 0 Then ArgumentLine = ArgumentLine + " -w " + FormWidth.ToString
        If FormHeight > 0 Then ArgumentLine = ArgumentLine + " -h " + FormHeight.ToString
        ' Sizes of zero or less are omitted, and the file name is added last. For example, 800,
        ' 600 and a.rtf give " -w 800 -h 600 -f a.rtf".
        If NameFile <> "" Then ArgumentLine = ArgumentLine + " -f " + NameFile

        Try
            Diagnostics.Process.Start(FileExe, ArgumentLine)
        Catch e As Exception
            Throw New Exception(e.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This is the only writer of _Progression and progressArgs.ProgressValue, so every reported
    ''' value goes through here.
    ''' </summary>
    Private Shared Sub SetProgression(ByVal Valeur As Double)
        _Progression = Valeur
        progressArgs.ProgressValue = Valeur
        ' RaiseEvent does nothing when no handler is attached.
        RaiseEvent Progress(Nothing, progressArgs)
    End Sub

    Private Shared Function CopyRepertoire(ByVal SourceDir As String, ByVal DestDir As String, ByVal Recursif As Boolean, ByVal RepSource As String, ByVal RepDest As String) As Boolean

        Dim CurrentFile As String = ""
        Dim CurrentDir As String
        ' The subfolder list is read before the existence check, so a missing source throws from
        ' GetDirectories rather than returning False.
        Dim tDir As String() = System.IO.Directory.GetDirectories(SourceDir)
        Dim SubSource As String
        CurrentDir = ""

        If System.IO.Directory.Exists(SourceDir) = False Then Return False

        Try

            If System.IO.Directory.Exists(DestDir) = False Then System.IO.Directory.CreateDirectory(DestDir)
            ' The trailing backslash is needed because file targets below are built by plain
            ' concatenation.
            If Right(DestDir, 1) <> "\" Then DestDir += "\"

            SetProgression(0)

            For Each a As String In System.IO.Directory.GetFiles(SourceDir)
                ' Progress is the count of files already in the destination divided by the source
                ' count. With 4 source files and an empty destination, it reports 0, 25, 50 and 75
                ' before the final 100.
                SetProgression((System.IO.Directory.GetFiles(DestDir).Length / System.IO.Directory.GetFiles(SourceDir).Length) * 100)
                CurrentFile = DestDir + System.IO.Path.GetFileName(a.ToString)
                If System.IO.File.Exists(CurrentFile) = True Then System.IO.File.Delete(CurrentFile)
                System.IO.File.Copy(a.ToString, CurrentFile)
                Application.DoEvents()
            Next

            If Recursif = True Then
                For Each a As String In tDir
                    CurrentDir = a
                    ' The destination subfolder comes from swapping the source prefix for the
                    ' destination prefix in the full path. If the prefix text occurs again deeper
                    ' in the path, each occurrence is replaced.
                    SubSource = CurrentDir.Replace(RepSource, RepDest)
                    CopyRepertoire(CurrentDir, SubSource, Recursif, RepSource, RepDest)
                Next
            End If

            SetProgression(100)
            Return True

        Catch ex As Exception
            SetProgression(100)
            Throw New Exception(ex.Message)
        End Try

    End Function

    Private Shared Function Find(ByVal NameFile As String, ByVal NameDir As String, ByVal Recursif As Boolean, ByVal ArrayMemo As ArrayList) As ArrayList

        Dim tDir As String()
        Dim tFile As String()
        Dim CurrentFile As String
        Dim CurrentDir As String
        Dim CptFile As Integer
        Dim index As String
        Dim NomFichier As String

        Try
            If System.IO.Directory.Exists(NameDir) = False Then Return Nothing

            tFile = System.IO.Directory.GetFiles(NameDir)
            tDir = System.IO.Directory.GetDirectories(NameDir)
            CurrentFile = ""
            NomFichier = NameFile
            CurrentDir = ""
            CptFile = 0

            SetProgression(0)

            For Each index In tFile
                CurrentFile = index

                ' A trailing "*" is removed, and the rest is matched as a case-insensitive prefix
                ' of the file name. For example, "REP*" and "rep" both match report.txt.
                If NomFichier.Substring(NomFichier.Length - 1, 1) = "*" Then
                    NomFichier = NomFichier.Substring(0, NomFichier.Length - 1)
                End If

                ' Names shorter than the pattern are skipped, which also keeps Substring within
                ' range.
                If System.IO.Path.GetFileName(CurrentFile).Length >= NomFichier.Length Then
                    If System.IO.Path.GetFileName(CurrentFile).ToUpper.Substring(0, NomFichier.Length) = NomFichier.ToUpper Then

                        ArrayMemo.Add(CurrentFile)
                    End If
                End If

                SetProgression((CptFile / tFile.Length) * 100)
                CptFile = CptFile + 1
                Application.DoEvents()
            Next index
            SetProgression(100)

            If Recursif = True Then
                For Each index In tDir
                    CurrentDir = index
                    ' The original pattern is passed down, and the recursion's return value is
                    ' ignored because matches accumulate in ArrayMemo.
                    Find(NameFile, CurrentDir, Recursif, ArrayMemo)
                Next
            End If

            Find = ArrayMemo
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Files directly in StartDir are not listed, only files in its subfolders at every depth.
    ''' </summary>
    Public Sub DirToHtml(ByVal StartDir As String)

        Dim sDirectory As String
        Dim sFichier As String
        Dim sw As StreamWriter
        For Each sDirectory In Directory.GetDirectories(StartDir)
            For Each sFichier In Directory.GetFiles(sDirectory, "*.*")
                ' The HTML file is reopened in append mode for each file, so entries accumulate
                ' across calls and runs.
                sw = System.IO.File.AppendText("c:\incbwListe des fichiers.html")
                sw.Write("<a href='file:" & sFichier & "'>" & sFichier & "</a><br>")
                sw.Flush()
                If Not sw Is Nothing Then sw.Close()
            Next
            ' Recursion follows the listing of each subfolder, so a folder's own files appear
            ' before those of its descendants.
            DirToHtml(sDirectory)
        Next

    End Sub

#End Region

End Class
