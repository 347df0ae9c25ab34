''' <summary>
''' Wraps a grid-based combo, cboPeriode, in a panel. The combo lists the periods of one
''' application, and the panel exposes the combo's value, rows and selection. It passes on the
''' combo's RowSelected and ValueChanged events. Every Init overload ends in the four-argument Init,
''' which queries the periods with their calendar and school years, fills the combo, hides the panel
''' when no period comes back, and otherwise picks a default period from GetIdPeriodeLaPlusRecente.
''' InitTous puts one extra item with code 0 ahead of the queried periods.
''' </summary>
Public Class TS_ComboPeriode
    Inherits System.Windows.Forms.Panel

    Public Delegate Sub RowSelectedEventHandler(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
    Public Event RowSelected As RowSelectedEventHandler
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ValueChanged As ValueChangedEventHandler

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public Property Value() As Object
        Get
            ' At run time an empty combo gives 0 instead of the combo's own value, so callers read
            ' 0 before Init fills it or when no period exists.
            If Not DesignMode Then
                If cboPeriode.Rows.Count > 0 Then
                    Return cboPeriode.Value
                Else
                    Return 0
                End If
            Else
                Return cboPeriode.Value
            End If
        End Get
        Set(ByVal Value As Object)
            cboPeriode.Value = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ValuePrecedent() As Object
        Get
            If Not DesignMode Then
                ' Returns the Code cell of the row above the selected one, which is the previous
                ' period in query order. For a selected index of 3 it returns row 2's Code; the
                ' first row or no selection gives 0.
                If cboPeriode.SelectedRow IsNot Nothing Then
                    If (cboPeriode.SelectedRow.Index > 0) Then
                        Return cboPeriode.Rows(cboPeriode.SelectedRow.Index - 1).Cells("Code").Value
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            Else
                Return cboPeriode.Rows(0).Index
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Texte() As String
        Get
            Return cboPeriode.Text
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Rows() As Infragistics.Win.UltraWinGrid.RowsCollection
        Get

            Return cboPeriode.Rows

        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property SelectedRow() As Infragistics.Win.UltraWinGrid.UltraGridRow
        Get
            Return cboPeriode.SelectedRow
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.UltraGridRow)
            cboPeriode.SelectedRow = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ActiveRow() As Infragistics.Win.UltraWinGrid.UltraGridRow
        Get
            Return cboPeriode.ActiveRow
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.UltraGridRow)
            cboPeriode.ActiveRow = Value
        End Set
    End Property

    ''' <summary>
    ''' Only passes through to the panel; a disabled panel also disables its child combo.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

   Private Sub cboPeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboPeriode.RowSelected

        ' Subscribers are notified before the combo takes on the selected row's appearance.
        RaiseEvent RowSelected(sender, e)
        If cboPeriode.SelectedRow IsNot Nothing Then
            Me.cboPeriode.Appearance = Me.cboPeriode.SelectedRow.Appearance
        End If


    End Sub

    Private Sub cboPeriode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriode.ValueChanged
        ' The sender passed on is the inner combo, not this panel.
        RaiseEvent ValueChanged(sender, e)

    End Sub

    ''' <summary>
    ''' The shorter overloads fill in GererDroit as True and an empty extra-item list.
    ''' </summary>
    Public Sub Init(ByVal AppliSource As [Global].Appli)
        Init(AppliSource, True, New ArrayList)
    End Sub

    Public Sub Init(ByVal AppliSource As [Global].Appli, ByVal GererDroit As Boolean)
        Init(AppliSource, GererDroit, New ArrayList)
    End Sub

    Public Sub Init(ByVal AppliSource As [Global].Appli, ByVal List As ArrayList)
        Init(AppliSource, True, List)
    End Sub

    Public Sub Init(ByVal AppliSource As [Global].Appli, ByVal GererDroit As Boolean, ByVal List As ArrayList)
        Dim strSQL As String
        Dim IdPeriodeLaPlusRecente As Integer

        strSQL = "  SELECT Periode_Id, (AnneeCivile_Lib || ' : ' || Periode_Lib) As Periode_Lib"
        strSQL = strSQL & " FROM TSC_Periode"
        strSQL = strSQL & " INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        strSQL = strSQL & " INNER JOIN TSC_AnneeSco ON TSC_Periode.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id"
        strSQL = strSQL & " WHERE Appli_Id = " & AppliSource
        strSQL = strSQL & " ORDER BY AnneeCivile_Lib, AnneeSco_Annee_Sco, Periode_Debut"

        ' Periode_Id becomes the combo value and Periode_Lib the displayed text; List supplies
        ' extra items, such as the one InitTous builds.
        [Global].Controls.RempliCombo(strSQL, cboPeriode, "Periode_Id", "Periode_Lib", List)

        ' Exiting here means the default selection below never reads Rows(0) on an empty combo.
        If cboPeriode.Rows.Count = 0 Then
            Me.Visible = False
            Exit Sub
        Else
            Me.Visible = True
        End If

        IdPeriodeLaPlusRecente = GetIdPeriodeLaPlusRecente(AppliSource)
        ' When User_Id is not -99, a value already in the combo is kept and the default applies
        ' only when the value is Nothing; with -99 the default always overwrites it.
        If [Global].Variables.User_Id <> -99 Then
            If cboPeriode.Value Is Nothing Then
                If IdPeriodeLaPlusRecente <> -1 Then
                    cboPeriode.Value = IdPeriodeLaPlusRecente
                Else
                    ' A result of -1 means no period has started yet or the query failed, so the
                    ' first row is used.
                    cboPeriode.Rows(0).Selected = True
                End If
            End If
        Else
            If IdPeriodeLaPlusRecente <> -1 Then
                cboPeriode.Value = IdPeriodeLaPlusRecente
            Else
                cboPeriode.Rows(0).Selected = True
            End If
        End If

    End Sub

    Public Sub InitTous(ByVal AppliSource As [Global].Appli)
        Dim Periode As [Global].Item
        Dim TableauPeriodes As New ArrayList
        ' Reads labels from the LibelleCombo resources in the assembly that holds the Ressources
        ' type.
        Dim LibelleCombo As New System.Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(Ressources.Ressources).Assembly)

        Periode = New [Global].Item
        Periode.Code = 0
        Periode.Libelle = LibelleCombo.GetObject("PeriodesToutes")
        TableauPeriodes.Add(Periode)
        Init(AppliSource, TableauPeriodes)

    End Sub


    Private Function GetIdPeriodeLaPlusRecente(ByVal AppliSource As [Global].Appli) As Integer
        Dim ds As New DataSet
        Dim strSQL As String

        strSQL = "  SELECT Periode_Id "
        strSQL = strSQL & " FROM TSC_Periode"
        ' Periods that start after the current date are left out, and the descending order puts
        ' the latest start first.
        strSQL = strSQL & " WHERE Periode_Debut <= " & Conversion.Convert.ToDateBDD(Date.Now.ToString)
        strSQL = strSQL & " AND Appli_Id = " & AppliSource
        strSQL = strSQL & " ORDER BY Periode_Debut DESC"

        ' On a query error, the database message is shown and -1 is returned, which Init handles
        ' like finding no period.
        If Not [Global].Variables.BDD.ExecuteSelect(strSQL, "PeriodeCourante", ds, False) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End If

        If ds.Tables.Item("PeriodeCourante").Rows.Count = 0 Then
            Return -1
        End If

        ' With periods starting on day 10 and day 40 and today being day 50, the day-40 period
        ' comes first and its id is returned.
        Return ds.Tables.Item("PeriodeCourante").Rows.Item(0).Item("Periode_Id")

    End Function

End Class
