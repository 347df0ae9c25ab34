' Lists divisions in a grid-based combo. Init builds a SQL query with a blank first row, fills the
' combo through [Global].Controls.RempliCombo, hides the id and flag columns, and colours rows
' whose Division_Sortante flag is set in red. RowSelected copies the chosen row's appearance to
' the combo, so a flagged choice also shows red. Option Strict Off allows the late-bound
' comparison in InitColor.
Option Strict Off

Public Class TS_ComboDivision

#Region " Propriétés "
    ''' <summary>
    ''' Hidden from the designer's property grid because the value exists only at run time.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DivisionSortante() As Boolean
        Get
            If Me.ActiveRow Is Nothing Then
                Return False
            Else
                ' The blank row has False in this column, so choosing it also returns False.
                Return CBool(Me.ActiveRow.Cells.Item("Division_Sortante").Value)
            End If
        End Get
    End Property
#End Region

#Region " Evènements "
    Private Sub TS_ComboDivision_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles MyBase.RowSelected
        If Not Me.SelectedRow Is Nothing Then
            Me.Appearance = Me.SelectedRow.Appearance
        End If
    End Sub
#End Region

    Public Sub Init(ByVal Etab_Id As Integer)
        Dim S As String = "SELECT Division_Id, Division_Divcod, Division_Sortante " & _
                          "FROM TSF_Division "

        ' An Etab_Id of 0 means every establishment listed by GetListEtab, whose text goes into IN
        ' as it is.
        If Etab_Id <> 0 Then
            S = S & "WHERE Etab_Id = " & Etab_Id & " "
        Else
            S = S & "WHERE Etab_Id IN (" & [Global].Autorisation.GetListEtab() & ") "
        End If
        ' The setting defaults to False, so flagged divisions are left out unless it is turned on.
        If Not [Global].Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            S = S & "AND Division_Sortante = False "
        End If
        ' The unioned row has a Null id and an empty code, which gives a "no division" choice. The
        ' empty code sorts it first under the ORDER BY, which applies to the whole union.
        S = S & " UNION "
        S = S & "SELECT Null As Division_Id, '' As Division_Divcod, False As Division_Sortante "

        S = S & "ORDER BY Division_Divcod "

        [Global].Controls.RempliCombo(S, Me)
        Me.ValueMember = "Division_Id"
        Me.DisplayMember = "Division_Divcod"

        Me.DisplayLayout.Bands(0).Columns("Division_Id").Hidden = True
        Me.DisplayLayout.Bands(0).Columns("Division_Sortante").Hidden = True

        Me.DisplayLayout.Bands(0).Columns("Division_Divcod").Width = Me.Width
        InitColor()
    End Sub

    Private Sub InitColor()
        Dim R As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each R In Me.Rows
            R.Appearance.BackColor = System.Drawing.SystemColors.Window
            R.Appearance.BackColorDisabled = System.Drawing.SystemColors.Window
            ' Value is Object; under Option Strict Off, comparing it to True compiles as a
            ' late-bound comparison.
            If R.Cells.Item("Division_Sortante").Value = True Then
                R.Appearance.ForeColor = System.Drawing.Color.Red
                R.Appearance.ForeColorDisabled = System.Drawing.Color.Red
            Else
                R.Appearance.ForeColor = System.Drawing.SystemColors.WindowText
                R.Appearance.ForeColorDisabled = System.Drawing.SystemColors.WindowText
            End If
        Next
    End Sub

End Class
