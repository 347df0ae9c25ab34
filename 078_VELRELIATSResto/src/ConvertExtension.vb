''' <summary>
''' Conversion.Convert.ToDateBDD appelée comme méthode de la chaîne (date.ToString.ToDateBDD).
''' </summary>
Public Module ConvertExtension

    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToDateBDD(ByVal DateTime As String) As String
        Return VELRELIA.Conversion.Convert.ToDateBDD(DateTime)
    End Function

End Module
