Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Les images de la barre d'outils de frmMain (Resources.resx).
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("LectLordalinRs232.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property openfolder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("openfolder"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property firmware() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("firmware"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
