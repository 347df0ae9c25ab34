' Shows the outcome of one card pass at a terminal in a Windows Forms user control, and mirrors
' that display into a database row. Each property setter stores its backing field and also updates
' its label. Effacer resets the display. The status methods pick a message and colours, and most
' of them then call SauveWebSelfPassage. On its first successful id reservation,
' SauveWebSelfPassage takes a row id and inserts a WEB_SelfPassage row; after that it updates the
' same row and sends the photo through EnvoyerPhoto. GetCommandeWeb reads and clears a value on
' that row. Set Sexe before Photo, because the Photo setter reads _Sexe to choose a fallback
' silhouette.
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports System.Resources
Imports System.IO
Imports VELRELIA.DriverPIC
Imports VELRELIA.Database
Imports VELRELIA.Graphisme
Imports VELRELIA.Conversion

Public Class TS_PassageHote
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Created anew by each Automatique call to AlerteVisuelle. Its Elapsed handler hides the alert
  ''' image once 2000 ms have passed, then stops and disposes it.
  ''' </summary>
  Private tmrAlerte1 As Timers.Timer
  ''' <summary>
  ''' Created by AlarmeVisuelle with a 400 ms interval. Each tick calls Flash, and the iCount
  ''' counter stops it after a fixed number of ticks.
  ''' </summary>
  Private tmrAlerte2 As Timers.Timer

  ''' <summary>
  ''' How AlerteVisuelle treats the alert image: Afficher shows it until hidden elsewhere, Cacher
  ''' hides it, and Automatique shows it and starts a timer that hides it after 2 seconds.
  ''' </summary>
  Public Enum ModeAffichageAlerte
    Afficher
    Cacher
    Automatique
  End Enum

  ''' <summary>
  ''' Supplies the translated texts read by key in the status methods: acces_permis, acces_refuse,
  ''' carte_inconnue, etab_refuse and forcage_interdit.
  ''' </summary>
  Private rmMsg As New ResourceManager("VELRELIA.Ressources.Message_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region " Champs privés "
  ''' <summary>
  ''' The info, message and custom-message fields are copied into the web row by
  ''' SauveWebSelfPassage. Effacer resets them to an empty string.
  ''' </summary>
  Private _InfoL1 As String
  Private _InfoL2 As String
  Private _InfoL3 As String
  Private _InfoL4 As String
  Private _InfoL5 As String
  Private _MessageL1 As String
  Private _MessageL2 As String
  Private _MessageL3 As String
  Private _MessagePerso As String
  Private _Qualite As String
  Private _Division As String
  Private _Mode As String
  Private _Carte As String
  ''' <summary>
  ''' CarteCodee and Sexe have no label. Sexe is only read by the Photo setter, to pick a silhouette
  ''' when no photo file can be shown.
  ''' </summary>
  Private _CarteCodee As String
  Private _Sexe As String
  Private _NumBorne As Integer
  ''' <summary>
  ''' Only one of _HoteId and _JetId is non-zero at a time, because each setter zeroes the other.
  ''' The database writes turn whichever is 0 into Null.
  ''' </summary>
  Private _HoteId As Integer
  Private _JetId As Integer
  Private _Photo As String
  Private _ForcageLabel As String
  Private _BoutonForcageKey As KeyEventArgs
  ''' <summary>
  ''' Kept even while the button itself is hidden, and written to the web row as True or False.
  ''' </summary>
  Private _ForcagePossible As Boolean = False
  Private _GrandeTaille As Boolean
  Private _PIC As CartePIC
#End Region

#Region " Propriétés "
  ''' <summary>
  ''' Shows the label even for an empty value, unlike Qualite, Division and Mode. Only Effacer hides
  ''' it again. InfoL2 to InfoL5 follow the same pattern.
  ''' </summary>
  Public Property InfoL1() As String
    Get
      Return _InfoL1
    End Get
    Set(ByVal Value As String)
      _InfoL1 = Value
      lblInfoL1.Text = Value
      lblInfoL1.Visible = True
    End Set
  End Property
  Public Property InfoL2() As String
    Get
      Return _InfoL2
    End Get
    Set(ByVal Value As String)
      _InfoL2 = Value
      lblInfoL2.Text = Value
      lblInfoL2.Visible = True
    End Set
  End Property
  Public Property InfoL3() As String
    Get
      Return _InfoL3
    End Get
    Set(ByVal Value As String)
      _InfoL3 = Value
      lblInfoL3.Text = Value
      lblInfoL3.Visible = True
    End Set
  End Property
  Public Property InfoL4() As String
    Get
      Return _InfoL4
    End Get
    Set(ByVal Value As String)
      _InfoL4 = Value
      lblInfoL4.Text = Value
      lblInfoL4.Visible = True
    End Set
  End Property
  Public Property InfoL5() As String
    Get
      Return _InfoL5
    End Get
    Set(ByVal Value As String)
      _InfoL5 = Value
      lblInfoL5.Text = Value
      lblInfoL5.Visible = True
    End Set
  End Property
  ''' <summary>
  ''' MessageL3 follows the same pattern. The status methods rely on this: assigning MessageL3 is
  ''' enough to make that line visible.
  ''' </summary>
  Public Property MessageL1() As String
    Get
      Return _MessageL1
    End Get
    Set(ByVal Value As String)
      _MessageL1 = Value
      lblMessageL1.Text = Value
      lblMessageL1.Visible = True
    End Set
  End Property
  Public Property MessageL2() As String
    Get
      Return _MessageL2
    End Get
    Set(ByVal Value As String)
      _MessageL2 = Value
      lblMessageL2.Text = Value
      lblMessageL2.Visible = True
    End Set
  End Property
  Public Property MessageL3() As String
    Get
      Return _MessageL3
    End Get
    Set(ByVal Value As String)
      _MessageL3 = Value
      lblMessageL3.Text = Value
      lblMessageL3.Visible = True
    End Set
  End Property
  ''' <summary>
  ''' Lays the text box over the area from the top of lblInfoL2 down to the top of lblMessageL2, as
  ''' wide as lblInfoL2. In the small layout that gives 155 - 60 = 95 pixels high and 700 wide. In
  ''' the large layout it gives 308 - 110 = 198 high. The size is taken when the value is set, so
  ''' changing GrandeTaille afterwards leaves the box at its old size until it is set again.
  ''' </summary>
  Public Property MessagePerso() As String
    Get
      Return _MessagePerso
    End Get
    Set(ByVal Value As String)
      _MessagePerso = Value
      txtMessagePerso.Text = Value
      txtMessagePerso.Left = 0
      txtMessagePerso.Top = lblInfoL2.Top
      txtMessagePerso.Width = lblInfoL2.Width
      txtMessagePerso.Height = lblMessageL2.Top - lblInfoL2.Top
      txtMessagePerso.Visible = Not txtMessagePerso.Text = ""
    End Set
  End Property
  ''' <summary>
  ''' Shows the value and its title label only when the value is non-empty. VB string equality
  ''' treats Nothing as "", so Nothing also hides both.
  ''' </summary>
  Public Property Qualite() As String
    Get
      Return _Qualite
    End Get
    Set(ByVal Value As String)
      _Qualite = Value
      lblQualite.Text = Value
      lblQualite.Visible = Not _Qualite = ""
      lblTitreQualite.Visible = Not _Qualite = ""
    End Set
  End Property
  Public Property Division() As String
    Get
      Return _Division
    End Get
    Set(ByVal Value As String)
      _Division = Value
      lblDivision.Text = Value
      lblDivision.Visible = Not _Division = ""
      lblTitreDivision.Visible = Not _Division = ""
    End Set
  End Property
  ''' <summary>
  ''' Unlike Qualite and Division, visibility here is derived from the label's text, and the title
  ''' label copies the value label's visibility.
  ''' </summary>
  Public Property Mode() As String
    Get
      Return _Mode
    End Get
    Set(ByVal Value As String)
      _Mode = Value
      lblMode.Text = Value
      lblMode.Visible = Not lblMode.Text = ""
      lblTitreMode.Visible = lblMode.Visible
    End Set
  End Property
  ''' <summary>
  ''' Shows the card label and its title even when the value is empty.
  ''' </summary>
  Public Property Carte() As String
    Get
      Return _Carte
    End Get
    Set(ByVal Value As String)
      _Carte = Value
      lblCarte.Text = Value
      lblCarte.Visible = True
      lblTitreCarte.Visible = True
    End Set
  End Property
  ''' <summary>
  ''' Stored only. It is neither displayed nor written to the database here.
  ''' </summary>
  Public Property CarteCodee() As String
    Get
      Return _CarteCodee
    End Get
    Set(ByVal Value As String)
      _CarteCodee = Value
    End Set
  End Property
  Public Property Sexe() As String
    Get
      Return _Sexe
    End Get
    Set(ByVal Value As String)
      _Sexe = Value
    End Set
  End Property
  ''' <summary>
  ''' Displays the terminal's label from ListLibBorne when that list exists. Otherwise it shows
  ''' "Borne " followed by the number, for example 3 gives "Borne 3". The number is also raised by
  ''' Forcage_Click and saved as SelfPassage_Borne.
  ''' </summary>
  Public Property NumBorne() As Integer
    Get
      Return _NumBorne
    End Get
    Set(ByVal Value As Integer)
      _NumBorne = Value
      If Not ListLibBorne Is Nothing Then
        lblLibBorne.Text = ListLibBorne.GetLibBorne(Appli.Self, _NumBorne, LibBorne.TypeAffichage.LibSeul)
      Else
        lblLibBorne.Text = "Borne " & Value.ToString
      End If
    End Set
  End Property
  ''' <summary>
  ''' Zeroes _JetId, so the saved row carries Hote_Id and a Null Jet_Id.
  ''' </summary>
  Public Property HoteId() As Integer
    Get
      Return _HoteId
    End Get
    Set(ByVal Value As Integer)
      _HoteId = Value
      _JetId = 0
      lblHoteId.Text = Value.ToString
      lblHoteId.Visible = True
    End Set
  End Property
  ''' <summary>
  ''' Zeroes _HoteId and marks the label with a " j" suffix, for example 42 gives "42 j".
  ''' </summary>
  Public Property JetId() As Integer
    Get
      Return _JetId
    End Get
    Set(ByVal Value As Integer)
      _HoteId = 0
      _JetId = Value
      lblHoteId.Text = Value.ToString & " j"
      lblHoteId.Visible = True
    End Set
  End Property
  ''' <summary>
  ''' Displays the file when IsPhotoAAfficher accepts it. Otherwise it shows a silhouette for _Sexe
  ''' "M" or "F", and hides the picture for any other value. Visible is set to True first, so if
  ''' loading throws, the exception is swallowed and the picture box stays visible with whatever
  ''' image it already had.
  ''' </summary>
  Public Property Photo() As String
    Get
      Return _Photo
    End Get
    Set(ByVal Value As String)
      _Photo = Value
      Try
        imgPhoto.Visible = True
        If IsPhotoAAfficher(Value) Then
          imgPhoto.Image = New Bitmap(Value)
        ElseIf _Sexe = "M" Then
          imgPhoto.Image = Image.GetFromRessource("VELRELIA.Ressources.silouettehomme.jpg")
        ElseIf _Sexe = "F" Then
          imgPhoto.Image = Image.GetFromRessource("VELRELIA.Ressources.silouettefemme.jpg")
        Else
          imgPhoto.Visible = False
        End If
      Catch ex As Exception
      End Try
    End Set
  End Property
  Public Property BoutonForcageLabel() As String
    Get
      Return _ForcageLabel
    End Get
    Set(ByVal Value As String)
      _ForcageLabel = Value
      cmdForcage.Text = Value
    End Set
  End Property
  Public Property BoutonForcageKey() As KeyEventArgs
    Get
      Return _BoutonForcageKey
    End Get
    Set(ByVal Value As KeyEventArgs)
      _BoutonForcageKey = Value
    End Set
  End Property
  ''' <summary>
  ''' The button appears only when this control is itself visible, and BringToFront keeps it above
  ''' the overlapping labels. While the control is hidden, the button stays hidden whatever the
  ''' value.
  ''' </summary>
  Public Property ForcagePossible() As Boolean
    Get
      Return _ForcagePossible
    End Get
    Set(ByVal Value As Boolean)
      _ForcagePossible = Value
      If Me.Visible Then
        cmdForcage.Visible = Value
        cmdForcage.BringToFront()
      Else
        cmdForcage.Visible = False
      End If
    End Set
  End Property
  ''' <summary>
  ''' Applies the matching layout immediately through Retailler.
  ''' </summary>
  Public Property GrandeTaille() As Boolean
    Get
      Return _GrandeTaille
    End Get
    Set(ByVal Value As Boolean)
      _GrandeTaille = Value
      Retailler()
    End Set
  End Property
  Public Property PIC() As CartePIC
    Get
      Return _PIC
    End Get
    Set(ByVal Value As CartePIC)
      _PIC = Value
    End Set
  End Property
#End Region

#Region " Constructeur "
  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub
#End Region

#Region " Méthodes privées "
#Region " Redimensionnement, changements d'apparence... "
  Private Sub TS_TS_PassageHote_FontChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.FontChanged
    lblInfoL1.Font = New Font(Font.FontFamily, lblInfoL1.Font.Size, lblInfoL1.Font.Style)
    lblInfoL2.Font = New Font(Font.FontFamily, lblInfoL2.Font.Size, lblInfoL2.Font.Style)
    lblTitreQualite.Font = New Font(Font.FontFamily, lblTitreQualite.Font.Size, lblTitreQualite.Font.Style)
    lblQualite.Font = New Font(Font.FontFamily, lblQualite.Font.Size, lblQualite.Font.Style)
    lblTitreDivision.Font = New Font(Font.FontFamily, lblTitreDivision.Font.Size, lblTitreDivision.Font.Style)
    lblDivision.Font = New Font(Font.FontFamily, lblDivision.Font.Size, lblDivision.Font.Style)
    lblTitreMode.Font = New Font(Font.FontFamily, lblTitreMode.Font.Size, lblTitreMode.Font.Style)
    lblMode.Font = New Font(Font.FontFamily, lblMode.Font.Size, lblMode.Font.Style)
    lblTitreCarte.Font = New Font(Font.FontFamily, lblTitreCarte.Font.Size, lblTitreCarte.Font.Style)
    lblCarte.Font = New Font(Font.FontFamily, lblCarte.Font.Size, lblCarte.Font.Style)
  End Sub

  ''' <summary>
  ''' Pushes the control's back colour to every child control, except that lblMessageL2 and
  ''' txtMessagePerso keep their own colours. Those two colours are parked in each control's Tag
  ''' before the loop and restored from it afterwards.
  ''' </summary>
  Private Sub TS_PassageHote_BackColorChanged( _
             ByVal sender As Object, ByVal e As EventArgs) Handles Me.BackColorChanged
    Dim ctrl As Object
    lblMessageL2.Tag = lblMessageL2.BackColor
    txtMessagePerso.Tag = txtMessagePerso.BackColor
    For Each ctrl In Me.Controls
      ctrl.BackColor = Me.BackColor
    Next
    lblMessageL2.BackColor = lblMessageL2.Tag
    txtMessagePerso.BackColor = txtMessagePerso.Tag
  End Sub
#End Region

#Region " Flash et alarme "
  ''' <summary>
  ''' Hides the alert image, then stops and disposes the timer, so the Automatique alert fires once.
  ''' </summary>
  Private Sub tmrAlerte1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
    imgAlerte.Visible = False
    tmrAlerte1.Stop()
    tmrAlerte1.Dispose()
  End Sub
  ''' <summary>
  ''' Tick counter for tmrAlerte2. It goes back to 0 when that timer stops, so the next
  ''' AlarmeVisuelle starts counting afresh.
  ''' </summary>
  Private iCount As Integer
  ''' <summary>
  ''' The counter is raised before the test. Ticks 1 to 5 just flash. On tick 6 iCount becomes 6,
  ''' which is greater than 5, so it resets and the timer stops, yet Flash still runs on that tick.
  ''' That gives six flashes about 400 ms apart.
  ''' </summary>
  Private Sub tmrAlerte2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
    iCount += 1
    If iCount > 5 Then
      iCount = 0
      tmrAlerte2.Stop()
      tmrAlerte2.Dispose()
    End If
    Flash()
  End Sub
#End Region

#Region " Bouton de forçage "
  ''' <summary>
  ''' Carries the terminal number rather than the sender, so a handler can tell which terminal's
  ''' override was pressed.
  ''' </summary>
  Public Event Forcage_Click(ByVal NumBorne As Integer)
  Private Sub cmdForcage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdForcage.Click
    RaiseEvent Forcage_Click(_NumBorne)
  End Sub
#End Region
#End Region

#Region " Méthodes publiques "
#Region " Affichage en fonction de la demande "
    ''' <summary>
    ''' Id of the web row for this control. It stays -1 until the first save reserves an id. After
    ''' that every save updates the same row, and Effacer does not reset it.
    ''' </summary>
    Dim iWebSelfPassageId As Integer = -1
    ''' <summary>
    ''' Path of the last photo sent, so EnvoyerPhoto can skip repeats. It starts empty, so a first
    ''' save with an empty photo path sends nothing for the photo.
    ''' </summary>
    Dim sFichierImagePrecedent As String = ""
    ''' <summary>
    ''' Reused by each GetCommandeWeb call and cleared before every query.
    ''' </summary>
    Dim dsCmdWeb As New DataSet

  ''' <summary>
  ''' Hiding lblMessageL2 here also means the save below writes an empty MessageL2, because the
  ''' saves include that message only while its label is visible.
  ''' </summary>
  Public Sub AccesPermis()
    MessageL3 = rmMsg.GetString("acces_permis")
    lblMessageL2.Visible = False
    lblMessageL3.BackColor = System.Drawing.Color.Green
    lblMessageL3.ForeColor = System.Drawing.Color.White
    SauveWebSelfPassage()
  End Sub

  ''' <summary>
  ''' Leaves lblMessageL2's visibility as it was and only recolours it, so any message already on
  ''' that line is saved too.
  ''' </summary>
  Public Sub AccesRefuse()
    MessageL3 = rmMsg.GetString("acces_refuse")
    lblMessageL2.BackColor = System.Drawing.Color.DarkCyan
    lblMessageL3.BackColor = System.Drawing.Color.Red
    lblMessageL3.ForeColor = System.Drawing.Color.White
    SauveWebSelfPassage()
  End Sub

  ''' <summary>
  ''' Uses a fixed French text instead of a resource key, and does not save to the web row.
  ''' </summary>
  Public Sub PresenterCarte()
    MessageL3 = "Repassez votre carte"
    lblMessageL2.BackColor = System.Drawing.Color.Orange
    lblMessageL3.BackColor = System.Drawing.Color.Orange
    lblMessageL2.ForeColor = System.Drawing.Color.Black
    lblMessageL3.ForeColor = System.Drawing.Color.Black
  End Sub

  ''' <summary>
  ''' Effacer runs first so no previous person's data remains on screen or in the saved row. The
  ''' alert image uses Afficher, so it stays until cleared. imgPhoto is made visible after Effacer
  ''' has emptied its image, so an empty picture area shows.
  ''' </summary>
  Public Sub AfficherCarteInconnue()
    Effacer()
    Flash()
    MessageL2 = rmMsg.GetString("carte_inconnue")
    lblMessageL2.BackColor = System.Drawing.Color.Red
    AlerteVisuelle(ModeAffichageAlerte.Afficher)
    imgPhoto.Visible = True
    SauveWebSelfPassage()
  End Sub

  ''' <summary>
  ''' Same sequence as AfficherCarteInconnue, with the establishment-refused message.
  ''' </summary>
  Public Sub AfficherDroitEtab()
    Effacer()
    Flash()
    MessageL2 = rmMsg.GetString("etab_refuse")
    lblMessageL2.BackColor = System.Drawing.Color.Red
    AlerteVisuelle(ModeAffichageAlerte.Afficher)
    imgPhoto.Visible = True
    SauveWebSelfPassage()
  End Sub

  ''' <summary>
  ''' Places the alert image at the fixed point (715, 3), the left edge of the right-hand column in
  ''' both layouts, whatever the mode.
  ''' </summary>
  Public Sub AlerteVisuelle( _
              ByVal ModeAffichage As ModeAffichageAlerte)
    imgAlerte.Top = 3
    imgAlerte.Left = 715
    Select Case ModeAffichage
      Case ModeAffichageAlerte.Afficher
        imgAlerte.Visible = True
      Case ModeAffichageAlerte.Cacher
        imgAlerte.Visible = False
      Case ModeAffichageAlerte.Automatique
        imgAlerte.Visible = True
        ' Each Automatique call makes a fresh timer and points tmrAlerte1 at it. The Elapsed
        ' handler then stops and disposes whatever tmrAlerte1 refers to at that moment.
        tmrAlerte1 = New Timers.Timer
        AddHandler tmrAlerte1.Elapsed, AddressOf tmrAlerte1_Elapsed
        tmrAlerte1.Interval = 2000
        tmrAlerte1.Start()
    End Select
  End Sub

  ''' <summary>
  ''' Starts the six-flash sequence described at tmrAlerte2_Elapsed, one flash about every 400 ms.
  ''' </summary>
  Public Sub AlarmeVisuelle()
    tmrAlerte2 = New Timers.Timer
    AddHandler tmrAlerte2.Elapsed, AddressOf tmrAlerte2_Elapsed
    tmrAlerte2.Interval = 400
    tmrAlerte2.Start()
  End Sub

  Public Sub Effacer()
    lblInfoL1.Text = ""
    _InfoL1 = ""
    lblInfoL1.Visible = False
    lblInfoL2.Text = ""
    _InfoL2 = ""
    lblInfoL2.Visible = False
    lblInfoL3.Text = ""
    _InfoL3 = ""
    lblInfoL3.Visible = False
    lblInfoL4.Text = ""
    _InfoL4 = ""
    lblInfoL4.Visible = False
    lblInfoL5.Text = ""
    _InfoL5 = ""
    lblInfoL5.Visible = False
    lblMessageL1.Text = ""
    _MessageL1 = ""
    lblMessageL1.Visible = False
    lblMessageL2.Text = ""
    _MessageL2 = ""
    lblMessageL2.Visible = False
    lblMessageL2.BackColor = System.Drawing.Color.LimeGreen
    lblMessageL3.Text = ""
    _MessageL3 = ""
    lblMessageL3.Visible = False
    lblMessageL3.BackColor = lblMessageL1.BackColor
    lblMessageL3.ForeColor = System.Drawing.Color.Black
    txtMessagePerso.Text = ""
    _MessagePerso = ""
    txtMessagePerso.Visible = False
    lblDivision.Text = ""
    lblDivision.Visible = False
    lblTitreDivision.Visible = False
    lblQualite.Text = ""
    lblQualite.Visible = False
    lblTitreQualite.Visible = False
    lblMode.Text = ""
    lblMode.Visible = False
    lblTitreMode.Visible = False
    lblCarte.Text = ""
    lblCarte.Visible = False
    lblTitreCarte.Visible = False
    _Photo = ""
    _HoteId = 0
    _JetId = 0
    lblHoteId.Text = ""
    lblHoteId.Visible = False
    imgPhoto.Image = Nothing
    imgPhoto.Visible = False
    imgAlerte.Visible = False
    ' Goes through the property rather than the field, so the override button is hidden as well.
    ForcagePossible = False
  End Sub

  ''' <summary>
  ''' Covers the whole control with a blue panel sized to the control at this moment, calls
  ''' xWait(40), then hides the panel again.
  ''' </summary>
  Public Sub Flash()
    pnlFlash.BackColor = System.Drawing.Color.DeepSkyBlue
    pnlFlash.Location = New System.Drawing.Point(0, 0)
    pnlFlash.Size = Me.Size
    pnlFlash.Visible = True
    xWait(40)
    pnlFlash.Visible = False
  End Sub

  ''' <summary>
  ''' Recolours and sets the message but does not save to the web row.
  ''' </summary>
  Public Sub ForcageInterdit()
    MessageL3 = rmMsg.GetString("forcage_interdit")
    lblMessageL2.BackColor = System.Drawing.Color.DarkBlue
    lblMessageL3.BackColor = System.Drawing.Color.Blue
    lblMessageL3.ForeColor = System.Drawing.Color.White
  End Sub

  ''' <summary>
  ''' Returns True straight away when bWebJava is False. Otherwise the first call reserves an id and
  ''' inserts a row, and later calls update that row. The photo goes out afterwards through
  ''' EnvoyerPhoto. Any database failure or exception shows a message box and returns False. Every
  ''' text value passes through Convert.ToTxtBDD before being concatenated into the SQL.
  ''' </summary>
  Public Function SauveWebSelfPassage() As Boolean

        If bWebJava = False Then Return True

        Try

            If iWebSelfPassageId > 0 Then

                Dim sql As String = " UPDATE WEB_SelfPassage "

                sql &= "SET "
                sql &= vbTab & "SelfPassage_UpdateRequis = True, "
                sql &= vbTab & "SelfPassage_InfoL1 = " & Convert.ToTxtBDD(_InfoL1) & ", "
                sql &= vbTab & "SelfPassage_InfoL2 = " & Convert.ToTxtBDD(_InfoL2) & ", "
                sql &= vbTab & "SelfPassage_InfoL3 = " & Convert.ToTxtBDD(_InfoL3) & ", "
                sql &= vbTab & "SelfPassage_InfoL4 = " & Convert.ToTxtBDD(_InfoL4) & ", "
                sql &= vbTab & "SelfPassage_InfoL5 = " & Convert.ToTxtBDD(_InfoL5) & ", "

                sql &= vbTab & "SelfPassage_MessageL1 = " & Convert.ToTxtBDD(_MessageL1) & ", "
                sql &= vbTab & "SelfPassage_MessageL2 = " & Convert.ToTxtBDD(IIf(lblMessageL2.Visible, _MessageL2, "")) & ", "
                sql &= vbTab & "SelfPassage_MessageL3 = " & Convert.ToTxtBDD(_MessageL3) & ", "
                sql &= vbTab & "SelfPassage_MessagePerso = " & Convert.ToTxtBDD(_MessagePerso) & ", "
                ' IIf yields either the number or the text "Null". For example, _HoteId 12 gives
                ' "Hote_Id = 12", and _HoteId 0 gives "Hote_Id = Null".
                sql &= vbTab & "Hote_Id = " & IIf(_HoteId > 0, _HoteId, "Null") & ", "
                sql &= vbTab & "Jet_Id = " & IIf(_JetId > 0, _JetId, "Null") & ", "
                sql &= vbTab & "SelfPassage_Borne = " & _NumBorne & ", "
                ' A Boolean concatenated into a string becomes "True" or "False" in VB, which is
                ' the form this SQL relies on.
                sql &= vbTab & "SelfPassage_ForcagePossible = " & _ForcagePossible & ", "
                ' The last assignment has no trailing comma, so the WHERE clause follows directly.
                sql &= "   SelfPassage_ForcageLabel = " & Convert.ToTxtBDD(_ForcageLabel) & " "
                sql &= " WHERE SelfPassage_Id = " & iWebSelfPassageId

                Dim bOk As Boolean

                bOk = BDD.ExecuteUpdate(sql)
                If (bOk = False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            Else

                Dim ds As New DataSet
                Dim bOk As Boolean

                ' Reserves the row id before inserting. If this call fails, iWebSelfPassageId
                ' stays -1 and the next save tries the insert path again.
                bOk = BDD.ExecuteStoredProcedure("SELECT NextId('WEB_SelfPassage')", ds)
                If (bOk = False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' Stored before the INSERT runs, so from here on every later call takes the UPDATE
                ' branch, whatever the INSERT's outcome.
                iWebSelfPassageId = ds.Tables(0).Rows(0).Item(0)

                Dim sql As String
                sql = "  INSERT INTO WEB_SelfPassage "
                sql &= " ( "
                sql &= " SelfPassage_Id, "
                sql &= " Self_Id, "
                sql &= " SelfPassage_UpdateRequis, "
                sql &= " SelfPassage_InfoL1, "
                sql &= " SelfPassage_InfoL2, "
                sql &= " SelfPassage_InfoL3, "
                sql &= " SelfPassage_InfoL4, "
                sql &= " SelfPassage_InfoL5, "
                sql &= " SelfPassage_MessageL1, "
                sql &= " SelfPassage_MessageL2, "
                sql &= " SelfPassage_MessageL3, "
                sql &= " SelfPassage_MessagePerso, "
                sql &= " Hote_Id, "
                sql &= " Jet_Id, "
                sql &= " SelfPassage_Photo, "
                sql &= " SelfPassage_Borne, "
                sql &= " SelfPassage_ForcagePossible, "
                sql &= " SelfPassage_ForcageLabel "
                sql &= " ) "
                sql &= " VALUES ("
                sql &= iWebSelfPassageId & ", "
                ' Ties the row to fMain.iWebSelfId.
                sql &= fMain.iWebSelfId & ", "
                sql &= "True, "
                sql = sql & Convert.ToTxtBDD(_InfoL1) & ", "
                sql = sql & Convert.ToTxtBDD(_InfoL2) & ", "
                sql = sql & Convert.ToTxtBDD(_InfoL3) & ", "
                sql = sql & Convert.ToTxtBDD(_InfoL4) & ", "
                sql = sql & Convert.ToTxtBDD(_InfoL5) & ", "
                sql = sql & Convert.ToTxtBDD(_MessageL1) & ", "
                sql = sql & Convert.ToTxtBDD(IIf(lblMessageL2.Visible, _MessageL2, "")) & ", "
                sql = sql & Convert.ToTxtBDD(_MessageL3) & ", "
                sql = sql & Convert.ToTxtBDD(_MessagePerso) & ", "
                sql = sql & IIf(_HoteId > 0, _HoteId, "Null") & ", "
                sql &= IIf(_JetId > 0, _JetId, "Null") & ", "
                ' The photo column starts as Null. EnvoyerPhoto fills or clears it once the row
                ' exists.
                sql = sql & "Null, "
                sql = sql & _NumBorne & ", "
                sql = sql & _ForcagePossible & ", "
                sql = sql & Convert.ToTxtBDD(_ForcageLabel) & ") "

                bOk = BDD.ExecuteInsert(sql)
                If (bOk = False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            End If

            ' Runs after the insert or update so that EnvoyerPhoto's UPDATE has an existing row to
            ' target.
            If Not EnvoyerPhoto(_Photo) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("(SauveWebSelfPassage) " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

  End Function

  ''' <summary>
  ''' Skips the work when the path matches the last one sent. Otherwise it either sets the photo
  ''' column to Null or uploads the file's bytes through the :dataByte parameter. The new path is
  ''' remembered before the write, so a failed write is not retried for the same path.
  ''' </summary>
  Private Function EnvoyerPhoto(ByVal sFichierImage As String) As Boolean

        'Envoie la photo sur le web
        Dim sql As String

        ' Example: two saves in a row for the same person send the photo once. After Effacer the
        ' path is "", which differs from the previous file, so the column is set to Null.
        If sFichierImagePrecedent = sFichierImage Then Return True

        sFichierImagePrecedent = sFichierImage

        If Not IsPhotoAAfficher(sFichierImage) Then

            sql = "  UPDATE WEB_SelfPassage "
            sql &= " SET SelfPassage_Photo = null "
            sql &= " WHERE SelfPassage_Id = " & iWebSelfPassageId
            If BDD.ExecuteUpdate(sql) Then
                Return True
            Else
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Else

            sql = "  UPDATE WEB_SelfPassage "
            sql &= " SET SelfPassage_Photo = :dataByte "
            sql &= " WHERE SelfPassage_Id = " & iWebSelfPassageId

            If BDD.InsertBinaryData(sFichierImage, ":dataByte", sql) Then
                Return True
            Else
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        End If

  End Function

  ''' <summary>
  ''' Reads SelfPassage_CommandeWeb from this control's row, turning DBNull into "". A non-empty
  ''' value is cleared to Null, so each value is returned only once. If the clearing update fails,
  ''' "" is returned even though a value was read.
  ''' </summary>
  Public Function GetCommandeWeb() As String

        'Récupère l'id de la commande web
        If iWebSelfPassageId <= 0 Then Return ""

        Dim sql As String = ""

        dsCmdWeb.Clear()

        sql = " SELECT WEB_SelfPassage.SelfPassage_CommandeWeb "
        sql &= "FROM WEB_SelfPassage "
        sql &= " WHERE SelfPassage_Id = " & iWebSelfPassageId

        If BDD.ExecuteSelect(sql, "CmdWeb", dsCmdWeb) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If

        If dsCmdWeb.Tables("CmdWeb").Rows.Count > 0 Then

            Dim sReturn As String = Convert.SiDbNull(dsCmdWeb.Tables("CmdWeb").Rows(0).Item("SelfPassage_CommandeWeb"), Convert.RetourDbNull.Vide)

            If sReturn.Length > 0 Then

                'Remet l'id à vide
                sql = "  UPDATE WEB_SelfPassage "

                sql &= " SET SelfPassage_CommandeWeb = Null "
                sql &= " WHERE SelfPassage_Id = " & iWebSelfPassageId

                If BDD.ExecuteUpdate(sql) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return ""
                End If

            End If

            Return sReturn

        Else

            Return ""

        End If

  End Function

    ''' <summary>
    ''' Returns False when photos are disabled by configuration or when anything throws.
    ''' bSynchroFile is True only when all four configuration flags are true. In that case the path
    ''' must also be non-empty, start with "C:\" and exist. Otherwise the file only has to exist.
    ''' For example, with bSynchroFile True, an existing path such as \\host\share\p.jpg is
    ''' rejected.
    ''' </summary>
    Private Function IsPhotoAAfficher(ByVal sFichierImage As String) As Boolean

        Try

            If ConfigEVROTEC.Value("bSelfNePasAfficherPhoto", False) Then
                Return False
            End If

            Dim bSynchroFile As Boolean = IIf(ConfigEVROTEC.Value("bCheminReseau", False) AndAlso ConfigEVROTEC.Value("iModeSynchro", False) AndAlso ConfigEVROTEC.Value("bSemiTempsReel", False) AndAlso ConfigEVROTEC.Value("bNoSynchroRepas", False), True, False)

            ' AndAlso binds tighter than OrElse, so this reads as two alternatives, one for each
            ' value of bSynchroFile. File.Exists returns False for an empty or null path.
            If Not bSynchroFile AndAlso File.Exists(sFichierImage) OrElse _
                   bSynchroFile AndAlso sFichierImage.Length > 0 AndAlso sFichierImage.StartsWith("C:\") AndAlso File.Exists(sFichierImage) Then

                Return True

            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function
#End Region

  Private Sub Retailler()
    'Permet de modifier la géométrie des objets pour passer d'un affichage classique sur 640*480 à un affichage classique sur 1024*768

        On Error Resume Next   ' Surtout pour les noms de polices

        ' Large layout: the left column is 700 wide, the 5-pixel separator sits at 700, the
        ' right-column labels start at 715 with values at 770, and the photo is placed at 840.
        If _GrandeTaille Then
            Me.Height = 500
            lblInfoL1.Height = 110
            lblInfoL2.Height = 110
            lblInfoL3.Height = 30
            lblInfoL4.Height = 30
            lblInfoL5.Height = 30
            lblMessageL1.Height = 85
            lblMessageL2.Height = 95
            lblMessageL3.Height = 95
            lblTitreQualite.Height = 45
            lblQualite.Height = 45
            lblTitreMode.Height = 45
            lblMode.Height = 45
            lblTitreDivision.Height = 45
            lblDivision.Height = 45
            lblTitreCarte.Height = 45
            lblCarte.Height = 55
            pnlSeparateur.Height = 505
            cmdForcage.Height = 50
            imgPhoto.Height = 205
            lblInfoL1.Width = 700
            lblInfoL2.Width = 700
            lblMessageL1.Width = 700
            lblMessageL2.Width = 700
            lblMessageL3.Width = 700
            lblTitreQualite.Width = 55
            lblTitreDivision.Width = 55
            lblTitreMode.Width = 55
            lblTitreCarte.Width = 55
            pnlSeparateur.Width = 5
            cmdForcage.Width = 130
            imgPhoto.Width = 185
            lblInfoL1.Top = 0
            lblInfoL2.Top = 110
            lblInfoL3.Top = 205
            lblInfoL4.Top = 235
            lblInfoL5.Top = 265
            lblMessageL1.Top = 222
            lblMessageL2.Top = 308
            lblMessageL3.Top = 404
            lblTitreDivision.Top = 306
            lblDivision.Top = 305
            lblTitreQualite.Top = 351
            lblQualite.Top = 350
            lblTitreMode.Top = 396
            lblMode.Top = 395
            lblTitreCarte.Top = 451
            lblCarte.Top = 443
            pnlSeparateur.Top = 0
            cmdForcage.Top = 330
            imgPhoto.Top = 0
            lblInfoL1.Left = 3
            lblInfoL2.Left = 3
            lblInfoL3.Left = 715
            lblInfoL4.Left = 715
            lblInfoL5.Left = 715
            lblMessageL1.Left = 3
            lblMessageL2.Left = 0
            lblMessageL3.Left = 0
            lblTitreDivision.Left = 715
            lblDivision.Left = 770
            lblTitreQualite.Left = 715
            lblQualite.Left = 770
            lblTitreMode.Left = 715
            lblMode.Left = 770
            lblTitreCarte.Left = 715
            lblCarte.Left = 770
            pnlSeparateur.Left = 700
            cmdForcage.Left = 565
            imgPhoto.Left = 840
            lblInfoL1.Font = New Font(Font.FontFamily, 34, lblInfoL1.Font.Style)
            lblInfoL2.Font = New Font(Font.FontFamily, 34, lblInfoL2.Font.Style)
            lblInfoL3.Font = New Font(Font.FontFamily, 14, lblInfoL3.Font.Style)
            lblInfoL4.Font = New Font(Font.FontFamily, 14, lblInfoL4.Font.Style)
            lblInfoL5.Font = New Font(Font.FontFamily, 14, lblInfoL5.Font.Style)
            lblMessageL1.Font = New Font(Font.FontFamily, 26, lblMessageL1.Font.Style)
            lblMessageL2.Font = New Font(Font.FontFamily, 36, lblMessageL2.Font.Style)
            lblMessageL3.Font = New Font(Font.FontFamily, 34, lblMessageL3.Font.Style)
            lblTitreQualite.Font = New Font(Font.FontFamily, 9, lblTitreQualite.Font.Style)
            lblQualite.Font = New Font(Font.FontFamily, 14, lblQualite.Font.Style)
            lblTitreDivision.Font = New Font(Font.FontFamily, 9, lblTitreDivision.Font.Style)
            lblDivision.Font = New Font(Font.FontFamily, 18, lblDivision.Font.Style)
            lblTitreMode.Font = New Font(Font.FontFamily, 9, lblTitreMode.Font.Style)
            lblMode.Font = New Font(Font.FontFamily, 14, lblMode.Font.Style)
            lblTitreCarte.Font = New Font(Font.FontFamily, 9, lblTitreCarte.Font.Style)
            lblCarte.Font = New Font(Font.FontFamily, 18, lblCarte.Font.Style)
            txtMessagePerso.Font = New Font(Font.FontFamily, 22, lblCarte.Font.Style)
        Else
            Me.Height = 245
            lblInfoL1.Height = 60
            lblInfoL2.Height = 60
            lblInfoL3.Height = 30
            lblInfoL4.Height = 30
            lblInfoL5.Height = 30
            lblMessageL1.Height = 35
            lblMessageL2.Height = 45
            lblMessageL3.Height = 45
            lblTitreQualite.Height = 20
            lblQualite.Height = 20
            lblTitreMode.Height = 20
            lblMode.Height = 20
            lblTitreDivision.Height = 20
            lblDivision.Height = 20
            lblTitreCarte.Height = 20
            lblCarte.Height = 35
            pnlSeparateur.Height = 250
            cmdForcage.Height = 35
            imgPhoto.Height = 153
            lblInfoL1.Width = 700
            lblInfoL2.Width = 700
            lblInfoL3.Width = 175
            lblInfoL4.Width = 175
            lblInfoL5.Width = 175
            lblTitreQualite.Width = 50
            lblTitreDivision.Width = 55
            lblTitreMode.Width = 50
            lblTitreCarte.Width = 50
            pnlSeparateur.Width = 5
            cmdForcage.Width = 130
            imgPhoto.Width = 128
            lblInfoL1.Top = 0
            lblInfoL2.Top = 60
            lblInfoL3.Top = 30
            lblInfoL4.Top = 60
            lblInfoL5.Top = 90
            lblMessageL1.Top = 120
            lblMessageL2.Top = 155
            lblMessageL3.Top = 200
            lblTitreDivision.Top = 155
            lblDivision.Top = 155
            lblTitreQualite.Top = 175
            lblQualite.Top = 175
            lblTitreMode.Top = 195
            lblMode.Top = 195
            lblTitreCarte.Top = 220
            lblCarte.Top = 215
            pnlSeparateur.Top = 0
            cmdForcage.Top = 160
            imgPhoto.Top = 0
            lblInfoL1.Left = 3
            lblInfoL2.Left = 3
            lblInfoL3.Left = 715
            lblInfoL4.Left = 715
            lblInfoL5.Left = 715
            lblMessageL1.Left = 3
            lblMessageL2.Left = 0
            lblMessageL3.Left = 0
            lblTitreDivision.Left = 715
            lblDivision.Left = 770
            lblTitreQualite.Left = 715
            lblQualite.Left = 770
            lblTitreMode.Left = 715
            lblMode.Left = 770
            lblTitreCarte.Left = 715
            lblCarte.Left = 770
            pnlSeparateur.Left = 700
            cmdForcage.Left = 565
            imgPhoto.Left = 895
            lblInfoL1.Font = New Font(Font.FontFamily, 18, lblInfoL1.Font.Style)
            lblInfoL2.Font = New Font(Font.FontFamily, 17, lblInfoL2.Font.Style)
            lblInfoL3.Font = New Font(Font.FontFamily, 11, lblInfoL3.Font.Style)
            lblInfoL4.Font = New Font(Font.FontFamily, 11, lblInfoL4.Font.Style)
            lblInfoL5.Font = New Font(Font.FontFamily, 11, lblInfoL5.Font.Style)
            lblMessageL1.Font = New Font(Font.FontFamily, 14, lblMessageL1.Font.Style)
            lblMessageL2.Font = New Font(Font.FontFamily, 22, lblMessageL2.Font.Style)
            lblMessageL3.Font = New Font(Font.FontFamily, 20, lblMessageL3.Font.Style)
            lblTitreQualite.Font = New Font(Font.FontFamily, 8, lblTitreQualite.Font.Style)
            lblQualite.Font = New Font(Font.FontFamily, 10, lblQualite.Font.Style)
            lblTitreDivision.Font = New Font(Font.FontFamily, 8, lblTitreDivision.Font.Style)
            lblDivision.Font = New Font(Font.FontFamily, 12, lblDivision.Font.Style)
            lblTitreMode.Font = New Font(Font.FontFamily, 8, lblTitreMode.Font.Style)
            lblMode.Font = New Font(Font.FontFamily, 10, lblMode.Font.Style)
            lblTitreCarte.Font = New Font(Font.FontFamily, 8, lblTitreCarte.Font.Style)
            lblCarte.Font = New Font(Font.FontFamily, 12, lblCarte.Font.Style)
            txtMessagePerso.Font = New Font(Font.FontFamily, 14, lblCarte.Font.Style)
        End If

  End Sub
#End Region
End Class
