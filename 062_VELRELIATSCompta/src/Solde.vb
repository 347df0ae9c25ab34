' Fills running balances into every row of a given table for one account, then signals a waiting
' thread once the whole table is written.
Imports VELRELIA.global
Imports VELRELIA.Conversion
Friend Class Solde
    Private _Data As DataTable
    Private _Compte As String
    Private _DateDebut As Date
    Private _waitEndThread As System.Threading.ManualResetEvent

    Public Sub New(ByVal dt As DataTable, ByVal sCompte As String, ByVal dateDebut As Date, ByVal waitTh As System.Threading.ManualResetEvent)
        _Data = dt
        _Compte = sCompte
        _DateDebut = dateDebut
        _waitEndThread = waitTh
    End Sub

    ''' <summary>
    ''' For each row, the balance before _DateDebut for its Hote_Id becomes Solde_Avant and adding
    ''' Credit minus Debit gives Solde_Apres, e.g. 1000 + 500 − 200 = 1300.
    ''' </summary>
    Public Sub CalculSolde()
        Dim solde As Integer
        Dim iSoldeAvant As Integer
        For Each dr As DataRow In _Data.Rows
            iSoldeAvant = Journal.GetSolde(CInt(dr.Item("Hote_Id")), _DateDebut, False, _Compte)
            solde = CInt(iSoldeAvant + dr.Item("Credit") - dr.Item("Debit"))
            dr.Item("Solde_Avant") = iSoldeAvant
            dr.Item("Solde_Apres") = solde
            dr.Item("Solde_Avant_Mnt") = Convert.AmountToDecimal(iSoldeAvant)
            dr.Item("Solde_Apres_Mnt") = Convert.AmountToDecimal(solde)
        Next dr

        ' Reached only after the loop writes every row, so a waiting thread sees complete
        ' balances.
        _waitEndThread.Set()
    End Sub

End Class
