' A popup form that shows one read-only weekly grid block per entry of Lecteurs, stacked top to
' bottom inside pnlLecteur. On Load it walks the keys of _Lecteurs and, for each one,
' GetPanelLecteur builds a 615x230 panel by calling, in turn, a title label, a TS_Grille filled
' from the matching _Grilles array, seven day labels and thirteen hour labels. Callers must assign
' both Lecteurs and Grilles, keyed by the same ids, before the form loads, because Load reads them
' directly. TitreHote has no field of its own and reads and writes lblTitreHote.Text.
Imports System.Collections.Generic
Imports VELRELIA.ControlsLook
Imports VELRELIA.Graphisme.Image
Imports System.Drawing.Color
Imports System.Windows.Forms.Panel
Imports System.Windows.Forms.Control
Imports System.Windows.Forms.Form
Imports VELRELIA.Database
Imports Infragistics.Win.Appearance
Imports Infragistics.Win.Misc


Public Class frmHoteRecapDroits
    Inherits Forms.PopupTS

    ''' <summary>
    ''' Keyed by id. Each value becomes the title text of one panel. The enumeration order of this
    ''' dictionary decides the vertical order of the panels.
    ''' </summary>
    Private _Lecteurs As Generic.Dictionary(Of Integer, String)
    ''' <summary>
    ''' Keyed by the same ids as _Lecteurs. Each array is handed unchanged to TS_Grille.Valeur.
    ''' Every key of _Lecteurs must also be present here, or Item throws KeyNotFoundException during
    ''' Load.
    ''' </summary>
    Private _Grilles As Generic.Dictionary(Of Integer, String())

    ''' <summary>
    ''' The setter stores the caller's dictionary reference. Load reads it later, so entries added
    ''' to it before the form loads are still drawn.
    ''' </summary>
    Public Property Lecteurs() As Generic.Dictionary(Of Integer, String)
        Get
            Return _Lecteurs
        End Get
        Set(ByVal value As Generic.Dictionary(Of Integer, String))
            _Lecteurs = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the reference in the same way as Lecteurs. It is only read in Load, by the
    ''' keys taken from _Lecteurs, so any extra keys here are ignored.
    ''' </summary>
    Public Property Grilles() As Generic.Dictionary(Of Integer, String())
        Get
            Return _Grilles
        End Get
        Set(ByVal value As Generic.Dictionary(Of Integer, String()))
            _Grilles = value
        End Set
    End Property

    ''' <summary>
    ''' Maps straight onto the label text, so it can be set before or after the form is shown.
    ''' </summary>
    Public Property TitreHote() As String
        Get
            Return lblTitreHote.Text
        End Get
        Set(ByVal value As String)
            lblTitreHote.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Builds every panel once, when the form loads. If _Lecteurs or _Grilles is Nothing, a
    ''' NullReferenceException is raised here. An empty _Lecteurs leaves pnlLecteur with no panels.
    ''' </summary>
    Private Sub frmHoteRecapDroits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loads the form icon from an embedded resource through GetFromRessource.
        Me.Image = GetFromRessource("VELRELIA.Ressources.acces2.png")
        ' j is never assigned before the loop and starts at the Integer default of 0, so the first
        ' panel sits at Top = 10.
        Dim i, j As Integer
        Dim LePanel As Panel

        ' i is the loop variable that takes each id in turn. The same i supplies the title text
        ' from _Lecteurs and the grid values from _Grilles.
        For Each i In _Lecteurs.Keys
            LePanel = GetPanelLecteur(i, _Lecteurs.Item(i), _Grilles.Item(i))
            LePanel.Left = 10
            ' Each panel is 230 high, so the step is 240: j = 0 gives Top 10, j = 1 gives 250 and
            ' j = 2 gives 490. This leaves a 10-pixel gap between panels.
            LePanel.Top = 10 + (LePanel.Height + 10) * j
            pnlLecteur.Controls.Add(LePanel)
            j = j + 1
        Next

    End Sub

    ''' <summary>
    ''' The form holds no state to save, so closing it only discards the panels built in Load.
    ''' </summary>
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts together the block for one id. The panel Name and every child Name end with _LecteurId,
    ''' which keeps names distinct across panels on the same form. The four Set calls run in a fixed
    ''' order, and each one appends its controls to the panel's Controls collection.
    ''' </summary>
    Private Function GetPanelLecteur(ByVal _LecteurId As Integer, ByVal _LecteurLib As String, ByVal _Grille As String()) As Panel

        Dim pnlGrille = New Panel

        pnlGrille.BorderStyle = BorderStyle.None
        pnlGrille.Name = "pnlGrille" & _LecteurId
        ' Load computes the vertical spacing from this height (Height + 10). The 230 height fits
        ' the day labels, which end at y 215, and the grid, which ends at y 218.
        pnlGrille.Size = New System.Drawing.Size(615, 230)
        pnlGrille.TabIndex = 0
        SetTitreLecteur(pnlGrille, _LecteurId, _LecteurLib)
        SetGrilleLecteur(pnlGrille, _LecteurId, _Grille)
        SetLabelJours(pnlGrille, _LecteurId)
        SetLabelHeures(pnlGrille, _LecteurId)

        Return pnlGrille
    End Function

    ''' <summary>
    ''' Places the title in the top-left corner at (3,1), above the hour labels that start at y 21.
    ''' The label is 250 wide, so the title uses that width at most.
    ''' </summary>
    Private Sub SetTitreLecteur(ByRef _pnlGrille As Panel, ByVal _LecteurId As Integer, ByVal _LecteurLib As String)
        Dim LeLabel As New Label

        LeLabel.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold)
        LeLabel.Location = New System.Drawing.Point(3, 1)
        LeLabel.Name = "lblTitreLecteur" & _LecteurId
        LeLabel.Size = New System.Drawing.Size(250, 18)
        LeLabel.TabIndex = 0
        LeLabel.Text = _LecteurLib

        _pnlGrille.Controls.Add(LeLabel)

    End Sub

    ''' <summary>
    ''' Adds the read-only schedule grid. NbMinuteSection 15 times NbSections 96 gives 1440 minutes
    ''' from a BeginTime of 00:00, the same span that SetLabelHeures marks as 0h to 24h. NbJours 7
    ''' matches the seven rows labelled by SetLabelJours.
    ''' </summary>
    Private Sub SetGrilleLecteur(ByRef _pnlGrille As Panel, ByVal _LecteurId As Integer, ByVal _Grille As String())

        Dim grille As New TS_Grille

        grille.BeginTime = "00:00"
        grille.BoutonVisible = False
        ' With Enabled False, WinForms passes no user input to the grid. The grid therefore only
        ' displays _Grille.
        grille.Enabled = False
        ' (62,44) puts the grid to the right of the day labels, which span x 8 to 64, and just
        ' below the hour labels, which span y 21 to 45.
        grille.Location = New Point(62, 44)
        grille.Name = "Grille" & _LecteurId
        grille.NbJours = 7
        grille.NbMinuteSection = 15
        grille.NbSections = 96
        grille.Regroupements = 4
        ' A width of 527 over 24 hours gives about 44 pixels per 2 hours. SetLabelHeures uses this
        ' 44-pixel pitch to place its labels.
        grille.Size = New System.Drawing.Size(527, 174)
        grille.SpaceGroup = 2
        grille.SpaceJour = 2
        grille.TabIndex = 0
        ' The array is passed as received. How its strings are read depends on TS_Grille.
        grille.Valeur = _Grille
        ' Seven entries, one for each of the NbJours rows.
        grille.ZoneValide = New String() {"", "", "", "", "", "", ""}

        _pnlGrille.Controls.Add(grille)

    End Sub

    ''' <summary>
    ''' Adds one label per row of the grid at x 8, from Monday at y 47 down to Sunday at y 197, in
    ''' 25-pixel steps. Seven steps of 25 roughly cover the grid's 174-pixel height starting at y
    ''' 44, so each label stays beside its row.
    ''' </summary>
    Private Sub SetLabelJours(ByRef _pnlGrille As Panel, ByVal _Lecteur_Id As Integer)

        Dim lblTitreGrilleLun As New UltraLabel
        Dim lblTitreGrilleMar As New UltraLabel
        Dim lblTitreGrilleMer As New UltraLabel
        Dim lblTitreGrilleJeu As New UltraLabel
        Dim lblTitreGrilleVen As New UltraLabel
        Dim lblTitreGrilleSam As New UltraLabel
        Dim lblTitreGrilleDim As New UltraLabel


        'lblTitreGrilleLun
        lblTitreGrilleLun.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrilleLun.Location = New System.Drawing.Point(8, 47)
        ' The id suffix keeps these names distinct from the labels of other panels.
        lblTitreGrilleLun.Name = "lblTitreGrilleLun" & _Lecteur_Id
        lblTitreGrilleLun.Size = New System.Drawing.Size(56, 18)
        lblTitreGrilleLun.TabIndex = 0
        lblTitreGrilleLun.Text = "Lundi"
        'lblTitreGrilleMar
        lblTitreGrilleMar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrilleMar.Location = New System.Drawing.Point(8, 72)
        lblTitreGrilleMar.Name = "lblTitreGrilleMar" & _Lecteur_Id
        lblTitreGrilleMar.Size = New System.Drawing.Size(56, 18)
        lblTitreGrilleMar.TabIndex = 0
        lblTitreGrilleMar.Text = "Mardi"
        'lblTitreGrilleMer
        lblTitreGrilleMer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrilleMer.Location = New System.Drawing.Point(8, 97)
        lblTitreGrilleMer.Name = "lblTitreGrilleMer" & _Lecteur_Id
        lblTitreGrilleMer.Size = New System.Drawing.Size(56, 18)
        lblTitreGrilleMer.TabIndex = 0
        lblTitreGrilleMer.Text = "Mercredi"
        'lblTitreGrilleJeu
        lblTitreGrilleJeu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrilleJeu.Location = New System.Drawing.Point(8, 122)
        lblTitreGrilleJeu.Name = "lblTitreGrilleJeu" & _Lecteur_Id
        lblTitreGrilleJeu.Size = New System.Drawing.Size(56, 18)
        lblTitreGrilleJeu.TabIndex = 0
        lblTitreGrilleJeu.Text = "Jeudi"
        'lblTitreGrilleVen
        lblTitreGrilleVen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrilleVen.Location = New System.Drawing.Point(8, 147)
        lblTitreGrilleVen.Name = "lblTitreGrilleVen" & _Lecteur_Id
        lblTitreGrilleVen.Size = New System.Drawing.Size(56, 18)
        lblTitreGrilleVen.TabIndex = 0
        lblTitreGrilleVen.Text = "Vendredi"
        'lblTitreGrilleSam
        lblTitreGrilleSam.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrilleSam.Location = New System.Drawing.Point(8, 172)
        lblTitreGrilleSam.Name = "lblTitreGrilleSam" & _Lecteur_Id
        lblTitreGrilleSam.Size = New System.Drawing.Size(56, 18)
        lblTitreGrilleSam.TabIndex = 0
        lblTitreGrilleSam.Text = "Samedi"
        'lblTitreGrilleDim
        lblTitreGrilleDim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrilleDim.Location = New System.Drawing.Point(8, 197)
        lblTitreGrilleDim.Name = "lblTitreGrilleDim" & _Lecteur_Id
        lblTitreGrilleDim.Size = New System.Drawing.Size(56, 18)
        lblTitreGrilleDim.TabIndex = 0
        lblTitreGrilleDim.Text = "Dimanche"


        ' Labels are added in Monday-to-Sunday order, which is the same top-to-bottom order as
        ' their Y positions.
        _pnlGrille.Controls.Add(lblTitreGrilleLun)
        _pnlGrille.Controls.Add(lblTitreGrilleMar)
        _pnlGrille.Controls.Add(lblTitreGrilleMer)
        _pnlGrille.Controls.Add(lblTitreGrilleJeu)
        _pnlGrille.Controls.Add(lblTitreGrilleVen)
        _pnlGrille.Controls.Add(lblTitreGrilleSam)
        _pnlGrille.Controls.Add(lblTitreGrilleDim)

    End Sub

    ''' <summary>
    ''' Adds 13 hour labels, 0h to 24h every 2 hours, along y 21 above the grid. Most step 44 pixels
    ''' apart: 2h at 97, 4h at 141, 6h at 185 and 8h at 229. 0h (50), 10h (269) and 24h (575) are
    ''' placed apart from that step, and the wider two-digit labels are 26 or 27 pixels wide instead
    ''' of 18.
    ''' </summary>
    Private Sub SetLabelHeures(ByRef _pnlGrille As Panel, ByVal _LecteurId As Integer)

        ' appGras0 is shared by the 0h, 12h and 24h labels, and app by all the others. Changing
        ' either instance after this point changes every label that uses it.
        Dim appGras0 As New Infragistics.Win.Appearance()
        appGras0.ForeColor = System.Drawing.Color.Blue
        appGras0.TextHAlignAsString = "Center"
        Dim app As New Infragistics.Win.Appearance()
        app.TextHAlignAsString = "Center"

        Dim lblTitreGrille0 As New UltraLabel
        Dim lblTitreGrille2 As New UltraLabel
        Dim lblTitreGrille4 As New UltraLabel
        Dim lblTitreGrille6 As New UltraLabel
        Dim lblTitreGrille8 As New UltraLabel
        Dim lblTitreGrille10 As New UltraLabel
        Dim lblTitreGrille12 As New UltraLabel
        Dim lblTitreGrille14 As New UltraLabel
        Dim lblTitreGrille16 As New UltraLabel
        Dim lblTitreGrille18 As New UltraLabel
        Dim lblTitreGrille20 As New UltraLabel
        Dim lblTitreGrille22 As New UltraLabel
        Dim lblTitreGrille24 As New UltraLabel

        'lblTitreGrille0
        lblTitreGrille0.Appearance = appGras0
        ' Bold, together with the blue appGras0, sets 0h apart from the regular hour labels. The
        ' same pairing is used for 12h and 24h.
        lblTitreGrille0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille0.Location = New System.Drawing.Point(50, 21)
        lblTitreGrille0.Name = "lblTitreGrille0" & _LecteurId
        lblTitreGrille0.Size = New System.Drawing.Size(27, 24)
        lblTitreGrille0.TabIndex = 0
        lblTitreGrille0.Text = "0h |"
        'lblTitreGrille2
        lblTitreGrille2.Appearance = app
        lblTitreGrille2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille2.Location = New System.Drawing.Point(97, 21)
        lblTitreGrille2.Name = "lblTitreGrille2" & _LecteurId
        lblTitreGrille2.Size = New System.Drawing.Size(18, 24)
        lblTitreGrille2.TabIndex = 0
        lblTitreGrille2.Text = "2h |"
        'lblTitreGrille4
        lblTitreGrille4.Appearance = app
        lblTitreGrille4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille4.Location = New System.Drawing.Point(141, 21)
        lblTitreGrille4.Name = "lblTitreGrille4" & _LecteurId
        lblTitreGrille4.Size = New System.Drawing.Size(18, 24)
        lblTitreGrille4.TabIndex = 0
        lblTitreGrille4.Text = "4h |"
        'lblTitreGrille6
        lblTitreGrille6.Appearance = app
        lblTitreGrille6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille6.Location = New System.Drawing.Point(185, 21)
        lblTitreGrille6.Name = "lblTitreGrille6" & _LecteurId
        lblTitreGrille6.Size = New System.Drawing.Size(18, 24)
        lblTitreGrille6.TabIndex = 0
        lblTitreGrille6.Text = "6h |"
        'lblTitreGrille8
        lblTitreGrille8.Appearance = app
        lblTitreGrille8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille8.Location = New System.Drawing.Point(229, 21)
        lblTitreGrille8.Name = "lblTitreGrille8" & _LecteurId
        lblTitreGrille8.Size = New System.Drawing.Size(18, 24)
        lblTitreGrille8.TabIndex = 0
        lblTitreGrille8.Text = "8h |"
        'lblTitreGrille10
        lblTitreGrille10.Appearance = app
        lblTitreGrille10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille10.Location = New System.Drawing.Point(269, 21)
        lblTitreGrille10.Name = "lblTitreGrille10" & _LecteurId
        lblTitreGrille10.Size = New System.Drawing.Size(26, 24)
        lblTitreGrille10.TabIndex = 0
        lblTitreGrille10.Text = "10h |"
        'lblTitreGrille12
        lblTitreGrille12.Appearance = appGras0
        lblTitreGrille12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille12.Location = New System.Drawing.Point(313, 21)
        lblTitreGrille12.Name = "lblTitreGrille12" & _LecteurId
        lblTitreGrille12.Size = New System.Drawing.Size(26, 24)
        lblTitreGrille12.TabIndex = 0
        lblTitreGrille12.Text = "12h |"
        'lblTitreGrille14
        lblTitreGrille14.Appearance = app
        lblTitreGrille14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille14.Location = New System.Drawing.Point(357, 21)
        lblTitreGrille14.Name = "lblTitreGrille14" & _LecteurId
        lblTitreGrille14.Size = New System.Drawing.Size(26, 24)
        lblTitreGrille14.TabIndex = 0
        lblTitreGrille14.Text = "14h |"
        'lblTitreGrille16
        lblTitreGrille16.Appearance = app
        lblTitreGrille16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille16.Location = New System.Drawing.Point(401, 21)
        lblTitreGrille16.Name = "lblTitreGrille16" & _LecteurId
        lblTitreGrille16.Size = New System.Drawing.Size(26, 24)
        lblTitreGrille16.TabIndex = 0
        lblTitreGrille16.Text = "16h |"
        'lblTitreGrille18
        lblTitreGrille18.Appearance = app
        lblTitreGrille18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille18.Location = New System.Drawing.Point(445, 21)
        lblTitreGrille18.Name = "lblTitreGrille18" & _LecteurId
        lblTitreGrille18.Size = New System.Drawing.Size(26, 24)
        lblTitreGrille18.TabIndex = 0
        lblTitreGrille18.Text = "18h |"
        'lblTitreGrille20
        lblTitreGrille20.Appearance = app
        lblTitreGrille20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille20.Location = New System.Drawing.Point(489, 21)
        lblTitreGrille20.Name = "lblTitreGrille20" & _LecteurId
        lblTitreGrille20.Size = New System.Drawing.Size(26, 24)
        lblTitreGrille20.TabIndex = 0
        lblTitreGrille20.Text = "20h |"
        'lblTitreGrille22
        lblTitreGrille22.Appearance = app
        lblTitreGrille22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille22.Location = New System.Drawing.Point(533, 21)
        lblTitreGrille22.Name = "lblTitreGrille22" & _LecteurId
        lblTitreGrille22.Size = New System.Drawing.Size(26, 24)
        lblTitreGrille22.TabIndex = 0
        lblTitreGrille22.Text = "22h |"
        'lblTitreGrille24
        lblTitreGrille24.Appearance = appGras0
        lblTitreGrille24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitreGrille24.Location = New System.Drawing.Point(575, 21)
        lblTitreGrille24.Name = "lblTitreGrille24" & _LecteurId
        lblTitreGrille24.Size = New System.Drawing.Size(27, 24)
        lblTitreGrille24.TabIndex = 0
        lblTitreGrille24.Text = "24h |"


        ' Labels are added in hour order, matching their left-to-right X positions.
        _pnlGrille.Controls.Add(lblTitreGrille0)
        _pnlGrille.Controls.Add(lblTitreGrille2)
        _pnlGrille.Controls.Add(lblTitreGrille4)
        _pnlGrille.Controls.Add(lblTitreGrille6)
        _pnlGrille.Controls.Add(lblTitreGrille8)
        _pnlGrille.Controls.Add(lblTitreGrille10)
        _pnlGrille.Controls.Add(lblTitreGrille12)
        _pnlGrille.Controls.Add(lblTitreGrille14)
        _pnlGrille.Controls.Add(lblTitreGrille16)
        _pnlGrille.Controls.Add(lblTitreGrille18)
        _pnlGrille.Controls.Add(lblTitreGrille20)
        _pnlGrille.Controls.Add(lblTitreGrille22)
        _pnlGrille.Controls.Add(lblTitreGrille24)

    End Sub

End Class
