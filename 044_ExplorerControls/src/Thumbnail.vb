' Builds a thumbnail Bitmap for a shell item. It asks the item's parent shell folder for an
' IExtractImage handler, then requests a location at the wanted size and extracts a GDI bitmap,
' which is copied into a managed Bitmap. The one-argument overload passes a default size. The COM
' objects and the GDI handle are released in the Finally block, and errors inside the Try return
' Nothing.
Imports System.IntPtr

<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class Thumbnail


    Private Const GUID_IEXTRACTIMAGE As String = "BB2E617C-0920-11d1-9A0B-00C04FC2D6C1"
#Region " Interop "


    <System.Runtime.InteropServices.DllImport("gdi32", EntryPoint:="DeleteObject", _
        CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Integer
    End Function

#End Region

    Public Shared Function ExtractThumbNail(ByVal file As CShItem) As Bitmap
        ' The default size is 96 by 96 pixels.
        Return ExtractThumbNail(file, New Size(96, 96))
    End Function

    Public Shared Function ExtractThumbNail(ByVal file As CShItem, ByVal imageSize As Size) As Bitmap
        Dim IExtract As IExtractImage
        Dim thumbBitmap As Bitmap = Nothing
        Dim HBITMAP As IntPtr = IntPtr.Zero
        IExtract = Nothing
        Dim ifldr As ShellDll.IShellFolder
        Dim riid As Guid
        Dim objpUnk As ShellDll.IUnknown = Nothing
        Dim pidlchild As System.IntPtr = IntPtr.Zero
        ' pidlchild receives the ID that GetUIObjectOf takes below as the only item of its array.
        ifldr = CShItem.GetParentOf(file.PIDL, pidlchild)
        Try
            Dim hr As Int32
            ' deliberatly ignored result.
            Dim res As Int32 = Nothing
            riid = New Guid(GUID_IEXTRACTIMAGE)
            hr = ifldr.GetUIObjectOf( _
                 IntPtr.Zero, _
                1, _
                New IntPtr() {pidlchild}, _
                riid, _
                res, _
                objpUnk _
                )
            ' A failing HRESULT is turned into an exception, and the Catch below maps it to a
            ' Nothing result.
            If hr <> 0 Then
                System.Runtime.InteropServices.Marshal.ThrowExceptionForHR(hr)
            End If

            ' TryCast gives Nothing when the returned object does not implement IExtractImage,
            ' which leads to the Nothing return.
            IExtract = TryCast(objpUnk, IExtractImage)

            If Not IExtract Is Nothing Then
                ' This actually makes the call
                ' Build a StringBuilder to create a string mutable. 
                Dim buffer As New System.Text.StringBuilder(260, 260)
                'allocate a new returned string and get the priority if there is one.
                Dim priority As Int32 = 0
                Dim flags As Int32 = ExtractImageFlags.IEIFLAG_ASPECT
                Dim Colordepth As Int32 = 32
                'get the assigned thumbnail.
                IExtract.GetLocation(buffer, buffer.Capacity, priority, _
                    imageSize, Colordepth, flags)
                'Get a thumbnail for the image.
                IExtract.Extract(HBITMAP)
                ' Extract may leave HBITMAP at zero, and then Nothing is returned. FromHbitmap
                ' copies the pixels, so the Bitmap stays valid after the handle is deleted in
                ' Finally.
                If HBITMAP <> IntPtr.Zero Then
                    thumbBitmap = Image.FromHbitmap(HBITMAP)

                End If
                Return thumbBitmap
            Else
                Return Nothing

            End If
        Catch ex As Exception
            Return Nothing
        Finally

            ' Deleting the GDI handle here covers both the success path and the exception path.
            If Not HBITMAP = IntPtr.Zero Then

                Thumbnail.DeleteObject(HBITMAP)

            End If


            ' ReleaseComObject frees the shell objects now rather than at garbage collection.
            If Not objpUnk Is Nothing Then

                System.Runtime.InteropServices.Marshal.ReleaseComObject(objpUnk)
                objpUnk = Nothing

            End If

            If Not ifldr Is Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(ifldr)
                ifldr = Nothing
            End If

            If Not IExtract Is Nothing Then

                System.Runtime.InteropServices.Marshal.ReleaseComObject(IExtract)
                IExtract = Nothing

            End If

            pidlchild = IntPtr.Zero


        End Try

    End Function

End Class
