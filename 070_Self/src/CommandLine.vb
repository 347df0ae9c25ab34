' Turns the process's command-line arguments into mode flags and the name of the configuration
' file to load. All parsing happens once, in the constructor. Switches are found by exact,
' case-sensitive match anywhere in the argument array. Only -evrotec takes a value, which GetArg
' reads from the argument that follows it. -help, and -m without -evrotec, both end the process.
' Unless -m is given, a check for other running copies follows the parsing. ModePointage, ModeTest
' and ForceMultiPassage stay writable, so startup code can change them after parsing.
Imports VELRELIA.Environnement

Public Class CommandLine

#Region " Variables privées "
    Private _ModePointage As Boolean = False
    Private _ModeTest As Boolean = False
    Private _MultiInstance As Boolean = False
    ''' <summary>
    ''' Stays empty unless -evrotec is followed by a numeric argument.
    ''' </summary>
    Private _NumEvrotec As String = ""
    ''' <summary>
    ''' The configuration name handed to the global configuration loader at startup.
    ''' </summary>
    Private _FileEVROTEC As String = "EVROTEC"
    Private _ForceMultiPassage As Boolean = False
#End Region

#Region " Propriétés publiques "
    Public Property ModePointage() As Boolean
        Get
            Return _ModePointage
        End Get
        Set(ByVal Value As Boolean)
            _ModePointage = Value
        End Set
    End Property

    Public Property ModeTest() As Boolean
        Get
            Return _ModeTest
        End Get
        Set(ByVal Value As Boolean)
            _ModeTest = Value
        End Set
    End Property

    Public ReadOnly Property MultiInstance() As Boolean
        Get
            Return _MultiInstance
        End Get
    End Property

    Public ReadOnly Property NumEvrotec() As String
        Get
            Return _NumEvrotec
        End Get
    End Property

    Public ReadOnly Property FileEVROTEC() As String
        Get
            Return _FileEVROTEC
        End Get
    End Property

    Public Property ForceMultiPassage() As Boolean
        Get
            Return _ForceMultiPassage
        End Get
        Set(ByVal Value As Boolean)
            _ForceMultiPassage = Value
        End Set
    End Property
#End Region

#Region " Constructeurs  "
    Public Sub New()

        ' Element 0 is the program path, so Length > 1 means at least one real argument was given.
        Dim CmdLine As String() = Environment.GetCommandLineArgs()

        Dim EvrotecSpecified As Boolean

        If CmdLine.Length > 1 Then
            ' Checked first and ended with End, so -help wins over every other switch and nothing
            ' after it runs.
            If Array.IndexOf(CmdLine, "-help") <> -1 Then
                ShowHelp()
                End
            End If
            If Array.IndexOf(CmdLine, "-evrotec") <> -1 Then
                ' Example: "-evrotec 3" gives "evrotec3", while "-evrotec" alone or "-evrotec -m" gives "evrotec".
                ' Without -evrotec the name stays "EVROTEC".
                _FileEVROTEC = "evrotec"
                Dim NumEvrotec As String = GetArg(CmdLine, "-evrotec", "evrotec")
                ' A value that is not numeric, such as a following switch, is ignored and leaves
                ' the name unsuffixed.
                If IsNumeric(NumEvrotec) Then
                    _FileEVROTEC &= NumEvrotec
                    _NumEvrotec = NumEvrotec
                End If
                EvrotecSpecified = True
            End If
            If Array.IndexOf(CmdLine, "-m") <> -1 Then
                ' EvrotecSpecified is set before this check, so -m and -evrotec may appear in either
                ' order.
                If Not EvrotecSpecified Then
                    MessageBox.Show("Paramètre [-evrotec] en ligne de commande manquant.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If
                _MultiInstance = True
            End If
            ' -p turns pointage on without forced multiple passages.
            If Array.IndexOf(CmdLine, "-p") <> -1 Then
                _ModePointage = True
                _ForceMultiPassage = False
            End If
            If Array.IndexOf(CmdLine, "-t") <> -1 Then
                _ModeTest = True
            End If
            ' Checked after -p, so when both -p and -pf are given ForceMultiPassage ends True.
            If Array.IndexOf(CmdLine, "-pf") <> -1 Then
                _ModePointage = True
                _ForceMultiPassage = True
            End If
        End If
        If Not _MultiInstance Then
            ' The current process always shares this assembly name, so a count above 1 means
            ' another copy is running.
            If Diagnostics.Process.GetProcessesByName(My.Application.Info.AssemblyName).Length > 1 Then
                Application.Exit()
            End If
        End If
    End Sub
#End Region

#Region " Méthodes privées "
    ''' <summary>
    ''' Returns the trimmed argument that follows the first occurrence of ValueToFind. If
    ''' ValueToFind is missing or is the last argument, it returns DefautValue. For { "Self.exe",
    ''' "-evrotec", " 3 " } it returns "3". The following argument is returned even when it is
    ''' another switch.
    ''' </summary>
    Private Function GetArg(ByVal Args As String(), ByVal ValueToFind As String, ByVal DefautValue As String) As String
        Dim Index As Integer = 0
        Dim res As String = String.Empty

        Index = Array.IndexOf(Args, ValueToFind)
        If Index > -1 Then
            If Args.Length > Index + 1 Then
                res = Args(Index + 1).Trim
                Return res
            End If
        End If
        Return DefautValue
    End Function

    ''' <summary>
    ''' Builds the usage text line by line and shows it in an information box; the caller ends the
    ''' process afterwards.
    ''' </summary>
    Private Sub ShowHelp()
        Dim txt As String = "Self.exe -evrotec [NumEVROTEC] -m" & vbCrLf
        txt &= StrDup(40, "=") & vbCrLf & vbCrLf
        txt &= "-evrotec [NumEvrotec] : Charge le fichier Evrotec spécifié. " & vbCrLf
        txt &= "                        Si [NumEvrotec] est null ou n'est pas numérique, evrotec.cfg est chargé" & vbCrLf & vbCrLf
        txt &= "-m                   : Fonctionnement en mode multi-instance." & vbCrLf
        txt &= "                         Le mode semi-temps n'est pas géré." & vbCrLf
        txt &= "                         Dans ce mode, il faut impérativement :    " & vbCrLf
        txt &= "                         - désactiver la synchro dans EVROTEC (travail en direct sur la base)" & vbCrLf
        txt &= "                         - spécifier le paramètre -evrotec" & vbCrLf & vbCrLf
        txt &= "-p                   : Fonctionnement en mode pointage." & vbCrLf & vbCrLf
        txt &= "-pf                  : Fonctionnement en mode pointage, avec forçage des passages multiples." & vbCrLf & vbCrLf
        txt &= "-t                   : Fonctionnement en mode test." & vbCrLf & vbCrLf

        MessageBox.Show(txt, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region

End Class
