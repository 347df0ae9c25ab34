Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmRetard

#Region " Ajout VELRELIA : Mode de saisie "

    ''' <summary>
    ''' Saisie en cours : seul l'onglet sélectionné reste accessible, et l'onglet ouvre ou ferme
    ''' ses propres contrôles de saisie.
    ''' </summary>
    Private Sub ModeControlRetard(ByVal Saisie As Boolean)
        For Each _Tab As UltraTab In tabRetard.Tabs
            _Tab.Enabled = _Tab.Selected OrElse Not Saisie
        Next
        Select Case tabRetard.SelectedTab.Key
            Case "Grille" : ModeGrille(Saisie)
            Case "Configuration" : ModeConfiguration(Saisie)
            Case "Motif" : ModeMotif(Saisie)
        End Select
        ModeSaisie = Saisie
    End Sub

#End Region

End Class
