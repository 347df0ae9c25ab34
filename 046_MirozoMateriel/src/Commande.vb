' Builds command frames for a device and parses its replies. GetDatas and GetBytes put a function
' code, a sub-function code and a payload between STX (2) and ETX (3), with a 16-bit length and an
' XOR checksum. ReceiveBytes passes incoming bytes through a state machine whose step is kept in
' etape between calls. When a reply's ETX arrives, error replies go to TraitementErreur, which
' sets ErrorMessage, ErrorCode and IsErreur. Other replies go to SetMateriel, which picks a more
' specific Commande for Materiel and sets EndCommande. The codes being sent steer the parser:
' Fichier and Reboot functions expect frames with no function byte, and a nonzero CfSend makes it
' check the reply's function code.
Imports System

Public Class Commande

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
    Public Enum EnumErrorCode
        AUCUN = 0
        TIME_OUT = 1
        FICHIER_INEXISTANT = 2
        FICHIER_EXISTANT = 3
    End Enum

    ''' <summary>
    ''' Payload length declared by the frame being received, rebuilt from its two length bytes at
    ''' step 4 and compared with _Message at step 5.
    ''' </summary>
    Private lenMessageReceive As Integer
    ''' <summary>
    ''' Parser step kept between ReceiveBytes calls, so one frame may arrive across several buffers.
    ''' 0 waits for STX, 1 function code, 2 sub-function, 3 and 4 length high and low, 5 payload, 6
    ''' checksum, 7 ETX.
    ''' </summary>
    Private etape As Int16 = 0I

    Private _Fonction As EnumFonction = EnumFonction.AUCUNE
    Public Property Fonction As EnumFonction
        Get
            Return _Fonction
        End Get
        Set(value As EnumFonction)
            _Fonction = value
        End Set
    End Property

    ''' <summary>
    ''' Set by SetMateriel to a new object built from this command, to this instance itself for l
    ''' and o replies, or to Nothing for unknown codes.
    ''' </summary>
    Private _Materiel As Commande
    Public Property Materiel As Commande
        Get
            Return _Materiel
        End Get
        Set(value As Commande)
            _Materiel = value
        End Set
    End Property

    ''' <summary>
    ''' Chr(0) means no function code was given. ReceiveBytes then skips its check that the reply's
    ''' function code matches.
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
    ''' Received codes are filled only by ReceiveBytes and may be overwritten with E plus a digit to
    ''' mark a local receive error.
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

    Private _EndCommande As Boolean = False
    Public Property EndCommande As Boolean
        Get
            Return _EndCommande
        End Get
        Set(value As Boolean)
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
    Public Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
        Set(value As String)
            _ErrorMessage = value
        End Set
    End Property

    Private _IsErreur As Boolean = False
    Public Property IsErreur As Boolean
        Get
            Return _IsErreur
        End Get
        Set(value As Boolean)
            _IsErreur = value
        End Set
    End Property

    Private _Message As String = ""
    ''' <summary>
    ''' Reply payload held as characters, one per received byte, so each byte value maps straight to
    ''' one character.
    ''' </summary>
    Public ReadOnly Property GetMessage As String
        Get
            Return _Message
        End Get
    End Property

    ''' <summary>
    ''' Raw payload bytes of the current reply, replaced by a new list at each STX and used for the
    ''' checksum and by SetMateriel's T case.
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

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Delegates with Chr(0) as the sub-function code.
    ''' </summary>
    Public Sub New(ByVal codeFonction As Char)
        Me.New(codeFonction, Chr(0))
    End Sub

    Public Sub New(ByVal codeFonction As Char, ByVal codeSousFonction As Char)
        _CfSend = codeFonction
        _CsfSend = codeSousFonction
    End Sub

    ''' <summary>
    ''' Sends a single "0" byte as payload when the caller has none.
    ''' </summary>
    Protected Friend Function GetDatas(ByVal cf As Char, ByVal csf As Char) As Byte()
        Return GetDatas(cf, csf, New Byte() {Asc("0")})
    End Function

    ''' <summary>
    ''' Builds one outgoing frame: STX, cf, csf, length high and low bytes, payload, XOR checksum of
    ''' the payload only, then ETX. For example, cf B, csf x and payload "0" give 2, 66, 120, 0, 1,
    ''' 48, 48, 3, because the XOR of the single byte 48 is 48.
    ''' </summary>
    Protected Friend Function GetDatas(ByVal cf As Char, ByVal csf As Char, ByVal msg As Byte()) As Byte()
        _IsErreur = False
        ' An empty payload is replaced by "0", so every frame sent carries at least one data byte.
        If msg.Length = 0 Then
            msg = New Byte() {Asc("0")}
        End If
        Dim len = msg.Length()
        Dim data As List(Of Byte) = New List(Of Byte)()
        data.Add(2)
        ' Convert.ToByte on a Char throws OverflowException for characters above code 255.
        data.Add(Convert.ToByte(cf))
        data.Add(Convert.ToByte(csf))
        ' Only the low 16 bits of the length are written. A payload longer than 65535 bytes would
        ' announce a wrong length.
        data.Add(CType((len And &HFF00) >> 8, Byte))
        data.Add(CType(len And &HFF, Byte))
        data.AddRange(msg)
        data.Add(GetCRC(msg))
        data.Add(3)

        ' Function code F frames leave out the function byte, so the frame starts STX, csf,
        ' length. ReceiveBytes expects this same layout when Fonction is FICHIER or REBOOT.
        If cf = "F" Then
            data.RemoveAt(1)
        End If

        Return data.ToArray()
    End Function

    ''' <summary>
    ''' XOR of every byte, so its order doesn't matter and an empty array gives 0.
    ''' </summary>
    Private Function GetCRC(datas As Byte()) As Byte
        Dim crc As Byte = 0
        For i = 0 To datas.Length - 1
            crc = crc Xor datas(i)
        Next
        Return crc
    End Function

    ''' <summary>
    ''' Runs after a valid reply's ETX and picks the Materiel object from the received function and
    ''' sub-function codes. Most branches also call ConvertToMinuscule, so later GetBytes calls send
    ''' the lowercased codes back.
    ''' </summary>
    Private Sub SetMateriel()
        Select Case _CfReceive
            Case "A"c
                _Fonction = EnumFonction.ARRET_SERVICE
            Case "B"c, "b"c
                _Materiel = New Batterie(Me)
                ConvertToMinuscule()
            Case "C"c
                ' A C/C reply gets "1;" put in front of its payload before Badge is built from it.
                If _CsfReceive = "C" Then
                    _Message = "1;" & _Message
                End If

                _Materiel = New Badge(Me)
                ConvertToMinuscule()
            Case "d"c
                ' Inside this case the function code is always d, so the ElseIf always holds: any
                ' sub-code other than a or r gives EtatDap.
                If _CsfReceive = "a" OrElse _CsfReceive = "r" Then
                    _Materiel = New DapTourniquet(Me)
                ElseIf _CfReceive = "d" Then
                    _Materiel = New EtatDap(Me)
                End If
            Case "D"c
                If _CsfReceive = "D" OrElse _CsfReceive = "E" Then
                    _Materiel = New EtatDap(Me)
                    ConvertToMinuscule()
                ElseIf _CsfReceive = "A" Then
                    _Materiel = New DapTourniquet(Me)
                    ConvertToMinuscule()
                End If
            Case "F"c, "f"c
                If _CsfReceive = "N" Then
                    _Fonction = EnumFonction.FICHIER
                    _Materiel = New Fichier(Me)
                    ConvertToMinuscule()
                ElseIf _CsfReceive = "b" Then
                    _Materiel = New Reboot(Me)
                Else
                    ' Any other F or f sub-code treats this instance as a Fichier. DirectCast
                    ' throws InvalidCastException if it is a different type. The early Return
                    ' leaves EndCommande for DecodeTrame to handle.
                    _Materiel = DirectCast(Me, Fichier).DecodeTrame()
                    Return
                End If
            Case "G"c, "g"c
                ' Only sub-codes 1, 2 and 3 build a LecteurLordalin. Only the uppercase G form
                ' also sets Fonction and lowercases the codes.
                If _CsfReceive = "1" OrElse _CsfReceive = "2" OrElse _CsfReceive = "3" Then
                    If _CfReceive = "G" Then
                        _Materiel = New LecteurLordalin(Me)
                        _Fonction = EnumFonction.LECTEUR_LORDALIN
                        ConvertToMinuscule()
                    ElseIf _CfReceive = "g" Then
                        _Materiel = New LecteurLordalin(Me)
                    End If
                End If
            Case "h"c
                If _CsfReceive = "g" Then
                    _Materiel = New DateHeure(Me)
                End If
            Case "I"c, "i"c
                _Materiel = New Entree(Me)
                ConvertToMinuscule()
            Case "J"c
                If _CsfReceive = "F" Then
                    _Fonction = EnumFonction.MODE_TEST
                    _Materiel = New ModeTest(Me)
                    ConvertToMinuscule()
                End If
            Case "l"c, "o"c
                ' For l and o replies this instance is its own result.
                _Materiel = Me
            Case "O"c
                _Materiel = New Badge(Me)
            Case "R"c
                If _CsfReceive = "B" Then
                    _Fonction = EnumFonction.REBOOT
                    ConvertToMinuscule()
                End If
            Case "S"c
                If _CsfReceive = "C" Then
                    _Fonction = EnumFonction.INFOS_SYSTEM
                    _Materiel = New InfosSystem(Me)
                    ConvertToMinuscule()
                End If
            Case "T"c
                If _CsfReceive = "C" Then
                    ' Transparent mode is recognised from the payload alone: either its second
                    ' byte is 2 and its third is l or B, or it is exactly 7 bytes with 16 and 15
                    ' in positions 1 and 2. ConvertToMinuscule runs for any T/C reply either way.
                    If _MessageBytes.Count > 2 AndAlso _MessageBytes(1) = 2 AndAlso (_MessageBytes(2) = Asc("l") OrElse _MessageBytes(2) = Asc("B")) Then
                        _Fonction = EnumFonction.TRANSPARENT
                        _Materiel = New COMTransparent(Me)
                    ElseIf _MessageBytes.Count = 7 AndAlso _MessageBytes(1) = 16 AndAlso _MessageBytes(2) = 15 Then
                        _Fonction = EnumFonction.TRANSPARENT
                        _Materiel = New COMTransparent(Me)
                    End If
                    ConvertToMinuscule()
                End If
            Case "v"c
                _Materiel = New Version(Me)
            Case "a"c
                ' Returns without setting EndCommande, so an a reply does not end the command.
                Return
            Case Else
                ' Unknown function codes clear Fonction and Materiel but still mark the command as
                ' ended.
                _Fonction = EnumFonction.AUCUNE
                _Materiel = Nothing
        End Select
        _EndCommande = True
    End Sub

    ''' <summary>
    ''' Turns ASCII A to Z into lowercase by adding 32 and leaves other characters alone. For
    ''' example, B (66) becomes b (98). It then copies both received codes into the send codes.
    ''' </summary>
    Private Sub ConvertToMinuscule()
        If Convert.ToByte(_CfReceive) >= Convert.ToByte(Asc("A")) AndAlso Convert.ToByte(_CfReceive) <= Convert.ToByte(Asc("Z")) Then
            _CfReceive = Convert.ToChar(Convert.ToByte(_CfReceive) + 32)
        End If
        If Convert.ToByte(_CsfReceive) >= Convert.ToByte(Asc("A")) AndAlso Convert.ToByte(_CsfReceive) <= Convert.ToByte(Asc("Z")) Then
            _CsfReceive = Convert.ToChar(Convert.ToByte(_CsfReceive) + 32)
        End If
        _CfSend = _CfReceive
        _CsfSend = _CsfReceive
    End Sub

    ''' <summary>
    ''' Decodes a combined error string made of the received function code, the received
    ''' sub-function code and the payload. Character 0 is errCode and character 1 is errId.
    ''' errSousId is the next two characters when the string has at least four, otherwise the third
    ''' alone. For example, "fEG0" gives f, E and G0, while "EE1" gives E, E and 1.
    ''' </summary>
    Private Sub TraitementErreur(ByVal erreur As String, ByVal datas As Byte())
        Dim errCode As String = ""
        Dim errId As String = ""
        Dim errSousId As String = ""
        Dim message As String = "Erreur de réception: " & erreur

        Dim sdatas As String = ""
        For i As Integer = 0 To datas.Length - 1 Step 1
            sdatas = sdatas & datas(i) & " "
        Next

        If erreur.Length > 0 Then
            errCode = erreur.Substring(0, 1).Trim()
        End If
        If erreur.Length > 1 Then
            errId = erreur.Substring(1, 1).Trim()
        End If
        If erreur.Length > 3 Then
            errSousId = erreur.Substring(2, 2).Trim()
        ElseIf erreur.Length > 2 Then
            errSousId = erreur.Substring(2, 1).Trim()
        End If

        ' Every error path ends the command and marks it as failed. A few sub-cases below reset
        ' IsErreur so they are reported only as a message.
        _EndCommande = True
        _IsErreur = True

        System.Console.WriteLine("TraitementErreur=" & erreur)
        ' Codes without a matching entry keep the generic "Erreur de réception" message with the
        ' raw string attached.
        Select Case errCode
            Case "E"
                Select Case errId
                    Case "E"
                        Select Case errSousId
                            Case "1"
                                message = "Erreur mirozo, code fonction mirozo non valide: " & _CfReceive
                            Case "2"
                                message = "Erreur mirozo, code sous fonction mirozo non valide: " & _CsfReceive
                            ' A local checksum failure arrives here as E then 3 set by
                            ' ReceiveBytes step 6, so the E branch with errId 3 reports it.
                            Case "3"
                                message = "Erreur mirozo, CRC incorrect"
                            Case "4"
                                message = "Erreur mirozo, ETX non reçu"
                            Case "5"
                                message = "Erreur mirozo, code sous fonction mirozo non valide: " & _CsfReceive
                            Case "T"
                                message = "Erreur mirozo, TimeOut"
                                _ErrorCode = EnumErrorCode.TIME_OUT
                            Case "MT"
                                message = "Erreur " & erreur & ", mode TEST activé avec une IP erronée. Changez l'IP locale."
                                ' A test-mode IP message is shown through ErrorMessage but does
                                ' not count as an error.
                                _IsErreur = False
                        End Select
                    Case "1"
                        message = "Erreur mirozo, code fonction non valide: " & _CfReceive
                    Case "2"
                        message = "Erreur mirozo, E2"
                    Case "3"
                        message = "Erreur mirozo, CRC incorrect"
                    Case "4"
                        message = "Erreur mirozo, ETX non reçu"
                    Case "5"
                        message = "Erreur mirozo, erreur d’ouverture ou lors de la récupération de la taille du fichier (nom du fichier erroné…)"
                    Case "6"
                        message = "Erreur mirozo sur lecture du fichier (lors de la demande data suivante du PC"
                    Case "7"
                        message = "Erreur mirozo sur création du fichier"
                    Case "8"
                        message = "Erreur mirozo, sur écriture des datas du fichier"
                    Case "9"
                        message = "Erreur mirozo, sur fermeture du fichier"
                    Case "A"
                        message = "Erreur mirozo, TimeOut de réception"
                        _ErrorCode = EnumErrorCode.TIME_OUT
                    Case "T"
                        message = "Erreur mirozo, TimeOut"
                        _ErrorCode = EnumErrorCode.TIME_OUT
                End Select
            ' File errors use function f with sub-code E, and the code itself is in the payload,
            ' for example G1 when a rename target already exists.
            Case "f"
                If errId.Equals("E") Then
                    Select Case errSousId
                        Case "1"
                            message = "Erreur mirozo, lors de l’ouverture ou récupération de la taille du fichier (nom fichier erroné…)"
                        Case "2"
                            message = "Erreur mirozo sur lecture du fichier (lors de la demande data suivant du PC)"
                        Case "3"
                            message = "Erreur mirozo sur création du fichier"
                        Case "4"
                            message = "Erreur mirozo, lors de l'écriture des datas dans le fichier"
                        Case "5"
                            message = "Erreur mirozo, fichier inexistant ou erreur de fermeture"
                            _ErrorCode = EnumErrorCode.FICHIER_INEXISTANT
                        Case "B"
                            message = "Erreur mirozo sur ouverture du dossier racine avant exploration"
                        Case "C"
                            message = "Erreur mirozo sur ouverture du dossier ou fichier (pendant scrutation des dossier/fichier du répertoire)"
                            ' Errors during directory scanning and deleting a missing file leave
                            ' IsErreur False, so callers can go on. ErrorCode still records
                            ' FICHIER_INEXISTANT for the delete case.
                            _IsErreur = False
                        Case "G0"
                            message = "Erreur mirozo, format de fichier non valide (" & erreur & ")"
                        Case "G1"
                            message = "Erreur mirozo lors du changement de nom d'un fichier (fichier existant)"
                            _ErrorCode = EnumErrorCode.FICHIER_EXISTANT
                        Case "M"
                            message = "Erreur mirozo lors de la suppression d'un fichier (fichier inexistant)"
                            _IsErreur = False
                            _ErrorCode = EnumErrorCode.FICHIER_INEXISTANT
                    End Select
                End If
            Case "a"
                If errCode = "1" Then
                    message = "Erreur mirozo, longeur de trame incorrecte"
                End If
            Case "t"
                If errId.Equals("c") Then
                    If errSousId = "1" Then
                        message = "Mode TRANSPARENT non configuré"
                    ElseIf errSousId = "2" Then
                        message = "Port COM incorrect (1, 2 ou 3 attendu)"
                    End If
                End If
            ' Reader errors come in p or r replies whose payload starts with E, so errSousId is E1
            ' or E2.
            Case "g"
                If errId.Equals("p") OrElse errId.Equals("r") Then
                    If errSousId = "E1" Then
                        message = "Mode LORDALIN non configuré"
                    ElseIf errSousId = "E2" Then
                        message = "Port COM incorrect (1, 2 ou 3 attendu)"
                    End If
                End If
        End Select
        _ErrorMessage = message
    End Sub

    ''' <summary>
    ''' Overridable so derived commands can supply their own payload. The base version sends the
    ''' stored codes with the placeholder "0".
    ''' </summary>
    Public Overridable Function GetBytes() As Byte()
        Return GetDatas(_CfSend, _CsfSend, New Byte() {Asc("0")})
    End Function

    ''' <summary>
    ''' Reads sizeData bytes from datas and returns True only when a frame's ETX is consumed. Any
    ''' remaining bytes in that buffer are then ignored. The steps are tested from 7 down to 0, so a
    ''' step set while handling a byte is acted on only from the next byte on. Each byte is
    ''' therefore used by exactly one step. initMateriel False skips SetMateriel for valid replies
    ''' but still handles error replies.
    ''' </summary>
    Public Function ReceiveBytes(datas As Byte(), sizeData As Integer, Optional initMateriel As Boolean = True) As Boolean
        Dim lenChar As Byte = 0
        For i = 0 To sizeData - 1 'lecture des datas dans le buffer de reception
            If etape = 7 Then 'etape 7, fin de réception
                etape = 0
                ' Error replies are function E, or function a, f or g with an error sub-code. The
                ' g case also needs the payload to start with E. AndAlso binds tighter than
                ' OrElse, so each function's test stands alone.
                If datas(i) = 3 Then 'controle ETX
                    If (_CfReceive = "E") OrElse (_CfReceive = "a" AndAlso _CsfReceive = "E") OrElse (_CfReceive = "f" AndAlso _CsfReceive = "E" OrElse _
                        _CfReceive = "g" AndAlso (_CsfReceive = "p" OrElse _CsfReceive = "r") AndAlso _Message.Substring(0, 1).Equals("E")) Then
                        WriteConsoleLog("etape=7 receive error _CfReceive=" & _CfReceive & " _Message=" & _Message)
                        TraitementErreur(_CfReceive & _CsfReceive & _Message, datas)
                    Else
                        WriteConsoleLog("ETX Ok _CfReceive=" & _CfReceive & " _CsfReceive=" & _CsfReceive & " _Message=" & _Message)
                        _IsErreur = False
                        If initMateriel Then SetMateriel()
                    End If
                    WriteConsoleLog("etape=7 OK")
                    Return True
                Else
                    ' A missing ETX marks the reply as E/4, resets the parser and stops reading
                    ' this buffer. The method then returns False and TraitementErreur is not
                    ' called.
                    _CfReceive = "E"c
                    _CsfReceive = "4"c
                    WriteConsoleLog("etape=7 ETX manquant")
                    Exit For
                End If
            ElseIf etape = 6 Then 'Etape CRC, fin trame
                ' The checksum covers only the payload bytes, matching GetCRC in GetDatas. A
                ' mismatch still moves to step 7 but changes the function code to E/3, so the ETX
                ' step sends the reply to TraitementErreur.
                Dim crc As Byte = GetCRC(_MessageBytes.ToArray())
                If crc <> datas(i) Then 'control CRC
                    WriteConsoleLog("etape=6 erreur de crc " & crc & "/" & datas(i))
                    etape = 7
                    _CfReceive = "E"c
                    _CsfReceive = "3"c
                Else
                    etape = 7
                    WriteConsoleLog("etape7")
                End If
            End If

            If etape = 5 Then 'Etape données
                If _Message.Length = lenMessageReceive Then
                    etape = 6
                    WriteConsoleLog("etape6")
                ElseIf _Message.Length >= lenMessageReceive Then
                    etape = 0
                    WriteConsoleLog("etape=5 depassement len message")
                    Throw New Exception("Longueur de message incorrecte.")
                Else
                    _Message &= System.Convert.ToChar(datas(i))
                    _MessageBytes.Add(datas(i))
                    ' Moving to step 6 right after the last payload byte makes the next byte read
                    ' as the checksum.
                    If _Message.Length = lenMessageReceive Then
                        etape = 6
                        WriteConsoleLog("etape6_2")
                    End If
                End If
            End If

            If etape = 4 Then 'Etape Len Low 
                ' Big-endian length. For example, high byte 1 and low byte 44 give 256 + 44 = 300
                ' payload bytes.
                lenMessageReceive = datas(i) + (CInt(lenChar) << 8)
                etape = 5
                WriteConsoleLog("etape5")
            End If
            If etape = 3 Then 'Etape Len High 
                lenChar = datas(i)
                etape = 4
                WriteConsoleLog("etape4")
            End If
            If etape = 2 Then
                _CsfReceive = Convert.ToChar(datas(i))
                etape = 3
                WriteConsoleLog("etape3")
            End If

            If etape = 1 Then
                _CfReceive = Convert.ToChar(datas(i))
                ' Fichier and Reboot replies have no function byte, matching frames sent with
                ' function F. The byte here is the sub-function, the function is forced to f, and
                ' the parser jumps straight to length parsing.
                If Fonction = EnumFonction.FICHIER OrElse Fonction = EnumFonction.REBOOT Then
                    _CfReceive = "f"c
                    _CsfReceive = Convert.ToChar(datas(i))
                    etape = 3
                Else
                    ' A valid reply's function code is the lowercase form of the one sent, for
                    ' example b (98) for B (66), since 98 - 32 = 66. A mismatch that is not
                    ' already E changes the function code to E, so the ETX step routes the reply
                    ' to TraitementErreur.
                    If _CfSend <> Chr(0) AndAlso Convert.ToByte(_CfSend) <> Convert.ToByte(_CfReceive) - 32 AndAlso _CfReceive <> "E" Then
                        etape = 0
                        WriteConsoleLog("etape=1 _CfSend=" & _CfSend & " _CfReceive=" & _CfReceive)
                        _CfReceive = "E"c
                        _CsfReceive = "1"c
                    End If
                    etape = 2
                End If
            End If

            ' Bytes before STX are skipped. Each STX clears the payload, length and error flag of
            ' the previous frame.
            If etape = 0 AndAlso datas(i) = 2 Then
                etape = 1
                lenMessageReceive = 0
                _Message = ""
                _IsErreur = False
                _MessageBytes = New List(Of Byte)()
            End If
        Next
        Return False
    End Function

    Private Sub WriteConsoleLog(text As String)
    End Sub

End Class
