''' <summary>
''' Polls a serial printer for its status and exposes the decoded flags as read-only properties.
''' Refresh, or reading DataChanged, runs InitEtatPrinter. It sends two status requests through
''' GetEtatPrinter and decodes the replies into flags and a comma-joined error text. It then calls
''' EtatChange to compare the flags with the snapshot kept in _htbEtat. The port, the snapshot and
''' the disconnection counter persist across calls, so change detection and disconnection counting
''' work only when one instance is refreshed repeatedly. Every other property just returns what the
''' last refresh stored.
''' </summary>
Public Class EtatPrinterEventArgs
    Inherits EventArgs

    Dim _COMPrinter As Rs232
    Dim _htbEtat As New Hashtable
    ''' <summary>
    ''' Counts consecutive polls with no valid first reply. It is reset on any good reply and again
    ''' once the printer is declared disconnected.
    ''' </summary>
    Dim _cptDeconnexion As Integer = 0

    'Flags déterminant les différents états de l'imprimante
    Dim _BourragePapier As Boolean
    Dim _BoutonFEED As Boolean
    Dim _BoutonPRINT As Boolean
    Dim _ComOk As Boolean = False
    Dim _DataChanged As Boolean = True
    Dim _Erreur As Boolean = False
    Dim _ErreurMsg As String = ""
    Dim _PresenceRouleau As Boolean = False
    Dim _IsOnLine As Boolean = False
    Dim _MoteurEnRotation As Boolean = False
    Dim _PresencePapierEnEntree As Boolean = False
    Dim _PresencePapierEnSortie As Boolean = False

    Sub New(ByVal COM As Rs232)
        _COMPrinter = COM
    End Sub

    ReadOnly Property BourragePapier() As Boolean
        Get
            Return _BourragePapier
        End Get
    End Property

    ReadOnly Property BoutonFEED() As Boolean
        Get
            Return _BoutonFEED
        End Get
    End Property

    ReadOnly Property BoutonPRINT() As Boolean
        Get
            Return _BoutonPRINT
        End Get
    End Property

    ReadOnly Property ComOk() As Boolean
        Get
            Return _ComOk
        End Get
    End Property

    ReadOnly Property DataChanged() As Boolean
        Get
            ' Reading this property queries the printer, waiting up to about a second per request,
            ' and counts as a timer poll, so every other property is updated as well.
            Refresh(True)
            Return _DataChanged
        End Get
    End Property

    ReadOnly Property Erreur() As Boolean
        Get
            Return _Erreur
        End Get
    End Property

    ReadOnly Property ErreurMsg() As String
        Get
            Return _ErreurMsg
        End Get
    End Property

    ReadOnly Property PresenceRouleau() As Boolean
        Get
            Return _PresenceRouleau
        End Get
    End Property

    ReadOnly Property IsOnLine() As Boolean
        Get
            Return _IsOnLine
        End Get
    End Property

    ReadOnly Property MoteurEnRotation() As Boolean
        Get
            Return _MoteurEnRotation
        End Get
    End Property

    ReadOnly Property PresencePapierEnEntree() As Boolean
        Get
            Return _PresencePapierEnEntree
        End Get
    End Property

    ReadOnly Property PresencePapierEnSortie() As Boolean
        Get
            Return _PresencePapierEnSortie
        End Get
    End Property

    ''' <summary>
    ''' The first call stores every flag in _htbEtat and reports a change. Later calls update each
    ''' stored entry that differs, through PropertyChanged. A change in Erreur returns at once, so
    ''' in that call the IsOnline entry is neither compared nor updated.
    ''' </summary>
    Private Function EtatChange() As Boolean

        If _htbEtat.Count = 0 Then
            _htbEtat.Add("PresencePapierEnEntree", _PresencePapierEnEntree)
            _htbEtat.Add("PresenceRouleau", _PresenceRouleau)
            _htbEtat.Add("PresencePapierEnSortie", _PresencePapierEnSortie)
            _htbEtat.Add("BourragePapier", _BourragePapier)
            _htbEtat.Add("MoteurEnRotation", _MoteurEnRotation)
            _htbEtat.Add("BoutonFEED", _BoutonFEED)
            _htbEtat.Add("BoutonPRINT", _BoutonPRINT)
            _htbEtat.Add("Erreur", _Erreur)
            _htbEtat.Add("IsOnline", _IsOnLine)
            Return True
        End If

        Dim bBoolean As Boolean = False
        If PropertyChanged("PresencePapierEnEntree", _PresencePapierEnEntree) Then bBoolean = True
        If PropertyChanged("PresenceRouleau", _PresenceRouleau) Then bBoolean = True
        If PropertyChanged("PresencePapierEnSortie", _PresencePapierEnSortie) Then bBoolean = True
        If PropertyChanged("BourragePapier", _BourragePapier) Then bBoolean = True
        If PropertyChanged("MoteurEnRotation", _MoteurEnRotation) Then bBoolean = True
        If PropertyChanged("BoutonFEED", _BoutonFEED) Then bBoolean = True
        If PropertyChanged("BoutonPRINT", _BoutonPRINT) Then bBoolean = True
        If PropertyChanged("Erreur", _Erreur) Then Return True
        If PropertyChanged("IsOnline", _IsOnLine) Then bBoolean = True

        Return bBoolean
    End Function

    ''' <summary>
    ''' callTimer decides how quickly a missing reply counts as a disconnection: with False the
    ''' first failure is enough, with True only the third in a row.
    ''' </summary>
    Private Sub InitEtatPrinter(ByVal callTimer As Boolean)
        Try
            Dim data1(), data2() As Byte

            ' These are cleared on every poll so the message and error reflect only the current
            ' replies. DataChanged stays False unless the six-byte reply arrives or the printer is
            ' declared disconnected.
            _DataChanged = False
            _ErreurMsg = ""
            _Erreur = False

            If Not _COMPrinter.IsOpen Then
                ' This throws into the Catch below, which only logs, so for that poll Erreur stays
                ' False and ErreurMsg stays empty.
                Throw New Exception("Port COM " & _COMPrinter.Port & " imprimante fermé")
            End If

            'Lecture de l'état principal de l'imprimante
            data1 = GetEtatPrinter(New Byte() {&H10, &H4, &H1})
            ' A reply whose first byte is 0 is treated like no reply. Bit &H8 set means offline,
            ' which also sets the "hors service" error.
            If Not data1 Is Nothing AndAlso data1.Length > 0 AndAlso data1(0) > 0 Then
                _IsOnLine = (data1(0) And &H8S) = 0
                _ComOk = True
                _cptDeconnexion = 0

                If Not _IsOnLine And (data1(0) And &H8S) = &H8S Then
                    _ErreurMsg = "Imprimante hors service"
                    _Erreur = True
                End If

                'Lecture des erreurs liés à l'imprimante
                data2 = GetEtatPrinter(New Byte() {&H10, &H4, &H14})
                ' The detailed status is decoded only when exactly six bytes come back. Otherwise
                ' the paper and button flags keep their earlier values and no change is computed.
                If Not data2 Is Nothing AndAlso data2.Length = 6 Then
                    ' Paper at the entry and the roll count as present when their bit is clear;
                    ' paper at the exit counts as present when its bit is set.
                    _PresencePapierEnEntree = (data2(2) And &H1S) = &H0S
                    _PresenceRouleau = (data2(2) And &H4S) = &H0S
                    _PresencePapierEnSortie = (data2(2) And &H20S) = &H20S

                    _BourragePapier = (data2(3) And &H2S) = &H2S
                    _MoteurEnRotation = (data2(3) And &H8S) = &H8S
                    _BoutonFEED = (data2(3) And &H20S) = &H20S
                    _BoutonPRINT = (data2(3) And &H40S) = &H40S

                    ' Each problem is appended after a ", " separator; high temperature plus end
                    ' of roll gives "température élevée, fin de rouleau". High temperature, high
                    ' voltage and end of roll only add text, while missing paper, jam, cutter, RAM
                    ' and EEPROM also set Erreur.
                    If (data2(4) And &H1S) = &H1S Then _ErreurMsg &= IIf(_ErreurMsg = "", "", ", ") & "température élevée"
                    If (data2(4) And &H8S) = &H8S Then _ErreurMsg &= IIf(_ErreurMsg = "", "", ", ") & "tension d'alimentation élevée"
                    If Not _PresenceRouleau Then _ErreurMsg &= IIf(_ErreurMsg = "", "", ", ") & "fin de rouleau"
                    If Not _PresencePapierEnEntree Then
                        _ErreurMsg &= IIf(_ErreurMsg = "", "", ", ") & "plus de papier"
                        _Erreur = True
                    End If
                    If _BourragePapier Then
                        _ErreurMsg &= IIf(_ErreurMsg = "", "", ", ") & "bourrage papier"
                        _Erreur = True
                    End If

                    If (data2(5) And &H1S) = &H1S Then
                        _ErreurMsg &= IIf(_ErreurMsg = "", "", ", ") & "erreur sur coupe papier"
                        _Erreur = True
                    End If
                    If (data2(5) And &H4S) = &H4S Then
                        _ErreurMsg &= IIf(_ErreurMsg = "", "", ", ") & "RAM imprimante en erreur"
                        _Erreur = True
                    End If
                    If (data2(5) And &H8S) = &H8S Then
                        _ErreurMsg &= IIf(_ErreurMsg = "", "", ", ") & "EEPROM imprimante en erreur"
                        _Erreur = True
                    End If

                    ' Any error forces IsOnLine to False, even if the first reply said the printer
                    ' was online.
                    If _Erreur Then _IsOnLine = False

                    _DataChanged = EtatChange()
                End If
            Else
                ' With callTimer True, the first and second consecutive failures only raise the
                ' counter. The third sets the not-connected error, zeroes the counter and clears
                ' the flags.
                _cptDeconnexion += 1

                If Not callTimer OrElse _cptDeconnexion >= 3 Then
                    _ErreurMsg = "Imprimante non connectée"
                    _Erreur = True
                    _ComOk = False
                    _cptDeconnexion = 0
                    ResetEtat()
                End If
            End If

        Catch ex As Exception
            Console.WriteLine("(InitEtatPrinter) " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the command, then calls Read(6) repeatedly until data arrives or about one second has
    ''' passed; read errors are logged and the loop retries. It returns the first non-empty
    ''' InputStream without checking its length, or Nothing on timeout.
    ''' </summary>
    Private Function GetEtatPrinter(ByVal command() As Byte) As Byte()

        Dim data() As Byte
        Dim dtStart As Date = Date.Now

        _COMPrinter.Write(command)
        Do
            Try
                _COMPrinter.Read(6)
                data = _COMPrinter.InputStream
                If Not data Is Nothing AndAlso data.Length > 0 Then Return data

            Catch ex As Exception
                Console.WriteLine("GetStatusPrinter : " & ex.Message)
            End Try

        Loop While Date.Now <= dtStart.AddSeconds(1)

        Return Nothing

    End Function

    ''' <summary>
    ''' Compares Value with the entry stored under Name. On a match it returns False; otherwise it
    ''' stores Value and returns True.
    ''' </summary>
    Private Function PropertyChanged(ByVal Name As String, ByVal Value As Object) As Boolean
        If TypeOf (Value) Is Boolean AndAlso _htbEtat(Name) = CBool(Value) Then
            Return False
        ElseIf TypeOf (Value) Is String AndAlso _htbEtat(Name) = CStr(Value) Then
            Return False
        End If

        _htbEtat(Name) = Value
        Return True
    End Function

    Public Sub Refresh(Optional ByVal callTimer As Boolean = False)
        ' Does nothing when no port was supplied. Timer polls pass True so that short dropouts are
        ' tolerated.
        If Not _COMPrinter Is Nothing Then InitEtatPrinter(callTimer)
    End Sub

    ''' <summary>
    ''' Clears the state flags but leaves Erreur, ErreurMsg and ComOk untouched, then recomputes
    ''' DataChanged against the snapshot.
    ''' </summary>
    Public Sub ResetEtat()
        _IsOnLine = False
        _PresencePapierEnEntree = False
        _PresenceRouleau = False
        _PresencePapierEnSortie = False
        _BourragePapier = False
        _MoteurEnRotation = False
        _BoutonFEED = False
        _BoutonPRINT = False
        _DataChanged = EtatChange()
    End Sub

End Class
