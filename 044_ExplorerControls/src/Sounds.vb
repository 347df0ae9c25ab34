<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class Sounds
    ''' <summary>
    ''' SND_MEMORY makes PlaySound read the first argument as an in-memory WAV image instead of a
    ''' file name; SND_ASYNC returns without waiting for playback.
    ''' </summary>
    Private Const SND_ASYNC As Integer = &H1      'play asynchronously
    Private Const SND_MEMORY As Integer = &H4     ' lpszSoundName points to a memory file

    ''' <summary>
    ''' Shared, so Silent applies to every caller in the process.
    ''' </summary>
    Private Shared m_silent As Boolean = False

#Region " Interop "

    <System.Runtime.InteropServices.DllImport("winmm.dll", _
         EntryPoint:="PlaySound", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
        SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function PlaySound(ByVal data As Byte(), ByVal hMod As IntPtr, _
                    ByVal hwFlags As Integer) As Integer
    End Function

#End Region

    Public Shared Property Silent() As Boolean
        Get
            Return m_silent
        End Get
        Set(ByVal Value As Boolean)
            m_silent = Value
        End Set
    End Property

    Shared Sub Click()
        ' When silent, the resource is never opened.
        If m_silent Then Return
        ' define the stream to the sound
        ' define the stream to the sound
        Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        ' The name is resolved within the namespace of Sounds, so the WAV must be embedded under
        ' that namespace.
        Dim st As IO.Stream = ass.GetManifestResourceStream(GetType(Sounds), "clickerx.wav")
        ' create an array from the stream
        Dim bytes(st.Length) As Byte
        st.Read(bytes, 0, Int(CInt(st.Length)))
        ' play the sound
        PlaySound(bytes, IntPtr.Zero, SND_ASYNC Or SND_MEMORY)

    End Sub

End Class
