' Part of the frmTransPIC form that loads the card list, creates the ticket printers, opens a
' serial port for the self-service ticket printer and draws the trace views. Cards come either
' from the boards' auto-configuration reply (GetCarteAutoConf) or from numbered configuration keys
' (GetListeCarteEVROTEC); both fill _CartesPIC keyed by address. GetPrinters builds one printer
' object per application role in Printers from the configured model numbers. TracerErr writes
' deduplicated messages to txtTrace and, no more than one message every 3 seconds, to the log
' file. The TraceData overloads append colour-coded frames to txtTrans, and ClearTrace empties it
' first when the next text would overflow the visible page. The PIC field serves as shared
' scratch: the loaders and IsAfficheurBiometrie overwrite it, and InitComImprimanteSelf reads
' whatever it holds when called.
Option Strict Off
Option Explicit On
Imports VELRELIA.IO
Imports VELRELIA.Conversion
Imports VELRELIA.Global.Variables


Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serial link to the self-service ticket printer; it stays Nothing when no printer is
    ''' configured, when the printer goes through an active card, or when opening the port failed.
    ''' </summary>
    Dim ComImprimante As Rs232

    ''' <summary>
    ''' Last message shown by TracerErr, used to drop an identical message that arrives straight
    ''' after it.
    ''' </summary>
    Private _msgBak As String
    ''' <summary>
    ''' Environment.TickCount at the last shown message; TracerErr writes to the log only when more
    ''' than 3000 ms have passed since then.
    ''' </summary>
    Private _TickBack As Long

    '***************************************************************************************
    Private Sub InitComImprimanteSelf()
        ' Port 0 means the printer has no port of its own.
        Dim SelfPortCom As Integer = ConfigEVROTEC.Value("iSelfImpPortCom", 0)
        ' AndAlso binds tighter than OrElse, so the test reads: model is 0, OR (port is 0 AND PIC
        ' is set AND PIC is active). If port is 0 and that card test fails, neither branch runs
        ' and ComImprimante keeps its previous value.
        Try
            '-- Pas d'imprimante ticket => On n'utilise pas le Port Com
            '-- Imprimante Ticket connectée à une carte ?
            If ConfigEVROTEC.Value("iSelfImpModel", 0) = 0 OrElse SelfPortCom = 0 AndAlso Not PIC Is Nothing AndAlso PIC.Etat = CartePIC.EtatPIC.Actif Then
                ComImprimante = Nothing
            ElseIf SelfPortCom > 0 Then
                ' Reached only with a non-zero model and a port above 0, for example model 2 and
                ' port 3 opens port 3.
                ComImprimante = New Rs232
                ComImprimante.Port = SelfPortCom
                ComImprimante.Open()
            End If
        Catch ex As Exception
            ' A failed Open leaves no half-open link behind; the reason is logged with the
            ' container application's name.
            ComImprimante = Nothing
            Memoire.AddToLogFile("[" & _AppliConteneur.ToString & "] InitComImprimanteSelf " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the Hybride flag of the first card whose address matches, or False when none does.
    ''' PIC has no local declaration here, so the loop assigns the shared PIC field and leaves it on
    ''' the matching card or on the last card in the collection. Of the two loaders shown, only
    ''' GetListeCarteEVROTEC sets Hybride (type code 4).
    ''' </summary>
    Private Function IsAfficheurBiometrie(ByVal adr As Integer) As Boolean
        For Each PIC In CartesPIC.Values
            If PIC.Adresse = adr Then Return PIC.Hybride
        Next
        Return False
    End Function

#Region "SubGet..."

    '***************************************************************************************
    Private Sub TracerErr(ByVal sMsg As String)
        ' An identical message repeated straight after itself is dropped completely: it is neither
        ' listed nor logged, and the timer is not reset.
        If sMsg = _msgBak Then
            Exit Sub
        ElseIf Not _TracerErreur Then
            Exit Sub
        ElseIf Not _LiaisonOk Then
            Exit Sub
        Else
            ' The list is not trimmed a line at a time; once it holds more than 250 lines it is
            ' emptied, so at most 251 entries are ever shown.
            If txtTrace.Items.Count > 250 Then
                txtTrace.Items.Clear()
            End If
            txtTrace.Items.Add(CStr(Date.Now) & "  " & sMsg)

            ' _TickBack is updated for every shown message, not only for logged ones. Messages at
            ' 0 s, 1 s and 2 s therefore log only the first, and a steady flow less than 3 s apart
            ' logs nothing more until a gap of over 3 s.
            If Environment.TickCount > _TickBack + 3000 Then
                Try
                    ' Log rollover: above 1,000,000 bytes the file is renamed to "memoire_"
                    ' followed by two digits each for year, day and month. The message is then
                    ' added to the current log.
                    If File.GetFileSize(Memoire.FileName) > 1000000 Then
                        My.Computer.FileSystem.RenameFile(Memoire.FileName, "memoire_" & Format(Date.Now, "yyddMM").ToString)
                    End If
                    Memoire.AddToLogFile("[" & _AppliConteneur.ToString & "] " & sMsg)
                Catch ex As Exception
                    ' Any failure in the size check, rename or write makes the method call
                    ' ClearLogFile(False), so the message is not retried.
                    Memoire.ClearLogFile(False)
                End Try
            End If

            _msgBak = sMsg
            _TickBack = Environment.TickCount
        End If
    End Sub

#Region "TraceTransmission"

    ' Gestion de la reception d'une chaine par TCP
    ' Si tous les caracteres sont en ASCII
    ' Le caractere 2 sert de séparateur
    Private Sub TraceDataRX(ByVal data As String)
        ' An empty frame leaves the view untouched, so ClearTrace is not called for it.
        If data = "" Then Exit Sub
        ' Every check must pass: form visible, pause off, reception ticked, ASCII mode. The
        ' decimal and hex modes use the Byte overload instead.
        If Me.Visible And Not Me.chkPause.Checked Then
            If Me.chkReception.Checked Then
                If Me.optAfficheAscii.Checked Then
                    Dim p As Integer
                    Dim Rxmask As String = ""
                    Dim Rxdata As String = ""
                    Try
                        ' The split is at the first Chr(2), which stays at the start of the second
                        ' part. Without a Chr(2), IndexOf gives -1, Substring throws, the Catch
                        ' swallows it and both parts stay empty, so the frame is not shown.
                        p = data.IndexOf(CStr(Chr(2)))
                        Rxmask = data.Substring(0, p)
                        Rxdata = data.Substring(p)
                    Catch
                    End Try
                    ' Partie masquée
                    Me.ClearTrace(Rxmask)
                    ' The part before the separator is drawn in chartreuse.
                    Me.txtTrans.SelectionColor = Color.Chartreuse
                    Me.txtTrans.AppendText(Rxmask)
                    ' Partie en clair
                    Me.ClearTrace(Rxdata)
                    ' Example: "AB" & Chr(2) & "123" gives mask "AB" and data Chr(2) & "123",
                    ' which is 4 characters long and so drawn in lime green; a longer clear part
                    ' is drawn in blue.
                    If (Rxdata.Length > 5) Then
                        Me.txtTrans.SelectionColor = Color.Blue
                    Else
                        Me.txtTrans.SelectionColor = Color.LimeGreen
                    End If
                    Me.txtTrans.AppendText(Rxdata)
                End If
            End If
        End If
    End Sub

    ' pour un affichage Decimal ou Hexa
    Private Sub TraceDataRX(ByVal data As Byte, Optional ByVal bError As Boolean = False)
        ' Shows one received byte as its value followed by a space. A byte flagged with bError is
        ' drawn in black, others in lime green. In ASCII mode nothing is written.
        If Me.Visible And Not Me.chkPause.Checked Then
            If Me.chkReception.Checked Then
                Dim str As String = ""
                If Me.optAfficheDecimal.Checked Then
                    str = data.ToString & " "
                ElseIf Me.optAfficheHexa.Checked Then
                    ' ToHex gets the decimal text of the byte (for 255 it gets "255"), not the
                    ' byte itself.
                    str = VELRELIA.Conversion.Convert.ToHex(data.ToString) & " "
                Else
                    Exit Sub
                End If
                Me.ClearTrace(str)
                If bError Then
                    Me.txtTrans.SelectionColor = Color.Black
                Else
                    Me.txtTrans.SelectionColor = Color.LimeGreen
                End If
                Me.txtTrans.AppendText(str)
            End If
        End If
    End Sub

    ' Gestion de la transmission d'une chaine par TCP 

    ' Si tous les caracteres sont en ASCII

    Private Sub TraceDataTX(ByVal data As String)
        ' Display follows the same gating as reception, but uses the emission checkbox.
        If Me.Visible And Not Me.chkPause.Checked Then
            If Me.chkEmission.Checked Then
                If Me.optAfficheAscii.Checked Then
                    Dim p As Integer
                    Dim Txmask As String
                    Dim Txdata As String
                    ' Partie masquée
                    p = data.IndexOf(",")
                    Txmask = data.Substring(0, p)
                    Txdata = data.Substring(p + 1)
                    Me.ClearTrace(Txmask)
                    Me.txtTrans.SelectionColor = Color.Purple
                    Me.txtTrans.AppendText(Txmask)
                    ' Partie en clair
                    Me.ClearTrace(Txdata)
                    Me.txtTrans.SelectionColor = Color.Red
                    Me.txtTrans.AppendText(Txdata)
                End If
            End If
        End If
    End Sub

    ' pour un affichage Decimal ou Hexa
    Private Sub TraceDataTX(ByVal data As Byte)
        ' Same conversion as the received-byte overload, but emitted bytes are always red and have
        ' no error colouring.
        If Me.Visible And Not Me.chkPause.Checked Then
            If Me.chkEmission.Checked Then
                Dim str As String = ""
                If Me.optAfficheDecimal.Checked Then
                    str = data.ToString & " "
                ElseIf Me.optAfficheHexa.Checked Then
                    str = VELRELIA.Conversion.Convert.ToHex(data.ToString) & " "
                Else
                    Exit Sub
                End If
                Me.ClearTrace(str)
                Me.txtTrans.SelectionColor = Color.Red
                Me.txtTrans.AppendText(str)
            End If
        End If
    End Sub

    ' Garde une page d'historique le txtTrans.
    Private Sub ClearTrace(ByVal Txt As String)
        ' Keeps at most about one visible page by clearing the whole box, not scrolling it. The
        ' measured single-line width of current plus new text, divided by the client width,
        ' estimates the wrapped line count. Example: width 1250 in a 500-wide box gives 1250 \ 500
        ' + 1 = 3 lines; at height 15 that is 45, above a 40-high client, so the box is cleared
        ' before the append.
        Dim TailleText As Size = New Size
        Try
            TailleText = TextRenderer.MeasureText(txtTrans.Text & Txt, _
        txtTrans.Font, txtTrans.Size, TextFormatFlags.TextBoxControl)
            Dim LineCount As Integer = TailleText.Width \ txtTrans.ClientSize.Width + 1
            If (TailleText.Height * LineCount > txtTrans.ClientSize.Height) Then
                txtTrans.Clear()
            End If
        Catch
        End Try
    End Sub
#End Region 'TraceTransmission

    '***************************************************************************************
    Private Sub GetCarteAutoConf()
        ' AutoConf's reply is either a status code or a list of card records separated by ";".
        Dim err As String = AutoConf()

        ' Only for these three codes is _LastErrorAutoConf written and no card added; a card list
        ' never updates it.
        If err = "0" OrElse err = "-9" OrElse err = "-0" Then
            _LastErrorAutoConf = err
            Exit Sub
        End If
        Dim PicConfig As Array = err.Split(";")
        ' Empty records, such as the one after a trailing ";", are skipped.
        For i As Integer = 0 To PicConfig.Length - 1
            err = PicConfig(i)
            If err <> "" Then
                PIC = New CartePIC
                ' Record layout: characters 0-1 are the hex address, 3 is the type letter, 4 is
                ' the program and 5, if present, is the version ("#" otherwise); character 2 is
                ' not read. Example: "0A:R12" gives address 10, reader type "R", program "1" and
                ' version "2".
                PIC.Adresse = VELRELIA.Conversion.Convert.Base16To10(err.Substring(0, 2))
                PIC.Programme = err.Substring(4, 1)
                PIC.Version = If(err.Length > 5, err.Substring(5, 1), "#")

                ' A letter outside this list leaves Type and TypeLetter as the new CartePIC sets
                ' them, but the card is still added.
                Select Case err.Substring(3, 1)
                    Case "B" ' Lecteur Biométrique (Fpass)
                        PIC.Type = CartePIC.TypePIC.Lecteur
                        PIC.TypeLetter = "B"
                    Case "R"
                        PIC.Type = CartePIC.TypePIC.Lecteur
                        PIC.TypeLetter = "R"
                    Case "T"
                        PIC.Type = CartePIC.TypePIC.Lecteur
                        PIC.TypeLetter = "T"
                    Case "A"
                        PIC.Type = CartePIC.TypePIC.Afficheur
                        PIC.TypeLetter = "A"
                    Case "O"
                        PIC.Type = CartePIC.TypePIC.Totalisateur
                        PIC.TypeLetter = "O"
                    Case "P"
                        PIC.Type = CartePIC.TypePIC.Depileur
                        PIC.TypeLetter = "P"
                    Case "D"
                        PIC.Type = CartePIC.TypePIC.DAP
                        PIC.TypeLetter = "D"
                End Select

                ' Auto-detected cards all get application 1 and are marked active; no other field
                ' is filled here.
                PIC.Application = 1
                PIC.Active = True
                Me._CartesPIC.Add(PIC.Adresse, PIC)
            End If
        Next
        ' Clearing the shared PIC keeps the last loaded card from remaining the current card.
        PIC = Nothing
    End Sub

    '***************************************************************************************
    Private Sub GetListeCarteEVROTEC()
        Dim i As Integer
        ' Config keys use a zero-based index: for i = 1 the keys are "GridPic0_…". A count of 0
        ' loads nothing.
        For i = 1 To ConfigEVROTEC.Value("GridPic_NbCarte", 0)
            PIC = New CartePIC

            PIC.Adresse = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_AdressePic", 0)
            PIC.Programme = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Prog", "0")
            PIC.Version = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Version", "0")
            PIC.Afficheur = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Afficheur", 0)
            PIC.Imprimante = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Imprimante", 0)
            PIC.LecteurAssocie2 = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Lecteur2", 0)
            PIC.LecteurAssocie3 = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Lecteur3", 0)
            PIC.Totalisateur = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Compteur", 0)
            PIC.Application = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Application", "")
            PIC.Libelle = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Lib", "")
            ' Active is not read separately; it is derived from the configured state, which
            ' defaults to 1.
            PIC.Etat = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Active", 1)
            PIC.Active = (PIC.Etat = CartePIC.EtatPIC.Actif)
            PIC.Borne = ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Borne", 1)
            ' Numeric type code from configuration, mapped to a card type and the same letters
            ' used by the auto-configuration records.
            Select Case ConfigEVROTEC.Value("GridPic" & CStr(i - 1) & "_Type", 0)
                Case 0 ' Lecteur de puce, pistes
                    PIC.Type = CartePIC.TypePIC.Lecteur
                    PIC.TypeLetter = "T"
                Case 1 'Lecteur Code barres
                    PIC.Type = CartePIC.TypePIC.Lecteur
                    PIC.TypeLetter = "R"
                Case 6 'DAP
                    PIC.Type = CartePIC.TypePIC.DAP
                    PIC.TypeLetter = "D"
                Case 7 'Lecteur Biometrique
                    PIC.Type = CartePIC.TypePIC.Lecteur
                    PIC.TypeLetter = "B"
                ' Code 4 is a reader flagged Hybride and sets no TypeLetter; IsAfficheurBiometrie
                ' reports this flag.
                Case 4
                    PIC.Type = CartePIC.TypePIC.Lecteur
                    PIC.Hybride = True
                Case 2 ' Afficheur EVROTEC
                    PIC.Type = CartePIC.TypePIC.Afficheur
                    PIC.TypeLetter = "A"
                Case 3 ' Compteur
                    PIC.Type = CartePIC.TypePIC.Totalisateur
                    PIC.TypeLetter = "O"
                Case 5 ' Doseuse
                    PIC.Type = CartePIC.TypePIC.Depileur
                    PIC.TypeLetter = "P"
            End Select
            Me._CartesPIC.Add(PIC.Adresse, PIC)
        Next i
        PIC = Nothing
    End Sub
#End Region 'SubGet...

#Region "GetPrinters"
    '***************************************************************************************
    Private Sub GetPrinters()
        ' REV2 , Connexion Evrotec/VXT Centralisée
        '---------------------------------------------------
        ' IMPRIMANTE SELFCARE = OP_SELF_CAR
        '---------------------------------------------------
        Select Case ConfigEVROTEC.Value("iSelfImpModel", CInt(0))
            ' Each role below repeats the same mapping: ODP200 and Samsung_KR3 share the ODP200
            ' driver, and THERMOG_HORIZON is TG2460 built with "H". A model that matches no case
            ' adds no entry for that role. Each role gets its own instance.
            Case TicketPrinter.CBM_750
                Printers.Add(VELRELIA.Global.Appli.Self, New CBM750)
            Case TicketPrinter.Epson_TSP700
                Printers.Add(VELRELIA.Global.Appli.Self, New TSP700)
            Case TicketPrinter.ODP200, TicketPrinter.Samsung_KR3
                Printers.Add(VELRELIA.Global.Appli.Self, New ODP200)
            Case TicketPrinter.PMU230
                Printers.Add(VELRELIA.Global.Appli.Self, New PMU23XX)
            Case TicketPrinter.THERMOG_MONO
                Printers.Add(VELRELIA.Global.Appli.Self, New TG2460)
            Case TicketPrinter.THERMOG_HORIZON
                Printers.Add(VELRELIA.Global.Appli.Self, New TG2460("H"))
        End Select
        '---------------------------------------------------
        ' IMPRIMANTE RESERVATION = RESA
        '---------------------------------------------------
        Select Case ConfigEVROTEC.Value("iRSVImpModel", CInt(0))
            ' Reservation printer.
            Case TicketPrinter.CBM_750
                Printers.Add(VELRELIA.Global.Appli.Reservation, New CBM750)
            Case TicketPrinter.Epson_TSP700
                Printers.Add(VELRELIA.Global.Appli.Reservation, New TSP700)
            Case TicketPrinter.ODP200, TicketPrinter.Samsung_KR3
                Printers.Add(VELRELIA.Global.Appli.Reservation, New ODP200)
            Case TicketPrinter.PMU230
                Printers.Add(VELRELIA.Global.Appli.Reservation, New PMU23XX)
            Case TicketPrinter.THERMOG_MONO
                Printers.Add(VELRELIA.Global.Appli.Reservation, New TG2460)
            Case TicketPrinter.THERMOG_HORIZON
                Printers.Add(VELRELIA.Global.Appli.Reservation, New TG2460("H"))
        End Select
        'REV437 : CFT Compilation, TSP 700
        '---------------------------------------------------
        ' IMPRIMANTE CFT = CFT
        '---------------------------------------------------
        Select Case ConfigEVROTEC.Value("iCFTImpModel", CInt(0))
            ' Cafeteria printer.
            Case TicketPrinter.CBM_750
                Printers.Add(VELRELIA.Global.Appli.Cafeteria, New CBM750)
            Case TicketPrinter.Epson_TSP700
                Printers.Add(VELRELIA.Global.Appli.Cafeteria, New TSP700)
            Case TicketPrinter.ODP200, TicketPrinter.Samsung_KR3
                Printers.Add(VELRELIA.Global.Appli.Cafeteria, New ODP200)
            Case TicketPrinter.PMU230
                Printers.Add(VELRELIA.Global.Appli.Cafeteria, New PMU23XX)
            Case TicketPrinter.THERMOG_MONO
                Printers.Add(VELRELIA.Global.Appli.Cafeteria, New TG2460)
            Case TicketPrinter.THERMOG_HORIZON
                Printers.Add(VELRELIA.Global.Appli.Cafeteria, New TG2460("H"))
        End Select
        '---------------------------------------------------
        ' IMPRIMANTE TICKET CENTRE = ACC
        '---------------------------------------------------
        Select Case ConfigEVROTEC.Value("iACCImpModel", CInt(0))
            ' Ticket printer for the Acces role.
            Case TicketPrinter.CBM_750
                Printers.Add(VELRELIA.Global.Appli.Acces, New CBM750)
            Case TicketPrinter.Epson_TSP700
                Printers.Add(VELRELIA.Global.Appli.Acces, New TSP700)
            Case TicketPrinter.ODP200, TicketPrinter.Samsung_KR3
                Printers.Add(VELRELIA.Global.Appli.Acces, New ODP200)
            Case TicketPrinter.PMU230
                Printers.Add(VELRELIA.Global.Appli.Acces, New PMU23XX)
            Case TicketPrinter.THERMOG_MONO
                Printers.Add(VELRELIA.Global.Appli.Acces, New TG2460)
            Case TicketPrinter.THERMOG_HORIZON
                Printers.Add(VELRELIA.Global.Appli.Acces, New TG2460("H"))
        End Select
        '---------------------------------------------------
        ' IMPRIMANTE ABUS = RTD
        '---------------------------------------------------
        Select Case ConfigEVROTEC.Value("iRTDImpModel", CInt(0))
            ' Printer for the Retard role.
            Case TicketPrinter.CBM_750
                Printers.Add(VELRELIA.Global.Appli.Retard, New CBM750)
            Case TicketPrinter.Epson_TSP700
                Printers.Add(VELRELIA.Global.Appli.Retard, New TSP700)
            Case TicketPrinter.ODP200, TicketPrinter.Samsung_KR3
                Printers.Add(VELRELIA.Global.Appli.Retard, New ODP200)
            Case TicketPrinter.PMU230
                Printers.Add(VELRELIA.Global.Appli.Retard, New PMU23XX)
            Case TicketPrinter.THERMOG_MONO
                Printers.Add(VELRELIA.Global.Appli.Retard, New TG2460)
            Case TicketPrinter.THERMOG_HORIZON
                Printers.Add(VELRELIA.Global.Appli.Retard, New TG2460("H"))
        End Select
        '---------------------------------------------------
        ' IMPRIMANTE CLIENT SPECIAL = OP_CLT
        '---------------------------------------------------
        Select Case ConfigEVROTEC.Value("iCLTImpModel", CInt(0))
            ' Special customer printer, kept under the Consultation role.
            Case TicketPrinter.CBM_750
                Printers.Add(VELRELIA.Global.Appli.Consultation, New CBM750)
            Case TicketPrinter.Epson_TSP700
                Printers.Add(VELRELIA.Global.Appli.Consultation, New TSP700)
            Case TicketPrinter.ODP200, TicketPrinter.Samsung_KR3
                Printers.Add(VELRELIA.Global.Appli.Consultation, New ODP200)
            Case TicketPrinter.PMU230
                Printers.Add(VELRELIA.Global.Appli.Consultation, New PMU23XX)
            Case TicketPrinter.THERMOG_MONO
                Printers.Add(VELRELIA.Global.Appli.Consultation, New TG2460)
            Case TicketPrinter.THERMOG_HORIZON
                Printers.Add(VELRELIA.Global.Appli.Consultation, New TG2460("H"))
        End Select
        '---------------------------------------------------
        ' IMPRIMANTE COPY = OP_CPY
        '---------------------------------------------------
        Select Case ConfigEVROTEC.Value("iCPYImpModel", CInt(0))
            ' Copy printer, kept under the Photocopie role.
            Case TicketPrinter.CBM_750
                Printers.Add(VELRELIA.Global.Appli.Photocopie, New CBM750)
            Case TicketPrinter.Epson_TSP700
                Printers.Add(VELRELIA.Global.Appli.Photocopie, New TSP700)
            Case TicketPrinter.ODP200, TicketPrinter.Samsung_KR3
                Printers.Add(VELRELIA.Global.Appli.Photocopie, New ODP200)
            Case TicketPrinter.PMU230
                Printers.Add(VELRELIA.Global.Appli.Photocopie, New PMU23XX)
            Case TicketPrinter.THERMOG_MONO
                Printers.Add(VELRELIA.Global.Appli.Photocopie, New TG2460)
            Case TicketPrinter.THERMOG_HORIZON
                Printers.Add(VELRELIA.Global.Appli.Photocopie, New TG2460("H"))
        End Select
        ' The kiosk printer is built once and not added until the container application is known.
        ' Outside the kiosk it is built and then not used.
        Dim KSKPrint As Object = Nothing
        '-----------------------------------------
        ' IMPRIMANTE BORNE KSK = OP_KSK
        '-----------------------------------------                                        
        Select Case ConfigEVROTEC.Value("iKSKImpModel", CInt(0))
            Case TicketPrinter.CBM_750
                KSKPrint = New CBM750
            Case TicketPrinter.Epson_TSP700
                KSKPrint = New TSP700
            Case TicketPrinter.ODP200, TicketPrinter.Samsung_KR3
                KSKPrint = New ODP200
            Case TicketPrinter.PMU230
                KSKPrint = New PMU23XX
            Case TicketPrinter.THERMOG_MONO
                KSKPrint = New TG2460
            Case TicketPrinter.THERMOG_HORIZON
                KSKPrint = New TG2460("H")
        End Select
        'REV2 , Connexion Evrotec/VXT Centralisée
        If _AppliConteneur = VELRELIA.Global.Appli.Kiosk Then
            ' In the kiosk the single KSKPrint object replaces the Acces, Consultation, Retard and
            ' Reservation printers and is also stored under Kiosk, so all five share one device.
            ' Each Remove runs first so that the following Add replaces whatever that role got
            ' above. An unmatched kiosk model stores Nothing under all five roles.
            Printers.Remove(VELRELIA.Global.Appli.Acces)
            Printers.Add(VELRELIA.Global.Appli.Acces, KSKPrint)
            Printers.Remove(VELRELIA.Global.Appli.Consultation)
            Printers.Add(VELRELIA.Global.Appli.Consultation, KSKPrint)
            Printers.Remove(VELRELIA.Global.Appli.Retard)
            Printers.Add(VELRELIA.Global.Appli.Retard, KSKPrint)
            Printers.Remove(VELRELIA.Global.Appli.Reservation)
            Printers.Add(VELRELIA.Global.Appli.Reservation, KSKPrint)
            Printers.Add(VELRELIA.Global.Appli.Kiosk, KSKPrint)
        End If
    End Sub
#End Region 'GetPrinters

    ''' <summary>
    ''' Blocks the calling thread; on the form's thread the UI freezes for that long. With Option
    ''' Strict Off the Long is narrowed to Integer for Thread.Sleep, and a value above
    ''' Integer.MaxValue raises OverflowException.
    ''' </summary>
    Public Shared Sub xWait(ByVal MiliSecToWait As Long)
        System.Threading.Thread.Sleep(MiliSecToWait)
    End Sub
End Class
