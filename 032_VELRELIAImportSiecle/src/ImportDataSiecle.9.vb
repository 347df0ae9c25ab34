' Writes one imported row back to the TSF_Hote table as a single UPDATE statement, concatenated as
' text from the row's columns. UpdateTSF_Hote chooses which columns to set, and ValeurNumeriqueBDD
' formats each id and mode value as a numeric SQL literal. A failed update is raised as an
' exception, so the caller's import stops at that row.
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Message
Imports VELRELIA.Validation.ValidationEtape
Imports VELRELIA.Global.Variables
Imports VELRELIA.IO

Imports VELRELIA.Affichage.Popup
Imports VELRELIA.Validation.ValidationTSFRegimeDivision
Imports VELRELIA.DataClass
Imports VELRELIA.DataClass.Tables
Imports VELRELIA.ImportSiecle.Commun
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Commun
Imports VELRELIA.Composant
Imports VELRELIA.Config


Partial Public Class ImportDataSiecle
#Region "UpdateTSF_Hote"

    Private Sub UpdateTSF_Hote(ByRef drImport As DataRow)
        Dim stSet As String = ""
        Dim stQuery As String = ""
        Dim res As Boolean

        stSet = stSet & " Division_Id = " & ValeurNumeriqueBDD(drImport("Division_Id")) & ","

        ' When the row is flagged NePasToucherARegime, the existing Regime_Id and Hote_Mode stay
        ' unchanged and only the other columns are updated.
        If Not drImport("NePasToucherARegime") Then
            stSet = stSet & " Regime_Id = " & ValeurNumeriqueBDD(drImport("Regime_Id")) & ","

            stSet = stSet & " Hote_Mode = " & ValeurNumeriqueBDD(drImport("Hote_Mode")) & ","
        End If
        ' Text and date columns are set only when the import supplies a value, so a blank import
        ' field never erases data already stored.
        If drImport("Hote_Elenom").ToString.Length > 0 Then
            stSet = stSet & " Hote_Elenom = " & ToTxtBDD(drImport("Hote_Elenom")) & ","
        End If
        If drImport("Hote_Elepre").ToString.Length > 0 Then
            stSet = stSet & " Hote_Elepre = " & ToTxtBDD(drImport("Hote_Elepre")) & ","
        End If
        If drImport("Hote_Naissance") <> Nothing Then
            stSet = stSet & " Hote_Naissance = " & ToDateBDD(CStr(drImport("Hote_Naissance"))) & ","
        End If
        If drImport("Hote_Elesexe").ToString.Length > 0 Then
            stSet = stSet & " Hote_Elesexe = " & ToTxtBDD(drImport("Hote_Elesexe")) & ","
        End If
        If drImport("Hote_Date_Sortie") <> Nothing Then
            stSet = stSet & " Hote_Date_Sortie = " & ToDateBDD(CStr(drImport("Hote_Date_Sortie"))) & ","
        End If

        If stSet.Length > 0 Then
            stQuery = "  UPDATE TSF_Hote SET "
            stQuery = stQuery & stSet

            ' Each appended assignment ends with a comma, so assigning Hote_Id to itself closes
            ' the list without a trailing comma before WHERE.
            stQuery = stQuery & "   Hote_Id = " & ValeurNumeriqueBDD(drImport("Hote_Id"))

            stQuery = stQuery & " WHERE Hote_Id = " & ValeurNumeriqueBDD(drImport("Hote_Id"))

            ' A failed update is turned into an exception carrying the database error text.
            res = BDD.ExecuteUpdate(stQuery, False)
            If Not res Then
                Throw New Exception(BDD.ErrorMessage)
            End If
        End If
    End Sub

    Private Shared Function ValeurNumeriqueBDD(ByVal valeur As Object) As String
        ' Nothing and DBNull both come back as an empty string rather than a number.
        If valeur Is Nothing OrElse IsDBNull(valeur) Then Return ""
        Select Case Type.GetTypeCode(valeur.GetType())
            Case TypeCode.Boolean, TypeCode.SByte, TypeCode.Byte, TypeCode.Int16, TypeCode.UInt16,
                 TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64,
                 TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return CStr(valeur)
        End Select
        Dim nombre As Long
        ' Non-numeric values such as the string " -12 " are trimmed and parsed as
        ' invariant-culture Long, giving "-12"; anything unparsable throws FormatException.
        If Long.TryParse(valeur.ToString().Trim(), Globalization.NumberStyles.AllowLeadingSign, Globalization.CultureInfo.InvariantCulture, nombre) Then
            Return nombre.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        Throw New FormatException("Valeur numérique attendue : " & valeur.ToString())
    End Function

#End Region

End Class
