''' <summary>
''' Holds network and autonomous-mode settings in memory and moves them to and from a KEY=value text
''' file, ip.ini, through the FileConfigBase methods. ReadConfig and SaveConfig can first repoint
''' FileConfig at a given directory. Reading parses each line the base class returns into the
''' fields. Saving builds the whole text with GetDataToSave and hands it to the base class. The
''' properties are plain accessors with no checks, and the keys written are the ones the reader
''' recognizes, so a saved file can be read back.
''' </summary>
Public Class FileConfigReseau
    Inherits FileConfigBase

    Public Const FILE_CONFIG_RESEAU = "ip.ini"

    ''' <summary>
    ''' Starts True, but Clear sets it to False, so a cleared instance differs from a freshly built
    ''' one.
    ''' </summary>
    Private _dhcp As Boolean = True
    Private _masque As String = ""
    Private _passerelle As String = ""
    Private _dnsPrimaire As String = ""
    Private _dnsSecondaire As String = ""
    Private _ipServeur As String = ""
    Private _ipMirozo As String = ""
    Private _portVelrelia As Integer = 3501
    Private _portServeur As Integer = 3500
    Private _portConsole As Integer = 503
    Private _portFichier As Integer = 504
    Private _nomMirozo As String = "mirozo"
    ''' <summary>
    ''' Has no initializer, so it is 0 until it is set or read from TIME_OUT_CLIENT.
    ''' </summary>
    Private _timeOutAutonome As Integer
    Private _forcerModeAutonome As Boolean = False
    Private _activerModeAutonome As Boolean = True

    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Passes the file name ip.ini and ip to the base constructor; the parameterless constructor
    ''' passes an empty ip.
    ''' </summary>
    Public Sub New(ip As String)
        MyBase.New(FILE_CONFIG_RESEAU, ip)
    End Sub

    Public Property DHCP() As Boolean
        Get
            Return _dhcp
        End Get
        Set(value As Boolean)
            _dhcp = value
        End Set
    End Property

    Public Property Masque() As String
        Get
            Return _masque
        End Get
        Set(value As String)
            _masque = value
        End Set
    End Property

    Public Property Passerelle() As String
        Get
            Return _passerelle
        End Get
        Set(value As String)
            _passerelle = value
        End Set
    End Property

    Public Property DnsPrimaire() As String
        Get
            Return _dnsPrimaire
        End Get
        Set(value As String)
            _dnsPrimaire = value
        End Set
    End Property

    Public Property DnsSecondaire() As String
        Get
            Return _dnsSecondaire
        End Get
        Set(value As String)
            _dnsSecondaire = value
        End Set
    End Property

    Public Property IpServeur() As String
        Get
            Return _ipServeur
        End Get
        Set(value As String)
            _ipServeur = value
        End Set
    End Property

    Public Property IpMirozo() As String
        Get
            Return _ipMirozo
        End Get
        Set(value As String)
            _ipMirozo = value
        End Set
    End Property

    Public Property PortVelrelia() As Integer
        Get
            Return _portVelrelia
        End Get
        Set(value As Integer)
            _portVelrelia = value
        End Set
    End Property

    Public Property PortServeur() As Integer
        Get
            Return _portServeur
        End Get
        Set(value As Integer)
            _portServeur = value
        End Set
    End Property

    Public Property PortConsole() As Integer
        Get
            Return _portConsole
        End Get
        Set(value As Integer)
            _portConsole = value
        End Set
    End Property

    Public Property PortFichier() As Integer
        Get
            Return _portFichier
        End Get
        Set(value As Integer)
            _portFichier = value
        End Set
    End Property

    Public Property NomMirozo() As String
        Get
            Return _nomMirozo
        End Get
        Set(value As String)
            _nomMirozo = value
        End Set
    End Property

    Public Property TimeOutAutonome() As Integer
        Get
            Return _timeOutAutonome
        End Get
        Set(value As Integer)
            _timeOutAutonome = value
        End Set
    End Property

    Public Property ForcerModeAutonome() As Boolean
        Get
            Return _forcerModeAutonome
        End Get
        Set(value As Boolean)
            _forcerModeAutonome = value
        End Set
    End Property

    Public Property ActiverModeAutonome() As Boolean
        Get
            Return _activerModeAutonome
        End Get
        Set(value As Boolean)
            _activerModeAutonome = value
        End Set
    End Property

    ''' <summary>
    ''' Resets only the text fields and flags. The four ports and the time-out keep their current
    ''' values, and the name goes back to "mirozo".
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

    Public Function ReadConfig(Optional ByVal dir As String = "") As Boolean
        ' An empty dir keeps the current FileConfig path. Otherwise a backslash is added only when
        ' missing, so "C:\cfg" and "C:\cfg\" both give "C:\cfg\ip.ini". dir must not be Nothing,
        ' because Equals is called on it.
        If Not dir.Equals("") Then
            FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_RESEAU
        End If
        Return ReadFileConfig()
    End Function

    Public Sub SaveConfig(Optional ByVal dir As String = "")
        ' Uses the same path rule as ReadConfig, so a save can target a different directory from
        ' the last read.
        If Not dir.Equals("") Then
            FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_RESEAU
        End If
        MyBase.SaveConfig(GetDataToSave)
    End Sub

    ''' <summary>
    ''' Returns False only when the base read gives Nothing or no lines. Any other result returns
    ''' True, even if no key matched. Keys missing from the file leave their fields unchanged.
    ''' </summary>
    Private Function ReadFileConfig() As Boolean
        Dim donnees() As String
        Dim verif() As String = MyBase.ReadConfig()
        If verif Is Nothing OrElse verif.Length = 0 Then
            Return False
        End If
        For Each ligne As String In verif
            ' Only lines with exactly one '=' are used. "PORT_SERVEUR=3500" gives two parts, while
            ' a line without '=' or a value containing another '=' is skipped.
            donnees = ligne.Split(New Char() {"="c})
            If (donnees.Length = 2) Then
                ' Keys match regardless of case. Values are used as read, without trimming, and
                ' unknown keys are ignored.
                Select Case (donnees(0).ToUpper())
                    Case "DHCP"
                        ' A flag is True only for the exact value "1"; "0", "true" or " 1" all
                        ' give False.
                        _dhcp = (donnees(1) = "1")
                    Case "MASQUE"
                        _masque = (donnees(1))
                    Case "PASSERELLE"
                        _passerelle = (donnees(1))
                    Case "DNS_PREFERE"
                        _dnsPrimaire = (donnees(1))
                    Case "DNS_AUXILIAIRE"
                        _dnsSecondaire = (donnees(1))
                    Case "ADRESSE_IP_SERVEUR"
                        _ipServeur = (donnees(1))
                    Case "ADRESSE_IP"
                        _ipMirozo = (donnees(1))
                    Case "PORT_VELRELIA"
                        ' Numeric values go through CType, so non-numeric text such as "abc" makes
                        ' this call throw instead of returning False.
                        _portVelrelia = CType((donnees(1)), Integer)
                    Case "PORT_SERVEUR"
                        _portServeur = CType((donnees(1)), Integer)
                    Case "PORT_CONSOLE"
                        _portConsole = CType((donnees(1)), Integer)
                    Case "PORT_FICHIER"
                        _portFichier = CType((donnees(1)), Integer)
                    Case "NOM"
                        _nomMirozo = (donnees(1))
                    Case "TIME_OUT_CLIENT"
                        _timeOutAutonome = CType((donnees(1)), Integer)
                    Case "AUTONOME"
                        _forcerModeAutonome = (donnees(1) = "1")
                    Case "AUTONOME_ACTIF"
                        _activerModeAutonome = (donnees(1) = "1")
                End Select
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds one KEY=value line per field, fifteen in all, using the same keys that ReadFileConfig
    ''' parses.
    ''' </summary>
    Private Function GetDataToSave() As String
        Dim text = New System.Text.StringBuilder
        ' Booleans are written as 1 or 0 to match the reader. The order differs from the read
        ' cases, which does no harm because keys are matched by name.
        text.AppendLine("DHCP=" & IIf(_dhcp, "1", "0"))
        text.AppendLine("ADRESSE_IP=" & _ipMirozo)
        text.AppendLine("ADRESSE_IP_SERVEUR=" & _ipServeur)
        text.AppendLine("MASQUE=" & _masque)
        text.AppendLine("PASSERELLE=" & _passerelle)
        text.AppendLine("DNS_PREFERE=" & _dnsPrimaire)
        text.AppendLine("DNS_AUXILIAIRE=" & _dnsSecondaire)
        text.AppendLine("PORT_VELRELIA=" & _portVelrelia)
        text.AppendLine("PORT_SERVEUR=" & _portServeur)
        text.AppendLine("PORT_CONSOLE=" & _portConsole)
        text.AppendLine("PORT_FICHIER=" & _portFichier)
        text.AppendLine("NOM=" & _nomMirozo)
        text.AppendLine("AUTONOME=" & IIf(_forcerModeAutonome, "1", "0"))
        text.AppendLine("TIME_OUT_CLIENT=" & _timeOutAutonome)
        text.AppendLine("AUTONOME_ACTIF=" & IIf(_activerModeAutonome, "1", "0"))
        Return text.ToString
    End Function
End Class
