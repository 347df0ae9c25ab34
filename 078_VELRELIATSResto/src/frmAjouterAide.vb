' Lets the user pick meals from one host's journal over a date period and returns the selected
' grid value through Valeur. The caller sets Hote_Id, Appli_Id and Etab_Id before the form loads,
' because Load and the query read them. Load sets the earliest selectable date, fills the grid
' once, and then reloads it whenever the period changes. The meal list comes from two queries: the
' first picks piece numbers from the journal, and the second loads those pieces into grdRepas,
' which ModifGridRepasSansAides then formats.
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Graphisme
Imports VELRELIA.ControlsLook

Imports Infragistics.Win

Public Class frmAjouterAide

#Region " Déclarations des Variables  "

    Private _Hote_Id As Integer
    Private _Appli_Id As Appli
    Private _Etab_Id As Integer

    Private _Valeur As String

    ''' <summary>
    ''' Passed to grdRepas.Charger together with the table name each time the grid is reloaded.
    ''' </summary>
    Dim rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(Ressources.Ressources).Assembly)

#End Region

#Region " Constructeur + Destructeur de la Classe  "

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

#End Region

#Region " Propriétés + Accesseurs de la Classe  "

    Public Property Hote_Id() As Integer
        Get
            Return Me._Hote_Id
        End Get
        Set(ByVal Value As Integer)
            Me._Hote_Id = Value
        End Set
    End Property

    Public Property Appli_Id() As [Global].Appli
        Get
            Return Me._Appli_Id
        End Get
        Set(ByVal Value As [Global].Appli)
            Me._Appli_Id = Value
        End Set
    End Property

    Public Property Etab_Id() As Integer
        Get
            Return Me._Etab_Id
        End Get
        Set(ByVal Value As Integer)
            Me._Etab_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' dtDebut and dtFin read and write the period control directly, so setting them before showing
    ''' the form presets the period that the query uses.
    ''' </summary>
    Public Property dtDebut() As Date
        Get
            Return dtPeriode.DateDebut
        End Get
        Set(ByVal Value As Date)
            dtPeriode.DateDebut = Value
        End Set
    End Property

    Public Property dtFin() As Date
        Get
            Return dtPeriode.DateFin
        End Get
        Set(ByVal Value As Date)
            dtPeriode.DateFin = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until Ok is clicked, so a form closed with Annuler or Escape reports no
    ''' selection.
    ''' </summary>
    Public ReadOnly Property Valeur() As String
        Get
            Return _Valeur
        End Get
    End Property

#End Region

#Region " Evènements de la Form "

    Private Sub frmAjouterAide_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Récupération de l'Image de fond
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.aideajouter.png")

        ' Gestion des Droits sur les Boutons
        cmdOk.AccesBoutons(Droit.L + Droit.A + Droit.M)

        ' Dates par défaut
        Dim dateToday As Date = [Global].Data.GetLastDateBFM(_Etab_Id)

        ' A Date compared with Nothing tests for the default Date value, so a missing last date
        ' falls back to 1753-01-01 as the minimum. Otherwise the first selectable day is the one
        ' after the returned date.
        If dateToday = Nothing Then
            dtPeriode.DateMin = New System.DateTime(1753, 1, 1)
        Else
            dtPeriode.DateMin = dateToday.AddDays(1)
        End If

        ' Initialisation de la période et sélection des repas sans aide
        dtPeriode.InitPeriode()
        SelectRepasSansAides()

        ' The handler is attached only after the first load, so a ValueChanged raised during
        ' initialization does not run the query again.
        AddHandler dtPeriode.ValueChanged, AddressOf dtPeriode_ValueChanged
    End Sub

    Private Sub frmAjouterAide_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' This only stores the grid's value; nothing here closes the form.
        _Valeur = grdRepas.Valeur
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

    Private Sub dtPeriode_ValueChanged()
        SelectRepasSansAides()
    End Sub

#End Region

#Region " Méthodes "

    ''' <summary>
    ''' On récupère les jours où l'aide associées sont les mêmes
    ''' </summary>
    Private Sub SelectRepasSansAides()
        Dim sql As String = String.Empty
        Dim myData As New DataSet
        Dim sPieces As String = String.Empty
        Dim sListeUsageSelectionne As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        '--> Recherche des aides à l'origine des aides annulées
        sListeUsageSelectionne = [Global].Data.GetListeUsageAvecAide(_Hote_Id)

        ' With an empty usage list the journal is not queried, sPieces stays empty and the grid is
        ' loaded from the -1 filter below.
        If Not sListeUsageSelectionne.Equals("") Then
            sql = "SELECT TSC_Journal.Journal_Date_Heure_Action::Date AS Jour, TSC_Journal.Journal_Piece, "
            sql += vbTab & "TSC_Journal.Journal_Usage, TSC_Journal.Aide_Id "
            sql += "FROM TSC_Journal "
            sql += vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            sql += "WHERE TSC_Journal.Journal_Passage_Ok "
            sql += vbTab & "AND TSF_Hote.Hote_Id = " & CStr(_Hote_Id) & " "
            'Repas pris
            sql += vbTab & "AND TSC_Journal.Jet_Id IS Null "

            'Usage repas
            sql += vbTab & "AND TSC_Journal.Journal_Acte = " & CStr([Global].Data.GetActe(_Appli_Id)) & " "

            'Période
            sql += vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtPeriode.DateDebut.ToString) & " "
            ' Comparing with strictly less than DateFin plus one day includes every time on the
            ' last day, whatever its hour.
            sql += vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtPeriode.DateFin.AddDays(1).ToString) & " "


            sql += vbTab & "AND TSC_Journal.Journal_Usage IN (" & sListeUsageSelectionne & ") "
            sql += "GROUP BY Jour, TSC_Journal.Journal_Piece, TSC_Journal.Journal_Usage, TSC_Journal.Aide_Id "
            sql += "ORDER BY Jour, TSC_Journal.Journal_Usage, TSC_Journal.Journal_Piece, TSC_Journal.Aide_Id "

            ' On failure the cursor is restored before leaving, and the grid keeps its previous
            ' contents.
            If Not Variables.BDD.ExecuteSelect(sql, "Repas", myData) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Flèche)
                Exit Sub
            End If

            '--> On construit un liste de repas qui ont des aides (celles à l'origine d'une annulation)
            Dim sDateUsage As String = String.Empty
            Dim enreg As DataRow
            Dim i As Integer = 0

            For Each enreg In myData.Tables("Repas").Rows
                ' Rows arrive ordered by day, usage, piece and aid, so only the first row of each
                ' day and usage pair can qualify, and only if its Aide_Id is null and it has a
                ' piece. Example: for day D and usage 2, rows (piece 10, no aid) and (piece 11, no
                ' aid) add only 10, and a first row (piece 10, aid 5) adds nothing for that pair.
                If IsDBNull(enreg("Aide_Id")) AndAlso sDateUsage <> enreg("Jour") & enreg("Journal_Usage") AndAlso Not IsDBNull(enreg("Journal_Piece")) Then
                    If Not sPieces.Equals("") Then
                        sPieces &= ", "
                    End If
                    sPieces &= enreg("Journal_Piece")
                End If
                ' Updated on every row, so the next row is compared with the day and usage of the
                ' row just before it.
                sDateUsage = enreg("Jour") & enreg("Journal_Usage")
            Next

        End If

        '--> Récupération des repas sauf ceux au forfait
        sql = "SELECT TSC_Journal.Journal_Piece, TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
        sql += " TSC_Journal.Journal_Usage "
        sql += "FROM TSC_Journal "
        If sPieces = "" Then
            ' Keeps the SQL valid, which an empty IN list would not be, and still gives the grid
            ' the same three columns to format.
            sql += "WHERE Journal_Piece = -1 "
        Else
            sql += "WHERE Journal_Piece IN (" & sPieces & ") "
        End If
        sql += "GROUP BY TSC_Journal.Journal_Piece, Jour, TSC_Journal.Journal_Usage "
        sql += "ORDER BY Jour "

        ' Must run before ModifGridRepasSansAides, because the columns being formatted come from
        ' this query.
        grdRepas.Charger(sql, "TS_HoteSelf", rmLibelle)
        ModifGridRepasSansAides()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Flèche)

    End Sub

    Private Sub ModifGridRepasSansAides()
        With grdRepas.Bands(0)
            ' The piece number stays in each row but is hidden from the user. Journal_Usage is
            ' displayed through the application's usage list as a drop-down.
            .Columns("Journal_Piece").Hidden = True
            .Columns("Jour").Width = 130
            .Columns("Journal_Usage").Width = 120
            .Columns("Journal_Usage").ValueList = Liste.ListeUsage(_Appli_Id)
            .Columns("Journal_Usage").Style = UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Journal_Usage").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        End With
    End Sub

#End Region

End Class
