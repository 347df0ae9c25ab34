' Debug helpers: timestamped log lines that are appended to a file only when the program was
' started with -d or -debug, a byte dump built on that log, and a comparison of version strings
' such as 2.0.0b23.
Imports System.IO

Public Class Utils
  Private Shared lockWriter As New Object

  ''' <summary>
  ''' Affiche un tableau de byte dans la console
  ''' </summary>
  ''' <param name="datas">tableau de byte</param>
  Public Overloads Shared Sub DebugData(ByVal datas() As Byte, ByVal text As String)
    ' Passing 0 makes the other overload dump the whole array.
    DebugData(datas, 0, text)
  End Sub

  ''' <summary>
  ''' Affiche un tableau de byte dans la console
  ''' </summary>
  ''' <param name="datas">tableau de byte</param>
  ''' <param name="nbBytes">nombre de byte</param>
  Public Overloads Shared Sub DebugData(ByVal datas() As Byte, ByVal nbBytes As Integer, ByVal text As String)
    Dim str As String = ""
    Dim nb As Integer
    Dim newDatas As List(Of Byte)
    ' Zero means the whole array. For datas {10, 20, 30} with nbBytes 2, the line is the text
    ' followed by "10 20 ".
    nb = IIf(nbBytes = 0, datas.Length, nbBytes)
    newDatas = New List(Of Byte)
    Dim chrDatas As String = ""
    For i As Integer = 0 To nb - 1
      str &= datas(i) & " "
    Next
    WriteConsoleLog(text & str)
  End Sub

  Public Shared Sub WriteConsoleLog(ByVal text As String)
    Try
      Dim args() As String = System.Environment.GetCommandLineArgs()
      If args.Length > 0 Then
        ' The arguments are read again on every call. Without -d or -debug nothing is written, and
        ' the call costs only this check.
        If System.Array.IndexOf(args, "-d") <> -1 OrElse System.Array.IndexOf(args, "-debug") <> -1 Then
          Dim logFile As String = System.Environment.CurrentDirectory & "\LogConfigMirozo.txt"
          ' The lock keeps lines written from several threads from interleaving. Opening, writing
          ' and closing the file all happen inside it.
          SyncLock (lockWriter)
            Dim sw As New StreamWriter(logFile, True)
            sw.WriteLine(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss:fff ") & text)
            sw.Close()
          End SyncLock
        End If
      End If
    Catch ex As Exception
      ' Any failure, such as a file locked by another process, goes to the console and never
      ' reaches the caller.
      Console.WriteLine("[WriteConsoleLog] " & ex.Message)
    End Try
  End Sub

  Public Shared Function IsV1SupV2(ByVal version1 As String, ByVal version2 As String)
    Try
      ' Dots and the letters b and v all split, so "2.0.0b23" gives 2, 0, 0, 23. A three-part
      ' version gets 999 as its fourth part, which makes "2.0.0" rank above every 2.0.0 beta.
      Dim v1() As String = version1.Split(New Char() {"."c, "b"c, "v"c}, StringSplitOptions.RemoveEmptyEntries)
      Dim v2() As String = version2.Split(New Char() {"."c, "b"c, "v"c}, StringSplitOptions.RemoveEmptyEntries)
      If v1.Length = 3 Then
        ReDim Preserve v1(3)
        v1(3) = 999
      End If
      If v2.Length = 3 Then
        ReDim Preserve v2(3)
        v2(3) = 999
      End If
      ' If either version has fewer than three parts, or any part is not a number (CInt throws
      ' into the Catch), the result is False.
      If v1.Length > 3 AndAlso v2.Length > 3 Then
        If CInt(v1(0)) > CInt(v2(0)) Then
          Return True
        ElseIf CInt(v1(0)) = CInt(v2(0)) AndAlso CInt(v1(1)) > CInt(v2(1)) Then
          Return True
        ElseIf CInt(v1(0)) = CInt(v2(0)) AndAlso CInt(v1(1)) = CInt(v2(1)) AndAlso CInt(v1(2)) > CInt(v2(2)) Then
          Return True
        ElseIf CInt(v1(0)) = CInt(v2(0)) AndAlso CInt(v1(1)) = CInt(v2(1)) AndAlso CInt(v1(2)) = CInt(v2(2)) AndAlso CInt(v1(3)) > CInt(v2(3)) Then
          Return True
        End If
      End If
    Catch ex As Exception
      Return False
    End Try
    Return False
  End Function

End Class
