Partial Public Class TS_HoteRetard

#Region " Méthodes Globales "

	''' <summary>
	''' Appelée par la fiche hôte : en saisie, seul l'onglet sélectionné reste accessible. Le choix
	''' du profil ne s'ouvre qu'en saisie ; une fiche bloquée ferme l'historique à la modification.
	''' </summary>
	Public Sub ValideControlRetard(ByVal bValue As Boolean)
		For Each oneTab As Infragistics.Win.UltraWinTabControl.UltraTab In Me.tabRetard.Tabs
			oneTab.Enabled = oneTab.Selected OrElse Not bValue
		Next

		Select Case Me.tabRetard.SelectedTab.Key
			Case "Historique"
				BoutonsRetard.Enabled = Not _Hote_Fiche_Bloque
			Case "Configuration"
				cboConfig.Enabled = bValue
				lnkPropagerProfil.Enabled = Not bValue
		End Select
	End Sub

#End Region

End Class
