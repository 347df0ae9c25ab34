' A bench form for a card-payment module reached through a CAD30 object on a serial port. On load
' it reads the EVROTEC configuration, opens the port, and most buttons then send one request while
' ModeControl disables the button panel until a reply event turns it back on. Replies arrive as
' CAD30 events, and each handler re-invokes itself on the UI thread before writing to the state,
' debug, ticket or information boxes. A successful solvency check chains straight into a
' registration request. The simulated transaction lends the same CAD30 and print objects to a
' kiosk form, then restores this form's handler and port.
Imports VELRELIA.[Global]
Imports VELRELIA.DriverPIC
Imports VELRELIA.Environnement

Public Class frmSimulateur
    Public PIC As CartePIC
    ''' <summary>
    ''' Print object built for the kiosk port; it prints the ticket box here and is passed to the
    ''' kiosk form during a simulated transaction.
    ''' </summary>
    Private Trans As frmTransPIC
    ''' <summary>
    ''' Declared WithEvents, so every handler below with a Handles CB clause is attached
    ''' automatically when CB is assigned during load.
    ''' </summary>
    Private WithEvents CB As CAD30

    ''' <summary>
    ''' Chargement père + fils
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmSimulateur_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label12.Text = Environnement.Environnement.GetCurrencySymbol
        ' The EVROTEC configuration must load before any ConfigEVROTEC value is read below; without it the
        ' application exits.
        If Not GlobalInit.InitGlobalConfigEVROTEC Then
            Application.[Exit]()
            Exit Sub
        End If
        ' Every port number falls back to 0 when its configuration key is missing.
        Trans = New frmTransPIC(Appli.KIOSQUE)
        Trans.PortCom = Variables.ConfigEVROTEC.Value("iPortComKiosk", 0)
        Trans.RazCommunication()
        CB = New CAD30(Variables.ConfigEVROTEC.Value("iKSKPortComCAD30", 0))

        'affichage coms
        Dim modeleImp As Boolean = Variables.ConfigEVROTEC.Value("iKSKImpModel", 0) > 0
        Dim portImp As Integer = Variables.ConfigEVROTEC.Value("iKSKImpPortCom", 0)
        If modeleImp Then
            If portImp > 0 Then
                lblCOMimprimante.Text = "COM" & portImp
            Else
                lblCOMimprimante.Text = "Lecteur PIC"
            End If
        Else
            lblCOMimprimante.Text = "Aucun"
        End If
        lblCOMCB.Text = "COM" & CB.PortCom.ToString

        'Affichage afficheur 2L2C 
        txtAfficheur.Visible = (Variables.ConfigEVROTEC.Value("sKSKCBModel", "CAD30") = "CAD30")
        ' The port opens last, after CB exists and its handlers are attached; a failure is only
        ' logged in the debug box.
        Connection(True)
    End Sub

    Private Sub frmSimulateur_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Connection(False)
    End Sub

    Private Sub frmSimulateur_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Escape always stops cyclic polling and turns the buttons back on, so the panel can be
        ' recovered when no reply ever arrives.
        If e.KeyCode = Keys.Escape Then
            chkCycle.Checked = False
            ModeControl(True)
        End If
    End Sub

    Private Sub cmdEtat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEtat.Click
        ModeControl(False)
        CB.DemandeEtatCAD30()
    End Sub

    Private Sub cmdEnregistrement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnregistrement.Click
        ModeControl(False)
        ' The amount is sent in cents: 12.34 becomes 1234.
        CB.DemandeEnregistrement(CInt(txtMontant.Value * 100))
    End Sub

    Private Sub cmdAbandon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAbandon.Click
        ' Abandon leaves the panel untouched; it must stay usable while another request is
        ' waiting.
        CB.DemandeAbandon()
    End Sub

    Private Sub chkCycle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCycle.CheckedChanged
        ' The cyclic flag is handed to CB before the first state request; chkCycle is passed to
        ' ModeControl so that, within the panel, it stays enabled as the way to stop the cycle.
        CB.EtatCyclique = chkCycle.Checked
        If chkCycle.Checked Then
            ModeControl(False, chkCycle)
            CB.DemandeEtatCAD30()
        Else
            ModeControl(True)
        End If
    End Sub

    Private Sub cmdSolvabilite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSolvabilite.Click
        ' Only cmdAbandon stays enabled, so the wait for a card can be cancelled.
        ModeControl(False, cmdAbandon)
        CB.DemandeSolvabilite(CInt(txtMontant.Value * 100), True)
    End Sub

    Private Sub cmdAnnulerTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulerTransaction.Click
        ModeControl(False)
        ' Cancelling a transaction is sent as a registration with an amount of 0.
        CB.DemandeEnregistrement(0)
    End Sub

    Private Sub cmdEtatTelecollecte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEtatTelecollecte.Click
        ModeControl(False)
        CB.DemandeEtatTelecollecte()
    End Sub

    Private Sub cmdEtatTeleparametrage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEtatTeleparametrage.Click
        ModeControl(False)
        CB.DemandeEtatTeleparametrage()
    End Sub

    Private Sub cmdTelecollecte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTelecollecte.Click
        ModeControl(False)
        CB.DemandeTelecollecte()
        ' Unchecking the box makes the ticket pane visible again.
        chkCacherTicket.Checked = False
    End Sub

    Private Sub cmdSetDateTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetDateTime.Click
        ModeControl(False)
        CB.DemandeMiseAHeure(Date.Now)
    End Sub

    Private Sub cmdConsulter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsulter.Click
        ModeControl(False)
        CB.DemandeConsultation()
    End Sub

    Private Sub cmdReboot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReboot.Click
        ' Any answer other than Yes leaves the module untouched.
        If MessageBox.Show("Cette opération peut durer 1 à 2 minutes." & ControlChars.CrLf + ControlChars.CrLf + _
                           "Voulez-vous continuer ?", "Redémarrage du module CB", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        CB.DemandeReboot()
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Try
            Trans.ImprimerTicket(txtTicket.Text, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        End
    End Sub

    Private Sub cmdSimuleTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSimuleTransaction.Click
        Dim CBsimul As New frmSelectCB()
        CBsimul.ShowDialog()
        ' Cancelling the card choice returns before the port is touched.
        If CBsimul.CBSelect = frmSelectCB.TypeCB.Annuler Then Exit Sub
        Dim frmK As New frmKiosk()
        ' The order matters: the port is closed and the state handler removed so the kiosk form
        ' alone drives the module and its state replies are not also handled here. The other
        ' Handles clauses stay attached, so display, debug and ticket output still reach this
        ' form.
        CB.Close()
        RemoveHandler CB.EtatCAD30, AddressOf CB_EtatCAD30
        frmK.ModuleCB = CB
        frmK.Trans = Trans
        ' A test card is used only when the dummy card type was picked.
        frmK.CarteTest = (CBsimul.CBSelect = frmSelectCB.TypeCB.CBFactice)
        frmK.ModeSimulation = True
        CBsimul.Dispose()
        frmK.ShowDialog()
        frmK.Dispose()
        ' After the kiosk dialog closes, the state handler is reattached before the port reopens,
        ' so no reply is missed.
        AddHandler CB.EtatCAD30, AddressOf CB_EtatCAD30
        CB.Open(False)
    End Sub

    Private Sub cmdIncident_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdIncident.Click
        Dim frmInc As New frmCodeIncident()
        frmInc.ShowDialog()
    End Sub

    Private Sub chkCacherTicket_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCacherTicket.CheckedChanged
        ' The panel is hidden and its split pane collapsed together, giving the space back to the
        ' other pane.
        pnlTicket.Visible = Not chkCacherTicket.Checked
        splitContainerGauche.Panel2Collapsed = chkCacherTicket.Checked
    End Sub

    Private Sub txtEtatCAD30_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTicket.DoubleClick, txtEtatCAD30.DoubleClick, txtDebug.DoubleClick
        ' Shared by three text boxes; it clears whichever box was double-clicked.
        sender.Clear()
    End Sub

#Region " ------------------------------------- Gestion CB  --------------------------------------------"
    ''' <summary>
    ''' lié au evt level 0 CAD30
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CB_Afficheur(ByVal sender As Object, ByVal e As AfficheurEventArgs) Handles CB.Afficheur
        ' Events may arrive off the UI thread; Invoke runs the same handler again with the same
        ' arguments on the form's thread and blocks the caller until it returns.
        If Me.InvokeRequired Then
            Me.Invoke(New CAD30.AfficheurHandler(AddressOf CB_Afficheur), sender, e)
        Else
            txtAfficheur.Clear()
            txtAfficheur.AppendText(e.OriginalText)
        End If
    End Sub
    ''' <summary>
    ''' lié au evt level 2 CAD30
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CB_Erreur(sender As Object, e As InfosEventArgs) Handles CB.Erreur
        If Me.InvokeRequired Then
            Me.Invoke(New CAD30.ErreurHandler(AddressOf CB_Erreur), sender, e)
        Else
            ' An error ends the pending request, so it is written in red and the buttons are
            ' enabled again.
            txtDebug.SelectionColor = Color.Red
            txtDebug.AppendText(e.InfosMessage & ControlChars.CrLf)
            txtDebug.ScrollToCaret()
            ModeControl(True)
        End If
    End Sub
    ''' <summary>
    ''' lié au evt level 1 CAD30
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CB_SendInfos(sender As Object, e As InfosEventArgs) Handles CB.SendInfos
        If Me.InvokeRequired Then
            Me.Invoke(New CAD30.SendInfosHandler(AddressOf CB_SendInfos), sender, e)
        Else
            ' Sent frames show in a light red and received frames in green; both are appended
            ' without adding a line break.
            txtDebug.SelectionColor = Color.FromArgb(255, 128, 128)
            txtDebug.AppendText(e.InfosMessage)
            txtDebug.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' lié au evt level 1 CAD30
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CB_ReceiveInfos(sender As Object, e As InfosEventArgs) Handles CB.ReceiveInfos
        If Me.InvokeRequired Then
            Me.Invoke(New CAD30.ReceiveInfosHandler(AddressOf CB_ReceiveInfos), sender, e)
        Else
            txtDebug.SelectionColor = Color.Green
            txtDebug.AppendText(e.InfosMessage)
            txtDebug.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' lié au evt level 0 CAD30
    ''' </summary>
    ''' <param name="sender">Initiateur</param>
    ''' <param name="e">Evenement contenant la demande initiale</param>
    Private Sub CB_EtatCAD30(ByVal sender As Object, ByVal e As EtatCAD30EventArgs) Handles CB.EtatCAD30
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New CAD30.EtatCAD30Handler(AddressOf CB_EtatCAD30), sender, e)
            Else
                ' retourMode decides whether the panel is re-enabled; a successful solvency check
                ' and an abandon keep it disabled.
                Dim retourMode As Boolean = True
                Select Case e.Demande
                    ' A plain state reply needs no special handling and falls through to the
                    ' display below.
                    Case DemandeCAD30.NumDemande.EtatCAD30
                    Case DemandeCAD30.NumDemande.Solvabilite
                        ' When the module is available and solvency succeeded, a payment card
                        ' registers the form amount in cents (25.00 gives 2500) and any other card
                        ' type registers 0.
                        If e.Etat = EMVBase.CREtat.Disponible AndAlso e.Solvabilite.SolvabiliteAboutie Then
                            Dim montant As Integer = CInt(IIf(e.Solvabilite.TypeCarte = EMVSolvabilite.CRTypeCarte.CarteDePaiement, txtMontant.Value * 100, 0))
                            CB.startDemandeWithTempo(New DemandeCAD30(DemandeCAD30.NumDemande.Enregistrement), montant)
                            retourMode = False
                        End If
                    Case DemandeCAD30.NumDemande.Consultation
                        AfficheInfosConsultation(e.Consultation, e.Etat)
                    Case DemandeCAD30.NumDemande.Abandon
                        retourMode = False

                End Select

                If retourMode Then
                    'efface
                    If chkClear.Checked Then txtEtatCAD30.Clear()

                    'returnmode
                    If Not chkCycle.Checked Then
                        Me.ModeControl(True)
                    End If
                End If

                'affiche
                txtEtatCAD30.SelectionColor = IIf(couleur, Color.Blue, Color.Black)
                txtEtatCAD30.AppendText(e.Message & vbNewLine)
                txtEtatCAD30.ScrollToCaret()

                couleur = Not couleur
            End If
        Catch ex As Exception
            ' Any failure while handling a reply is shown in a message box rather than left to
            ' reach the module's event caller.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' lié au evt level 1 CAD30
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CB_Ticket(sender As Object, e As InfosEventArgs) Handles CB.Ticket
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New CAD30.TicketHandler(AddressOf CB_Ticket), sender, e)
            Else
                txtTicket.AppendText(e.InfosMessage & vbNewLine)
                txtTicket.ScrollToCaret()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Toggled after each state reply; it starts False, so the first line is black.
    ''' </summary>
    Private couleur As Boolean
    ''' <summary>
    ''' Connect ou deconnect CB 
    ''' </summary>
    ''' <param name="connect"></param>
    Private Sub Connection(ByVal connect As Boolean)
        If connect Then
            If Not CB.Open(True) Then
                txtDebug.AppendText("Erreur de connection au port COM" & CB.PortCom & ControlChars.CrLf)
            End If
        Else
            If CB.Close Then
                txtDebug.AppendText("Déconnecté du port COM" & CB.PortCom & ControlChars.CrLf)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Active/ Désactive tous les boutons
    ''' </summary>
    ''' <param name="valide"></param>
    Private Sub ModeControl(ByVal valide As Boolean, Optional ByVal ctrlEnable As Control = Nothing)
        ' Buttons are matched by Name. The control passed in gets the opposite of valide. When
        ' enabling, cmdAbandon is skipped and keeps its current state. All other controls get
        ' valide. For example, ModeControl(False, cmdAbandon) disables everything except
        ' cmdAbandon, and a later ModeControl(True) re-enables the rest while cmdAbandon stays
        ' enabled.
        For Each lastBouton As Control In pnlBoutons.Controls
            If Not ctrlEnable Is Nothing AndAlso lastBouton.Name.Equals(ctrlEnable.Name) Then
                lastBouton.Enabled = Not valide
            ElseIf valide AndAlso lastBouton.Name.Equals("cmdAbandon") Then
            Else
                lastBouton.Enabled = valide
            End If
        Next
    End Sub

#Region " --------------------------------------  Gestion IHM  --------------------------------------------"
    ''' <summary>
    ''' Permet d'avoir un enregistrement avec debug sur affichage
    ''' </summary>
    ''' <param name="mnt"></param>
    Private Sub EnregistrementThread(ByVal mnt As Object)
        ' Takes Object so it can serve as a thread start routine; the value is converted to an
        ' integer amount in cents.
        CB.startDemandeWithTempo(New DemandeCAD30(DemandeCAD30.NumDemande.Enregistrement), CInt(mnt))
    End Sub
#End Region

    ''' <summary>
    ''' affichage des infos de consultation
    ''' </summary>
    ''' <param name="consultation"></param>
    Private Sub AfficheInfosConsultation(ByVal consultation As EMVConsultation, ByVal etat As EMVBase.CREtat)
        ' numSerie is reused below to hold each parsed software version.
        txtInfos.ResetText()
        Dim numSerie As Integer = -1
        '=== Titre ===
        txtInfos.SelectionFont = New Font(txtInfos.Font, Drawing.FontStyle.Bold)
        txtInfos.AppendText("NumSérie : ")
        txtInfos.SelectionFont = New Font(txtInfos.Font, Drawing.FontStyle.Regular)
        ' A non-numeric serial number leaves the value blank; a numeric one is written as an
        ' integer, so any leading zeros are dropped.
        If Integer.TryParse(consultation.NumSerie, numSerie) Then
            txtInfos.SelectionColor = Color.Blue
            txtInfos.AppendText(numSerie)
        End If
        txtInfos.AppendText(vbNewLine)
        txtInfos.SelectionColor = Color.Red
        ' Only the unavailable and maintenance states add a warning line.
        If etat = EMVBase.CREtat.NonDisponible Then
            txtInfos.AppendText("Module non disponible" & vbNewLine)
        ElseIf etat = EMVBase.CREtat.ModeMaintenance Then
            txtInfos.AppendText("Module en mode maintenance" & vbNewLine)
        End If

        '=== affichage informations ===
        For Each appli As EMVConsultation.AppliCB In consultation.ListAppli
            '=== Logiciels CB ===
            Try
                ' Only applications whose label starts with "CB" are shown. Any exception while
                ' writing one application is swallowed by the empty Catch, and the loop moves on
                ' to the next.
                If appli.LibelleLogiciel.Trim.StartsWith("CB") Then
                    txtInfos.SelectionColor = Color.Black
                    '=== Logiciel  ===
                    txtInfos.SelectionFont = New Font(txtInfos.Font, Drawing.FontStyle.Bold)
                    txtInfos.AppendText("Logiciel : ")
                    txtInfos.SelectionFont = New Font(txtInfos.Font, Drawing.FontStyle.Regular)
                    txtInfos.AppendText(appli.LibelleLogiciel)
                    txtInfos.AppendText(" V")
                    If Integer.TryParse(appli.VersionLogiciel, numSerie) Then
                        txtInfos.AppendText(numSerie)
                        ' AndAlso binds tighter than OrElse, so this reads as (CB EMV and 60205)
                        ' or (CB CL and 404). Both are labelled CB5.5, and CB EMV 60103 is
                        ' labelled Bulletin13.
                        If appli.LibelleLogiciel.Trim.Equals("CB EMV") AndAlso numSerie = 60205 OrElse appli.LibelleLogiciel.Trim.Equals("CB CL") AndAlso numSerie = 404 Then
                            txtInfos.AppendText(" = CB5.5")
                        ElseIf appli.LibelleLogiciel.Trim.Equals("CB EMV") AndAlso numSerie = 60103 Then
                            txtInfos.AppendText(" = Bulletin13")
                        End If
                        txtInfos.AppendText(vbNewLine)
                    Else
                        txtInfos.AppendText(" V???" & vbNewLine)
                    End If
                    '=== initialisation ===
                    txtInfos.SelectionFont = New Font(txtInfos.Font, Drawing.FontStyle.Bold)
                    txtInfos.AppendText("  Etat : ")
                    txtInfos.SelectionFont = New Font(txtInfos.Font, Drawing.FontStyle.Regular)
                    ' An initialised application shows green "valide"; otherwise it shows red "NON
                    ' VALIDE".
                    txtInfos.SelectionColor = IIf(appli.LogicielInitialise, Color.Green, Color.Red)
                    txtInfos.AppendText(IIf(appli.LogicielInitialise, "valide", "NON VALIDE") & vbNewLine)

                    '=== etat ===
                    txtInfos.SelectionColor = Color.Black
                    txtInfos.SelectionFont = New Font(txtInfos.Font, Drawing.FontStyle.Bold)
                    txtInfos.AppendText("  Etat du fichier : ")
                    txtInfos.SelectionFont = New Font(txtInfos.Font, Drawing.FontStyle.Regular)
                    ' A full file is shown in red and any other file state in green.
                    txtInfos.SelectionColor = IIf(appli.EtatFichier = EMVConsultation.CREtatFichier.Plein, Color.Red, Color.Green)
                    txtInfos.AppendText(appli.EtatFichierText & vbNewLine & vbNewLine)

                End If
            Catch
            End Try
        Next
    End Sub

End Class
