' Checks and saves the configuration form's entries. IsSaisieValide runs its checks in a fixed
' order and stops at the first failure: it selects the tab that holds the control, puts a message
' on it through ErrProvider and returns False. While checking, it can also move the second refresh
' window into the first slot and write sIpServerBDD into ConfigTS. SauveTabPageGeneral and
' SauveTabPagePic pass control values to SaveValue under fixed keys, and ChargeTabPagePic reads
' them back from ConfigEVROTEC. InitConfigSimple moves the simplified panel between the form and a
' tab, and DisabledGridPIC hides the PIC grid whenever an RS232 reader is chosen.
Imports VELRELIA
Imports VELRELIA.Dialog
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Web
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
Imports VELRELIA.IO
Imports VELRELIA.Constantes

Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Menu
Imports VELRELIA.Environnement
Imports VELRELIA.Passe
Imports VELRELIA.Graphisme
Imports Infragistics.Win


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only if every check passes. Most failures first select the tab of the faulty
    ''' control, so its error icon can be seen.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean

        Dim Msg As String
        Dim NbTentative As Integer

        ' Clears the icons left by an earlier call, so only the current failure is marked.
        ErrProvider.Clear()

        'Contrôle Main
        'Contrôle d'accès réseau à la base de données
        If optGen_CheminURL.Checked Then
            ' In URL mode the only check is that the text is not blank once trimmed. Its content
            ' is not checked further.
            If txtGen_CheminURL.Text.Trim = "" Then
                tabEVROTEC.Tabs("General").Selected = True
                ErrProvider.SetError(txtGen_CheminURL, " Veuillez saisir le chemin ou l'URL")
                txtGen_CheminURL.Focus()
                Return False
            End If
        ElseIf optGen_CheminLocal.Checked Then
            ' Local mode needs both a valid IP and a valid port. If either one fails, the entry is
            ' rejected.
            If Not Validation.Validate.IsValidIP(txtGen_IpLocal.Text) OrElse Not Validation.Validate.IsValidPortIP(txtGen_PortLocal.Text) Then
                tabEVROTEC.Tabs("General").Selected = True
                ErrProvider.SetError(optGen_CheminLocal, "Adresse IP ou port non valide")
                Return False
            End If
        ElseIf optGen_CheminReseau.Checked Then
            If txtGen_IpReseau.Text = Environnement.GetIpAdresse OrElse txtGen_IpReseau.Text = "127.0.0.1" Then
                tabEVROTEC.Tabs("General").Selected = True
                ErrProvider.SetError(optGen_CheminReseau, "En mode réseau, l'adresse IP saisie ne doit pas être l'adresse locale de la machine")
                Return False
            ElseIf Not File.IsDirExist(txtGen_CheminReseau.Text) Then
                tabEVROTEC.Tabs("General").Selected = True
                ErrProvider.SetError(optGen_CheminReseau, "le Chemin réseau n'est pas valide")
                Return False
            ElseIf Not (Validation.Validate.IsValidIP(txtGen_IpReseau.Text) AndAlso Validation.Validate.IsValidPortIP(txtGen_PortReseau.Text)) Then
                tabEVROTEC.Tabs("General").Selected = True
                ErrProvider.SetError(optGen_CheminReseau, "Adresse IP ou port non valide")
                ErrProvider.SetError(txtGen2_IpReseau, "Adresse IP ou port non valide")
                Return False
            End If
        End If

        'Contrôle d'accès réseau à la base de données
        If _MultiEVROTEC AndAlso Not optGen_CheminLocal.Checked AndAlso optGen_ModeSynchro.Value <> "0" Then
            ' Reached when multi-EVROTEC is on, the path is not local and the synchro mode is
            ' anything other than "0".
            tabEVROTEC.Tabs("General").Selected = True
            ErrProvider.SetIconAlignment(optGen_ModeSynchro, ErrorIconAlignment.BottomLeft)
            ErrProvider.SetError(optGen_ModeSynchro, "La synchronisation des données n'est pas autorisée en configuration multi-EVROTEC")
            Return False
        End If

        'contrôle des heures de non rafraichissement
        If (Not txtGen_NotRefreshFrom1.Value = "" And txtGen_NotRefreshTo1.Value = "") Then
            ' Each refresh pause window needs both ends or neither. A start time with no end in
            ' slot 1 fails here, without switching tabs.
            ErrProvider.SetError(txtGen_NotRefreshTo1, "Veuillez saisir l'heure de fin.")
            Return False
        End If

        ' An end time with no start in slot 1 fails in the same way.
        If (txtGen_NotRefreshFrom1.Value = "" And txtGen_NotRefreshTo1.Value <> "") Then
            ErrProvider.SetError(txtGen_NotRefreshFrom1, "Veuillez saisir l'heure de début.")
            Return False
        End If

        ' Slot 2 follows the same both-or-neither rule as slot 1.
        If (Not txtGen_NotRefreshFrom2.Value = "" And txtGen_NotRefreshTo2.Value = "") Then
            ErrProvider.SetError(txtGen_NotRefreshTo2, "Veuillez saisir l'heure de fin.")
            Return False
        End If

        If (txtGen_NotRefreshFrom2.Value = "" And txtGen_NotRefreshTo2.Value <> "") Then
            ErrProvider.SetError(txtGen_NotRefreshFrom2, "Veuillez saisir l'heure de début.")
            Return False
        End If

        ' Moves slot 2 into an empty slot 1 and clears slot 2. For example, From1="" and
        ' From2="12:00"/To2="13:30" end up as slot 1 = 12:00–13:30 and an empty slot 2.
        If txtGen_NotRefreshFrom1.Value = "" And txtGen_NotRefreshFrom2.Value <> "" Then
            txtGen_NotRefreshFrom1.Value = txtGen_NotRefreshFrom2.Value
            txtGen_NotRefreshTo1.Value = txtGen_NotRefreshTo2.Value
            txtGen_NotRefreshFrom2.Value = ""
            txtGen_NotRefreshTo2.Value = ""
        End If

        ' NbTentative counts how often sIpServerBDD was rewritten in this call. Each pass reloads
        ' the basic global config. The loop ends when InitGlobalConfigBasic returns False or when
        ' the configured database server no longer counts as local.
        NbTentative = 0
        Do While GlobalInit.InitGlobalConfigBasic(False, False)
            ' Conflict case: the database server is loopback (also the default when the key is
            ' missing) or this machine's IP, while a remote mode is chosen. Remote here means
            ' local with optGen_CheminLocalement unchecked, or network.
            If (ConfigTS.Value("sIpServerBDD", "127.0.0.1") = "127.0.0.1" OrElse ConfigTS.Value("sIpServerBDD", "127.0.0.1") = Environnement.GetIpAdresse) _
                     AndAlso (
                     (optGen_CheminLocal.Checked And Not optGen_CheminLocalement.Checked) _
                     OrElse optGen_CheminReseau.Checked _
                    ) Then
                Dim IpAdresse As String
                IpAdresse = txtGen_IpReseau.Text
                If Not Validation.Validate.IsValidIP(txtGen_IpReseau.Text) Then
                    IpAdresse = "0.0.0.0"
                End If
                ' Holding Ctrl on the first pass rewrites the server IP without asking. After one
                ' rewrite NbTentative is 1, so if the conflict remains on the next pass (for
                ' example, IpAdresse is this machine's IP), the dialog is shown instead.
                If My.Computer.Keyboard.CtrlKeyDown AndAlso NbTentative = 0 Then
                    ConfigTS.SetValue("sIpServerBDD", IpAdresse)
                    NbTentative += 1
                Else
                    tabEVROTEC.Tabs("General").Selected = True
                    Msg = vbCrLf & "LorbeVo est configuré pour fonctionner en local."
                    Msg &= vbCrLf & "Il est donc impossible d'utiliser les modes réseau ou ""Fichier navette""."
                    Msg &= vbCrLf & vbCrLf & "Pour utiliser ces modes, il faut modifier la configuration de LorbeVo."
                    Msg &= vbCrLf & vbCrLf & "ATTENTION :"
                    Msg &= vbCrLf & "Si vous avez utilisé le SELF ou la CENTRALE sur votre PC,"
                    Msg &= vbCrLf & "vous ne pourrez plus revenir en mode Local sans restaurer "
                    Msg &= vbCrLf & "au préalable une base de données."
                    Msg &= vbCrLf & vbCrLf & "Voulez-vous que la configuration LorbeVo soit modifiée pour vous ?"
                    Msg &= vbCrLf & "(en configurant l'adresse IP sur """ & IpAdresse & """ au lieu de local)"
                    ' Only Yes together with Hyper.IsHyperOk rewrites the setting and loops to
                    ' reload it. No, Cancel or a failed Hyper check leaves the config as it was
                    ' and puts the whole message on the local option.
                    If MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes AndAlso Hyper.IsHyperOk Then
                        ConfigTS.SetValue("sIpServerBDD", IpAdresse)
                        NbTentative += 1
                    Else
                        ErrProvider.SetError(optGen_CheminLocal, Msg)
                        Return False
                    End If
                End If
            Else
                Exit Do
            End If
        Loop


        'Onglet Self
        If chkSelf_LecteurRS232.Checked Then
        Else
            ' These checks run only when the Self RS232 reader is unchecked. If a SELF application
            ' exists, the forgotten-card terminal to simulate must exist in the PIC grid.
            If GridPic.IsAppliExist(Appli.SELF) _
            AndAlso Not GridPic.IsBorneExist(numSelf_BorneCarteOublie.Value) Then
                tabEVROTEC.Tabs("SelfAvance").Selected = True
                tabSelfAvance.Tabs("Forcage").Selected = True
                ErrProvider.SetError(numSelf_BorneCarteOublie, "La borne à simuler n'existe pas dans la configuration PIC.")
                Return False
            End If
            Dim MsgErr As String = ""
            ' GridPic.IsSaisieValide fills MsgErr with its own reason, which is shown unchanged on
            ' the grid.
            If Not GridPic.IsSaisieValide(MsgErr) Then
                tabEVROTEC.Tabs("Pic").Selected = True
                ErrProvider.SetIconAlignment(GridPic, ErrorIconAlignment.TopRight)
                ErrProvider.SetError(GridPic, MsgErr)
                Return False
            End If

        End If

        ' Semi-real-time Self mode is refused while the synchro mode is "0".
        If chkSelf_SemiTempsReel.Checked AndAlso optGen_ModeSynchro.Value = "0" Then
            tabEVROTEC.Tabs("General").Selected = True
            ErrProvider.SetIconAlignment(optGen_ModeSynchro, ErrorIconAlignment.BottomLeft)
            ErrProvider.SetError(optGen_ModeSynchro, "Vous avez configurer le fonctionnement du Self en mode semi-temps réel." & vbCrLf &
                "Dans ce mode de fonctionnement, il impératif de configurer les paramètres d'actualisation des données.")
            Return False
        End If

        ' Vérification de l'adresse serveur pour le KIOSK
        If GridPic.IsAppliExist(Appli.KIOSK) Then
            ' The server address in use is the network IP in network mode and the local IP in
            ' every other mode. The Kiosk establishment label must still show that address, so
            ' after a server change the Kiosk configuration has to be refreshed before the save is
            ' accepted.
            Dim IP As String
            IP = IIf(optGen_CheminReseau.Checked, txtGen_IpReseau.Text, txtGen_IpLocal.Text)
            If lblKSK_EtabIP.Text <> IP Then
                tabEVROTEC.Tabs("Kiosk").Selected = True
                tabKiosk.Tabs(0).Selected = True
                ErrProvider.SetIconAlignment(cmdKSK_Raffraichir, ErrorIconAlignment.TopRight)
                ErrProvider.SetError(cmdKSK_Raffraichir, "Vous avez changé l'adresse du serveur." & vbCrLf &
                    "Vérifier la configuration des établissements.")
                Return False
            End If

            'Onglet PIC
            'Port Imprimante sur le Kiosk
            If Not chkSelf_SansLecteur.Checked AndAlso
                impKSK_Model.ValueImprimante <> DriverPIC.TicketPrinter.Aucune AndAlso
                cboPortComKiosk.Value = cboKSK_PortComImprimante.Value Then
                ' The Kiosk ticket printer may not use the Kiosk PIC reader's COM port. The check
                ' is skipped when there is no reader or no printer model.
                tabEVROTEC.Tabs("Kiosk").Selected = True
                tabKiosk.Tabs(0).Selected = True
                ErrProvider.SetIconAlignment(cboKSK_PortComImprimante, ErrorIconAlignment.TopRight)
                ErrProvider.SetError(cboKSK_PortComImprimante, "Port " & cboKSK_PortComImprimante.Text & " déjà utilisé pour un lecteur PIC." & vbCrLf &
                    "Vérifier la configuration dans l'onglet PIC / Liaisons COM Kiosk")
                Return False
            End If
        End If

        'Onglet Self
        If GridPic.IsAppliExist(Appli.SELF) Then

            'Port Imprimante sur le SELF
            If Not chkSelf_SansLecteur.Checked AndAlso
                impSelf_Model.ValueImprimante <> DriverPIC.TicketPrinter.Aucune AndAlso
                cboSelf_PortComImprimante.Value > 0 AndAlso
                cboSelf_PortComImprimante.Value = cboPortComSelf.Value Then
                ' Same rule for the Self. A printer port of 0 or less also skips the check.
                tabEVROTEC.Tabs("Self").Selected = True
                ErrProvider.SetIconAlignment(cboSelf_PortComImprimante, ErrorIconAlignment.MiddleRight)
                ErrProvider.SetError(cboSelf_PortComImprimante, "Port " & cboSelf_PortComImprimante.Text & " déjà utilisé pour un lecteur PIC." & vbCrLf &
                    "Vérifier la configuration dans l'onglet PIC / Liaisons COM Self")
                Return False
            End If

            ' Vérification de l'adresse serveur pour la simulation de bornes
            Dim IP As String
            ' Same address rule as for the Kiosk, checked against the Self terminal-simulation
            ' label.
            IP = IIf(optGen_CheminReseau.Checked, txtGen_IpReseau.Text, txtGen_IpLocal.Text)
            If lblSelf_SimulationBorneIP.Text <> IP Then
                tabEVROTEC.Tabs("SelfAvance").Selected = True
                tabSelfAvance.Tabs("SimulationBorne").Selected = True
                ErrProvider.SetIconAlignment(cmdSelf_SimulationBorne_Refresh, ErrorIconAlignment.TopRight)
                ErrProvider.SetError(cmdSelf_SimulationBorne_Refresh, "Vous avez changé l'adresse du serveur." & vbCrLf &
                    "Vérifier les simulations de bornes.")
                Return False
            End If

        End If

        If chkKSK_CJ.Checked AndAlso
            optKSK_CJ.Value = "cjSansActivation" AndAlso
            chkKSK_CarteOublie.Checked AndAlso
            chkKSK_CarteOublieTemporaire.Checked AndAlso
            optKSK_CarteOublieTemporaire.Value = "cj" Then
            ' Disposable cards handed out without activation cannot also serve as temporary
            ' replacement cards.
            tabEVROTEC.Tabs("Kiosk").Selected = True
            tabKiosk.Tabs("Forcage").Selected = True
            ErrProvider.SetIconAlignment(optKSK_CarteOublieTemporaire, ErrorIconAlignment.TopRight)
            ErrProvider.SetError(optKSK_CarteOublieTemporaire, "Il n'est pas possible d'utiliser les cartes jetables comme cartes de remplacement" & vbCrLf &
                                 "si les cartes jetables sont en distribution SANS activation.")
            Return False
        End If

        If Not chkKSK_ModeAPLON.Checked AndAlso
            GridPic.IsAppliExist(Appli.KIOSK) AndAlso
            cboGen_Prog.Value <> "TS" AndAlso
            chkKSK_CarteOublie.Checked AndAlso
            chkKSK_CarteOublieTemporaire.Checked AndAlso
            optKSK_CarteOublieTemporaire.Value = "ticket" Then
            Dim Mg As String
            ' Printing temporary forgotten-card tickets at the Kiosk outside APLON mode needs
            ' program "TS". This is checked only when a Kiosk application exists.
            tabEVROTEC.Tabs("General").Selected = True
            Mg = "Pour utiliser la fonction ""Carte oubliée temporaire"" imprimée au Kiosk," & vbCrLf
            Mg &= "vous devez indiquer le programme ""TS"" obligatoirement."
            ErrProvider.SetIconAlignment(lblProg, ErrorIconAlignment.MiddleLeft)
            ErrProvider.SetError(lblProg, Mg)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Copies the General tab into the configuration. Each path option is saved as its own bChemin*
    ''' flag rather than as one selected value. bConfigSimple is taken from the panel's Visible
    ''' flag, which InitConfigSimple sets to the opposite of its Simple argument.
    ''' </summary>
    Private Sub SauveTabPageGeneral()
        SaveValue("iProg", cboGen_Prog.Value)

        SaveValue("sCheminReseau", txtGen_CheminReseau.Text)
        SaveValue("sCheminUSB", txtGen_CheminUSB.Text)
        SaveValue("sCheminURL", txtGen_CheminURL.Text)

        SaveValue("iModeSynchro", optGen_ModeSynchro.Value)
        SaveValue("bNoSynchroRepas", chkGen_NoSynchroRepas.Checked)

        ' The refresh period is saved from the control's Text, not its Value.
        SaveValue("iPeriodeRefresh", numGen_PeriodeRefresh.Text)
        SaveValue("sNotRefreshFrom1", txtGen_NotRefreshFrom1.Value)
        SaveValue("sNotRefreshTo1", txtGen_NotRefreshTo1.Value)
        SaveValue("sNotRefreshFrom2", txtGen_NotRefreshFrom2.Value)
        SaveValue("sNotRefreshTo2", txtGen_NotRefreshTo2.Value)

        SaveValue("bCheminUSB", optGen_CheminUSB.Checked)
        SaveValue("bCheminURL", optGen_CheminURL.Checked)
        SaveValue("bCheminLocal", optGen_CheminLocal.Checked)
        SaveValue("bCheminLocalement", optGen_CheminLocalement.Checked)

        SaveValue("bCheminReseau", optGen_CheminReseau.Checked)

        SaveValue("sIpLocal", txtGen_IpLocal.Text)
        SaveValue("sIpReseau", txtGen_IpReseau.Text)
        SaveValue("iPortIpLocal", txtGen_PortLocal.Text)
        SaveValue("iPortIpReseau", txtGen_PortReseau.Text)

        'Configuration simplifiée
        SaveValue("bConfigSimple", pnlEvrotecSimple.Visible)

        SaveValue("sFormatCarte2", cboGenFormatCarte2.Value)

    End Sub

    ''' <summary>
    ''' With True, the panel is hidden inside the EVROTECSimple tab, and network mode, synchro "0"
    ''' and the RS232 Self reader are forced. With False, the panel is placed back on the form,
    ''' filling it above everything else.
    ''' </summary>
    Private Sub InitConfigSimple(Simple As Boolean)
        If Simple Then
            ' Simple mode moves the panel from the form into the EVROTECSimple tab page and then
            ' forces the settings listed above.
            Me.Controls.Remove(pnlEvrotecSimple)
            tabEVROTEC.Tabs("EVROTECSimple").TabPage.Controls.Add(pnlEvrotecSimple)

            optGen_CheminReseau.Checked = True
            optGen_ModeSynchro.Value = 0
            chkSelf_LecteurRS232.Checked = True

            cmdAvance.Text = "Configuration simplifiée..."

        Else
            ' Advanced mode takes the panel out of the tab page and puts it back on the form, in
            ' front of the other controls.
            tabEVROTEC.Tabs("EVROTECSimple").TabPage.Controls.Remove(pnlEvrotecSimple)

            Me.Controls.Add(pnlEvrotecSimple)
            pnlEvrotecSimple.BringToFront()

            cmdAvance.Text = "Configuration avancée..."

        End If
        ' Fill docking is set in both cases. Inside the tab page the panel is hidden anyway.
        pnlEvrotecSimple.Visible = Not Simple
        pnlEvrotecSimple.Dock = DockStyle.Fill

        ' The load and save-as buttons are shown only when Simple is True.
        Me.cmdLoadConfigEVROTEC.Visible = Simple
        Me.cmdSaveAs.Visible = Simple

        ' The z-order is set after docking. The panel goes to the front first, then cmdAvance and
        ' flwCmd are placed above it, so these two stay visible over the panel that fills the
        ' form.
        pnlEvrotecSimple.BringToFront()
        cmdAvance.BringToFront()
        flwCmd.BringToFront()

    End Sub

    ''' <summary>
    ''' The coding note is shown only when the Kiosk RS232 reader, APLON mode and hybrid RS232 are
    ''' all checked.
    ''' </summary>
    Private Sub DisabledCodage()
        Me.lblGen_InfoCodage.Visible = (chkKSK_LecteurRS232.Checked AndAlso chkKSK_ModeAPLON.Checked AndAlso chkKSK_Rs232Hybride.Checked)
    End Sub

    Private Sub ChargeTabPagePic()

        Dim Value As String

        Try
            chkPic_EteindrePic.Checked = ConfigEVROTEC.Value("bEteindrePic", True)
            chkPic_TraceLectureCarte.Checked = ConfigEVROTEC.Value("bTraceLectureCarte", False)
            numPic_FiltragePassage.Value = ConfigEVROTEC.Value("iFiltragePassage", 2)

            Value = ConfigEVROTEC.Value("iPortComSelf", 1)
            InitPortCOMValue(cboPortComSelf, CInt(Value))
            InitPortCOMValue(cboPortComSelfBis, CInt(Value))
            InitPortCOMValue(cboPortComSelf2, CInt(Value))

            Value = ConfigEVROTEC.Value("iPortComCafet", 1)
            InitPortCOMValue(cboPortComCafet, CInt(Value))
            InitPortCOMValue(cboPortComCafetBis, CInt(Value))

            Value = ConfigEVROTEC.Value("iPortComMultiservice", 1)
            InitPortCOMValue(cboPortComCentrale, CInt(Value))

            Value = ConfigEVROTEC.Value("iPortComKiosk", cboPortComCentrale.Value)
            InitPortCOMValue(cboPortComKiosk, CInt(Value))
            InitPortCOMValue(cboPortComKioskBis, CInt(Value))

            ' Port Détection
            InitPortCOMValue(cboPortComDetect, cboPortComSelf.Value)

            ' Restores the PIC grid from the same ConfigEVROTEC object that the values above were
            ' read from.
            GridPic.RestaureFromXml(ConfigEVROTEC)

        Catch

        End Try

        ' The tab's Tag is set to True whether or not loading succeeded.
        tabEVROTEC.Tabs("Pic").Tag = True

    End Sub

    ''' <summary>
    ''' Saves the PIC tab. The port values are wrapped in Try, so a failure there does not stop the
    ''' grid being saved. The grid goes to ConfigEVROTECSave, not to ConfigEVROTEC, which loading
    ''' reads from.
    ''' </summary>
    Private Sub SauveTabPagePic()

        SaveValue("bEteindrePic", chkPic_EteindrePic.Checked)
        SaveValue("bTraceLectureCarte", chkPic_TraceLectureCarte.Checked)
        SaveValue("iFiltragePassage", numPic_FiltragePassage.Value)

        Try
            SaveValue("iPortComSelf", cboPortComSelf.Value)
            SaveValue("iPortComCafet", cboPortComCafet.Value)
            SaveValue("iPortComMultiservice", cboPortComCentrale.Value)
            SaveValue("iPortComKiosk", cboPortComKiosk.Value)
        Catch

        End Try

        GridPic.SaveToXml(ConfigEVROTECSave)
    End Sub


    ''' <summary>
    ''' Builds a bitmask from the RS232 readers: Self=1, Cafeteria=2, Kiosk=4. For example, Self and
    ''' Kiosk give 5, which selects "KIOSK ET SELF". With 0 the warning stays hidden and Val stays
    ''' empty. With any other value the PIC grid is hidden and detection is disabled.
    ''' </summary>
    Private Sub DisabledGridPIC()
        Dim i As Integer
        Dim Message As Boolean = True
        Dim Val = String.Empty
        i = IIf(chkSelf_LecteurRS232.Checked, 1.0, 0)
        i += IIf(chkCFT_LecteurRS232.Checked, 2.0, 0)
        i += IIf(chkKSK_LecteurRS232.Checked, 4.0, 0)
        Select Case i
            Case 0
                Message = False
            Case 1
                Val = "SELF"
            Case 2
                Val = "CAFÉTÉRIA"
            Case 3
                Val = "SELF ET CAFÉTÉRIA"
            Case 4
                Val = "KIOSK"
            Case 5
                Val = "KIOSK ET SELF"
            Case 6
                Val = "KIOSK ET CAFÉTÉRIA"
            Case 7
                Val = "SELF, CAFÉTÉRIA ET KIOSK"
        End Select
        ' The label's Tag holds the format string: {0} receives the places named above and {1}
        ' receives two line breaks.
        lblPIC_Warning.Text = String.Format(lblPIC_Warning.Tag, Val, vbCrLf & vbCrLf)
        lblPIC_Warning.Visible = Message
        Me.GridPic.Visible = Not Message
        cmdPic_Detecter.Enabled = Not Message
        cboPortComDetect.Enabled = Not Message
        cmdPic_SuppGridPic.Enabled = Not Message
    End Sub

End Class
