' Shows the meal passages recorded at the self-service terminals in one grid, and counts by tariff
' and host type in a second grid. A check box switches between the two grids. RecupPassages
' rebuilds both grids from modMain.FichierRepas and feeds each regular and disposable-card passage
' through AddPassage. AddPassage adds the detail row and then has Recap raise the matching
' counters. The public DeletePassage finds the row by serial number and lets the private overload
' remove the passage from the files and terminal totals. A full reload follows, because the recap
' counters are only ever incremented.
Imports VELRELIA.Global
Imports VELRELIA.IO

Public Class VisuPassage

    ''' <summary>
    ''' Supplies the detail grid's column headers, looked up by the key "&lt;control
    ''' name&gt;.&lt;column key&gt;".
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the display captions for each TypeHote value in both recap layouts.
    ''' </summary>
    Private rmTypeHote As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Public Property CacherDetailVisible() As Boolean
        Get
            Return cmdCacherDetail.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Each assignment of False widens the detail grid by another 300, so setting False
            ' twice widens it twice.
            cmdCacherDetail.Visible = value
            If cmdCacherDetail.Visible = False Then
                grdPassage.Width += 300
            End If
        End Set
    End Property

    Public Sub New()

        InitializeComponent()
        ' The grids must be built here because AddPassage and Recap assume the bound tables and
        ' their columns already exist.
        InitGrid()

    End Sub


    Private Sub cmdCacherDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCacherDetail.Click
        ' Hides the whole control, not just the detail grid.
        Me.Visible = False
    End Sub

    Private Sub chkRecap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecap.CheckedChanged

        ' Exactly one grid is visible at a time: the detail list when unchecked, the recap when
        ' checked.
        grdPassage.Visible = Not chkRecap.Checked
        grdRecap.Visible = chkRecap.Checked

    End Sub

    ''' <summary>
    ''' Binds a fresh empty table to the detail grid, which discards any previous rows. It also
    ''' rebuilds the recap grid, so the two always restart together; RecupPassages relies on this to
    ''' clear both grids.
    ''' </summary>
    Private Sub InitGrid()

        Dim dt As DataTable = New DataTable
        ' Typed as DateTime so the string time passed to AddPassage is converted, and so the
        ' descending sort in GetLastPassage orders by time.
        dt.Columns.Add("Heure_Passage", GetType(DateTime))
        dt.Columns.Add("Hote_EleNom", GetType(String))
        dt.Columns.Add("Hote_ElePre", GetType(String))
        dt.Columns.Add("Tarif", GetType(String))
        dt.Columns.Add("Division_Divcod", GetType(String))
        dt.Columns.Add("NumBorne", GetType(String))
        dt.Columns.Add("NumSerie", GetType(String))
        dt.Columns.Add("Hote_EleCom", GetType(String))
        dt.Columns.Add("Totalisateur", GetType(String))

        grdPassage.DataSource = dt

        Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each c In grdPassage.Bands(0).Columns
            ' A key missing from the resource file gives an empty or missing caption rather than
            ' an error for that column.
            c.Header.Caption = rmLibelle.GetString(Me.Name & "." & c.Key)
        Next

        grdPassage.Bands(0).Columns("Heure_Passage").MaskInput = "hh:mm:ss"
        grdPassage.Bands(0).Columns("Heure_Passage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' NumSerie, Hote_EleCom and Totalisateur are hidden but must stay in the table, because
        ' the private DeletePassage reads them from the selected row.
        grdPassage.Bands(0).Columns("NumSerie").Hidden = True
        grdPassage.Bands(0).Columns("Hote_EleCom").Hidden = True
        grdPassage.Bands(0).Columns("Totalisateur").Hidden = True
        grdPassage.Bands(0).Columns("Heure_Passage").Width = 100
        grdPassage.Bands(0).Columns("Hote_EleNom").Width = 150
        grdPassage.Bands(0).Columns("Hote_ElePre").Width = 150
        grdPassage.Bands(0).Columns("Division_Divcod").Width = 100
        grdPassage.Bands(0).Columns("NumBorne").Width = 50
        grdPassage.Bands(0).Columns("NumBorne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        grdPassage.Pyjama()

        grdPassage.ColToSearch = "Hote_EleNom"

        InitGridRecap()

    End Sub

    ''' <summary>
    ''' Lays out the recap with one row per tariff label and one string column per host type, named
    ''' by the type's integer value. A Total column is added, plus a final Total row holding the
    ''' column sums.
    ''' </summary>
    Private Sub InitGridRecap()

        Dim dt As DataTable = New DataTable
        dt.Columns.Add("Tarif", GetType(String))
        ' The primary key lets Recap find a tariff's row with Rows.Find.
        dt.PrimaryKey = New DataColumn() {dt.Columns("Tarif")}
        dt.Columns.Add("SortTarif", GetType(String))
        dt.Columns.Add(CInt(TypeHote.Standard).ToString)
        dt.Columns(dt.Columns.Count - 1).Caption = rmTypeHote.GetString(TypeHote.Standard)
        dt.Columns.Add(CInt(TypeHote.Pdej).ToString)
        dt.Columns(dt.Columns.Count - 1).Caption = rmTypeHote.GetString(TypeHote.Pdej)
        dt.Columns.Add(CInt(TypeHote.Goute).ToString)
        dt.Columns(dt.Columns.Count - 1).Caption = rmTypeHote.GetString(TypeHote.Goute)
        dt.Columns.Add(CInt(TypeHote.Collation).ToString)
        dt.Columns(dt.Columns.Count - 1).Caption = rmTypeHote.GetString(TypeHote.Collation)
        dt.Columns.Add("Total", GetType(Integer))
        ' The Total row gets SortTarif "ZZZ" so that the ascending sort on SortTarif places it
        ' after the tariff labels. Recap also inserts new tariffs at index 0, so this row always
        ' stays last in the table.
        dt.Rows.Add("Total", "ZZZ")

        grdRecap.DataSource = dt

        With grdRecap.Bands(0)
            .Columns("Total").Header.Appearance.ForeColor = Color.Red
            .Columns("Total").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .Columns("Total").CellAppearance.ForeColor = Color.Red
            .Columns("Total").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

            Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each c In .Columns
                If c.Key <> "Tarif" Then c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                ' Only row 0 exists at this point, which is the Total row, so these styles mark
                ' that row in red bold.
                grdRecap.Rows(0).Cells(c.Key).Appearance.ForeColor = Color.Red
                grdRecap.Rows(0).Cells(c.Key).Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                c.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            Next

            .Columns("SortTarif").Hidden = True

        End With

        grdRecap.UnSelectRow = True

    End Sub

    ''' <summary>
    ''' Alternate recap layout: one row per host type plus a Total row at position 4, with one
    ''' integer column added per tariff by Recap2.
    ''' </summary>
    Private Sub InitGridRecap2()

        Dim dt As DataTable = New DataTable
        dt.Columns.Add("Elecom_Lib", GetType(String))
        dt.Columns.Add("Hote_Elecom", GetType(Integer))
        dt.Columns.Add("Total", GetType(Integer))
        dt.Rows.Add(rmTypeHote.GetString(TypeHote.Standard), TypeHote.Standard)
        dt.Rows.Add(rmTypeHote.GetString(TypeHote.Pdej), TypeHote.Pdej)
        dt.Rows.Add(rmTypeHote.GetString(TypeHote.Goute), TypeHote.Goute)
        dt.Rows.Add(rmTypeHote.GetString(TypeHote.Collation), TypeHote.Collation)
        ' The 4 stored in Hote_Elecom matches the row position Recap2 treats as the totals row.
        dt.Rows.Add("Total", 4)

        grdRecap.DataSource = dt

        grdRecap.Bands(0).Columns("Hote_Elecom").Hidden = True
        grdRecap.Bands(0).Columns("Total").Header.Appearance.ForeColor = Color.Red
        grdRecap.Bands(0).Columns("Total").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

        grdRecap.Bands(0).Columns("Elecom_Lib").Header.Caption = "Type d'hôte"

        grdRecap.UnSelectRow = True

    End Sub

    ''' <summary>
    ''' Works on the first selected row of the detail grid, so the public overload must select the
    ''' target row first.
    ''' </summary>
    Private Sub DeletePassage()
        Journal.DeletePassage(grdPassage.Selected.Rows(0).Cells("NumSerie").Value)
        Dim tot As Integer = grdPassage.Selected.Rows(0).Cells("Totalisateur").Value
        Dim n As Integer = grdPassage.Selected.Rows(0).Cells("NumBorne").Value
        ' Disposable-card passages carry the name "Carte Jetable". They are removed from their own
        ' list and lower the terminal's TotalJetables. Other passages remove the meal from the
        ' terminal by host type.
        If grdPassage.Selected.Rows(0).Cells("Hote_EleNom").Value <> "Carte Jetable" Then
            modMain.FichierRepas.DeletePassage(grdPassage.Selected.Rows(0).Cells("NumSerie").Value)
            ' The terminal totals are only adjusted when that terminal number is known in
            ' BorneSelf; the file deletion, counter decrement and save happen either way.
            If BorneSelf.ContainsKey(n) Then
                BorneSelf(n).RetirerRepas(grdPassage.Selected.Rows(0).Cells("Hote_EleCom").Value)
                modFonctions.MajTotCuisine(BorneSelf(n))
            End If
            fMain.Compteur.Incrementer(-1)
            fMain.SauveWebSelf()
        Else
            modMain.FichierRepas.DeletePassageCJ(grdPassage.Selected.Rows(0).Cells("NumSerie").Value)
            If BorneSelf.ContainsKey(n) Then
                With BorneSelf(n)
                    .TotalJetables -= 1
                    modFonctions.MajTotCuisine(BorneSelf(n))
                End With
            End If
            fMain.Compteur.Incrementer(-1)
            fMain.SauveWebSelf()

        End If
        ' Rebuilds both grids from the files, so the detail list and the recap counts both reflect
        ' the deletion.
        RecupPassages()
    End Sub

    ''' <summary>
    ''' Adds one passage to the recap. For example, two passages of tariff "1-A" with an empty host
    ''' type give row "1-A" a Collation column of 2 and a Total of 2. The Total row gets the same +2
    ''' in both of its columns. Any error, such as a host type matching no column, is only logged.
    ''' </summary>
    Private Sub Recap(ByVal Tarif_Lib As String, ByVal Hote_Elecom As String)

        Try

            Dim dt As DataTable = CType(grdRecap.DataSource, DataTable)
            Dim Ar As ArrayList = New ArrayList
            Dim drTarif As DataRow = Nothing
            drTarif = dt.Rows.Find(Tarif_Lib)
            Dim hote As Integer
            If drTarif Is Nothing Then
                drTarif = dt.NewRow
                drTarif("Tarif") = Tarif_Lib
                drTarif("SortTarif") = Tarif_Lib
                ' Inserting at 0 rather than appending keeps the Total row at the last index,
                ' which the column-total updates below rely on.
                dt.Rows.InsertAt(drTarif, 0)
            End If
            If Hote_Elecom = "" Then
                ' Passages with no host type, such as disposable-card ones, are counted under
                ' Collation. The integer's text gives the column name.
                hote = TypeHote.Collation
                Hote_Elecom = hote.ToString
            End If

            If IsDBNull(drTarif(Hote_Elecom)) Then
                drTarif(Hote_Elecom) = 1
            Else
                drTarif(Hote_Elecom) += 1
            End If
            If IsDBNull(drTarif("Total")) Then
                drTarif("Total") = 1
            Else
                drTarif("Total") += 1
            End If

            ' The last row is always the Total row, so this adds the same passage to the column
            ' sum and the grand total.
            If IsDBNull(dt.Rows(dt.Rows.Count - 1).Item(Hote_Elecom)) Then
                dt.Rows(dt.Rows.Count - 1).Item(Hote_Elecom) = 1
            Else
                dt.Rows(dt.Rows.Count - 1).Item(Hote_Elecom) += 1
            End If
            If IsDBNull(dt.Rows(dt.Rows.Count - 1).Item("Total")) Then
                dt.Rows(dt.Rows.Count - 1).Item("Total") = 1
            Else
                dt.Rows(dt.Rows.Count - 1).Item("Total") += 1
            End If

            grdRecap.UpdateData()
            grdRecap.Bands(0).Columns("SortTarif").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

        Catch ex As Exception
            FileRW.AddToLogFile(FICHIER_LOG, "(VisuPassage.Recap) " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Recap for the InitGridRecap2 layout. Each new tariff label becomes an integer column. The
    ''' host-type text is used as the row position, in the order InitGridRecap2 added the rows. An
    ''' empty host type maps to position 4, the Total row.
    ''' </summary>
    Private Sub Recap2(ByVal Tarif_Lib As String, ByVal Hote_Elecom As String)

        Try

            Dim dt As DataTable = CType(grdRecap.DataSource, DataTable)
            Dim Ar As ArrayList = New ArrayList

            'ajouter nouvelle colonne de tarif
            If Not dt.Columns.Contains(Tarif_Lib) Then
                dt.Columns.Add(Tarif_Lib, GetType(Integer))
            End If
            If Hote_Elecom = "" Then
                Hote_Elecom = "4"
            End If
            If IsDBNull(dt.Rows(Hote_Elecom).Item(Tarif_Lib)) Then
                dt.Rows(Hote_Elecom).Item(Tarif_Lib) = 1
            Else
                dt.Rows(Hote_Elecom).Item(Tarif_Lib) += 1
            End If
            If IsDBNull(dt.Rows(Hote_Elecom).Item("Total")) Then
                dt.Rows(Hote_Elecom).Item("Total") = 1
            Else
                dt.Rows(Hote_Elecom).Item("Total") += 1
            End If

            ' Row 4 is the Total row, and this cell holds the tariff column's sum.
            If IsDBNull(dt.Rows(4).Item(Tarif_Lib)) Then
                dt.Rows(4).Item(Tarif_Lib) = 1
            Else
                dt.Rows(4).Item(Tarif_Lib) += 1
            End If

            grdRecap.UpdateData()

            Dim hshColumnByTarif As Hashtable = New Hashtable()
            Dim arrayColumnVal As ArrayList = New ArrayList()
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In grdRecap.Bands(0).Columns
                If col.Key.ToLower <> "Elecom_Lib".ToLower AndAlso col.Key.ToLower <> "Hote_Elecom".ToLower Then

                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    If Not (col.Key.ToLower = "Total".ToLower) Then
                        arrayColumnVal.Add(col.Key)
                    End If

                End If
                grdRecap.Rows(4).Cells(col.Key).Appearance.ForeColor = Color.Red
                grdRecap.Rows(4).Cells(col.Key).Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
            Next

            ' Orders the tariff columns alphabetically. They are then placed from visible position
            ' 1 onward, after the label column, and Total is moved to the end.
            arrayColumnVal.Sort()

            For I As Integer = 0 To arrayColumnVal.Count - 1
                grdRecap.Bands(0).Columns(arrayColumnVal.Item(I)).Header.VisiblePosition = 1 + I
            Next


            grdRecap.Bands(0).Columns("Total").Header.VisiblePosition = grdRecap.Bands(0).Columns.Count - 1

            grdRecap.Bands(0).Columns("Total").CellAppearance.ForeColor = Color.Red
            grdRecap.Bands(0).Columns("Total").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

        Catch ex As Exception
            FileRW.AddToLogFile(FICHIER_LOG, "(VisuPassage.Recap) " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one detail row and then counts the passage in the recap. If filling the row fails, a
    ''' placeholder row reading "Erreur enregistrement" is added instead, and the passage is still
    ''' counted.
    ''' </summary>
    Public Sub AddPassage(ByVal Hote_EleNom As String, ByVal Hote_ElePre As String, _
                                    ByVal Tarif_Lib As String, ByVal Division_Divcod As String, _
                                    ByVal Heure_Passage As String, ByVal NumBorne As Integer, _
                                    ByVal NumSerie As String, ByVal Hote_EleCom As String, _
                                    ByVal Totalisateur As Integer)

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Try

            row = grdPassage.Bands(0).AddNew

            row.Cells("Hote_EleNom").Value = Hote_EleNom
            row.Cells("Hote_ElePre").Value = Hote_ElePre
            row.Cells("Tarif").Value = Tarif_Lib
            row.Cells("Division_Divcod").Value = Division_Divcod
            ' The string is converted to the DateTime column type. A value that cannot be
            ' converted sends execution to the placeholder branch.
            row.Cells("Heure_Passage").Value = Heure_Passage
            row.Cells("NumBorne").Value = NumBorne
            row.Cells("NumSerie").Value = NumSerie
            row.Cells("Hote_EleCom").Value = Hote_EleCom
            row.Cells("Totalisateur").Value = Totalisateur
            grdPassage.UpdateData()

        Catch ex As Exception
            row = grdPassage.Bands(0).AddNew
            row.Cells("Hote_EleNom").Value = "Erreur"
            row.Cells("Hote_ElePre").Value = "enregistrement"
        End Try

        Recap(Tarif_Lib, Hote_EleCom)

    End Sub

    ''' <summary>
    ''' Reloads everything from the passages file. Any read error shows a stop message and rethrows,
    ''' so callers must be prepared for this to end the application.
    ''' </summary>
    Public Sub RecupPassages()

        ' RAZ Grille
        InitGrid()

        ' When a USB or URL source is configured, the file is refreshed before it is read.
        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminUSB", False) OrElse _
               VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminURL", False) Then
            '---- Reccupérer FichierRepas.xml
            modMain.FichierRepas.UpdatePreparation()
        End If

        Dim drPassage As DataRow
        Try
            Dim drsPassages() As DataRow = modMain.FichierRepas.GetPassages
            If Not drsPassages Is Nothing Then
                For Each drPassage In drsPassages
                    ' The tariff label combines the tariff number and name, e.g. "3" and "Menu"
                    ' give "3-Menu". This label is the recap row key.
                    AddPassage(drPassage("Hote_EleNom"), drPassage("Hote_ElePre"), drPassage("Tarif_Num_Tarif") & "-" & drPassage("Tarif_Lib"), _
                                    drPassage("Division_Divcod"), drPassage("Date_Passage"), drPassage("Num_Borne"), _
                                    drPassage("NumSerie"), drPassage("Hote_EleCom"), drPassage("Totalisateur"))
                Next
            End If

            Dim drsPassagesCJ() As DataRow = modMain.FichierRepas.GetPassagesCJ
            If Not drsPassagesCJ Is Nothing Then
                For Each drPassage In drsPassagesCJ
                    ' Disposable-card passages are given an empty host type, so Recap counts them
                    ' under Collation.
                    AddPassage(drPassage("Hote_EleNom"), drPassage("Hote_ElePre"), drPassage("Num_Tarif") & "-" & drPassage("Lib_Tarif"), _
                                    drPassage("Division_Divcod"), drPassage("Date_Passage"), drPassage("Num_Borne"), drPassage("NumSerie"), "", drPassage("Totalisateur"))
                Next
            End If
        Catch ex As Exception

            Dim msg As String = "Erreur de reprise des passages du fichier"
            msg &= vbCrLf & "'" & modMain.FichierRepas.NomFicRepas & "'"
            msg &= vbCrLf & "(" & ex.Message & ")"
            msg &= vbCrLf
            msg &= vbCrLf & "Si vous venez d'installer une nouvelle version de LorbeVo,"
            msg &= vbCrLf & "il est conseillé de supprimer tous les fichiers 'Dejeuner_XX.xml'"
            msg &= vbCrLf & "contenus dans le répertoire '" & VELRELIA.Global.Variables.AppDir & "'."
            msg &= vbCrLf
            msg &= vbCrLf & "Cette application va maintenant se terminer."
            modMain.msgBox.Show(msg, _
                    Application.ProductName, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Stop)
            Throw New Exception("Erreur de lecture de '" & modMain.FichierRepas.NomFicRepas & "'")
        End Try

    End Sub

    ''' <summary>
    ''' Clearing the selection first makes sure the only selected row is the match, which the
    ''' private overload reads as row 0. If no row has the serial number, only the journal entry is
    ''' written, with the host id.
    ''' </summary>
    Public Sub DeletePassage(ByVal NumSerie As String, ByVal Hote_Id As Integer)
        grdPassage.Selected.Rows.Clear()
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdPassage.Rows
            If row.Cells("NumSerie").Value = NumSerie Then
                row.Selected = True
                Exit For
            End If
        Next
        If grdPassage.Selected.Rows.Count() = 0 Then
            VELRELIA.Global.Journal.DeletePassage(NumSerie, Hote_Id, VELRELIA.Global.Acte.DeletePassage)
        Else
            DeletePassage()
        End If
    End Sub

    ''' <summary>
    ''' The descending sort on time makes the loop meet the newest passage for the terminal first.
    ''' NumBorne is compared as text because the column is a String. If no row matches, the ByRef
    ''' outputs keep their incoming values.
    ''' </summary>
    Public Sub GetLastPassage(ByVal NumBorne As Integer, ByRef Hote_EleNom As String, ByRef Hote_ElePre As String, ByRef Heure_Passage As String)

        grdPassage.Bands(0).Columns("Heure_Passage").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdPassage.Rows
            If row.Cells("NumBorne").Value = NumBorne.ToString Then
                Hote_EleNom = row.Cells("Hote_EleNom").Value
                Hote_ElePre = row.Cells("Hote_ElePre").Value
                Heure_Passage = CType(row.Cells("Heure_Passage").Value, Date).ToLongTimeString
                Exit For
            End If
        Next

    End Sub
End Class
