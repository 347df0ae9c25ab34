Imports Xunit
Imports VELRELIA.Conversion

Public Class ConversionTests

    ' Littéraux SQL tels que les requêtes les assemblent, et valeurs lues en retour de la base.
    <Fact>
    Public Sub LitterauxSqlEtRetour()
        Assert.Equal("'L''école'", Convert.ToTxtBDD("L'école"))
        Assert.Equal("E'C:\\VELRELIA'", Convert.ToTxtBDD("C:\VELRELIA"))
        Assert.Equal("''", Convert.ToTxtBDD(DBNull.Value))
        Assert.Equal("'2026-07-14 12:30:00'", Convert.ToDateBDD(New Date(2026, 7, 14, 12, 30, 0).ToString()))
        Assert.Equal("Null", Convert.ToDateBDD(Nothing))
        Assert.Equal("12.5", Convert.ToRealBDD(12.5))

        Assert.Equal(42, Convert.ToInt("42"))
        Assert.Equal(0, Convert.ToInt(DBNull.Value))
        Assert.Equal(String.Empty, Convert.SiDbNull(DBNull.Value, Convert.RetourDbNull.Empty))
    End Sub

    ' Clé AES enveloppée par RSA comme Pronote l'échange : clé, IV et MD5 des 32 premiers octets,
    ' chiffrés par la clé publique, retrouvés par la clé privée.
    <Fact>
    Public Sub CleAesEnveloppeeParRsaPuisRetrouvee()
        Dim Bloc(47) As Byte
        For i As Integer = 0 To 31
            Bloc(i) = CByte(i * 7 Mod 256)
        Next
        Array.Copy(Convert.Hash.ToMD5(Bloc, 32), 0, Bloc, 32, 16)

        Dim sClePrivee As String, sClePublique As String
        Using Rsa As New System.Security.Cryptography.RSACryptoServiceProvider(2048)
            Rsa.PersistKeyInCsp = False
            sClePrivee = Rsa.ToXmlString(True)
            sClePublique = Rsa.ToXmlString(False)
        End Using

        Dim Enveloppe As Byte() = Convert.CrypteDecrypte.EncryptAsymRSA(Bloc, sClePublique, 2048)
        Assert.Equal(256, Enveloppe.Length)
        Dim Retrouve As Byte() = Convert.CrypteDecrypte.DecryptAsymRSA(Enveloppe, sClePrivee)
        Assert.Equal(Bloc, Retrouve)
        Assert.Equal(System.Security.Cryptography.MD5.Create().ComputeHash(Retrouve, 0, 32), Convert.Hash.ToMD5(Retrouve, 32))
    End Sub

End Class
