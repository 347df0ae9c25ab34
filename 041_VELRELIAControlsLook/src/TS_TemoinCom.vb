Imports VELRELIA.Graphisme
Imports System.Threading
Public Class TS_TemoinCom
    Inherits System.Windows.Forms.UserControl
    Private _Connected As Boolean = False
    Delegate Sub SetImageCallback(ByVal Img As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal Value As Boolean)

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        imgDeconnected.Location = New System.Drawing.Point(0, 0)
        ' Both images sit at the origin, so only visibility shows the state; the designer places
        ' imgDeconnected outside the 40x40 control.
        imgConnected.Location = New System.Drawing.Point(0, 0)

    End Sub

#End Region

    Public Property Connected() As Boolean
        Get
            Return _Connected
        End Get
        Set(ByVal Value As Boolean)
            _Connected = Value
            ' Callable from any thread; SetImage marshals each image change to the UI thread.
            SetImage(imgConnected, Value)
            SetImage(imgDeconnected, Not Value)
        End Set
    End Property
#Region " Gestion voyants de connexion "
    Private Sub SetImage(ByVal Img As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal Value As Boolean)
        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If Img.InvokeRequired Then
            Dim d As New SetImageCallback(AddressOf SetImage)
            ' Re-enters SetImage on the UI thread; Invoke blocks the caller until done.
            Me.Invoke(d, New Object() {Img, Value})
        Else
            Img.Visible = Value
        End If
    End Sub

#End Region
End Class
