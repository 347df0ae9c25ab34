Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmCollectivite

    ''' <summary>
    ''' En saisie, seuls l'onglet de la collectivité et son sous-onglet sélectionnés restent
    ''' accessibles ; les champs et grilles de configuration passent en saisie ou en lecture.
    ''' </summary>
    Private Sub ModeControlCollectivite(ByVal Saisie As Boolean)
        For Each onglets As ControlsLook.TS_TabControl In New ControlsLook.TS_TabControl() {tabCollectivite, tabValraZo, tabAlsace}
            For Each _Tab As UltraTab In onglets.Tabs
                _Tab.Enabled = _Tab.Selected OrElse Not Saisie
            Next
        Next
        grpConfigValraZo.Enabled = Saisie
        grpConfigRepertoireIfgRenmemex.Enabled = Saisie
        For Each grille As ControlsLook.TS_Grid In New ControlsLook.TS_Grid() {grdConfigValraZo, grdRegimeEleveRegimeValraZo, grdBaremeTarifValraZo, grdConfigAlsace, grdTarifsAlsace}
            grille.ModeEdit = If(Saisie, ControlsLook.ModeEdit.Modif, ControlsLook.ModeEdit.Lecture)
        Next
        ModeSaisie = Saisie
    End Sub

End Class
