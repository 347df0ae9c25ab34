Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmSondage

    ''' <summary>
    ''' En saisie d'un sondage, seul l'onglet sélectionné reste accessible.
    ''' </summary>
    Private Sub ModeControlSondage(ByVal Saisie As Boolean)
        For Each itab As UltraTab In tabSondage.Tabs
            itab.Enabled = itab.Selected OrElse Not Saisie
        Next
        ModeSaisie = Saisie
    End Sub

End Class
