' Builds and runs one SQL UPDATE on TSF_HoteInfos from a single imported row. Each column is set
' only when the import supplies a value for it. Related columns (parent names, address, phones,
' and the same groups with the _Bis suffix) are written as a block whenever any column in the
' block is non-empty, so the block's other columns are overwritten too. Mail columns share one SQL
' template, which for existing records can keep the stored address. If the database reports a
' failure, it is raised as an exception.
Imports VELRELIA.Config
Imports VELRELIA.Data
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VB = Microsoft.VisualBasic
Imports VELRELIA.Ressources

Partial Public Class ImportDataSiecle

#Region " TSF_HoteInfos "

    ''' <summary>
    ''' drImport must carry HoteInfos_Id and every column read below. bNouvelleFiche True means the
    ''' record was just created, so mail addresses are assigned unconditionally.
    ''' </summary>
    Private Sub UpdateTSF_HoteInfos(ByRef drImport As DataRow, ByVal bNouvelleFiche As Boolean)
        Dim sRequete As String
        Dim sSet As String = ""
        ' Template used for every mail column: [CHAMP_MAIL] is replaced by the column name and
        ' [VALEUR] by the quoted import value.
        Dim sChampMail As String = " [CHAMP_MAIL] = [VALEUR]"

        If Not bNouvelleFiche Then
            ' With internet payment active, an existing address is replaced only if it is null or
            ' empty, or if a linked INT_HoteEspaceNum row (joined through TSF_Hote to this record)
            ' has both payment and reservation disallowed. Otherwise the CASE writes the column
            ' back unchanged.
            If Data.IsPaiementInternetActif() Then
                sChampMail = " [CHAMP_MAIL] ="
                sChampMail &= " CASE"
                sChampMail &= "   WHEN [CHAMP_MAIL] Is Null"
                sChampMail &= "     OR [CHAMP_MAIL] = ''"
                sChampMail &= "     OR EXISTS ( SELECT 1 FROM INT_HoteEspaceNum "
                sChampMail &= "                 INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id AND INT_HoteEspaceNum.Hote_Id = TSF_Hote.Hote_Id"
                sChampMail &= "                 WHERE NOT HoteEspacenum_AutorisePaiement AND NOT HoteEspacenum_AutoriseReserv"
                sChampMail &= "               )"
                sChampMail &= "   THEN [VALEUR]"
                sChampMail &= "   ELSE [CHAMP_MAIL]"
                sChampMail &= " END"
            End If
        End If

        If drImport("HoteInfos_Ine").ToString.Length > 0 Then
            sSet &= " HoteInfos_Ine = " & Convert.ToTxtBDD(drImport("HoteInfos_Ine")) & ","
        End If

        ' Compared as a number, so zero is skipped. A kept value is zero-padded to five
        ' characters, e.g. 42 becomes "00042".
        If drImport("HoteInfos_Elenoet") > 0 Then
            sSet &= " HoteInfos_Elenoet = " & Convert.ToTxtBDD(drImport("HoteInfos_Elenoet").ToString.PadLeft(5, "0"c)) & ","
        End If

        ' Appended on every call without any emptiness test, and concatenated as-is rather than
        ' through Convert.ToTxtBDD.
        sSet &= " HoteInfos_Redoublant = " & drImport("HoteInfos_Redoublant") & ","

        If drImport("HoteInfos_Mail1").ToString.Length > 0 Then
            sSet &= sChampMail.Replace("[CHAMP_MAIL]", "HoteInfos_Mail1").Replace("[VALEUR]", Convert.ToTxtBDD(drImport("HoteInfos_Mail1"))) & ","
        End If

        If drImport("HoteInfos_Gsm").ToString.Length > 0 Then
            sSet &= " HoteInfos_Gsm = " & Convert.ToTxtBDD(drImport("HoteInfos_Gsm")) & ","
        End If
        ' Either name alone is enough to trigger the write, so an empty counterpart is stored
        ' alongside it.
        If drImport("HoteInfos_Erenom").ToString.Length > 0 OrElse drImport("HoteInfos_Erepre").ToString.Length > 0 Then
            sSet &= " HoteInfos_Erenom = " & Convert.ToTxtBDD(drImport("HoteInfos_Erenom")) & ","
            sSet &= " HoteInfos_Erepre = " & Convert.ToTxtBDD(drImport("HoteInfos_Erepre")) & ","
        End If
        ' Trim keeps whitespace-only values from triggering the address block. Once triggered, all
        ' four address columns are written.
        If drImport("HoteInfos_Ereadr1").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Ereadr2").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Erecld").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Erelcom").ToString.Trim.Length > 0 Then
            sSet &= " HoteInfos_Ereadr1 = " & Convert.ToTxtBDD(drImport("HoteInfos_Ereadr1")) & ","
            sSet &= " HoteInfos_Ereadr2 = " & Convert.ToTxtBDD(drImport("HoteInfos_Ereadr2")) & ","
            ' A non-empty postal code is left-padded to five characters, e.g. "750" becomes
            ' "00750". An empty one stays empty instead of becoming "00000".
            sSet &= " HoteInfos_Erecld = " & Convert.ToTxtBDD(IIf(drImport("HoteInfos_Erecld").ToString.Length > 0, drImport("HoteInfos_Erecld").ToString.PadLeft(5, "0"c), "")) & ","
            sSet &= " HoteInfos_Erelcom = " & Convert.ToTxtBDD(drImport("HoteInfos_Erelcom")) & ","
        End If
        ' Triggered by any one phone, after which all three phone columns are written.
        If drImport("HoteInfos_Tel_Dom").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Tel_Bur").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Gsm_Tuteur").ToString.Trim.Length > 0 Then
            sSet &= " HoteInfos_Tel_Dom = " & Convert.ToTxtBDD(drImport("HoteInfos_Tel_Dom")) & ","
            sSet &= " HoteInfos_Tel_Bur = " & Convert.ToTxtBDD(drImport("HoteInfos_Tel_Bur")) & ","
            sSet &= " HoteInfos_Gsm_Tuteur = " & Convert.ToTxtBDD(drImport("HoteInfos_Gsm_Tuteur")) & ","
        End If
        If drImport("HoteInfos_Mail2").ToString.Length > 0 Then
            sSet &= sChampMail.Replace("[CHAMP_MAIL]", "HoteInfos_Mail2").Replace("[VALEUR]", Convert.ToTxtBDD(drImport("HoteInfos_Mail2"))) & ","
        End If

        ' Second-contact block, following the same rule as the first names.
        If drImport("HoteInfos_Erenom_Bis").ToString.Length > 0 OrElse drImport("HoteInfos_Erepre_Bis").ToString.Length > 0 Then
            sSet &= " HoteInfos_Erenom_Bis = " & Convert.ToTxtBDD(drImport("HoteInfos_Erenom_Bis")) & ","
            sSet &= " HoteInfos_Erepre_Bis = " & Convert.ToTxtBDD(drImport("HoteInfos_Erepre_Bis")) & ","
        End If
        If drImport("HoteInfos_Ereadr1_Bis").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Ereadr2_Bis").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Erecld_Bis").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Erelcom_Bis").ToString.Trim.Length > 0 Then
            sSet &= " HoteInfos_Ereadr1_Bis = " & Convert.ToTxtBDD(drImport("HoteInfos_Ereadr1_Bis")) & ","
            sSet &= " HoteInfos_Ereadr2_Bis = " & Convert.ToTxtBDD(drImport("HoteInfos_Ereadr2_Bis")) & ","
            sSet &= " HoteInfos_Erecld_Bis = " & Convert.ToTxtBDD(IIf(drImport("HoteInfos_Erecld_Bis").ToString.Length > 0, drImport("HoteInfos_Erecld_Bis").ToString.PadLeft(5, "0"c), "")) & ","
            sSet &= " HoteInfos_Erelcom_Bis = " & Convert.ToTxtBDD(drImport("HoteInfos_Erelcom_Bis")) & ","
        End If
        If drImport("HoteInfos_Tel_Dom_Bis").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Tel_Bur_Bis").ToString.Trim.Length > 0 _
            OrElse drImport("HoteInfos_Gsm_Tuteur_Bis").ToString.Trim.Length > 0 Then
            sSet &= " HoteInfos_Tel_Dom_Bis = " & Convert.ToTxtBDD(drImport("HoteInfos_Tel_Dom_Bis")) & ","
            sSet &= " HoteInfos_Tel_Bur_Bis = " & Convert.ToTxtBDD(drImport("HoteInfos_Tel_Bur_Bis")) & ","
            sSet &= " HoteInfos_Gsm_Tuteur_Bis = " & Convert.ToTxtBDD(drImport("HoteInfos_Gsm_Tuteur_Bis")) & ","
        End If
        If drImport("HoteInfos_Mail2_Bis").ToString.Length > 0 Then
            sSet &= sChampMail.Replace("[CHAMP_MAIL]", "HoteInfos_Mail2_Bis").Replace("[VALEUR]", Convert.ToTxtBDD(drImport("HoteInfos_Mail2_Bis"))) & ","
        End If

        ' The Redoublant assignment is always appended, so this condition holds on every call and
        ' the update always runs.
        If sSet.Length > 0 Then
            sRequete = "  UPDATE TSF_HoteInfos SET "
            sRequete &= sSet
            ' This last assignment has no trailing comma, which closes the list left open by the
            ' comma after each fragment. It stamps today's date without a time part.
            sRequete &= "   HoteInfos_LastModif = " & Convert.ToDateBDD(Now.Date)

            sRequete &= " WHERE HoteInfos_Id = " & drImport("HoteInfos_Id")

            ' A false return is turned into an exception carrying the connection's error message,
            ' so the caller cannot continue silently after a failed update.
            If Not Variables.BDD.ExecuteUpdate(sRequete, False) Then Throw New System.Exception(Variables.BDD.ErrorMessage)
        End If
    End Sub

#End Region

End Class
