' Maintains the pricing scales (barèmes), resets aids attached to hosts, and loads the aid sources
' used for attribution. Scale ceilings are stored as integer hundredths. SelectBareme divides them
' by 100 for display, and InsertBareme and UpdateBareme pass the cell text back through
' Convert.AmountToInteger. The UseRevenuFiscalAuLieuDeQF parameter switches the scale grid between
' one family-quotient ceiling and a full set of per-child-count ceilings, and validation follows
' the same switch. SupprAide runs in two modes: a simulation that counts the matching links into
' the RAZ labels, and a real delete whose confirmation message reuses those label values, so the
' counts shown reflect the last simulation.
Option Strict Off
Option Explicit On 

Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.[Global]
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports System.Data.OleDb
Imports System.Resources

Partial Public Class frmAide
    Inherits FormTS

#Region " Bareme "

    ''' <summary>
    ''' Reloads the whole scale grid from TSC_Bareme, ordered by label and then by the first two
    ''' ceilings. Painting is suspended between BeginUpdate and EndUpdate while the rows are
    ''' refilled and the columns are re-laid out.
    ''' </summary>
    Private Sub SelectBareme()
        Dim ReqSql As String

        Cursor.Current = Curseur(Curseurs.Attendre)

        ReqSql = "SELECT Bareme_Id, "
        ReqSql = ReqSql & "Bareme_Lib, "
        ' The FLOAT8 cast comes before the division so the cents are kept. A stored 123456
        ' displays as 1234.56, whereas integer division would give 1234.
        ReqSql = ReqSql & "FLOAT8(Bareme_Plafond_1_Enfant)  / 100 AS Bareme_Plafond_1_Enfant, "
        ReqSql = ReqSql & "FLOAT8(Bareme_Plafond_2_Enfants) / 100 AS Bareme_Plafond_2_Enfants, "
        ReqSql = ReqSql & "FLOAT8(Bareme_Plafond_3_Enfants) / 100 AS Bareme_Plafond_3_Enfants, "
        ReqSql = ReqSql & "FLOAT8(Bareme_Plafond_4_Enfants) / 100 AS Bareme_Plafond_4_Enfants, "
        ReqSql = ReqSql & "FLOAT8(Bareme_Plafond_5_Enfants) / 100 AS Bareme_Plafond_5_Enfants, "
        ReqSql = ReqSql & "FLOAT8(Bareme_Plafond_Enfant_Supplementaire) / 100 AS Bareme_Plafond_Enfant_Supplementaire "
        ReqSql = ReqSql & "FROM TSC_Bareme "
        ReqSql = ReqSql & "ORDER BY Bareme_Lib, Bareme_Plafond_1_Enfant, Bareme_Plafond_2_Enfants "

        Me.grdBareme.BeginUpdate()
        Me.grdBareme.RempliGrid(ReqSql, True, False, False, False)
        ' The layout must run after RempliGrid because ModifGridBareme looks up columns by the
        ' keys the query has just produced.
        Me.ModifGridBareme()
        Me.grdBareme.EndUpdate()
        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Sets captions, visibility, input masks, alignment and widths on the first band. Each caption
    ''' is first read from the label resources under the key "&lt;form name&gt;.&lt;column key&gt;",
    ''' and then the first ceiling's caption is overridden according to the calculation mode.
    ''' </summary>
    Private Sub ModifGridBareme()
        Dim Table As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim ItemNonReserve As Integer = 0
        Dim DateReserve As String = ""

        Table = Me.grdBareme.Bands(0)
        Dim Columns_Enumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Table.Columns.GetEnumerator()
        While Columns_Enumerator.MoveNext()
            Colonne = Columns_Enumerator.Current
            Colonne.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & Colonne.Key)
        End While

        ' In fiscal-income mode all six ceilings are shown on an 881-wide grid, otherwise a
        ' 281-wide grid shows only the label and one ceiling. In both cases the button panel sits
        ' 18 pixels right of the grid (899 = 881 + 18, 299 = 281 + 18).
        If CType(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean) Then
            Table.Columns("Bareme_Plafond_1_Enfant").Header.Caption = "Plafond pour 1 enfant"
            Me.grdBareme.Width = 881
            Me.BoutonsBareme.Location = New Point(899, BoutonsBareme.Location.Y)
        Else
            Table.Columns("Bareme_Plafond_1_Enfant").Header.Caption = "Quotient familial (max.)"
            Me.grdBareme.Width = 281
            Me.BoutonsBareme.Location = New Point(299, BoutonsBareme.Location.Y)
        End If
        Table.Columns("Bareme_Id").Hidden = True
        ' The five columns beyond the first ceiling are visible only in fiscal-income mode.
        Table.Columns("Bareme_Plafond_2_Enfants").Hidden = Not CType(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean)
        Table.Columns("Bareme_Plafond_3_Enfants").Hidden = Not CType(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean)
        Table.Columns("Bareme_Plafond_4_Enfants").Hidden = Not CType(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean)
        Table.Columns("Bareme_Plafond_5_Enfants").Hidden = Not CType(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean)
        Table.Columns("Bareme_Plafond_Enfant_Supplementaire").Hidden = Not CType(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean)
        Table.Columns("Bareme_Lib").MaxLength = 50

        ' With the QuotientFam specificity, the first ceiling is entered as a whole number of up
        ' to seven digits. Every other ceiling always accepts two decimals.
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.QuotientFam) Then
            Table.Columns("Bareme_Plafond_1_Enfant").MaskInput = "nnnnnnn"
        Else
            Table.Columns("Bareme_Plafond_1_Enfant").MaskInput = "nnnnnnn.nn"
        End If
        Table.Columns("Bareme_Plafond_2_Enfants").MaskInput = "nnnnnnn.nn"
        Table.Columns("Bareme_Plafond_3_Enfants").MaskInput = "nnnnnnn.nn"
        Table.Columns("Bareme_Plafond_4_Enfants").MaskInput = "nnnnnnn.nn"
        Table.Columns("Bareme_Plafond_5_Enfants").MaskInput = "nnnnnnn.nn"
        Table.Columns("Bareme_Plafond_Enfant_Supplementaire").MaskInput = "nnnnnnn.nn"

        Table.Columns("Bareme_Plafond_1_Enfant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Table.Columns("Bareme_Plafond_2_Enfants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Table.Columns("Bareme_Plafond_3_Enfants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Table.Columns("Bareme_Plafond_4_Enfants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Table.Columns("Bareme_Plafond_5_Enfants").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Table.Columns("Bareme_Plafond_Enfant_Supplementaire").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Table.Columns("Bareme_Lib").Width = 100
        Table.Columns("Bareme_Plafond_1_Enfant").Width = 120
        Table.Columns("Bareme_Plafond_2_Enfants").Width = 120
        Table.Columns("Bareme_Plafond_3_Enfants").Width = 120
        Table.Columns("Bareme_Plafond_4_Enfants").Width = 120
        Table.Columns("Bareme_Plafond_5_Enfants").Width = 120
        Table.Columns("Bareme_Plafond_Enfant_Supplementaire").Width = 120

        Me.grdBareme.UpdateData()

    End Sub

    ''' <summary>
    ''' Walks every row and stops at the first problem. CellFocus moves to the offending cell with a
    ''' message, and the function returns False. A row needs a non-blank label and a numeric value
    ''' in every ceiling column, and no two rows may share a label.
    ''' </summary>
    Private Function IsSaisieValideBareme() As Boolean
        Dim RowUGr As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ind_1 As Integer
        Dim ind_2 As Integer
        Dim Libelle As String

        For ind_1 = 0 To Me.grdBareme.Rows.Count - 1
            RowUGr = Me.grdBareme.Rows(ind_1)

            If RowUGr.Cells("Bareme_Lib").Text.Trim = "" Then
                Me.grdBareme.CellFocus(RowUGr.Cells("Bareme_Lib"), "Un libellé doit être saisi")
                Return False
            End If

            If Not IsNumeric(RowUGr.Cells("Bareme_Plafond_1_Enfant").Text) OrElse RowUGr.Cells("Bareme_Plafond_1_Enfant").Text = "" Then
                ' The prompt depends on the mode, because in family-quotient mode the first
                ' ceiling is the only value the user enters.
                Me.grdBareme.CellFocus(RowUGr.Cells("Bareme_Plafond_1_Enfant"), IIf(CType(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean), "Veuillez indiquer le barème pour 1 enfant à charge", "Veuillez indiquer le quotient familial pour ce barème"))
                Return False
            End If

            ' In family-quotient mode the hidden ceilings are written as 0 before the numeric
            ' checks below. This lets those checks pass, and the insert or update then stores 0
            ' for those columns.
            If Not CType(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean) Then
                'Si uniquement QF on force une valeur 0
                RowUGr.Cells("Bareme_Plafond_2_Enfants").Value = 0
                RowUGr.Cells("Bareme_Plafond_3_Enfants").Value = 0
                RowUGr.Cells("Bareme_Plafond_4_Enfants").Value = 0
                RowUGr.Cells("Bareme_Plafond_5_Enfants").Value = 0
                RowUGr.Cells("Bareme_Plafond_Enfant_Supplementaire").Value = 0
            End If

            If Not IsNumeric(RowUGr.Cells("Bareme_Plafond_2_Enfants").Text) OrElse RowUGr.Cells("Bareme_Plafond_2_Enfants").Text = "" Then
                Me.grdBareme.CellFocus(RowUGr.Cells("Bareme_Plafond_2_Enfants"), "Veuillez indiquer le barème pour 2 enfants à charge")
                Return False
            End If

            If Not IsNumeric(RowUGr.Cells("Bareme_Plafond_3_Enfants").Text) OrElse RowUGr.Cells("Bareme_Plafond_3_Enfants").Text = "" Then
                Me.grdBareme.CellFocus(RowUGr.Cells("Bareme_Plafond_3_Enfants"), "Veuillez indiquer le barème pour 3 enfants à charge")
                Return False
            End If

            If Not IsNumeric(RowUGr.Cells("Bareme_Plafond_4_Enfants").Text) OrElse RowUGr.Cells("Bareme_Plafond_4_Enfants").Text = "" Then
                Me.grdBareme.CellFocus(RowUGr.Cells("Bareme_Plafond_4_Enfants"), "Veuillez indiquer le barème pour 4 enfants à charge")
                Return False
            End If

            If Not IsNumeric(RowUGr.Cells("Bareme_Plafond_5_Enfants").Text) OrElse RowUGr.Cells("Bareme_Plafond_5_Enfants").Text = "" Then
                Me.grdBareme.CellFocus(RowUGr.Cells("Bareme_Plafond_5_Enfants"), "Veuillez indiquer le barème pour 5 enfants à charge")
                Return False
            End If

            If Not IsNumeric(RowUGr.Cells("Bareme_Plafond_Enfant_Supplementaire").Text) OrElse RowUGr.Cells("Bareme_Plafond_Enfant_Supplementaire").Text = "" Then
                Me.grdBareme.CellFocus(RowUGr.Cells("Bareme_Plafond_Enfant_Supplementaire"), "Veuillez indiquer le barème par enfant supplémentaire au-delà de 5 à charge")
                Return False
            End If

            Libelle = RowUGr.Cells("Bareme_Lib").Text

            ' The inner loop starts at the current row and skips it, so each pair of rows is
            ' compared once: row 0 against rows 1 to n-1, row 1 against rows 2 to n-1, and so on.
            ' The comparison is upper-cased and untrimmed, so "Tarif a" clashes with "TARIF A" but
            ' not with "Tarif a " (trailing space).
            For ind_2 = ind_1 To Me.grdBareme.Rows.Count - 1
                If RowUGr.Index <> Me.grdBareme.Rows(ind_2).Index Then
                    If Me.grdBareme.Rows(ind_2).Cells("Bareme_Lib").Text.ToUpper = Libelle.ToUpper Then
                        MessageBox.Show(Me.rmMessage.GetObject(Me.Name & ".MsgBoxBaremeExiste"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Return False
                    End If
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Treats the last grid row as the row to insert, so the new row must be the last one. The
    ''' database function NextId assigns the Id. The label is formatted with Convert.ToTxtBDD, and
    ''' each ceiling's displayed text goes through Convert.AmountToInteger.
    ''' </summary>
    Private Function InsertBareme() As Boolean
        Dim ReqSql As String
        Dim RowUGr As Infragistics.Win.UltraWinGrid.UltraGridRow

        RowUGr = Me.grdBareme.Rows(Me.grdBareme.Rows.Count - 1)

        Cursor.Current = Curseur(Curseurs.Attendre)

        ReqSql = "INSERT INTO TSC_Bareme ("
        ReqSql = ReqSql & "Bareme_Id, "
        ReqSql = ReqSql & "Bareme_Lib, "
        ReqSql = ReqSql & "Bareme_Plafond_1_Enfant, "
        ReqSql = ReqSql & "Bareme_Plafond_2_Enfants, "
        ReqSql = ReqSql & "Bareme_Plafond_3_Enfants, "
        ReqSql = ReqSql & "Bareme_Plafond_4_Enfants, "
        ReqSql = ReqSql & "Bareme_Plafond_5_Enfants, "
        ReqSql = ReqSql & "Bareme_Plafond_Enfant_Supplementaire "
        ReqSql = ReqSql & ") "
        ReqSql = ReqSql & "VALUES ("
        ReqSql = ReqSql & "NextId('TSC_Bareme'), "
        ReqSql = ReqSql & Convert.ToTxtBDD(RowUGr.Cells("Bareme_Lib").Value) & ", "
        ReqSql = ReqSql & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_1_Enfant").Text) & ","
        ReqSql = ReqSql & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_2_Enfants").Text) & ","
        ReqSql = ReqSql & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_3_Enfants").Text) & ","
        ReqSql = ReqSql & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_4_Enfants").Text) & ","
        ReqSql = ReqSql & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_5_Enfants").Text) & ","
        ReqSql = ReqSql & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_Enfant_Supplementaire").Text) & ")"

        ' On failure the error is shown and the function returns its default False. On success the
        ' grid is reloaded so the new row shows the Id the database assigned.
        If Not Variables.BDD.ExecuteInsert(ReqSql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            Me.SelectBareme()
            InsertBareme = True
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Function

    ''' <summary>
    ''' Opens the connection once, then sends one UPDATE, keyed on Bareme_Id, for each row whose
    ''' DataChanged flag is set. Unchanged rows produce no statement.
    ''' </summary>
    Private Function UpdateBareme() As Boolean
        Dim RowUGr As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ReqSql As String = ""
        Dim ind As Integer = 0
        Dim Erreur As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attendre)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Curseur(Curseurs.Defaut)
            Exit Function
        End If

        For ind = 0 To Me.grdBareme.Rows.Count - 1
            RowUGr = Me.grdBareme.Rows(ind)

            If RowUGr.DataChanged Then
                ReqSql = "  UPDATE TSC_Bareme "
                ReqSql = ReqSql & " SET "
                ReqSql = ReqSql & "   Bareme_Lib = " & Convert.ToTxtBDD(RowUGr.Cells("Bareme_Lib").Value) & ", "
                ReqSql = ReqSql & "   Bareme_Plafond_1_Enfant = " & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_1_Enfant").Text) & ", "
                ReqSql = ReqSql & "   Bareme_Plafond_2_Enfants = " & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_2_Enfants").Text) & ", "
                ReqSql = ReqSql & "   Bareme_Plafond_3_Enfants = " & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_3_Enfants").Text) & ", "
                ReqSql = ReqSql & "   Bareme_Plafond_4_Enfants = " & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_4_Enfants").Text) & ", "
                ReqSql = ReqSql & "   Bareme_Plafond_5_Enfants = " & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_5_Enfants").Text) & ", "
                ReqSql = ReqSql & "   Bareme_Plafond_Enfant_Supplementaire = " & Convert.AmountToInteger(RowUGr.Cells("Bareme_Plafond_Enfant_Supplementaire").Text) & " "
                ReqSql = ReqSql & " WHERE Bareme_Id = " & RowUGr.Cells("Bareme_Id").Text & " "

                ' The first failing row shows the error and leaves the function with False. Later
                ' changed rows are not sent.
                If Not Variables.BDD.ExecuteUpdate(ReqSql, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Cursor.Current = Curseur(Curseurs.Defaut)
                    Exit Function
                End If
            End If
        Next

        ' True is returned only after every changed row has been sent and the connection has
        ' closed without error.
        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            If Not Erreur Then
                Me.grdBareme.UpdateData()
                UpdateBareme = True
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Function

    ''' <summary>
    ''' Deletes the scale in the first selected row, so at least one row must be selected.
    ''' </summary>
    Private Sub DeleteBareme()
        Dim RowUGr As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ReqSql As String
        Dim DT As New DataSet
        Dim DateReserve As String = ""

        Cursor.Current = Curseur(Curseurs.Attendre)

        ReqSql = "  DELETE "
        ReqSql = ReqSql & " FROM TSC_Bareme "
        ReqSql = ReqSql & " WHERE Bareme_Id = " & Me.grdBareme.Selected.Rows(0).Cells("Bareme_Id").Text & " "
        If Not Variables.BDD.ExecuteDelete(ReqSql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            ' The active row position is saved before SelectBareme rebuilds the rows, and restored
            ' afterwards so the cursor stays near where it was.
            Me.grdBareme.ActiveRowSave()
            Me.SelectBareme()
            Me.grdBareme.ActiveRowRestaure()
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Returns True only when no aid and no variable-subsidy tranche refers to the selected scale.
    ''' A failing query shows the error and returns the default False.
    ''' </summary>
    Private Function IsSupprimableBareme() As Boolean
        Dim ReqSql As String
        Dim DT As DataSet

        ' A scale is referenced by aids in AID_Aide and by tranches in ELRETRA_SubventionVarTranche,
        ' so both counts are summed.
        ReqSql = "  SELECT SUM(NbAide) as NbAides "
        ReqSql = ReqSql & " FROM "
        ReqSql = ReqSql & " ( "
        ReqSql = ReqSql & "   SELECT COUNT(AID_Aide.Aide_Id) as NbAide "
        ReqSql = ReqSql & "   FROM AID_Aide "
        ReqSql = ReqSql & "   WHERE AID_Aide.Bareme_Id = " & Me.grdBareme.Selected.Rows(0).Cells("Bareme_Id").Text & " "

        ' UNION removes duplicate rows. If both counts are 2, only one row of 2 survives and the
        ' sum is 2, not 4. Zero detection is unaffected: both counts 0 give a single row of 0, and
        ' any non-zero count makes the sum positive.
        ReqSql = ReqSql & "   UNION "

        ReqSql = ReqSql & "   SELECT COUNT(ELRETRA_SubventionVarTranche.SubventionVarTranche_Id) as NbAide "
        ReqSql = ReqSql & "   FROM ELRETRA_SubventionVarTranche "
        ReqSql = ReqSql & "   WHERE ELRETRA_SubventionVarTranche.Bareme_Id = " & Me.grdBareme.Selected.Rows(0).Cells("Bareme_Id").Text & " "

        ReqSql = ReqSql & " ) AS AidesABareme "

        DT = New DataSet
        If Not Variables.BDD.ExecuteSelect(ReqSql, "Liste", DT) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Function
        End If

        Return (DT.Tables(0).Rows(0)("NbAides") = 0)

    End Function

#End Region

#Region " Raz "

    ''' <summary>
    ''' The execute button is enabled only with write access on the RAZ_Aide right. The RAZ filter
    ''' file is set, the source list is loaded, and both counters start at 0.
    ''' </summary>
    Private Sub ChargeTabPageRaz()
        cmdExecuterRaz.Enabled = Autorisation.TypeAcces(Droit.RAZ_Aide) = TypeAcces.Ecriture
        filtreRaz.Fichier = Variables.FilterDir & "\" & Filters.Aides
        grdSourceAideRaz.Charger(TS_SelectGrid.TypeGrille.SourceAide, True)
        lblNbAidesRaz.Text = "0"
        lblNbHotesRaz.Text = "0"
    End Sub

    ''' <summary>
    ''' Builds two WHERE fragments shared by both modes. With Simulation True it only counts the
    ''' matching host–aid links into the two labels; otherwise it deletes them. It returns True only
    ''' when its query succeeds.
    ''' </summary>
    Private Function SupprAide(ByVal Simulation As Boolean) As Boolean
        Dim ReqSql As String
        Dim ReqWhere As String = ""
        Dim ReqWhereAidesEnPlus As String = ""
        Dim Erreur As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attendre)
        ' The host filter applies only when its box is checked. Otherwise hosts are restricted
        ' only by establishment.
        If filtreRaz.Checked Then
            ReqWhere = filtreRaz.WhereValue
        End If

        ' A non-blank source selection is inserted as the list of an IN clause on Source_Id. The
        ' "only aids with a scale" box counts only when it is both visible and checked, and it
        ' limits the selection to aids whose Bareme_Id is not null. With no sources and the box
        ' off, no aid restriction is added.
        If grdSourceAideRaz.Valeur.Trim.Length > 0 Then
            If Me.chkRazUniquementAideBareme.Visible AndAlso Me.chkRazUniquementAideBareme.Checked Then
                ReqWhereAidesEnPlus = ReqWhereAidesEnPlus & " AND Aide_Id IN (SELECT Aide_Id FROM Aid_Aide WHERE Bareme_Id IS NOT NULL AND Source_Id IN (" & grdSourceAideRaz.Valeur & ")) "
            Else
                ReqWhereAidesEnPlus = ReqWhereAidesEnPlus & " AND Aide_Id IN (SELECT Aide_Id FROM Aid_Aide WHERE Source_Id IN (" & grdSourceAideRaz.Valeur & ")) "
            End If
        Else
            If Me.chkRazUniquementAideBareme.Visible AndAlso Me.chkRazUniquementAideBareme.Checked Then
                ReqWhereAidesEnPlus = ReqWhereAidesEnPlus & " AND Aide_Id IN (SELECT Aide_Id FROM Aid_Aide WHERE Bareme_Id IS NOT NULL) "
            End If
        End If

        ' The real delete removes the host–aid links for hosts that match the filter and belong to
        ' the establishments returned by Autorisation.GetListEtab, further limited by the aid
        ' fragment.
        If Not Simulation Then

            ReqSql = "  DELETE FROM AID_HoteAide "
            ReqSql = ReqSql & " WHERE Hote_Id IN "
            ReqSql = ReqSql & " ( SELECT Hote_Id "
            ReqSql = ReqSql & "   FROM TSF_Hote "
            ' "WHERE True" gives the appended fragments, each of which starts with AND, something
            ' to chain onto even when the filter is empty.
            ReqSql = ReqSql & "   WHERE True "
            ReqSql = ReqSql & ReqWhere
            ReqSql = ReqSql & "     AND Etab_Id IN (" & Autorisation.GetListEtab & ") "
            ReqSql = ReqSql & " ) "
            ReqSql = ReqSql & ReqWhereAidesEnPlus

            If Not Variables.BDD.ExecuteDelete(ReqSql) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Cursor.Current = Curseur(Curseurs.Defaut)
                Exit Function
            Else
                ' The counts in this message come from the labels filled by the last simulation,
                ' not from the delete itself. If no simulation has run since the tab loaded, both
                ' show 0.
                MessageBox.Show(Me.rmMessage.GetObject(Me.Name & ".MsgBoxRazAideOk").ToString.Replace("[NbAides]", lblNbAidesRaz.Text).Replace("[NbHotes]", lblNbHotesRaz.Text), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else

            ' COUNT counts link rows (one per aid per host), while COUNT(DISTINCT) counts hosts.
            ' For example, host 1 with three aids and host 2 with one aid gives NbAides 4 and
            ' NbHotes 2.
            ReqSql = "  SELECT COUNT(Aid_HoteAide.Hote_Id) AS NbAides, COUNT(DISTINCT Aid_HoteAide.Hote_Id) AS NbHotes "
            ReqSql = ReqSql & " FROM Aid_HoteAide "
            ReqSql = ReqSql & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = Aid_HoteAide.Hote_Id "
            ReqSql = ReqSql & " WHERE True "
            ReqSql = ReqSql & ReqWhere
            ReqSql = ReqSql & "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            ReqSql = ReqSql & ReqWhereAidesEnPlus

            Dim Compte As New DataSet
            If Not Variables.BDD.ExecuteSelect(ReqSql, "Hote", Compte) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Cursor.Current = Curseur(Curseurs.Defaut)
                Exit Function
            Else
                lblNbAidesRaz.Text = Compte.Tables(0).Rows(0)("NbAides")
                lblNbHotesRaz.Text = Compte.Tables(0).Rows(0)("NbHotes")
            End If
        End If

        SupprAide = True

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Function

#End Region

#Region " Attribution "

    ''' <summary>
    ''' The same RAZ_Aide write right controls the attribution execute button. The source list is
    ''' reloaded and both counters are reset on every call.
    ''' </summary>
    Private Sub ChargeTabPageAttribution()
        cmdExecuterAttribution.Enabled = Autorisation.TypeAcces(Droit.RAZ_Aide) = TypeAcces.Ecriture
        filtreAttribution.Fichier = Variables.FilterDir & "\" & Filters.AttributionAide

        'Positionne le nb Aide = 0
        'Positionne le nb Hôte = 0
        SelectListeSourceAideBareme()
        lblNbAidesAttribution.Text = "0"
        lblNbHotesAttribution.Text = "0"
    End Sub

    ''' <summary>
    ''' Lists the aid sources that have at least one aid linked to an existing scale. The inner
    ''' joins drop aids with a null Bareme_Id, and DISTINCT collapses a source with several such
    ''' aids into one row. The constant "select" column makes every source start checked.
    ''' </summary>
    Private Sub SelectListeSourceAideBareme()
        Dim ReqSql As String
        Dim DT As DataSet

        Cursor.Current = Curseur(Curseurs.Attendre)

        ReqSql = "  SELECT DISTINCT True::boolean AS select, AID_Source.Source_Id, AID_Source.Source_Lib "
        ReqSql = ReqSql & " FROM AID_Source "
        ReqSql = ReqSql & "   INNER JOIN AID_Aide ON AID_Source.Source_Id = AID_Aide.Source_Id "
        ReqSql = ReqSql & "   INNER JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = AID_Aide.Bareme_Id "
        ReqSql = ReqSql & " ORDER BY Source_Lib "

        DT = New DataSet
        ' The query first runs through ExecuteSelect, so a failure shows the error and leaves the
        ' grid untouched. RempliGrid then runs the same text to fill the grid.
        If Not Variables.BDD.ExecuteSelect(ReqSql, "SourceAideBareme", DT) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            Me.grdSourceAideBaremeAttribution.BeginUpdate()
            Me.grdSourceAideBaremeAttribution.RempliGrid(ReqSql, True, False, False, False)
            ModifGridSourceAideBaremeAttribution()
            Me.grdSourceAideBaremeAttribution.EndUpdate()
            ' NbSelect is set to the row count because every row arrives with its select column
            ' true.
            Me.grdSourceAideBaremeAttribution.NbSelect = Me.grdSourceAideBaremeAttribution.Rows.Count
            Cursor.Current = Curseur(Curseurs.Defaut)
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

#End Region

End Class
