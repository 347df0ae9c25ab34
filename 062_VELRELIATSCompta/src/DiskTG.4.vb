' Saves the pending rows held in _dtHote to TSC_DiskTG, and finds the current establishment's
' degradation account. WriteRembEnAttente builds one INSERT per row from the row's values and the
' shared fields _DateCompens and _TypeDisk. It runs the earlier delete and every insert through
' BDD inside one transaction, and throws if any step fails. GetCompteDegradationId queries by
' _Etab_Id. On failure it shows the error in a message box and returns -1 instead of throwing.
Imports VELRELIA.Conversion
Imports VELRELIA.[Global].Variables

Partial Public Class DiskTG

#Region "Variables de la classe"

#End Region

#Region "Ecriture en table"

    ' ******************************************************************************************************
    ' WriteRembEnAttente
    '
    ' Sauvegarde des remboursements en attente
    ' ******************************************************************************************************
    Private Sub WriteRembEnAttente()

        Dim vRowHote As System.Data.DataRow
        Dim vSQL As String

        ' On crée une connexion
        If BDD.Open() = False Then GoTo ErrorOnTransaction

        ' The delete and all inserts share this transaction, which is committed only after the
        ' loop has finished.
        If BDD.BeginTransaction(False) = False Then GoTo ErrorOnTransaction

        ' Stored pending transfers are deleted before the current set is inserted, so saving again
        ' replaces the rows rather than adding duplicates.
        If DeleteVirementEnAttente(False) = False Then GoTo ErrorOnTransaction

        ' Each row of _dtHote gives one INSERT. If the table is empty, only the delete and the
        ' commit run.
        For Each vRowHote In _dtHote.Rows

            vSQL = "INSERT INTO TSC_DiskTG "
            vSQL += "	(DiskTG_Id, Hote_Id, Compte_Id, Caution_Id, HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Titulaire, EtabPayeur_Lib, DiskTG_Mnt, DiskTG_Mnt_Degradation, DiskTG_Solde_Avant, DiskTG_Date, HoteRib_Code_Paiement, Creance_Id, Source_Id, TypeAvance_Id, DiskTG_Prelevement, DiskTG_Sepa_SDD_Frst, DiskTG_Sepa_NumReglement, DiskTG_Sepa_Jour, DiskTG_Sepa_NumDuJour) "

            vSQL += "VALUES ( "
            ' The key comes from the database-side NextId function for TSC_DiskTG, not from the
            ' row.
            vSQL += "	NextId('TSC_DiskTG'), "

            vSQL &= vRowHote("Hote_Id") & ", "
            vSQL &= vRowHote("Compte_Id") & ", "
            ' For a nullable column, a DBNull value becomes the SQL literal Null and any other
            ' value is concatenated as it is.
            vSQL &= IIf(IsDBNull(vRowHote("Caution_Id")), "Null", vRowHote("Caution_Id")) & ", "
            vSQL &= Convert.ToTxtBDD(vRowHote("HoteRib_Rib")) & ", "
            vSQL &= Convert.ToTxtBDD(vRowHote("HoteRib_Iban")) & ", "
            vSQL &= Convert.ToTxtBDD(vRowHote("HoteRib_Bic")) & ", "
            vSQL &= Convert.ToTxtBDD(vRowHote("HoteRib_Titulaire")) & ", "
            vSQL &= Convert.ToTxtBDD(vRowHote("EtabPayeur_Lib")) & ", "

            vSQL &= vRowHote("DiskTG_Mnt") & ", "
            vSQL &= IIf(IsDBNull(vRowHote("DiskTG_Mnt_Degradation")), "Null", vRowHote("DiskTG_Mnt_Degradation")) & ", "
            vSQL &= IIf(IsDBNull(vRowHote("DiskTG_Solde_Avant")), "Null", vRowHote("DiskTG_Solde_Avant")) & ", "
            ' Every inserted row gets the same _DateCompens, not a date taken from the row.
            vSQL += Convert.ToDateBDD(_DateCompens) & ", "
            vSQL &= Convert.ToTxtBDD(vRowHote("HoteRib_Code_Paiement")) & ", "

            ' The next four values fill Creance_Id, Source_Id, TypeAvance_Id and
            ' DiskTG_Prelevement, depending on the disk type. For example, Prelevement writes
            ' Null, Null, Null, True, while a refund writes the row's Creance_Id, Null, its
            ' TypeAvance_Id and False.
            Select Case _TypeDisk
                Case TypeDiskTG.RemboursementELRETRA
                    vSQL &= vRowHote("Creance_Id") & ", "
                    vSQL += "	Null, "
                    vSQL &= vRowHote("TypeAvance_Id") & ", "
                    vSQL += " False, "

                Case TypeDiskTG.PaiementSepareELRETRA
                    vSQL &= vRowHote("Creance_Id") & ", "
                    vSQL &= vRowHote("Source_Id") & ", "
                    vSQL += "	Null, "
                    vSQL += " False, "

                Case TypeDiskTG.Prelevement
                    vSQL += "	Null, "
                    vSQL += "	Null, "
                    vSQL += "	Null, "
                    vSQL += " True, "

                Case TypeDiskTG.PrelevementELRETRA
                    vSQL &= vRowHote("Creance_Id") & ", "
                    vSQL += "	Null, "
                    vSQL += "	Null, "
                    vSQL += " True, "

                ' Any other disk type stores no creance, source or advance type and is not flagged
                ' as a direct debit.
                Case Else
                    vSQL += "	Null, "
                    vSQL += "	Null, "
                    vSQL += "	Null, "
                    vSQL += " False, "

            End Select

            vSQL &= Convert.SiDbNull(vRowHote("DiskTG_Sepa_SDD_Frst"), Convert.RetourDbNull.Null) & ", "
            vSQL &= IIf(IsDBNull(vRowHote("DiskTG_Sepa_NumReglement")), "Null", vRowHote("DiskTG_Sepa_NumReglement")) & ", "
            vSQL &= IIf(IsDBNull(vRowHote("DiskTG_Sepa_Jour")), "Null", vRowHote("DiskTG_Sepa_Jour")) & ", "
            ' This last value ends with a space rather than a comma, because it closes the VALUES
            ' list.
            vSQL &= IIf(IsDBNull(vRowHote("DiskTG_Sepa_NumDuJour")), "Null", vRowHote("DiskTG_Sepa_NumDuJour")) & " "

            vSQL += ") "

            If BDD.ExecuteInsert(vSQL, False) = False Then GoTo ErrorOnTransaction
        Next vRowHote

        If BDD.CommitTransaction(False) = False Then GoTo ErrorOnTransaction

        If BDD.Close() = False Then GoTo ErrorOnTransaction

        Exit Sub

ErrorOnTransaction:
        ' Every failing BDD step jumps here and raises BDD.ErrorMessage as an exception.
        Throw New Exception(BDD.ErrorMessage)

    End Sub
#End Region

#Region "Traitements - Recherche compte de dégradation"
    ' ******************************************************************************************************
    ' GetCompteDegradationId
    '
    ' Récupère le compte de dégradation de l'étab courant
    '
    ' ******************************************************************************************************
    '
    ' en S/ : Compte_Id du compte de dégradation
    ' ******************************************************************************************************
    Private Function GetCompteDegradationId() As Int32
        Dim vSQL As String = String.Empty
        Dim vData As DataSet = New DataSet

        vSQL = "SELECT TSC_Compte.Compte_Id "
        vSQL += "FROM TSC_Compte "
        vSQL += "	INNER JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        ' Only accounts whose affectation number starts with 7 and whose application code is 60
        ' match, limited to the current establishment.
        vSQL += "WHERE Compte_Cpt_Affect LIKE '7%' "
        vSQL += "	AND CptAffect_Application = " & 60 & " "
        vSQL += "	AND Etab_Id = " & _Etab_Id & " "

        ' If the query fails, the user is warned here and the caller receives -1, the same value
        ' as when no account is found.
        If BDD.ExecuteSelect(vSQL, "Compte", vData) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (-1)
        End If

        ' When several accounts match, only the first returned row is used.
        If vData.Tables("Compte").Rows.Count > 0 Then
            Return (CType(vData.Tables(0).Rows(0)("Compte_Id"), Int32))
        End If

        Return (-1)
    End Function

#End Region

End Class
