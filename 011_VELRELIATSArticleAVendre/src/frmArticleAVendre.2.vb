Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmArticleAVendre

    ''' <summary>
    ''' En saisie du catalogue, seul l'onglet sélectionné reste accessible.
    ''' </summary>
    Private Sub ModeControlArticleAVendre(ByVal Saisie As Boolean)
        For Each itab As UltraTab In tabArticleAVendre.Tabs
            itab.Enabled = itab.Selected OrElse Not Saisie
        Next
        ModeSaisie = Saisie
    End Sub

End Class
