Partial Public Class TS_HoteBail

    ''' <summary>
    ''' Appelée par la fiche hôte et par les boutons : une fiche bloquée ferme la saisie des frais
    ''' retenus.
    ''' </summary>
    Public Sub ValideControlBail(ByVal bValue As Boolean)
        BoutonsDegradation.Enabled = Not _Hote_Fiche_Bloque
    End Sub

End Class
