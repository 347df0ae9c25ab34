' Builds and decodes the frames exchanged with a badge reader reached through a numbered COM port,
' on top of the base Commande frame. GetBytes wraps the reader frame from GetBytesLecteur in a "G"
' frame whose sub-function character is the COM number, and that inner frame depends on
' _SousFonction and, for a firmware update, on _Etape. DecodeTrame reparses the message of a
' received command as its own frame and passes it to DecodeTrameLecteur, which sets the
' sub-function, step, version or badge configuration list. A firmware update alternates calls: the
' caller sets Etape, sends GetBytes, then decodes the reply, which moves Etape on.
Imports Outils
Imports System.IO
''' <summary>
'''Classe permettant de gérer le lecteur lordalin
''' </summary>
''' <remarks></remarks>
Public Class LecteurLordalin
    Inherits Commande
    ''' <summary>
    ''' Largest firmware chunk sent in one "dr" frame; the final chunk, of at most this size, goes
    ''' in a "de" frame.
    ''' </summary>
    Public Const MAX_DATA_TO_SEND As Integer = 512
#Region "Enum"
    ''' <summary>
    ''' SetTempsBuzzer and GetTempsBuzzer map these modes to the durations 10 and 50.
    ''' </summary>
    Public Enum EnumBuzzer
        SansBuzzer = 0
        BuzzerCourt = 1
        BuzzerLong = 2

    End Enum

    ''' <summary>
    ''' GetBytesLecteur reads the SEND_*, END_SEND_FIRMWARE and REBOOT steps to choose what to send,
    ''' while DecodeTrameLecteur sets RESET_SERVEUR, BOOTLOADER_ON_OK, ECRITURE_PARAM_OK and
    ''' SEND_FIRMWARE from the reader's replies.
    ''' </summary>
    Public Enum EnumEtape
        SEND_RESET = 0
        RESET_SERVEUR
        SEND_ACK_RESET
        ACK_RESET_OK
        SEND_BOOTLOADER_ON
        BOOTLOADER_ON_OK
        ECRITURE_PARAM_OK
        END_SEND_FIRMWARE
        LECT_REDEMARRE
        SEND_FIRMWARE
        REBOOT

    End Enum
    ''' <summary>
    ''' INFO_LOG and ECRITURE_PARAM replies are only ever decoded; INFO_LOG has no branch in
    ''' GetBytesLecteur, so it produces an empty reader frame.
    ''' </summary>
    Public Enum EnumSousFonction
        LECTURE_PARAM = 0
        ECRITURE_PARAM
        RESET
        MAJ_FIRMWARE
        REBOOT
        INFO_LOG
        DETECTION_LECT
    End Enum
    ''' <summary>
    ''' Written as the first byte of the parameter block and read back from byte 0.
    ''' </summary>
    Public Enum TypeProtocole
        Mirozo = 0
        Rs232
    End Enum
#End Region
#Region "Variables"
    ''' <summary>
    ''' -1 marks "nothing decoded"; DecodeTrameLecteur resets to -1 on entry, so a reply it does not
    ''' recognise leaves this value.
    ''' </summary>
    Private _SousFonction As EnumSousFonction = -1
    Private _buzzer As EnumBuzzer = -1
    ''' <summary>
    ''' -1 falls into Case Else of the firmware branch, so the first firmware call sends the reset
    ''' frame.
    ''' </summary>
    Private _Etape As EnumEtape = -1
    Private _FilenameFirmware As String
    ''' <summary>
    ''' Loaded from the file on the first SEND_FIRMWARE call and consumed from the front as chunks
    ''' go out, so Count is what remains to send.
    ''' </summary>
    Private _DatasFirmware As List(Of Byte)
    ''' <summary>
    ''' Total file size captured at load time, since _DatasFirmware shrinks with every chunk.
    ''' </summary>
    Private _LenDatasFirmware As Long
    Private _ListConfigsBadge As List(Of ConfigBadge)
    ''' <summary>
    ''' Sent as the outer frame's sub-function character and, when requested, as the first payload
    ''' byte; decoding sets it from a received "1", "2" or "3".
    ''' </summary>
    Private _NumCOM As Short
    Private _Protocole As TypeProtocole = TypeProtocole.Mirozo
    Private _SuccessWriteParam As Boolean
    ''' <summary>
    ''' Same units as GetTempsBuzzer: 10 maps to a short beep, 50 to a long one.
    ''' </summary>
    Private _TempsBuzzer As Integer = 10 ' Indique le temps max pcair un bip
    Private _Version As String = ""
#End Region
#Region "Constructeurs"
    ''' <summary>
    ''' Constructeur prenant en paramètre la sous fonction nouvellement créer.
    ''' </summary>
    Sub New(ByVal sousFonction As EnumSousFonction, ByVal numCom As Integer, ByVal etape As Integer)
        ' Starts an object at a given step, with an empty firmware file name; the Integer step
        ' converts implicitly to EnumEtape.
        Me.New(sousFonction, numCom, "")
        _Etape = etape
    End Sub
    Sub New(ByVal sousFonction As EnumSousFonction, ByVal numCom As Integer)
        Me.New(sousFonction, numCom, "")
    End Sub
    ''' <summary>
    ''' Constructeur prenant en paramètre la sous fonction nouvellement créer, ainsi que le chemin du fichier de mise à jour du firmware
    ''' </summary>
    ''' <param name="sousFonction">La sous fonction pour laquelle on construit l'objet</param>
    ''' <param name="fileFirmware">Le fichier firmware a téléverser dans le cyclone.</param>
    ''' <remarks></remarks>
    Sub New(ByVal sousFonction As EnumSousFonction, ByVal numCom As Integer, ByVal fileFirmware As String)
        _SousFonction = sousFonction
        _NumCOM = numCom
        _FilenameFirmware = fileFirmware
        MyBase.Fonction = Commande.EnumFonction.LECTEUR_LORDALIN
    End Sub


    ''' <summary>
    ''' Fonction is not set here; only the decoded state is filled in.
    ''' </summary>
    Sub New(ByVal c As Commande)
        DecodeTrame(c)
    End Sub
#End Region
#Region "Access"
    Public Property Buzzer() As EnumBuzzer
        Get
            Return _buzzer
        End Get
        Set(ByVal value As EnumBuzzer)
            _buzzer = value
        End Set
    End Property

    Public Property Etape() As EnumEtape
        Get
            Return _Etape
        End Get
        Set(ByVal value As EnumEtape)
            _Etape = value
        End Set
    End Property
    Public ReadOnly Property FilenameFirmware() As String
        Get
            Return _FilenameFirmware
        End Get
    End Property
    Public ReadOnly Property DatasFirmware() As List(Of Byte)
        Get
            Return _DatasFirmware
        End Get
    End Property
    Public ReadOnly Property LenDatasFirmware() As Long
        Get
            Return _LenDatasFirmware
        End Get
    End Property
    Public Property ListConfigsBadge() As List(Of ConfigBadge)
        Get
            Return _ListConfigsBadge
        End Get
        Set(ByVal value As List(Of ConfigBadge))
            _ListConfigsBadge = value
        End Set
    End Property
    Public Property NumCOM() As Short
        Get
            Return _NumCOM
        End Get
        Set(ByVal value As Short)
            _NumCOM = value
        End Set
    End Property
    Public Property Protocole() As TypeProtocole
        Get
            Return _Protocole
        End Get
        Set(ByVal value As TypeProtocole)
            _Protocole = value
        End Set
    End Property
    Public Property SousFonction() As EnumSousFonction
        Get
            Return _SousFonction
        End Get
        Set(ByVal value As EnumSousFonction)
            _SousFonction = value
        End Set
    End Property
    Public ReadOnly Property SuccessWriteParam() As Boolean
        Get
            Return _SuccessWriteParam
        End Get
    End Property
    Public Property TempsBuzzer() As Integer
        Get
            Return _TempsBuzzer
        End Get
        Set(ByVal value As Integer)
            _TempsBuzzer = value
        End Set
    End Property
    Public ReadOnly Property Version() As String
        Get
            Return _Version
        End Get
    End Property

    ''' <summary>
    ''' Exact match only: 10 gives BuzzerCourt, 50 gives BuzzerLong, and any other value such as 30
    ''' gives SansBuzzer.
    ''' </summary>
    Public Shared Function SetTempsBuzzer(ByVal tempsBuzzer As Integer) As EnumBuzzer
        Select Case tempsBuzzer
            Case 10
                Return EnumBuzzer.BuzzerCourt
            Case 50
                Return EnumBuzzer.BuzzerLong
            Case Else
                Return EnumBuzzer.SansBuzzer
        End Select
    End Function
    ''' <summary>
    ''' Inverse of SetTempsBuzzer; SansBuzzer and any other value give 0.
    ''' </summary>
    Public Shared Function GetTempsBuzzer(ByVal tempsBuzzer As EnumBuzzer) As Integer
        Select Case tempsBuzzer
            Case EnumBuzzer.BuzzerCourt
                Return 10
            Case EnumBuzzer.BuzzerLong
                Return 50
            Case Else
                Return 0
        End Select
    End Function
#End Region
#Region "Methods"
    ''' <summary>
    ''' Méthode permettant d'obtenir juste le message du lecteur, sans le CF du lecteur
    ''' </summary>
    Public Function GetBytesLecteur(Optional ByVal addCOM As Boolean = False) As Byte()
        Dim strDebug As String = ""
        Dim datas As New List(Of Byte)
        Dim datasTmp As New List(Of Byte)
        ' GetBytes passes False because the COM number already travels as the outer sub-function
        ' character.
        If (addCOM) Then
            datas.Add(_NumCOM) ' Je rajoute le numero de COM
        End If
        ' Each branch appends one reader frame built by GetDatas from two command characters and
        ' an optional payload.
        Select Case _SousFonction
            Case EnumSousFonction.LECTURE_PARAM
                datas.AddRange(GetDatas("L"c, "R"c))
            Case EnumSousFonction.RESET
                datas.AddRange(GetDatas("B"c, "R"c))
            Case EnumSousFonction.MAJ_FIRMWARE
                Select Case _Etape
                    Case EnumEtape.SEND_BOOTLOADER_ON
                        datas.AddRange(GetDatas("B"c, "O"c))
                    Case EnumEtape.SEND_FIRMWARE
                        ' The whole file is read once; File.ReadAllBytes throws if the name is
                        ' empty or the file is missing.
                        If (_DatasFirmware Is Nothing) Then
                            _DatasFirmware = New List(Of Byte)
                            _DatasFirmware.AddRange(File.ReadAllBytes(_FilenameFirmware))
                            _LenDatasFirmware = _DatasFirmware.Count
                        End If
                        ' Example: a 1300-byte file sends 512 bytes in "dr", another 512 in "dr",
                        ' then the remaining 276 in "de"; exactly 512 remaining also goes through
                        ' "de" because the test is strict.
                        If (_DatasFirmware.Count > MAX_DATA_TO_SEND) Then
                            datasTmp.AddRange(_DatasFirmware.GetRange(0, MAX_DATA_TO_SEND))
                            _DatasFirmware.RemoveRange(0, MAX_DATA_TO_SEND)
                            datas.AddRange(GetDatas("d"c, "r"c, datasTmp.ToArray()))
                        Else
                            Console.WriteLine("envoi reste " & _DatasFirmware.Count - 1 & " octets")
                            datasTmp.AddRange(_DatasFirmware.GetRange(0, _DatasFirmware.Count))
                            datas.AddRange(GetDatas("d"c, "e"c, datasTmp.ToArray()))
                            ' After the last chunk the next call sends the "BB" frame.
                            _Etape = EnumEtape.END_SEND_FIRMWARE
                        End If
                    Case EnumEtape.END_SEND_FIRMWARE
                        datas.AddRange(GetDatas("B"c, "B"c))
                    Case EnumEtape.SEND_ACK_RESET
                        datas.AddRange(GetDatas("b"c, "d"c, CByte(AscW("O"c))))
                    ' Nothing is appended, so the result is empty unless addCOM adds the COM byte.
                    Case EnumEtape.REBOOT
                        ' Je ne fais rien 
                    Case Else
                        ' Every step without its own branch, including -1 and all the *_OK steps
                        ' set by decoding, restarts with a reset frame, so after a reply the
                        ' caller has to move Etape to the next sending step before calling again.
                        _Etape = EnumEtape.SEND_RESET

                        datas.AddRange(GetDatas("B"c, "R"c))
                End Select
            Case EnumSousFonction.REBOOT
                Console.WriteLine("reboot")
                datas.AddRange(GetDatas("B"c, "B"c))
            Case EnumSousFonction.DETECTION_LECT
                datas.AddRange(GetDatas("B"c, "D"c, CByte(AscW("B"c))))
            Case EnumSousFonction.ECRITURE_PARAM
                ' Layout: byte 0 protocol, byte 1 buzzer time, 14 zero bytes, then one 16-byte
                ' group per badge (type, key, 6 password bytes, block number, read start, read
                ' end, inverse flag, 4 zero bytes); with six groups that totals 112 bytes, the
                ' size LectureParametres expects.
                datasTmp.Add(_Protocole)

                ' Integer stored in a byte list; a value above 255 throws OverflowException on
                ' conversion.
                datasTmp.Add(_TempsBuzzer)
                datasTmp.AddRange(New Byte(13) {})

                ' _ListConfigsBadge must be set before this; each entry adds 16 bytes and the
                ' padding below only tops up to six.
                For Each conf As ConfigBadge In _ListConfigsBadge
                    datasTmp.Add(conf.BadgeType)
                    datasTmp.Add(conf.Clef)
                    Dim i As Integer = 0
                    Dim str As String
                    ' Takes the password as up to six hex pairs (i = 0, 2, …, 10); missing pairs
                    ' become FF, so "A1B2" gives A1 B2 FF FF FF FF, and a non-hex pair makes
                    ' Convert.ToByte throw.
                    Do While i <= 10
                        If (conf.MotDePasse.Length >= i + 2) Then
                            str = conf.MotDePasse.Substring(i, 2)
                        Else
                            str = "FF"
                        End If
                        datasTmp.Add(Convert.ToByte(str, 16))
                        i += 2
                    Loop
                    datasTmp.Add(conf.NumBloc)
                    datasTmp.Add(conf.DebutLecture)
                    datasTmp.Add(conf.FinLecture)
                    datasTmp.Add(conf.IsInverse)
                    datasTmp.AddRange(New Byte(3) {})
                Next
                ' Fills the unused groups with type 0, key &H60, an all-FF password and the
                ' default field values of a new ConfigBadge.
                If (_ListConfigsBadge.Count < 6) Then

                    For index As Integer = _ListConfigsBadge.Count + 1 To 6
                        Dim conf As New ConfigBadge
                        datasTmp.Add(&H0)
                        datasTmp.Add(&H60)
                        Dim i As Integer = 0
                        Do While i <= 10
                            datasTmp.Add(Convert.ToByte("FF", 16))
                            i += 2
                        Loop
                        datasTmp.Add(conf.NumBloc)
                        datasTmp.Add(conf.DebutLecture)
                        datasTmp.Add(conf.FinLecture)
                        datasTmp.Add(conf.IsInverse)
                        datasTmp.AddRange(New Byte(3) {})
                    Next
                End If
                ' "LP" frame carrying the parameter block.
                datas.AddRange(GetDatas("L"c, "P"c, datasTmp.ToArray))
        End Select
        Return datas.ToArray
    End Function
    ''' <summary>
    ''' Implémente la méthode GetBytes de la classe Commande afin de lui donner les octets que je veux mettre dans la trame
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetBytes() As Byte()
        ' Assigning the string to a Char keeps only its first character, so COM 1 gives '1' and
        ' COM 12 would also give '1'.
        Dim cfSend As Char = _NumCOM.ToString
        Return Me.GetDatas("G"c, cfSend, GetBytesLecteur(False))
    End Function
    Private Sub LectureParametres(ByVal cmd As Commande)
        ' Only a 112-byte message is parsed; any other length keeps the previous protocol, buzzer
        ' and badge list.
        If (cmd.GetMessageBytes.Count = 112) Then
            _SousFonction = EnumSousFonction.LECTURE_PARAM
            _ListConfigsBadge = New List(Of ConfigBadge)
            Dim config As ConfigBadge = Nothing

            For i As Byte = 0 To cmd.GetMessageBytes.Count - 1
                Dim bytes As Byte = cmd.GetMessageBytes(i)
                Select i
                    Case 0
                        _Protocole = bytes
                    Case 1
                        _TempsBuzzer = bytes
                        _buzzer = SetTempsBuzzer(_TempsBuzzer)
                    ' The last padding byte before each 16-byte group opens a new ConfigBadge,
                    ' which the next twelve offsets fill; the other padding offsets are ignored.
                    Case 15, 31, 47, 63, 79, 95
                        config = New ConfigBadge
                        _ListConfigsBadge.Add(config)
                    Case 16, 32, 48, 64, 80, 96
                        config.BadgeType = bytes
                    Case 17, 33, 49, 65, 81, 97
                        config.Clef = bytes
                    Case 18 To 23, 34 To 39, 50 To 55, 66 To 71, 82 To 87, 98 To 103
                        ' Hex adds no leading zero, so byte &H05 appends "5" and the password
                        ' string can be shorter than 12 characters.
                        config.MotDePasse &= Hex(bytes)
                    Case 24, 40, 56, 72, 88, 104
                        config.NumBloc = bytes
                    Case 25, 41, 57, 73, 89, 105
                        config.DebutLecture = bytes
                    Case 26, 42, 58, 74, 90, 106
                        config.FinLecture = bytes
                    Case 27, 43, 59, 75, 91, 107
                        config.IsInverse = bytes
                End Select

            Next
        End If
    End Sub
    Public Function DecodeTrame(ByVal c As Commande) As Materiel.LecteurLordalin
        ' Only "1", "2" or "3" is taken as a COM number; any other value keeps the current
        ' _NumCOM.
        If (c.CsfReceive = "1" OrElse c.CsfReceive = "2" OrElse c.CsfReceive = "3") Then
            _NumCOM = c.CsfReceive.ToString()
        End If


        ' The outer message is reparsed so DecodeTrameLecteur sees the reader's own command and
        ' sub-function characters, not the outer ones.
        Dim tmp As New Commande
        tmp.ReceiveBytes(c.GetMessageBytes.ToArray(), c.GetMessageBytes.Count, False)
        Me.DecodeTrameLecteur(tmp)
        ' Copies error state back so callers holding the received command see what decoding set.
        c.IsErreur = tmp.IsErreur
        c.ErrorMessage = tmp.ErrorMessage
        Return Me
    End Function
    ''' <summary>
    ''' Méthode permettant de décoder la trame arrivant du lecteur et de set les valeurs de la commande
    ''' </summary>
    ''' <param name="cmd">La commande que l'on traite</param>
    ''' <remarks></remarks>
    Public Function DecodeTrameLecteur(ByVal cmd As Commande) As LecteurLordalin
        ' _Etape is not reset, so a reply that matches no case keeps the previous step.
        _SousFonction = -1
        Select Case cmd.CfReceive
            Case "l"c
                Select Case cmd.CsfReceive
                    Case "r"c
                        _SousFonction = EnumSousFonction.LECTURE_PARAM
                        LectureParametres(cmd)
                    Case "p"c
                        ' Only ever set to True within this class.
                        _SuccessWriteParam = True
                        _SousFonction = EnumSousFonction.ECRITURE_PARAM
                        _Etape = EnumEtape.ECRITURE_PARAM_OK

                    ' Recognised but sets nothing, so the sub-function stays -1.
                    Case "q"c
                End Select
            Case "B"c
                ' A "BD" reply with message "O" is answered by the server-reset step.
                If (cmd.CsfReceive = "D" AndAlso cmd.GetMessage = "O") Then
                    _SousFonction = EnumSousFonction.MAJ_FIRMWARE
                    _Etape = EnumEtape.RESET_SERVEUR
                End If
            Case "I"c
                If (cmd.CsfReceive = "B") Then
                    _SousFonction = EnumSousFonction.INFO_LOG


                End If
            Case "b"c
                ' "bo" with "b" confirms the bootloader; "bo" with "a" sets only the sub-function
                ' and keeps the step.
                If (cmd.CsfReceive = "o" AndAlso cmd.GetMessage = "b") Then

                    _SousFonction = EnumSousFonction.MAJ_FIRMWARE
                    _Etape = EnumEtape.BOOTLOADER_ON_OK
                ElseIf (cmd.CsfReceive = "o" AndAlso cmd.GetMessage = "a") Then
                    _SousFonction = EnumSousFonction.MAJ_FIRMWARE
                ElseIf (cmd.CsfReceive = "d" AndAlso cmd.GetMessage.StartsWith("b")) Then
                    _SousFonction = EnumSousFonction.DETECTION_LECT
                    ' Everything after the leading "b" is the version, so message "bX12" gives
                    ' "X12".
                    _Version = cmd.GetMessage.Substring(1)
                End If
            Case "D"c
                ' "DR" with "0" asks for the next chunk, so the step returns to SEND_FIRMWARE for
                ' the following GetBytes; "DE" with "0" follows the final chunk.
                If (cmd.CsfReceive = "R" AndAlso cmd.GetMessage = "0") Then
                    _SousFonction = EnumSousFonction.MAJ_FIRMWARE
                    _Etape = EnumEtape.SEND_FIRMWARE
                ElseIf (cmd.CsfReceive = "E" AndAlso cmd.GetMessage = "0") Then
                    _SousFonction = EnumSousFonction.REBOOT
                End If
            Case "E"c
                ' Ici je suis dans le cas d'une erreur, le lecteur Lordalin ne fonctionne pas
                If (cmd.CsfReceive = "E") Then
                    ' Only the message text is set here, not IsErreur; DecodeTrame copies it to
                    ' the received command.
                    If (cmd.GetMessage = "1") Then
                        cmd.ErrorMessage = "Erreur de communication avec le lecteur Lordalin."
                    ElseIf (cmd.GetMessage = "1") Then
                        cmd.ErrorMessage = "Le port COM spécifié est incorrect."
                    End If

                End If
        End Select
        Return Me
    End Function

#End Region

End Class
