Imports VELRELIA.ControlsLook
Imports VELRELIA.Environnement

' Le démarrage de la fenêtre principale, ses événements et l'ouverture des fenêtres filles,
' sur le modèle de TS (072).
Partial Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Variables.fMain = Me
        rmMessage = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
        _ProgressBar = New TS_StatusProgressBar(StatusBar.Panels("Progress"))
        CIP = New CommunicationInterProcessus

        'Démarrage : config, base, utilisateur, droits, module et données
        If Not modMain.Demarrage() Then Exit Sub

        InitMenu()

        'Taille des fenêtres filles : la zone MDI
        PerformLayout()
        frmMain_Resize(Me, EventArgs.Empty)
        Timer.Start()

        'Lancé par TS avec un hôte (User_Id "User_Nom" Hote_Id Etab_Id) : sa fiche, sinon la fenêtre de démarrage
        If My.Application.CommandLineArgs.Count = 4 Then
            ChargeHote(TypeHote.Eleve, My.Application.CommandLineArgs.Item(3), My.Application.CommandLineArgs.Item(2))
        Else
            FenetreDemarrage()
        End If

        AddHandler Microsoft.Win32.SystemEvents.TimeChanged, AddressOf TimeChanged
        dtLastUse = CDate(ConfigTS.Value("dtLastUse", Date.Today.ToString("dd/MM/yy")))
        TimeChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        For Each ctl As Control In Controls
            If TypeOf ctl Is MdiClient Then SizeMax = ctl.ClientSize
        Next
    End Sub

    Private Sub frmMain_KeyDown_Handles(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        frmMain_KeyDown(sender, e)
    End Sub

    Private Sub frmMain_Closing_Handles(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        frmMain_Closing(sender, e)
    End Sub

    Private Sub frmMain_Closed_Handles(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
        frmMain_Closed(sender, e)
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' Temps d'affichage des messages dans la barre Marquee
        Static compteurMarquee As Integer

        If (StatusBar.Panels(1).MarqueeInfo.IsActive) Then
            compteurMarquee += 1
            If (compteurMarquee > 4) Then
                SetMarqueeMessage("")
                compteurMarquee = 0
            End If
        End If
    End Sub

    Private Function AfficherForm(ByVal frm As Object, ByVal typeFrm As System.Type) As Form
        Return AfficherForm(frm, typeFrm, TypeHote.Vide)
    End Function

    Private Function AfficherForm(ByVal frm As Object, ByVal typeFrm As System.Type, ByVal Hote_EleCom As TypeHote) As Form
        Return AfficherForm(frm, typeFrm, Hote_EleCom, -1)
    End Function

    Private Function AfficherForm(ByVal frm As Object, ByVal typeFrm As System.Type, ByVal Hote_EleCom As TypeHote, ByVal Hote_Id As Integer) As Form
        If (Not Affichage.Affichage.IsInstance(frm)) Then frm = Activator.CreateInstance(typeFrm)
        ' On minimise la taille avant affichage pour provoquer le redimensionement
        frm.Size = New Size(1, 1)

        If (Not frm.Visible) Then
            frm.MdiParent = Me
            If (Hote_EleCom <> TypeHote.Vide) Then frm.Hote_EleCom = Hote_EleCom
            If (Hote_Id <> -1) Then frm.Hote_Id = Hote_Id
            frm.ChargeFeuille()
        Else
            frm.Visible = True
            frm.Focus()
        End If

        frm.WindowState = FormWindowState.Normal
        frm.Location = New Point(0, 0)
        If (frm.MaximumSize.IsEmpty) Then
            frm.Size = SizeMax
        Else
            frm.Size = frm.MaximumSize
        End If
        Return frm
    End Function

End Class
