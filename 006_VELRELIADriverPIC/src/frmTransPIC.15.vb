' Drives PIC boards on a shared serial link. GetTrans frames each command as STX, hex address,
' command code, message and ETX, writes it to ComPIC, waits for the reply and reduces it to a
' short result string or a negative error code. The buzzer, pass, dispenser, counter and reset
' helpers build their command codes with CFtoString and send them through GetTrans. Their
' overloads without an address look up matching cards in CartesPIC by type. When Depil holds a
' connected RSDepil, dispenser calls go to it instead of the PIC path. Address 0 means no card on
' the PIC path: methods return early with "0", "" or nothing.
Imports VELRELIA.Global


Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form


#Region " Variables globales du Form POS_TRANS_X "

    ''' <summary>
    ''' Reply text the GetTrans receive loop waits for. The loop keeps reading while it is empty and
    ''' parses it into frames afterwards.
    ''' </summary>
    Dim g_sMessRx As String
    ''' <summary>
    ''' Used only in the address-255 cycle: when the wait deadline passes, its content becomes the
    ''' reply and it is cleared.
    ''' </summary>
    Dim g_sMessRxTmp As String

    ''' <summary>
    ''' True only while GetTrans is serving address 255. In that case read failures do not end the
    ''' wait, and any frame address is accepted.
    ''' </summary>
    Dim g_bCycleFF As Boolean

    ''' <summary>
    ''' Receive counters, reset before each wait in GetTrans and checked afterwards to choose an
    ''' error code (-2, -3, -4, -6 or -7).
    ''' </summary>
    Dim g_iNbCar As Short
    Dim g_iNbETX As Short
    Dim g_iNbSTX As Short
    Dim g_iNbNACK As Short

#End Region   ' Variables globales du Form POS_TRANS_X

    'PortCom de la Sub GetTrans
    'PortRS232 pour l'imprimante et l'ecran client
    Dim ComRS232 As Global.VELRELIA.Port.RS232

#Region "Déclaration de variables"

#End Region

#Region "Méthodes Public"

    ''' <summary>
    ''' Sounds two short beeps of about 100 ms each. Nothing is sent for address 0 or when
    ''' GetDureeBIP returns 0 for the address.
    ''' </summary>
    Public Sub BeepBis(ByVal adr As Integer)
        If adr = 0 Then
            Exit Sub
        End If

        If GetDureeBIP(adr) = 0 Then
            Exit Sub
        End If

        GetTrans(adr, CFtoString(CF.Buzzer_On))

        xWait(100)

        GetTrans(adr, CFtoString(CF.Buzzer_Off))
        GetTrans(adr, CFtoString(CF.Buzzer_On))

        xWait(100)

        ' Any answer other than "0" to the final Off triggers one more Off, so the buzzer ends in
        ' the off state.
        If GetTrans(adr, CFtoString(CF.Buzzer_Off)) <> "0" Then
            GetTrans(adr, CFtoString(CF.Buzzer_Off))
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as BeepBis, with three On/Off cycles instead of two.
    ''' </summary>
    Public Sub BeepTer(ByVal adr As Integer)
        If adr = 0 Then
            Exit Sub
        End If

        If GetDureeBIP(adr) = 0 Then
            Exit Sub
        End If

        GetTrans(adr, CFtoString(CF.Buzzer_On))

        xWait(100)

        GetTrans(adr, CFtoString(CF.Buzzer_Off))
        GetTrans(adr, CFtoString(CF.Buzzer_On))

        xWait(100)

        GetTrans(adr, CFtoString(CF.Buzzer_Off))
        GetTrans(adr, CFtoString(CF.Buzzer_On))

        xWait(100)

        If GetTrans(adr, CFtoString(CF.Buzzer_Off)) <> "0" Then
            GetTrans(adr, CFtoString(CF.Buzzer_Off))
        End If

    End Sub

    ''' <summary>
    ''' Six rapid On/Off cycles (A from 0 to 5) with 30 ms on-time. Each Off is repeated once if its
    ''' answer is not "0".
    ''' </summary>
    Public Sub Alarme(ByVal adr As Integer)
        If adr = 0 Then Exit Sub

        If GetDureeBIP(adr) = 0 Then Exit Sub

        For A As Integer = 0 To 5
            GetTrans(adr, CFtoString(CF.Buzzer_On))

            xWait(30)

            If GetTrans(adr, CFtoString(CF.Buzzer_Off)) <> "0" Then
                GetTrans(adr, CFtoString(CF.Buzzer_Off))
            End If

        Next

    End Sub
    Public Sub Alarme()

        ' Sends the alarm to every card of type Lecteur, each one completing before the next
        ' starts.
        For Each PIC In Me.CartesPIC.Values
            If PIC.Type = CartePIC.TypePIC.Lecteur Then
                Me.Alarme(PIC.Adresse)
            End If
        Next

    End Sub
    Public Sub GetParametres()
        ' Requests parameters from the first DAP card found only, then stops searching.
        For Each PIC In _CartesPIC.Values
            If PIC.Type = CartePIC.TypePIC.DAP Then
                GetTrans(PIC.Adresse, CFtoString(CF.Parametres))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the trigger message by appending the opening duration. For example, GetDureeOuverture
    ''' returning 5 sends the Declencher code followed by "5". The card's GetTrans answer is
    ''' returned.
    ''' </summary>
    Public Function LaisserPasser(ByVal adr As Integer) As String
        If adr = 0 Then
            Return ""
        Else
            Return GetTrans(adr, CFtoString(CF.Declencher) & CStr(GetDureeOuverture(adr)))
        End If
    End Function
    ''' <summary>
    ''' Triggers every Lecteur card. Individual answers are discarded, and "" is always returned.
    ''' </summary>
    Public Function LaisserPasser() As String
        For Each Me.PIC In Me.CartesPIC.Values
            If PIC.Type = CartePIC.TypePIC.Lecteur Then
                Me.LaisserPasser(PIC.Adresse)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Sends the trigger code with duration "0", the counterpart of LaisserPasser.
    ''' </summary>
    Public Function NotLaisserPasser(ByVal adr As Integer) As String
        If adr = 0 Then
            Return ""
        Else
            Return GetTrans(adr, CFtoString(CF.Declencher) & "0")
        End If
    End Function

    ''' <summary>
    ''' Retourne un message d'erreur en fonction d'un code envoyé par un dépileur d'un distributeur de cartes
    ''' c-à-d un code de retour du type "S1", "SA"
    ''' </summary>
    ''' <param name="CodeErreur"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CodeErrDepileurToString(ByVal CodeErreur As String) As String
        ' Unknown codes are returned with the code appended, so the caller still sees the raw
        ' value. "S1" maps to an empty message.
        Select Case CodeErreur
            Case "S0" : Return "La carte n'a pas pu être distribuée"
            Case "S1" : Return ""
            Case "SA" : Return "Dernière carte : Magasin cartes vide"
            Case "SB" : Return "Magasin cartes vide"
            Case "SC" : Return "Distributeur indisponible"
            Case "SD" : Return "Carte non retirée"
            Case "SH" : Return "Bourrage carte"
            Case "SI" : Return "Incident sur le dépileur de carte"
            Case "SU" : Return "Nombre de cartes demandées incorrect"
            Case "ComKO" : Return "Le dépileur de carte ne répond pas"
            Case Else : Return "Erreur inconnu : " & CodeErreur
        End Select
    End Function

    Public Function DepilerCarte(ByVal adr As Integer) As String
        Dim s As String = ""
        ' A connected RSDepil takes precedence. Only without it is the PIC path used, where
        ' address 0 yields "0".
        If Me.Depil IsNot Nothing AndAlso Me.Depil.IsConnected Then
            s = Me.Depil.Depiler
        Else
            If adr = 0 Then
                Return "0"
            Else
                ' Sends "1" as the message with error tracing off. The raw GetTrans result,
                ' possibly a negative error code, is returned.
                s = GetTrans(adr, CFtoString(CF.Depiler), "1", False)
            End If
        End If
        Return s
    End Function

    Public Function DepilerCarte() As String
        ' The address 0 passed here is ignored, because DepilerCarte takes the RSDepil branch
        ' first. Otherwise the first Depileur card in CartesPIC is used, and "" is returned if
        ' there is none.
        If Me.Depil IsNot Nothing AndAlso Me.Depil.IsConnected Then
            Return Me.DepilerCarte(0)
        Else
            For Each PIC In CartesPIC.Values
                If PIC.Type = CartePIC.TypePIC.Depileur Then
                    Return Me.DepilerCarte(PIC.Adresse)
                End If
            Next
            Return ""
        End If

    End Function

    Public Function GetEtatDepileur(ByVal adr As Integer) As String
        Dim s As String

        ' In both branches, states "SD" and "SI" reset the dispenser and are then reported as ""
        ' through the EtatDepileur event and the return value.
        If Me.Depil IsNot Nothing AndAlso Me.Depil.IsConnected Then
            s = Me.Depil.Etat
            If s = "SD" OrElse s = "SI" Then
                Me.RazDepileur(adr)
                s = ""
            End If

            ' Générer l'evenement EtatDepileur
            Me.OnEtatDepileur(New EtatDepileurEventArgs(s))

            Return s
        Else

            If adr = 0 Then
                Return "0"
            Else
                s = GetTrans(adr, CFtoString(CF.Interroger))
                ' Semicolons appended by GetTrans are stripped before comparing. For example,
                ' "SD;" becomes "SD" and triggers RazDepileur.
                s = s.Replace(";", "")
                If s = "SD" OrElse s = "SI" Then
                    'si carte retirée ou bourage dans la fente de distrib
                    ' c'est que il y a une carte dans les perles
                    ' il faut l'ejecter
                    Me.RazDepileur(adr)
                    s = ""
                End If
                ' Générer l'evenement EtatDepileur
                Me.OnEtatDepileur(New EtatDepileurEventArgs(s))
                xWait(50)
                ' The transfer error codes -2, -4, -6 and -7 fall through and are returned
                ' unchanged. Any other state is filtered by AlphaNumericOnly before returning.
                Select Case s

                    Case "-2" ' Absence de reponse du PIC suite à un Compte Rendu trop long
                    Case "-4" ' Il y a une erreur de Transmission entre le PC et le PIC.
                        ' il faudrait remetre le PIC en etat RAZ : pas de carte distribuée donc pas de debit
                    Case "-6" ' Pas de reponse - delai trop court - 
                    Case "-7" ' il y a une erreur sur le Buffer de reception du PIC:trop de STX
                        ' il faudrait remetre le PIC en etat RAZ : pas de carte distribuée donc pas de debit
                    Case Else
                        Return Conversion.Convert.AlphaNumericOnly(s)

                End Select
                Return s
            End If

        End If

    End Function

    Public Function OpenDepileurRSDepil() As String
        Dim s As String = ""

        ' Each call replaces Depil with a new RSDepil. The connection result is stored in
        ' _RSDepilConnected, which CloseDepileurRSDepil relies on.
        Me.Depil = New Depileur.RSDepil

        s = Me.Depil.Connecter(False)

        Me._RSDepilConnected = Me.Depil.IsConnected

        Return s

    End Function

    ''' <summary>
    ''' Same as the parameterless overload, but connects on the given port name.
    ''' </summary>
    Public Function OpenDepileurRSDepil(ByVal PortName As String) As String
        Dim s As String = ""

        Me.Depil = New Depileur.RSDepil

        s = Me.Depil.Connecter(False, PortName)

        Me._RSDepilConnected = Me.Depil.IsConnected

        Return s

    End Function

    Public Sub CloseDepileurRSDepil()
        ' Closes only if the last open succeeded, based on the flag captured at that time rather
        ' than on the current connection state.
        If Me._RSDepilConnected Then
            If Me.Depil IsNot Nothing Then
                Me.Depil.Close()
            End If
        End If
    End Sub


    Public Sub SetMessageVeille___Obsolete___Utiliser___Trans_SetMessageVeille(ByVal adr As Integer)

        If adr = 0 Then
            Exit Sub
        End If
        ' Chooses the idle message by application type. The top line is left-justified and the
        ' bottom line right-justified to 40 characters, then shown scrolling. Application types
        ' not listed here display nothing.
        Select Case CInt(Me.CartesPIC.Item(adr).Application)
            Case CartePIC.TypeApplication.Afficheur.Standard
                Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, LSet(CType(rmMessage.GetObject("Afficheur.PassezVotreCarte"), String), 40), _
                                                   RSet(CType(rmMessage.GetObject("Afficheur.PassezVotreCarte"), String), 40), _
                                                   Defilement.Defiler, True)
            Case CartePIC.TypeApplication.Afficheur.Photocopieur_ScanOpaque
                Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, LSet(CType(rmMessage.GetObject("Afficheur.PassezVotreCarte"), String), 40), _
                                                   RSet(CType(rmMessage.GetObject("Afficheur.PassezVotreCarte"), String), 40), _
                                                   Defilement.Defiler, True)
            Case CartePIC.TypeApplication.Afficheur.ConsultationSolde
                Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, LSet(CType(rmMessage.GetObject("Afficheur.ConsultationSolde"), String), 40), _
                                                   RSet(CType(rmMessage.GetObject("Afficheur.PassezVotreCarte"), String), 40), _
                                                   Defilement.Defiler, True)
            Case CartePIC.TypeApplication.Afficheur.Reservation
                Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, LSet(CType(rmMessage.GetObject("Afficheur.ReservationEnCours"), String), 40), _
                       RSet(CType(rmMessage.GetObject("Afficheur.PassezVotreCarte"), String), 40), _
                       Defilement.Defiler, True)
            Case CartePIC.TypeApplication.Afficheur.Photocopieur
                Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, LSet(CType(rmMessage.GetObject("Afficheur.Photocopieur"), String), 40), _
                                                   RSet(CType(rmMessage.GetObject("Afficheur.PassezVotreCarte"), String), 40), _
                                                   Defilement.Defiler, True)
        End Select

    End Sub

    Public Sub SetMessageStop___Obsolete___Utiliser___Trans_SetMessageStop(ByVal adr As Integer)

        If adr = 0 Then
            Exit Sub
        End If

        ' Shows the Stop and Patienter messages with the red indicator.
        Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, rmMessage.GetObject("Afficheur.Stop"), rmMessage.GetObject("Afficheur.Patienter"), Voyant.Rouge)

    End Sub
    Public Sub SetMessageBloque___Obsolete___Utiliser___Trans_SetMessageBloque(ByVal adr As Integer)

        If adr = 0 Then
            Exit Sub
        End If

        ' Six spaces plus a 34-character left-justified text give a 40-character top line,
        ' matching the right-justified 40-character bottom line.
        Me.Afficher___Obsolete___Utiliser___Trans_Afficher(adr, _
                                           "      " & LSet(CStr(rmMessage.GetObject("Afficheur.Bloque")), 34), _
                                           RSet(CStr(rmMessage.GetObject("Afficheur.Bloque")), 40), _
                                           Voyant.Rouge, _
                                           0, Defilement.Defiler, 0, False)

    End Sub


    ''' <summary>
    ''' Returns "0" on success and "-1" if Open throws. _PortOpen is set only after a successful
    ''' open.
    ''' </summary>
    Public Function OuvrirPort() As String

        Try
            ComPIC.Open()
            _PortOpen = True
        Catch ex As Exception
            Return "-1"
        End Try
        Return "0"
    End Function

    ''' <summary>
    ''' Mirrors OuvrirPort. _PortOpen stays True when Close throws.
    ''' </summary>
    Public Function FermerPort() As String


        Try
            ComPIC.Close()
            _PortOpen = False
        Catch ex As Exception
            Return "-1"
        End Try
        Return "0"

    End Function


    'ferme le port pour l'imprimante RS232
    Public Function FermerPortRS232() As String
        ' Closes the RS232 wrapper, printer and customer display ports in that order. An exception
        ' returns "-1" and skips the remaining closes.
        Try

            'ferme le port RS232 
            If ComRS232 IsNot Nothing AndAlso ComRS232.EtatPort Then ComRS232.FermerPort()

            If ComImprimante IsNot Nothing AndAlso ComImprimante.IsOpen Then ComImprimante.Close()
            If ComAfficheurClient IsNot Nothing AndAlso ComAfficheurClient.IsOpen Then ComAfficheurClient.Close()

        Catch ex As Exception
            Return "-1"
        End Try
        Return "0"
    End Function

    Public Sub ShowTrans()
        Me.Show()
    End Sub

    Public Sub RazLecteur(ByVal adr As Integer)

        ' Polls the reader six times with Interroger and discards the answers.
        If adr = 0 Then
            Exit Sub
        End If

        For a As Integer = 1 To 6
            GetTrans(adr, CFtoString(CF.Interroger))
        Next

    End Sub
    Public Sub RazDepileur(ByVal adr As Integer)

        ' A connected RSDepil is reset directly. Otherwise the RAZ_Depileur command goes to the
        ' PIC, and nothing is done for address 0.
        If Me.Depil IsNot Nothing AndAlso Me.Depil.IsConnected Then
            Me.Depil.Reset()
        Else
            If adr = 0 Then
                Exit Sub
            End If
            GetTrans(adr, CFtoString(CF.RAZ_Depileur))
        End If
    End Sub

    Public Sub RazCIB()
        ' Runs only when a port number is set. It writes bursts of ASCII control bytes 4, 3 and 6,
        ' clears whatever arrived, then sends RAZ_Buffer to address 254. GetTrans calls it when 80
        ' or more characters were counted.
        If ComPIC.Port > 0 Then
            ComPIC.Write(StrDup(5, Chr(4)))
            ComPIC.Write(StrDup(5, Chr(3)))
            xWait(20)
            ComPIC.Write(StrDup(60, Chr(6)))
            xWait(20)
            ComPIC.ClearInputBuffer()
            xWait(100)
            GetTrans(254, CFtoString(CF.RAZ_Buffer))
        End If
    End Sub

    ''' <summary>
    ''' Sends the counter value as the message text, with tracing off. For example, ValCompteur 12
    ''' sends "12".
    ''' </summary>
    Public Sub Totaliser(ByVal adr As Integer, ByVal ValCompteur As Integer)
        If adr = 0 Then
            Exit Sub
        End If

        GetTrans(adr, CFtoString(CF.Totaliser), CStr(ValCompteur), False)
    End Sub

    ''' <summary>
    ''' Sends the same counter value to every Totalisateur card.
    ''' </summary>
    Public Sub Totaliser(ByVal ValCompteur As Integer)
        For Each PIC In Me.CartesPIC.Values
            If PIC.Type = CartePIC.TypePIC.Totalisateur Then
                Me.Totaliser(PIC.Adresse, ValCompteur)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inside this method CF is the string parameter, so the comparisons below test the command
    ''' code text. Result codes: "0" for address 0, empty reply or commands "L"/"C"; "-0" when
    ''' bSelfSansLecteur is set; "-9" for write failure; "-2", "-6", "-3", "-4" or "-7" for receive
    ''' errors; "-1" for any other exception.
    ''' </summary>
    Public Function GetTrans(ByVal adr As Integer, ByVal CF As String, ByVal msg As String, ByVal trace As Boolean) As String
        ' Declare local variables.
        Dim ETX_Pos1, STX_Pos1 As Integer
        Dim cle As Integer
        Dim chaine As String
        Dim trame As String

        If adr = 0 Then
            Return "0"
        End If
        ' Stored before the configuration check so TracerErr can honour it for this call.
        Me._TracerErreur = trace

        If ConfigEVROTEC.Value("bSelfSansLecteur", False) Then
            Return "-0"
        End If

        Dim RecData As Byte

        Dim ADR_str As String
        Dim fin As Boolean
        Dim delai As Int64

        Dim Result As String
        Try
            'On convertire le n° du PIC de Decimal en Héxadécimal avant de le traiter
            ADR_str = Conversion.Convert.ToHex(adr)

            ' Address 255 switches to the timed cycle: waiting stops only when _DureeAttenteFF
            ' milliseconds have elapsed since this point.
            g_bCycleFF = False
            If adr = 255 Then
                g_bCycleFF = True
                delai = Environment.TickCount + _DureeAttenteFF
            End If

            'Format trame loop
            'Optimistaion de GetTrans : 
            'deplacement des testes, recodage de la  génération des trames
            'When You Use "&", String Concatenation Is Faster Than "+"  
            Try

                ' The frame is STX, hex address, command code, message, ETX. It is traced either
                ' as text prefixed by the decimal address or byte by byte, depending on
                ' optAfficheAscii.
                _DataEmis = Constantes.STX & ADR_str & CF & msg & Constantes.ETX
                ComPIC.Write(_DataEmis)
                If optAfficheAscii.Checked Then
                    TraceDataTX(CStr(adr) & "," & _DataEmis)
                Else
                    Dim DataEmisByte() As Byte = System.Text.Encoding.ASCII.GetBytes(_DataEmis)
                    For Each RecData In DataEmisByte
                        TraceDataTX(RecData)
                    Next
                End If


                xWait(10)

            Catch ex As Exception
                TracerErr("Erreur u=-9 : port COM non valide")
                Return "-9"
            End Try

            ' These commands get no reply, so "0" is returned without reading.
            If CF = "L" OrElse CF = "C" Then 'lecture, cloture :  pas de réponse
                Return "0"
            End If

            'Le delai envoyé au port RS232 dans le PIC peut mettre jusqu'à 20 secondes, 
            'donc il ne faut pas faire de Timeout dans le PC qui annulerai l'attente de reponse.
            Do

                ' Counters and flags are reset on each pass of the outer loop, so a reply
                ' addressed to another card starts a fresh wait.
                g_iNbCar = 0
                g_iNbETX = 0
                g_iNbSTX = 0
                g_iNbNACK = 0
                _ErrOccured = False
                _PasDeReponse = False
                g_sMessRx = ""

                'on attend la réponse du PIC
                While g_sMessRx = "" And fin = False And g_iNbNACK = 0
                    Try
                        RecData = 0

                        ' When Read(1) does not return -1, the first byte of InputStream is
                        ' examined. Zero bytes are not traced.
                        If (ComPIC.Read(1) <> -1) Then
                            If ComPIC.InputStream.Length > 0 Then RecData = ComPIC.InputStream(0)

                            'RecData est un OCTET d'une trame à traiter ex STX, @PIC, ID PIC, x, ETX
                            If Not g_bCycleFF Then 'cas normal (pas clignotant)
                                If RecData = 247 Then '247 correspond à 11110111 ==Z + fin de transmission, on ne peut plus lire
                                    fin = True
                                    Exit While
                                End If
                            Else 'cycle FF
                                'clignotement permanent = entre l'ouverture de deux lecteurs ou si erreur transmission  du PC
                                'on recoit FBx (une carte est en validation ou ouverture)
                                'et 0 ou FF (quand le port 7 est inactif)
                                If RecData = 251 Then '251=11111011
                                    '251 FB (busy) carte en validation ou lecteur en ouverture
                                    'on continue à lire, il faudrait vider le buffer du PIC avant nouveau cycle
                                    'on donnera donc le résultat après la sortie du Loop
                                End If
                            End If

                            If RecData <> 0 Then
                                'enregistrer tous les Octets différents de 0 dans la variable g_sMessRx
                                TraceDataRX(RecData, False)
                            End If


                            'envoyer une trame à OnComm
                            trame = ComPIC.InputStreamString
                            ' The raw input string is passed to OnComm after every successful
                            ' read.
                            OnComm(trame)
                        Else
                            'pas de donnée lu dans l'InputStream : le code de retour est -1
                            If Not g_bCycleFF Then
                                ' Outside the 255 cycle, an empty read ends the wait. There is no
                                ' PC-side timeout.
                                fin = True
                            End If
                        End If
                    Catch ex As Exception
                        System.Console.WriteLine("GetTrans1 : " & ex.Message)
                    End Try

                    If g_bCycleFF Then
                        ' At the deadline the accumulated temporary text becomes the reply. If
                        ' nothing accumulated, "0" is returned immediately.
                        If Environment.TickCount > delai Then
                            g_sMessRx = g_sMessRxTmp
                            g_sMessRxTmp = ""
                            If g_sMessRx = "" Then
                                _ErrOccured = False
                                Return "0"
                            End If
                            Exit While
                        End If
                    End If

                End While
                '--Fin while

                _DataRecu = g_sMessRx
                TraceDataRX(_DataRecu)

                Try
                    'Sélectionner le num de pic sur lequel on travaille
                    If Me.Visible Then txtPic.SetSelected(txtPic.FindStringExact(CStr(adr)), True)
                Catch ex As Exception
                    System.Console.WriteLine("GetTrans2 : " & ex.Message)
                End Try

                ' The checks run in order, so the first matching condition decides the code. For
                ' example, 90 characters with one STX and one ETX gives "-3" after RazCIB. Two ETX
                ' and no STX gives "-4".
                If fin Or g_iNbNACK <> 0 Then

                    If Not g_bCycleFF Then
                        'il s'agit d'une vraie ErrOccured
                        _ErrOccured = True
                        'Pas de réponse PIC
                        'aucun caractère ou pas de délimeteur => abandon
                        If g_iNbCar = 0 OrElse (g_iNbETX = 0 And g_iNbSTX = 0) Then
                            TracerErr("Erreur u=-2 : pas de réponse PIC " & adr)
                            _PasDeReponse = True
                            Return "-2"
                        End If
                        If g_iNbNACK <> 0 AndAlso Not g_bCycleFF Then
                            TracerErr("Erreur u=-6 : reçu NACK PIC " & adr)
                            Return "-6"
                        End If

                        If g_iNbCar >= 80 Then
                            RazCIB()
                            TracerErr("Erreur u=-3 : buffer plein" & adr)
                            Return "-3"
                        End If
                        If g_iNbETX > 0 And g_iNbSTX = 0 Then
                            TracerErr("Erreur u=-4 : STX manquant PIC " & adr)
                            Return "-4"
                        ElseIf g_iNbETX = 0 And g_iNbSTX > 0 Then
                            TracerErr("Erreur u=-4 : ETX manquant PIC " & adr)
                            Return "-4"
                        End If
                        If g_iNbSTX > g_iNbETX Then
                            TracerErr("Erreur u=-7 : trop de STX PIC " & adr)
                            Return "-7"
                        End If
                    Else
                        'cycle FF et fin = 1 : on n'a pas dépassé le temps d'attente
                    End If
                End If

                ' Reached when no error was detected, including the 255 cycle whatever its flags.
                If g_sMessRx = "" Then
                    Return "0"
                End If

                chaine = g_sMessRx

                cle = -1
                '--test While then S(to)Y
                While (cle <> 0)

                    ' Positions are 1-based from InStr. Substring(cle + 2, 1) is therefore the
                    ' character after the two address characters. For example, with STX "0AS1"
                    ' ETX: cle = 1, ETX_Pos1 = 6, and the character examined is "S".
                    cle = InStr(chaine, CStr(Constantes.STX))
                    ETX_Pos1 = InStr(chaine, CStr(Constantes.ETX))

                    If cle <> 0 Then
                        Select Case chaine.Substring(cle + 2, 1)

                            Case "Y", "S"
                                ' For the example above this takes Substring(1, 4) = "0AS1". If
                                ' the address differs, the first frame is a resend: the text is
                                ' cut just after its STX and the next frame's STX/ETX are located.
                                trame = chaine.Substring(cle, ETX_Pos1 - cle - 1)
                                If trame.Substring(0, 2) <> ADR_str Then
                                    'we found a Resend frame now we look for the next frame
                                    chaine = chaine.Substring(cle)
                                    cle = InStr(chaine, CStr(Constantes.STX))
                                    ETX_Pos1 = InStr(chaine, CStr(Constantes.ETX))
                                End If
                                ' The kept frame gets ";" appended, e.g. "0AS1;". Because the loop
                                ' continues, a later S/Y frame overwrites an earlier one.
                                trame = chaine.Substring(cle, ETX_Pos1 - cle - 1) & ";"

                            Case "Z" 'resend and STX contains date of validation in frame
                                'the date has 6 characters (YYMMDD)
                                If CF = "Z" Then _
                                    trame = trame & Mid$(chaine, cle + 1, 6) & ";"

                            Case "W" 'all parameter are sent back ex:STX,@PIC,x,x,x,ETX
                                trame = chaine.Substring(cle, ETX_Pos1 - cle - 1)

                            Case Else

                                ' Without a recognised type letter, the address is searched
                                ' directly. If it is found after the first character, three
                                ' characters from it plus ";" are kept. Otherwise "0" is returned.
                                STX_Pos1 = InStr(chaine, ADR_str) - 1

                                If STX_Pos1 > 0 Then
                                    trame = chaine.Substring(STX_Pos1, 3) & ";"
                                    Exit While
                                Else
                                    Return "0"
                                End If

                        End Select
                    End If

                    ' Drops everything up to and including the first ETX. The loop ends once no
                    ' STX remains in the remaining text.
                    chaine = chaine.Substring(ETX_Pos1)

                End While


                _ErrOccured = False
                _PasDeReponse = False

                If trame = "" Then
                    Return "0"
                End If

                ' The 255 cycle accepts any frame. Otherwise a frame for another address is traced
                ' as out of order, and the outer loop waits for the next reply.
                If g_bCycleFF Then Exit Do

                If trame.Substring(0, 2) = ADR_str Then Exit Do

                TraceDataTX(" désordre, " & adr & "/" & trame)

            Loop
            'FIN BOUCLE-------------------------------------------------------------

            If CInt(Conversion.Convert.Base16To10(ADR_str)) >= 70 AndAlso CInt(Conversion.Convert.Base16To10(ADR_str)) <= 77 Then
                Return trame
            Else
                If trame.Substring(2, 1) = "S" Then
                    Return Conversion.Convert.AlphaNumericOnly(trame.Substring(2), ";?")
                Else
                    Return Conversion.Convert.AlphaNumericOnly(trame.Substring(3), ";")
                End If
            End If

        Catch ex As Exception
            ' Any unexpected exception is traced with the address and reported as "-1".
            TracerErr("Erreur N°" & ex.ToString & " PIC " & adr)
            Return "-1"
        End Try

    End Function

    ''' <summary>
    ''' Shorthand for a command with an empty message and tracing off.
    ''' </summary>
    Public Function GetTrans(ByVal adr As Integer, ByVal CF As String) As String
        Return GetTrans(adr, CF, "", False)
    End Function
    ''' <summary>
    ''' Shorthand for a command with an empty message and caller-chosen tracing.
    ''' </summary>
    Public Function GetTrans(ByVal adr As Integer, ByVal CF As String, ByVal trace As Boolean) As String
        Return GetTrans(adr, CF, "", trace)
    End Function

#End Region   'Méthodes Public

#Region "Propriété"

#End Region

#Region "Evènements"

#End Region

End Class
