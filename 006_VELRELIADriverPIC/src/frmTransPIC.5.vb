' Builds and sends output for this form on two serial links: raw print streams to the ticket
' printer on ComImprimante, and command frames to the PIC boards through GetTrans. A GetTrans call
' takes a board address, a function code from CFtoString and a payload string. Most board methods
' treat address 0 as "no board" and return at once. Display overloads all end in the full
' eight-argument Afficher, which builds the frame. The ticket methods assemble strings with a
' Printer's Init, PreparerLigne and PreparerCoupure, then pass them to ImprimerTicket.
' ImprimerTicket sets g_ImpressionEnCours while it works and logs instead of throwing.
Option Explicit On

Imports System.IO.Ports
Imports System.Text
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Depileur
Imports VELRELIA.IO
Imports VELRELIA.Ressources
Imports VELRELIA.Port
Imports VELRELIA.[Global]

Partial Public Class frmTransPIC
    Inherits Form

    ''' <summary>
    ''' Printer status object. ImprimerTicket passes it to OnEtatPrinter before printing on models 5
    ''' and 6, and GetEtatPrinter refreshes and returns the same instance.
    ''' </summary>
    Private EtatTG2460 As EtatPrinterEventArgs

    ''' <summary>
    ''' Needs at least one printer and an open port. The one-argument overload only checks that the
    ''' port exists.
    ''' </summary>
    Public Sub ImprimerTicket(ByVal TextToPrint As String, ByVal CoupePapier As Boolean)
        If Me.Printers.Count = 0 Then
            Exit Sub
        End If
        If (Me.ComImprimante Is Nothing) OrElse (Not Me.ComImprimante.IsOpen) Then
            Exit Sub
        End If
        ' Uses the Kiosk printer's sequences, so the stream sent is Init() & text, plus the
        ' full-cut sequence when CoupePapier is True.
        TextToPrint = DirectCast(Me.Printers([Global].Appli.Kiosk), Printer).Init() & TextToPrint
        If CoupePapier Then
            TextToPrint = TextToPrint & DirectCast(Me.Printers([Global].Appli.Kiosk), Printer).PreparerCoupure(Printer.CoupurePapier.Total)
        End If
        Me.ImprimerTicket(TextToPrint)
    End Sub

    ''' <summary>
    ''' Returns silently when there is no printer or no port. Any failure, including an offline
    ''' printer, is written to the log and never reaches the caller.
    ''' </summary>
    Public Sub ImprimerTicket(ByVal TextToPrint As String)
        If Me.Printers.Count = 0 Then
            Exit Sub
        End If
        If (Me.ComImprimante Is Nothing) Then
            Exit Sub
        End If
        Try
            ' The status check runs only when bKSKEtatTG2460 is on (default True) and iKSKImpModel
            ' is 5 or 6. An offline state throws here, so the Write is skipped and the Catch logs
            ' the error with ErreurMsg.
            If Variables.ConfigEVROTEC.Value("bKSKEtatTG2460", True) Then
                If Variables.ConfigEVROTEC.Value("iKSKImpModel", 0) = 5 OrElse Variables.ConfigEVROTEC.Value("iKSKImpModel", 0) = 6 Then
                    ' Set before the status query; the Finally clears it on every path, including
                    ' the throw above.
                    g_ImpressionEnCours = True
                    OnEtatPrinter(EtatTG2460)
                    If EtatTG2460.IsOnLine = False Then
                        Throw New Exception("IsOnLine=false " & EtatTG2460.ErreurMsg)
                    End If
                End If
            End If
            ' Keeps the last emitted text in _DataEmis, which is also the value traced by
            ' TraceDataTX.
            _DataEmis = TextToPrint
            ComImprimante.Write(_DataEmis)
            Variables.Memoire.AddToLogFile("Impression Ok")
            Me.TraceDataTX(_DataEmis)
            ' Short pause after each write, so back-to-back tickets are spaced on the port.
            Me.xWait(20)
        Catch ex As Exception
            ' Prefixes the message with the container application so log lines can be told apart.
            Variables.Memoire.AddToLogFile("[" & _AppliConteneur.ToString & "] " & ex.Message)
        Finally
            g_ImpressionEnCours = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds a Cafeteria ticket header in this order: init, blank line, establishment block,
    ''' non-empty titles, a 30-dash rule and a blank line. Champs must hold an Etablissement entry.
    ''' </summary>
    Private Function EnteteTicketCafet(ByVal Champs As Hashtable, ByVal TitreLine1 As String, Optional ByVal TitreLine2 As String = "", Optional ByVal TitreLine3 As String = "", Optional ByVal TitreLine4 As String = "") As String
        Dim sLine As New StringBuilder
        Dim _CurrentPrinter As Printer = DirectCast(Me.Printers([Global].Appli.Cafeteria), Printer)
        sLine.Append(_CurrentPrinter.Init())
        Dim Message As String = ""
        sLine.Append(_CurrentPrinter.PreparerLigne(Message, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        Message = CType(Champs(ChampsUtilsTicket.Etablissement), String)
        If Not Message.Equals(String.Empty) Then
            ' Splits on CR and LF and drops empty pieces, so "A" CrLf CrLf "B" gives two lines.
            ' The first line prints bold and the rest print normal, all centered.
            Dim aLigneEtablissement() As String = Message.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim i As Integer
            For i = 0 To aLigneEtablissement.Length - 1
                If i = 0 Then
                    sLine.Append(_CurrentPrinter.PreparerLigne(aLigneEtablissement(i), Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
                Else
                    sLine.Append(_CurrentPrinter.PreparerLigne(aLigneEtablissement(i), Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
                End If
            Next i
            ' This rule appears only after an establishment block. With no establishment, the
            ' ticket gets a single rule, placed after the titles.
            Message = StrDup(30, "-")
            sLine.Append(_CurrentPrinter.PreparerLigne(Message, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
        End If
        ' Each title line is optional; an empty string prints nothing rather than a blank line.
        If Not TitreLine1.Equals(String.Empty) Then
            sLine.Append(_CurrentPrinter.PreparerLigne(TitreLine1, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
        End If
        If Not TitreLine2.Equals(String.Empty) Then
            sLine.Append(_CurrentPrinter.PreparerLigne(TitreLine2, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
        End If
        If Not TitreLine3.Equals(String.Empty) Then
            sLine.Append(_CurrentPrinter.PreparerLigne(TitreLine3, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
        End If
        If Not TitreLine4.Equals(String.Empty) Then
            sLine.Append(_CurrentPrinter.PreparerLigne(TitreLine4, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
        End If
        Message = StrDup(30, "-")
        sLine.Append(_CurrentPrinter.PreparerLigne(Message, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Centrer))
        Message = ""
        sLine.Append(_CurrentPrinter.PreparerLigne(Message, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        Return sLine.ToString
    End Function

    ''' <summary>
    ''' Appends the footer to the caller's builder: a blank line, "Le " plus the current time in the
    ''' "ddd dd/MM/yy HH:mm:ss" pattern using the current culture's day abbreviation, then a full
    ''' paper cut.
    ''' </summary>
    Private Sub FinTicketCafet(ByRef Line As StringBuilder, ByVal CurrentPrinter As Printer)
        Dim Message As String = ""
        Line.Append(CurrentPrinter.PreparerLigne(Message, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        Message = "Le " & Date.Now.ToString("ddd dd/MM/yy HH:mm:ss")
        Line.Append(CurrentPrinter.PreparerLigne(Message, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir, Printer.Alignement.Gauche))
        Line.Append(CurrentPrinter.PreparerCoupure(Printer.CoupurePapier.Total))
    End Sub

    ''' <summary>
    ''' Writes ten Chr(5) characters straight to the PIC port, then sends Lecteurs_OnOff with
    ''' payload "1" to address &amp;HFE. Eteindre does the same with Chr(7) and "0".
    ''' </summary>
    Public Sub Allumer()
        ComPIC.Write(StrDup(10, Chr(5)))
        Me.GetTrans(&HFE, Me.CFtoString(CF.Lecteurs_OnOff), "1", False)
    End Sub

    Public Sub Eteindre()
        ComPIC.Write(StrDup(10, Chr(7)))
        Me.GetTrans(&HFE, Me.CFtoString(CF.Lecteurs_OnOff), "0", False)
    End Sub

    ''' <summary>
    ''' Uses the two-argument GetTrans and returns its reply for the Autoconfig function at address
    ''' &amp;HFF.
    ''' </summary>
    Public Function AutoConf() As String
        Return Me.GetTrans(&HFF, Me.CFtoString(CF.Autoconfig))
    End Function

    ''' <summary>
    ''' Sends Declencher with payload "1" to the given board, without waiting for a reply (last
    ''' argument False).
    ''' </summary>
    Public Sub Distribution(ByVal adr As Integer)
        If adr = 0 Then Exit Sub
        Me.GetTrans(adr, Me.CFtoString(CF.Declencher), "1", False)
    End Sub

    ' Obtenir le dernier Etat du printer
    Public Function GetEtatPrinter() As EtatPrinterEventArgs
        ' Returns Nothing when the port is closed or no status has been received yet. Otherwise it
        ' refreshes and returns the shared instance, so callers hold an object that later
        ' refreshes also change.
        If (Not Me.ComImprimante Is Nothing) AndAlso Me.ComImprimante.IsOpen Then
            If Not EtatTG2460 Is Nothing Then
                EtatTG2460.Refresh(False)
                Return EtatTG2460
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns "" for address 0; otherwise it returns the board's reply to Interroger.
    ''' </summary>
    Public Function Interroger(ByVal adr As Integer) As String
        If adr = 0 Then Return ""
        Return Me.GetTrans(adr, Me.CFtoString(CF.Interroger), True)
    End Function

    Public Sub SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(ByVal adr As Integer)
        If adr = 0 Then Exit Sub
        Dim sToday As Date
        Dim sSemaine As String

        sToday = Date.Now

        ' Payload order: day, month minus one, year minus 1900, hour, minute, second, a literal
        ' "0", then GetBrillance(adr). For March the month field is Base10To16(2).
        Dim JourHex As String = Convert.ToHex(sToday.Day)
        Dim MoisHex As String = Convert.Base10To16(sToday.Month - 1)
        sSemaine = Convert.ToHex(sToday.Year - 1900)

        Dim HeureHex As String = Convert.ToHex(sToday.Hour)
        Dim MinHex As String = Convert.ToHex(sToday.Minute)
        Dim SecHex As String = Convert.ToHex(sToday.Second)

        ' The integer 0 is concatenated as the text "0" between the seconds and the brightness.
        Me.GetTrans(adr, Me.CFtoString(CF.Synchro_Heure), JourHex & MoisHex & sSemaine & HeureHex & MinHex & SecHex & 0 _
        & GetBrillance(adr), False)

    End Sub

    ''' <summary>
    ''' Sends the time to every card of type Afficheur. Hybrid cards are not included here, unlike
    ''' AfficherPartout.
    ''' </summary>
    Public Sub SynchroDateTime()
        For Each PIC In Me.CartesPIC.Values
            If PIC.Type = CartePIC.TypePIC.Afficheur Then
                SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(PIC.Adresse)
            End If
        Next PIC
    End Sub

    ''' <summary>
    ''' First clears the screen with a separate object at the same address (Voyant.Aucun,
    ''' SousFonction Effacer). Then it sends each line at rows 0, 2, 4 and so on. Blank lines are
    ''' not sent but still advance the row, so {"A", " ", "B"} puts A at row 0 and B at row 4.
    ''' </summary>
    Public Sub AfficherGraphique(ByVal ag As AfficheurGraphique, ByVal lignes As List(Of String))
        If ag.Adr = 0 Then Exit Sub

        Dim Clear = New AfficheurGraphique(ag.Adr, Voyant.Aucun)
        Clear.SousFonction = AfficheurGraphique.SousFct.Effacer
        Me.GetTrans(Clear.Adr, Me.CFtoString(CF.Afficher), Clear.GetTrame(), False)

        ag.Ligne = 0
        Dim Ligne As String
        For Each Ligne In lignes
            If Ligne.Trim.Length > 0 Then
                Me.GetTrans(ag.Adr, Me.CFtoString(CF.Afficher), ag.GetTrame(Ligne), False)
            End If
            ag.Ligne += 2
        Next
    End Sub

    ''' <summary>
    ''' Blanks rows 0 to 14 in steps of 2, eight rows in all, each with 20 spaces. It keeps the
    ''' caller's indicator, since EffacerLigne copies ag.Voyant.
    ''' </summary>
    Private Sub ClearAfficheurGraphique(ByVal ag As AfficheurGraphique)
        Dim EffacerLigne = New AfficheurGraphique(ag.Adr, New String(" "c, 20), ag.Voyant)
        For i As Integer = 0 To 14 Step 2
            EffacerLigne.Ligne = i
            Me.GetTrans(EffacerLigne.Adr, Me.CFtoString(CF.Afficher), EffacerLigne.GetTrame(), False)
        Next
    End Sub

    ''' <summary>
    ''' Builds display frames. Biometric displays get a single frame: doubled duration plus two
    ''' accent-free 16-character lines, with "carte" replaced by "main". Other displays get one
    ''' frame per non-empty line: "H" or "L", the duration in hex, one indicator character, a
    ''' scroll/counter field, then the text.
    ''' </summary>
    Public Sub Afficher___Obsolete___Utiliser___Trans_Afficher(ByVal adr As Integer, ByVal ligne1 As String, ByVal ligne2 As String, ByVal indicator As Voyant _
    , ByVal Compteur As Integer, ByVal defiler As Defilement, ByVal Duree As Integer, ByVal ModeVeille As Boolean)
        If adr = 0 Then Exit Sub
        Dim Voyant As String
        Dim DureeHex As String = Convert.ToHex(Duree)
        ' The indicator code and brightness are joined as a binary string, turned into a decimal
        ' number, then into a single character by ChrW. In sleep mode a fixed bit pattern replaces
        ' them.
        If Not ModeVeille Then
            Voyant = Me.GetCodeVoyant(indicator) & GetBrillance(adr)
        Else
            Voyant = "01001001"
        End If
        Voyant = Convert.Base2To10(Voyant)
        Voyant = ChrW(Voyant)
        ' The field is "0" when static and "A" when scrolling. Any positive Compteur replaces
        ' either value with its decimal text, for example 3 gives "3".
        Dim DefilerCpt As String = "0"
        If defiler = Defilement.Defiler Then
            DefilerCpt = "A"
        End If
        If Compteur > 0 Then
            DefilerCpt = Compteur
        End If
        If Me.IsAfficheurBiometrie(adr) Then
            ' on ecrit en dur "main"
            ligne1 = ligne1.Replace("carte", "main").Replace("CARTE", "MAIN").Replace("Carte", "Main")
            ligne2 = ligne2.Replace("carte", "main").Replace("CARTE", "MAIN").Replace("Carte", "Main")
            DureeHex = Convert.ToHex(Duree * 2)
            ligne1 = Convert.SansAccent(ligne1)
            ' LSet pads or truncates to exactly 16 characters: "Bonjour" becomes "Bonjour" plus
            ' nine spaces, and a 20-character line loses its last four.
            ligne1 = LSet(ligne1, 16)
            ligne2 = Convert.SansAccent(ligne2)
            ligne2 = LSet(ligne2, 16)
            Me.GetTrans(adr, Me.CFtoString(CF.Afficher), DureeHex & ligne1 & ligne2, False)
        Else
            If ligne1 <> "" Then
                ligne1 = Convert.SansAccent(ligne1)
                If defiler = Defilement.Statique Then
                    ' Only static lines are forced to 20 characters; scrolling text keeps its
                    ' length.
                    ligne1 = LSet(ligne1, 20)
                End If
                Me.GetTrans(adr, Me.CFtoString(CF.Afficher), ("H" & DureeHex) & Voyant & DefilerCpt & ligne1, False)
            End If
            If ligne2 <> "" Then
                ligne2 = Convert.SansAccent(ligne2)
                If defiler = Defilement.Statique Then
                    ligne2 = LSet(ligne2, 20)
                End If
                ' A counter of "1" goes with the top line only, and the bottom line gets "0". Any
                ' other counter value is sent with both lines.
                If DefilerCpt = "1" Then DefilerCpt = "0"
                Me.GetTrans(adr, Me.CFtoString(CF.Afficher), ("L" & DureeHex) & Voyant & DefilerCpt & ligne2, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shortcut: no indicator, no counter, static text, the board's default duration, no sleep
    ''' mode.
    ''' </summary>
    Public Sub Afficher___Obsolete___Utiliser___Trans_Afficher(ByVal adr As Integer, ByVal ligne1 As String, ByVal ligne2 As String)
        If adr = 0 Then Exit Sub
        Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, ligne1, ligne2, Voyant.Aucun, 0, Defilement.Statique, GetDureeAffichage(adr), False)
    End Sub

    Public Sub Afficher___Obsolete___Utiliser___Trans_Afficher(ByVal adr As Integer, ByVal ligne1 As String, ByVal ligne2 As String, ByVal indicator As Voyant)
        If adr = 0 Then Exit Sub
        Dim Compteur As Integer
        ' A green indicator implies counter 1, which the full method sends only with the top line.
        If indicator = Voyant.Vert Then
            Compteur = 1
        End If

        Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, ligne1, ligne2, indicator, Compteur, Defilement.Statique, GetDureeAffichage(adr), False)
    End Sub

    Public Sub Afficher___Obsolete___Utiliser___Trans_Afficher(ByVal adr As Integer, ByVal ligne1 As String, ByVal ligne2 As String, ByVal defiler As Defilement, ByVal veille As Boolean)
        If adr = 0 Then Exit Sub
        Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, ligne1, ligne2, Voyant.Aucun, 0, defiler, GetDureeAffichage(adr), veille)
    End Sub

    Public Sub Afficher___Obsolete___Utiliser___Trans_Afficher(ByVal adr As Integer, ByVal ligne1 As String, ByVal ligne2 As String, ByVal Duree As Integer)
        If adr = 0 Then Exit Sub
        Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, ligne1, ligne2, Voyant.Aucun, 0, Defilement.Statique, Duree, False)
    End Sub

    Public Sub AfficherPartout(ByVal ligne1 As String, ByVal ligne2 As String)
        For Each PIC In Me.CartesPIC.Values
            ' Targets display cards, plus hybrid cards whose own address is their display address.
            If PIC.Type = CartePIC.TypePIC.Afficheur OrElse (PIC.Hybride AndAlso PIC.Adresse = PIC.Afficheur) Then
                Me.Afficher___Obsolete___Utiliser___Trans_Afficher(PIC.Adresse, ligne1, ligne2)
            End If
        Next PIC
    End Sub

    Public Sub AfficherPartout(ByVal ligne1 As String, ByVal ligne2 As String, ByVal duree As Integer)
        For Each PIC In Me.CartesPIC.Values
            If PIC.Type = CartePIC.TypePIC.Afficheur OrElse (PIC.Hybride AndAlso PIC.Adresse = PIC.Afficheur) Then
                Me.Afficher___Obsolete___Utiliser___Trans_Afficher(PIC.Adresse, ligne1, ligne2, Voyant.Aucun, 0, Defilement.Statique, duree, False)
            End If
        Next PIC
    End Sub

    Public Sub TesterAfficheur()
        For Each PIC In Me.CartesPIC.Values
            If PIC.Type = CartePIC.TypePIC.Afficheur Then
                Me.TesterAfficheur(PIC.Adresse)
            End If
        Next PIC
    End Sub

    Public Sub TesterAfficheur(ByVal adr As Integer)
        If adr = 0 Then Exit Sub
        ' Shows blank lines with the red indicator, then fills both lines with twenty Chr(20)
        ' characters under green.
        Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, " ", " ", Voyant.Rouge)
        Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, StrDup(20, Chr(20)), StrDup(20, Chr(20)), Voyant.Vert)
    End Sub

    Public Sub BluetoothDirect(ByVal adr As Integer, ByVal sMessage As String)
        If adr = 0 Then Exit Sub
        ' Caps the raw message at 30 characters. The CartePIC overload below does not cap it.
        If sMessage.Length > 30 Then
            sMessage = sMessage.Substring(0, 30)
        End If
        Me.GetTrans(adr, Me.CFtoString(CF.Afficher), sMessage, False)
    End Sub

    Public Sub BluetoothDirect(ByVal LecteurPic As CartePIC, ByVal sMessage As String)
        ' A card with TypeLetter "B" receives the message itself. For any other card, the message
        ' goes to each Bluetooth reader whose address equals its LecteurAssocie2 or
        ' LecteurAssocie3; if none match, nothing is sent.
        If LecteurPic.TypeLetter = "B" Then
            Me.GetTrans(LecteurPic.Adresse, Me.CFtoString(CF.Afficher), sMessage, False)
        Else
            'LEcteur filaire les afficheur bluetooth associés
            For Each PIC In Me._CartesPIC.Values
                If PIC.Type = CartePIC.TypePIC.Lecteur AndAlso PIC.TypeLetter = "B" Then
                    If PIC.Adresse = LecteurPic.LecteurAssocie2 OrElse PIC.Adresse = LecteurPic.LecteurAssocie3 Then
                        Me.GetTrans(PIC.Adresse, Me.CFtoString(CF.Afficher), sMessage, False)
                    End If
                End If
            Next PIC
        End If 'Afficher/Ecrire sur mon lecteur Bluetooth
    End Sub

    Public Sub Bluetooth(ByVal adr As Integer, ByVal sMessage As String, ByVal indicator As Voyant)
        Me.Bluetooth(adr, 0, sMessage, indicator)
    End Sub

    Public Sub Bluetooth(ByVal adr As Integer, ByVal HoteId As Integer, ByVal sMessage As String, ByVal indicator As Voyant)
        If adr = 0 Then Exit Sub
        ' Frame format is HoteId, vertical tab, message, vertical tab, indicator number. Above 30
        ' characters, only the message is shortened, by the excess. With HoteId 0, indicator 1 and
        ' a 40-character message, the total is 44, so 14 characters are cut and the frame is 30.
        Dim BluetoothMessage As String = HoteId & vbVerticalTab & sMessage & vbVerticalTab & CInt(indicator)
        If BluetoothMessage.Length > 30 Then
            BluetoothMessage = HoteId & vbVerticalTab & sMessage.Substring(0, sMessage.Length - (BluetoothMessage.Length - 30)) & vbVerticalTab & CInt(indicator)
        End If
        Me.GetTrans(adr, Me.CFtoString(CF.Afficher), BluetoothMessage, False)

    End Sub

    Public Sub Bluetooth(ByVal LecteurPic As CartePIC, ByVal sMessage As String, ByVal indicator As Voyant)
        Me.Bluetooth(LecteurPic, 0, sMessage, indicator)
    End Sub

    Public Sub Bluetooth(ByVal LecteurPic As CartePIC, ByVal HoteId As Integer, ByVal sMessage As String, ByVal indicator As Voyant)
        ' Same 30-character shaping as the address overload. It is applied once, then sent
        ' directly or relayed to the associated Bluetooth readers.
        Dim BluetoothMessage As String = HoteId & vbVerticalTab & sMessage & vbVerticalTab & CInt(indicator)
        If BluetoothMessage.Length > 30 Then
            BluetoothMessage = HoteId & vbVerticalTab & sMessage.Substring(0, sMessage.Length - (BluetoothMessage.Length - 30)) & vbVerticalTab & CInt(indicator)
        End If

        If LecteurPic.TypeLetter = "B" Then
            Me.GetTrans(LecteurPic.Adresse, Me.CFtoString(CF.Afficher), BluetoothMessage, False)
        Else
            'LEcteur filaire les afficheur bluetooth associés
            For Each PIC In Me._CartesPIC.Values
                If PIC.Type = CartePIC.TypePIC.Lecteur AndAlso PIC.TypeLetter = "B" Then
                    If PIC.Adresse = LecteurPic.LecteurAssocie2 OrElse PIC.Adresse = LecteurPic.LecteurAssocie3 Then
                        Me.GetTrans(PIC.Adresse, Me.CFtoString(CF.Afficher), BluetoothMessage, False)
                    End If
                End If
            Next PIC
        End If 'Afficher/Ecrire sur mon lecteur Bluetooth
    End Sub

    ''' <summary>
    ''' Same test sequence as TesterAfficheur, sent through the Bluetooth frame format.
    ''' </summary>
    Public Sub TesterBluetooth(ByVal adr As Integer)
        If adr = 0 Then Exit Sub
        Me.Bluetooth(adr, " ", Voyant.Rouge)
        Me.Bluetooth(adr, StrDup(20, Chr(20)), Voyant.Vert)
    End Sub

    ''' <summary>
    ''' Prints an unknown-card ticket on the Self printer. The lines are: date and time (double
    ''' size, red), usage with time and kiosk number, a blank line, "CARTE INCONNUE : " with the
    ''' card in red, then a full cut.
    ''' </summary>
    Public Sub ImprimerTicketCarteInconnue(ByVal adr As Integer, ByVal champs As Hashtable)
        If Me.Printers.Count = 0 Then
            Exit Sub
        End If
        ' Exits when the Printers collection holds no entry for Self. The later DirectCasts rely
        ' on this entry.
        If Printers([Global].Appli.Self) Is Nothing Then
            Exit Sub
        End If
        Dim ligne As String
        Dim TicketLine(20) As String
        ligne = Now.ToShortDateString & " " & Date.Now.ToShortTimeString
        TicketLine(0) = (DirectCast(Me.Printers([Global].Appli.Self), Printer).Init() & DirectCast(Me.Printers([Global].Appli.Self), Printer).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Rouge))
        ligne = champs(ChampsUtilsTicket.Usage) & "  " & Now.ToLongTimeString & "        BORNE " & champs(ChampsUtilsTicket.BornePassage)
        TicketLine(1) = (DirectCast(Me.Printers([Global].Appli.Self), Printer).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
        ligne = ""
        TicketLine(2) = (DirectCast(Me.Printers([Global].Appli.Self), Printer).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
        ligne = "CARTE INCONNUE : " & champs(ChampsUtilsTicket.Carte1)
        TicketLine(3) = (DirectCast(Me.Printers([Global].Appli.Self), Printer).PreparerLigne(ligne, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Rouge))
        TicketLine(4) = (DirectCast(Me.Printers([Global].Appli.Self), Printer).PreparerCoupure(Printer.CoupurePapier.Total))
        Dim strTicket As String = TicketLine(0) & TicketLine(1) & TicketLine(2) & TicketLine(3) & TicketLine(4)
        ' When running as Self with a non-zero iSelfImpPortCom, the ticket goes out on the local
        ' printer port. Otherwise it goes to the overload that takes the board address and the
        ' Self printer.
        If _AppliConteneur = [Global].Appli.Self AndAlso Variables.ConfigEVROTEC.Value("iSelfImpPortCom", 0) > 0 Then
            Me.ImprimerTicket(strTicket)
        Else
            Me.ImprimerTicket(adr, DirectCast(Me.Printers([Global].Appli.Self), Printer), strTicket)
        End If
    End Sub

End Class
