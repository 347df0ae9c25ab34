' Passage des fenêtres en saisie (True) ou en consultation (False) : en saisie, les autres onglets
' et les filtres sont fermés, comme ModeControlELRETRA de frmELRETRA.

Partial Public Class frmPeriode
    Private Sub ModeSaisiePeriode(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        cboAnneeScolaire.Enabled = Not Saisie
    End Sub
End Class

Partial Public Class frmMotifRO
    Private Sub ModeControlMotifRO(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
    End Sub
End Class

Partial Public Class frmEdition
    Private Sub ModeControlEdition(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
    End Sub
End Class

Partial Public Class frmStatELRETRA
    Private Sub ModeSaisieStatELRETRA(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        VerrouillerOnglets(tabStatELRETRA, Saisie)
        cboPeriode.Enabled = Not Saisie
        cboEtab.Enabled = Not Saisie
        cmdImprimer.Enabled = Not Saisie
    End Sub
End Class

Partial Public Class frmSubvention
    Private Sub ModeSaisieSubvention(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        VerrouillerOnglets(tabSubvention, Saisie)
        cboFiltrePeriode.Enabled = Not Saisie
        cboFiltrePeriodeTranche.Enabled = Not Saisie
        cmdImprimer.Enabled = Not Saisie
        cmdRappelPeriodePrecedente.Enabled = Not Saisie
        cmdRappelPeriodePrecedenteSubventionVarTranche.Enabled = Not Saisie
    End Sub
End Class

Partial Public Class frmSaisieMultiple
    Private Sub ModeSaisieSaisieMultiple(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        VerrouillerOnglets(tabSaisieMultiple, Saisie)
    End Sub
End Class

Partial Public Class frmELRETRA
    Private Sub ModeControlConfiguration(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        VerrouillerOnglets(tabConfiguration, Saisie)
        cboEtabConfig.Enabled = Not Saisie
    End Sub
End Class

Module ModesSaisie
    ''' <summary>
    ''' En saisie, seul l'onglet sélectionné reste ouvert.
    ''' </summary>
    Friend Sub VerrouillerOnglets(ByVal tab As Infragistics.Win.UltraWinTabControl.UltraTabControl, ByVal Saisie As Boolean)
        For Each t As Infragistics.Win.UltraWinTabControl.UltraTab In tab.Tabs
            t.Enabled = t.Selected OrElse Not Saisie
        Next
    End Sub
End Module
