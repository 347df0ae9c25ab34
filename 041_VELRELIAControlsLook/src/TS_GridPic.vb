' Shows one grid row per Application and Borne pair read from the ConfigEVROTEC configuration,
' with the addresses for that pair and a status image column. Load builds and binds an empty
' DataTable with fixed columns and captions. Charger then fills it, merging entries that share a
' pair into one comma-separated address list. SetEtatPic and RazEtatPic find rows by address and
' set or clear the Etat image, and each initialized row is colored by its application code.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Graphisme.Image
Imports System.Resources

Public Class TS_GridPic : Inherits TS_Grid

    ''' <summary>
    ''' Relies on the Application column created in SelectGridPic and on the value list ModifGridPic
    ''' attaches to it.
    ''' </summary>
    Private Sub TS_GridPic_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles Me.InitializeRow
        GestionCouleur(e.Row.Cells("Application"))
    End Sub

    ''' <summary>
    ''' The schema and bound DataSource exist only after this runs, so Charger and the Etat methods
    ''' must be called after Load.
    ''' </summary>
    Private Sub TS_GridPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectGridPic()
    End Sub

    ''' <summary>
    ''' Requires DataSource to be the DataTable built on Load. When ConfigEVROTEC is Nothing the table
    ''' is left as it was, not cleared.
    ''' </summary>
    Public Sub Charger()
        Dim oTable As DataTable = CType(Me.DataSource, DataTable)
        Dim oConfig As Config.XMLConfig = VELRELIA.Global.Variables.ConfigEVROTEC

        Dim index As Integer = 0
        Dim nbpic As Integer = 0
        Dim _hash As New Hashtable
        Dim _AdressePic As String
        Dim _Application As String
        Dim _Borne As String
        Dim _key As String = String.Empty


        If Not oConfig Is Nothing Then

            ' An empty count string gives zero entries, so the table is simply cleared. A
            ' non-numeric value makes CInt throw before anything is cleared.
            Dim _strnbpic As String = oConfig.Value("GridPic_NbCarte")
            nbpic = If(String.Empty.Equals(_strnbpic), 0, CInt(_strnbpic))

            oTable.Clear()
            Dim dr As DataRow

            ' Entries are read by zero-based index (GridPic0_Application and so on). Each one
            ' builds a detached row, keyed by Application and Borne joined with a comma.
            For index = 0 To nbpic - 1

                _Application = oConfig.Value("GridPic" & index & "_Application")
                _Borne = oConfig.Value("GridPic" & index & "_Borne")
                _AdressePic = oConfig.Value("GridPic" & index & "_AdressePic")

                _key = _Application & "," & _Borne
                dr = oTable.NewRow()
                dr.Item("Application") = _Application
                dr.Item("Borne") = _Borne
                dr.Item("AdressePic") = _AdressePic

                ' A duplicate pair adds no row; its address is appended, through late binding, to
                ' the row stored first. Example: entries (1, A, 10) and (1, A, 11) give one row
                ' with AdressePic "10, 11", and the second DataRow is discarded.
                If _hash.Contains(_key) Then
                    Dim a As Object = _hash(_key)
                    a("AdressePic") &= ", " & _AdressePic
                Else
                    _hash.Add(_key, dr)
                End If
            Next

            ' Rows are added in Hashtable enumeration order, not configuration order, and the
            ' ascending sort indicator set afterwards orders the display. If a row fails to add,
            ' its message is shown and the loop goes on with the remaining keys.
            For Each _key In _hash.Keys
                Try
                    oTable.Rows.Add(CType(_hash(_key), DataRow))
                Catch _ex As Exception
                    MessageBox.Show(_ex.Message)
                End Try
            Next _key

            Me.Bands(0).Columns("Application").SortIndicator = SortIndicator.Ascending
        End If
    End Sub

    Public Sub SetEtatPic(ByVal AdressePic As String, ByVal Etat As Boolean)
        If String.Empty.Equals(AdressePic) Then Exit Sub

        Dim oRow As UltraGridRow
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        rowEnum = Me.Rows.GetEnumerator()
        Do While rowEnum.MoveNext()
            oRow = rowEnum.Current
            ' Wrapping both sides in ", " and "," matches only a whole list item. For AdressePic
            ' "10, 11", address 11 tests ", 10, 11," for ", 11," and matches, while 1 does not.
            ' Only the first matching row is updated.
            If ((", " & oRow.Cells("AdressePic").Text & ",").IndexOf(", " & AdressePic & ",") > -1) Then
                If Etat Then
                    Me.InsertCellImage(oRow.Cells("Etat"), GetFromRessource("VELRELIA.Ressources.ok2.gif"))
                Else
                    Me.InsertCellImage(oRow.Cells("Etat"), GetFromRessource("VELRELIA.Ressources.annuler.gif"))
                End If
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Sets the same status image on every row, with no address filter.
    ''' </summary>
    Public Sub SetEtatPic(ByVal Etat As Boolean)
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        rowEnum = Me.Rows.GetEnumerator()

        Dim oRow As UltraGridRow
        Do While rowEnum.MoveNext()
            oRow = rowEnum.Current
            If Etat Then
                Me.InsertCellImage(oRow.Cells("Etat"), GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                Me.InsertCellImage(oRow.Cells("Etat"), GetFromRessource("VELRELIA.Ressources.annuler.gif"))
            End If

        Loop
    End Sub

    ''' <summary>
    ''' Searches the cell text plus a trailing comma for the address plus a comma, without the
    ''' leading separator SetEtatPic uses. Only the first matching row has its Etat reset to an
    ''' empty byte array.
    ''' </summary>
    Public Sub RazEtatPic(ByVal AdressePic As String)
        Dim oRow As UltraGridRow
        Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        rowEnum = Me.Rows.GetEnumerator()
        Do While rowEnum.MoveNext()
            oRow = rowEnum.Current
            If ((oRow.Cells("AdressePic").Text & ",").IndexOf(AdressePic & ",") > -1) Then
                oRow.Cells("Etat").Value = New Byte(-1) {}
                Exit Do
            End If
        Loop
    End Sub

    Public Sub RazEtatPic()
        Dim oRow As UltraGridRow
        If Not Rows Is Nothing Then
            Dim rowEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
            rowEnum = Me.Rows.GetEnumerator()
            Do While rowEnum.MoveNext()
                oRow = rowEnum.Current
                oRow.Cells("Etat").Value = New Byte(-1) {}
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Builds the Application drop-down: a blank first item, then codes 6, 2, 3, 5, 1, 8 and 16 in
    ''' that order. Each code is shown with the Appli resource text stored under the code as a
    ''' string, so code 6 is looked up as "6".
    ''' </summary>
    Private Function SelectListAppli() As ValueList
        Dim _ListAppli As New ValueList
        Dim oRessource As New ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)
        _ListAppli.ValueListItems.Add("")
        _ListAppli.ValueListItems.Add(6, CType(oRessource.GetObject(CType(6, String)), String))
        _ListAppli.ValueListItems.Add(2, CType(oRessource.GetObject(CType(2, String)), String))
        _ListAppli.ValueListItems.Add(3, CType(oRessource.GetObject(CType(3, String)), String))
        _ListAppli.ValueListItems.Add(5, CType(oRessource.GetObject(CType(5, String)), String))
        _ListAppli.ValueListItems.Add(1, CType(oRessource.GetObject(CType(1, String)), String))
        _ListAppli.ValueListItems.Add(8, CType(oRessource.GetObject(CType(8, String)), String))
        _ListAppli.ValueListItems.Add(16, CType(oRessource.GetObject(CType(16, String)), String))
        Return _ListAppli
    End Function

    ''' <summary>
    ''' Charger, ModifGridPic, GestionCouleur and the Etat methods all address these columns by
    ''' name. Etat holds a byte array for the image renderer set up in ModifGridPic.
    ''' </summary>
    Private Sub SelectGridPic()
        'création de la datatable
        Dim oTable As New DataTable("GridPic")
        oTable.Columns.Add("Application", GetType(String))
        oTable.Columns.Add("AdressePic", GetType(String))
        oTable.Columns.Add("Borne", GetType(String))
        oTable.Columns.Add("Etat", GetType(Byte()))
        Me.DataSource = oTable
        ModifGridPic()
    End Sub

    Private Sub ModifGridPic()
        Dim oRessource As New ResourceManager("VELRELIA.Ressources.Libelle_ControlsLook", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim oBand As UltraGridBand
        oBand = Bands(0)
        oBand.Columns("Application").Header.Caption = CType(oRessource.GetObject("TS_GridPic.application"), String)
        oBand.Columns("AdressePic").Header.Caption = CType(oRessource.GetObject("TS_GridPic.adressepic"), String)
        oBand.Columns("Borne").Header.Caption = CType(oRessource.GetObject("TS_GridPic.borne"), String)
        oBand.Columns("Etat").Header.Caption = CType(oRessource.GetObject("TS_GridPic.etat"), String)

        oBand.Columns("Application").ValueList = SelectListAppli()
        Me.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        Me.AfficheExpand = False
        Me.AfficheNbLigne = False
        oBand.Override.RowSelectors = DefaultableBoolean.False
        oBand.Columns("Application").CellActivation = Activation.NoEdit
        oBand.Columns("Borne").CellAppearance.TextHAlign = HAlign.Center
        oBand.Columns("Etat").CellAppearance.ImageHAlign = HAlign.Center
        oBand.Columns("Etat").CellAppearance.ImageVAlign = VAlign.Middle
        oBand.Columns("Etat").Editor = New Infragistics.Win.EmbeddableImageRenderer
    End Sub

    Private Sub GestionCouleur(ByVal cellule As Infragistics.Win.UltraWinGrid.UltraGridCell)
        Dim index As Integer = 0
        ' GetValue maps the cell's displayed text back to its value list code, and that code picks
        ' the row background. For example, a row whose Application shows the text for code 3 turns
        ' MistyRose. Codes not listed below give White.
        Select Case CInt(cellule.Column.ValueList.GetValue(cellule.Text, index))
            Case 1
                cellule.Row.Appearance.BackColor = Color.Gainsboro
            Case 3
                cellule.Row.Appearance.BackColor = Color.MistyRose
            Case 6
                cellule.Row.Appearance.BackColor = Color.Linen
            Case 16
                cellule.Row.Appearance.BackColor = Color.Bisque
            Case 8
                cellule.Row.Appearance.BackColor = Color.Pink
            Case 2
                cellule.Row.Appearance.BackColor = Color.Thistle
            Case 5
                cellule.Row.Appearance.BackColor = Color.Moccasin
            Case Else
                cellule.Row.Appearance.BackColor = Color.White
        End Select
    End Sub

End Class
