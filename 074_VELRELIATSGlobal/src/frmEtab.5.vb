' Loads one establishment's record, chosen by the value of cboEtab, from six joined tables and
' spreads its columns over the form's text boxes, check boxes, colour picker, logo image and card
' coding grid. Two handlers keep data consistent while the user edits: one zero-pads the card code
' range cells, the other derives IBAN and BIC from the treasury account number. When no row
' matches, SelectData hands over to InitData. Changing the account keeper, including when
' SelectData assigns it, triggers RefreshInfosFromEtabTeneurCompte.
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Config.Config
Imports VELRELIA.Controles.Controles
Imports VELRELIA.DataBase.DataBase
Imports VELRELIA.Forms
Imports VELRELIA.[Global].Variables
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook.TS_Grid
Imports VELRELIA.Graphisme

Partial Public Class frmEtab
    Inherits FormTS
#Region " Code généré par le Concepteur Windows Form "

#End Region


#Region " Affichage du formulaire et initialisation "

#End Region


#Region " Ajouter des données "

#End Region


#Region " Modifier des données "

#End Region


#Region " Supprimer des données "

#End Region


#Region " Sauvegarde des données "

#End Region


    ''' <summary>
    ''' Zero-pads the start and end card codes to 8 characters, e.g. "123" becomes "00000123"; a
    ''' value of 8 or more characters is left as it is by PadLeft. Null or DBNull cells are skipped.
    ''' </summary>
    Private Sub grdCarteMulti_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs) Handles grdCarteMulti.AfterCellUpdate
        'Pour les codes, forcer 8 caractères
        If Not e.Cell.Value Is Nothing AndAlso Not IsDBNull(e.Cell.Value) Then
            ' The column key is lowercased before comparing, so the key's casing does not matter;
            ' every other column passes through untouched.
            If e.Cell.Column.Key.ToLower.Equals("codagecarte_debut") OrElse _
                e.Cell.Column.Key.ToLower.Equals("codagecarte_fin") Then

                ' The handler is detached while writing the padded value, because that assignment
                ' would raise AfterCellUpdate again and re-enter this method.
                RemoveHandler grdCarteMulti.AfterCellUpdate, AddressOf grdCarteMulti_AfterCellUpdate
                e.Cell.Value = e.Cell.Value.ToString.PadLeft(8, "0"c)
                AddHandler grdCarteMulti.AfterCellUpdate, AddressOf grdCarteMulti_AfterCellUpdate
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the BIC country and BIC from the bank and branch codes, builds the IBAN from the RIB
    ''' and that country, then offers to replace the current BIC if a different one was found.
    ''' </summary>
    Private Sub txtNumTresor_EditorButtonClick(ByVal sender As Object, ByVal e As EditorButtonEventArgs) Handles txtNumTresor.EditorButtonClick
        'Récupérer Iban et Bic
        'A partir de RIB et BIC, créer code IBAN (Attention, dans les codes, les codes banques et guichets sont faux dans le RIB, ils sont calculés, asservis dans le RIB, c'est illogique d'entrer ces données, donc le mieux est d'utiliser IBAN et BIC)
        Dim BIC As String
        ' Stays empty unless the lookup fills it, in which case the code falls back to "FR".
        Dim CodePaysBIC As String = ""

        Dim IbanTemp As String

        BIC = ""

        'Récupérer le pays du BIC depuis le numéro de BDF (10 premiers caractères du RIB)
        'Récupérer dans les BDF depuis le RIB
        Try
            Dim NumBdf As String
            ' Spaces are stripped so the first 10 characters are the bank and branch codes; an
            ' entry shorter than 10 characters makes Substring throw, and the Catch then sets the
            ' country to "FR".
            NumBdf = txtNumTresor.Text.Replace(" ", "")
            ' The lookup returns False when nothing matches; the country then defaults to "FR" and
            ' BIC stays empty, which later suppresses the BIC prompt.
            If Not Global.VELRELIA.Global.Iban.GetBICPaysDepuisBanqueGuichet(NumBdf.Substring(0, 10), CodePaysBIC, BIC) Then
                CodePaysBIC = "FR"
            End If
        Catch ex As Exception
            CodePaysBIC = "FR"
        End Try

        'Récupérer l'IBAN
        Try
            ' Any failure while building the IBAN is swallowed, leaving txtIban with its previous
            ' text.
            IbanTemp = Global.VELRELIA.Global.Iban.GetIBANDepuisRIB(txtNumTresor.Text, CodePaysBIC)
            txtIban.Text = IbanTemp
        Catch ex As Exception
        End Try

        Try
            'Dans tous les cas, afficher le BIC récupéré depuis la base Banque France
            'si le BIC est affiché, et différent de l'ancien, demander si changement
            Dim CodeBic As String = txtBic.Text.Replace(" ", "")
            ' AndAlso short-circuits, so the question is only asked when a BIC was found and
            ' differs from the current one with spaces removed; answering No keeps the existing
            ' BIC.
            If BIC.Length > 0 AndAlso BIC.Trim <> CodeBic.Trim AndAlso _
                MessageBox.Show("Le code BIC correspondant à ce RIB est '" & BIC & "'." & vbCrLf & vbCrLf & "Voulez-vous l'utiliser ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                'Si OK, remplacer l'ancien par le nouveau code BIC
                txtBic.Value = BIC
            End If
        Catch ex As Exception
        End Try
    End Sub

#Region " Selection des données "

    ''' <summary>
    ''' Shows the wait cursor, runs one SELECT for the current establishment and copies the first
    ''' row into the controls, then restores the default cursor.
    ''' </summary>
    Private Sub SelectData()
        Cursor.Current = Curseur(Curseurs.Sablier)
        Dim str As String
        str = "  SELECT	TSF_Etab.*,"
        str += "			TSF_EtabInfos.*, "
        str += "			TSC_EtabCompta.*,"
        str += "			TSC_EtabRib.*,"
        str += "			TSF_EtabConfig.*,"
        str += "			INT_EtabEspaceNum.*"
        str += " FROM		TSF_Etab"
        str += " LEFT JOIN	TSF_EtabInfos On TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id"
        str += " LEFT JOIN	TSC_EtabCompta On TSF_Etab.Etab_Id = TSC_EtabCompta.Etab_Id"
        str += " LEFT JOIN TSC_EtabRib On TSF_Etab.Etab_Id = TSC_EtabRib.etab_Id"
        str += " LEFT JOIN	TSF_EtabConfig On TSF_Etab.Etab_Id = TSF_EtabConfig.Etab_Id"
        str += " LEFT JOIN	INT_EtabEspaceNum On TSF_Etab.Etab_Id = INT_EtabEspaceNum.Etab_Id"
        ' The id goes through CLng before being concatenated, so the WHERE clause always holds a
        ' number; a combo value that cannot be converted makes CLng throw.
        str += " WHERE		TSF_Etab.Etab_Id = " & CLng(cboEtab.Value)

        Dim Ds As New DataSet
        ' On a failed query only the error message is shown and the controls keep whatever they
        ' held before.
        If Not BDD.ExecuteSelect(str, "Liste", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' LEFT JOINs keep the establishment row even when a linked table has no row, in which
            ' case that table's columns come back as DBNull; only the first row is read.
            If Ds.Tables(0).Rows.Count > 0 Then
                With Ds.Tables(0).Rows(0)
                    ' RetourneVide turns DBNull into empty text, so missing address and contact
                    ' fields show blank.
                    txtNom.Text = Convert.SiDbNull(.Item("Etab_Nom"), Convert.RetourDbNull.RetourneVide)
                    txtAdr1.Text = Convert.SiDbNull(.Item("EtabInfos_Adr1"), Convert.RetourDbNull.RetourneVide)
                    txtAdr2.Text = Convert.SiDbNull(.Item("EtabInfos_Adr2"), Convert.RetourDbNull.RetourneVide)
                    txtCp.Text = Convert.SiDbNull(.Item("EtabInfos_Cp"), Convert.RetourDbNull.RetourneVide)
                    txtVille.Text = Convert.SiDbNull(.Item("EtabInfos_Ville"), Convert.RetourDbNull.RetourneVide)
                    txtCodePays.Text = Convert.SiDbNull(.Item("EtabInfos_Code_Pays"), Convert.RetourDbNull.RetourneVide)
                    txtTel.Text = Convert.SiDbNull(.Item("EtabInfos_Tel"), Convert.RetourDbNull.RetourneVide)
                    txtFax.Text = Convert.SiDbNull(.Item("EtabInfos_Fax"), Convert.RetourDbNull.RetourneVide)
                    txtMail.Text = Convert.SiDbNull(.Item("EtabInfos_Mail"), Convert.RetourDbNull.RetourneVide)
                    txtWeb.Text = Convert.SiDbNull(.Item("EtabInfos_Web"), Convert.RetourDbNull.RetourneVide)
                    txtNote.Text = Convert.SiDbNull(.Item("EtabInfos_Note"), Convert.RetourDbNull.RetourneVide)
                    txtApe.Text = Convert.SiDbNull(.Item("EtabInfos_Ape"), Convert.RetourDbNull.RetourneVide)
                    txtSiret.Text = Convert.SiDbNull(.Item("EtabInfos_Siret"), Convert.RetourDbNull.RetourneVide)
                    txtFctDirection.Text = Convert.SiDbNull(.Item("EtabInfos_Fct_Direction"), Convert.RetourDbNull.RetourneVide)
                    txtNomDirection.Text = Convert.SiDbNull(.Item("EtabInfos_Nom_Direction"), Convert.RetourDbNull.RetourneVide)
                    txtFctGestion.Text = Convert.SiDbNull(.Item("EtabInfos_Fct_Gestion"), Convert.RetourDbNull.RetourneVide)
                    txtNomGestion.Text = Convert.SiDbNull(.Item("EtabInfos_Nom_Gestion"), Convert.RetourDbNull.RetourneVide)
                    txtFctAutre.Text = Convert.SiDbNull(.Item("EtabInfos_Fct_Autre"), Convert.RetourDbNull.RetourneVide)
                    txtNomAutre.Text = Convert.SiDbNull(.Item("EtabInfos_Nom_Autre"), Convert.RetourDbNull.RetourneVide)
                    txtAcademie.Text = Convert.SiDbNull(.Item("EtabInfos_Academie"), Convert.RetourDbNull.RetourneVide)
                    txtDepartement.Text = Convert.SiDbNull(.Item("EtabInfos_Departement"), Convert.RetourDbNull.RetourneVide)
                    txtZone.Text = Convert.SiDbNull(.Item("EtabInfos_Zone"), Convert.RetourDbNull.RetourneVide)
                    txtNumEtab.Text = Convert.SiDbNull(.Item("EtabInfos_Num_Etab"), Convert.RetourDbNull.RetourneVide)
                    txtCode2p5.Text = Convert.SiDbNull(.Item("EtabInfos_Code_2p5"), Convert.RetourDbNull.RetourneVide)
                    ' The colour is stored as an ARGB integer, with white used for DBNull; the
                    ' companion text box's disabled back colour mirrors it so the colour is
                    ' visible there.
                    cboEtabInfos_Couleur.Color = Color.FromArgb(IIf(IsDBNull(.Item("EtabInfos_Couleur")), Color.White.ToArgb, .Item("EtabInfos_Couleur")))
                    txtEtabInfos_Couleur.Appearance.BackColorDisabled = cboEtabInfos_Couleur.Color
                    ' A DBNull logo or bytes that cannot be turned into an image both leave the
                    ' picture empty.
                    Try
                        If IsDBNull(.Item("EtabInfos_LogoEdition")) Then
                            imgLogo.Image = Nothing
                        Else
                            imgLogo.Image = Image.FromByteArray(.Item("EtabInfos_LogoEdition"))
                        End If
                    Catch ex As Exception
                        imgLogo.Image = Nothing
                    End Try

                    chkEtabConfig_Look_Vacances.Checked = .Item("EtabConfig_Look_Vacances")
                    chkEtabConfig_Save_Tentative.Checked = .Item("EtabConfig_Save_Tentative")
                    chkEtabConfig_Codage_Multi.Checked = .Item("EtabConfig_Codage_Multi")
                    ' Multi-card coding shows the range grid and its buttons and hides the single
                    ' coding label and combo; unchecking does the reverse.
                    grdCarteMulti.Visible = chkEtabConfig_Codage_Multi.Checked
                    BoutonsCarteMulti.Visible = chkEtabConfig_Codage_Multi.Checked
                    lblTitreEtabConfig_Codage.Visible = Not chkEtabConfig_Codage_Multi.Checked
                    cboEtabConfig_Codage.Visible = Not chkEtabConfig_Codage_Multi.Checked
                    chkEtabConfig_Carte2_Use.Checked = .Item("EtabConfig_Carte2_Use")
                    cboEtabConfig_Codage.Text = Convert.SiDbNull(.Item("EtabConfig_Codage"), Convert.RetourDbNull.RetourneVide)

                    'Faire IsBitTrue pour récupérer les 7 bits de la même variable
                    chkEtabConfigJOuvresLun.Checked = Convert.IsBitTrue(.Item("etabconfig_j_ouvres"), 2)
                    ' Monday through Saturday read bit positions 2 to 7 in order, and Sunday reads
                    ' position 1, so a single integer column holds all seven working days.
                    chkEtabConfigJOuvresMar.Checked = Convert.IsBitTrue(.Item("etabconfig_j_ouvres"), 3)
                    chkEtabConfigJOuvresMer.Checked = Convert.IsBitTrue(.Item("etabconfig_j_ouvres"), 4)
                    chkEtabConfigJOuvresJeu.Checked = Convert.IsBitTrue(.Item("etabconfig_j_ouvres"), 5)
                    chkEtabConfigJOuvresVen.Checked = Convert.IsBitTrue(.Item("etabconfig_j_ouvres"), 6)
                    chkEtabConfigJOuvresSam.Checked = Convert.IsBitTrue(.Item("etabconfig_j_ouvres"), 7)
                    chkEtabConfigJOuvresDim.Checked = Convert.IsBitTrue(.Item("etabconfig_j_ouvres"), 1)

                    txtOrdonat.Text = Convert.SiDbNull(.Item("EtabRib_Ordonat"), Convert.RetourDbNull.RetourneVide)
                    txtComptable.Text = Convert.SiDbNull(.Item("EtabRib_Comptable"), Convert.RetourDbNull.RetourneVide)
                    txtNomRemet.Text = Convert.SiDbNull(.Item("EtabRib_Nom_Remet"), Convert.RetourDbNull.RetourneVide)
                    txtNumTresor.Text = Convert.SiDbNull(.Item("EtabRib_Num_Tresor"), Convert.RetourDbNull.RetourneVide)
                    txtLibTresor.Text = Convert.SiDbNull(.Item("EtabRib_Lib_Tresor"), Convert.RetourDbNull.RetourneVide)
                    txtNumNne.Text = Convert.SiDbNull(.Item("EtabRib_Num_Nne"), Convert.RetourDbNull.RetourneVide)
                    txtBdfRemet.Text = Convert.SiDbNull(.Item("EtabRib_Bdf_Remet"), Convert.RetourDbNull.RetourneVide)
                    txtBdfGuichet.Text = Convert.SiDbNull(.Item("EtabRib_Bdf_Guichet"), Convert.RetourDbNull.RetourneVide)
                    txtIban.Text = Convert.SiDbNull(.Item("EtabRib_Iban"), Convert.RetourDbNull.RetourneVide)
                    txtBic.Text = Convert.SiDbNull(.Item("EtabRib_Bic"), Convert.RetourDbNull.RetourneVide)
                    txtIcs.Text = Convert.SiDbNull(.Item("EtabRib_Ics"), Convert.RetourDbNull.RetourneVide)
                    ' A missing account type maps to a negative value and a missing account keeper
                    ' id to zero.
                    cboTypeCompte.Value = Convert.SiDbNull(.Item("EtabRib_TypeCompte"), Convert.RetourDbNull.RetourneNegatif)
                    cboEtabTeneurCompte.Value = Convert.SiDbNull(.Item("EtabTeneurCompte_Id"), Convert.RetourDbNull.RetourneZero)

                    ' DBNull shows "30"; otherwise the stored value is integer-divided by 100,
                    ' e.g. 3000 gives "30" and 4599 gives "45".
                    If IsDBNull(.Item("EtabCompta_Max_Versement")) Then
                        txtMaxPrelevement.Text = "30"
                    Else
                        txtMaxPrelevement.Text = (.Item("EtabCompta_Max_Versement") \ 100).ToString
                    End If

                    ' DBNull becomes False, so the option is unchecked when the linked table has
                    ' no row.
                    chkEncaissElretraCreancePlusAncienne.Checked = Convert.SiDbNull(.Item("EtabEspaceNum_EncaissElretraCreancePlusAncienne"), Convert.RetourDbNull.RetourneFaux)
                End With
            Else
                ' No row for this id: InitData resets the form instead.
                InitData()
            End If
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

#End Region

#Region " Enregistrement "


#End Region

    ''' <summary>
    ''' Runs on every change of the account keeper value, including when SelectData assigns it, to
    ''' refresh the data tied to that keeper.
    ''' </summary>
    Private Sub cboEtabTeneurCompte_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboEtabTeneurCompte.ValueChanged
        RefreshInfosFromEtabTeneurCompte()
    End Sub


End Class
