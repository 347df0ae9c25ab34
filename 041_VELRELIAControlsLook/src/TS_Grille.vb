''' <summary>
''' Controle qui permet de saisir et d'afficher une information tous les minutes.
''' </summary>
Public Class TS_Grille
    ''' <summary>
    ''' Outline of every segment rectangle. InitSection rebuilds it on each call, and OnPaint
    ''' strokes it to draw the grid lines. When InitSection skips the layout, it stays empty.
    ''' </summary>
    Private gp As System.Drawing.Drawing2D.GraphicsPath
    ''' <summary>
    ''' Region built from gp by InitSection after each layout pass.
    ''' </summary>
    Private rgn As Region
    ''' <summary>
    ''' Segments' BackColor is set to one of these brushes to match their state. OnPaint picks its
    ''' colours from Etat instead, and only uses BrushInactif directly.
    ''' </summary>
    Private BrushOn As Brush = Brushes.MediumSeaGreen
    Private BrushOff As Brush = Brushes.IndianRed
    Private BrushInactif As Brush = Brushes.White
    ''' <summary>
    ''' BackColor is compared by reference (Is) against BrushSelect to find segments inside the
    ''' current drag selection. OnPaint draws those in blue, and OnMouseUp flips their state.
    ''' </summary>
    Private BrushSelect As Brush = SystemBrushes.Highlight

    ''' <summary>
    ''' Declared without a type, so it holds the Segment(,) array built by InitSection and is
    ''' indexed (row, section) through late binding. It is Nothing until InitSection has laid out
    ''' segments at least once, and AffectValeur, OnPaint and the mouse handlers index it directly.
    ''' </summary>
    Private Sections = Nothing
    ''' <summary>
    ''' Set by a left press on an active segment and cleared by the left release; OnMouseMove only
    ''' grows or shrinks the selection while it is True.
    ''' </summary>
    Private bDown As Boolean = False
    ''' <summary>
    ''' Row (iY) and section (iX) of the selection's moving corner. Both start at -1, which the
    ''' range check in OnMouseMove rejects.
    ''' </summary>
    Private iX As Integer = -1
    Private iY As Integer = -1
    ''' <summary>
    ''' Row and section where the press started; the drag loops toggle every segment between this
    ''' point and the moving corner.
    ''' </summary>
    Private iXInit As Integer = -1
    Private iYInit As Integer = -1
    ''' <summary>
    ''' Column or row the corner was last stepped to. The drag loops compare it with the start
    ''' position to tell whether a step moves back toward the start.
    ''' </summary>
    Private iXMax As Integer = -1
    Private iYMax As Integer = -1
    ''' <summary>
    ''' Press point and latest pointer point, in client coordinates, for the XOR rubber-band frame.
    ''' The frame is erased by drawing the same rectangle again, so Xend/Yend must still hold the
    ''' last drawn corner at that moment.
    ''' </summary>
    Private Xstart As Integer
    Private Ystart As Integer
    Private Xend As Integer
    Private Yend As Integer

    ''' <summary>
    ''' Représente l'heure / minute de début du graphique (HH:mm).Si le champ est vide ou si le format n'est pas respecté, l'affichage du label ne sera pas visible
    ''' </summary>
    <System.ComponentModel.Description("Représente l'heure / minute de début du graphique (HH:mm)." & _
        "Si le champ est vide ou si le format n'est pas respecté, l'affichage du label ne sera pas visible")> _
    Public Property BeginTime As String
        Get
            Return _BeginTime
        End Get
        Set(ByVal value As String)
            ' The value is not checked here. OnMouseMove tests IsDate before using it, so an
            ' unparsable value only turns the tooltip off.
            _BeginTime = value
        End Set
    End Property

    ''' <summary>
    ''' Nombre de ligne (Jour par exemple)
    ''' </summary>
    Public Property NbJours As Integer
        Get
            Return _NbJours
        End Get
        Set(ByVal value As Integer)
            _NbJours = value
            ' ReDim Preserve keeps the existing row strings. New rows start as Nothing and are set
            ' to empty strings below; AffectValeur treats an empty zone string as all sections
            ' valid, because VB compares "" as equal to Nothing.
            ReDim Preserve Me._ZoneValide(_NbJours - 1)
            ReDim Preserve Me._Valeur(_NbJours - 1)
            For i As Integer = 0 To _NbJours - 1
                If Me._ZoneValide(i) Is Nothing Then Me._ZoneValide(i) = ""
                If Me._Valeur(i) Is Nothing Then Me._Valeur(i) = ""
            Next
            ' Rebuilds Sections with the new row count. Segment states are not recomputed here.
            InitSection()
        End Set
    End Property

    ''' <summary>
    ''' Nombre de segment par ligne
    ''' </summary>
    Public Property NbSections As Integer
        Get
            Return _NbSections
        End Get
        Set(ByVal value As Integer)
            _NbSections = value
            ' Only the layout is rebuilt. The existing Valeur and ZoneValide strings keep their
            ' length and are read by position.
            InitSection()
        End Set
    End Property

    ''' <summary>
    ''' Nombre de minutes d'une section
    ''' </summary>
    <System.ComponentModel.Description("Nombre de minutes d'une section")> _
    Public Property NbMinuteSection As Integer
        Get
            Return _NbMinuteSection
        End Get
        Set(ByVal value As Integer)
            ' Used only for the tooltip: section i starts NbMinuteSection * i minutes after
            ' BeginTime, so no relayout is needed.
            _NbMinuteSection = value
        End Set
    End Property

    ''' <summary>
    ''' Regroupements des segemnts (0 = Aucun)
    ''' </summary>
    Public Property Regroupements As Integer
        Get
            Return _Regroupements
        End Get
        Set(ByVal value As Integer)
            ' The number of sections per visual group. InitSection lays out the grid only while
            ' this is below NbSections; otherwise Sections and the buttons keep their previous
            ' layout.
            _Regroupements = value
            InitSection()
        End Set
    End Property

    ''' <summary>
    ''' Espace entre chaque groupe (en pixel)
    ''' </summary>
    Public Property SpaceGroup As Integer
        Get
            Return _SpaceGroup
        End Get
        Set(ByVal value As Integer)
            _SpaceGroup = value
            InitSection()
        End Set
    End Property

    ''' <summary>
    ''' Espace entre chaque jour_ (en pixel)
    ''' </summary>
    Public Property SpaceJour As Integer
        Get
            Return _SpaceJour
        End Get
        Set(ByVal value As Integer)
            _SpaceJour = value
            InitSection()
        End Set
    End Property

    ''' <summary>
    ''' Affiche ou masque automatiquement des bouton afin de pouvoir désactiver ou activer l'ensemble des charactères
    ''' </summary>
    Public Property BoutonVisible As Boolean
        Get
            Return _BoutonVisible
        End Get
        Set(ByVal value As Boolean)
            _BoutonVisible = value
            ' The panel is shown or hidden before the relayout, because InitSection reserves room
            ' for it and PosBoutons only builds buttons while it is visible.
            pnlBouton.Visible = _BoutonVisible
            InitSection()
        End Set
    End Property

    ''' <summary>
    ''' Indique les zones valides dans laquelle on peut sélectionner une information (la place des 1).
    ''' Si aucune information n'est rentré, cela signifie que toutes les zones sont valides.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property ZoneValide As String()
        Get
            Return _ZoneValide
        End Get
        Set(ByVal value As String())
            ' The array must have at least NbJours entries, because AffectValeur indexes rows 0 to
            ' NbJours-1 and recolours the whole grid.
            _ZoneValide = value
            AffectValeur()
        End Set
    End Property
    ''' <summary>
    ''' Indique les zones valides dans laquelle on peut sélectionner une information (la place des 1).
    ''' Si aucune information n'est rentré, cela signifie que toutes les zones sont valides.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property ZoneValide(ByVal IndexJour As Integer) As String
        Get
            Return _ZoneValide(IndexJour)
        End Get
        Set(ByVal value As String)
            ' Changing a single row still recomputes every segment.
            _ZoneValide(IndexJour) = value
            AffectValeur()
        End Set
    End Property


    ''' <summary>
    ''' Valeur contenu par jour
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property Valeur As String()
        Get
            Return _Valeur
        End Get
        Set(ByVal value As String())
            ' Each row string is read through IsBitTrue at 1-based positions. OnMouseUp writes it
            ' back as one '1' or '0' character per section.
            _Valeur = value
            AffectValeur()
        End Set
    End Property
    ''' <summary>
    ''' Valeur contenu par jour
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property Valeur(ByVal IndexJour As Integer) As String
        Get
            Return _Valeur(IndexJour)
        End Get
        Set(ByVal value As String)
            _Valeur(IndexJour) = value
            AffectValeur()
        End Set
    End Property


    ''' <summary>
    ''' Defaults: one row, one section, 5-minute sections starting at 08:00, and Regroupements 0.
    ''' </summary>
    Private _BeginTime As String = "08:00", _NbJours As Integer = 1, _NbSections As Integer = 1, _NbMinuteSection As Integer = 5, _Regroupements As Integer
    Private _SpaceGroup As Integer = 2, _SpaceJour As Integer = 2, _BoutonVisible As Boolean = False
    ''' <summary>
    ''' Field initializers run in declaration order, so _NbJours is already 1 here and both arrays
    ''' start with one slot.
    ''' </summary>
    Private _ZoneValide(_NbJours - 1) As String
    Private _Valeur(_NbJours - 1) As String

    Private Sub TS_Grille_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' User painting with double buffering, so the repeated whole-grid Invalidate calls made
        ' during a drag flicker less.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub
    Private Sub TS_Grille_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Segment sizes come from the control size, so every resize rebuilds the layout and the
        ' buttons.
        InitSection()
    End Sub

    Private Sub cmdAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The button's Tag holds its row index, set in PosBoutons. The row becomes NbSections '1'
        ' characters, and AffectValeur still leaves segments outside ZoneValide inactive.
        _Valeur(CType(CType(sender, Button).Tag, Integer)) = New String("1"c, _NbSections)

        AffectValeur()
    End Sub
    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Same as cmdAll_Click, with '0' characters, so every valid segment in the row turns Off.
        _Valeur(CType(CType(sender, Button).Tag, Integer)) = New String("0"c, _NbSections)

        AffectValeur()
    End Sub


    ''' <summary>
    ''' Computes one rectangle per (row, section), stores them as new Segments in a fresh array
    ''' along with the outline path, then places the row buttons. The new segments get their state
    ''' and colour only from AffectValeur or the mouse handlers.
    ''' </summary>
    Private Sub InitSection()
        gp = New System.Drawing.Drawing2D.GraphicsPath

        If _Regroupements < _NbSections Then
            Dim nb_rgt As Integer = 0
            Dim nb_jour As Integer = 0

            Dim s As Integer = 0, j As Integer = 0

            Dim S1 As Segment(,)

            Dim width_init As Single = 0
            Dim height_init As Single = 0

            Dim width As Single = 0
            Dim height As Single = 0

            Dim x_left As Single = 0, y_left As Single = 0

            S1 = New Segment(_NbJours - 1, _NbSections - 1) {}

            If _Regroupements > 0 Then
                ' The division is floating-point and is rounded when stored. For example, 12
                ' sections in groups of 4 give 12/4 - 1 = 2 gaps that the width must absorb; 12/5
                ' - 1 = 1.4 gives 1.
                nb_rgt = Me._NbSections / Me._Regroupements - 1
            End If
            nb_jour = Me._NbJours - 1


            If _BoutonVisible Then
                ' With buttons shown, one and a half panel widths less one pixel are reserved
                ' before the width is split among the sections.
                width_init = (Me.Width - (pnlBouton.Width + pnlBouton.Width / 2 - 1) - nb_rgt * _SpaceGroup) / _NbSections
            Else
                ' Example: Width 300, 12 sections, 2 gaps of SpaceGroup 2 give (300 - 4 - 1) / 12,
                ' about 24.58 pixels per section.
                width_init = (Me.Width - nb_rgt * _SpaceGroup - 1) / _NbSections

            End If

            ' Row height is the space left after the NbJours-1 row gaps, split evenly. For
            ' example, Height 100 with 3 rows and SpaceJour 2 gives (100 - 4 - 1) / 3, about
            ' 31.67.
            height_init = (Me.Height - nb_jour * _SpaceJour - 1) / _NbJours

            width = width_init
            height = height_init

            Dim rf As RectangleF
            Dim mini_rgt As Integer

            Dim _rectF As RectangleF
            s = 0

            Dim p1 As PointF

            For j = 0 To _NbJours - 1
                mini_rgt = 1
                For s = 0 To _NbSections - 1
                    rf = New RectangleF(x_left, y_left, width, height)

                    p1 = New PointF(rf.X, rf.Y)
                    _rectF = New System.Drawing.RectangleF(p1, rf.Size)
                    ' Each segment keeps its rectangle, used for painting and for the edge tests
                    ' during a drag, and a Region, used to hit-test the mouse point.
                    S1(j, s) = New Segment(_rectF, New Region(_rectF))
                    gp.AddRectangle(rf)

                    ' mini_rgt counts segments in the current group. After the Regroupements-th
                    ' one a SpaceGroup gap is added and the count restarts; with 4 per group, gaps
                    ' follow sections 3, 7 and 11 (0-based).
                    If mini_rgt >= _Regroupements Then
                        x_left = x_left + width + Me._SpaceGroup
                        mini_rgt = 1
                    Else
                        x_left = x_left + width
                        mini_rgt += 1
                    End If
                Next
                ' Each row starts one row height plus SpaceJour lower, and x goes back to the left
                ' edge.
                y_left = y_left + height + Me._SpaceJour

                x_left = 0
            Next

            rgn = New System.Drawing.Region(gp)

            Sections = S1

            Me.Invalidate()
        End If

        ' Runs even when the layout was skipped, so the buttons still follow size changes.
        PosBoutons()
    End Sub

    Private Sub PosBoutons()
        ' When hidden, buttons already in the panel are left as they are.
        If Not _BoutonVisible Then Exit Sub
        ' Buttons are rebuilt on every call, so the old ones are removed first to avoid stacking
        ' duplicates.
        pnlBouton.Controls.Clear()

        Dim hauteur = 0.0F
        Dim i As Integer = 0
        Dim nb_jour As Integer = Me._NbJours - 1
        ' Half a row height, so each row gets an 'all' button above a 'none' button that together
        ' span the row. A 31.67 pixel row gives 15.83, stored as 16 pixel buttons.
        hauteur = (Me.Height - nb_jour * _SpaceJour - 1) / _NbJours / 2
        For i = 0 To _NbJours - 1
            Dim cmdAll As New Button()
            Dim cmdNone As New Button()

            ' The Tag carries the row index that cmdAll_Click and cmdNone_Click read back.
            cmdAll.Tag = i
            cmdAll.Name = "cmdAll" & i
            cmdAll.BackColor = System.Drawing.Color.GreenYellow
            cmdAll.FlatAppearance.BorderColor = System.Drawing.Color.SkyBlue
            cmdAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmdAll.TabIndex = i * 2 + 1
            cmdAll.UseVisualStyleBackColor = False

            cmdNone.Tag = i
            cmdNone.Name = "cmdNone" & i
            cmdNone.BackColor = System.Drawing.Color.IndianRed
            cmdNone.FlatAppearance.BorderColor = System.Drawing.Color.SkyBlue
            cmdNone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            cmdNone.TabIndex = i * 2 + 2
            cmdNone.UseVisualStyleBackColor = False

            cmdAll.Width = pnlBouton.Width
            cmdAll.Height = CType(hauteur, Integer)
            cmdAll.Left = 0
            ' Row i's pair starts at i * (row height + SpaceJour), the same y used for row i in
            ' InitSection.
            cmdAll.Top = CType((hauteur * 2 + _SpaceJour) * i, Integer)

            cmdNone.Width = pnlBouton.Width
            cmdNone.Height = CType(hauteur, Integer)
            cmdNone.Left = 0
            cmdNone.Top = CType((hauteur * 2 + _SpaceJour) * i + hauteur, Integer)

            pnlBouton.Controls.Add(cmdAll)
            pnlBouton.Controls.Add(cmdNone)

            AddHandler cmdAll.Click, New System.EventHandler(AddressOf cmdAll_Click)
            AddHandler cmdNone.Click, New System.EventHandler(AddressOf cmdNone_Click)
        Next
    End Sub

    ''' <summary>
    ''' Sets every segment to On, Off or Inactif from ZoneValide and Valeur, then repaints. Sections
    ''' must already be built with NbJours by NbSections segments.
    ''' </summary>
    Private Sub AffectValeur()
        ' S1 ends up referring to the Sections array itself, so the assignments below change the
        ' shared segments.
        Dim S1 As Segment(,) = New Segment(_NbJours - 1, _NbSections - 1) {}
        S1 = CType(Sections, Segment(,))

        Dim o As Boolean

        For j = 0 To _NbJours - 1
            For s = 0 To _NbSections - 1
                ' A zone string that is empty, Nothing, or shorter than the section index leaves
                ' the segment valid; otherwise position s + 1 decides.
                If (Me._ZoneValide(j) <> Nothing) AndAlso (Me._ZoneValide(j).Length > s) Then
                    o = VELRELIA.Conversion.Convert.IsBitTrue(Me._ZoneValide(j), s + 1)
                Else
                    o = True
                End If

                If o Then
                    ' Values use the same 1-based positions as the zones.
                    If VELRELIA.Conversion.Convert.IsBitTrue(Me._Valeur(j), s + 1) Then
                        S1(j, s).Etat = Segment.EtatSegment.On
                        S1(j, s).BackColor = BrushOn
                    Else
                        S1(j, s).Etat = Segment.EtatSegment.Off
                        S1(j, s).BackColor = BrushOff
                    End If
                Else
                    ' A segment outside the valid zone ignores its value and cannot start a
                    ' selection in OnMouseDown.
                    S1(j, s).Etat = Segment.EtatSegment.Inactif
                    S1(j, s).BackColor = BrushInactif
                End If
            Next
        Next

        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Change la couleur du segment
    ''' </summary>
    Private Sub ChangeColor(ByVal _NextSeg As Segment)
        ' Passes the current corner (iY, iX) as the position that gets its brush back when the
        ' segment is already selected.
        ChangeColor(_NextSeg, iY, iX)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Change la couleur du segment
    ''' </summary>
    Private Sub ChangeColor(ByVal _NextSeg As Segment, ByVal _Y As Integer, ByVal _X As Integer)
        ' Toggles selection: a selected segment has the brush for its Etat restored at (_Y, _X),
        ' and any other segment gets BrushSelect. A second call on the same cell undoes the first,
        ' which is how a drag shrinks back.
        If _NextSeg.BackColor Is BrushSelect Then
            Select Case _NextSeg.Etat
                Case Segment.EtatSegment.On
                    Sections(_Y, _X).BackColor = BrushOn
                Case Segment.EtatSegment.Off
                    Sections(_Y, _X).BackColor = BrushOff
                Case Segment.EtatSegment.Inactif
                    Sections(_Y, _X).BackColor = BrushInactif
            End Select
        Else
            _NextSeg.BackColor = BrushSelect
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills each segment by state: a blue to light blue gradient if selected, flat green-yellow
    ''' for On, flat indian red for Off, and BrushInactif otherwise. It then strokes gp for the grid
    ''' lines.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LGB As Brush = Nothing

        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed

        Dim s As Integer
        Dim j As Integer

        Dim S1 As Segment

        For j = 0 To _NbJours - 1
            For s = 0 To _NbSections - 1
                S1 = CType(Sections(j, s), Segment)

                If S1.BackColor Is BrushSelect Then
                    LGB = New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(S1.RectF.X, S1.RectF.Y, S1.RectF.Width, S1.RectF.Height), Color.Blue, Color.LightBlue, Drawing2D.LinearGradientMode.Horizontal)
                Else
                    Select Case S1.Etat
                        Case Segment.EtatSegment.On
                            LGB = New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(S1.RectF.X, S1.RectF.Y, S1.RectF.Width, S1.RectF.Height), Color.GreenYellow, Color.GreenYellow, Drawing2D.LinearGradientMode.Horizontal)
                        Case Segment.EtatSegment.Off
                            LGB = New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(S1.RectF.X, S1.RectF.Y, S1.RectF.Width, S1.RectF.Height), Color.IndianRed, Color.IndianRed, Drawing2D.LinearGradientMode.Horizontal)
                        Case Else
                            LGB = BrushInactif
                    End Select
                End If
                e.Graphics.FillRectangle(LGB, S1.RectF)
            Next
        Next

        e.Graphics.DrawPath(New Drawing.Pen(Color.SkyBlue, 1), gp)

    End Sub

    ''' <summary>
    ''' The base methods are not called, so MouseEnter and MouseLeave are not raised for this
    ''' control.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' A left press starts the frame at the pointer and, on an active segment, makes that segment
    ''' the start, the corner and the last step, and marks it selected. A press between segments or
    ''' on an inactive one leaves bDown False, so moves and the release are ignored.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then

            Xstart = e.X
            Ystart = e.Y
            'Xend and Yend: Current mouse position.
            Xend = e.X
            Yend = e.Y
            'Draw the reversible frame.
            ControlPaint.DrawReversibleFrame(RectangleToScreen(New Rectangle(Xstart, Ystart, Xend - Xstart, Yend - Ystart)), Me.BackColor, FrameStyle.Thick)

            Dim s As Integer
            Dim j As Integer

            Dim S1 As Segment

            For j = 0 To _NbJours - 1
                For s = 0 To _NbSections - 1
                    S1 = CType(Sections(j, s), Segment)

                    If S1.Region.IsVisible(e.X, e.Y) Then
                        ' Exit Sub leaves bDown unchanged, so no selection begins.
                        If S1.Etat = Segment.EtatSegment.Inactif Then Exit Sub
                        bDown = True
                        iY = j
                        iX = s

                        iYInit = j
                        iXInit = s

                        iYMax = j
                        iXMax = s
                        Sections(j, s).BackColor = BrushSelect
                        Me.Invalidate()
                        Exit Sub
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' After a valid press, erases the frame, flips each selected segment and rebuilds every row's
    ''' Valeur string from the segment states.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bDown Then

                'Draw the reversible frame.
                ControlPaint.DrawReversibleFrame(RectangleToScreen(New Rectangle(Xstart, Ystart, Xend - Xstart, Yend - Ystart)), Me.BackColor, FrameStyle.Thick)

                Dim s As Integer
                Dim j As Integer

                Dim S1 As Segment
                Dim L1 As String

                For j = 0 To _NbJours - 1
                    L1 = ""
                    For s = 0 To _NbSections - 1

                        S1 = CType(Sections(j, s), Segment)

                        ' A selected On segment becomes Off and a selected Off segment becomes On;
                        ' resetting the brush means it no longer counts as selected.
                        If S1.BackColor Is BrushSelect Then
                            Select Case S1.Etat
                                Case Segment.EtatSegment.On
                                    S1.Etat = Segment.EtatSegment.Off
                                    S1.BackColor = BrushOff
                                Case Segment.EtatSegment.Off
                                    S1.Etat = Segment.EtatSegment.On
                                    S1.BackColor = BrushOn
                            End Select
                        End If

                        ' One character per section, with Inactif counted as '0'. For example, On,
                        ' Inactif, Off, On give "1001".
                        Select Case S1.Etat
                            Case Segment.EtatSegment.On
                                L1 = L1 & "1"
                            Case Segment.EtatSegment.Off, Segment.EtatSegment.Inactif
                                L1 = L1 & "0"
                        End Select
                    Next
                    'les données sont en suite récuppérés de 1 à N afin de correspondre aux IsBitTrue
                    _Valeur(j) = L1
                Next

                bDown = False
                Me.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the hovered section's start time as a tooltip. During a drag it also redraws the frame
    ''' and moves the selection corner toward the pointer one segment at a time.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        If IsDate(BeginTime) Then
            Dim i As Integer, j As Integer
            For j = 0 To _NbJours - 1
                For i = 0 To _NbSections - 1
                    Dim SegCourant As Segment
                    SegCourant = CType(Sections(j, i), Segment)
                    If SegCourant.Region.IsVisible(e.X, e.Y) Then
                        ' Only the section index is used, so every row shows the same time. For
                        ' example, 08:00 with 5-minute sections over section 3 gives 08:15.
                        ToolTip.SetToolTip(Me, String.Format("{0:HH:mm}", CDate(BeginTime).AddMinutes(_NbMinuteSection * i)))
                    End If
                Next
            Next
        End If

        ' Everything below runs only for a left-button drag that began on an active segment.
        If e.Button = Windows.Forms.MouseButtons.Left And bDown Then

        Else
            Exit Sub
        End If

        'Undraw the previous reversible frame. 
        ControlPaint.DrawReversibleFrame( _
        RectangleToScreen(New Rectangle(Xstart, Ystart, Xend - Xstart, Yend - Ystart)), _
        Me.BackColor, FrameStyle.Thick)

        'Xend and Yend: Current mouse position.
        Xend = e.X
        Yend = e.Y

        'Draw the new reversible frame.
        ControlPaint.DrawReversibleFrame(RectangleToScreen(New Rectangle(Xstart, Ystart, Xend - Xstart, Yend - Ystart)), Me.BackColor, FrameStyle.Thick)

        Dim S1 As Segment(,) = New Segment(_NbJours - 1, _NbSections - 1) {}
        S1 = CType(Sections, Segment(,))

        Dim offX As Integer, offY As Integer

        ' Rejects a corner still at -1 from before any press.
        If iX <= _NbSections - 1 AndAlso iX >= 0 AndAlso iY <= _NbJours - 1 AndAlso iY >= 0 Then

            ' Only one direction is handled per event: right, else left, else up, else down. The
            ' loop may cross several columns when the pointer has moved past more than one segment
            ' edge. It stops before an Inactif segment in the corner's row.
            If iX < _NbSections - 1 AndAlso e.X >= S1(iY, iX + 1).RectF.Left Then
                'Al
                Do While iX < _NbSections - 1 AndAlso S1(iY, iX + 1).Etat <> Segment.EtatSegment.Inactif AndAlso e.X >= S1(iY, iX + 1).RectF.Left
                    ' Rows iY to iYInit form the selection's height, and offY walks from the
                    ' corner row back to the start row.
                    offY = CType(IIf(iY > iYInit, -1, 1), Integer)
                    ' A step right into a column at or left of the start column moves back toward
                    ' the start, so column iXMax is toggled off. Otherwise column iX + 1 is
                    ' toggled on. For example, with the start at 5 and the corner at 3, a step
                    ' right deselects column 3 and the corner becomes 4.
                    If iX + 1 <= iXInit And iX + 1 > iXMax Then
                        For i = iY To iYInit Step offY
                            ChangeColor(S1(i, iXMax), i, iXMax)
                        Next
                    Else
                        For i = iY To iYInit Step offY
                            ChangeColor(S1(i, iX + 1))
                        Next
                    End If
                    ' iXMax is updated together with iX after every step.
                    iX += 1
                    iXMax = iX
                Loop
            ElseIf iX > 0 AndAlso e.X <= S1(iY, iX - 1).RectF.Right Then
                'Ar
                Do While iX > 0 AndAlso S1(iY, iX - 1).Etat <> Segment.EtatSegment.Inactif AndAlso e.X <= S1(iY, iX - 1).RectF.Right
                    ' Mirror of the rightward case: a step left into a column at or right of the
                    ' start column deselects column iXMax.
                    offY = CType(IIf(iY > iYInit, -1, 1), Integer)
                    If iX - 1 >= iXInit And iX - 1 < iXMax Then
                        For i = iY To iYInit Step offY
                            ChangeColor(S1(i, iXMax), i, iXMax)
                        Next
                    Else
                        For i = iY To iYInit Step offY
                            ChangeColor(S1(i, iX - 1))
                        Next
                    End If
                    iX -= 1
                    iXMax = iX
                Loop
            ElseIf iY > 0 AndAlso e.Y <= S1(iY - 1, iX).RectF.Bottom Then
                'Ht
                Do While iY > 0 AndAlso S1(iY - 1, iX).Etat <> Segment.EtatSegment.Inactif AndAlso e.Y <= S1(iY - 1, iX).RectF.Bottom
                    ' Vertical steps work the same way on rows, with offX walking the columns from
                    ' iX back to iXInit.
                    offX = CType(IIf(iX > iXInit, -1, 1), Integer)

                    ' A step up into a row at or below the start row deselects row iYMax;
                    ' otherwise row iY - 1 is selected across the span.
                    If iY - 1 >= iYInit And iY - 1 < iYMax Then
                        For i = iX To iXInit Step offX
                            ChangeColor(S1(iYMax, i), iYMax, i)
                        Next
                    Else
                        For i = iX To iXInit Step offX
                            ChangeColor(S1(iY - 1, i))
                        Next
                    End If
                    iY -= 1
                    iYMax = iY
                Loop
            ElseIf iY < _NbJours - 1 AndAlso e.Y >= S1(iY + 1, iX).RectF.Top Then
                'Bas
                Do While iY < _NbJours - 1 AndAlso S1(iY + 1, iX).Etat <> Segment.EtatSegment.Inactif AndAlso e.Y >= S1(iY + 1, iX).RectF.Top
                    offX = CType(IIf(iX > iXInit, -1, 1), Integer)
                    ' A step down into a row at or above the start row deselects row iYMax;
                    ' otherwise row iY + 1 is selected.
                    If iY + 1 <= iYInit And iY + 1 > iYMax Then
                        For i = iX To iXInit Step offX
                            ChangeColor(S1(iYMax, i), iYMax, i)
                        Next
                    Else
                        For i = iX To iXInit Step offX
                            ChangeColor(S1(iY + 1, i))
                        Next
                    End If
                    iY += 1
                    iYMax = iY
                Loop
            End If
        End If
        ' Repaints on every drag move so both newly selected and released segments are redrawn.
        Me.Invalidate()

    End Sub

End Class
