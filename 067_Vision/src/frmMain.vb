' Runs a display window that shows a clock plus meal and reservation counters, laid out from the
' Vision configuration. On load, global configuration and data are initialised, and the window
' closes if either step fails. Otherwise InitForm reads the settings, chooses which clock and
' counters are visible, colours them and starts the visible counters. Accepting the Options dialog
' reruns InitForm, so changed settings apply without a restart, and F5 refreshes whichever
' counters InitForm left visible.
Imports Affichage = VELRELIA.Affichage.Affichage
Imports VELRELIA.[Global]
Public Class frmMain
  Private Delegate Sub CloseCallback()

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
    InitializeComponent()
    AddHandler Me.Load, AddressOf frmMain_Load
  End Sub

  ''' <summary>
  '''  Chargement : Vision.CFG et connexion à la base, données globales, puis l'affichage
  ''' </summary>
  Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Affichage sans identification, comme Centrale : tous les établissements
    Variables.User_Id = -99
    ' OrElse short-circuits, so global data is not loaded when reading the configuration fails.
    ' Either failure closes the form before InitForm can touch the counters.
    If Not GlobalInit.InitGlobalConfigVision() OrElse Not GlobalInit.InitGlobalData(Application.ProductName) Then
      Me.Close()
      Return
    End If
    InitForm()
  End Sub

  Private Sub frmMain_KeyUp(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.KeyEventArgs) _
                            Handles Me.KeyUp
    Select Case e.KeyCode
      Case Keys.F5
        ' KeyPreview is set on the form, so F5 reaches it even when a child control has focus.
        ' Only the counters that InitForm started (the visible ones) have their data to reload.
        If Me.CompteurRepas.Visible Then Me.CompteurRepas.Refresh()
        If Me.CompteurReservation.Visible Then Me.CompteurReservation.Refresh()
    End Select
  End Sub


  ''' <summary>
  '''  Traitement des clics dans le menu
  ''' </summary>
  ''' <param name="sender">Control qui appelle!</param>
  ''' <param name="e">Arguments de la procédure</param>
  Private Sub MenuVision_ToolClick(ByVal sender As Object, _
                                   ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles MenuVision.ToolClick
    Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Busy)

    Select Case e.Tool.Key
      Case "mnuQuitter"
        Me.Close()

      Case "mnuOptions"
        Dim Options As New frmOptions
        ' Only an OK result re-applies the configuration. Cancelling leaves the current layout and
        ' the running counters as they were.
        If Options.ShowDialog = DialogResult.OK Then
          InitForm()
        End If

    End Select
  End Sub

  Private Sub InitForm()
    Dim bAfficheCj, bAfficheCommensaux, bAfficheEleves As Boolean

    ' These defaults apply when a key is absent: clock on, meal counter on, reservation counter
    ' off. An empty configuration therefore shows the digital clock with the meal counter.
    Dim bAffichePendule As Boolean = Variables.ConfigVision.Value("bAffichePendule", True)
    Dim bAfficheRepas As Boolean = Variables.ConfigVision.Value("bAfficheRepas", True)
    Dim bAfficheReserv As Boolean = Variables.ConfigVision.Value("bAfficheReserv", False)

    ' Colours are stored as ARGB integers and rebuilt with Color.FromArgb. They are set before the
    ' layout block because that block copies the colour of a counter shown on its own to the form.
    Clock.BackColor = Color.FromArgb(Variables.ConfigVision.Value("BackColorPendule", Color.Lavender.ToArgb))
    Clock.ForeColor = Color.FromArgb(Variables.ConfigVision.Value("ForeColorPendule", Color.Black.ToArgb))

    CompteurReservation.BackColor = Color.FromArgb(Variables.ConfigVision.Value("BackColorReserv", Color.LightYellow.ToArgb))
    CompteurReservation.ForeColor = Color.FromArgb(Variables.ConfigVision.Value("ForeColorReserv", Color.Black.ToArgb))

    CompteurRepas.BackColor = Color.FromArgb(Variables.ConfigVision.Value("BackColorRepas", Color.AliceBlue.ToArgb))
    CompteurRepas.ForeColor = Color.FromArgb(Variables.ConfigVision.Value("ForeColorRepas", Color.Black.ToArgb))

    CompteurReservation.AfficheDetailBorne = Variables.ConfigVision.Value("bReservDetailBorne", False)
    CompteurRepas.AfficheDetailBorne = Variables.ConfigVision.Value("bRepasDetailBorne", False)

    '*********************************************************************
    ' Paramétrer la fenêtre principale et la PENDULE!
    '*********************************************************************
    If bAffichePendule Then
      Clock.Visible = True
      ClockAnalog.Visible = False
      Me.BackgroundImage = Nothing
      MenuVision.Appearance.ImageBackground = Nothing

      ' With both counters shown, the form keeps its own BackColor. With one counter, the form
      ' takes that counter's colour so the area around the clock matches it.
      If bAfficheRepas And bAfficheReserv Then
        CompteurRepas.Visible = True
        CompteurReservation.Visible = True
      ElseIf bAfficheRepas And Not bAfficheReserv Then
        CompteurRepas.Visible = True
        CompteurReservation.Visible = False
        Me.BackColor = CompteurRepas.BackColor
      ElseIf bAfficheReserv And Not bAfficheRepas Then
        CompteurRepas.Visible = False
        CompteurReservation.Visible = True
        Me.BackColor = CompteurReservation.BackColor
      Else
        ' With no counter to show, the digital clock is replaced by the centred analog clock over
        ' the first ImageList image, used on both the form and the menu.
        Clock.Visible = False
        ClockAnalog.Visible = True
        CompteurRepas.Visible = False
        CompteurReservation.Visible = False
        ' The clock is centred on the form's outer Width and Height. For example, Width 801 and a
        ' clock width of 200 give 601 / 2 = 300.5, which CInt rounds to even, giving 300.
        ClockAnalog.Location = New Point(CInt((Width - ClockAnalog.Width) / 2), CInt((Height - ClockAnalog.Height) / 2))
        Me.BackgroundImage = ImageList.Images.Item(0)
        MenuVision.Appearance.ImageBackground = ImageList.Images.Item(0)
      End If
    Else
      ' Without the clock flag, the form's colour is left as it is, even when one counter is shown
      ' alone.
      Clock.Visible = False
      ClockAnalog.Visible = False
      Me.BackgroundImage = Nothing
      MenuVision.Appearance.ImageBackground = Nothing

      If bAfficheRepas And bAfficheReserv Then
        CompteurRepas.Visible = True
        CompteurReservation.Visible = True
      ElseIf bAfficheRepas And Not bAfficheReserv Then
        CompteurRepas.Visible = True
        CompteurReservation.Visible = False
      ElseIf bAfficheReserv And Not bAfficheRepas Then
        CompteurRepas.Visible = False
        CompteurReservation.Visible = True
      Else
        ' The analog clock still appears here although the clock flag is off, so the window is not
        ' left blank when every display option is disabled.
        ClockAnalog.Visible = True
        CompteurRepas.Visible = False
        CompteurReservation.Visible = False
        ClockAnalog.Location = New Point(CInt((Width - ClockAnalog.Width) / 2), CInt((Height - ClockAnalog.Height) / 2))
        Me.BackgroundImage = ImageList.Images.Item(0)
        MenuVision.Appearance.ImageBackground = ImageList.Images.Item(0)
      End If
    End If

    bAfficheEleves = Variables.ConfigVision.Value("bEleves", True)
    bAfficheCommensaux = Variables.ConfigVision.Value("bCommensaux", True)
    Dim bAfficheStagiaires As Boolean = Variables.ConfigVision.Value("bStagiaires", True)
    bAfficheCj = Variables.ConfigVision.Value("bCJ", True)

    '*********************************************************************
    '***** Paramétrer et (Re)lancer l'affichage des compteurs REPAS ******
    '*********************************************************************
    If CompteurRepas.Visible Then
      CompteurRepas.AfficheEleves = bAfficheEleves
      CompteurRepas.AfficheCommensaux = bAfficheCommensaux
      CompteurRepas.AfficheStagiaires = bAfficheStagiaires
      CompteurRepas.AfficheCj = bAfficheCj
      CompteurRepas.Start()
    End If

    '*********************************************************************
    '*** Paramétrer et (Re)lancer l'affichage des compteurs RESERVATION **
    '*********************************************************************
    If CompteurReservation.Visible Then
      ' The reservation counter receives no Cj setting; only the meal counter is given bAfficheCj.
      CompteurReservation.AfficheEleves = bAfficheEleves
      CompteurReservation.AfficheCommensaux = bAfficheCommensaux
      CompteurReservation.AfficheStagiaires = bAfficheStagiaires
      CompteurReservation.Start()
    End If

  End Sub

End Class
