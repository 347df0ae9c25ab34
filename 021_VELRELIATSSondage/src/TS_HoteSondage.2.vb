Partial Public Class TS_HoteSondage

    ''' <summary>
    ''' Appelée par la fiche hôte et par les boutons : en saisie des réponses, la période ne change
    ''' plus ; une fiche bloquée ferme la saisie.
    ''' </summary>
    Public Sub ValideControlSondage(ByVal bValue As Boolean)
        grpPeriode.Enabled = Not bValue
        BoutonsReponse.Enabled = Not _Hote_Fiche_Bloque
    End Sub

End Class
