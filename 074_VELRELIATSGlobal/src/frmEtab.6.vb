' Manages establishment records for this form. It clears the edit controls, loads one
' establishment's rows from five tables into a single DataSet, validates the entry, and opens or
' reuses the accounts MDI child. It also creates a new establishment inside one database
' transaction. InsertEtab first reserves an info id and an establishment id with NextId. It writes
' the info row, then the main row pointing at it, then per-module rows keyed on the new
' establishment id. It finally links every existing account and refreshes cboEtab, but only when
' every step and the commit succeed.
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Validation
Imports VELRELIA.Global

Partial Public Class frmEtab
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Resets every control to an empty or neutral state: blank text, white colour, no logo,
    ''' account type 0 and no account holder.
    ''' </summary>
    Private Sub InitData()
        txtNom.Text = ""
        txtAdr1.Text = ""
        txtAdr2.Text = ""
        txtCp.Text = ""
        txtVille.Text = ""
        txtCodePays.Text = ""
        txtTel.Text = ""
        txtFax.Text = ""
        txtMail.Text = ""
        txtWeb.Text = ""
        txtNote.Text = ""
        txtApe.Text = ""
        txtSiret.Text = ""
        txtFctDirection.Text = ""
        txtNomDirection.Text = ""
        txtFctGestion.Text = ""
        txtNomGestion.Text = ""
        txtFctAutre.Text = ""
        txtNomAutre.Text = ""
        txtAcademie.Text = ""
        txtDepartement.Text = ""
        txtZone.Text = ""
        txtNumEtab.Text = ""
        txtCode2p5.Text = ""
        cboEtabInfos_Couleur.Color = Color.White
        ' The disabled text box serves as a colour swatch, so its disabled background is copied
        ' from the picker after the picker has been reset to white.
        txtEtabInfos_Couleur.Appearance.BackColorDisabled = cboEtabInfos_Couleur.Color
        imgLogo.Image = Nothing
        cboEtabConfig_Codage.Text = ""
        txtOrdonat.Text = ""
        txtComptable.Text = ""
        txtNomRemet.Text = ""
        txtNumTresor.Text = ""
        txtLibTresor.Text = ""
        txtNumNne.Text = ""
        txtBdfRemet.Text = ""
        txtBdfGuichet.Text = ""
        txtIban.Text = ""
        txtBic.Text = ""
        txtIcs.Text = ""
        ' Resets the account type to the TypeCompteEtab member whose value is 0.
        cboTypeCompte.Value = CType(0, TypeCompteEtab)
        cboEtabTeneurCompte.Value = Nothing
        txtMaxPrelevement.Text = ""
        chkEncaissElretraCreancePlusAncienne.Checked = False
    End Sub

    ''' <summary>
    ''' Fills five named tables into one DataSet, each filtered on the id currently selected in
    ''' cboEtab. The first failing query shows the error and returns Nothing, so callers get either
    ''' all five tables or no DataSet at all.
    ''' </summary>
    Private Function EditionEtab() As DataSet
        Dim Ds As New DataSet
        Dim sSQL As String

        sSQL = "SELECT	* "
        sSQL &= "FROM	TSF_Etab "
        ' The selected id is concatenated straight into the SQL text, so cboEtab.Value must hold a
        ' numeric id when this runs.
        sSQL &= "WHERE	Etab_Id = " & cboEtab.Value & " "
        If Not BDD.ExecuteSelect(sSQL, "TSF_Etab", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        sSQL = "SELECT	* "
        sSQL &= "FROM	TSF_EtabInfos "
        sSQL &= "WHERE	EtabInfos_Id = " & cboEtab.Value & " "
        If Not BDD.ExecuteSelect(sSQL, "TSF_EtabInfos", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        sSQL = "SELECT	* "
        sSQL &= "FROM	TSC_EtabCompta "
        sSQL &= "WHERE	Etab_Id = " & cboEtab.Value & " "
        If Not BDD.ExecuteSelect(sSQL, "TSC_EtabCompta", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        sSQL = "SELECT	* "
        sSQL &= "FROM	TSC_EtabRib "
        sSQL &= "WHERE	Etab_Id = " & cboEtab.Value & " "
        If Not BDD.ExecuteSelect(sSQL, "TSC_EtabRib", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        sSQL = "SELECT	* "
        sSQL &= "FROM	TSF_EtabConfig "
        sSQL &= "WHERE	Etab_Id = " & cboEtab.Value & " "
        If Not BDD.ExecuteSelect(sSQL, "TSF_EtabConfig", Ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return Ds
    End Function

    ''' <summary>
    ''' Looks among the MDI children of the form hosting this control for an existing account form
    ''' and reuses the first one found. If none exists, it creates one under the same MDI parent.
    ''' Either way, AfficheLiaisonCompte is then called on it.
    ''' </summary>
    Private Sub AfficheFrmCompte()
        Dim frmComptes As TSCompta.frmCompte = Nothing
        Dim frmChild As Form = Nothing
        For Each frmChild In Me.Parent.FindForm.MdiChildren
            If TypeOf frmChild Is TSCompta.frmCompte Then
                frmComptes = CType(frmChild, TSCompta.frmCompte)
                Exit For
            End If
        Next
        If frmComptes Is Nothing Then
            frmComptes = New TSCompta.frmCompte
            frmComptes.MdiParent = Me.Parent.FindForm
        End If
        ' The colon puts both statements in the Else branch. A hidden form is loaded through
        ' ChargeFeuille, while an already visible one only gets focus.
        If Not frmComptes.Visible Then frmComptes.ChargeFeuille() Else frmComptes.Visible = True : frmComptes.Focus()
        frmComptes.AfficheLiaisonCompte()
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and returns False at the first failure, leaving focus on
    ''' the offending control. When it succeeds it has also rewritten txtCode2p5 in padded form.
    ''' </summary>
    Private Function IsSaisieEtabValide() As Boolean
        ' Vérification du code
        If txtCode2p5.Text.Trim = "" Then
            txtCode2p5.Focus()
            Return False
        End If

        ' IsNumeric accepts text such as "1.5", which the TryParse below then rejects, so only
        ' whole numbers pass both checks.
        If Not IsNumeric(txtCode2p5.Text.Trim) Then
            txtCode2p5.Focus()
            Return False
        End If

        ' Vérification que le code est différent de zéro
        Dim iCode As Integer = 0
        ' A code that parses to zero, such as "0000", is refused just like non-integer text.
        If Not Integer.TryParse(txtCode2p5.Text.Trim, iCode) OrElse iCode = 0 Then
            txtCode2p5.Focus()
            Return False
        Else
            ' Pads the trimmed code to four digits: " 42 " becomes "0042", while "12345" stays
            ' unchanged because PadLeft never truncates.
            txtCode2p5.Text = txtCode2p5.Text.Trim.PadLeft(4, CChar("0"))
        End If

        ' Vérification du numéro d'établissement
        If Not Validation.Validate.IsValidUAI_exRNE(txtNumEtab.Text.Trim) Then
            ' An invalid UAI is only a warning. Answering Yes keeps the value, while No or Cancel
            ' aborts validation.
            If MessageBox.Show("Le numéro d'établissement (UAI) est incorrect." & vbCrLf & "Voulez-vous continuer avec cette valeur ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                txtNumEtab.Focus()
                Return False
            End If
        End If

        ' Vérification de la saisie du nom de l'établissement
        If txtNom.Text.Trim.Equals(String.Empty) Then
            ' The name check comes last, so a missing name is reported only after the code and UAI
            ' checks have passed.
            txtNom.Select()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs all inserts inside one transaction on an explicitly opened connection. Any failure
    ''' shows the database error, except for UpdateLogoEdition, and jumps to Fin.
    ''' </summary>
    Private Sub InsertEtab()
        Dim Ds As New DataSet
        Dim Ds2 As New DataSet
        Dim iEtabInfos_Id As Integer
        Dim iEtab_Id As Integer
        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Both ids are reserved up front because the main TSF_Etab row must reference the info
        ' row's id, and every later row needs the establishment id.
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSF_EtabInfos')", Ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Takes the first cell of the first row of the NextId result as the new id.
        iEtabInfos_Id = Ds.Tables(0).Rows(0).Item(0)

        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSF_Etab')", Ds2, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        iEtab_Id = Ds2.Tables(0).Rows(0).Item(0)

        ' The column list and the VALUES list each hold 26 entries in the same order, so adding a
        ' column means editing both at the same position.
        sSQL = "  INSERT INTO	TSF_EtabInfos ("
        sSQL &= "				etabinfos_id,"
        sSQL &= "				etabinfos_adr1,"
        sSQL &= "				etabinfos_adr2,"
        sSQL &= "				etabinfos_cp,"
        sSQL &= "				etabinfos_ville,"
        sSQL &= "				etabinfos_tel,"
        sSQL &= "				etabinfos_fax,"
        sSQL &= "				etabinfos_num_etab,"
        sSQL &= "				etabinfos_academie,"
        sSQL &= "				etabinfos_departement,"
        sSQL &= "				etabinfos_zone,"
        sSQL &= "				etabinfos_mail,"
        sSQL &= "				etabinfos_web,"
        sSQL &= "				etabinfos_ape,"
        sSQL &= "				etabinfos_siret,"
        sSQL &= "				etabinfos_fct_direction,"
        sSQL &= "				etabinfos_fct_gestion,"
        sSQL &= "				etabinfos_fct_autre,"
        sSQL &= "				etabinfos_nom_direction,"
        sSQL &= "				etabinfos_nom_gestion,"
        sSQL &= "				etabinfos_nom_autre,"
        sSQL &= "				etabinfos_code_pays,"
        sSQL &= "				etabinfos_note,"
        sSQL &= "				etabinfos_code_2p5,"
        sSQL &= "				etabinfos_couleur,"
        sSQL &= "               etabinfos_logoedition"
        sSQL &= " ) VALUES ( "
        sSQL &= iEtabInfos_Id & ", "
        sSQL &= ToTxtBDD(txtAdr1.Text) & ", "
        sSQL &= ToTxtBDD(txtAdr2.Text) & ", "
        sSQL &= ToTxtBDD(txtCp.Text) & ", "
        sSQL &= ToTxtBDD(txtVille.Text) & ", "
        sSQL &= ToTxtBDD(txtTel.Text) & ", "
        sSQL &= ToTxtBDD(txtFax.Text) & ", "
        sSQL &= ToTxtBDD(txtNumEtab.Text) & ", "
        sSQL &= ToTxtBDD(txtAcademie.Text) & ", "
        sSQL &= ToTxtBDD(txtDepartement.Text) & ", "
        sSQL &= ToTxtBDD(txtZone.Text) & ", "
        sSQL &= ToTxtBDD(txtMail.Text) & ", "
        sSQL &= ToTxtBDD(txtWeb.Text) & ", "
        sSQL &= ToTxtBDD(txtApe.Text) & ", "
        sSQL &= ToTxtBDD(txtSiret.Text) & ", "
        sSQL &= ToTxtBDD(txtFctDirection.Text) & ", "
        sSQL &= ToTxtBDD(txtFctGestion.Text) & ", "
        sSQL &= ToTxtBDD(txtFctAutre.Text) & ", "
        sSQL &= ToTxtBDD(txtNomDirection.Text) & ", "
        sSQL &= ToTxtBDD(txtNomGestion.Text) & ", "
        sSQL &= ToTxtBDD(txtNomAutre.Text) & ", "
        sSQL &= ToTxtBDD(txtCodePays.Text) & ", "
        sSQL &= ToTxtBDD(txtNote.Text) & ", "
        sSQL &= ToTxtBDD(txtCode2p5.Text) & ","
        ' The Color returned by InitCouleur is stored as its ToArgb integer. Opaque white, for
        ' example, is stored as -1.
        sSQL &= InitCouleur(cboEtabInfos_Couleur.Color).ToArgb & ","
        ' The logo column starts as Null, and UpdateLogoEdition runs right after with the image.
        sSQL &= "Null)"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' A False result jumps straight to Fin without showing a message here.
        If Not UpdateLogoEdition(iEtab_Id, imgLogo.Image) Then GoTo Fin

        ' The main row is inserted after the info row it references, and it carries only the id,
        ' the info link and the name.
        sSQL = "  INSERT INTO	TSF_Etab ("
        sSQL &= "				etab_id,"
        sSQL &= "				etabinfos_id,"
        sSQL &= "				etab_nom"
        sSQL &= " ) VALUES ("
        sSQL &= iEtab_Id & ","
        sSQL &= iEtabInfos_Id & ","
        sSQL &= ToTxtBDD(txtNom.Text) & ")"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Each per-module row gets its own id from NextId inside the SQL, and only Etab_Id is
        ' supplied. Its other columns take whatever defaults the table defines.
        sSQL = "INSERT INTO TSC_EtabCompta (EtabCompta_Id, Etab_Id) VALUES (NextId('TSC_EtabCompta'), " & iEtab_Id & ")"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        sSQL = "INSERT INTO	TSC_EtabRib (EtabRib_Id, Etab_Id) VALUES (NextId('TSC_EtabRib')," & iEtab_Id & ")"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        sSQL = "INSERT INTO TSF_EtabConfig (EtabConfig_Id, Etab_Id) VALUES (NextId('TSF_EtabConfig')," & iEtab_Id & ")"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        sSQL = " INSERT INTO TSF_ExploitSelf (ExploitSelf_Id, Etab_Id) VALUES (NextId('TSF_ExploitSelf')," & iEtab_Id & ")"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Reservation settings start with explicit values: three zero counters and tentative
        ' saving off.
        sSQL = " INSERT INTO RSV_Config (Config_Id, Etab_Id, Config_Conf_Elv, Config_Conf_Com, Config_Conf_Stg, Config_Save_Tentative"
        sSQL &= " ) VALUES (NextId('RSV_Config')," & iEtab_Id & ", 0, 0, 0, False)"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Cash-register settings start with establishment and host data enabled, ticket and
        ' statement numbers at 1, and total cut and VAT printing off.
        sSQL = " INSERT INTO CFT_Config (Config_Id, Etab_Id, Config_Data_Etab, Config_Data_Hote, Config_Num_Ticket, Config_Num_Releve, Config_Coupe_Total, Config_ImprimeTva"
        sSQL &= " ) VALUES (NextId('CFT_Config')," & iEtab_Id & ", True, True, 1, 1, False, False)"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        sSQL = " INSERT INTO INT_EtabEspaceNum (EtabEspaceNum_Id, Etab_Id"
        sSQL &= " ) VALUES (NextId('INT_EtabEspaceNum')," & iEtab_Id & ");"
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Mise a jour des groupes pour un nouvel etablissement
        UpdateDroitGroupe()

        ' Links every row of TSC_Compte to the new establishment in one INSERT … SELECT. If there
        ' are no accounts, no rows are inserted and this is not treated as a failure.
        sSQL = "  INSERT INTO TSC_CompteEtab (Compte_Id, Etab_Id) "
        sSQL &= "   SELECT TSC_Compte.Compte_Id, " & iEtab_Id
        sSQL &= "   FROM TSC_Compte "
        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Commits only after every insert above has succeeded, so the establishment and its
        ' dependent rows are written together.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Reloads the establishment list so the new entry appears. This line is reached only on
        ' full success.
        cboEtab.Init(True)

' Both success and every failure path end here, so the hourglass cursor set at the start is always
' restored.
Fin:
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

End Class
