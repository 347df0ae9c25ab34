Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmBail

    ''' <summary>
    ''' En saisie (bail, article, affectation ou remboursement), seul l'onglet sélectionné reste
    ''' accessible.
    ''' </summary>
    Private Sub ModeControlBail(ByVal Saisie As Boolean)
        For Each itab As UltraTab In tabBail.Tabs
            itab.Enabled = itab.Selected OrElse Not Saisie
        Next
        ModeSaisie = Saisie
    End Sub

End Class
