' Drives the devices hung off the PIC cards: ticket printers, a serial customer display, a cash
' drawer, display and kitchen counters, and reader buzzers. A Printer object taken from Printers
' turns text into printer command strings. That output goes to a PIC address through GetTrans with
' CF.Aucune, or through the one-argument ImprimerTicket, depending on a COM-port setting. The
' customer display has its own Rs232 field, which InitComAfficheurClient must open before
' DisplayClient can write. Broadcast overloads walk CartesPIC.Values, filter by card Type, and
' call the per-address overload; the per-address overloads shown here return at once for address
' 0.
Imports VELRELIA.Global
Imports System.Text
REM IMPORTANT : Ne pas utiliser VELRELIA.Config car Config.Ini utilisé uniquement pour ParamLaser ??????????????

Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serial link to the customer display. It stays Nothing until InitComAfficheurClient runs, and
    ''' only that method replaces it; both DisplayClient overloads write through it.
    ''' </summary>
    Private ComAfficheurClient As Rs232

#Region " IMPRIMANTES TICKETS AUDIT "

    ''' <summary>
    ''' Prints a sample ticket that exercises partial and total cuts, every style and size pairing,
    ''' accented characters, a full-width line and a centred barcode. Any exception is swallowed, so
    ''' a failed test print gives the caller no signal.
    ''' </summary>
    Public Sub ImprimerTest(ByVal adr As Integer)

        Try

            If adr = 0 Then Exit Sub

            Dim data(11) As String
            Dim AppliChoisie As Appli
            Dim Line As New StringBuilder

            ' Takes the first configured printer in this fixed priority order. If Self and
            ' Cafeteria are both configured, the Self printer is used.
            If Printers(Appli.Self) IsNot Nothing Then
                AppliChoisie = Appli.Self
            ElseIf Printers(Appli.Reservation) IsNot Nothing Then
                AppliChoisie = Appli.Reservation
            ElseIf Printers(Appli.Cafeteria) IsNot Nothing Then
                AppliChoisie = Appli.Cafeteria
            ElseIf Printers(Appli.Acces) IsNot Nothing Then
                AppliChoisie = Appli.Acces
            ElseIf Printers(Appli.Retard) IsNot Nothing Then
                AppliChoisie = Appli.Retard
            ElseIf Printers(Appli.Consultation) IsNot Nothing Then
                AppliChoisie = Appli.Consultation
            ElseIf Printers(Appli.Photocopie) IsNot Nothing Then
                AppliChoisie = Appli.Photocopie
            End If

            ' Leaves when the chosen entry is empty, including the case where no branch above
            ' matched and AppliChoisie keeps its default value.
            If Printers(AppliChoisie) Is Nothing Then Exit Sub

            Dim s As String = ""

            Line.Append(CType(Printers(AppliChoisie), Printer).Init())
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            ' CStr formats the current date and time in the current culture.
            s = CStr(Date.Now())
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Rouge))
            s = "COUPE PARTIELLE"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Rouge))
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerCoupure(Printer.CoupurePapier.Partiel))
            s = ""
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            s = "Normal Double - Normal Double - Normal Double"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Noir))
            s = "Gras Double - Gras Double - Gras Double"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Gras, Printer.FontTaille.Double, Printer.FontCouleur.Noir))
            s = "Normal Normal - Normal Normal - Normal Normal"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            s = "Gras Normal - Gras Normal - Gras Normal"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Gras, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            s = "Normal Espacé - Normal Espacé - Normal Espacé"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Espace, Printer.FontCouleur.Noir))
            s = "Gras Espacé - Gras Espacé - Gras Espacé"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Gras, Printer.FontTaille.Espace, Printer.FontCouleur.Noir))
            s = "Accents : éèàçùïÉÈÀ°"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            s = "Cette phrase doit tenir sur toute la ligne"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            s = ""
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Normal, Printer.FontCouleur.Noir))
            ' Centring is set only for the barcode and the closing label. It is then put back to
            ' left before the final cut.
            Line.Append(CType(Printers(AppliChoisie), Printer).SetAlignement(Printer.Alignement.Centrer))
            s = "12345678"
            Line.Append(CType(Printers(AppliChoisie), Printer).CodeBarre(s))
            s = "COUPE TOTALE"
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerLigne(s, Printer.FontStyle.Normal, Printer.FontTaille.Double, Printer.FontCouleur.Rouge))
            Line.Append(CType(Printers(AppliChoisie), Printer).SetAlignement(Printer.Alignement.Gauche))
            Line.Append(CType(Printers(AppliChoisie), Printer).PreparerCoupure(Printer.CoupurePapier.Total))

            ' A positive iKSKImpPortCom sends the ticket through the one-argument ImprimerTicket.
            ' Zero or a negative value sends it to the printer PIC at adr.
            If (CInt(ConfigEVROTEC.Value("iKSKImpPortCom", 0))) > 0 Then
                ImprimerTicket(Line.ToString)
            Else
                ImprimerTicket(adr, CType(Printers(AppliChoisie), Printer), Line.ToString)
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Formats a single left-aligned line with the given style and sends it as is. Unlike the
    ''' three-argument overload, it adds no "U" prefix.
    ''' </summary>
    Public Sub ImprimerTicket(ByVal adr As Integer, ByVal Imprimante As Printer, ByVal Ligne As String, ByVal Style As Printer.FontStyle, ByVal Taille As Printer.FontTaille, ByVal Couleur As Printer.FontCouleur)

        If adr = 0 Then Exit Sub
        If Imprimante Is Nothing Then Exit Sub
        Dim TextToPrint As String = Imprimante.PreparerLigne(Ligne, Style, Taille, Couleur, Printer.Alignement.Gauche)
        GetTrans(adr, CFtoString(CF.Aucune), TextToPrint, False)
        xWait(250)

    End Sub

    ''' <summary>
    ''' For text already built by Printer methods. The "U" prefix is the same one SauterLigne puts
    ''' before its line feed.
    ''' </summary>
    Public Sub ImprimerTicket(ByVal adr As Integer, ByVal Imprimante As Printer, ByVal TextToPrint As String)

        If adr = 0 Then Exit Sub
        If Imprimante Is Nothing Then Exit Sub
        GetTrans(adr, CFtoString(CF.Aucune), "U" & TextToPrint, False)
        xWait(250)

    End Sub

    ''' <summary>
    ''' Any existing port is closed and released before the new one is opened, so re-initialising on
    ''' the same COM number doesn't find the port still held. An Open failure is not caught here.
    ''' </summary>
    Public Sub InitComAfficheurClient(ByVal PortCom As Integer)

        If Not (ComAfficheurClient Is Nothing) Then

            If ComAfficheurClient.IsOpen Then ComAfficheurClient.Close()
            ComAfficheurClient = Nothing

        End If

        ComAfficheurClient = New Rs232

        With ComAfficheurClient
            .Port = PortCom
            .Open()
        End With

    End Sub

    ''' <summary>
    ''' Returns False when no ticket printer type is configured (iImprimanteType 0). It returns True
    ''' when the configured port can be opened and closed. Otherwise it throws an exception carrying
    ''' a user-facing message, so callers must tell a disabled printer apart from one that is
    ''' unreachable.
    ''' </summary>
    Public Shared Function IsImprimanteTicketValide() As Boolean

        Dim _Port As Integer = ConfigTS.Value("iImprimanteCOM", 1)
        Dim _Type As Integer = ConfigTS.Value("iImprimanteType", 0)
        Dim _EtatPort As Boolean
        Dim _DetailsEtatPort As String = ""

        If _Type = 0 Then Return False

        _EtatPort = False

        ' The open-and-close probe counts as success only if IsOpen was True. Any exception during
        ' the probe leaves _EtatPort False.
        Try
            Dim port As New Rs232
            port.Port = _Port
            port.Open()
            _EtatPort = port.IsOpen
            port.Close()
        Catch ex As Exception
        End Try

        If Not (_EtatPort) Then

            '' l'imprimante du ticket n'est pas disponible

            _DetailsEtatPort = "Impossible d'ouvrir le port COM" & _Port & "." & vbCrLf
            _DetailsEtatPort += "Il est peut être utilisé par une autre application." & vbCrLf & vbCrLf
            _DetailsEtatPort += "Si ce poste gère les passages au Self " & vbCrLf
            _DetailsEtatPort += "ou la Centrale des Accès / Réservation, " & vbCrLf
            _DetailsEtatPort += "vérifiez dans la configuration EVROTEC les ports COM utilisés." & vbCrLf & vbCrLf
            _DetailsEtatPort += "Pour ne plus voir afficher ce message, désactiver" & vbCrLf
            _DetailsEtatPort += "l'imprimante ticket dans le menu Outils/Options/Matériel." & vbCrLf

            Throw New Exception(_DetailsEtatPort)

        End If

        Return True

    End Function

    ''' <summary>
    ''' Sends a bare line feed with the same "U" prefix as pre-formatted tickets, and does not wait
    ''' afterwards.
    ''' </summary>
    Public Sub SauterLigne(ByVal adr As Integer)

        If adr = 0 Then Exit Sub
        GetTrans(adr, CFtoString(CF.Aucune), "U" & ControlChars.Lf, False)

    End Sub

    ''' <summary>
    ''' Sends only the cut command built by the Printer. Like the six-argument ImprimerTicket, it
    ''' adds no "U" prefix.
    ''' </summary>
    Public Sub CouperPapier(ByVal adr As Integer, ByVal Imprimante As Printer, ByVal Coupure As Printer.CoupurePapier)

        If adr = 0 Then Exit Sub
        If Imprimante Is Nothing Then Exit Sub
        Dim Ligne As String = Imprimante.PreparerCoupure(Coupure)
        GetTrans(adr, CFtoString(CF.Aucune), Ligne, False)
        xWait(250)

    End Sub

    Public Sub DisplayClient(ByVal ligne1 As String, ByVal ligne2 As String)

        ' Writes nothing when the display was never initialised or its port is closed.
        If ComAfficheurClient Is Nothing Then Exit Sub
        If Not ComAfficheurClient.IsOpen Then Exit Sub

        Try
            Dim EncodageAfficheur As Encoding
            Dim OctetsAfficheur() As Byte
            Dim EncodageWindows As Encoding
            Dim OctetsWindows() As Byte
            Dim Texte As String

            If ligne1.Length = 0 Then
                Texte = ControlChars.VerticalTab & ControlChars.Lf & Chr(24) & ligne2
            ElseIf ligne2.Length = 0 Then
                Texte = ControlChars.VerticalTab & Chr(24) & ligne1
            Else
                Texte = ControlChars.VerticalTab & ControlChars.Lf & Chr(24) & ligne2 & ControlChars.VerticalTab & Chr(24) & ligne1
            End If

            ' The text is encoded as Windows-1252 and then converted to code page 437, so accented
            ' letters such as É reach the display in its own character set. Characters that 437
            ' lacks are replaced by the converter's fallback.
            EncodageAfficheur = Encoding.GetEncoding(437)
            EncodageWindows = Encoding.GetEncoding(1252)
            OctetsWindows = EncodageWindows.GetBytes(Texte)
            OctetsAfficheur = Encoding.Convert(EncodageWindows, EncodageAfficheur, OctetsWindows)
            ComAfficheurClient.Write(OctetsAfficheur)

        Catch ex As Exception
            Memoire.AddToLogFile("[" & _AppliConteneur.ToString() & "] AfficheurClient : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This overload does not check that the port exists or is open. If it does not, the failure is
    ''' caught and logged. Its direct string writes skip the code-page conversion done by the text
    ''' overload.
    ''' </summary>
    Public Sub DisplayClient(ByVal FonctionAfficheur As Afficheur)

        Try
            Select Case FonctionAfficheur
                ' Clearing a line sends the same prefix the text overload puts before that line,
                ' with no text after it.
                Case Afficheur.Clear_Line1
                    ComAfficheurClient.Write(ControlChars.VerticalTab & Chr(24))
                Case Afficheur.Clear_Line2
                    ComAfficheurClient.Write(ControlChars.VerticalTab & ControlChars.Lf & Chr(24))
                Case Afficheur.Clear_Lines
                    ComAfficheurClient.Write(ControlChars.FormFeed)
                Case Afficheur.Init_Date
                    ' The date uses the current culture's abbreviated day and month names.
                    DisplayClient(Date.Now.ToString("ddd dd MMM yyyy"), "Passez votre carte..")
                Case Afficheur.Cafet_Fermee
                    ' Both strings are padded to 20 characters, so they fill each line and
                    ' overwrite whatever was there before.
                    DisplayClient("     CAFÉTÉRIA      ", "       FERMÉE       ")
                Case Afficheur.Test
                    ComAfficheurClient.Write(Chr(31) & "@")
                Case Afficheur.Reset_EEPROM
                    ComAfficheurClient.Write("")
            End Select
        Catch ex As Exception
            Memoire.AddToLogFile("[" & _AppliConteneur.ToString() & "] AfficheurClient : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Always builds the drawer command with the cafeteria printer, so that entry must be
    ''' configured. A setting of -1 and any positive value take the same one-argument route; only 0
    ''' sends through the printer PIC at adr.
    ''' </summary>
    Public Sub OuvrirTiroirCaisse(ByVal adr As Integer)

        Dim Ligne As String
        Dim Imprimante As Printer

        Imprimante = CType(Printers(Appli.Cafeteria), Printer)
        Ligne = Imprimante.OuvrirTiroirCaisse()

        Select Case CInt(ConfigEVROTEC.Value("iCFTImpPortCom", 0))
            Case -1 'Via le Pic CPU
                ImprimerTicket(Ligne)

            Case 0 'Via le Pic Imprimante
                ImprimerTicket(adr, CType(Printers(Appli.Cafeteria), Printer), Ligne)

            Case Else 'Via le port com interne
                ImprimerTicket(Ligne)

        End Select
    End Sub

    ''' <summary>
    ''' Uses the display command with a fixed payload rather than a dedicated off code.
    ''' </summary>
    Public Sub EteindreAfficheur(ByVal adr As Integer)

        If adr = 0 Then Exit Sub
        GetTrans(adr, CFtoString(CF.Afficher), "H00010011110", False)

    End Sub

    ''' <summary>
    ''' Targets every display-type card whatever its Etat. The per-address overload skips address 0.
    ''' </summary>
    Public Sub EteindreAfficheur()
        For Each PIC In CartesPIC.Values
            With PIC
                If .Type = CartePIC.TypePIC.Afficheur Then EteindreAfficheur(.Adresse)
            End With
        Next
    End Sub

    Public Sub RazCompteurAfficheur()
        For Each PIC In CartesPIC.Values
            With PIC
                If .Type = CartePIC.TypePIC.Afficheur Then RazCompteurAfficheur(.Adresse)
            End With
        Next
    End Sub

    Public Sub RazCompteurAfficheur(ByVal adr As Integer)

        If adr = 0 Then Exit Sub
        GetTrans(adr, CFtoString(CF.RAZ_Afficheur))

    End Sub

    Public Sub RazCompteurCuisine()
        For Each PIC In CartesPIC.Values
            With PIC
                If .Type = CartePIC.TypePIC.Totalisateur Then RazCompteurCuisine(.Adresse)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Resets a kitchen totaliser by sending the Totaliser command with the value "0".
    ''' </summary>
    Public Sub RazCompteurCuisine(ByVal adr As Integer)

        If adr = 0 Then Exit Sub
        GetTrans(adr, CFtoString(CF.Totaliser), "0", False)

    End Sub

    ''' <summary>
    ''' An open port is closed here. A closed one is opened, and a "-1" from OuvrirPort stops the
    ''' method with False. _Occupe stays True only while Allumer and RazCIB run and is cleared
    ''' whether or not they throw. The method returns True even when one of those calls failed.
    ''' </summary>
    Public Function RazCommunication() As Boolean
        '-- initialise la communication entre le Pc et Lecteur
        If PortOpen Then
            FermerPort()
        ElseIf OuvrirPort() = "-1" Then
            Return False
        End If

        _Occupe = True
        Try
            Allumer()
            RazCIB()
        Catch ex As Exception
            _Occupe = False
        End Try
        _Occupe = False
        Return True

    End Function

    ''' <summary>
    ''' Unlike the broadcast methods above, only reader cards in the Actif state and with a positive
    ''' address are reset.
    ''' </summary>
    Public Sub Purger()

        For Each PIC In CartesPIC.Values

            With PIC
                If .Etat = CartePIC.EtatPIC.Actif AndAlso .Type = CartePIC.TypePIC.Lecteur AndAlso .Adresse > 0 Then
                    RazLecteur(.Adresse)
                End If

            End With
        Next

    End Sub

    ''' <summary>
    ''' Only cards whose Active flag is set change state. Cards without it keep their current Etat
    ''' in both this method and SetEtatInactif.
    ''' </summary>
    Public Sub SetEtatActif()

        For Each PIC In CartesPIC.Values

            With PIC
                If .Active Then
                    .Etat = CartePIC.EtatPIC.Actif
                End If

            End With
        Next

    End Sub

    Public Sub SetEtatInactif()
        For Each PIC In CartesPIC.Values
            With PIC
                If .Active Then .Etat = CartePIC.EtatPIC.Inactif
            End With
        Next
    End Sub

    ''' <summary>
    ''' A GetDureeBIP value of 0 disables the buzzer for that card. With 200, the buzzer is switched
    ''' on, held for 200 ms, then switched off.
    ''' </summary>
    Public Sub Buzzer(ByVal adr As Integer)

        If adr = 0 Then Exit Sub
        If GetDureeBIP(adr) = 0 Then Exit Sub

        GetTrans(adr, CFtoString(CF.Buzzer_On))
        xWait(GetDureeBIP(adr))
        ' If the off command does not answer "0", it is sent once more and the second reply is not
        ' checked.
        If GetTrans(adr, CFtoString(CF.Buzzer_Off)) <> "0" Then
            GetTrans(adr, CFtoString(CF.Buzzer_Off))
        End If

    End Sub

    ''' <summary>
    ''' Buzzes every reader card in turn, whatever its state. Each card's GetDureeBIP delay adds to
    ''' the total time the loop takes.
    ''' </summary>
    Public Sub Buzzer()
        For Each PIC In CartesPIC.Values
            With PIC
                If .Type = CartePIC.TypePIC.Lecteur Then Buzzer(.Adresse)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Sends a fixed 10 ms chirp but still respects a zero GetDureeBIP as "buzzer disabled". The
    ''' off command is retried once in the same way as in Buzzer.
    ''' </summary>
    Public Sub Beep(ByVal adr As Integer)

        If adr = 0 Then Exit Sub
        If GetDureeBIP(adr) = 0 Then Exit Sub

        GetTrans(adr, CFtoString(CF.Buzzer_On))
        xWait(10)
        If GetTrans(adr, CFtoString(CF.Buzzer_Off)) <> "0" Then
            GetTrans(adr, CFtoString(CF.Buzzer_Off))
        End If

    End Sub

End Class
