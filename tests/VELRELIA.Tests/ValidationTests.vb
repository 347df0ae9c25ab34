Imports Xunit
Imports VELRELIA.Validation

Public Class ValidationTests

    ' Contrôles des saisies d'options (serveur de données) et d'établissement (RIB, UAI).
    <Fact>
    Public Sub SaisieErroneeRefusee()
        Assert.True(Validate.IsValidIP("127.0.0.1"))
        Assert.False(Validate.IsValidIP("192.168.0.256"))
        Assert.False(Validate.IsValidIP("localhost"))
        Assert.True(Validate.IsValidPortIP("5432"))
        Assert.False(Validate.IsValidPortIP("70000"))

        Assert.True(Validate.IsValidRIB("30002 00550 0000157845Z 02"))
        Assert.False(Validate.IsValidRIB("30002 00550 0000157845Z 25"))
        Assert.Equal("02", Validate.GetCleRIB("30002 00550 0000157845Z 25"))

        Assert.True(Validate.IsValidUAI_exRNE("0750655E"))
        Assert.False(Validate.IsValidUAI_exRNE("0750655F"))
    End Sub

    ' Touches d'un montant : chiffres et séparateur ; le signe seulement pour un montant négatif.
    <Fact>
    Public Sub ToucheRefuseeSelonLeTypeDeSaisie()
        Assert.True(Validate.IsValidKey(Asc("7"), Validate.TypeSaise.Numerique))
        Assert.False(Validate.IsValidKey(Asc("a"), Validate.TypeSaise.Decimal))
        Assert.False(Validate.IsValidKey(Asc("-"), Validate.TypeSaise.Decimale))
        Assert.True(Validate.IsValidKey(Asc("-"), Validate.TypeSaise.MontantNegatif))
    End Sub

    ' Un document XML dont le schéma n'est pas incorporé n'est pas déclaré conforme, et le message le dit.
    <Fact>
    Public Sub XmlSansSchemaIncorporeRefuseAvecSonMessage()
        Dim sMsg As String = ""
        Assert.False(Validate.IsValidXmlSelonSchemaIncorpore("<Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.008.001.02""/>", sMsg))
        Assert.Contains("pain.008.001.02", sMsg)
    End Sub

End Class
