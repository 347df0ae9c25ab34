''' <summary>
''' Carries the result of a UDP exchange to event handlers, together with the function code it
''' relates to. The two constructors fill different fields. The first sets the detection result and
''' the sender's address, and leaves the configured flag False. The second sets only the configured
''' flag, and leaves the detection result at its default and the address empty. Only
''' IsInterfaceConfigured can change after construction.
''' </summary>
Public Class ReceiveUdpEventArgs
    Inherits EventArgs


    Private _codeFonction As UdpFunction.CodeFct

    Private _detectRaspi As RsvDetect

    Private _ip As String = ""


    Sub New(ByVal codeFct As UdpFunction.CodeFct, ByVal detectRaspi As RsvDetect, ByVal ip As String)
        MyBase.New()

        Me._detectRaspi = detectRaspi
        Me._codeFonction = codeFct

        Me._ip = ip

    End Sub

    'Interface is already cponfigured
    Private _isInterfaceConfigured As Boolean = False

    Sub New(ByVal codeFct As UdpFunction.CodeFct, ByVal interfaceConfigured As Boolean)
        MyBase.New()

        Me._codeFonction = codeFct
        Me._isInterfaceConfigured = interfaceConfigured

    End Sub

    Public ReadOnly Property CodeFonction() As UdpFunction.CodeFct
        Get
            Return _codeFonction
        End Get
    End Property

    Public ReadOnly Property DetectRaspi() As RsvDetect
        Get
            Return Me._detectRaspi
        End Get
    End Property

    Public ReadOnly Property Ip() As String
        Get
            Return Me._ip
        End Get
    End Property

    Public Property IsInterfaceConfigured() As Boolean
        Get
            Return Me._isInterfaceConfigured
        End Get
        Set(ByVal value As Boolean)
            Me._isInterfaceConfigured = value
        End Set
    End Property

End Class
