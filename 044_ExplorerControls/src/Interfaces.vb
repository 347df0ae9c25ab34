' Collects objects through RegisterForDisposal and frees them together in Dispose. Runtime COM
' wrappers go to Marshal.ReleaseComObject, and other IDisposable objects get their own Dispose.
' The file also declares COM's IUnknown, whose methods return raw integer results.
Imports System.Runtime.InteropServices

Friend Class ComReleaser
    Implements IDisposable

#Region " Interface Methods "

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        For Each obj As Object In comObjects
            If Not (obj Is Nothing) Then
                If obj.GetType.IsCOMObject Then
                    ' Drops one reference held by the runtime callable wrapper.
                    Marshal.ReleaseComObject(obj)
                ElseIf TypeOf obj Is IDisposable Then
                    DirectCast(obj, IDisposable).Dispose()
                End If
            End If
        Next
        ' Emptying the list lets the instance be reused, and a second Dispose releases nothing
        ' again.
        comObjects.Clear()
    End Sub

#End Region

#Region " Other Methods "
    Public Sub RegisterForDisposal(ByVal obj As Object)
        ' The duplicate check makes sure an object is released only once per Dispose.
        If Not (comObjects.Contains(obj)) Then comObjects.Add(obj)
    End Sub
    Private comObjects As Generic.ICollection(Of Object) = New Generic.List(Of Object)
#End Region

End Class

Namespace Interop

    ''' <summary>
    ''' Interface to manage COM's IUnknown interface.  Needed to properly marshal interfaces with C#.
    ''' </summary>
    <ComVisible(True), ComImport(),
    Guid(ShellConstants.IIDGuid.IUnknown),
    System.Security.SuppressUnmanagedCodeSecurity()> _
    Public Interface IUnknown
        ''' <summary>
        ''' PreserveSig returns the HRESULT as an Integer instead of raising an exception on
        ''' failure.
        ''' </summary>
        <PreserveSig()> _
        Function QueryInterface(ByVal riid As IntPtr, ByVal ppvObj As IntPtr) As Integer
        <PreserveSig()> _
        Function AddRef() As Integer
        <PreserveSig()> _
        Function Release() As Integer
    End Interface

End Namespace
