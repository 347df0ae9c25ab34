''' <summary>
''' Builds and parses framed serial messages laid out as STX (2), function code CF, sub-function
''' code CSF, two-byte big-endian length, data, an XOR checksum of the data, and ETX (3). GetBytes
''' and GetDatas build outgoing frames from the send codes. ReceiveBytes feeds incoming bytes
''' through a state machine kept in etape, so one frame may arrive over several calls. At ETX the
''' frame goes either to TraitementErreur, which fills ErrorMessage and IsErreur, or to SetMateriel,
''' which picks an object for Materiel from the received codes and sets EndCommande. COMTransparent
''' is one such object, built from a received "T"/"C" frame or used to send one.
''' </summary>
Public Class Commande

    ''' <summary>
    ''' Set only by TraitementErreur, and only for the timeout and file sub-codes; every other error
    ''' leaves AUCUN.
    ''' </summary>
    Public  Enum EnumErrorCode
        AUCUN = 0
        TIME_OUT = 1
        FICHIER_INEXISTANT = 2
        FICHIER_EXISTANT = 3

    End Enum
    ''' <summary>
    ''' Data length decoded from the two LEN bytes; step 5 compares _Message length against it to
    ''' know when the data ends.
    ''' </summary>
    Private lenMessageReceive As Integer
    ''' <summary>
    ''' Receive step kept between ReceiveBytes calls: 0 waits for STX, then 1 CF, 2 CSF, 3 LEN high,
    ''' 4 LEN low, 5 data, 6 CRC, 7 ETX.
    ''' </summary>
    Private etape As Short = 0

    ''' <summary>
    ''' When FICHIER or REBOOT, step 1 of ReceiveBytes treats the first byte after STX as the CSF,
    ''' because such frames carry no CF byte.
    ''' </summary>
    Private _Fonction As EnumFonction = EnumFonction.AUCUNE
    Public Property Fonction() As EnumFonction
        Get
            Return _Fonction
        End Get
        Set(ByVal value As EnumFonction)
            _Fonction = value
        End Set
    End Property

    ''' <summary>
    ''' Result of SetMateriel: a subclass built from this instance, this instance itself for "l" and
    ''' "o", or Nothing for unknown codes.
    ''' </summary>
    Private _Materiel As Commande
    Public Property Materiel() As Commande
        Get
            Return _Materiel
        End Get
        Set(ByVal value As Commande)
            _Materiel = value
        End Set
    End Property

    ''' <summary>
    ''' Chr(0) means no function was sent, which turns off the reply-code check at receive step 1.
    ''' </summary>
    Private _CfSend As Char = Chr(0)
    Protected Friend Property CfSend() As Char
        Get
            Return _CfSend
        End Get
        Set(ByVal value As Char)
            _CfSend = value
        End Set
    End Property

    Private _CsfSend As Char = Chr(0)
    Protected Friend Property CsfSend() As Char
        Get
            Return _CsfSend
        End Get
        Set(ByVal value As Char)
            _CsfSend = value
        End Set
    End Property

    ''' <summary>
    ''' Besides the received byte, ReceiveBytes stores "E" here on a local fault ("E"/"3" for a bad
    ''' checksum, "E"/"4" for a missing ETX), and ConvertToMinuscule may lowercase it.
    ''' </summary>
    Private _CfReceive As Char
    Protected Friend ReadOnly Property CfReceive() As Char
        Get
            Return _CfReceive
        End Get

    End Property
    Private _CsfReceive As Char
    Protected Friend ReadOnly Property CsfReceive() As Char
        Get
            Return _CsfReceive
        End Get

    End Property

    ''' <summary>
    ''' Set True by TraitementErreur and by most SetMateriel branches; callers read it to know the
    ''' exchange is over.
    ''' </summary>
    Private _EndCommande As Boolean = False

    Public Property EndCommande() As Boolean
        Get
            Return _EndCommande
        End Get
        Set(ByVal value As Boolean)
            _EndCommande = value
        End Set
    End Property

    Private _ErrorCode As EnumErrorCode = EnumErrorCode.AUCUN
    Public ReadOnly Property ErrorCode() As EnumErrorCode
        Get
            Return _ErrorCode
        End Get
    End Property

    Private _ErrorMessage As String = ""
    Public Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
        Set(ByVal value As String)
            _ErrorMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Cleared at each STX and by GetDatas; TraitementErreur sets it but clears it again for
    ''' sub-codes it treats as non-fatal.
    ''' </summary>
    Private _IsErreur As Boolean = False

    Public Property IsErreur() As Boolean
        Get
            Return _IsErreur
        End Get
        Set(ByVal value As Boolean)
            _IsErreur = value
        End Set
    End Property

    ''' <summary>
    ''' Data bytes turned into characters one per byte, so its length counts received data bytes.
    ''' </summary>
    Private _Message As String = ""

    Public ReadOnly Property GetMessage() As String
        Get
            Return _Message
        End Get

    End Property

    ''' <summary>
    ''' Raw data bytes of the current frame, recreated at each STX; the checksum and the
    ''' COMTransparent payload checks read it.
    ''' </summary>
    Private _MessageBytes As List(Of Byte)
    Public Property GetMessageBytes() As List(Of Byte)
        Get
            Return _MessageBytes
        End Get
        Set(ByVal value As List(Of Byte))
            _MessageBytes = value
        End Set
    End Property
    Public Enum EnumFonction
        AUCUNE = 0
        AFFICHEUR = 1
        BADGE = 2
        BATTERIE = 3
        ENTREE = 4
        VERSION = 5
        SORTIE = 6
        BANDEAU_LED = 7
        DATE_HEURE = 8
        CARTE_OUBLIEE = 9
        ARRET_SERVICE = 10
        LECTEUR_LORDALIN = 11
        REBOOT = 12
        DAP_TOURNIQUET = 13
        TRANSPARENT = 14
        MODE_TEST = 15
        LED_WS = 16
        INFOS_SYSTEM = 17
        FICHIER = 18
        ETAT_DAP = 19
    End Enum

   
    Private _EventProgress As Boolean = False
    Public Property EventProgress() As Boolean
        Get
            Return _EventProgress
        End Get
        Set(ByVal value As Boolean)
            _EventProgress = value
        End Set
    End Property

    Private _EventReceive As Boolean = True
    Public Property EventReceive() As Boolean
        Get
            Return _EventReceive
        End Get
        Set(ByVal value As Boolean)
            _EventReceive = value
        End Set
    End Property
    Sub New()

    End Sub
    ''' <summary>
    ''' Sub-function code defaults to Chr(0).
    ''' </summary>
    Sub New(ByVal codeFonction As Char)
        Me.New(codeFonction, Chr(0))
    End Sub
    ''' <summary>
    ''' Stores the codes that GetBytes sends and that receive step 1 checks the reply against.
    ''' </summary>
    Sub New(ByVal codeFonction As Char, ByVal codeSousFonction As Char)
        _CfSend = codeFonction
        _CsfSend = codeSousFonction
    End Sub
    ''' <summary>
    ''' Default payload is the single byte 48, ASCII "0".
    ''' </summary>
    Private Function GetDatas(ByVal cf As Char, ByVal csf As Char) As Byte()
        Return GetDatas(cf, csf, New Byte() {48})
    End Function
    ''' <summary>
    ''' Assembles one frame; for example cf "V", csf "0" and msg {48} give 2, 86, 48, 0, 1, 48, 48,
    ''' 3, with the checksum equal to 48 because it is the XOR of one byte. Convert.ToByte throws
    ''' OverflowException for a code above 255.
    ''' </summary>
    Protected Friend Function GetDatas(ByVal cf As Char, ByVal csf As Char, ByVal msg As Byte()) As Byte()
        _IsErreur = False
        ' An empty payload is replaced by "0", so a built frame never declares length zero.
        If msg.Length = 0 Then
            msg = New Byte() {48}
        End If
        Dim sizeDatas As Integer = msg.Length
        Dim dataToSend As List(Of Byte) = New List(Of Byte)()

        dataToSend.Add(2) 'STX
        dataToSend.Add(Convert.ToByte(cf)) 'CF
        dataToSend.Add(Convert.ToByte(csf)) 'CSF
        ' Length is split big-endian and masked to 16 bits: 300 gives 300 And 65280 = 256, shifted
        ' to 1, then 300 And 255 = 44.
        dataToSend.Add((sizeDatas And 65280) >> 8) 'LEN
        dataToSend.Add(sizeDatas And 255) 'LEN
        dataToSend.AddRange(msg) 'DATA
        ' Checksum covers only the data bytes, not the codes or the length.
        dataToSend.Add(GetCRC(msg)) ' CRC
        dataToSend.Add(3) 'ETX
        ' For CF "F" the CF byte at index 1 is dropped, leaving STX, CSF, LEN; ReceiveBytes
        ' expects the same layout when Fonction is FICHIER or REBOOT.
        If cf = "F" Then
            dataToSend.RemoveAt(1)
        End If
        Return dataToSend.ToArray()

    End Function

    ''' <summary>
    ''' XOR of every byte; an empty array gives 0, and {49, 50} gives 3.
    ''' </summary>
    Private Function GetCRC(ByVal datas As Byte()) As Byte

        Dim crc As Byte = 0

        For i As Integer = 0 To datas.Length - 1
            crc = crc Xor datas(i)
        Next
        Return crc
    End Function

    ''' <summary>
    ''' Chooses the object for a good frame from the received CF, then the CSF. Uppercase branches
    ''' usually call ConvertToMinuscule, so the chosen object's send codes become the lowercase
    ''' reply codes. "a" and the Fichier decode path return before EndCommande is set.
    ''' </summary>
    Private Sub SetMateriel()
        Select Case (_CfReceive)
            Case "A"
                _Fonction = EnumFonction.ARRET_SERVICE
            Case "a"
                Exit Sub
            Case "B", "b"
                _Materiel = New Batterie(Me)
                Me.ConvertToMinuscule()

            Case "C" 'Piece OK à imprimer ou ticket bloqué
                ' For CSF "C" the data gets the prefix "1;" before Badge reads it.
                If _CsfReceive = "C" Then
                    _Message = "1;" & _Message
                End If
                _Materiel = New Badge(Me)
                Me.ConvertToMinuscule()
            Case "d"
                ' Sub-codes "a" and "r" give DapTourniquet; any other sub-code under "d" gives
                ' EtatDap.
                If _CsfReceive = "a" OrElse _CsfReceive = "r" Then
                    _Materiel = New DapTourniquet(Me)
                ElseIf _CfReceive = "d" Then
                    _Materiel = New EtatDap(Me)
                End If
            Case "D"
                If _CsfReceive = "D" OrElse _CsfReceive = "E" Then
                    _Materiel = New EtatDap(Me)
                    Me.ConvertToMinuscule()
                ElseIf _CsfReceive = "A" Then
                    _Materiel = New DapTourniquet(Me)
                    Me.ConvertToMinuscule()
                End If

            Case "F", "f"
                If _CsfReceive = "N" Then
                    _Fonction = EnumFonction.FICHIER
                    _Materiel = New Fichier(Me)
                    Me.ConvertToMinuscule()
                ElseIf _CsfReceive = "b" Then
                    _Materiel = New Reboot(Me)
                Else
                    ' Casts this instance to Fichier, so it needs one; any other type makes CType
                    ' throw InvalidCastException.
                    _Materiel = CType(Me, Fichier).DecodeTrame()
                    Exit Sub
                End If
            Case "G", "g"
                If _CsfReceive = "1" OrElse _CsfReceive = "2" OrElse _CsfReceive = "3" Then
                    If _CfReceive = "G" Then
                        _Materiel = New LecteurLordalin(Me)
                        _Fonction = EnumFonction.LECTEUR_LORDALIN
                        Me.ConvertToMinuscule()
                    ElseIf _CfReceive = "g" Then
                        _Materiel = New LecteurLordalin(Me)
                    End If
                End If
            Case "h"
                If _CsfReceive = "g" Then
                    _Materiel = New DateHeure(Me)
                End If

            Case "I", "i" ' clavier
                _Materiel = New Entree(Me)
                Me.ConvertToMinuscule()
            Case "J"
                If _CsfReceive = "F" Then
                    _Fonction = EnumFonction.MODE_TEST
                    _Materiel = New ModeTest(Me)
                    Me.ConvertToMinuscule()
                End If
            ' No separate object: the received frame itself is the result.
            Case "l", "o"
                _Materiel = Me
            Case "O" ' RAZ de tous les compteurs BADGe

                _Materiel = New Badge(Me)
            Case "R"
                If _CsfReceive = "B" Then
                    _Fonction = EnumFonction.REBOOT
                    Me.ConvertToMinuscule()
                End If

            Case "S"
                If _CsfReceive = "C" Then
                    _Fonction = EnumFonction.INFOS_SYSTEM
                    _Materiel = New InfosSystem(Me)
                    Me.ConvertToMinuscule()
                End If
            Case "T"
                If _CsfReceive = "C" Then
                    ' Two payload layouts are known, and data byte 0 is the COM number: byte 1 = 2
                    ' with byte 2 "l" or "B", or exactly 7 bytes with bytes 1 and 2 equal to 16
                    ' and 15. Other "T"/"C" payloads leave Materiel as it was but still lowercase
                    ' the codes.
                    If _MessageBytes.Count > 2 AndAlso _MessageBytes(1) = 2 Then
                        If _MessageBytes(2) = Asc("l") OrElse _MessageBytes(2) = Asc("B") Then
                            _Fonction = EnumFonction.TRANSPARENT
                            _Materiel = New COMTransparent(Me)
                        End If
                    End If
                    If _MessageBytes.Count = 7 AndAlso _MessageBytes(1) = 16 AndAlso _MessageBytes(2) = 15 Then
                        _Fonction = EnumFonction.TRANSPARENT
                        _Materiel = New COMTransparent(Me)
                    End If
                    Me.ConvertToMinuscule()
                End If
            Case "v"
                _Materiel = New Version(Me)
            ' Any unknown CF clears both the function and the object, but EndCommande is still set
            ' below.
            Case Else
                _Fonction = EnumFonction.AUCUNE
                _Materiel = Nothing
        End Select
        _EndCommande = True

    End Sub

    ''' <summary>
    ''' Adds 32 only to ASCII A–Z (65–90): "D" (68) becomes "d" (100). It then copies both received
    ''' codes into the send codes, so GetBytes replies with the lowercase pair.
    ''' </summary>
    Private Sub ConvertToMinuscule()
        If (Convert.ToByte(_CfReceive) >= 65) AndAlso (Convert.ToByte(_CfReceive) <= 90) Then
            _CfReceive = Convert.ToChar(Convert.ToByte(_CfReceive) + 32)
        End If
        If (Convert.ToByte(_CsfReceive) >= 65) AndAlso (Convert.ToByte(_CsfReceive) <= 90) Then
            _CsfReceive = Convert.ToChar(Convert.ToByte(_CsfReceive) + 32)
        End If
        _CfSend = _CfReceive
        _CsfSend = _CsfReceive
    End Sub

    ''' <summary>
    ''' Reads erreur as CF, CSF, then data: its first character picks the family, the second is
    ''' badCf, and the next one or two (trimmed) are the detail code. For example "fEG1" gives "f",
    ''' "E", "G1" and sets FICHIER_EXISTANT. A code that matches no case keeps the generic text with
    ''' the raw erreur.
    ''' </summary>
    Private Sub TraitementErreur(ByVal erreur As String, ByVal datas As Byte())
        Dim messageRetour As String = ""
        Dim badCf As String = ""
        Dim badCsf As String = ""
        Dim bad As String = ""
        Dim msgErreur As String = "Erreur de réception: " & erreur
        Dim data As String = ""
        For i As Integer = 0 To datas.Length - 1
            data = data & datas(i) & " "
        Next
        If erreur.Length > 0 Then
            messageRetour = erreur.Substring(0, 1).Trim()
        End If
        If erreur.Length > 1 Then
            badCf = erreur.Substring(1, 1).Trim()
        End If
        ' Takes two characters when there are enough, so "EEMT" gives "MT", while "EE1" gives "1".
        If erreur.Length > 3 Then
            bad = erreur.Substring(2, 2).Trim()
        ElseIf erreur.Length > 2 Then
            bad = erreur.Substring(2, 1).Trim()
        End If

        ' Every call ends the exchange as an error; the "MT", "f"/"E"/"C" and "f"/"E"/"M" cases
        ' then clear IsErreur, so callers go on while ErrorMessage is still filled.
        _EndCommande = True
        _IsErreur = True
        Console.WriteLine("TraitementErreur=" & erreur)
        Select Case messageRetour
            Case "E"
                Select Case badCf
                    Case "E"
                        Select Case bad
                            Case "1"
                                msgErreur = "Erreur mirozo, code fonction mirozo non valide: " & _CfReceive
                            Case "2"
                                msgErreur = "Erreur mirozo, code sous fonction mirozo non valide: " & _CsfReceive
                            Case "3"
                                msgErreur = "Erreur mirozo, CRC incorrect"
                            Case "4"
                                msgErreur = "Erreur mirozo, ETX non reçu"
                            Case "5"
                                msgErreur = "Erreur mirozo, code sous fonction mirozo non valide: " & _CsfReceive
                            Case "T"
                                msgErreur = "Erreur mirozo, TimeOut"
                                _ErrorCode = EnumErrorCode.TIME_OUT
                            Case "MT"
                                msgErreur = "Erreur " & erreur & ", mode TEST activé avec une IP erronée. Changez l'IP locale."
                                _IsErreur = False
                        End Select
                    ' A locally detected bad checksum reaches here: ReceiveBytes sets CF "E" and
                    ' CSF "3", so erreur starts "E3" and badCf is "3".
                    Case "1"
                        msgErreur = "Erreur mirozo, code fonction non valide: " & _CfReceive
                    Case "2"
                        msgErreur = "Erreur mirozo, E2"
                    Case "3"
                        msgErreur = "Erreur mirozo, CRC incorrect"
                    Case "4"
                        msgErreur = "Erreur mirozo, ETX non reçu"
                    Case "5"
                        msgErreur = "Erreur mirozo, erreur d’ouverture ou lors de la récupération de la taille du fichier (nom du fichier erroné…)"
                    Case "6"
                        msgErreur = "Erreur mirozo sur lecture du fichier (lors de la demande data suivante du PC"
                    Case "7"
                        msgErreur = "Erreur mirozo sur création du fichier"
                    Case "8"
                        msgErreur = "Erreur mirozo, sur écriture des datas du fichier"
                    Case "9"
                        msgErreur = "Erreur mirozo, sur fermeture du fichier"
                    Case "A"
                        msgErreur = "Erreur mirozo, TimeOut de réception"
                        _ErrorCode = EnumErrorCode.TIME_OUT
                    Case "T"
                        msgErreur = "Erreur mirozo, TimeOut"
                        _ErrorCode = EnumErrorCode.TIME_OUT
                End Select
            Case "f"
                If badCf.Equals("E") Then
                    Select Case bad
                        Case "1"
                            msgErreur = "Erreur mirozo, lors de l’ouverture ou récupération de la taille du fichier (nom fichier erroné…)"
                        Case "2"
                            msgErreur = "Erreur mirozo sur lecture du fichier (lors de la demande data suivant du PC)"
                        Case "3"
                            msgErreur = "Erreur mirozo sur création du fichier"
                        Case "4"
                            msgErreur = "Erreur mirozo, lors de l'écriture des datas dans le fichier"
                        Case "5"
                            msgErreur = "Erreur mirozo, fichier inexistant ou erreur de fermeture"
                            _ErrorCode = EnumErrorCode.FICHIER_INEXISTANT
                        Case "B"
                            msgErreur = "Erreur mirozo sur ouverture du dossier racine avant exploration"
                        Case "C"
                            msgErreur = "Erreur mirozo sur ouverture du dossier ou fichier (pendant scrutation des dossier/fichier du répertoire)"
                            _IsErreur = False
                        Case "G0"
                            msgErreur = "Erreur mirozo, format de fichier non valide (" & erreur & ")"
                        Case "G1"
                            msgErreur = "Erreur mirozo lors du changement de nom d'un fichier (fichier existant)"
                            _ErrorCode = EnumErrorCode.FICHIER_EXISTANT
                        Case "M"
                            msgErreur = "Erreur mirozo lors de la suppression d'un fichier (fichier inexistant)"
                            _IsErreur = False
                            _ErrorCode = EnumErrorCode.FICHIER_INEXISTANT
                    End Select
                End If
            Case "a"
                Select Case bad
                    Case "1"
                        msgErreur = "Erreur mirozo, longeur de trame incorrecte"
                End Select
            Case "t"
                If badCf.Equals("c") Then
                    Select Case bad
                        Case "1"
                            msgErreur = "Mode TRANSPARENT non configuré"
                        Case "2"
                            msgErreur = "Port COM incorrect (1, 2 ou 3 attendu)"
                    End Select
                End If
            Case "g"
                If badCf.Equals("p") OrElse badCf.Equals("r") Then
                    Select Case bad
                        Case "E1"
                            msgErreur = "Mode LORDALIN non configuré"
                        Case "E2"
                            msgErreur = "Port COM incorrect (1, 2 ou 3 attendu)"
                    End Select
                End If
        End Select
        _ErrorMessage = msgErreur
    End Sub
    ''' <summary>
    ''' Default frame: the send codes with payload "0"; subclasses override it to add their own
    ''' payload.
    ''' </summary>
    Public Overridable Function GetBytes() As Byte()

        Return GetDatas(_CfSend, _CsfSend, New Byte() {48})
    End Function
    ''' <summary>
    ''' Reads the first sizeData bytes and returns True only when a byte at step 7 is ETX; the frame
    ''' is then handled and any later bytes in the buffer are not read. It returns False when the
    ''' frame is incomplete (the state carries over to the next call) or when ETX is missing. With
    ''' initMateriel False, SetMateriel is skipped and Materiel and EndCommande stay unchanged.
    ''' </summary>
    Public Function ReceiveBytes(ByVal datas As Byte(), ByVal sizeData As Integer, Optional ByVal initMateriel As Boolean = True) As Boolean

        Dim tmp As Byte = 0
        Dim crcRecu As Byte

        For i As Integer = 0 To sizeData - 1
            ' Steps are tested from 7 down to 0, so a step set while handling a byte is only
            ' tested on the next byte; each byte advances the state exactly once.
            If (etape = 7) Then
                etape = 0
                If (datas(i) = 3) Then
                    ' Error frames: CF "E", or CF "a" or "f" with CSF "E", or CF "g" with CSF "p"
                    ' or "r" whose data starts with "E".
                    If _CfReceive = "E" OrElse (_CfReceive = "a" AndAlso _CsfReceive = "E") OrElse (_CfReceive = "f" AndAlso _CsfReceive = "E") OrElse (_CfReceive = "g" AndAlso (_CsfReceive = "p" OrElse _CsfReceive = "r") AndAlso _Message.Substring(0, 1).Equals("E")) Then 'GESTION ERREUR
                        WriteConsoleLog("etape=7 receive error _CfReceive=" & _CfReceive & " _Message=" & _Message)
                        TraitementErreur(_CfReceive & _CsfReceive & _Message, datas)
                    Else
                        WriteConsoleLog("ETX Ok _CfReceive=" & Me._CfReceive & " _CsfReceive=" & _CsfReceive & " _Message=" & _Message)
                        _IsErreur = False
                        If (initMateriel) Then
                            SetMateriel()
                        End If
                    End If
                    WriteConsoleLog("etape=7 OK")
                    Return True
                Else
                    ' Any byte other than ETX ends the frame as "E"/"4", returns to waiting for
                    ' STX and stops reading; TraitementErreur is not called for it.
                    _CfReceive = "E"
                    _CsfReceive = "4"
                    WriteConsoleLog("etape=7 ETX manquant")
                    Exit For

                End If
            End If

            If (etape = 6) Then
                ' Recomputes the XOR over the received data; a mismatch records "E"/"3" but still
                ' waits for ETX, so the frame ends in TraitementErreur.
                crcRecu = GetCRC(_MessageBytes.ToArray())
                If (crcRecu <> datas(i)) Then
                    WriteConsoleLog("etape=6 erreur de crc " & crcRecu & "/" & datas(i))
                    etape = 7
                    _CfReceive = "E"
                    _CsfReceive = "3"
                Else
                    etape = 7
                    WriteConsoleLog("etape7")
                End If
            End If

            If (etape = 5) Then
                ' Length was already reached before this byte.
                If _Message.Length = lenMessageReceive Then
                    etape = 6
                    WriteConsoleLog("etape6")
                ElseIf _Message.Length >= lenMessageReceive Then
                    WriteConsoleLog("etape=5 depassement len message")
                    etape = 0
                    ' Data longer than the declared length throws after resetting to step 0, so
                    ' the next call starts fresh.
                    Throw New Exception("Longueur de message incorrecte.")
                Else

                    _Message = _Message & Convert.ToChar(datas(i))
                    _MessageBytes.Add(datas(i))
                    If _Message.Length = lenMessageReceive Then
                        etape = 6
                        WriteConsoleLog("etape6_2")
                    End If
                End If
            End If

            If (etape = 4) Then
                ' High byte from step 3 plus low byte: 1 and 44 give 300.
                lenMessageReceive = datas(i) + (CInt(tmp) << 8)
                etape = 5
                WriteConsoleLog("etape5")
            End If

            If (etape = 3) Then
                tmp = datas(i)
                etape = 4
                WriteConsoleLog("etape4")
            End If

            If (etape = 2) Then
                _CsfReceive = Convert.ToChar(datas(i))
                etape = 3
                WriteConsoleLog("etape3")

            End If

            If (etape = 1) Then
                _CfReceive = Convert.ToChar(datas(i))
                ' In file and reboot exchanges the frame has no CF byte, so this byte is the CSF;
                ' CF is forced to "f" (102) and LEN is read next.
                If _Fonction = EnumFonction.FICHIER OrElse _Fonction = EnumFonction.REBOOT Then
                    _CfReceive = Chr(102)
                    _CsfReceive = Convert.ToChar(datas(i))
                    etape = 3
                Else
                    ' The reply CF must be the sent CF plus 32, its lowercase form: "V" (86)
                    ' expects "v" (118). An "E" reply always passes. A mismatch replaces CF with
                    ' "E", so at ETX the frame goes to TraitementErreur.
                    If (_CfSend <> Chr(0) AndAlso Convert.ToByte(_CfSend) <> Convert.ToByte(_CfReceive) - 32 AndAlso _CfReceive <> "E") Then
                        etape = 0
                        WriteConsoleLog("etape=1 _CfSend=" & _CfSend & " _CfReceive=" & _CfReceive)
                        _CfReceive = "E"
                        _CsfReceive = "1"
                    End If
                    etape = 2
                End If

            End If

            ' STX starts a new frame and resets the per-frame state; bytes outside a frame are
            ' ignored.
            If (etape = 0) AndAlso (datas(i) = 2) Then
                etape = 1
                lenMessageReceive = 0
                _Message = ""
                _IsErreur = False
                _MessageBytes = New List(Of Byte)
            End If

        Next

        Return False

    End Function
    Private Sub WriteConsoleLog(ByVal text As String)
    End Sub
End Class
''' <summary>
''' A frame passed through COM port NumCom to either a TG2460 or a LecteurLordalin, sent with CF
''' "T" and CSF "C".
''' </summary>
Public Class COMTransparent
    Inherits Commande
    Public Enum EnumSousFonction
        LECTEUR_LORDALIN = 0
        IMPRIMANTE = 1
    End Enum
    ''' <summary>
    ''' COM port number: the first data byte of a received frame, or given to a constructor for
    ''' sending.
    ''' </summary>
    Private _NumCom As Short
    Private _Imprimante As TG2460 = Nothing
    Private _LecteurLordalin As LecteurLordalin = Nothing

    ''' <summary>
    ''' For sending to a printer; GetBytes then sends its ListBytes.
    ''' </summary>
    Public Sub New(ByVal numCom As Integer, ByVal imprimante As TG2460)
        _NumCom = CType(numCom, Short)
        Me._Imprimante = imprimante
    End Sub
    Public Sub New(ByVal numCom As Integer, ByVal lecteur As LecteurLordalin)
        _NumCom = CType(numCom, Short)
        Me._LecteurLordalin = lecteur
    End Sub
    ''' <summary>
    ''' Called by SetMateriel before it lowercases the codes, so the uppercase "T"/"C" test passes
    ''' here. It uses the same payload layouts SetMateriel checked, and the send codes stay Chr(0).
    ''' </summary>
    Protected Friend Sub New(ByVal c As Commande)

        If "T" = c.CfReceive AndAlso "C" = c.CsfReceive Then
            If c.GetMessageBytes.Count > 0 Then
                _NumCom = c.GetMessageBytes(0)
            End If

            ' Reader layout: byte 1 = 2 and byte 2 "l" or "B"; the reader gets the COM number from
            ' byte 0.
            If c.GetMessageBytes.Count > 2 AndAlso c.GetMessageBytes(1) = 2 Then
                If c.GetMessageBytes(2) = Asc("l") OrElse c.GetMessageBytes(2) = Asc("B") Then
                    _LecteurLordalin = New LecteurLordalin(c)
                    _LecteurLordalin.NumCOM = c.GetMessageBytes(0)
                End If
            End If

            ' Printer layout: exactly 7 bytes, with status taken from the last four bytes, indexes
            ' 3 to 6.
            If c.GetMessageBytes.Count = 7 AndAlso c.GetMessageBytes(1) = 16 AndAlso c.GetMessageBytes(2) = 15 Then
                _Imprimante = New TG2460(c.GetMessageBytes(0))
                _Imprimante.Status = New TG2460.StatusTG2460(c.GetMessageBytes.GetRange(3, 4))
            End If
        End If
    End Sub
    Public ReadOnly Property NumCom() As Short
        Get
            Return _NumCom
        End Get
    End Property
    Public ReadOnly Property Imprimante() As TG2460
        Get
            Return _Imprimante
        End Get
    End Property

    Public ReadOnly Property Lecteur() As LecteurLordalin
        Get
            Return Me._LecteurLordalin
        End Get
    End Property

    ''' <summary>
    ''' Sends CF "T" (84) and CSF "C" (67) with the printer's payload if a printer is set, or the
    ''' reader's if not. With neither set it returns an empty array instead of a frame.
    ''' </summary>
    Public Overrides Function GetBytes() As Byte()
        If _Imprimante IsNot Nothing Then
            Return GetDatas(Chr(84), Chr(67), _Imprimante.ListBytes.ToArray())

        ElseIf _LecteurLordalin IsNot Nothing Then
            Return GetDatas(Chr(84), Chr(67), _LecteurLordalin.GetBytesLecteur(True))
        End If
        Return New Byte() {}
    End Function
End Class
