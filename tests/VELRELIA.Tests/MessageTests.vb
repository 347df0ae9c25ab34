Imports VELRELIA.Message
Imports Xunit

Public Class MessageTests

    ' Comme dans 051 (Imports VELRELIA.Message), MessageBox.Show écrit avec le nom de la classe
    ' ouvre la boîte de message de la suite et rend le bouton choisi.
    <Fact>
    Public Sub MessageBoxShowParLeNomDeLaClasse()
        Dim Textes As New List(Of String)
        Dim r As DialogResult
        Using t As Timer = RessourcesTests.RepondreA("Oui", Textes)
            r = MessageBox.Show("Le solde est insuffisant. Continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        End Using
        Assert.Equal(DialogResult.Yes, r)
        Assert.Equal({"Oui", "Non"}, Textes.ToArray)
    End Sub

End Class
