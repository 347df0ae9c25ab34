' Holds debug logging helpers and a firmware version comparison. DebugData writes bytes as
' space-separated decimal values and passes the line to WriteConsoleLog, which appends a
' timestamped line to a file only in debug mode. IsV1SupV2 compares dotted version strings that
' may carry a build number.
Imports System.IO

Public Class Utils

    ''' <summary>
    ''' Serializes appends from concurrent threads, such as ThreadSortie and the caller's thread, so
    ''' two writers never open the file at the same time.
    ''' </summary>
    Private Shared lockWriter As New Object

    Public Shared Sub DebugData(datas() As Byte, text As String)
        DebugData(datas, 0, text)
    End Sub
    ''' <summary>
    ''' An nbBytes of 0 means the whole array; e.g. a 3-byte receive of 1, 2, 255 logs "receive 1 2
    ''' 255 ".
    ''' </summary>
    Public Shared Sub DebugData(datas() As Byte, nbBytes As Integer, text As String)
        Dim out As String = ""
        Dim nb As Integer = IIf(nbBytes = 0, datas.Length, nbBytes)
        Dim listData As List(Of Byte) = New List(Of Byte)

        For i = 0 To nb - 1
            out &= datas(i) & " "
        Next
        Utils.WriteConsoleLog(text & out)
    End Sub

    ''' <summary>
    ''' Writes only when started with "-d" or "-debug" (exact, case-sensitive match), appending one
    ''' line per call to LogConfigMirozo.txt in the current directory. Errors go to the console and
    ''' are never thrown.
    ''' </summary>
    Public Shared Sub WriteConsoleLog(text As String)
        Try

            Dim args1() As String = Environment.GetCommandLineArgs()
            If args1.Length > 0 Then
                If Array.IndexOf(args1, "-d") <> -1 OrElse Array.IndexOf(args1, "-debug") <> -1 Then
                    Dim fullPath As String = Environment.CurrentDirectory & "\LogConfigMirozo.txt"

                    SyncLock lockWriter
                        ' The writer is opened and closed on every call, so each line is flushed
                        ' before the lock is released.
                        Dim sw As StreamWriter = New StreamWriter(fullPath, True)
                        sw.WriteLine(Date.Now.ToString("dd/MM/yyyy HH:mm:ss:fff ") & text)
                        sw.Close()
                    End SyncLock
                End If
            End If

        Catch ex As Exception
            Console.WriteLine("[WriteConsoleLog] " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' True only when version1 is strictly newer, so equal versions give False; parts split on '.',
    ''' 'b' and 'v', so "2.0.0b23" becomes 2, 0, 0, 23 and "v2.1.3" becomes 2, 1, 3.
    ''' </summary>
    Public Shared Function IsV1SupV2(version1 As String, version2 As String)
        Try

            Dim version1Array() As String = version1.Split(New Char() {"."c, "b"c, "v"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim version2Array() As String = version2.Split(New Char() {"."c, "b"c, "v"c}, StringSplitOptions.RemoveEmptyEntries)

            ' A version without a build number is padded with 999, so it ranks above any build
            ' below 999: 2.0.0 against 2.0.0b23 compares 999 > 23.
            If version1Array.Length = 3 Then
                ReDim Preserve version1Array(3)
                version1Array(3) = 999
            End If
            If version2Array.Length = 3 Then
                ReDim Preserve version2Array(3)
                version2Array(3) = 999
            End If

            ' Versions with fewer than three parts fall through to False; only the first four
            ' parts are compared, in the order major, minor, patch, build.
            If version1Array.Length > 3 AndAlso version2Array.Length > 3 Then

                If CInt(version1Array(0)) > CInt(version2Array(0)) Then
                    Return True
                ElseIf CInt(version1Array(0)) = CInt(version2Array(0)) AndAlso CInt(version1Array(1)) > CInt(version2Array(1)) Then
                    Return True
                ElseIf CInt(version1Array(0)) = CInt(version2Array(0)) AndAlso CInt(version1Array(1)) = CInt(version2Array(1)) AndAlso CInt(version1Array(2)) > CInt(version2Array(2)) Then
                    Return True
                ElseIf CInt(version1Array(0)) = CInt(version2Array(0)) AndAlso CInt(version1Array(1)) = CInt(version2Array(1)) AndAlso CInt(version1Array(2)) = CInt(version2Array(2)) AndAlso CInt(version1Array(3)) > CInt(version2Array(3)) Then
                    Return True
                End If
            End If
        Catch ex As Exception
            ' A part that is not numeric makes CInt throw, which also gives False.
            Return False
        End Try


        Return False
    End Function

End Class
