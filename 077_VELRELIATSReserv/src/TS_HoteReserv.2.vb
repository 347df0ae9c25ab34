Partial Public Class TS_HoteReserv

#Region " Gestion des onglets "

    ''' <summary>
    ''' Appelée par la fiche hôte : en saisie, seul l'onglet sélectionné reste accessible ; le profil
    ''' ne se coche qu'en saisie, et une fiche bloquée ferme l'historique à la saisie de réservations.
    ''' </summary>
    Public Sub ValideControlReservation(ByVal bValue As Boolean)
        For Each Tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabReservation.Tabs
            Tab.Enabled = Tab.Selected OrElse Not bValue
        Next

        Select Case tabReservation.SelectedTab.Key
            Case "Historique"
                BoutonsReservationPassage.Enabled = Not _Hote_Fiche_Bloque
                cmdRepeter.Enabled = Not _Hote_Fiche_Bloque
            Case "Configuration"
                grpConfigReserv.Enabled = bValue
                lnkPropagerProfil.Enabled = Not bValue
        End Select
    End Sub

#End Region

End Class
