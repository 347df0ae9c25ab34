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

End Class
