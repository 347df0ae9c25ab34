' A record-navigation user control that loads a DataTable, either from a query run through
' Connexion or from a supplied DataSet, and binds it to a CurrencyManager taken from the control's
' BindingContext. The buttons and the Deplace* search methods all move by setting cm.Position. The
' cm_PositionChanged handler then updates the "n / total" label, reads the key of the current row
' into IdValue, records the position, enables or disables the buttons and raises PositionChanged.
' A Charger overload must run before any navigation, search or GetValue call, because cm is
' Nothing until then.
Option Explicit On
Public Class TS_NavBar
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Declared without a type, so it is Object and ExecuteSelect is called late-bound; it must be
    ''' set before the query overloads of Charger are used.
    ''' </summary>
    Public Property Connexion() = Nothing
    Private _RecordCount As Long = 0
    Private _IdValue As Decimal = Nothing
    Private _ClefPrimaire As String
    Private _PositionCourante As Integer = 0
    Private myDataTable As New DataTable
    Private sRequete As String = ""
    ''' <summary>
    ''' Direction argument for DeplaceByCarte and DeplaceByDivision.
    ''' </summary>
    Public Enum Sens
        Suivant
        Precedent
    End Enum
    Public ReadOnly Property RecordCount() As Long
        Get
            Return _RecordCount
        End Get
    End Property
    Public Property PositionVisible() As Boolean
        Get
            Return Me.lblPosition.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.lblPosition.Visible = Value
        End Set
    End Property
    Public ReadOnly Property IdValue() As Decimal
        Get
            Return _IdValue
        End Get
    End Property
    Public Property ClefPrimaire() As String
        Get
            Return _ClefPrimaire
        End Get
        Set(ByVal Value As String)
            _ClefPrimaire = Value
        End Set
    End Property
    Public ReadOnly Property PositionCourante() As Long
        Get
            Return _PositionCourante
        End Get
    End Property
    Public Property Message() As String
        Get
            Return Me.lblMessage.Text
        End Get
        Set(ByVal Value As String)
            Me.lblMessage.Text = Value
            ' A blank or whitespace-only text hides the label; Trim is called on Value, so it must
            ' not be Nothing.
            If Value.Trim = "" Then
                Me.lblMessage.Visible = False
            Else
                Me.lblMessage.Visible = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' WithEvents, so assigning a new manager in Charger moves the PositionChanged handler to it.
    ''' </summary>
    Private WithEvents cm As CurrencyManager
    Public Event PositionChanged()
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub cmdPremier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPremier.Click
        cm.Position = 0
    End Sub
    Private Sub cmdPrecedent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrecedent.Click
        cm.Position -= 1
    End Sub
    Private Sub cmdSuivant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuivant.Click
        cm.Position += 1
    End Sub
    Private Sub cmdDernier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDernier.Click
        cm.Position = cm.Count - 1
    End Sub
    Private Sub cm_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cm.PositionChanged
        ' Position is zero-based, so position 0 of 5 rows shows "1 / 5".
        Me.lblPosition.Text = CStr(CDbl(cm.Position.ToString) + 1) & " / " & cm.Count.ToString
        ' The key column must hold values convertible to Decimal.
        _IdValue = CDec(Me.myDataTable.Rows(cm.Position)(Me._ClefPrimaire))
        _PositionCourante = cm.Position
        InitBoutons()
        RaiseEvent PositionChanged()
    End Sub
    Public Sub Charger(ByVal Requete As String, ByVal PrimaryKey As String)
        Charger(Requete, PrimaryKey, 0)
    End Sub
    Public Sub Charger(ByVal ds As DataSet, ByVal PrimaryKey As String)
        Charger(ds, PrimaryKey, 0)
    End Sub
    Public Sub Charger(ByVal Requete As String, ByVal PrimaryKey As String, ByVal Id As Integer)
        Dim ds As New DataSet
        Try
            Me.sRequete = Requete
            ' sRequete is stored before the query runs so that RefreshData can re-run it. Any
            ' error here or in the nested Charger is swallowed by the empty Catch, so the caller
            ' gets no exception.
            Connexion.ExecuteSelect(Requete, "Select", ds)
            Me.myDataTable = ds.Tables(0)
            Charger(ds, PrimaryKey, Id)
        Catch
        End Try
    End Sub
    Public Sub Charger(ByVal ds As DataSet, ByVal PrimaryKey As String, ByVal Id As Integer)
        Try
            Me.myDataTable = ds.Tables(0)
            ' BindingContext returns the same CurrencyManager for the same DataTable object, so
            ' only a new table gets a fresh manager.
            Me.cm = CType(Me.BindingContext.Item(Me.myDataTable), CurrencyManager)
            _PositionCourante = 0
            Me._RecordCount = Me.myDataTable.Rows.Count
            Dim key(0) As DataColumn
            Me._ClefPrimaire = PrimaryKey
            key(0) = Me.myDataTable.Columns.Item(PrimaryKey)
            ' Makes the named column the table's PrimaryKey; duplicate values in that column make
            ' this assignment throw.
            Me.myDataTable.PrimaryKey = key
            If Me._RecordCount > 0 Then
                Me.lblPosition.Text = CStr(CDbl(cm.Position.ToString) + 1) & " / " & cm.Count.ToString
                ' With Id 0 the cursor stays on the first row, where the manager raises no
                ' PositionChanged, so IdValue is set and the event is raised here.
                If Id = 0 Then
                    _IdValue = CDec(Me.myDataTable.Rows(cm.Position)(Me._ClefPrimaire))
                    RaiseEvent PositionChanged()
                Else
                    DeplaceById(Id)
                    ' If DeplaceById moved away from row 0, cm_PositionChanged has already set
                    ' IdValue and raised the event. Position 0 means the Id was on the first row
                    ' or was not found.
                    If _PositionCourante = 0 Then
                        _IdValue = CDec(Me.myDataTable.Rows(cm.Position)(Me._ClefPrimaire))
                        RaiseEvent PositionChanged()
                    End If
                End If
            Else
                Me.lblPosition.Text = "0 / 0"
            End If
            InitBoutons()
        Catch ex As Exception
            ' Rethrown as a plain Exception carrying only the original message.
            Throw New Exception(ex.Message)
        End Try
    End Sub
    Public Sub Deplace(ByVal PositionCurseur As Integer)
        cm.Position = PositionCurseur
    End Sub
    ''' <summary>
    ''' With bSansTri the table is scanned in row order and the first equal value wins. Otherwise
    ''' DefaultView is sorted on FieldName and Find returns the index in that sorted view, or -1
    ''' when nothing matches. The sort stays on DefaultView after the call.
    ''' </summary>
    Public Function DeplaceBy(ByVal FieldName As String, ByVal Valeur As String, Optional ByVal bSansTri As Boolean = False) As Boolean
        Dim PositionTrouve As Integer = -1
        If bSansTri Then
            Dim iB As Integer
            For iB = 0 To Me.myDataTable.Rows.Count - 1
                If Me.myDataTable.Rows(iB)(FieldName) = Valeur Then
                    PositionTrouve = iB
                    Exit For
                End If
            Next
            If PositionTrouve > Me.myDataTable.Rows.Count - 1 Or PositionTrouve = -1 Then Return False
        Else
            Dim dv As DataView = Me.myDataTable.DefaultView
            dv.Sort = FieldName
            PositionTrouve = dv.Find(Valeur)
            If PositionTrouve > dv.Count - 1 Or PositionTrouve = -1 Then Return False
        End If
        Deplace(CInt(PositionTrouve))
        Return True
    End Function
    Public Sub DeplaceById(ByVal Id As Integer)
        Dim i As Integer
        For i = 0 To Me.myDataTable.Rows.Count - 1
            ' Keys are compared as strings, so a key stored as 42 matches Id 42. If no row
            ' matches, the cursor does not move.
            If Me.myDataTable.Rows(i)(Me._ClefPrimaire).ToString = Id.ToString Then
                Deplace(i)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sorts the view on (Hote_Carte, Hote_Id), finds the current row's pair and moves to the key
    ''' of its neighbour in that order. For example, if the current row is at sorted index 3 of 10,
    ''' Suivant moves to the key at index 4.
    ''' </summary>
    Public Sub DeplaceByCarte(ByVal DeplaceVers As Sens)
        If Me.myDataTable.Rows.Count = 0 Then Exit Sub
        Dim CleTrouve(1) As String

        CleTrouve(0) = Me.GetValue("Hote_Carte")
        CleTrouve(1) = Me.GetValue("Hote_Id")

        Dim dv As DataView = Me.myDataTable.DefaultView
        dv.Sort = "Hote_Carte, Hote_Id"
        Dim iTrouve As Integer = dv.Find(CleTrouve)
        Dim iIdTrouve As Integer = -1
        Select Case DeplaceVers
            Case Sens.Suivant
                ' Already last in the sorted order: no move.
                If iTrouve >= dv.Count - 1 Then Exit Sub
                ' The neighbour's key is stored in an Integer, so the key column must hold whole
                ' numbers.
                iIdTrouve = dv(iTrouve + 1)(_ClefPrimaire)
            Case Sens.Precedent
                If iTrouve = 0 Then Exit Sub
                iIdTrouve = dv(iTrouve - 1)(_ClefPrimaire)
        End Select
        If iIdTrouve <> -1 Then DeplaceById(iIdTrouve)
    End Sub
    ''' <summary>
    ''' Walks rows sorted by Division_Divcod forward or backward. Once the current code has been
    ''' seen, the first row with a different code is the target. With codes A,A,B,B,C and current B,
    ''' Suivant reaches C at index 4, and Precedent walks back from the end and stops at the A at
    ''' index 1. If no other code follows, the cursor stays.
    ''' </summary>
    Public Sub DeplaceByDivision(ByVal DeplaceVers As Sens)
        Dim CleTrouve As String = Me.GetValue("Division_Divcod")
        Dim r() As DataRow = Me.myDataTable.Select("", "Division_Divcod")
        Dim bEncours As Boolean = False
        Dim PositionTrouve As Integer = -1
        Dim i As Integer = 0
        Dim iDebut As Integer = 0
        Dim iFin As Integer = 0
        Dim iPas As Integer = 0
        Select Case DeplaceVers
            Case Sens.Suivant
                iDebut = 0
                iFin = r.Length - 1
                iPas = 1
            Case Sens.Precedent
                iDebut = r.Length - 1
                iFin = 0
                iPas = -1
        End Select
        For i = iDebut To iFin Step iPas
            If bEncours And CStr(r(i)("Division_Divcod")) <> CleTrouve Then
                PositionTrouve = r(i)(_ClefPrimaire)
                Exit For
            End If
            If CStr(r(i)("Division_Divcod")) = CleTrouve Then
                bEncours = True
            End If
        Next
        If PositionTrouve <> -1 Then
            DeplaceById(PositionTrouve)
        End If
    End Sub
    ''' <summary>
    ''' A case-insensitive substring match; the first matching row in table order wins. Any error,
    ''' such as an unknown column, returns False.
    ''' </summary>
    Public Function DeplaceLike(ByVal FieldName As String, ByVal Valeur As String) As Boolean
        Dim PositionTrouve As Integer = -1
        Dim sValeur As String = ""

        Try
            Dim iB As Integer
            For iB = 0 To Me.myDataTable.Rows.Count - 1
                sValeur = Me.myDataTable.Rows(iB)(FieldName).ToString.ToLower
                If sValeur.Contains(Valeur.ToLower) Then
                    PositionTrouve = iB
                    Exit For
                End If
            Next
            If PositionTrouve > Me.myDataTable.Rows.Count - 1 Or PositionTrouve = -1 Then Return False
            Deplace(CInt(PositionTrouve))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' PerformClick clicks only when the button can be selected, so these calls do nothing while
    ''' InitBoutons has the button disabled.
    ''' </summary>
    Public Sub DeplaceDernier()
        cmdDernier.PerformClick()
    End Sub
    Public Sub DeplacePrecedent()
        cmdPrecedent.PerformClick()
    End Sub
    Public Sub DeplacePremier()
        cmdPremier.PerformClick()
    End Sub
    Public Sub DeplaceSuivant()
        cmdSuivant.PerformClick()
    End Sub
    Public Function GetValue(ByVal Champ As String) As String
        ' Returns the current row's field as text; DBNull gives an empty string.
        Return Me.myDataTable.Rows(cm.Position)(Champ).ToString
    End Function
    ''' <summary>
    ''' Re-runs the stored query, then restores the previous row index, not the previous key. If
    ''' rows were added or removed, a different record can become current.
    ''' </summary>
    Public Sub RefreshData()
        Dim pos As Integer = 0
        pos = cm.Position
        Charger(sRequete, _ClefPrimaire)
        cm.Position = pos
    End Sub
    Public Function GetNextId() As String
        ' On the last row this returns the previous row's key, so it needs at least two rows
        ' there.
        If cm.Position = cm.Count - 1 Then
            Return Me.myDataTable.Rows(cm.Position - 1)(_ClefPrimaire).ToString
        Else
            Return Me.myDataTable.Rows(cm.Position + 1)(_ClefPrimaire).ToString
        End If
    End Function
    ''' <summary>
    ''' With 5 rows, position 0 disables First and Previous, and position 4 disables Last and Next.
    ''' With 0 rows all four buttons are disabled.
    ''' </summary>
    Private Sub InitBoutons()
        If _PositionCourante = 0 Then
            Me.cmdPremier.Enabled = False
            Me.cmdPrecedent.Enabled = False
        Else
            Me.cmdPremier.Enabled = True
            Me.cmdPrecedent.Enabled = True
        End If
        If (_PositionCourante = _RecordCount - 1) Or _RecordCount = 0 Then
            Me.cmdDernier.Enabled = False
            Me.cmdSuivant.Enabled = False
        Else
            Me.cmdDernier.Enabled = True
            Me.cmdSuivant.Enabled = True
        End If
    End Sub
End Class
