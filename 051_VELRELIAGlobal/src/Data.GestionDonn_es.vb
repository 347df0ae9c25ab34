' Validates and normalises the fields of an account-holding establishment, then inserts it as a
' new TSC_EtabTeneurCompte row through Variables.BDD. Every rejection shows a stop message box and
' returns False, so callers only need to test the result.
Imports Microsoft.VisualBasic

Partial Public Class Data

    Private Shared Function V51_InsererEtabTeneurCompte(ByVal sIntitule As String, ByVal sIBAN As String, ByVal sBIC As String, ByVal sCodique As String) As Boolean
        ' Validation des cases xar saisie
        sIntitule = sIntitule.Trim()
        sIBAN = sIBAN.Trim()
        sBIC = sBIC.Trim()
        sCodique = sCodique.Trim()

        ' An over-long title is not rejected: the user is warned, and then the first 40 characters
        ' are kept and the insert goes on.
        If sIntitule.Length > 40 Then
            System.Windows.Forms.MessageBox.Show("Intitulé trop long (40 car max) : " + sIntitule, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
            sIntitule = sIntitule.Substring(0, 40)
        End If

        ' Dashes and spaces are stripped before the check, so a grouped IBAN of 27 significant
        ' characters passes even if its typed form is longer.
        sIBAN = sIBAN.Replace("-", "").Replace(" ", "")
        If (sIBAN.Length <> 27) Then
            System.Windows.Forms.MessageBox.Show("IBAN Incorrect : " + sIBAN, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End If

        ' Only surrounding spaces were trimmed for the BIC, so inner spaces count toward the 8 or
        ' 11 allowed.
        If (sBIC.Length <> 8) AndAlso (sBIC.Length <> 11) Then
            System.Windows.Forms.MessageBox.Show("BIC Incorrect : " + sBIC, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End If

        If (sCodique.Length <> 7) Then
            System.Windows.Forms.MessageBox.Show("Codique Incorrect : " + sCodique, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End If

        Dim sSQL As String
        sSQL = "INSERT INTO TSC_EtabTeneurCompte "
        sSQL += "(EtabTeneurCompte_Id, EtabTeneurCompte_Intitule, EtabTeneurCompte_Iban, EtabTeneurCompte_Bic, EtabTeneurCompte_Codique) "
        sSQL += "VALUES ("
        ' The id is computed inside the statement by the database's NextId, not in this code.
        sSQL += "NextId('TSC_EtabTeneurCompte'), "
        sSQL += VELRELIA.Conversion.Convert.ToTxtBDD(sIntitule) + ", "
        sSQL += VELRELIA.Conversion.Convert.ToTxtBDD(sIBAN) + ", "
        sSQL += VELRELIA.Conversion.Convert.ToTxtBDD(sBIC) + ", "
        sSQL += VELRELIA.Conversion.Convert.ToTxtBDD(sCodique) + ") "

        ' The statement goes to ExecuteInsert with False as its second argument, and on failure
        ' the message box shows the BDD's ErrorMessage.
        If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End If

        Return True
    End Function


End Class
