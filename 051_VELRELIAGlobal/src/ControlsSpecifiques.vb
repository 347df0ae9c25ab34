' Fills an UltraCombo with school years around today's date and preselects one, building the query
' from GetAnneeScolaire and binding it through RempliCombo.
Imports Infragistics.Win.UltraWinGrid

Public Class ControlsSpecifiques

    Public Shared Sub RempliComboAnneeScolaire(ByVal cboAnneeSco As Infragistics.Win.UltraWinGrid.UltraCombo,
                                               ByVal iNbAnneesPassees As Integer, ByVal iNbAnneesFutures As Integer)
        Dim dtData As New DataSet

        Dim sSQL As String = "  SELECT AnneeSco_Id, AnneeSco_Annee_Sco"
        sSQL += " FROM TSC_AnneeSco"
        ' The clause starts with the current school year, and each loop appends one OR test per
        ' year offset, so at most 1 + iNbAnneesPassees + iNbAnneesFutures rows come back.
        sSQL += " WHERE AnneeSco_Annee_Sco = " & VELRELIA.Conversion.Convert.ToTxtBDD(GetAnneeScolaire(Now))
        For i As Integer = 1 To iNbAnneesPassees
            sSQL += " OR AnneeSco_Annee_Sco = " & VELRELIA.Conversion.Convert.ToTxtBDD(GetAnneeScolaire(Now.AddYears(-i)))
        Next

        For i As Integer = 1 To iNbAnneesFutures
            sSQL += " OR AnneeSco_Annee_Sco = " & VELRELIA.Conversion.Convert.ToTxtBDD(GetAnneeScolaire(Now.AddYears(i)))
        Next
        sSQL += " ORDER BY AnneeSco_Annee_Sco"

        RempliCombo(sSQL, cboAnneeSco, "AnneeSco_Id", "AnneeSco_Annee_Sco")

        If cboAnneeSco.Rows.Count > 0 Then
            ' Sorted by year, with every year present, index iNbAnneesPassees is the current year
            ' (2 past, 1 future: 4 rows, index 2); Math.Min keeps the index in range when rows are
            ' absent.
            cboAnneeSco.Rows(Math.Min(iNbAnneesPassees, cboAnneeSco.Rows.Count - 1)).Selected = True
        End If
    End Sub

End Class
