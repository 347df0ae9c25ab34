' Drives a card-reader test form. It switches the form between direct RS232 mode and
' addressed-card mode, copies the card grid into the ConfigEVROTEC key/value store, and interprets
' raw badge strings. CarteDecodable is the central path: it strips ';', sorts the string by prefix
' or content, and then either fires relay, photocopy-session or pass actions through _TransPic or
' decodes the number with Codage.DecodeCarte for lblCarte. Toggle state lives in control Tag
' properties (optPICBuzzer, optPICRelaiRC3), in _LastNumCarte, in the _Photocop collection of open
' sessions and in Static locals. InitEVROTEC clears ctrlPic and cboAdresseDAP before refilling
' them, so calling it again does not duplicate entries.
Imports VELRELIA.Conversion
Imports VELRELIA.Passe
Imports VELRELIA.DriverPIC
Imports VELRELIA.GridPIC
Imports VELRELIA.Config

Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RS232 mode is the inverse of addressed-card mode: the grid, detection, DAP and counter
    ''' controls are disabled or hidden, and only chkAplon becomes usable. The PIC option buttons
    ''' follow the same inversion through ModeControlPICOptions.
    ''' </summary>
    Private Sub ModeRs232(ByVal IsTrue As Boolean)
        GridPic.Enabled = Not IsTrue
        cmdDetecter.Enabled = Not IsTrue
        cmdVisuTrans.Enabled = Not IsTrue
        grpCompteur.Visible = Not IsTrue
        ctrlPic.Visible = Not IsTrue
        cmdDAP.Enabled = Not IsTrue
        chkAplon.Enabled = IsTrue
        ModeControlPICOptions(Not IsTrue)
    End Sub
    ''' <summary>
    ''' Saisie switches all the PIC action options together. The exception is optPICAfficheurCafet,
    ''' which ignores Saisie and is enabled only when cboAfficheurCOM has an entry other than the
    ''' first selected.
    ''' </summary>
    Private Sub ModeControlPICOptions(ByVal Saisie As Boolean)
        optPICAfficheur.Enabled = Saisie
        optPICBuzzer.Enabled = Saisie
        optPICCompteur.Enabled = Saisie
        optPICDap.Enabled = Saisie
        optPICDepileur.Enabled = Saisie
        optPICExtinction.Enabled = Saisie
        optPICRelaiRC3.Enabled = Saisie
        chkDepileCJContinu.Enabled = Saisie
        optPICAfficheurCafet.Enabled = (cboAfficheurCOM.SelectedIndex > 0)
    End Sub
    Private Sub InitEVROTEC()
        Try


            ctrlPic.Clear()
            _Depileur = False
            _Appli = Appli.Parking
            Me.cboAdresseDAP.Items.Clear()
            ' The loop stops at Rows.Count - 2, so the last grid row is never written. With 4
            ' rows, indices 0 to 2 are stored and GridPic_NbCarte becomes 3.
            For iCpt As Integer = 0 To Me.GridPic.Rows.Count - 2
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.GridPic.Rows(iCpt)
                ' Each key has the form "GridPic<index>_<column>", for example GridPic0_AdressePic
                ' for the first row.
                ConfigEVROTEC.Value("GridPic" & iCpt & "_AdressePic") = row.Cells("AdressePic").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Prog") = row.Cells("Prog").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Version") = row.Cells("Version").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Afficheur") = row.Cells("Afficheur").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Imprimante") = row.Cells("Imprimante").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Lecteur2") = row.Cells("Lecteur2").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Lecteur3") = row.Cells("Lecteur3").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Compteur") = row.Cells("Compteur").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Lib") = row.Cells("Lib").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Active") = row.Cells("Active").Value
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Borne") = row.Cells("Borne").Text
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Type") = row.Cells("Type").Value
                ' An empty Type text makes Substring throw. The Catch then ends the whole loop
                ' with the remaining rows and keys unwritten.
                ConfigEVROTEC.Value("GridPic" & iCpt & "_TypeLetter") = row.Cells("Type").Text.Substring(0, 1)
                ' The stored Application is Parking for every row. A row whose Application is
                ' Photocopie only switches _Appli and the photocopy panel.
                ConfigEVROTEC.Value("GridPic" & iCpt & "_Application") = Appli.Parking
                ' One Photocopie row is enough to put the form in photocopy mode, because nothing
                ' in the loop sets _Appli back to Parking.
                If CType(row.Cells("Application").Value, Appli) = Appli.Photocopie Then
                    _Appli = Appli.Photocopie
                    grpPhotocopie.Height = 135
                    lblPlusMoins.Text = "-"
                End If
                ' CInt throws on a non-numeric AdressePic, which aborts the loop through the
                ' Catch.
                ctrlPic.Add(CInt(row.Cells("AdressePic").Text))
                ' Only addresses 70 to 77 inclusive are offered in the DAP address list.
                If CInt(row.Cells("AdressePic").Text) >= 70 AndAlso CInt(row.Cells("AdressePic").Text) <= 77 Then
                    Me.cboAdresseDAP.Items.Add(row.Cells("AdressePic").Value)
                End If

                ' Once any row's Type text starts with "P", _Depileur stays True for the rest of
                ' the loop.
                If Not _Depileur Then _Depileur = row.Cells("Type").Text.StartsWith("P")
            Next iCpt
            If Me.optDepileurRSDepil.Checked Then
                Me.cboAfficheurCOM.SelectedIndex = 0
                Me.cboImprimateType.SelectedIndex = 0
            End If
            If cboAdresseDAP.Items.Count > 0 Then cboAdresseDAP.SelectedIndex = 0

            ConfigEVROTEC.Value("GridPic_NbCarte") = Me.GridPic.Rows.Count - 1
            ConfigEVROTEC.Value("bCFTLecteurRS232") = (optRs232.Checked OrElse optDepileurRSDepil.Checked)
            ' _APLON needs both chkAplon and optRs232, and the three KSK keys below all copy it.
            _APLON = chkAplon.Checked AndAlso optRs232.Checked
            ConfigEVROTEC.Value("bKSKModeAPLON") = _APLON
            ConfigEVROTEC.Value("bKSKRS232Hybride") = _APLON
            ConfigEVROTEC.Value("bKSKLecteurRS232") = _APLON
            ' "Lecteur" maps to port "0". Any other entry has "COM" removed, so "COM3" is stored
            ' as "3".
            ConfigEVROTEC.Value("iCFTImpPortCom") = IIf(cboImprimanteCOM.Text = "Lecteur", "0", cboImprimanteCOM.Text.Replace("COM", ""))
            ConfigEVROTEC.Value("iCFTImpModel") = cboImprimateType.SelectedIndex
            ConfigEVROTEC.Value("iKSKImpModel") = cboImprimateType.SelectedIndex
            ConfigEVROTEC.Value("iCFTAffClientPortCom") = cboAfficheurCOM.SelectedIndex
            ConfigEVROTEC.Value("iPortComCafet") = cboCOMLecteur.Text.Replace("COM", "")
            ConfigEVROTEC.Value("iCFTAffDuree") = "3"
            ConfigEVROTEC.Value("iSelfDureeOuverture") = "1"
            ' The KSK printer port is written only when a printer type other than the first is
            ' chosen. The first COM entry maps to "0".
            If cboImprimateType.SelectedIndex <> 0 Then
                If cboImprimanteCOM.SelectedIndex = 0 Then
                    ConfigEVROTEC.Value("iKSKImpPortCom") = "0"
                Else
                    ConfigEVROTEC.Value("iKSKImpPortCom") = cboImprimanteCOM.Text.Replace("COM", "")
                    ' Printer models 5 and 6 on a real COM port force bKSKLecteurRS232 to "True"
                    ' and override the _APLON value written just above.
                    If ConfigEVROTEC.Value("iKSKImpModel", 0) = 5 OrElse ConfigEVROTEC.Value("iKSKImpModel", 0) = 6 Then ConfigEVROTEC.Value("bKSKLecteurRS232") = "True"
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' In RS232 mode this sends "A" then "W" straight to the line, and optPICBuzzer.Tag makes the
    ''' buzzer sound on every other call. The first call finds Tag Nothing, buzzes and sets it; the
    ''' second call clears it. In card mode the pass command goes to the card and to its two
    ''' associated readers, but only the main card's error string reaches Erreur.
    ''' </summary>
    Public Sub LaisserPasser(ByVal iAdr As Integer)
        If optRs232.Checked Then
            _TransPic.SetTrameDirectRS232("A")
            _TransPic.SetTrameDirectRS232("W")
            If optPICBuzzer.Tag Is Nothing Then
                Buzzer()
                optPICBuzzer.Tag = True
            Else
                optPICBuzzer.Tag = Nothing
            End If
        Else
            Dim sErreur As String = _TransPic.LaisserPasser(iAdr)
            ' CartesPIC(iAdr) must hold a card; its associated reader addresses go through CInt.
            _TransPic.LaisserPasser(CInt(_TransPic.CartesPIC(iAdr).LecteurAssocie2))
            _TransPic.LaisserPasser(CInt(_TransPic.CartesPIC(iAdr).LecteurAssocie3))
            Erreur(sErreur, iAdr)
        End If
    End Sub

    Private Sub LogErrorTrans(ByVal TextError As String)
        Try
            ' Appends a timestamped line to LogErrorTrans.txt in the current working directory. A
            ' write failure goes to txtLogMateriel and is not raised.
            Dim SW As New System.IO.StreamWriter(Environment.CurrentDirectory & "\LogErrorTrans.txt", True)
            SW.WriteLine(DateTime.Now.ToString & " " & TextError)
            SW.Flush()
            SW.Close()
            SW.Dispose()
        Catch ex As Exception
            txtLogMateriel.AppendText(ex.Message)
        End Try
    End Sub

    Private Sub SaveCard(ByVal data As String)
        Try
            ' Appends the raw data, with no timestamp, to Cartes.txt in the current directory.
            ' Errors go to the hardware log the same way as LogErrorTrans.
            Dim SW As New System.IO.StreamWriter(Environment.CurrentDirectory & "\Cartes.txt", True)
            SW.WriteLine(data)
            SW.Flush()
            SW.Close()
            SW.Dispose()
        Catch ex As Exception
            txtLogMateriel.AppendText(ex.Message)
        End Try
    End Sub

    Private Sub ResetCompteurs()
        lblCptEmis.Text = "0"
        lblCptRecep.Text = "0"
        lblCptErreur.Text = "0"
        lblCptCarte.Text = "0"
    End Sub
#Region "photocop"
    ''' <summary>
    ''' Opening registers the card in _Photocop under its address, sends the open relay command
    ''' three times in a row, and restarts the tempo display and _dtStartPhotocop. Closing reverses
    ''' each step and sets the start time back to Nothing.
    ''' </summary>
    Private Sub OpenSessionPhotocop(ByVal Open As Boolean, ByVal Adr As Int32)
        If Open Then
            _Photocop.Add(Adr, _TransPic.CartesPIC(Adr))
            Me.lblSession.Text = "Session OUVERTE"
            Me.lblSession.ForeColor = Color.Green
            _TransPic.Relais(Adr, frmTransPIC.CommandeRelais.Ouvert)
            _TransPic.Relais(Adr, frmTransPIC.CommandeRelais.Ouvert)
            _TransPic.Relais(Adr, frmTransPIC.CommandeRelais.Ouvert)
            Me.lblPICTempo.Text = 0
            _dtStartPhotocop = DateTime.Now
        Else
            _Photocop.Remove(Adr)
            Me.lblSession.Text = "Session FERMÉE"
            Me.lblSession.ForeColor = Color.Red
            _TransPic.Relais(Adr, frmTransPIC.CommandeRelais.Fermer)
            _TransPic.Relais(Adr, frmTransPIC.CommandeRelais.Fermer)
            _TransPic.Relais(Adr, frmTransPIC.CommandeRelais.Fermer)
            _dtStartPhotocop = Nothing
        End If

    End Sub
#End Region

#Region "lecture carte"
    Private Sub ChangeColor(ByVal sCarteBrut As String)
        ' The font size starts at 36. It drops to 21 in RS232 mode with _APLON, otherwise to 18
        ' when the card is longer than 8 characters after ';' is removed.
        Dim iSize As Integer = 36
        Dim oRdm As New Random
        oRdm.Next(0, 255)
        sCarteBrut = sCarteBrut.Replace(";", "")
        If Me.optRs232.Checked AndAlso _APLON Then
            iSize = 21
        ElseIf sCarteBrut.Length > 8 Then
            iSize = 18
        End If

        lblCarte.Font = New Font(lblCarte.Font.FontFamily, iSize, FontStyle.Bold)
        ' Random.Next excludes its upper bound, so each colour component falls between 10 and 254
        ' and the text never turns black.
        lblCarte.ForeColor = Color.FromArgb(255, oRdm.Next(10, 255), oRdm.Next(10, 255), oRdm.Next(10, 255))
        lblBiomCarte.ForeColor = lblCarte.ForeColor
    End Sub
    ''' <summary>
    ''' A True result means sCarteDecode holds a value to use. An input shorter than 4 characters
    ''' skips every branch and returns True with sCarteDecode set to "".
    ''' </summary>
    Private Function CarteDecodable(sCarteBrute As String, ByVal LecteurHybride As Boolean, ByRef sCarteDecode As String, ByVal Adr As Integer) As Boolean
        Dim sResult As String = ""
        If (sCarteBrute.Length >= 4) Then
            sCarteBrute = sCarteBrute.Replace(";", "")
            _LastNumCarte = sCarteBrute
            ' A "Q" prefix is dropped and the rest is taken as is, so "Q12345678" gives
            ' "12345678".
            If sCarteBrute.StartsWith("Q") Then
                sCarteBrute = sCarteBrute.Substring(1)
                lblCarte.Text = sCarteBrute
                sCarteDecode = sCarteBrute
                _LastNumCarte = sCarteBrute
                Return True
            End If

            ' This check runs before the "S" handling. Any string containing it closes the
            ' photocopy session at Adr and returns False.
            If sCarteBrute.Contains("00100000") Then
                OpenSessionPhotocop(False, Adr)
                Return False
            End If

            ' Strings starting with "S" are never decoded. The result is just
            ' chkPicUniversel.Checked, and sCarteDecode is left as the caller passed it.
            If sCarteBrute.Substring(0, 1) = "S" Then
                lblCarte.Text = sCarteBrute
                If sCarteBrute.Length > 7 AndAlso (sCarteBrute.Substring(0, 8) = "S???????" OrElse sCarteBrute.Substring(0, 8) = "S0000000") _
                OrElse (_LastNumCarte.Length > 7 AndAlso sCarteBrute.Substring(0, 8) = _LastNumCarte.Substring(0, 8)) Then
                    ' The checked option picks the action: extinction toggles the reader, RC3
                    ' toggles the relay and then passes, and with neither checked a tooltip asks
                    ' the operator to choose.
                    If optPICExtinction.Checked Then
                        ToolTip1.Hide(lblCarte)
                        OnOffLecteurRetard()
                        TransPic_Afficher(Adr, "Poussoir RC4", "", 0)
                    ElseIf optPICRelaiRC3.Checked Then
                        ToolTip1.Hide(lblCarte)
                        RelaiRC3()
                        TransPic_Afficher(Adr, "Relai RC3", "", 0)
                        LaisserPasser(Adr)
                    Else
                        ToolTip1.ToolTipTitle = "ACCES ou RETARD"
                        ToolTip1.Show("Sélectionnez l'une des options F9 / F1 ou l'un des boutons Accès / Retard pour piloter une action", lblCarte)
                    End If
                ElseIf sCarteBrute.Substring(1, 2) = "01" Then
                    Dim iModel As Integer = CInt(VELRELIA.Conversion.Convert.Base16To10(sCarteBrute.Substring(1, 2)))
                    Dim iProg As Integer = CInt(sCarteBrute.Substring(3, 1))
                    Dim sProg As String = ""

                    If iProg = 0 Then
                        imgPICA4.Image = My.Resources.pointGreen
                        imgPICA3.Image = My.Resources.pointRed
                        imgPICCoul.Image = My.Resources.pointRed
                        sProg = "A4"
                    ElseIf iProg = 1 Then
                        imgPICA4.Image = My.Resources.pointRed
                        imgPICA3.Image = My.Resources.pointGreen
                        imgPICCoul.Image = My.Resources.pointRed
                        sProg = "A3"
                    ElseIf iProg = 2 Then
                        imgPICA4.Image = My.Resources.pointGreen
                        imgPICA3.Image = My.Resources.pointRed
                        imgPICCoul.Image = My.Resources.pointGreen
                        sProg = "A4 Coul."
                    ElseIf iProg = 3 Then
                        imgPICA4.Image = My.Resources.pointRed
                        imgPICA3.Image = My.Resources.pointGreen
                        imgPICCoul.Image = My.Resources.pointGreen
                        sProg = "A3 Coul."
                    Else
                        imgPICA4.Image = My.Resources.pointRed
                        imgPICA3.Image = My.Resources.pointRed
                        imgPICCoul.Image = My.Resources.pointRed
                    End If

                    ' The tempo is reset and the program is shown on every PIC-type card only
                    ' while a session is open at Adr. _dtVoyantPhotocop is stamped either way.
                    If _Photocop.ContainsKey(Adr) Then
                        ResetTempoPhotocop()
                        For Each v As CartePIC In _TransPic.CartesPIC.Values
                            If v.Type = CartePIC.TypePIC.PIC Then
                                TransPic_Afficher(v.Adresse, "Photocop. " & sProg, "PIC Adr " & v.Adresse.ToString, 0)
                            End If
                        Next

                    End If
                    _dtVoyantPhotocop = DateTime.Now
                ElseIf sCarteBrute.Length > 8 Then
                    LaisserPasser(Adr)
                End If

                Return chkPicUniversel.Checked
            End If

            If sCarteBrute.Length >= 8 Then

                ToolTip1.SetToolTip(lblCarte, "")
                lblCarte.Refresh()
                ' Only the first eight characters of a non-"S" string are kept from here on.
                sCarteBrute = sCarteBrute.Substring(0, 8)


                ' With a hybrid reader, a non-numeric first character whose code is above 70 moves
                ' down by 23. "G" (71) becomes "0" (48) and "P" (80) becomes "9" (57). The shifted
                ' string then falls through to decoding.
                If LecteurHybride AndAlso sCarteBrute.Length > 3 AndAlso Not sCarteBrute.StartsWith("999") Then
                    If Not Long.TryParse(sCarteBrute, Nothing) Then
                        Dim sacii As String = Asc(sCarteBrute.Substring(0, 1))
                        If sacii > 70 Then
                            sacii = Chr(sacii - 23)
                            sCarteBrute = sacii & sCarteBrute.Substring(1)
                        End If
                    End If

                    lblCarte.Text = sCarteBrute
                    lblCarte.Refresh()
                ElseIf sCarteBrute.Substring(0, 3) = "FFF" OrElse sCarteBrute.Substring(0, 3) = "999" Then
                    lblCarte.Text = String.Format("{0} {1}", sCarteBrute.Substring(0, 3), sCarteBrute.Substring(3))
                    lblBiomCarte.Text = lblCarte.Text
                    If sCarteBrute.Substring(0, 3) = "999" Then
                        TransPic_Afficher(Adr, "Main : " & sCarteBrute.Substring(3), "depuis adr " & Adr.ToString, 5)
                    End If
                    sCarteDecode = sCarteBrute
                    Return True
                End If
                ' The codage named in cboCodage decodes the string, and "-2" makes the raw string
                ' the result. Otherwise characters 0-2 and 3-7 are parsed. "01270000" gives 12 and
                ' 70000, the second part exceeds 65525 and becomes 4475, and the display reads
                ' "012 04475".
                sResult = Codage.DecodeCarte(sCarteBrute, Me.cboCodage.Text)
                If sResult = "-2" Then
                    sResult = sCarteBrute
                    Me.lblCarte.Text = sCarteBrute
                Else
                    Try
                        Dim ICarte As Integer = CInt(sResult.Substring(3, 5))
                        Dim SCarte As Integer = CInt(sResult.Substring(0, 3))
                        If ICarte > 65525 Then ICarte = ICarte - 65525
                        Me.lblCarte.Text = SCarte.ToString("000") & " " & ICarte.ToString("00000")
                        sResult = SCarte.ToString("000") & ICarte.ToString("00000")
                        lblCarte.Refresh()
                        AjouterToolTipToutDecodage(sCarteBrute)
                    Catch ex As Exception
                        ' The raw string is shown, but sResult keeps the decoder's output and the
                        ' function still returns True.
                        lblCarte.Text = sCarteBrute
                    End Try
                End If
            Else
                ' Non-"S" strings of 4 to 7 characters are only displayed and return False.
                lblCarte.Text = sCarteBrute
                lblBiomCarte.Text = lblCarte.Text
                Return False
            End If
        End If

        sCarteDecode = sResult

        ' _LastNumCarte ends up as the truncated, possibly shifted string rather than the raw
        ' input.
        _LastNumCarte = sCarteBrute
        Return True
    End Function
#End Region

    Private Sub CycleImprimanteAfficheur(ByVal sCarte As String, ByVal iAdr As Int32)
        Dim hCartesPIC As Hashtable = _TransPic.CartesPIC
        ' s_Cpt keeps counting across calls, and its parity alternates the indicator: even counts
        ' send ACCES, odd counts send RETARD.
        Static s_Cpt As Integer
        s_Cpt += 1
        Dim imp As Integer = cboImprimanteCOM.SelectedIndex
        ' With a printer port selected, one test print goes out even in RS232 mode. With index 0,
        ' each Clavier card prints on its own printer instead.
        If imp > 0 Then _TransPic.ImprimerTest()
        If optRs232.Checked Then Exit Sub
        Dim oCartePic As CartePIC
        For Each oCartePic In hCartesPIC.Values
            If imp = 0 AndAlso oCartePic.Type = CartePIC.TypePIC.Clavier Then
                _TransPic.ImprimerTest(oCartePic.Imprimante)
            End If
            ' Displays go to PIC cards and to hybrid Clavier cards whose display address equals
            ' their own. The text shows the reading address iAdr with the target card's version.
            If oCartePic.Type = CartePIC.TypePIC.PIC OrElse (oCartePic.Type = CartePIC.TypePIC.Clavier AndAlso _
                                                    oCartePic.Afficheur = oCartePic.Adresse AndAlso oCartePic.Hybride) Then
                TransPic_Afficher(oCartePic.Adresse, "Badge " & sCarte, "PIC Adr " & iAdr.ToString & " v" & oCartePic.Version, IIf(s_Cpt Mod 2 = 0, frmTransPIC.Voyant.ACCES, frmTransPIC.Voyant.RETARD))
            End If
        Next
    End Sub

#Region "Etat Carte"

    Private Sub GetEtatDepileur(ByVal Etat As String)
        ' s_LastEtat keeps repeats from being logged, so only changes are written. ";" and "S1;"
        ' log nothing but still update the last state. For example, "SB;", "SB;", ";", "SB;" logs
        ' the empty magazine twice.
        Static s_LastEtat As String
        If Etat = s_LastEtat Then Exit Sub

        s_LastEtat = Etat
        Select Case Etat
            Case ";", "S1;"
            Case "SD;"
                txtLogMateriel.AppendText("Dépileur: retirer la carte" & vbCrLf)
            Case "SB;"
                txtLogMateriel.AppendText("Dépileur: magasin vide" & vbCrLf)
            Case "0", "ComKO"
                txtLogMateriel.AppendText("Dépileur: en ERREUR (" & Etat & ")" & vbCrLf)
        End Select

    End Sub
#End Region

    ''' <summary>
    ''' Declared as Object so it can go back to Nothing when a photocopy session closes.
    ''' </summary>
    Private _dtStartPhotocop As Object

    Private Sub ResetTempoPhotocop()
        Me.lblPICTempo.Text = "0"
        _dtStartPhotocop = DateTime.Now

    End Sub

#Region "contacteur"
    ''' <summary>
    ''' optPICRelaiRC3.Tag holds the toggle. Nothing means the next call opens the relay and shows
    ''' contactOn, otherwise it closes. Adr 0 sends the command to every Clavier card, while any
    ''' other value targets one address. The same Tag is shared by both cases.
    ''' </summary>
    Private Sub RelaiRC3(Optional ByVal Adr As Integer = 0)
        Dim Cmd As frmTransPIC.CommandeRelais
        If Me.optPICRelaiRC3.Tag Is Nothing Then
            Me.optPICRelaiRC3.Tag = True
            Me.imgPICRelaiRC3.Image = My.Resources.contactOn
            Cmd = frmTransPIC.CommandeRelais.Ouvert
        Else
            Me.optPICRelaiRC3.Tag = Nothing
            imgPICRelaiRC3.Image = My.Resources.contactOff
            Cmd = frmTransPIC.CommandeRelais.Fermer
        End If
        If Adr = 0 Then
            For Each CartePic As CartePIC In _TransPic.CartesPIC.Values
                If CartePic.Type = CartePIC.TypePIC.Clavier Then
                    _TransPic.RelaisRC3(CartePic.Adresse, Cmd)
                End If
            Next
        Else
            _TransPic.RelaisRC3(Adr, Cmd)
        End If
    End Sub

#End Region

End Class
