''' <summary>
''' Holds a set of network settings and converts them to and from KEY=value lines in ip.ini through
''' FileConfigBase. The settings are a DHCP flag, addresses, mask, gateway, DNS servers, four ports,
''' a name and autonomous-mode options. Reading goes from ReadConfig to the base class's line
''' reader, then to ReadFileConfig, which parses each line into the private fields. Saving builds
''' the text in GetDataToSave and hands it to the base SaveConfig. Both public calls take an
''' optional directory that repoints the inherited fileConfig path first; a later call without one
''' keeps that path.
''' </summary>
Public Class FileConfigReseau
    Inherits FileConfigBase

    ''' <summary>
    ''' File name given to the base constructor and appended to any directory passed to ReadConfig
    ''' or SaveConfig.
    ''' </summary>
    Public Const FILE_CONFIG_RESEAU As String = "ip.ini"

    ''' <summary>
    ''' Initial values stay in effect for any key the file lacks, since ReadFileConfig only
    ''' overwrites keys it finds.
    ''' </summary>
    Private _dhcp As Boolean = True
    Private _masque As String = ""
    Private _passerelle As String = ""

    Private _dnsPrimaire As String = ""
    Private _dnsSecondaire As String = ""
    Private _ipServeur As String = ""
    Private _ipMirozo As String = ""

    ''' <summary>
    ''' Default ports, kept when the file has no such key; Clear does not reset them.
    ''' </summary>
    Private _portVelrelia As Integer = 3501
    Private _portServeur As Integer = 3500
    Private _portConsole As Integer = 503
    Private _portFichier As Integer = 504

    Private _nomMirozo As String = "mirozo"

    ''' <summary>
    ''' Starts at 0 and is also left untouched by Clear.
    ''' </summary>
    Private _timeOutAutonome As Integer
    Private _forcerModeAutonome As Boolean = False
    Private _activerModeAutonome As Boolean = True

    Public Sub New()
        Me.New("")
    End Sub
    Public Sub New(ip As String)
        ' The parameterless constructor passes "" here.
        MyBase.New(FILE_CONFIG_RESEAU, ip)
    End Sub

    Public Property DHCP As Boolean
        Get
            Return _dhcp
        End Get
        Set(value As Boolean)
            _dhcp = value
        End Set
    End Property

    Public Property Masque As String
        Get
            Return _masque
        End Get
        Set(value As String)
            _masque = value
        End Set
    End Property
    Public Property Passerelle As String
        Get
            Return _passerelle
        End Get
        Set(value As String)
            _passerelle = value
        End Set
    End Property

    Public Property DnsPrimaire As String
        Get
            Return _dnsPrimaire
        End Get
        Set(value As String)
            _dnsPrimaire = value
        End Set
    End Property
    Public Property DnsSecondaire As String
        Get
            Return _dnsSecondaire
        End Get
        Set(value As String)
            _dnsSecondaire = value
        End Set
    End Property

    Public Property IpServeur As String
        Get
            Return _ipServeur
        End Get
        Set(value As String)
            _ipServeur = value
        End Set
    End Property
    Public Property IpMirozo As String
        Get
            Return _ipMirozo
        End Get
        Set(value As String)
            _ipMirozo = value
        End Set
    End Property

    Public Property PortVelrelia As Integer
        Get
            Return _portVelrelia
        End Get
        Set(value As Integer)
            _portVelrelia = value
        End Set
    End Property
    Public Property PortServeur As Integer
        Get
            Return _portServeur
        End Get
        Set(value As Integer)
            _portServeur = value
        End Set
    End Property
    Public Property PortConsole As Integer
        Get
            Return _portConsole
        End Get
        Set(value As Integer)
            _portConsole = value
        End Set
    End Property
    Public Property PortFichier As Integer
        Get
            Return _portFichier
        End Get
        Set(value As Integer)
            _portFichier = value
        End Set
    End Property

    Public Property NomMirozo As String
        Get
            Return _nomMirozo
        End Get
        Set(value As String)
            _nomMirozo = value
        End Set
    End Property

    Public Property TimeOutAutonome As Integer
        Get
            Return _timeOutAutonome
        End Get
        Set(value As Integer)
            _timeOutAutonome = value
        End Set
    End Property
    Public Property ForcerModeAutonome As Boolean
        Get
            Return _forcerModeAutonome
        End Get
        Set(value As Boolean)
            _forcerModeAutonome = value
        End Set
    End Property
    Public Property ActiverModeAutonome As Boolean
        Get
            Return _activerModeAutonome
        End Get
        Set(value As Boolean)
            _activerModeAutonome = value
        End Set
    End Property

    ''' <summary>
    ''' Resets addresses and names, but sets DHCP to False, unlike its True default, and leaves the
    ''' four ports and the timeout as they are.
    ''' </summary>
    Public Sub Clear()
        _dhcp = False
        _masque = ""
        _passerelle = ""
        _dnsPrimaire = ""
        _dnsSecondaire = ""
        _ipServeur = ""
        _ipMirozo = ""

        _nomMirozo = "mirozo"

        _forcerModeAutonome = False
        _activerModeAutonome = True

    End Sub


    ''' <summary>
    ''' Builds the path from dir: "C:\cfg" and "C:\cfg\" both give "C:\cfg\ip.ini"; an empty dir
    ''' keeps the current path.
    ''' </summary>
    Public Function ReadConfig(Optional dir As String = "") As Boolean
        If Not dir.Equals("") Then
            fileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_RESEAU
        End If
        Return ReadFileConfig()
    End Function
    ''' <summary>
    ''' Uses the same path rule as ReadConfig, then writes the text from GetDataToSave.
    ''' </summary>
    Public Sub SaveConfig(Optional dir As String = "")
        If Not dir.Equals("") Then
            fileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_RESEAU
        End If
        MyBase.SaveConfig(GetDataToSave())
    End Sub

    Private Function ReadFileConfig() As Boolean
        Dim fc() As String = MyBase.ReadConfig()
        ' Returns False when the base class returns no lines or none, leaving every field
        ' unchanged.
        If fc Is Nothing OrElse fc.Length = 0 Then Return False
        Dim l() As String
        For Each s As String In fc
            ' A line with no '=' or with more than one splits into a count other than 2 and is
            ' skipped, so values containing '=' are lost. Keys match regardless of case, values
            ' are not trimmed, and unknown keys are ignored.
            l = s.Split("="c)
            If l.Length = 2 Then
                Select Case l(0).ToUpper
                    Case "DHCP"
                        ' Any value other than exactly "1" reads as False.
                        _dhcp = If(l(1) = "1", True, False)
                    Case "MASQUE"
                        _masque = l(1)
                    Case "PASSERELLE"
                        _passerelle = l(1)
                    Case "DNS_PREFERE"
                        _dnsPrimaire = l(1)
                    Case "DNS_AUXILIAIRE"
                        _dnsSecondaire = l(1)
                    Case "ADRESSE_IP_SERVEUR"
                        _ipServeur = l(1)
                    Case "ADRESSE_IP"
                        _ipMirozo = l(1)
                    Case "PORT_VELRELIA"
                        ' CInt throws on a non-numeric value; nothing here catches it, so it
                        ' leaves ReadConfig with earlier lines already applied.
                        _portVelrelia = CInt(l(1))
                    Case "PORT_SERVEUR"
                        _portServeur = CInt(l(1))
                    Case "PORT_CONSOLE"
                        _portConsole = CInt(l(1))
                    Case "PORT_FICHIER"
                        _portFichier = CInt(l(1))
                    Case "NOM"
                        _nomMirozo = l(1)
                    Case "TIME_OUT_CLIENT"
                        ' TIME_OUT_CLIENT fills the autonomous timeout and AUTONOME the
                        ' forced-autonomous flag, so the file keys differ from the property names.
                        _timeOutAutonome = CInt(l(1))
                    Case "AUTONOME"
                        _forcerModeAutonome = If(l(1) = "1", True, False)
                    Case "AUTONOME_ACTIF"
                        _activerModeAutonome = If(l(1) = "1", True, False)
                End Select
            End If
        Next
        Return True
    End Function

    Private Function GetDataToSave() As String
        Dim c As New System.Text.StringBuilder()
        ' Booleans are written as 1 or 0 and every key matches one parsed in ReadFileConfig, so a
        ' save followed by a read restores the same values.
        c.AppendLine("DHCP=" & IIf(_dhcp, "1", "0"))
        c.AppendLine("ADRESSE_IP=" & _ipMirozo)
        c.AppendLine("ADRESSE_IP_SERVEUR=" & _ipServeur)

        c.AppendLine("MASQUE=" & _masque)
        c.AppendLine("PASSERELLE=" & _passerelle)

        c.AppendLine("DNS_PREFERE=" & _dnsPrimaire)
        c.AppendLine("DNS_AUXILIAIRE=" & _dnsSecondaire)

        c.AppendLine("PORT_VELRELIA=" & _portVelrelia)
        c.AppendLine("PORT_SERVEUR=" & _portServeur)
        c.AppendLine("PORT_CONSOLE=" & _portConsole)
        c.AppendLine("PORT_FICHIER=" & _portFichier)

        c.AppendLine("NOM=" & _nomMirozo)

        c.AppendLine("AUTONOME=" & IIf(_forcerModeAutonome, "1", "0"))
        c.AppendLine("TIME_OUT_CLIENT=" & _timeOutAutonome)
        c.AppendLine("AUTONOME_ACTIF=" & IIf(_activerModeAutonome, "1", "0"))

        Return c.ToString
    End Function

End Class
