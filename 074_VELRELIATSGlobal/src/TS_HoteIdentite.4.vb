' Loads one host record, selected by the id held in _Hote_Id, from TSF_Hote joined with its
' TSF_HoteInfos and TSF_HoteMemo rows, and copies each column into the matching text box, check
' box or date picker of this user control. It then keeps copies of the three loaded mail values in
' private fields. When the bVisuPhoto setting is on, it raises HotePhotoImage with a picture
' chosen from the loaded row.
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Global
Imports VELRELIA.IO
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme.Variables
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Validation

Partial Public Class TS_HoteIdentite
    Inherits System.Windows.Forms.UserControl

#Region " Contrôles "

#End Region

#Region " Variables privées "


#End Region

#Region " Événements "

#End Region

#Region " Propriétés "


#End Region

#Region " Méthodes publiques "

    Public Sub SelectHoteIdentite()
        Dim Cmd As String
        Dim ds As DataSet
        Dim dr As DataRow
        Dim dtCreation As Date = Nothing
        Dim dtLastModif As Date = Nothing

        ' Both joins are inner joins, so a host with no TSF_HoteInfos row or no TSF_HoteMemo row
        ' returns no row, and no control is filled.
        Cmd = "SELECT * "
        Cmd &= "FROM TSF_Hote "
        Cmd &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        Cmd &= "	INNER JOIN TSF_HoteMemo ON TSF_Hote.Hote_Id = TSF_HoteMemo.Hote_Id "
        Cmd &= "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "
        ds = New System.Data.DataSet
        ' ExecuteSelect reports success as a Boolean. On failure the error text is shown and the
        ' method returns before any control is touched, so the password mask at the end is not
        ' applied either.
        If Not BDD.ExecuteSelect(Cmd, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Only the first row is read. With zero rows every control keeps its previous content and
        ' no photo event is raised.
        If ds.Tables(0).Rows.Count > 0 Then
            dr = ds.Tables(0).Rows(0)
            With dr
                ' Each nullable column goes through SiDbNull, so a DBNull is replaced by the
                ' fallback named by the RetourDbNull member before the CType conversion runs.
                txtCarte2.Text = CType(Convert.SiDbNull(.Item("Hote_Carte2"), Convert.RetourDbNull.ChaîneVide), String)
                txtPwd.Text = CType(Convert.SiDbNull(.Item("Hote_Pwd"), Convert.RetourDbNull.ChaîneVide), String)
                txtMemo1.Text = CType(Convert.SiDbNull(.Item("HoteMemo_Memo1"), Convert.RetourDbNull.ChaîneVide), String)
                txtMemo2.Text = CType(Convert.SiDbNull(.Item("HoteMemo_Memo2"), Convert.RetourDbNull.ChaîneVide), String)

                txtTelDom.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Tel_Dom"), Convert.RetourDbNull.ChaîneVide), String)
                txtTelBur.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Tel_Bur"), Convert.RetourDbNull.ChaîneVide), String)
                txtEreNom.Text = CType(Convert.SiDbNull(.Item("HoteInfos_EreNom"), Convert.RetourDbNull.ChaîneVide), String)
                txtErePre.Text = CType(Convert.SiDbNull(.Item("HoteInfos_ErePre"), Convert.RetourDbNull.ChaîneVide), String)
                txtEreAdr1.Text = CType(Convert.SiDbNull(.Item("HoteInfos_EreAdr1"), Convert.RetourDbNull.ChaîneVide), String)
                txtEreAdr2.Text = CType(Convert.SiDbNull(.Item("HoteInfos_EreAdr2"), Convert.RetourDbNull.ChaîneVide), String)
                txtErelCom.Text = CType(Convert.SiDbNull(.Item("HoteInfos_ErelCom"), Convert.RetourDbNull.ChaîneVide), String)
                ' This column is trimmed after conversion, so a stored value padded with spaces,
                ' such as "  75001 ", is shown as "75001".
                txtEreCld.Text = CStr(Convert.SiDbNull(.Item("HoteInfos_EreCld"), Convert.RetourDbNull.ChaîneVide)).Trim
                txtMail2.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Mail2"), Convert.RetourDbNull.ChaîneVide), String)
                txtGsmTuteur.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Gsm_Tuteur"), Convert.RetourDbNull.ChaîneVide), String)

                txtTelDomBis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Tel_Dom_Bis"), Convert.RetourDbNull.ChaîneVide), String)
                txtTelBurBis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Tel_Bur_Bis"), Convert.RetourDbNull.ChaîneVide), String)
                txtEreNomBis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_EreNom_Bis"), Convert.RetourDbNull.ChaîneVide), String)
                txtErePreBis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_ErePre_Bis"), Convert.RetourDbNull.ChaîneVide), String)
                txtEreAdr1Bis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_EreAdr1_Bis"), Convert.RetourDbNull.ChaîneVide), String)
                txtEreAdr2Bis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_EreAdr2_Bis"), Convert.RetourDbNull.ChaîneVide), String)
                txtErelComBis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_ErelCom_Bis"), Convert.RetourDbNull.ChaîneVide), String)
                txtEreCldBis.Text = CStr(Convert.SiDbNull(.Item("HoteInfos_EreCld_Bis"), Convert.RetourDbNull.ChaîneVide)).Trim
                txtMail2Bis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Mail2_Bis"), Convert.RetourDbNull.ChaîneVide), String)
                txtGsmTuteurBis.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Gsm_Tuteur_Bis"), Convert.RetourDbNull.ChaîneVide), String)

                ' These three identifiers are trimmed in the same way as the code columns above.
                txtIne.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Ine"), Convert.RetourDbNull.ChaîneVide), String).ToString.Trim
                txtEleNoet.Text = CType(Convert.SiDbNull(.Item("HoteInfos_EleNoet"), Convert.RetourDbNull.ChaîneVide), String).ToString.Trim
                txtEreNo.Text = CType(Convert.SiDbNull(.Item("HoteInfos_EreNo"), Convert.RetourDbNull.ChaîneVide), String).ToString.Trim

                txtPhoto.Text = CType(Convert.SiDbNull(.Item("Hote_Photo"), Convert.RetourDbNull.ChaîneVide), String)
                txtMail1.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Mail1"), Convert.RetourDbNull.ChaîneVide), String)
                txtWeb.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Web"), Convert.RetourDbNull.ChaîneVide), String)
                ' The check boxes get the SiDbNull result with RetourDbNull.Aucun converted to
                ' Boolean. The carte-pass value read here later decides which photo is shown.
                chkCasParticulier.Checked = CType(Convert.SiDbNull(.Item("Hote_Cas_Particulier"), Convert.RetourDbNull.Aucun), Boolean)
                chkCartePass.Checked = CType(Convert.SiDbNull(.Item("Hote_Carte_Pass"), Convert.RetourDbNull.Aucun), Boolean)
                txtIdentifiant.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Identifiant"), Convert.RetourDbNull.ChaîneVide), String)
                txtAnnexe.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Annexe"), Convert.RetourDbNull.ChaîneVide), String)
                txtGsm.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Gsm"), Convert.RetourDbNull.ChaîneVide), String)
                ' A null date column gets the fallback named by RetourDbNull.DateHeureNow, so the
                ' picker always receives a value.
                dtCorresDebut.Value = Convert.SiDbNull(.Item("HoteInfos_Corres_Debut"), Convert.RetourDbNull.DateHeureNow)
                dtCorresFin.Value = Convert.SiDbNull(.Item("HoteInfos_Corres_Fin"), Convert.RetourDbNull.DateHeureNow)
                chkRedoublant.Checked = CType(Convert.SiDbNull(.Item("HoteInfos_Redoublant"), Convert.RetourDbNull.Aucun), Boolean)
                txtImmatriculation.Text = CType(Convert.SiDbNull(.Item("HoteInfos_Immatriculation"), Convert.RetourDbNull.ChaîneVide), String)
                dtDateSortie.Value = Convert.SiDbNull(.Item("Hote_Date_Sortie"), Convert.RetourDbNull.DateHeureNow)

                ' These two columns are not passed through SiDbNull. CDate receives the raw value,
                ' so the row must hold a date in each of them.
                dtCreation = CDate(.Item("HoteInfos_Creation"))
                dtLastModif = CDate(.Item("HoteInfos_LastModif"))

                ' The mail addresses are stored as they were loaded, so these values stay
                ' available after the user edits the boxes.
                _HoteInfos_Mail1 = txtMail1.Text
                _HoteInfos_Mail2 = txtMail2.Text
                _HoteInfos_Mail2_Bis = txtMail2Bis.Text
            End With

            ' The setting value is converted with CBool. When it is false, no photo event is
            ' raised at all.
            If CBool(ConfigTS.Value("bVisuPhoto")) Then
                ' The order of the tests decides the picture. A checked carte-pass box wins even
                ' when a photo path is stored. A null path or a path to a missing file both give
                ' the not-available image. The second argument is True with the resource-style
                ' names and False with the stored file path.
                If chkCartePass.Checked Then
                    RaiseEvent HotePhotoImage("VELRELIA.Ressources.photocartepass.jpg", True)
                ElseIf IsDBNull(dr("Hote_Photo")) Then
                    RaiseEvent HotePhotoImage("VELRELIA.Ressources.photonondispo.jpg", True)
                ElseIf File.IsFileExist(CStr(dr("Hote_Photo"))) Then
                    RaiseEvent HotePhotoImage(dr("Hote_Photo").ToString, False)
                Else
                    RaiseEvent HotePhotoImage("VELRELIA.Ressources.photonondispo.jpg", True)
                End If
            End If

        End If

        ' The mask is set on every path that reaches this line, including when no row was found,
        ' so the password box never shows its text in plain form.
        txtPwd.PasswordChar = "*"c 'code le mot de passe


    End Sub

#End Region

End Class
