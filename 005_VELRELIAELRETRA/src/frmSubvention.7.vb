' Lists, checks and inserts the variable-subsidy tranches of a period in grdSubventionVarTranche.
' SelectListeSubventionVarTranche runs one grouped query per period, fills the grid, and then
' hands it to ModifGridSubventionVarTranche for column setup and row formatting.
' IsSaisieValideSubventionVarTranche checks the grid rows before saving.
' InsertSubventionVarTranche writes the grid's last row and its regime links inside one BDD
' transaction, then reloads the grid. The insert and the reload share the form-level
' iPeriodeTranche, and the hidden Regime_Ids and PeriodeBloque columns carry data between loading,
' validation and insertion.
#Region "Imports"
Imports System.Windows.Forms
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.DataClass
Imports VELRELIA.Graphisme
Imports VELRELIA.Ressources
#End Region
Partial Public Class frmSubvention
    Inherits VELRELIA.Forms.FormTS

#Region "Fonctions propres à l'onglet Paramétrage des tranches"
    ''' <summary>
    ''' Loads every tranche of Periode_Id, one row per tranche, with its linked regimes folded into
    ''' two text columns and amounts converted from stored hundredths to text.
    ''' </summary>
    Private Sub SelectListeSubventionVarTranche(ByVal Periode_Id As Integer)
        ' The hourglass set here is replaced by the Starting cursor at the end of the method.
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        Dim sSql As String = _
           "   SELECT ELRETRA_SubventionVarTranche.SubventionVarTranche_Id, ELRETRA_SubventionVar.SubventionVar_Id, SubventionVarTranche_Lib, "
        sSql &= _
           "     ELRETRA_SubventionVarTranche.Bareme_Id, SubventionVarTranche_Base_Sur_Jour, "
        sSql &= _
           "     To_Char(Float4(SubventionVarTranche_Mnt)/100 ,'999990D99') As SubventionVarTranche_Mnt, "
        sSql &= _
           "     To_Char(Float4(SubventionVarTranche_Mnt_RP20)/100 ,'999990D99') As SubventionVarTranche_Mnt_RP20, "
        sSql &= _
           "     To_Char(Float4(SubventionVarTranche_Mnt_RP30)/100 ,'999990D99') As SubventionVarTranche_Mnt_RP30, "
        sSql &= _
           "     To_Char(Float4(SubventionVarTranche_Mnt_RP40)/100 ,'999990D99') As SubventionVarTranche_Mnt_RP40, "
        sSql &= _
           "     To_Char(Float4(SubventionVarTranche_Mnt_RP100)/100 ,'999990D99') As SubventionVarTranche_Mnt_RP100, "
        sSql &= _
           "     COALESCE(GROUP_CONCAT(ELRETRA_SubventionVarTranche_Regime.Regime_Id::text), '') AS Regime_Ids, "
        sSql &= _
           "     COALESCE(GROUP_CONCAT(DISTINCT TSF_Regime.Regime_Lib), 'Toutes') AS Regime_Libs, "
        sSql &= _
            "     True::Boolean AS PeriodeBloque "
        sSql &= _
           " FROM ELRETRA_SubventionVarTranche "
        sSql &= _
           "    INNER JOIN ELRETRA_SubventionVar ON ELRETRA_SubventionVar.SubventionVar_Id = ELRETRA_SubventionVarTranche.SubventionVar_Id "
        sSql &= _
           "    LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = ELRETRA_SubventionVarTranche.Bareme_Id "
        sSql &= _
           "    LEFT JOIN ELRETRA_SubventionVarTranche_Regime ON ELRETRA_SubventionVarTranche_Regime.SubventionVarTranche_Id = ELRETRA_SubventionVarTranche.SubventionVarTranche_Id "
        sSql &= _
           "    LEFT JOIN TSF_Regime ON TSF_Regime.Regime_Id = ELRETRA_SubventionVarTranche_Regime.Regime_Id "
        sSql &= _
           " WHERE Periode_Id = " & Periode_Id
        sSql &= _
           " GROUP BY ELRETRA_SubventionVarTranche.SubventionVarTranche_Id, ELRETRA_SubventionVar.SubventionVar_Id, SubventionVarTranche_Lib, "
        sSql &= _
           "          ELRETRA_SubventionVarTranche.Bareme_Id, SubventionVarTranche_Base_Sur_Jour, "
        sSql &= _
           "          SubventionVarTranche_Mnt, SubventionVarTranche_Mnt_RP20, SubventionVarTranche_Mnt_RP30, SubventionVarTranche_Mnt_RP40, SubventionVarTranche_Mnt_RP100 "
        sSql &= _
           " ORDER BY SubventionVarTranche_Lib"

        ' Redraw is suspended so that filling and reformatting the grid is shown only once, at
        ' EndUpdate.
        grdSubventionVarTranche.BeginUpdate()
        grdSubventionVarTranche.RempliGrid(sSql, True, False, False, False)
        ' This must follow RempliGrid because the column keys it uses come from the query's
        ' aliases.
        ModifGridSubventionVarTranche()
        grdSubventionVarTranche.EndUpdate()

        ActualiserRappelPeriodePrecedentSubventionVarTranche()

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Starting)
    End Sub
    Private Sub ModifGridSubventionVarTranche()
        With grdSubventionVarTranche.Bands(0)
            .ColHeaderLines = 2

            Dim columnCurrent As UltraGridColumn
            For Each columnCurrent In .Columns
                ' Captions are looked up in the resources under "<form name>.<column key>", so
                ' every query alias needs a matching resource entry.
                columnCurrent.Header.Caption = rmLibelle.GetString(Me.Name & "." & columnCurrent.Key)
            Next

            ' These hidden columns still hold data: PeriodeBloque is read by validation and
            ' Regime_Ids by the insert.
            .Columns("PeriodeBloque").Hidden = True
            .Columns("SubventionVarTranche_Id").Hidden = True
            .Columns("Regime_Ids").Hidden = True

            ' The value lists show labels while the cells keep the ids that the insert writes to
            ' the database.
            .Columns("SubventionVar_Id").ValueList = ListSubventionVar(False)
            .Columns("SubventionVar_Id").Style = UltraWinGrid.ColumnStyle.DropDownList
            .Columns("SubventionVar_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

            .Columns("Bareme_Id").ValueList = ListBareme()
            .Columns("Bareme_Id").Style = UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Bareme_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

            ' Regime_Libs is display-only; the regime links themselves travel in the hidden
            ' Regime_Ids.
            .Columns("Regime_Libs").CellActivation = Activation.NoEdit

            ' The Double style lets the formatted text amounts from the query be edited as
            ' numbers.
            .Columns("SubventionVarTranche_Mnt").Style = UltraWinGrid.ColumnStyle.Double
            .Columns("SubventionVarTranche_Mnt_RP20").Style = UltraWinGrid.ColumnStyle.Double
            .Columns("SubventionVarTranche_Mnt_RP30").Style = UltraWinGrid.ColumnStyle.Double
            .Columns("SubventionVarTranche_Mnt_RP40").Style = UltraWinGrid.ColumnStyle.Double
            .Columns("SubventionVarTranche_Mnt_RP100").Style = UltraWinGrid.ColumnStyle.Double

            .Columns("SubventionVarTranche_Mnt").CellAppearance.TextHAlign = HAlign.Right
            .Columns("SubventionVarTranche_Mnt_RP20").CellAppearance.TextHAlign = HAlign.Right
            .Columns("SubventionVarTranche_Mnt_RP30").CellAppearance.TextHAlign = HAlign.Right
            .Columns("SubventionVarTranche_Mnt_RP40").CellAppearance.TextHAlign = HAlign.Right
            .Columns("SubventionVarTranche_Mnt_RP100").CellAppearance.TextHAlign = HAlign.Right

            .Columns("SubventionVar_Id").Width = 110
            .Columns("SubventionVarTranche_Lib").Width = 60
            .Columns("Bareme_Id").Width = 110
            .Columns("SubventionVarTranche_Base_Sur_Jour").Width = 90
            .Columns("SubventionVarTranche_Mnt").Width = 80
            .Columns("SubventionVarTranche_Mnt_RP20").Width = 75
            .Columns("SubventionVarTranche_Mnt_RP30").Width = 75
            .Columns("SubventionVarTranche_Mnt_RP40").Width = 75
            .Columns("SubventionVarTranche_Mnt_RP100").Width = 75
            .Columns("Regime_Libs").Width = 110

        End With
        grdSubventionVarTranche.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        ' Because this sets every flag to False first, the loop below always takes the non-bold
        ' branch.
        UpdateCellulePeriodeBloqueSubventionVarTranche()
        Dim rowCurrent As UltraGridRow
        For Each rowCurrent In grdSubventionVarTranche.Rows
            If CBool(rowCurrent.Cells("PeriodeBloque").Value) = True Then
                rowCurrent.Appearance.FontData.Bold = DefaultableBoolean.True
            Else
                rowCurrent.Appearance.FontData.Bold = DefaultableBoolean.False
            End If
        Next

        ' Commits the PeriodeBloque values written above to the grid's data source.
        grdSubventionVarTranche.UpdateData()
    End Sub
    Private Sub UpdateCellulePeriodeBloqueSubventionVarTranche()
        Dim rowCurrent As UltraGridRow
        For Each rowCurrent In grdSubventionVarTranche.Rows
            rowCurrent.Cells("PeriodeBloque").Value = False
        Next
    End Sub
    Private Sub ActualiserRappelPeriodePrecedentSubventionVarTranche()
        cmdRappelPeriodePrecedenteSubventionVarTranche.Enabled = True
    End Sub
    ''' <summary>
    ''' Returns False at the first invalid cell, after focusing it with a message, and True
    ''' otherwise. A missing or non-positive amount is accepted only on rows whose PeriodeBloque is
    ''' true, and then only a warning is shown after every check has passed.
    ''' </summary>
    Private Function IsSaisieValideSubventionVarTranche() As Boolean
        Dim iRow As Integer = 0
        Dim iRow2 As Integer = 0
        Dim bNonConfiguree As Boolean = False

        For iRow = 0 To grdSubventionVarTranche.Rows.Count - 1
            With grdSubventionVarTranche.Rows(iRow)
                If .Cells("SubventionVar_Id").Text = "" Then
                    grdSubventionVarTranche.CellFocus(.Cells("SubventionVar_Id"), "Une aide variable doit être sélectionnée")
                    Return False
                End If

                If .Cells("SubventionVarTranche_Lib").Text = "" Then
                    grdSubventionVarTranche.CellFocus(.Cells("SubventionVarTranche_Lib"), "Un libellé doit être saisi")
                    Return False
                End If

                ' OrElse makes sure Value is compared only when some text exists; a typed 0 or a
                ' negative value fails this check.
                If .Cells("SubventionVarTranche_Mnt").Text.Length = 0 OrElse .Cells("SubventionVarTranche_Mnt").Value <= 0 Then
                    If CBool(.Cells("PeriodeBloque").Value) Then
                        bNonConfiguree = True
                    Else
                        grdSubventionVarTranche.CellFocus(.Cells("SubventionVarTranche_Mnt"), "Vous devez spécifier un montant pour cette tranche")
                        Return False
                    End If
                End If
            End With
        Next
        Dim lSubventionVar_Id As String
        Dim sSubventionVarTranche_Lib As String
        ' Two rows clash when they have the same SubventionVar_Id and the same label ignoring
        ' case, for example "T1" and "t1" under the same aid.
        For iRow = 0 To grdSubventionVarTranche.Rows.Count - 1
            With grdSubventionVarTranche.Rows(iRow)
                lSubventionVar_Id = .Cells("SubventionVar_Id").Value
                sSubventionVarTranche_Lib = .Cells("SubventionVarTranche_Lib").Text
                ' Starting at iRow compares each pair once, and the Index test below skips
                ' comparing a row with itself.
                For iRow2 = iRow To grdSubventionVarTranche.Rows.Count - 1
                    If .Index <> grdSubventionVarTranche.Rows(iRow2).Index Then
                        If grdSubventionVarTranche.Rows(iRow2).Cells("SubventionVar_Id").Value = lSubventionVar_Id AndAlso _
                            grdSubventionVarTranche.Rows(iRow2).Cells("SubventionVarTranche_Lib").Text.ToUpper = sSubventionVarTranche_Lib.ToUpper Then
                            msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSubventionVarTrancheExiste")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Focus goes to the later row of the clashing pair.
                            grdSubventionVarTranche.CellFocus(iRow2, "SubventionVarTranche_Lib")
                            Return False
                        End If
                    End If
                Next
            End With
        Next

        ' The warning does not block the save, since True is still returned.
        If bNonConfiguree = True Then
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSubventionVarTrancheUtiliseeMaisNonConfiguree"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Return True
    End Function
    ''' <summary>
    ''' Inserts only the grid's last row, taken as the newly added one. It returns True only if the
    ''' id fetch, the insert, the regime links, the commit and the close all succeed, and on success
    ''' it reloads the grid. Each failure shows BDD.ErrorMessage and leaves the result False.
    ''' </summary>
    Private Function InsertSubventionVarTranche() As Boolean
        Dim bInsertSubventionVarTranche As Boolean = False
        Dim d As DataSet
        Dim sSql As String
        Dim currentRow As UltraGridRow = grdSubventionVarTranche.Rows(grdSubventionVarTranche.Rows.Count - 1)

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Démarre la transaction d'insertion d'une subvention
        ElseIf Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            d = New DataSet
            ' The new id is taken from NextId inside the same transaction and reused both for the
            ' insert and for the regime links.
            If Not BDD.ExecuteStoredProcedure("SELECT NextId('ELRETRA_SubventionVarTranche')", d, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Dim lSubventionVarTranche_Id As Integer = CInt(d.Tables(0).Rows(0).Item(0))

                sSql = " INSERT INTO ELRETRA_SubventionVarTranche ("
                sSql &= "SubventionVarTranche_Id, "
                sSql &= "SubventionVarTranche_Lib, "
                sSql &= "SubventionVar_Id, "
                sSql &= "SubventionVarTranche_Base_Sur_Jour, "
                sSql &= "Periode_Id, "
                sSql &= "Bareme_Id, "
                sSql &= "SubventionVarTranche_Mnt, "
                sSql &= "SubventionVarTranche_Mnt_RP20, "
                sSql &= "SubventionVarTranche_Mnt_RP30, "
                sSql &= "SubventionVarTranche_Mnt_RP40, "
                sSql &= "SubventionVarTranche_Mnt_RP100 "
                sSql &= ") "
                sSql &= "VALUES ("
                sSql &= lSubventionVarTranche_Id & ", "
                sSql &= ToTxtBDD(currentRow.Cells("SubventionVarTranche_Lib").Text) & ", "
                sSql &= currentRow.Cells("SubventionVar_Id").Value & ", "
                sSql &= currentRow.Cells("SubventionVarTranche_Base_Sur_Jour").Value & ", "
                ' The period written is the form's iPeriodeTranche, not a value from the row, and
                ' the reload below uses the same field.
                sSql &= iPeriodeTranche & ", "
                sSql &= SiDbNull(currentRow.Cells("Bareme_Id").Value, RetourDbNull.AvecZero) & ", "
                ' The amount goes through AmountToInteger, while the select divides stored values
                ' by 100 for display.
                sSql &= AmountToInteger(currentRow.Cells("SubventionVarTranche_Mnt").Value) & ", "
                ' An empty optional RP amount is written as SQL Null, and each of the four columns
                ' is handled the same way.
                sSql &= IIf(IsDBNull(currentRow.Cells("SubventionVarTranche_Mnt_RP20").Value), _
                    "Null", AmountToInteger(currentRow.Cells("SubventionVarTranche_Mnt_RP20").Value)) & ", "
                sSql &= IIf(IsDBNull(currentRow.Cells("SubventionVarTranche_Mnt_RP30").Value), _
                    "Null", AmountToInteger(currentRow.Cells("SubventionVarTranche_Mnt_RP30").Value)) & ", "
                sSql &= IIf(IsDBNull(currentRow.Cells("SubventionVarTranche_Mnt_RP40").Value), _
                    "Null", AmountToInteger(currentRow.Cells("SubventionVarTranche_Mnt_RP40").Value)) & ", "
                sSql &= IIf(IsDBNull(currentRow.Cells("SubventionVarTranche_Mnt_RP100").Value), _
                    "Null", AmountToInteger(currentRow.Cells("SubventionVarTranche_Mnt_RP100").Value)) & ") "

                If BDD.ExecuteInsert(sSql, False) = False Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Dim sRegime_Ids As String = ""
                    ' A null Regime_Ids, or any error while reading it, becomes an empty string
                    ' before the regime links are made.
                    Try
                        If Not IsDBNull(currentRow.Cells("Regime_Ids").Value) Then
                            sRegime_Ids = currentRow.Cells("Regime_Ids").Value
                        End If
                    Catch ex As Exception
                        sRegime_Ids = ""
                    End Try
                    ' The commit happens only after the regime links succeed, so a tranche and its
                    ' regimes are saved together.
                    If AssocierQualitesDeCetteTranche(lSubventionVarTranche_Id, sRegime_Ids) = True Then
                        If BDD.CommitTransaction(False) = False Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf BDD.Close = False Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' Reloading replaces the grid rows with database rows, so the new row
                            ' then carries its real SubventionVarTranche_Id.
                            SelectListeSubventionVarTranche(iPeriodeTranche)
                            bInsertSubventionVarTranche = True
                        End If
                    End If
                End If
            End If
        End If

        ' Runs on every path, so the cursor is restored whether or not the insert succeeded.
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Starting)
        Return bInsertSubventionVarTranche
    End Function
#End Region

End Class
