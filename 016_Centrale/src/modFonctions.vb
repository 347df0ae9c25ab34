' Routes card reads arriving from reader boards to the handler for each application, and mirrors
' every display command on the other displays linked to the same board. TraiterPassage is the
' entry point: it checks that the board's module is active, then builds a Passage object and calls
' Traiter on it, or opens and closes sessions for distributors and photocopiers. The module keeps
' those open sessions in two dictionaries. AfficherMessage writes each operator message to both
' the main form's trace box and the log file. The refresh tag and the distributor tempo are
' module-level state shared with other code.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.IO
Imports VELRELIA.DriverPIC

Module modFonctions

    'Cache pour les ressources
    Public rmMsg As Resources.ResourceManager
    Public rmUsage As Resources.ResourceManager
    Public rmUsageAbrev As Resources.ResourceManager
    Public rmAppli As Resources.ResourceManager
    Private rmAnomalie As Resources.ResourceManager

    ''' <summary>
    ''' Open photocopier sessions, keyed by the board's Borne; an entry is added only after
    ''' OuvrirSession succeeds.
    ''' </summary>
    Public lstPhotocopie As Dictionary(Of Integer, Centrale.PassagePhotocop)
    ''' <summary>
    ''' Open drink-distributor sessions, keyed by the board's Adresse rather than its Borne.
    ''' </summary>
    Public lstDistributeur As Dictionary(Of Integer, Centrale.PassageDistributeur)

    ''' <summary>
    ''' Sends the two lines to the board's own display first, then repeats them on each extra
    ''' display listed for this board in modMain.AfficheursParPIC. The other Trans_ wrappers below
    ''' follow the same pattern with different Trans calls.
    ''' </summary>
    Public Sub Trans_Afficher(ByVal PicUsed As CartePIC, ByVal ligne1 As String, ByVal ligne2 As String)
        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(PicUsed.Afficheur, ligne1, ligne2)
        ' The lookup key is the board address, an underscore, then its application, so the same
        ' address used by two applications can have different display lists.
        If modMain.AfficheursParPIC.ContainsKey(CStr(PicUsed.Adresse) & "_" & PicUsed.Application) Then
            For Each afficheur As String In modMain.AfficheursParPIC(CStr(PicUsed.Adresse) & "_" & PicUsed.Application)
                ' Entries that are not numeric are skipped without error.
                If (IsNumeric(afficheur)) Then
                    ' Skips the board's own display so it is not written twice; for example, with
                    ' entries "3" and "5" on a board whose Afficheur is 3, only display 5 gets the
                    ' extra call.
                    If (CDbl(afficheur) <> PicUsed.Afficheur) Then
                        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(CInt(afficheur), ligne1, ligne2)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fan-out as above, also passing the indicator light to every display.
    ''' </summary>
    Public Sub Trans_Afficher(ByVal PicUsed As CartePIC, ByVal ligne1 As String, ByVal ligne2 As String, ByVal indicator As frmTransPIC.Voyant)
        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(PicUsed.Afficheur, ligne1, ligne2, indicator)
        If modMain.AfficheursParPIC.ContainsKey(CStr(PicUsed.Adresse) & "_" & PicUsed.Application) Then
            For Each afficheur As String In modMain.AfficheursParPIC(CStr(PicUsed.Adresse) & "_" & PicUsed.Application)
                If (IsNumeric(afficheur)) Then
                    If (CDbl(afficheur) <> PicUsed.Afficheur) Then
                        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(CInt(afficheur), ligne1, ligne2, indicator)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Full-option variant: counter, scrolling mode, duration and standby flag are passed unchanged
    ''' to every linked display.
    ''' </summary>
    Public Sub Trans_Afficher(ByVal PicUsed As CartePIC, ByVal ligne1 As String, ByVal ligne2 As String, ByVal indicator As frmTransPIC.Voyant, ByVal Compteur As Integer, ByVal defiler As frmTransPIC.Defilement, ByVal Duree As Integer, ByVal ModeVeille As Boolean)
        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(PicUsed.Afficheur, ligne1, ligne2, indicator, Compteur, defiler, Duree, ModeVeille)
        If modMain.AfficheursParPIC.ContainsKey(CStr(PicUsed.Adresse) & "_" & PicUsed.Application) Then
            For Each afficheur As String In modMain.AfficheursParPIC(CStr(PicUsed.Adresse) & "_" & PicUsed.Application)
                If (IsNumeric(afficheur)) Then
                    If (CDbl(afficheur) <> PicUsed.Afficheur) Then
                        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(CInt(afficheur), ligne1, ligne2, indicator, Compteur, defiler, Duree, ModeVeille)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the blocked message to the board's display and its linked displays.
    ''' </summary>
    Public Sub Trans_SetMessageBloque(ByVal PicUsed As CartePIC)
        Trans.SetMessageBloque___Obsolete___Utiliser___Trans_SetMessageBloque(PicUsed.Afficheur)
        If modMain.AfficheursParPIC.ContainsKey(CStr(PicUsed.Adresse) & "_" & PicUsed.Application) Then
            For Each afficheur As String In modMain.AfficheursParPIC(CStr(PicUsed.Adresse) & "_" & PicUsed.Application)
                If (IsNumeric(afficheur)) Then
                    If (CDbl(afficheur) <> PicUsed.Afficheur) Then
                        Trans.SetMessageBloque___Obsolete___Utiliser___Trans_SetMessageBloque(CInt(afficheur))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the stop message to the board's display and its linked displays.
    ''' </summary>
    Public Sub Trans_SetMessageStop(ByVal PicUsed As CartePIC)
        Trans.SetMessageStop___Obsolete___Utiliser___Trans_SetMessageStop(PicUsed.Afficheur)
        If modMain.AfficheursParPIC.ContainsKey(CStr(PicUsed.Adresse) & "_" & PicUsed.Application) Then
            For Each afficheur As String In modMain.AfficheursParPIC(CStr(PicUsed.Adresse) & "_" & PicUsed.Application)
                If (IsNumeric(afficheur)) Then
                    If (CDbl(afficheur) <> PicUsed.Afficheur) Then
                        Trans.SetMessageStop___Obsolete___Utiliser___Trans_SetMessageStop(CInt(afficheur))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the standby message to the board's display and its linked displays.
    ''' </summary>
    Public Sub Trans_SetMessageVeille(ByVal PicUsed As CartePIC)
        Trans.SetMessageVeille___Obsolete___Utiliser___Trans_SetMessageVeille(PicUsed.Afficheur)
        If modMain.AfficheursParPIC.ContainsKey(CStr(PicUsed.Adresse) & "_" & PicUsed.Application) Then
            For Each afficheur As String In modMain.AfficheursParPIC(CStr(PicUsed.Adresse) & "_" & PicUsed.Application)
                If (IsNumeric(afficheur)) Then
                    If (CDbl(afficheur) <> PicUsed.Afficheur) Then
                        Trans.SetMessageVeille___Obsolete___Utiliser___Trans_SetMessageVeille(CInt(afficheur))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sends the date/time sync to the board's display and its linked displays.
    ''' </summary>
    Public Sub Trans_SynchroDateTime(ByVal PicUsed As CartePIC)
        Trans.SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(PicUsed.Afficheur)
        If modMain.AfficheursParPIC.ContainsKey(CStr(PicUsed.Adresse) & "_" & PicUsed.Application) Then
            For Each afficheur As String In modMain.AfficheursParPIC(CStr(PicUsed.Adresse) & "_" & PicUsed.Application)
                If (IsNumeric(afficheur)) Then
                    If (CDbl(afficheur) <> PicUsed.Afficheur) Then
                        Trans.SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(CInt(afficheur))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Renvoie l'objet CartePIC d'une borne particulière.
    ''' </summary>
    ''' <param name="IdAppli">Appli du PIC recherché</param>
    ''' <param name="NumBorne">Borne pour laquelle on recherche le PIC</param>
    ''' <returns>L'objet CartePIC de la borne</returns>
    Public Function GetCartePIC(ByVal IdAppli As Appli, ByVal NumBorne As Integer) As CartePIC
        Dim tmpCarte As CartePIC = Nothing
        For Each tmpCarte In Trans.CartesPIC.Values
            ' Only boards of type Lecteur can match, so another board type on the same Borne and
            ' application is ignored. The first match in dictionary enumeration order wins.
            If tmpCarte.Borne = NumBorne And tmpCarte.Application = IdAppli And tmpCarte.Type = CartePIC.TypePIC.Lecteur Then
                Return tmpCarte
            End If
        Next
        ' Callers must handle Nothing when no reader matches.
        Return Nothing
    End Function

    ''' <summary>
    ''' sCarteS is the card number used by the Passage classes, while sCarteBrute is the raw read
    ''' and is only checked for the remote-control codes. The dispatch depends on the board's
    ''' Application, and for access boards on TypeLecteurAcces.
    ''' </summary>
    Public Sub TraiterPassage(ByVal sCarteS As String, ByVal sEtabs As String, ByVal PIC As CartePIC, ByVal sCarteBrute As String, Optional ByVal bTicketRemplaceImprime As Boolean = False)

        ' Application 16 bypasses the activation check; any other inactive module only logs a
        ' message and the read is dropped.
        If Variables.ListAppli(CInt(PIC.Application)).IsActivate = False AndAlso CInt(PIC.Application) <> 16 Then
            AfficherMessage("Lecteur " & CStr(PIC.Adresse) & " : Module " & rmAppli.GetString(PIC.Application) & " non installé")
            Exit Sub
        End If

        Select Case PIC.Application
            Case VELRELIA.Global.Appli.RESERV
                Dim myReserv As New PassageReserv(sCarteS, sEtabs, PIC, bTicketRemplaceImprime)
                myReserv.Traiter()
            Case VELRELIA.Global.Appli.RETARD
                Dim myRetard As New PassageRetard(sCarteS, sEtabs, PIC, bTicketRemplaceImprime)
                myRetard.Traiter()
            Case VELRELIA.Global.Appli.ACCES
                ' Distributor readers toggle a session per board address: the first card opens it,
                ' and the remote code closes it.
                If PIC.TypeLecteurAcces = VELRELIA.Global.TypeLecteur.DISTRIBUTEUR Then
                    'Distributeur de boisson uniquement

                    If lstDistributeur.ContainsKey(PIC.Adresse) Then
                        'Session ouverte
                        If sCarteBrute = "00100000" OrElse sCarteBrute = "1" Then
                            ' The raw values "00100000" and "1" close the open session and restart
                            ' the display tempo. Any other card while a session is open only shows
                            ' the in-progress message.
                            lstDistributeur.Item(PIC.Adresse).FermerSession(PIC, True)
                            ResetTempoAfficheur()

                        Else
                            ' The space padding lays the text out on the display's line width with
                            ' scrolling enabled.
                            Trans_Afficher(PIC, "  DISTRIBUTION" & Space(29), Space(21) & "EN COURS" & Space(9), frmTransPIC.Voyant.Aucun, 0, frmTransPIC.Defilement.Defiler, 0, False)
                        End If
                    Else
                        'Session fermée
                        Dim myDistrib As New PassageDistributeur(sCarteS, sEtabs, PIC, bTicketRemplaceImprime)
                        ' The session is stored only when it opens; on failure the tempo is reset
                        ' so the display returns to its idle cycle.
                        If myDistrib.OuvrirSession Then
                            lstDistributeur.Add(PIC.Adresse, myDistrib)
                        Else
                            ResetTempoAfficheur()

                        End If
                    End If
                Else
                    Dim myAcces As New PassageAcces(sCarteS, sEtabs, PIC, bTicketRemplaceImprime)
                    myAcces.Traiter()
                End If
            Case VELRELIA.Global.Appli.CONSULT 'Consult
                Dim myConsult As New PassageConsult(sCarteS, sEtabs, PIC, bTicketRemplaceImprime)
                myConsult.Traiter()
            Case VELRELIA.Global.Appli.PHOTOCOP 'Photocop
                ' The remote code closes an open session, but it never opens one; without an open
                ' session it falls through to the closed-session branch like any card.
                If sCarteBrute = "00100000" AndAlso lstPhotocopie.ContainsKey(PIC.Borne) Then
                    'Ouverture photocopieuse sans carte à partir de la télécommande infra rouge.
                    lstPhotocopie.Item(PIC.Borne).FermerSession(PIC, True)
                ElseIf lstPhotocopie.ContainsKey(PIC.Borne) Then
                    'Session ouverte 

                    Dim myPhoto As PassagePhotocop = lstPhotocopie.Item(PIC.Borne)
                    Dim sCarteHoteTrimmed As String = ""

                    ' When the second host card field is set and the scanned number is at least as
                    ' long, only the prefix of that length is compared. For example, Hote_Carte2
                    ' "ABC" and a scan "ABC123" compare "ABC" with "ABC". Otherwise the whole scan
                    ' is used.
                    If myPhoto.Hote_Carte2.Trim.Length > 0 AndAlso sCarteS.Length >= myPhoto.Hote_Carte2.Length Then
                        If sCarteS.Length >= myPhoto.Hote_Carte2.Length Then
                            'On decoupe la carte scanne pour comparaison avec le Hote_Carte2 
                            sCarteHoteTrimmed = sCarteS.Substring(0, myPhoto.Hote_Carte2.Length)
                        End If
                    Else
                        sCarteHoteTrimmed = sCarteS
                    End If

                    ' A match on either host field closes the session for the same host. For
                    ' example, Hote_Carte "123" pads to "00123" and matches a scan starting
                    ' "00123". The Substring call expects a scan of at least five characters.
                    If myPhoto.Hote_Carte.PadLeft(5, "0"c) = sCarteS.Substring(0, 5) OrElse (myPhoto.Hote_Carte2.Trim.Length > 0 AndAlso myPhoto.Hote_Carte2.Trim = sCarteHoteTrimmed) Then
                        'On referme la photoc. si le meme hote scanne sa carte
                        lstPhotocopie.Item(PIC.Borne).FermerSession(PIC, True)
                    Else
                        'Une carte hote different à été scanné, donc on ferme l'acces 
                        'et on passe à l'ouverture d'acces pour le nouvel hote
                        lstPhotocopie.Item(PIC.Borne).FermerSession(PIC, False)
                        ' A different host's card closes the current session and tries to open a
                        ' new one for that card. Dictionary.Add then requires that the previous
                        ' entry for this Borne is no longer present.
                        myPhoto = New PassagePhotocop(sCarteS, sEtabs, PIC, bTicketRemplaceImprime)
                        If myPhoto.OuvrirSession Then
                            lstPhotocopie.Add(PIC.Borne, myPhoto)
                        End If
                    End If

                Else
                    'Session fermée 
                    Dim myPhoto As New PassagePhotocop(sCarteS, sEtabs, PIC, bTicketRemplaceImprime)
                    If myPhoto.OuvrirSession Then
                        lstPhotocopie.Add(PIC.Borne, myPhoto)
                    End If
                End If
            ' A board configured for the self application is only reported as misconfigured here.
            Case VELRELIA.Global.Appli.SELF
                Trans_Afficher(PIC, "Configuration", "Lecteur Self !!")
                AfficherMessage("Le lecteur " & CStr(PIC.Adresse) & " est configuré pour le Self !", Color.Red)
        End Select

    End Sub

    ''' <summary>
    ''' An unknown card is refused with host id 0 and a blank second line.
    ''' </summary>
    Public Sub TraiterCarteInconnue(ByVal PIC As CartePIC)
        TraiterNotLaisserPasser(PIC, 0, rmMsg.GetString("carte_inconnue"), " ")
    End Sub

    ''' <summary>
    ''' Refuses passage: shows the message, sends the refusal to the board, sounds either the double
    ''' beep or the buzzer, then forwards the refusal over Bluetooth.
    ''' </summary>
    Public Sub TraiterNotLaisserPasser(ByVal PIC As CartePIC, ByVal HoteId As Integer, ByVal AffLine1 As String, ByVal AffLine2 As String, Optional ByVal BeepBis As Boolean = False, Optional ByVal Duree As Integer = -1)
        ' A Duree of -1 means the default red indicator; any other value is converted and passed
        ' as the indicator.
        If Duree = -1 Then
            Trans_Afficher(PIC, AffLine1, AffLine2, frmTransPIC.Voyant.Rouge)
        Else
            Trans_Afficher(PIC, AffLine1, AffLine2, CType(Duree, frmTransPIC.Voyant))
        End If
        Trans.NotLaisserPasser(PIC.Adresse)
        If BeepBis Then
            Trans.BeepBis(PIC.Adresse)
        Else
            Trans.Buzzer(PIC.Adresse)
        End If
        ' The Bluetooth notice always uses the red indicator and only the first line, whatever
        ' Duree was.
        Trans.Bluetooth(PIC, HoteId, AffLine1, frmTransPIC.Voyant.Rouge)
    End Sub

    ''' <summary>
    ''' Returns True when the read was consumed as a special card, so the caller should not process
    ''' it as a normal passage. Non-numeric reads, values out of Int32 range and unrecognised
    ''' numbers return False.
    ''' </summary>
    Public Function IsCarteSpeciale(ByVal Carte As String, ByVal PIC As CartePIC) As Boolean

        Dim CarteInt As Integer = 0

        'On verifie si la carte à scanné est une chaine numérique, si ce n'est pas le cas on es s'occupe pas
        If Not Int32.TryParse(Carte, CarteInt) Then
            'Pas une carteSpeciale numerique, exit
            Return False
        End If

        ' Card 0 counts as special and returns True at once, with no message or display.
        If CInt(Carte) = 0 Then Return True

        'On peut donc verifier si c'est une carteSpecial normal
        Select Case VELRELIA.Global.Data.IsCarteSpeciale(CInt(Carte))
            Case VELRELIA.Global.CarteSpeciale.NONE
                Return False
            ' Meal-related special cards are rejected here with a notice, and still return True so
            ' the read stops here.
            Case VELRELIA.Global.CarteSpeciale.COUVERTS, VELRELIA.Global.CarteSpeciale.PASSAGE_GRATUIT, VELRELIA.Global.CarteSpeciale.HOTES
                AfficherMessage("Carte spéciale réservée au Self", Color.Blue)
                Trans_Afficher(PIC, "Carte speciale", "Reservee au self")
            Case VELRELIA.Global.CarteSpeciale.RESERV_CNC, VELRELIA.Global.CarteSpeciale.RESERV_ETU, VELRELIA.Global.CarteSpeciale.RESERV_REG, VELRELIA.Global.CarteSpeciale.RESERV_VEG
                AfficherMessage("Carte spéciale réservée au Self", Color.Blue)
                Trans_Afficher(PIC, "Carte speciale", "Reservee au self")
            Case VELRELIA.Global.CarteSpeciale.RESERV_QUICKSELF
                Dim tmpResDate As Date
                Dim tmpResUsage As VELRELIA.Global.Usage
                Dim tmpTotalReserv As Integer
                ' GetNextRepas fills tmpResUsage through its ByRef argument; NotDef means no
                ' upcoming meal, and then no total is fetched.
                tmpResDate = VELRELIA.Global.Reserv.GetNextRepas(Now, VELRELIA.Global.Appli.SELF, tmpResUsage)
                If tmpResUsage <> VELRELIA.Global.Usage.NotDef Then
                    tmpTotalReserv = VELRELIA.Global.Reserv.GetTotalReserv(Now, VELRELIA.Global.Appli.SELF, tmpResUsage)
                    AfficherMessage(rmUsageAbrev.GetString(CInt(tmpResUsage)) & " " & CStr(tmpResDate) & " : Total réservation actuel = " & CStr(tmpTotalReserv))
                    Trans_Afficher(PIC, rmUsageAbrev.GetString(CInt(tmpResUsage)) & " " & CStr(tmpResDate), "Total Reserv. " & CStr(tmpTotalReserv))
                Else
                    AfficherMessage("Pas de réservations en cours")
                    Trans_Afficher(PIC, "Pas de réservations", "en cours")
                End If
            Case Else
                Return False
        End Select

        ' Only the special-card cases that did not return earlier reach this point.
        Return True

    End Function

    Public Sub AfficherMessage(ByVal msg As String)
        AfficherMessage(msg, Color.Black)
    End Sub

    ''' <summary>
    ''' Any exception from the form or the log file is swallowed, so logging can never interrupt
    ''' card processing.
    ''' </summary>
    Public Sub AfficherMessage(ByVal msg As String, ByVal Couleur As System.Drawing.Color)
        Try
            ' Once the trace holds more than 100 lines it is fully cleared before the new line is
            ' added.
            If fMain.txtTrace_NbLines > 100 Then fMain.txtTrace_Clear()
            fMain.txtTrace_SelectionColor(Couleur)
            fMain.txtTrace_AppendText(CStr(Date.Now) & " - " & msg & vbCrLf)
            fMain.txtTrace_ScrollToCaret()
            fMain.txtTrace_Refresh()
            ' The log file gets the message without the timestamp prefix added to the trace box.
            FileRW.AddToLogFile(FICHIER_LOG, msg)

        Catch
            'Do nothing, simply avoid missed usage of this function
        End Try
    End Sub

#Region " Gestion du fichier refresh "

    ''' <summary>
    ''' Holds the date of the last data refresh and its time of day as two separate values.
    ''' </summary>
    Public Structure sTagRefresh
        Public [Date] As Date
        Public Heure As Date
    End Structure

    ''' <summary>
    ''' Overwrites the tag file with two lines, the date then the time, for GetTagRefresh to read
    ''' back. Errors are shown in a message box instead of being thrown.
    ''' </summary>
    Public Sub SetTagRefresh()
        Try
            Dim tagRefreshFile As New System.IO.StreamWriter(Variables.AppDir & "\" & "CentraleRefresh.Tag", False)
            ' Converting through the short date string drops the time of day.
            TagRefresh.Date = CDate(Now.ToShortDateString)
            ' Converting through the short time string keeps only what the current culture's short
            ' time format shows.
            TagRefresh.Heure = CDate(Now.ToShortTimeString)
            tagRefreshFile.WriteLine(TagRefresh.Date)
            tagRefreshFile.WriteLine(TagRefresh.Heure)
            tagRefreshFile.Flush()
            tagRefreshFile.Close()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the two lines written by SetTagRefresh; parsing depends on the current culture
    ''' matching the one used when writing.
    ''' </summary>
    Public Sub GetTagRefresh()
        If System.IO.File.Exists(Variables.AppDir & "\" & "CentraleRefresh.Tag") Then
            Dim tagRefreshFile As New System.IO.StreamReader(Variables.AppDir & "\" & "CentraleRefresh.Tag")
            TagRefresh.Date = CDate(tagRefreshFile.ReadLine)
            TagRefresh.Heure = CDate(tagRefreshFile.ReadLine)
            tagRefreshFile.Close()
        Else
            ' Without a tag file, the last refresh defaults to 1 January 2000 at midnight.
            Dim DateInit As New Date(2000, 1, 1, 0, 0, 0)
            TagRefresh.Date = CDate(DateInit.ToShortDateString)
            TagRefresh.Heure = CDate(DateInit.ToShortTimeString)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' EnService marks the distributor display tempo as running; dtDate is when it was last reset.
    ''' </summary>
    Public Structure TagDistrib
        Public EnService As Boolean
        Public dtDate As Date
        Public Sub New(ByVal dt As Date)
            EnService = False
            dtDate = dt
        End Sub
    End Structure

    Public TagDistributeur As TagDistrib

    ''' <summary>
    ''' Stops the distributor tempo and restarts its clock from now; it is called when a distributor
    ''' session closes or fails to open.
    ''' </summary>
    Public Sub ResetTempoAfficheur()
        TagDistributeur.EnService = False
        TagDistributeur.dtDate = Date.Now
    End Sub

End Module
