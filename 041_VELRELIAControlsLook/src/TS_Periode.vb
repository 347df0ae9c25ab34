''' <summary>
''' A period from DateDebut to DateFin, chosen in two date pickers (side by side or one above the
''' other as Style says). ValueChanged is raised when either date changes; InitPeriode sets a
''' usual period. With MonthPeriode the pickers choose months: the period runs from the first day
''' of the first month to the last day of the second.
''' </summary>
Public Class TS_Periode
    Inherits System.Windows.Forms.Panel

    Public Enum Disposition
        Horizontal = 0
        Vertical = 1
        ' Noms que les écrans emploient (autres versions de l'énumération)
        Horizontale = Horizontal
        Horizental = Horizontal
        Normal = Horizontal
        Automatique = Horizontal
        Dates = Horizontal
        Manuelle = Horizontal
        Technique = Horizontal
        Calendar = Horizontal
        Carre = Vertical
        Verticale = Vertical
    End Enum

    Public Enum InitDate
        Jour = 0
        Mois = 1
        MoisPrecedent = 2
        Annee = 3
        Hier = 4
        Quinzaine = 5
        Derniers6Mois = 6
        JourMoins1Mois = 7
        Aucune = 8
        ' Noms que les écrans emploient (autres versions de l'énumération)
        Aujourdhui = Jour
        DateDuJour = Jour
        DateEnCours = Jour
        DateJour = Jour
        JOURACTIF = Jour
        Now = Jour
        LendemainAujourdhui = Jour
        MONTH = Mois
        MoisCourant = Mois
        MoisEnCours = Mois
        DebutMois = Mois
        FirstDayOfMonth = Mois
        PeriodeEnCours = Mois
        SemaineEnCoursMois = Mois
        JourMois = Mois
        MoisAvantJour = Mois
        DebutMoisAnnee = Mois
        InitAuto_Mois_Prec = MoisPrecedent
        PeriodePrecedent = MoisPrecedent
        AnneeCourante = Annee
        CurrentYear = Annee
        DebutFinAnnee = Annee
        HierSeul = Hier
        JOUR_M1 = Hier
        Defaut = Aucune
        Config = Aucune
        Creation = Aucune
        AvecDateFin = Aucune
        PremierOuDernierePassageHote = Aucune
    End Enum

    Public Event ValueChanged()

    Private WithEvents dtDebut As System.Windows.Forms.DateTimePicker
    Private WithEvents dtFin As System.Windows.Forms.DateTimePicker
    Private lblDu As System.Windows.Forms.Label
    Private lblAu As System.Windows.Forms.Label
    Private _Style As Disposition = Disposition.Horizontal
    Private _HeureVisible As Boolean
    Private _MonthPeriode As Boolean
    Private _Chargement As Boolean

    Public Sub New()
        lblDu = New System.Windows.Forms.Label With {.Text = "Du", .AutoSize = True}
        lblAu = New System.Windows.Forms.Label With {.Text = "au", .AutoSize = True}
        dtDebut = New System.Windows.Forms.DateTimePicker With {.Format = System.Windows.Forms.DateTimePickerFormat.Short, .Value = Date.Today}
        dtFin = New System.Windows.Forms.DateTimePicker With {.Format = System.Windows.Forms.DateTimePickerFormat.Short, .Value = Date.Today}
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lblDu, dtDebut, lblAu, dtFin})
        Me.Size = New System.Drawing.Size(371, 31)
        Disposer()
    End Sub

#Region "Property"

    Public Property DateDebut() As Date
        Get
            If _MonthPeriode Then Return New Date(dtDebut.Value.Year, dtDebut.Value.Month, 1)
            Return If(_HeureVisible, dtDebut.Value, dtDebut.Value.Date)
        End Get
        Set(ByVal Value As Date)
            If Value < dtDebut.MinDate Then Value = dtDebut.MinDate
            dtDebut.Value = Value
        End Set
    End Property

    Public Property DateFin() As Date
        Get
            If _MonthPeriode Then Return New Date(dtFin.Value.Year, dtFin.Value.Month, 1).AddMonths(1).AddDays(-1)
            Return If(_HeureVisible, dtFin.Value, dtFin.Value.Date)
        End Get
        Set(ByVal Value As Date)
            If Value < dtFin.MinDate Then Value = dtFin.MinDate
            dtFin.Value = Value
        End Set
    End Property

    Public Property DateMin() As Date
        Get
            Return dtDebut.MinDate
        End Get
        Set(ByVal Value As Date)
            If Value < System.Windows.Forms.DateTimePicker.MinimumDateTime Then Value = System.Windows.Forms.DateTimePicker.MinimumDateTime
            dtDebut.MinDate = Value
            dtFin.MinDate = Value
        End Set
    End Property

    Public Property HeureVisible() As Boolean
        Get
            Return _HeureVisible
        End Get
        Set(ByVal Value As Boolean)
            _HeureVisible = Value
            Formater()
        End Set
    End Property

    Public Property MonthPeriode() As Boolean
        Get
            Return _MonthPeriode
        End Get
        Set(ByVal Value As Boolean)
            _MonthPeriode = Value
            Formater()
        End Set
    End Property

    ''' <summary>True when the period runs over whole months, from a first day to a last day.</summary>
    Public ReadOnly Property MonthSelected() As Boolean
        Get
            Return DateDebut.Day = 1 AndAlso DateFin.AddDays(1).Day = 1 AndAlso DateFin > DateDebut
        End Get
    End Property

    Public Property Style() As Disposition
        Get
            Return _Style
        End Get
        Set(ByVal Value As Disposition)
            _Style = Value
            Disposer()
        End Set
    End Property

#End Region

#Region "Fonction"

    ''' <summary>Sets one of the usual periods, raising ValueChanged once.</summary>
    Public Sub InitPeriode(Optional ByVal Init As InitDate = InitDate.Jour)
        Dim Debut As Date = Date.Today, Fin As Date = Date.Today
        Select Case Init
            Case InitDate.Aucune
                Exit Sub
            Case InitDate.Mois
                Debut = New Date(Date.Today.Year, Date.Today.Month, 1)
                Fin = Debut.AddMonths(1).AddDays(-1)
            Case InitDate.MoisPrecedent
                Debut = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(-1)
                Fin = Debut.AddMonths(1).AddDays(-1)
            Case InitDate.Annee
                Debut = New Date(Date.Today.Year, 1, 1)
                Fin = New Date(Date.Today.Year, 12, 31)
            Case InitDate.Hier
                Debut = Date.Today.AddDays(-1)
                Fin = Debut
            Case InitDate.Quinzaine
                Debut = Date.Today.AddDays(-14)
            Case InitDate.Derniers6Mois
                Debut = Date.Today.AddMonths(-6)
            Case InitDate.JourMoins1Mois
                Debut = Date.Today.AddMonths(-1)
        End Select
        _Chargement = True
        Me.DateDebut = Debut
        Me.DateFin = Fin
        _Chargement = False
        RaiseEvent ValueChanged()
    End Sub

    Private Sub Formater()
        For Each dt As System.Windows.Forms.DateTimePicker In New System.Windows.Forms.DateTimePicker() {dtDebut, dtFin}
            dt.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            dt.CustomFormat = If(_MonthPeriode, "MMMM yyyy", If(_HeureVisible, "dd/MM/yyyy HH:mm", "dd/MM/yyyy"))
        Next
        Disposer()
    End Sub

    ''' <summary>Lays out "Du [date] au [date]" on one line, or on two lines when vertical.</summary>
    Private Sub Disposer()
        Dim Largeur As Integer = If(_HeureVisible OrElse _MonthPeriode, 140, 110)
        lblDu.Location = New System.Drawing.Point(0, 6)
        dtDebut.SetBounds(28, 2, Largeur, 22)
        If _Style = Disposition.Vertical Then
            lblAu.Location = New System.Drawing.Point(0, 32)
            dtFin.SetBounds(28, 28, Largeur, 22)
        Else
            lblAu.Location = New System.Drawing.Point(32 + Largeur, 6)
            dtFin.SetBounds(58 + Largeur, 2, Largeur, 22)
        End If
    End Sub

    Private Sub dt_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDebut.ValueChanged, dtFin.ValueChanged
        If Not _Chargement Then RaiseEvent ValueChanged()
    End Sub

#End Region

End Class
