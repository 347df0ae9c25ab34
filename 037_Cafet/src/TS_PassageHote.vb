' Shows one host's passage on screen: their info lines, photo, loyalty points and a status line,
' plus buttons to cancel, force, resume the last passage or choose meal or extra. The parent form
' fills the properties, setting Sexe before Photo and HoteId last, because a positive HoteId shows
' the cancel button and raises StartPassage. It then calls one status method (AccesPermis,
' AccesRefuse, ValidationRefuse, PassageEnregistre and so on). Those methods recolour the message
' lines, show or hide the buttons according to _ForcagePossible, and raise the matching event back
' to the parent. Clear wipes what is displayed but keeps the stored field values and button
' states.
Option Explicit On


Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

Imports System.Drawing

Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Resources.ResourceManager
Imports System.Timers
Imports VELRELIA.Config.Config
Imports System.Runtime.InteropServices

Public Class TS_PassageHote
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Turns a meal usage code into its short label; the DernierPassage setter uses it to build the
    ''' resume button's caption.
    ''' </summary>
    Public rmUsageAbrev As New System.Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(VELRELIA.Ressources.Ressources).Assembly)


    ''' <summary>
    ''' Used by AlerteVisuelle: Afficher shows the alert image until something hides it, Cacher
    ''' hides it, and Automatique shows it and lets a timer hide it after 2000 ms.
    ''' </summary>
    Enum ModeAffichageAlerte
        Afficher
        Cacher
        Automatique
    End Enum

#Region " Déclaration des variables "

    ' Déclaration des variables
    Private tmrAlerte1 As System.Timers.Timer

    ''' <summary>
    ''' Raised through OnRepriseDernierPassage when the resume button is clicked, carrying the
    ''' stored _DernierPassage.
    ''' </summary>
    Public Delegate Sub RepriseDernierPassageHandler(ByVal sender As Object, ByVal e As RepriseDernierPassageEventArgs)
    Public Event RepriseDernierPassage As RepriseDernierPassageHandler
    ''' <summary>
    ''' Only assigned through DernierPassage, which ignores Nothing, so an earlier passage stays
    ''' stored when the caller passes Nothing.
    ''' </summary>
    Private _DernierPassage As LastPassage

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
    Private _Sexe As String
    ''' <summary>
    ''' A value of -1 means no establishment has been given yet.
    ''' </summary>
    Private _EtabId As Integer = -1
    ''' <summary>
    ''' The code treats HoteId &gt; 0 as an active host; Annuler_PerformClick puts this back to -1.
    ''' </summary>
    Private _HoteId As Integer = -1
    Private _Photo As String

    ''' <summary>
    ''' Set only by the Extra and Repas buttons while SelectExtraRepas waits; the Usage property
    ''' exposes it.
    ''' </summary>
    Private _Usage As VELRELIA.Global.Usage


    ''' <summary>
    ''' AccesPermis sets this to True and AccesRefuse sets it to False; Clear and the other status
    ''' methods leave it unchanged.
    ''' </summary>
    Private _IsAccesPermis As Boolean = False
    ''' <summary>
    ''' AccesRefuse and ValidationRefuse read this to decide whether to show the forcing button or
    ''' raise ForcageImpossible instead.
    ''' </summary>
    Private _ForcagePossible As Boolean = False

#End Region

#Region " Déclaration des Evènements "

    ''' <summary>
    ''' The flag is whatever the caller passed to Forcage_PerformClick; a mouse click on cmdForcage
    ''' always passes False.
    ''' </summary>
    Public Event Forcage_Click(ByVal CTRL_KeyDown As Boolean)
    Public Event Annuler_Click()
    Public Event SauvePassageOk()
    Public Event SupprPassageOk()
    Public Event AccesAutorise()
    Public Event AccesInterdit()
    Public Event StartPassage()
    Public Event ForcageImpossible()

#End Region

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

    Public Property DernierPassage As LastPassage
        Get
            Return _DernierPassage
        End Get
        Set(ByVal Value As LastPassage)
            ' Nothing is ignored, so both the field and the button keep their earlier state.
            If Value IsNot Nothing Then
                _DernierPassage = Value
                ' The resume button appears only when the passage's Passage flag is True.
                cmdRepriseDernierPassage.Visible = Value.Passage
                ' The meal is worked out from the current time, not from the passage's own time,
                ' so the caption names the meal that applies now.
                Dim usageRepas = VELRELIA.Global.Resto.GetRepas(VELRELIA.Global.Appli.appliCafet, Now)
                ' If GetRepas returns 0 the word "passage" is used instead of an abbreviation; the
                ' date uses the pattern "ddd dd MMM HH:mm" in the current culture, giving day
                ' name, day, month name and 24-hour time.
                cmdRepriseDernierPassage.Text = "Reprendre " & IIf(usageRepas <> 0, rmUsageAbrev.GetString(usageRepas).ToLower, "passage") & " du " & Value.DateHeure.ToString("ddd dd MMM HH:mm")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The InfoL and MessageL setters always make their label visible, even for an empty value;
    ''' only Clear hides them again.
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
            ' Hidden when empty, so setting "" removes the overlay and uncovers the info labels.
            txtMessagePerso.Visible = txtMessagePerso.Text <> ""
        End Set
    End Property


    Public Property Qualite() As String
        Get
            Return _Qualite
        End Get
        Set(ByVal Value As String)
            _Qualite = Value
            lblQualite.Text = Value
            ' VB string comparison treats Nothing as "", so both Nothing and "" hide the value
            ' label and its title.
            lblQualite.Visible = _Qualite <> ""
            lblTitreQualite.Visible = _Qualite <> ""

        End Set
    End Property

    Public Property Division() As String
        Get
            Return _Division
        End Get
        Set(ByVal Value As String)
            _Division = Value
            lblDivision.Text = Value
            lblDivision.Visible = _Division <> ""
            lblTitreDivision.Visible = _Division <> ""
        End Set
    End Property

    Public Property Mode() As String
        Get
            Return _Mode
        End Get
        Set(ByVal Value As String)
            _Mode = Value
            lblMode.Text = Value
            ' Visibility follows the label text, and the title label copies the value label's
            ' visibility.
            lblMode.Visible = lblMode.Text <> ""
            lblTitreMode.Visible = lblMode.Visible
        End Set
    End Property

    Public Property Carte() As String
        Get
            Return _Carte
        End Get
        Set(ByVal Value As String)
            _Carte = Value
            lblCarte.Text = Value
            ' Unlike Qualite and Division, the card number and its title stay visible even when
            ' empty.
            lblCarte.Visible = True
            lblTitreCarte.Visible = True
        End Set
    End Property

    Public Property Sexe() As String
        Get
            Return _Sexe
        End Get
        Set(ByVal Value As String)
            ' Only stored here; the Photo setter reads it to choose a silhouette, so it must be
            ' set before Photo.
            _Sexe = Value
        End Set
    End Property

    Public Property EtabId() As Integer
        Get
            Return _EtabId
        End Get
        Set(ByVal Value As Integer)
            _EtabId = Value
        End Set
    End Property

    Public Property HoteId() As Integer
        Get
            Return _HoteId
        End Get
        Set(ByVal Value As Integer)
            _HoteId = Value
            lblHoteId.Text = Value.ToString
            lblHoteId.Visible = True

            ' The cancel button is visible only for a positive id. This also controls whether
            ' Annuler_PerformClick can act.
            cmdAnnuler.Visible = (_HoteId > 0)
            If _HoteId > 0 Then
                ' Raised on every assignment of a positive id, even when the id is unchanged.
                RaiseEvent StartPassage()
            End If
        End Set
    End Property

    Public Property PointsFidelite As Integer
        Get
            ' The label is the only storage, so the value is parsed back from its text.
            Return VELRELIA.Conversion.Convert.ToInt(lblPointsFidelite.Text)
        End Get
        Set(ByVal Value As Integer)
            pnlPointsFidelite.Visible = True
            ' The Integer is converted to the label's text implicitly, since Option Strict is not
            ' on.
            lblPointsFidelite.Text = Value
        End Set
    End Property
    Public Property Photo() As String
        Get
            Return _Photo
        End Get
        Set(ByVal Value As String)
            _Photo = Value
            ' An exception while loading the image is swallowed; the picture box then stays
            ' visible with whatever image it held before.
            Try
                imgPhoto.Visible = True
                If IsPhotoAAfficher(Value) Then
                    imgPhoto.Image = New Bitmap(Value)
                Else
                    ' With no photo to show, the silhouette follows Sexe: "M" and "F" each get
                    ' one, and any other value hides the picture box.
                    If _Sexe = "M" Then
                        imgPhoto.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.silouettehomme.jpg")
                    ElseIf _Sexe = "F" Then
                        imgPhoto.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.silouettefemme.jpg")
                    Else
                        imgPhoto.Visible = False
                    End If
                End If

            Catch ex As Exception
            End Try
        End Set
    End Property
    Public ReadOnly Property Usage As String
        Get
            ' The Usage enum value is converted implicitly to String.
            Return _Usage
        End Get
    End Property

    Public ReadOnly Property IsAccesPermis As Boolean
        Get
            Return _IsAccesPermis
        End Get
    End Property

    Public Property ForcagePossible As Boolean
        Get
            Return _ForcagePossible
        End Get
        Set(ByVal Value As Boolean)
            _ForcagePossible = Value
        End Set
    End Property

    Private Sub cmdRepriseDernierPassage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRepriseDernierPassage.Click
        ' The button is hidden before the event is raised, so a second click cannot resend the
        ' same passage.
        cmdRepriseDernierPassage.Visible = False
        OnRepriseDernierPassage(New RepriseDernierPassageEventArgs(_DernierPassage))
    End Sub

    Private Sub TS_PassageHote_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        ' Only the font family follows the control; each listed label keeps its own size and
        ' style.
        lblInfoL1.Font = New Font(Me.Font.FontFamily, lblInfoL1.Font.Size, lblInfoL1.Font.Style)
        lblInfoL2.Font = New Font(Me.Font.FontFamily, lblInfoL2.Font.Size, lblInfoL2.Font.Style)
        lblTitreQualite.Font = New Font(Me.Font.FontFamily, lblTitreQualite.Font.Size, lblTitreQualite.Font.Style)
        lblQualite.Font = New Font(Me.Font.FontFamily, lblQualite.Font.Size, lblQualite.Font.Style)
        lblTitreDivision.Font = New Font(Me.Font.FontFamily, lblTitreDivision.Font.Size, lblTitreDivision.Font.Style)
        lblDivision.Font = New Font(Me.Font.FontFamily, lblDivision.Font.Size, lblDivision.Font.Style)
        lblTitreMode.Font = New Font(Me.Font.FontFamily, lblTitreMode.Font.Size, lblTitreMode.Font.Style)
        lblMode.Font = New Font(Me.Font.FontFamily, lblMode.Font.Size, lblMode.Font.Style)
        lblTitreCarte.Font = New Font(Me.Font.FontFamily, lblTitreCarte.Font.Size, lblTitreCarte.Font.Style)
        lblCarte.Font = New Font(Me.Font.FontFamily, lblCarte.Font.Size, lblCarte.Font.Style)
    End Sub

    Private Sub TS_PassageHote_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        '***************************************************************************
        'But       : Changer la couleur de fond du composant avec celle du contener
        'Paramétres: -
        'Retour    : -
        'Remarques : -
        '***************************************************************************

        ' Cette technique est utilisée car la propriété BackColor ne passe
        ' pas de la MDI vers les Child.


        lblMessageL2.Tag = lblMessageL2.BackColor
        ' The two controls' own colours are saved in Tag before the loop repaints every direct
        ' child, then restored, so their status colours survive a background change.
        txtMessagePerso.Tag = txtMessagePerso.BackColor
        ' changer la couleur de fond du composant
        Dim xChildControl As Object 'Control
        ' Declared as Object, so BackColor is set through late binding on each child.
        For Each xChildControl In Me.Controls
            xChildControl.BackColor = Me.BackColor
        Next

        lblMessageL2.BackColor = CType(lblMessageL2.Tag, System.Drawing.Color)
        txtMessagePerso.BackColor = CType(txtMessagePerso.Tag, System.Drawing.Color)
    End Sub

    Private Sub tmrAlerte1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Runs once for each Automatique alert: it hides the image, then stops and disposes the
        ' timer created in AlerteVisuelle.
        imgAlerte.Visible = False
        tmrAlerte1.Stop()
        tmrAlerte1.Dispose()
    End Sub

    Private Sub TS_PassageHote_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The height is pinned to 162 px whatever the designer or parent asks for; only the width
        ' can change.
        Me.Height = 162
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Annuler_PerformClick()
    End Sub
    Private Sub cmdForcage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdForcage.Click
        Forcage_PerformClick(False)
    End Sub

    Private Sub cmdExtra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExtra.Click
        ' Hiding cmdExtra is what ends the wait loop in SelectExtraRepas.
        _Usage = VELRELIA.Global.Usage.Extra
        cmdExtra.Visible = False
        cmdRepas.Visible = False
    End Sub

    Private Sub cmdRepas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRepas.Click
        ' The meal usage is the one GetRepas returns for the current time; hiding cmdExtra then
        ' releases SelectExtraRepas.
        _Usage = VELRELIA.Global.Resto.GetRepas(VELRELIA.Global.Appli.appliCafet, Now)
        cmdExtra.Visible = False
        cmdRepas.Visible = False
    End Sub

    Public Sub AccesPermis()
        Me.MessageL3 = rmMessage.GetString("acces_permis")
        lblMessageL2.Visible = False
        lblMessageL3.BackColor = System.Drawing.Color.Green
        lblMessageL3.ForeColor = System.Drawing.Color.White

        ' The flag and button state are set before AccesAutorise is raised, so handlers already
        ' see the new state.
        _IsAccesPermis = True
        cmdForcage.BringToFront()
        cmdForcage.Visible = False

        RaiseEvent AccesAutorise()
    End Sub

    Public Sub AccesRefuse()
        Me.MessageL3 = rmMessage.GetString("acces_refuse")
        lblMessageL2.BackColor = System.Drawing.Color.DarkCyan
        lblMessageL3.BackColor = System.Drawing.Color.Red
        lblMessageL3.ForeColor = System.Drawing.Color.White

        _IsAccesPermis = False
        cmdForcage.BringToFront()
        ' The forcing button is offered only when ForcagePossible was set beforehand.
        cmdForcage.Visible = _ForcagePossible

        If Not _ForcagePossible Then
            ' ForcageImpossible is raised before AccesInterdit, so handlers of the first event run
            ' before the refusal is announced.
            RaiseEvent ForcageImpossible()
        End If
        RaiseEvent AccesInterdit()
    End Sub

    Public Sub ArticleRefuse()
        ' Same colours as a refusal, but the access flag, the buttons and the events are left
        ' alone.
        Me.MessageL3 = rmMessage.GetString("article_refuse")
        lblMessageL2.BackColor = System.Drawing.Color.DarkCyan
        lblMessageL3.BackColor = System.Drawing.Color.Red
        lblMessageL3.ForeColor = System.Drawing.Color.White

    End Sub

    Public Sub AfficherCarteInconnue()
        ' Clear runs first, so the host details are wiped and only the red line-2 message and the
        ' persistent alert image remain.
        Me.Clear()

        Me.lblMessageL2.Text = rmMessage.GetString("carte_inconnue")
        Me.lblMessageL2.Visible = True
        Me.lblMessageL2.BackColor = System.Drawing.Color.Red
        Me.AlerteVisuelle(TS_PassageHote.ModeAffichageAlerte.Afficher)
        ' Clear removed the image, so the picture box shows up empty.
        Me.imgPhoto.Visible = True

    End Sub

    Public Sub AfficherDroitEtab()
        Me.Clear()

        Me.lblMessageL2.Text = rmMessage.GetString("etab_refuse")
        Me.lblMessageL2.Visible = True
        Me.lblMessageL2.BackColor = System.Drawing.Color.Red
        Me.AlerteVisuelle(TS_PassageHote.ModeAffichageAlerte.Afficher)
        Me.imgPhoto.Visible = True

    End Sub

    Public Sub AlerteVisuelle(ByVal ModeAffichage As TS_PassageHote.ModeAffichageAlerte)
        ' The alert image always sits at a fixed position (715, 3), whatever the control's width.
        imgAlerte.Top = 3
        imgAlerte.Left = 715
        Select Case ModeAffichage
            Case TS_PassageHote.ModeAffichageAlerte.Afficher
                imgAlerte.Visible = True

            Case TS_PassageHote.ModeAffichageAlerte.Cacher
                imgAlerte.Visible = False

            Case TS_PassageHote.ModeAffichageAlerte.Automatique
                imgAlerte.Visible = True

                ' A new timer is created on each Automatique call, and the field then points at
                ' the newest one.
                tmrAlerte1 = New System.Timers.Timer
                AddHandler tmrAlerte1.Elapsed, AddressOf tmrAlerte1_Elapsed
                tmrAlerte1.Interval = 2000
                tmrAlerte1.Start()

        End Select
    End Sub

    Public Sub Annuler_PerformClick()
        ' Acts only while the cancel button is visible and enabled, which in practice means a
        ' positive HoteId was set. Keyboard callers cannot cancel without a host.
        If cmdAnnuler.Visible AndAlso cmdAnnuler.Enabled Then
            ' The event is raised before the buttons are hidden, so handlers still see the
            ' pre-cancel button state.
            RaiseEvent Annuler_Click()
            cmdAnnuler.Visible = False
            cmdForcage.Visible = False
            cmdRepriseDernierPassage.Visible = False
            cmdExtra.Visible = False
            cmdRepas.Visible = False
            ' Written to the field directly, so the HoteId setter's label update and StartPassage
            ' event do not run.
            _HoteId = -1
        End If
    End Sub

    Public Sub Clear()
        lblInfoL1.Text = ""
        lblInfoL1.Visible = False
        lblInfoL2.Text = ""
        lblInfoL2.Visible = False

        lblInfoL3.Text = ""
        lblInfoL3.Visible = False

        lblInfoL4.Text = ""
        lblInfoL4.Visible = False

        lblInfoL5.Text = ""
        lblInfoL5.Visible = False

        lblMessageL1.Text = ""
        lblMessageL1.Visible = False

        lblMessageL2.Text = ""
        lblMessageL2.Visible = False
        lblMessageL2.BackColor = System.Drawing.Color.LimeGreen

        lblMessageL3.Text = ""
        lblMessageL3.Visible = False
        lblMessageL3.BackColor = lblMessageL1.BackColor
        lblMessageL3.ForeColor = System.Drawing.Color.Black

        txtMessagePerso.Text = ""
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

        lblHoteId.Text = ""
        lblHoteId.Visible = False

        imgPhoto.Image = Nothing
        imgPhoto.Visible = False

        pnlPointsFidelite.Visible = False
        lblPointsFidelite.Text = ""

        imgAlerte.Visible = False
    End Sub


    Public Sub Flash()
        ' The panel covers the whole control. Refresh forces an immediate paint because xWait then
        ' holds the thread before the panel is hidden again.
        pnlFlash.BackColor = System.Drawing.Color.DeepSkyBlue
        pnlFlash.Location = New System.Drawing.Point(0, 0)
        pnlFlash.Size = Me.Size
        pnlFlash.Refresh()

        pnlFlash.Visible = True
        VELRELIA.Environnement.Environnement.xWait(40)
        pnlFlash.Visible = False
        pnlFlash.Refresh()
    End Sub

    Public Sub Forcage_PerformClick(ByVal CTRL_KeyDown As Boolean)
        ' Same guard as Annuler_PerformClick: the button is hidden before the event is raised, so
        ' the forcing cannot be triggered twice.
        If cmdForcage.Visible AndAlso cmdForcage.Enabled Then
            cmdForcage.Visible = False
            cmdRepriseDernierPassage.Visible = False
            RaiseEvent Forcage_Click(CTRL_KeyDown)
        End If
    End Sub

    Public Sub ForcageInterdit()
        '***************************************************************************
        'But       : Afficher le message "FORCAGE INTERDIT"
        'Paramétres:
        'Retour    : -
        'Remarques : -
        '***************************************************************************

        ' Message sur la ligne 3
        Me.MessageL3 = rmMessage.GetString("forcage_interdit")

        ' Couleurs
        lblMessageL2.BackColor = System.Drawing.Color.DarkBlue
        ' Blue marks a forcing refusal, to set it apart from the red access and article refusals.
        lblMessageL3.BackColor = System.Drawing.Color.Blue
        lblMessageL3.ForeColor = System.Drawing.Color.White

    End Sub

    Public Sub HideBoutons()
        ' Each button's visibility is saved in its Tag so that RestoreBoutons can put it back.
        ' RestoreBoutons relies on HideBoutons having run first.
        cmdAnnuler.Tag = cmdAnnuler.Visible
        cmdForcage.Tag = cmdForcage.Visible
        cmdRepriseDernierPassage.Tag = cmdRepriseDernierPassage.Visible

        cmdAnnuler.Visible = False
        cmdForcage.Visible = False
        cmdRepriseDernierPassage.Visible = False
    End Sub


    Public Sub PassageEnregistre()
        ' A successful save hides every action button before SauvePassageOk is raised.
        Me.MessageL3 = rmMessage.GetString("passage_enregistre")
        lblMessageL2.Visible = False
        lblMessageL3.BackColor = System.Drawing.Color.Green
        lblMessageL3.ForeColor = System.Drawing.Color.White

        cmdAnnuler.Visible = False
        cmdForcage.Visible = False
        cmdRepriseDernierPassage.Visible = False

        RaiseEvent SauvePassageOk()
    End Sub

    Public Sub PassageSupprime()
        ' Same handling as PassageEnregistre, except that SupprPassageOk is raised.
        Me.MessageL3 = rmMessage.GetString("passage_supprime")
        lblMessageL2.Visible = False
        lblMessageL3.BackColor = System.Drawing.Color.Green
        lblMessageL3.ForeColor = System.Drawing.Color.White

        cmdAnnuler.Visible = False
        cmdForcage.Visible = False
        cmdRepriseDernierPassage.Visible = False

        RaiseEvent SupprPassageOk()
    End Sub

    Public Sub RestoreBoutons()
        ' Tag holds a Boolean saved by HideBoutons, which is converted back implicitly.
        cmdAnnuler.Visible = cmdAnnuler.Tag
        cmdForcage.Visible = cmdForcage.Tag
        cmdRepriseDernierPassage.Visible = cmdRepriseDernierPassage.Tag
    End Sub

    Public Sub ResetAccesPermis()
        lblMessageL3.Visible = False
        lblMessageL3.Text = ""
    End Sub
    Public Sub ResetAccesRefuse()
        lblMessageL3.Visible = False
        lblMessageL3.Text = ""
    End Sub
    Public Sub ResetArticleRefuse()
        lblMessageL3.Visible = False
        lblMessageL3.Text = ""
    End Sub
    Public Sub ResetPassageEnregistre()
        lblMessageL3.Visible = False
        lblMessageL3.Text = ""
    End Sub
    Public Sub ResetValidationRefuse()
        lblMessageL3.Visible = False
        lblMessageL3.Text = ""
    End Sub
    Public Sub ResetForcageInterdit()
        Me.lblMessageL3.Visible = False
        Me.lblMessageL3.Text = ""
    End Sub

    Public Sub SelectExtraRepas()
        ' Blocks the caller in a loop that pumps messages with DoEvents every 10 ms, until
        ' cmdExtra is hidden by a click on either button or by Annuler_PerformClick.
        cmdExtra.Visible = True
        cmdRepas.Visible = True

        Me.MessageL3 = "SELECTIONNEZ REPAS / EXTRA ..."
        lblMessageL2.BackColor = System.Drawing.Color.DarkCyan
        lblMessageL3.BackColor = System.Drawing.Color.Red
        lblMessageL3.ForeColor = System.Drawing.Color.White

        Dim dateRef As DateTime = DateTime.Now
        While cmdExtra.Visible
            System.Threading.Thread.Sleep(10)
            Application.DoEvents()
            ' Every 200 ms the two buttons swap White and WhiteSmoke, so they blink alternately;
            ' when the loop ends both are set back to WhiteSmoke.
            If DateTime.Now > dateRef.AddMilliseconds(200) Then
                dateRef = DateTime.Now
                If cmdExtra.BackColor = System.Drawing.Color.White Then
                    cmdExtra.BackColor = System.Drawing.Color.WhiteSmoke
                    cmdRepas.BackColor = System.Drawing.Color.White
                Else
                    cmdExtra.BackColor = System.Drawing.Color.White
                    cmdRepas.BackColor = System.Drawing.Color.WhiteSmoke
                End If
            End If
        End While
        cmdRepas.BackColor = System.Drawing.Color.WhiteSmoke
        cmdExtra.BackColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Public Sub ValidationRefuse()
        ' A variant of AccesRefuse: it leaves _IsAccesPermis alone, raises no AccesInterdit and
        ' also hides the resume button.
        Me.MessageL3 = "F8 pour Continuer"
        lblMessageL2.BackColor = System.Drawing.Color.DarkCyan
        lblMessageL3.BackColor = System.Drawing.Color.Red
        lblMessageL3.ForeColor = System.Drawing.Color.White

        cmdForcage.BringToFront()
        cmdForcage.Visible = _ForcagePossible
        cmdRepriseDernierPassage.Visible = False

        If Not _ForcagePossible Then
            RaiseEvent ForcageImpossible()
        End If

    End Sub

    Private Function IsPhotoAAfficher(ByVal sFichierImage As String) As Boolean
        Try
            ' When this configuration flag is True, no photo file is ever shown.
            If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCFTNePasAfficherPhoto", False) Then
                Return False
            ElseIf (VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminReseau", False) AndAlso VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) AndAlso VELRELIA.Global.Variables.ConfigEVROTEC.Value("bNoSynchroRepas", False)) = False AndAlso IO.File.Exists(sFichierImage) OrElse (sFichierImage.Length > 0 AndAlso sFichierImage.StartsWith("C:\") AndAlso IO.File.Exists(sFichierImage)) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' For example, with Nothing as the path, File.Exists returns False and the Length call
            ' then throws, which ends up here with False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overridable so that a derived control can act before, or instead of, raising the event.
    ''' </summary>
    Protected Overridable Sub OnRepriseDernierPassage(ByVal e As RepriseDernierPassageEventArgs)
        RaiseEvent RepriseDernierPassage(Me, e)
    End Sub

End Class
