' Stand-in for the user32.dll calls of the on-screen keyboards (TS_ClavierAlpha, TS_ClavierNum),
' which Mono has no copy of. Windows and threads are those of this program's Windows Forms: a
' "thread id" is the handle of the top-level form, the focus is that form's active control, and a
' message is handed to the target control's WndProc, as SendMessage does. The window messages of
' CommunicationInterProcessus reach the windows of this program only: FindWindow looks among its
' forms, PostMessage hands the message over on the target's thread, in the order posted.
Imports System.Reflection

Public Class User32

    Public Const WM_MOUSEACTIVATE As Integer = &H21
    Public Const WM_KEYDOWN As Integer = &H100
    Public Const WM_KEYUP As Integer = &H101
    Public Const WM_CHAR As Integer = &H102

    Public Structure GUITHREADINFO
        Public cbSize As Integer
        Public hwndFocus As Integer
    End Structure

    Private Shared Function GetControl(ByVal hwnd As Integer) As Control
        If hwnd = 0 Then Return Nothing
        Return Control.FromHandle(New IntPtr(hwnd))
    End Function

    Public Shared Function SendMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim c As Control = GetControl(hwnd)
        If c Is Nothing Then Return 0
        Dim args() As Object = {Message.Create(c.Handle, wMsg, New IntPtr(wParam), New IntPtr(lParam))}
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, args)
        Return CType(args(0), Message).Result.ToInt32()
    End Function

    Private Shared messages As New List(Of String)

    Public Shared Function RegisterWindowMessage(ByVal lpString As String) As UInt32
        SyncLock messages
            If Not messages.Contains(lpString) Then messages.Add(lpString)
            Return CUInt(&HC000 + messages.IndexOf(lpString))
        End SyncLock
    End Function

    Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
        For Each f As Form In Application.OpenForms
            If lpWindowName Is Nothing OrElse f.Text = lpWindowName Then Return f.Handle.ToInt32()
        Next
        Return 0
    End Function

    Public Shared Function PostMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim c As Control = GetControl(hwnd)
        If c Is Nothing Then Return 0
        c.BeginInvoke(New Func(Of Integer, Integer, Integer, Integer, Integer)(AddressOf SendMessage), hwnd, wMsg, wParam, lParam)
        Return 1
    End Function

    Public Shared Function GetForegroundWindow() As Integer
        Dim f As Form = Form.ActiveForm
        If f Is Nothing AndAlso Application.OpenForms.Count > 0 Then f = Application.OpenForms(Application.OpenForms.Count - 1)
        Return If(f Is Nothing, 0, f.Handle.ToInt32())
    End Function

    Public Shared Function SetForegroundWindow(ByVal hwnd As Integer) As Boolean
        Dim c As Control = GetControl(hwnd)
        If c Is Nothing OrElse c.FindForm() Is Nothing Then Return False
        c.FindForm().Activate()
        Return True
    End Function

    Public Shared Function GetWindowThreadProcessId(ByVal hwnd As Integer, ByVal lpdwProcessId As Integer) As Integer
        Dim c As Control = GetControl(hwnd)
        If c Is Nothing Then Return 0
        Return If(c.TopLevelControl, c).Handle.ToInt32()
    End Function

    Public Shared Function AttachThreadInput(ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Boolean) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' With idThread 0 the foreground form is read.
    ''' </summary>
    Public Shared Function GetGUIThreadInfo(ByVal idThread As Integer, ByRef lpgui As GUITHREADINFO) As Boolean
        Dim c As Control = GetControl(If(idThread = 0, GetForegroundWindow(), idThread))
        If c Is Nothing Then Return False
        Dim cc As ContainerControl = TryCast(c, ContainerControl)
        Do While cc IsNot Nothing AndAlso cc.ActiveControl IsNot Nothing
            c = cc.ActiveControl
            cc = TryCast(c, ContainerControl)
        Loop
        lpgui.hwndFocus = c.Handle.ToInt32()
        Return True
    End Function

End Class
