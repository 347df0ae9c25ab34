''' <summary>
''' Reads the process's command-line arguments once, in the constructor, and exposes the chosen
''' configuration file name and the multi-instance flag as read-only properties. The constructor
''' checks the -evrotec option in both spellings and uses GetArg to take the argument after it as
''' the file number. It then handles -m and -help, and either of them can end the process. Unless
''' multi-instance mode was set, this process ends at construction when another copy with the same
''' assembly name is already running.
''' </summary>
Public Class CommandLine

    '   -evrotec [Num]      : Charge le fichier Evrotec Num (evrotec.cfg par défaut)
    '   -m              : Multi-Instance

    Private _MultiInstance As Boolean = False
    ''' <summary>
    ''' Stays "EVROTEC" when no -evrotec option is given.
    ''' </summary>
    Private _FileEVROTEC As String = "EVROTEC"

    Public Sub New()

        Dim Args() As String = System.Environment.GetCommandLineArgs()
        Dim _ParamEVROTEC As Boolean
        Dim StrNumEVROTEC As String

        ' GetCommandLineArgs puts the executable path at index 0, so a length above 1 means at
        ' least one real argument was given.
        If Args.Length > 1 Then

            If Array.IndexOf(Args, "-evrotec") <> -1 Then
                _FileEVROTEC = "evrotec"
                ' "-evrotec 3" gives "evrotec3"; with no number or a non-numeric one, only "evrotec" is kept.
                StrNumEVROTEC = GetArg(Args, "-evrotec", "evrotec")
                ' IsNumeric also accepts text such as "1.5", which is appended as it stands,
                ' giving "evrotec1.5".
                If IsNumeric(StrNumEVROTEC) Then _FileEVROTEC &= StrNumEVROTEC
                _ParamEVROTEC = True
            End If

            ' Array.IndexOf is case-sensitive, so each spelling needs its own check. If both are
            ' given, -EVROTEC wins.
            If Array.IndexOf(Args, "-EVROTEC") <> -1 Then
                _FileEVROTEC = "evrotec"
                StrNumEVROTEC = GetArg(Args, "-EVROTEC", "evrotec")
                If IsNumeric(StrNumEVROTEC) Then _FileEVROTEC &= StrNumEVROTEC
                _ParamEVROTEC = True
            End If

            ' -m without -evrotec stops the process.
            If Array.IndexOf(Args, "-m") <> -1 Then ' multi-instance
                If Not _ParamEVROTEC Then
                    MessageBox.Show("Paramètre [-evrotec] en ligne de commande manquant.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End
                End If
                _MultiInstance = True
            End If

            ' -help is checked after -m, so -m without -evrotec stops with the error before the
            ' help can be shown.
            If Array.IndexOf(Args, "-help") <> -1 Then
                ShowHelp()
                End
            End If

        End If

        ' Une seule instance --> On force l'exit du processus
        If Not _MultiInstance Then
            ' The count includes this process, so more than one match means another copy with the
            ' same assembly name is already running, and End stops this one.
            If Process.GetProcessesByName(My.Application.Info.AssemblyName).Length > 1 Then
                Application.Exit()
                End
            End If
        End If

    End Sub

    Public ReadOnly Property MultiInstance() As Boolean
        Get
            Return _MultiInstance
        End Get
    End Property

    Public ReadOnly Property FileEVROTEC() As String
        Get
            Return _FileEVROTEC
        End Get
    End Property

    ''' <summary>
    ''' Returns the trimmed argument right after the first exact match of ValueToFind, or
    ''' DefautValue when the option is absent or is the last argument.
    ''' </summary>
    Private Function GetArg(ByVal Args() As String, ByVal ValueToFind As String, ByVal DefautValue As String) As String

        Dim intIdx As Integer = 0
        Dim strValue As String = String.Empty

        intIdx = Array.IndexOf(Args, ValueToFind)
        If intIdx > -1 AndAlso Args.Length > intIdx + 1 Then
            strValue = Args(intIdx + 1).Trim
            Return strValue
        End If
        Return DefautValue

    End Function

    Private Sub ShowHelp()

        Dim StrMsg As String

        StrMsg = "Centrale.exe -evrotec [NumEVROTEC] -m" & vbCrLf
        ' StrDup draws a 40-character rule of equal signs under the usage line.
        StrMsg &= StrDup(40, "=") & vbCrLf & vbCrLf
        StrMsg &= "-evrotec [NumEvrotec] : Charge le fichier Evrotec spécifié. " & vbCrLf
        StrMsg &= "                        Si [NumEvrotec] est null ou n'est pas numérique, evrotec.cfg est chargé" & vbCrLf & vbCrLf
        StrMsg &= "-m                   : Fonctionnement en mode multi-instance." & vbCrLf
        StrMsg &= "                        L'écoute des messages en provenance du service LorbeVo," & vbCrLf
        StrMsg &= "                        sont gérés uniquement sur la 1ère instance." & vbCrLf
        StrMsg &= "                        Dans ce mode, il faut impérativement :    " & vbCrLf
        StrMsg &= "                         - désactiver la synchro dans EVROTEC (travail en direct sur la base)" & vbCrLf
        StrMsg &= "                         - spécifier le paramètre -evrotec" & vbCrLf

        MessageBox.Show(StrMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

End Class
