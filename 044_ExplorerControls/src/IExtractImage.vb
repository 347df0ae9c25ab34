' Declares the Windows shell IExtractImage COM interface, which asks a shell item for a thumbnail
' bitmap, together with the IEIFLAG bit flags exchanged through GetLocation's flags argument.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Text
#Region " IExtractImage "

' Interface for IExtractImage
<ComImport()> _
<InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
<Guid("BB2E617C-0920-11d1-9A0B-00C04FC2D6C1")> _
Interface IExtractImage
    ''' <summary>
    ''' Member order must match the native vtable, so GetLocation stays before Extract.
    ''' </summary>
    Sub GetLocation( _
        <Out()> <MarshalAs(UnmanagedType.LPWStr)> ByVal pszPathBuffer As StringBuilder, _
        ByVal cch As Integer, _
        ByRef pdwPriority As Integer, _
        ByRef prgSize As Size, _
        ByVal dwRecClrDepth As Integer, _
        ByRef pdwFlags As Integer)

    ''' <summary>
    ''' Returns an HBITMAP that the caller owns and must release with DeleteObject.
    ''' </summary>
    Sub Extract(<Out()> ByRef phBmpThumbnail As IntPtr)
End Interface

Friend Enum IEIFLAG As Integer
    IEIFLAG_ASYNC = &H1
    IEIFLAG_CACHE = &H2
    IEIFLAG_ASPECT = &H4
    IEIFLAG_OFFLINE = &H8
    IEIFLAG_GLEAM = &H10
    IEIFLAG_SCREEN = &H20
    IEIFLAG_ORIGSIZE = &H40
    IEIFLAG_NOSTAMP = &H80
    IEIFLAG_NOBORDER = &H100
    IEIFLAG_QUALITY = &H200
End Enum
#End Region
