' Stand-in for the Windows shell call SHFileOperation (shell32.dll), which Mono has no copy of.
' Only the delete that VELRELIA.IO.File.Delete(RecycleBin:=True) asks for is done: the files named
' in pFrom are deleted outright, since this machine has no recycle bin to send them to.

Public Class RecycleBinWin32

    Public Enum FILEOP As UInteger
        FO_DELETE = 3
    End Enum

    <Flags()>
    Public Enum FILEOP_FLAGS As UShort
        FOF_SILENT = &H4
        FOF_NOCONFIRMATION = &H10
        FOF_ALLOWUNDO = &H40
        FOF_NOCONFIRMMKDIR = &H200
        FOF_NOERRORUI = &H400
    End Enum

    Public Structure SHFILEOPSTRUCT
        Public wFunc As FILEOP
        Public pFrom As String
        Public fFlags As FILEOP_FLAGS
    End Structure

    ''' <summary>
    ''' pFrom holds the paths separated by null characters. Returns 0 when every file is deleted,
    ''' else 2 (file not found) or 5 (access denied), as the shell does.
    ''' </summary>
    Public Shared Function SHFileOperation(ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
        If lpFileOp.wFunc <> FILEOP.FO_DELETE Then Return 1
        For Each sFichier As String In lpFileOp.pFrom.Split(New Char() {ControlChars.NullChar}, StringSplitOptions.RemoveEmptyEntries)
            If Not System.IO.File.Exists(sFichier) Then Return 2
            Try
                System.IO.File.Delete(sFichier)
            Catch ex As Exception
                Return 5
            End Try
        Next
        Return 0
    End Function

End Class
