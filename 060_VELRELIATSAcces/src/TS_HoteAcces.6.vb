Partial Public Class TS_HoteAcces

#Region " Boutons Droits et Groupes "

    Private Sub BoutonsAccesLecteur_ModifierClick() Handles BoutonsAccesLecteur.ModifierClick
        grdAccesLecteur.ModeEdit = ControlsLook.ModeEdit.Modifier
        RaiseEvent ModeSaisieChanged(True)
    End Sub

    Private Sub BoutonsGroupe_ModifierClick() Handles BoutonsGroupe.ModifierClick
        grdGroupe.ModeEdit = ControlsLook.ModeEdit.Modifier
        RaiseEvent ModeSaisieChanged(True)
    End Sub

#End Region

#Region " Gestion des onglets "

    ''' <summary>
    ''' Appelée par la fiche hôte : en saisie, seul l'onglet sélectionné reste accessible ; le profil
    ''' ne se coche qu'en saisie, et une fiche bloquée ferme l'historique à la saisie de passages.
    ''' </summary>
    Public Sub ValideControlAcces(ByVal bValue As Boolean)
        For Each tabCur As Infragistics.Win.UltraWinTabControl.UltraTab In tabAcces.Tabs
            tabCur.Enabled = tabCur.Selected OrElse Not bValue
        Next

        Select Case tabAcces.SelectedTab.Key
            Case "Historique"
                BoutonsAccesHistorique.Enabled = Not _Hote_Fiche_Bloque
            Case "Droits"
                lnkPropagerLecteur.Enabled = Not bValue
            Case "Configuration"
                chkHoteProfilAcces1.Enabled = bValue
                chkHoteProfilAcces2.Enabled = bValue
                chkHoteProfilAcces3.Enabled = bValue
                chkAntiTimeBack.Enabled = bValue
                txtCarte3.Enabled = bValue
                lnkPropagerProfil.Enabled = Not bValue
        End Select
    End Sub

#End Region

End Class
