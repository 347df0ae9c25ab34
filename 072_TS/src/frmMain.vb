' Main MDI window: loading it runs startup, restores the saved window size, builds the menu,
' records the MDI area size, then queues the opening of child windows and checks the PC date. The
' date check runs at load and again on every system clock change; a date earlier than the last
' recorded use, or inside a closed period, can shut the application down. Closing asks for
' confirmation when configured, then hides the form and calls modMain.FermeAppli.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.TSGlobal
Imports VELRELIA.TSResto
Imports VELRELIA.TSCompta
Imports VELRELIA.TSAnnexe
Imports VELRELIA.ControlsLook
Imports VELRELIA.Environnement

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

  Public WithEvents MenuTS As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
  Public Property ProgressBar() As TS_StatusProgressBar
    Get
      Return _ProgressBar
    End Get
    Set(ByVal value As TS_StatusProgressBar)
      _ProgressBar = value
    End Set
  End Property

  Public Property Cancel() As Boolean
    Get
      Return _Cancel
    End Get
    Set(ByVal value As Boolean)
      _Cancel = value
    End Set
  End Property

  Private WithEvents fStopTraitement As frmStopTraitement

  Private WithEvents CIP As CommunicationInterProcessus


  ''' <summary>
  ''' Runs after closing was accepted: FermeForm first (it saves the window size read back at load),
  ''' then application shutdown.
  ''' </summary>
  Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    FermeForm()
    modMain.FermeAppli()
    Me.Dispose()

  End Sub

  Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    ' Answering No sets e.Cancel, so the form stays open and Closed never fires; otherwise the
    ' window is hidden before shutdown starts.
    If ConfigTS.Value("bConfirmQuitter") Then
      'voir si frm doit se quitter
      If MessageBox.Show(rmMessage.GetString(String.Concat(Me.Name, ".MsgBoxQuitter")), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
        e.Cancel = True
      Else
        Me.Visible = False
        modMain.FermeAppli()
      End If
    Else
      Me.Visible = False
      modMain.FermeAppli()
    End If

  End Sub

  Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Set first so code called during Demarrage and later can reach this form through
    ' Variables.fMain.
    Variables.fMain = Me
    rmMessage = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TS", GetType(VELRELIA.Ressources.Ressources).Assembly)
    _ProgressBar = New TS_StatusProgressBar(StatusBar.Panels("Progress"))
    _dlgFile = New FileDialogExt
    CIP = New CommunicationInterProcessus

    'Démarrage : config, base, utilisateur, droits et données
    If Not modMain.Demarrage() Then Exit Sub

    VersionChanged()
    Me.Text = Utils.TitleVersion("TS", ConfigTS.Value("sIpServerBDD", "127.0.0.1"), ConfigTS.Value("sPortServerBDD", "5432"))
    'Taille et état de la fenêtre sauvés par FermeForm ("Hauteur;Largeur")
    If ConfigTS.Value("bSaveTaille", False) Then
      ' Stored as "Hauteur;Largeur", so index 1 is the width: "600;800" gives Size(800, 600). With
      ' no saved value, the current Height;Width is used and nothing changes.
      Dim sTaille() As String = CStr(ConfigTS.Value("sTailleFenetre", Height & ";" & Width)).Split(";"c)
      Me.Size = New Size(CInt(sTaille(1)), CInt(sTaille(0)))
      Me.WindowState = CInt(ConfigTS.Value("sStatusFenetre", CInt(WindowState)))
    End If
    InitMenu()
    If IsPcServeurRequis() Then
      MessageBox.Show("Aucun PC n'est déclaré comme serveur LorbeVo alors que les modules utilisés en demandent un.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End If

    'Taille des fenêtres filles : la zone MDI, une fois la fenêtre principale disposée
    PerformLayout()
    ' Called directly so SizeMax holds the MDI area size before LoadForms opens any child window.
    frmMain_Resize(Me, EventArgs.Empty)

    'Les fenêtres s'ouvrent une fois la fenêtre principale affichée
    LoadFormsDelegate = New MethodInvoker(AddressOf LoadForms)
    ' BeginInvoke queues LoadForms on the message loop, so it runs only after Load returns and the
    ' form is shown.
    BeginInvoke(LoadFormsDelegate)
    Timer.Start()

    'Contrôle de la date du PC, au lancement (en dernier : il peut fermer l'application) puis à
    'chaque changement de l'heure système
    AddHandler Microsoft.Win32.SystemEvents.TimeChanged, AddressOf TimeChanged
    ' Defaults to today, so a first run with no stored date never counts as the clock going back.
    dtLastUse = CDate(ConfigTS.Value("dtLastUse", Date.Today.ToString("dd/MM/yy")))
    TimeChanged(Me, EventArgs.Empty)
  End Sub

  Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    'Taille donnée aux fenêtres filles par AfficherForm : la zone MDI
    For Each ctl As Control In Controls
      ' SizeMax ends up as the client size of the MdiClient, the area child windows fill.
      If TypeOf ctl Is MdiClient Then SizeMax = ctl.ClientSize
    Next
  End Sub

  Private Sub LoadForms()
    fHoteEleve = New frmHote
    fHoteCommensal = New frmHote

    ' The third host window exists only when the UseStagiaire parameter is set.
    If ListParametre("UseStagiaire").Parametre_Valeur Then
      fHoteStagiaire = New frmHote
    End If

    fSelf = New frmSelf

    fFQE = New frmFQE
    fEncaiss = New frmEncaiss

    ' With exactly five command-line arguments, items 4, 3 and 2 are passed to ChargeHote in that
    ' order, replacing the start-up window.
    If My.Application.CommandLineArgs.Count = 5 Then
      ChargeHote(My.Application.CommandLineArgs.Item(4), My.Application.CommandLineArgs.Item(3), My.Application.CommandLineArgs.Item(2))
    Else
      FenetreDemarrage()
    End If

    ' ----------------------------------------------------------------------
    'Test si 3 mois ont été clôturés avant l'année en cours
    ' ----------------------------------------------------------------------
    If MustToCloture() Then
      Dim bTraitementActif As Boolean
      Dim sTexte As String
      sTexte = "Au moins 3 mois n'ont pas été clôturés." & vbNewLine & vbNewLine
      sTexte &= "Il est vivement conseillé de faire des clôtures régulièrement afin" & vbNewLine
      sTexte &= "de sécuriser les données et d'améliorer les temps de calcul." & vbNewLine & vbNewLine & vbNewLine
      sTexte &= "Veuillez procéder à une clôture de mois (Menu Comptabilité / Clôture de mois)"
      bTraitementActif = True
      ' The closure window is shown before the message box explaining why.
      fCloture = AfficherForm(fCloture, GetType(frmCloture)) 'AFFICHAGE EN MODAL DE LA FENÊTRE DE CLOTURE POUR QUE L'UTILISATEUR NE SORTE PAS DE L'APPLI. SANS CLOTURER
      MessageBox.Show(sTexte, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If

  End Sub

  Private Sub TimeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' Example: last use 10/03/24, today 08/03/24, so a warning is shown. Yes logs "old=>new" as an
    ' event and stores today; any other answer shuts the application down.
    If Date.Today < dtLastUse Then
      Dim MsgBI As New frmAverto
      If MsgBI.ShowDialog() = DialogResult.Yes Then
        Evenement.SetEvenSoft(Acte.ATO_CHANGE_DATE_PC, ConfigTS.Value("dtLastUse", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy")) & "=>" & Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))
        ConfigTS.SetValue("dtLastUse", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))
        MsgBI.Dispose()
        MsgBI = Nothing
      Else
        MsgBI.Dispose()
        MsgBI = Nothing
        modMain.FermeAppli()
      End If
    Else
      ' Both branches store today, so whenever the clock did not go back the stored date becomes
      ' today.
      If dtLastUse.AddDays(1) <= Date.Today Then
        ConfigTS.SetValue("dtLastUse", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))
      ElseIf dtLastUse = Date.Today Then
        ConfigTS.SetValue("dtLastUse", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))
      End If
    End If

    ' Updated in memory in every case, so a later clock change is compared with today rather than
    ' the stored date.
    dtLastUse = Date.Today

    ' If the date returned by Data.GetLastDateBFM(0) is today or later, the message treats the PC
    ' date as inside a closed period and the application shuts down.
    If Data.GetLastDateBFM(0) >= Date.Today Then
      MessageBox.Show("La date de votre ordinateur est située dans une période clôturée." & vbNewLine & vbNewLine & "Cette manipulation étant non autorisée," & vbNewLine & "LorbeVo va maintenant se fermer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      modMain.FermeAppli()
    End If

  End Sub

End Class
