' Saves the host record and the host memo shown in this user control to the database tables
' TSF_HoteInfos and TSF_HoteMemo. Each of the three methods builds one SQL statement by
' concatenating control values passed through Convert.ToTxtBDD or Convert.ToDateBDD, then runs it
' through the shared BDD object. The bTransactionEnCours flag lets a caller group several of these
' calls in one transaction: when it is True the caller must already have opened BDD and begun the
' transaction, and must commit it afterwards. When it is False each method opens, begins, commits
' and closes on its own. Each method shows BDD.ErrorMessage in a message box on failure and
' returns False.
Imports VELRELIA.Data
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage


Partial Public Class TS_HoteIdentite
    Inherits System.Windows.Forms.UserControl

#Region "Méthodes"

    ''' <summary>
    ''' Returns True only if the UPDATE ran and, when this call owns the transaction, the commit and
    ''' close also succeeded; any earlier failure jumps to lbl_Exit with bReturn still False.
    ''' </summary>
    Public Function UpdateHoteInfos(ByVal bTransactionEnCours As Boolean) As Boolean

        Dim bReturn As Boolean = False

        ' The wait cursor and the connection handling are done only when no outer transaction
        ' exists, so a caller batching several saves keeps one open connection and one
        ' transaction.
        If Not bTransactionEnCours Then
            Cursor.Current = Curseur(Curseurs.Blocage)

            If Not BDD.Open Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo lbl_Exit
            End If

            If Not BDD.BeginTransaction Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo lbl_Exit
            End If
        End If

        Dim SQL_REQUEST As String

        ' Targets the row whose key is the _HoteInfos_Id field, so that field must already hold
        ' the loaded record's id before this is called.
        SQL_REQUEST = "UPDATE TSF_HoteInfos "
        SQL_REQUEST += "SET "
        SQL_REQUEST += "HoteInfos_Tel_Dom = " & Convert.ToTxtBDD(txtTelDom.Text) & ", "
        SQL_REQUEST += "HoteInfos_Tel_Bur = " & Convert.ToTxtBDD(txtTelBur.Text) & ", "
        SQL_REQUEST += "HoteInfos_EreNom = " & Convert.ToTxtBDD(txtEreNom.Text) & ", "
        ' ProperCase capitalises each space-separated word, so "marie claire" is stored as "Marie
        ' Claire".
        SQL_REQUEST += "HoteInfos_ErePre = " & Convert.ToTxtBDD(StrConv(txtErePre.Text, VbStrConv.ProperCase)) & ", "
        SQL_REQUEST += "HoteInfos_EreAdr1 = " & Convert.ToTxtBDD(txtEreAdr1.Text) & ", "
        SQL_REQUEST += "HoteInfos_EreAdr2 = " & Convert.ToTxtBDD(txtEreAdr2.Text) & ", "
        SQL_REQUEST += "HoteInfos_ErelCom = " & Convert.ToTxtBDD(txtErelCom.Text) & ", "
        ' Non-empty input is left-padded with zeros to five characters and then right-padded to
        ' six: "123" becomes "00123" and then "00123 ". Blank input yields six spaces rather than
        ' an empty string; input already longer than five characters is not truncated.
        SQL_REQUEST += "HoteInfos_EreCld = " & Convert.ToTxtBDD(IIf(txtEreCld.Text.Trim.Length = 0, "", txtEreCld.Text.Trim.PadLeft(5, "0"c)).PadRight(6)) & ", "

        SQL_REQUEST += "HoteInfos_Tel_Dom_Bis = " & Convert.ToTxtBDD(txtTelDomBis.Text) & ", "
        SQL_REQUEST += "HoteInfos_Tel_Bur_Bis = " & Convert.ToTxtBDD(txtTelBurBis.Text) & ", "
        SQL_REQUEST += "HoteInfos_EreNom_Bis = " & Convert.ToTxtBDD(txtEreNomBis.Text) & ", "
        SQL_REQUEST += "HoteInfos_ErePre_Bis = " & Convert.ToTxtBDD(StrConv(txtErePreBis.Text, VbStrConv.ProperCase)) & ", "
        SQL_REQUEST += "HoteInfos_EreAdr1_Bis = " & Convert.ToTxtBDD(txtEreAdr1Bis.Text) & ", "
        SQL_REQUEST += "HoteInfos_EreAdr2_Bis = " & Convert.ToTxtBDD(txtEreAdr2Bis.Text) & ", "
        SQL_REQUEST += "HoteInfos_ErelCom_Bis = " & Convert.ToTxtBDD(txtErelComBis.Text) & ", "
        ' The _Bis columns repeat the first block for a second set of contact details, with the
        ' same padding rules.
        SQL_REQUEST += "HoteInfos_EreCld_Bis = " & Convert.ToTxtBDD(IIf(txtEreCldBis.Text.Trim.Length = 0, "", txtEreCldBis.Text.Trim.PadLeft(5, "0"c)).PadRight(6)) & ", "

        SQL_REQUEST += "HoteInfos_Mail2_Bis = " & Convert.ToTxtBDD(txtMail2Bis.Text) & ", "
        SQL_REQUEST += "HoteInfos_Gsm_Tuteur_Bis = " & Convert.ToTxtBDD(txtGsmTuteurBis.Text) & ", "

        SQL_REQUEST += "HoteInfos_Ine = " & Convert.ToTxtBDD(txtIne.Text.Trim) & ", "
        ' Unlike EreCld, an empty box is still padded here, so blank input is stored as "00000";
        ' "42" becomes "00042".
        SQL_REQUEST += "HoteInfos_EleNoet = " & Convert.ToTxtBDD(txtEleNoet.Text.Trim.PadLeft(5, "0"c)) & ", "
        SQL_REQUEST += "HoteInfos_EreNo = " & Convert.ToTxtBDD(txtEreNo.Text.Trim.PadLeft(5, "0"c)) & ", "
        SQL_REQUEST += "HoteInfos_Mail1 = " & Convert.ToTxtBDD(txtMail1.Text) & ", "
        SQL_REQUEST += "HoteInfos_Mail2 = " & Convert.ToTxtBDD(txtMail2.Text) & ", "
        SQL_REQUEST += "HoteInfos_Web = " & Convert.ToTxtBDD(txtWeb.Text) & ", "
        SQL_REQUEST += "HoteInfos_Identifiant = " & Convert.ToTxtBDD(txtIdentifiant.Text) & ", "
        SQL_REQUEST += "HoteInfos_Annexe = " & Convert.ToTxtBDD(txtAnnexe.Text) & ", "
        SQL_REQUEST += "HoteInfos_Gsm = " & Convert.ToTxtBDD(txtGsm.Text) & ", "
        SQL_REQUEST += "HoteInfos_Gsm_Tuteur = " & Convert.ToTxtBDD(txtGsmTuteur.Text) & ", "
        SQL_REQUEST += "HoteInfos_Corres_Debut = " & Convert.ToDateBDD(dtCorresDebut.Value) & ", "
        SQL_REQUEST += "HoteInfos_Corres_Fin = " & Convert.ToDateBDD(dtCorresFin.Value) & ", "
        ' Checked.ToString emits the bare literal True or False, not a quoted string.
        SQL_REQUEST += "HoteInfos_Redoublant = " & chkRedoublant.Checked.ToString & ", "
        ' LastModif is stamped with the local clock at save time, not with any value from the
        ' form.
        SQL_REQUEST += "HoteInfos_LastModif = " & Convert.ToDateBDD(Now) & ", "
        ' The last assignment ends with a space instead of a comma so that the WHERE clause
        ' follows valid SQL.
        SQL_REQUEST += "HoteInfos_Immatriculation = " & Convert.ToTxtBDD(txtImmatriculation.Text) & " "
        SQL_REQUEST += "WHERE HoteInfos_Id = " & _HoteInfos_Id

        ' Commit and close are attempted only after a successful update; when the caller owns the
        ' transaction, neither is done here.
        If Not BDD.ExecuteUpdate(SQL_REQUEST) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If Not bTransactionEnCours Then
                If Not BDD.CommitTransaction Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo lbl_Exit
                End If

                If Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo lbl_Exit
                End If
            End If

            ' Reached only when every step this call was responsible for has succeeded.
            bReturn = True

        End If

lbl_Exit:

        ' Every exit path, including the GoTo jumps, passes here, so the cursor set at the start
        ' is always restored under the same condition.
        If Not bTransactionEnCours Then
            Cursor.Current = Curseur(Curseurs.Normal)
        End If

        UpdateHoteInfos = bReturn

    End Function

    ''' <summary>
    ''' Follows the same open, transaction, execute, commit and close sequence as UpdateHoteInfos.
    ''' It writes only the two memo boxes, to the row keyed by the _HoteMemo_Id field.
    ''' </summary>
    Public Function UpdateHoteMemo(ByVal bTransactionEnCours As Boolean) As Boolean

        Dim bReturn As Boolean = False

        If Not bTransactionEnCours Then
            Cursor.Current = Curseur(Curseurs.Blocage)

            If Not BDD.Open Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo lbl_Exit
            End If

            If Not BDD.BeginTransaction Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo lbl_Exit
            End If
        End If

        Dim SQL_REQUEST As String

        SQL_REQUEST = "UPDATE TSF_HoteMemo "
        SQL_REQUEST += "SET "
        SQL_REQUEST += "HoteMemo_Memo1 = " & Convert.ToTxtBDD(txtMemo1.Text) & ", "
        ' The second column ends with a space, not a comma, because it is the last SET assignment
        ' before WHERE.
        SQL_REQUEST += "HoteMemo_Memo2 = " & Convert.ToTxtBDD(txtMemo2.Text) & " "
        SQL_REQUEST += "WHERE HoteMemo_Id = " & _HoteMemo_Id

        If Not BDD.ExecuteUpdate(SQL_REQUEST) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If Not bTransactionEnCours Then
                If Not BDD.CommitTransaction Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo lbl_Exit
                End If

                If Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo lbl_Exit
                End If
            End If

            bReturn = True

        End If

lbl_Exit:

        If Not bTransactionEnCours Then
            Cursor.Current = Curseur(Curseurs.Normal)
        End If

        UpdateHoteMemo = bReturn

    End Function

    ''' <summary>
    ''' Creates the TSF_HoteInfos row instead of updating it, using the same transaction flag and
    ''' return rules as UpdateHoteInfos.
    ''' </summary>
    Public Function InsertHoteInfos(ByVal bTransactionEnCours As Boolean) As Boolean

        Dim bReturn As Boolean = False

        If Not bTransactionEnCours Then
            Cursor.Current = Curseur(Curseurs.Blocage)

            If Not BDD.Open Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo lbl_Exit
            End If

            If Not BDD.BeginTransaction Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo lbl_Exit
            End If
        End If

        Dim SQL_REQUEST As String

        SQL_REQUEST = "INSERT INTO TSF_HoteInfos "
        ' The VALUES below must stay in exactly this column order; adding or moving a column means
        ' editing both lists together.
        SQL_REQUEST += "(HoteInfos_Id, HoteInfos_Tel_Dom, HoteInfos_Tel_Bur, HoteInfos_EreNom, HoteInfos_ErePre, HoteInfos_EreAdr1, HoteInfos_EreAdr2, HoteInfos_ErelCom, HoteInfos_EreCld, HoteInfos_Tel_Dom_Bis, HoteInfos_Tel_Bur_Bis, HoteInfos_EreNom_Bis, HoteInfos_ErePre_Bis, HoteInfos_EreAdr1_Bis, HoteInfos_EreAdr2_Bis, HoteInfos_ErelCom_Bis, HoteInfos_EreCld_Bis, HoteInfos_Mail2_Bis, HoteInfos_Gsm_Tuteur_Bis, HoteInfos_Ine, HoteInfos_EleNoet, HoteInfos_EreNo, HoteInfos_Mail1, HoteInfos_Mail2, HoteInfos_Web, HoteInfos_Identifiant, HoteInfos_Annexe, HoteInfos_Gsm, HoteInfos_Gsm_Tuteur, HoteInfos_Corres_Debut, HoteInfos_Corres_Fin, HoteInfos_Redoublant, HoteInfos_LastModif, HoteInfos_Bookmark1, HoteInfos_Bookmark2, HoteInfos_Bookmark3, HoteInfos_Creation, HoteInfos_Immatriculation) "
        SQL_REQUEST += "VALUES ( "
        ' The key comes from HoteInfos_Id, not from the _HoteInfos_Id field that the update uses.
        SQL_REQUEST += HoteInfos_Id & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtTelDom.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtTelBur.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtEreNom.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(StrConv(txtErePre.Text, VbStrConv.ProperCase)) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtEreAdr1.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtEreAdr2.Text) & ", "
        ' Unlike the update, the ErelCom values are proper-cased on insert, so the same text can
        ' be stored differently depending on which method saved it.
        SQL_REQUEST += Convert.ToTxtBDD(StrConv(txtErelCom.Text, VbStrConv.ProperCase)) & ", "
        ' Same padding as in the update: "7" becomes "00007 ", and blank input becomes six spaces.
        SQL_REQUEST += Convert.ToTxtBDD(IIf(txtEreCld.Text.Trim.Length = 0, "", txtEreCld.Text.Trim.PadLeft(5, "0"c)).PadRight(6)) & ", "

        SQL_REQUEST += Convert.ToTxtBDD(txtTelDomBis.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtTelBurBis.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtEreNomBis.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(StrConv(txtErePreBis.Text, VbStrConv.ProperCase)) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtEreAdr1Bis.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtEreAdr2Bis.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(StrConv(txtErelComBis.Text, VbStrConv.ProperCase)) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(IIf(txtEreCldBis.Text.Trim.Length = 0, "", txtEreCldBis.Text.Trim.PadLeft(5, "0"c)).PadRight(6)) & ", "

        SQL_REQUEST += Convert.ToTxtBDD(txtMail2Bis.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtGsmTuteurBis.Text) & ", "

        SQL_REQUEST += Convert.ToTxtBDD(txtIne.Text.Trim) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtEleNoet.Text.Trim.PadLeft(5, "0"c)) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtEreNo.Text.Trim.PadLeft(5, "0"c)) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtMail1.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtMail2.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtWeb.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtIdentifiant.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtAnnexe.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtGsm.Text) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtGsmTuteur.Text) & ", "
        SQL_REQUEST += Convert.ToDateBDD(dtCorresDebut.Value) & ", "
        SQL_REQUEST += Convert.ToDateBDD(dtCorresFin.Value) & ", "
        SQL_REQUEST += chkRedoublant.Checked.ToString & ", "
        SQL_REQUEST += Convert.ToDateBDD(Now) & ", "
        ' The three Bookmark columns always start as False for a new row.
        SQL_REQUEST += "False, "
        SQL_REQUEST += "False, "
        SQL_REQUEST += "False, "
        ' Creation and LastModif each call Now separately, so they can differ slightly.
        SQL_REQUEST += Convert.ToDateBDD(Now) & ", "
        SQL_REQUEST += Convert.ToTxtBDD(txtImmatriculation.Text)
        ' Closes the VALUES list; Immatriculation is the last value and has no trailing comma.
        SQL_REQUEST += ")"

        ' ExecuteInsert is used here where the update methods call ExecuteUpdate; the failure
        ' handling is the same.
        If Not BDD.ExecuteInsert(SQL_REQUEST) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If Not bTransactionEnCours Then
                If Not BDD.CommitTransaction Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo lbl_Exit
                End If

                If Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo lbl_Exit
                End If
            End If

            bReturn = True

        End If

lbl_Exit:

        ' The cursor is reset only when this call set it, matching the check at the top.
        If Not bTransactionEnCours Then
            Cursor.Current = Curseur(Curseurs.Normal)
        End If

        InsertHoteInfos = bReturn

    End Function

#End Region

End Class
