' Handles cheque reading, update checks, period checks, menu and status-bar state, and opening the
' main child forms for the main window. LectureCheque first makes sure the configured COM port is
' free, asking the other program that holds it to let go if the settings allow. It then reads the
' CMC7 line and passes it to TraiterChequeLu, which finds the debtor, sometimes with a dialog.
' EncaisserChequeLu picks the account type, and Encaiss opens the payment form pre-filled with the
' cheque. DerniereVersion compares the web service version and the network share version with the
' running assembly's version, then starts a download from whichever source it picks.
Imports System.Resources
Imports Infragistics.Win.UltraWinToolbars

Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage
Imports VELRELIA.Affichage.Menus
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.DateHeure
Imports VELRELIA.Edition.Statistiques
Imports VELRELIA.Environnement
Imports VELRELIA.IO
Imports VELRELIA.Passe
Imports VELRELIA.TSCompta
Imports VELRELIA.TSEtiquette
Imports VELRELIA.TSGlobal
Imports VELRELIA.TSMaintenance
Imports VELRELIA.Web

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Fonction Lecture Cheques "

    ''' <summary>
    ''' Reads one cheque with the reader on the configured COM port and hands a long enough CMC7
    ''' line on to TraiterChequeLu. If another process holds the port, it may ask that process to
    ''' release it, and then ask it to listen again once the read is done.
    ''' </summary>
    Private Sub LectureCheque()
        Dim NumChq As String

        ' INITIALISATION DU LECTEUR DE CHEQUES
        '-------------------------------------
        Dim lChq As New VELRELIA.LecteurCheque.C4000(VELRELIA.Global.Variables.ConfigTS.Value("iChequeCOM", 1))

        ' SI LA CONFIGURATION LE PERMET, ON TENTE DE BLOQUER L'ECOUTE PERMANENTE DANS LORBEVO AFIN DE PERMETTRE
        ' LA LECTURE DANS LES DROITS CONSTATES
        Dim iPIDTS As Integer = 0
        ' Errors from building or disposing the probe port are swallowed, so the read below is
        ' still tried.
        Try
            Using _serialPort As System.IO.Ports.SerialPort = New System.IO.Ports.SerialPort("COM" & CStr(VELRELIA.Global.Variables.ConfigTS.Value("iChequeCOM", 1)))
                ' Opening and closing the port at once only checks that it is free. The loop runs
                ' again only after a release request has been sent.
                Do
                    Try
                        _serialPort.Open()
                        _serialPort.Close()
                        Exit Do
                    Catch ex As Exception
                        ' The release request is only tried when both settings are on. Otherwise
                        ' the loop just ends and the read goes ahead anyway.
                        If VELRELIA.Global.Variables.ConfigTS.Value("bChequeActive", False) AndAlso
                           VELRELIA.Global.Variables.ConfigTS.Value("bChequeActiveEcoutePermanenteSansF11", False) Then
                            ' iPIDTS is set at most once. After one release request and one retry,
                            ' a port that is still busy falls through to the process check.
                            If iPIDTS = 0 Then
                                Try
                                    ' Finds the other program's window by taking this form's title
                                    ' and swapping "DROITS CONSTATES" for the other title. The
                                    ' value returned is a window handle, and it later serves as
                                    ' the target of the messages.
                                    iPIDTS = CommunicationInterProcessus.FindWindow(Nothing, Me.Text.Replace("DROITS CONSTATES", "LorbeVo OPTIMUM"))
                                    If iPIDTS > 0 Then
                                        CIP.EnvoyerMessage(iPIDTS, _
                                                           CommunicationInterProcessus.CANAL_VELRELIA_TS_ELRETRA, _
                                                           0, _
                                                           CommunicationInterProcessus.DEMANDE_LIBERATION_LECTEUR_CHEQUE, _
                                                           False)
                                        ' Waits one second so the other process can close the port
                                        ' before the next Open attempt.
                                        Threading.Thread.Sleep(1000)
                                        Continue Do
                                    End If
                                Catch
                                End Try
                            End If
                            ' The read is abandoned only while a process named "TS" is running.
                            ' Exit Sub here leaves before the cursor or progress bar has changed,
                            ' and the Using block still disposes the port.
                            If Diagnostics.Process.GetProcessesByName("TS").Length > 0 Then
                                msgBox.Show("Le lecteur de chèque est actuellement utilisé par LorbeVo." & vbNewLine & vbNewLine & _
                                            "Si vous voulez vous en servir dans les Droits Constatés" & vbNewLine & _
                                            "alors vous devez désactiver (temporairement) l'écoute" & vbNewLine & _
                                            "permanente du lecteur de chèque dans LorbeVo." & vbNewLine & vbNewLine & _
                                            "(A modifier dans Outils -> Options -> Matériel)", _
                                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        End If
                        ' If the settings are off, or no process named "TS" is found, the code
                        ' stops probing and still tries to read.
                        Exit Do
                    End Try
                Loop
            End Using
        Catch ex As Exception
        End Try

        Try
            ' CURSEUR DE LA SOURIS
            '----------------------
            System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

            ' Sets the progress bar to 100 and shows a label while the reader's Lire call blocks.
            ProgressBar.Position = 100
            ProgressBar.LabelMessage = "Lecture du chèque ..."
            NumChq = lChq.Lire()
            ' Fewer than 31 characters is ignored without any message, because TraiterChequeLu
            ' reads up to index 30. Reader errors are reported in the message box below.
            If Not NumChq.Equals(String.Empty) AndAlso (NumChq.Length >= 31) Then
                ' Traiter le CMC7
                '----------------
                TraiterChequeLu(NumChq)
            End If
        Catch ex As Exception
            msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Runs only if a release request was sent earlier. It asks the other program to start
        ' listening on the reader again.
        If iPIDTS > 0 Then CIP.EnvoyerMessage(iPIDTS, _
                                              CommunicationInterProcessus.CANAL_VELRELIA_TS_ELRETRA, _
                                              0, _
                                              CommunicationInterProcessus.DEMANDE_REECOUTE_LECTEUR_CHEQUE, _
                                              False)

        ' CURSEUR DE LA SOURIS
        '----------------------
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        ProgressBar.LabelMessage = ""
    End Sub
    ''' <summary>
    ''' Splits the CMC7 line into fixed fields and finds the debtor from the RIB part. It opens a
    ''' dialog when the RIB is unknown or matches several debtors. For example, a 31-character line
    ''' gives Num_Chq from characters 0–6, sCodeBanque from 12–15 and RIB_Id from 23–30.
    ''' </summary>
    Private Sub TraiterChequeLu(ByVal sPisteCMC7 As String)
        ' EXTRACTION DU NUMERO CHEQUE ET DU RIB
        '--------------------------------------
        Dim Num_Chq As String = sPisteCMC7.Substring(0, 7)
        ' Substring(23, 8) needs at least 31 characters, which is what LectureCheque checks before
        ' calling.
        Dim sCodeBanque As String = sPisteCMC7.Substring(12, 4)
        Dim RIB_Id As String = sPisteCMC7.Substring(23, 8)

        ' RECHERCHE DU DEBITEUR AVEC LE RIB LU
        '-------------------------------------
        Dim ch As DataTable = VELRELIA.Global.Data.FindCMC7(RIB_Id)

        ' Nothing means the RIB has no stored match. The user then picks the debtor by hand, and
        ' AssocierCMC7SiBesoin must succeed before any payment is recorded.
        If ch Is Nothing Then
            ' CMC7 VIDE OU INCOMPLET : RECHERCHE ENTRE NUMERO CHEQUE/ETABLISSEMENT/ELEVE
            '--------------------------------------------------------------------------
            SetMarqueeMessage("RIB non trouvé.")

            Dim cmc As New frmCMC7Inconnu
            cmc.NumeroCheque = Num_Chq

            If cmc.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso _
                VELRELIA.Global.Data.AssocierCMC7SiBesoin(cmc.Hote_Id, sPisteCMC7) Then

                ' ENREGISTREMENT DE L'ENCAISSEMENT
                '---------------------------------
                EncaisserChequeLu(cmc.Hote_Id, cmc.Etab_Id, cmc.Hote_EleCom, Num_Chq, sCodeBanque)
            End If
            ' Returns here whether or not the dialog was confirmed, so the code below handles only
            ' a non-null table.
            Exit Sub
        End If

        ' Clears the marquee message that a previous unknown RIB may have left.
        SetMarqueeMessage("")

        ' With exactly one row, the payment goes straight through. Any other count, including
        ' zero, falls through to the selection dialog.
        If ch.Rows.Count = 1 Then
            ' ENREGISTREMENT DE L'ENCAISSEMENT
            '---------------------------------
            EncaisserChequeLu(CInt(ch.Rows(0)("Hote_Id")), _
                              CInt(ch.Rows(0)("Etab_Id")), _
                              CType(CInt(ch.Rows(0)("Hote_Elecom")), TypeHote), _
                              Num_Chq, sCodeBanque)
            ' Exit Sub keeps the selection dialog below from opening as well.
            Exit Sub
        End If

        ' SAISIR LE TIREUR : AUTRE FENETRE AVEC INFO SUPPLEMENTAIRE
        '----------------------------------------------------------

        Dim sc As New frmCMC7Multiple
        ' The dialog gets the cheque number and the full table of matching debtors. Its Hote_Id,
        ' Etab_Id and Hote_EleCom are read only after OK.
        sc.NumeroCheque = Num_Chq
        ' LISTE DES DEBITEURS
        sc.dtHoteRib = ch

        ' Cancelling the dialog records nothing.
        If sc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            EncaisserChequeLu(sc.Hote_Id, _
                              sc.Etab_Id, _
                              sc.Hote_EleCom, _
                              Num_Chq, sCodeBanque)
        End If
    End Sub
    ''' <summary>
    ''' Maps the host type to the matching account type and opens the payment with the cheque number
    ''' and bank code.
    ''' </summary>
    Private Sub EncaisserChequeLu(ByVal Hote_Id As Integer, _
                                  ByVal Etab_Id As Integer, _
                                  ByVal Hote_Elecom As TypeHote, _
                                  ByVal sNumChq As String, _
                                  ByVal sCodeBanque As String)
        ' Any TypeHote value other than these three records nothing.
        Select Case Hote_Elecom
            Case TypeHote.Eleve
                Encaiss(Hote_Id, Etab_Id, CompteAffecte.Eleves, sNumChq, sCodeBanque)
            Case TypeHote.Personnel
                Encaiss(Hote_Id, Etab_Id, CompteAffecte.Personnels, sNumChq, sCodeBanque)
            Case TypeHote.Invite
                Encaiss(Hote_Id, Etab_Id, CompteAffecte.Invites, sNumChq, sCodeBanque)
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Checks the web service for a newer version and offers to download it, preferring the network
    ''' share when that holds the same or a newer version. If the web step fails, finds nothing
    ''' newer, or the user declines, control reaches the Version label, which checks the network
    ''' share by itself.
    ''' </summary>
    Private Sub DerniereVersion()
        Dim frmDLFile As New frmDownloadFile

        Try


            ' The configured password setting goes to the web service. An empty result skips the
            ' web comparison.
            Dim dv As String = WebServiceTS.GetLastVersion(Variables.ConfigTS.Value("sMdpMajNet", ""))

            ' The download target is under AppDir\Temp, so the folder must exist. If it cannot be
            ' created, the method stops with a message.
            If Not System.IO.Directory.Exists(String.Concat(Variables.AppDir, "\Temp")) Then
                Try
                    System.IO.Directory.CreateDirectory(String.Concat(Variables.AppDir, "\Temp"))
                Catch cx As Exception
                    msgBox.Show(cx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If

            If Not String.Empty.Equals(dv) Then
                Dim aDV() As String = dv.ToLower.Split("."c)
                ' Only the first three dot-separated parts are used, and the revision is set to 0.
                ' For example, "2.4.1" becomes 2.4.1.0. Fewer than three parts, or a part that is
                ' not a number, throws, and control goes to Version.
                Dim vDV As New System.Version(CInt(aDV(0)), CInt(aDV(1)), CInt(aDV(2)), 0)

                ' A positive CompareTo means the web version is newer than the running assembly
                ' version.
                If vDV.CompareTo(My.Application.Info.Version) > 0 Then
                    If msgBox.Show(String.Concat(rmMessage.GetString(Me.Name & ".MsgBoxNouvelleVersion1"), _
                                                 vbCrLf, _
                                                 rmMessage.GetString(Me.Name & ".MsgBoxNouvelleVersion2")), _
                                   Application.ProductName, _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                        Dim dvR As System.Version = Nothing

                        ' IsVersionReseau fills dvR only when the share holds a newer version and
                        ' its setup.exe exists.
                        If Me.IsVersionReseau(dvR) Then
                            ' The network copy is used when its version is at least the web
                            ' version.
                            If dvR.CompareTo(vDV) > 0 OrElse dvR.CompareTo(vDV) = 0 Then
                                GoTo TeleReseau
                            End If
                        End If

                        ' Exit Sub keeps the code from going on to the Version label after a web
                        ' download has started.
                        frmDLFile.DownloadFile("http://version.example/setup.exe", String.Concat(Variables.AppDir, "\Temp\setup.tmp"), dv)
                        Exit Sub
                    Else
                        ' Abandonner mise à jour
                        '-----------------------
                    End If
                Else
                    ' The web version is not newer, so only the network share is checked.
                    GoTo Version
                End If
            End If
        Catch ex As Exception
            ' Version non trouvée
            '--------------------
        End Try

' Reached after a web failure, an empty web result, a web version that is not newer, or the user
' turning down the web update.
Version:
        ' Passing Nothing throws away the version. Only the yes or no result matters here.
        If Me.IsVersionReseau(Nothing) Then
            If msgBox.Show(String.Concat(rmMessage.GetString(Me.Name & ".MsgBoxNouvelleVersion1"), _
                                         vbCrLf, _
                                         rmMessage.GetString(Me.Name & ".MsgBoxNouvelleVersion2")), _
                           Application.ProductName, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
' Also reached straight from the web branch, which skips the second confirmation because the user
' has already said yes.
TeleReseau:
                Dim sCheminReseau As String = Variables.ConfigTS.Value("sCheminReseau", "")
                ' Adds a trailing backslash only if one is missing, so "setup.exe" is joined
                ' correctly.
                sCheminReseau &= IIf(sCheminReseau.EndsWith("\"), "", "\")
                Dim sUrl As String = "file:///"
                sUrl &= sCheminReseau.Replace("\", "/")
                sUrl &= "setup.exe"

                frmDLFile.DownloadFile(sUrl, String.Concat(Variables.AppDir, "\Temp\setup.tmp"))
                Exit Sub
            End If
        Else
            ' Shown when the share has no newer installable version. This includes the case where
            ' the web check failed.
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxVersionOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Returns True and sets Ver only when Version.txt on the configured share holds a version
    ''' newer than the running one and setup.exe sits next to it.
    ''' </summary>
    Private Function IsVersionReseau(ByRef Ver As System.Version) As Boolean
        Dim sCheminReseau As String = Variables.ConfigTS.Value("sCheminReseau", "")
        sCheminReseau &= IIf(sCheminReseau.EndsWith("\"), "", "\")
        Dim sCheminVersion As String = String.Concat(sCheminReseau, "Version.txt")

        ' A missing share, or a missing Version.txt, returns False before any read.
        If Not System.IO.File.Exists(sCheminVersion) Then Return False

        Try
            Dim frw As New VELRELIA.IO.FileRW(sCheminVersion)
            Dim sChaineVersion As String = frw.ReadText
            If sChaineVersion.Equals(String.Empty) Then Return False

            ' Parsed the same way as the web version: the first three numeric parts with revision
            ' 0. A parse failure is caught and returns False.
            Dim aDV() As String = sChaineVersion.ToLower.Split("."c)
            Dim vDV As New System.Version(CInt(aDV(0)), CInt(aDV(1)), CInt(aDV(2)), 0)

            ' When the version is not newer, the function reaches its end and returns the default
            ' Boolean value, False.
            If vDV.CompareTo(My.Application.Info.Version) > 0 Then
                If System.IO.File.Exists(String.Concat(sCheminReseau, "setup.exe")) Then
                    Ver = vDV
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Version non trouvée
            '--------------------
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the pupil host form at startup when the start-window setting asks for it and the
    ''' user's pupil access is not forbidden.
    ''' </summary>
    Private Sub FenetreDemarrage()
        Dim fs As FenetreStart = Variables.ConfigTS.Value("iFenetreStart", CInt(FenetreStart.Aucune))

        If fs = FenetreStart.Eleves AndAlso Autorisation.TypeAcces(Droit.Eleves) <> TypeAcces.Interdit Then
            fHoteEleve = AfficherForm(fHoteEleve, GetType(frmHote), TypeHote.Eleve)
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the database answers and a usable period exists. If no period covers the
    ''' current date, the user is asked to enter periods.
    ''' </summary>
    Public Function VerifierPeriode() As Boolean
        ' Both period bounds are strict, so a period that starts or ends exactly at the current
        ' moment does not count.
        Dim sSQL As String = "  SELECT Periode_Id"
        sSQL &= " FROM TSC_Periode"
        sSQL &= " WHERE Appli_Id = " & 11
        sSQL &= "   AND Periode_Debut < " & VELRELIA.Conversion.Convert.ToDateBDD(Now.ToString)
        sSQL &= "   AND Periode_Fin   > " & VELRELIA.Conversion.Convert.ToDateBDD(Now.ToString)

        Dim ds As New DataSet

        ' A failed query returns False without opening any dialog.
        If Not Variables.BDD.ExecuteSelect(sSQL, "Periode", ds) Then Return False

        If ds.Tables("Periode").Rows.Count = 0 Then

            msgBox.Show(Me, rmMessage.GetString(Me.Name & ".MsgBoxRenseignerPeriodes"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim fPeriode As New frmPeriode()
            fPeriode.ShowDialog(Me)

            ' After the dialog, the query checks only that some period exists for the application,
            ' whatever its dates. The result goes into a second table so the first one is not
            ' mixed in.
            If Not Variables.BDD.ExecuteSelect("SELECT Periode_Id FROM TSC_Periode WHERE Appli_Id = " & CInt(Appli.ELRETRA), "Periode2", ds) Then
                Return False
            End If

            If ds.Tables("Periode2").Rows.Count = 0 Then
                Return False
            End If
        End If

        Return True
    End Function
#Region " ToolBar / Menu "

    ''' <summary>
    ''' Stores the active child form and updates the display menu tools for it. Nothing resets the
    ''' menus through InitMenu.
    ''' </summary>
    Public Sub SetActiveForm(ByVal frm As Object)
        FormActive = frm

        If Not FormActive Is Nothing Then
            ' Only the two named forms enable Refresh. Every other form disables Refresh, Go To
            ' and Search, and the two named forms leave Go To and Search as they were.
            Select Case FormActive.Name
                Case "frmEncaiss"
                    MenuELRETRA.Tools("mnuAffichRefresh").SharedProps.Enabled = True
                Case "frmEventSoft"
                    MenuELRETRA.Tools("mnuAffichRefresh").SharedProps.Enabled = True
                Case Else
                    MenuELRETRA.Tools("mnuAffichRefresh").SharedProps.Enabled = False
                    MenuELRETRA.Tools("mnuAffichAtteindre").SharedProps.Enabled = False
                    MenuELRETRA.Tools("mnuAffichRechercher").SharedProps.Enabled = False
            End Select
        Else
            InitMenu()
        End If
    End Sub

    ''' <summary>
    ''' Turns off the whole menu while in entry mode, so no other command can start mid-entry.
    ''' </summary>
    Public Sub ModeControl(ByVal bSaisie As Boolean)
        MenuELRETRA.Enabled = Not bSaisie
    End Sub

#End Region

#Region " Gestion du statut "

    ''' <summary>
    ''' Panel 0 holds the plain status text. The marquee uses panel 1.
    ''' </summary>
    Public Sub SetStatusMessage(ByVal Message As String)

        StatusBar.Panels(0).Text = Message

    End Sub
    ''' <summary>
    ''' A non-empty message scrolls in white on blue. An empty one stops the scroll and sets the
    ''' panel back to black on light grey, so passing "" is the way to clear it.
    ''' </summary>
    Public Sub SetMarqueeMessage(ByVal Message As String)

        StatusBar.Panels(1).Text = Message

        If Message <> "" Then
            StatusBar.Panels(1).Appearance.ForeColor = Color.White
            StatusBar.Panels(1).Appearance.BackColor = Color.Blue
            StatusBar.Panels(1).MarqueeInfo.Start()
        Else
            StatusBar.Panels(1).Appearance.ForeColor = Color.Black
            StatusBar.Panels(1).Appearance.BackColor = Color.WhiteSmoke
            StatusBar.Panels(1).MarqueeInfo.Stop()
        End If

    End Sub

#End Region

#Region " Charger formulaire Familles "

    Public Sub InitDivision()

    End Sub

#End Region

#Region " Gestion Encaissements "

    ''' <summary>
    ''' Refreshes the payment form only when it exists and is visible. Otherwise nothing is done.
    ''' </summary>
    Public Sub InitEncaiss()

        If Affichage.Affichage.IsInstance(fEncaiss) AndAlso fEncaiss.Visible Then _
            fEncaiss.InitEncaiss()

    End Sub
    ''' <summary>
    ''' Opens the payment form for one host and account, then adds a payment line. The line is
    ''' pre-filled as a cheque when a cheque number is given.
    ''' </summary>
    Public Sub Encaiss(ByVal Hote_Id As Integer, _
                       ByVal Etab_Id As Integer, _
                       ByVal CptAffect_Application As CompteAffecte, _
                       Optional ByVal sNumChq As String = "", _
                       Optional ByVal sCodeBanque As String = "")
        AfficherForm(fEncaiss, GetType(frmEncaiss))

        ' These properties are set after the form is shown, so AjoutEncaiss below runs with the
        ' new host and account.
        fEncaiss.Hote_Id = Hote_Id
        fEncaiss.Etab_Id = Etab_Id
        fEncaiss.CptAffect_Application = CptAffect_Application

        ' Without a cheque number, an empty line is added with -99 in place of a payment type.
        If sNumChq.Length = 0 Then
            fEncaiss.AjoutEncaiss("", -99, "")
        Else
            fEncaiss.AjoutEncaiss(sNumChq, _
                                  TypeReglement.Cheque, _
                                  sCodeBanque)
        End If
    End Sub

#End Region

#Region " Gestion Evènements Informatiques (Bug, Maintenance, Logiciel) "

    ''' <summary>
    ''' Shows a progress message while the PC clock is set from an internet time source. Nothing is
    ''' changed when there is no connection.
    ''' </summary>
    Public Sub SynchroHeure()

        ' PROGRESS BAR : SYNCHRONISATION DE L'HEURE
        ' ------------------------------------------
        _ProgressBar.AffichProgressBar(rmMessage.GetString(Me.Name & ".SynchroHeure"))

        ' SYNCHRONISER DATE/HEURE DU PC AVEC INTERNET
        ' --------------------------------------------
        If Internet.IsConnected() Then Environnement.Environnement.SetDateTime(Internet.GetInternetTime)

        ' PROGRESS BAR
        ' -------------
        _ProgressBar.Visible = False

    End Sub

#End Region

#Region " Gestion Hôtes "

    ''' <summary>
    ''' Opens the pupil host form and loads the given host. Every other host type is refused with a
    ''' warning.
    ''' </summary>
    Public Sub ChargeHote(ByVal Hote_EleCom As TypeHote, ByVal EtabId As Integer, ByVal HoteId As Integer)
        Select Case Hote_EleCom
            Case TypeHote.Eleve
                fHoteEleve = AfficherForm(fHoteEleve, GetType(frmHote), TypeHote.Eleve)
                fHoteEleve.ChargeHote(EtabId, HoteId)

            Case Else
                MessageBox.Show("Seuls les élèves sont consultables dans les Droits Constatés.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

        End Select
    End Sub

#End Region

#Region " Charger formulaires Global "

    ''' <summary>
    ''' Shows the opposition form and sets its application to ELRETRA after it is displayed.
    ''' </summary>
    Public Sub ChargeOpposition()
        fOpposition = AfficherForm(fOpposition, GetType(frmOpposition))
        fOpposition.Appli = Appli.ELRETRA
    End Sub
    ''' <summary>
    ''' Shows the ELRETRA form and switches it to its establishment settings view.
    ''' </summary>
    Public Sub ChargeConfigEtab()
        fELRETRA = AfficherForm(fELRETRA, GetType(frmELRETRA))
        fELRETRA.AfficheConfigEtab()
    End Sub

#End Region

End Class
