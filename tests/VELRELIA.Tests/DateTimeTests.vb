Imports Xunit

Public Class DateTimeTests

    <Fact>
    Public Sub JoursFeriesFrancais()
        Assert.True(VELRELIA.DateTime.DateTime.IsJourFerie(New Date(2026, 7, 14)))
        Assert.True(VELRELIA.DateTime.DateTime.IsJourFerie(New Date(2026, 4, 6))) ' lundi de Pâques
        Assert.False(VELRELIA.DateTime.DateTime.IsJourFerie(New Date(2026, 7, 15)))
    End Sub

End Class
