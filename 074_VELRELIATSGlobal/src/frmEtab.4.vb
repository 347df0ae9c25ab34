' Handles the user actions of the establishment form. The tab strip and the button bar BoutonsEtab
' move the form between reading and entry mode through ValideControl. Validation saves the
' identity, configuration or bank tab, then reloads the selected establishment with SelectData and
' SelectCarteMulti. The multiple-card grid has its own button bar, BoutonsCarteMulti, which locks
' BoutonsEtab while a grid row is being edited. Other handlers print a report from a dataset
' written to XML, copy the main establishment's details into the fields, and check a chosen logo
' or card coding before it is accepted.
Imports System.IO
Imports System.Data.SqlClient
Imports VELRELIA.[Global]
Imports VELRELIA.Config
Imports VELRELIA.DataClass
Imports VELRELIA.Edition
Imports VELRELIA.PDA

Partial Public Class frmEtab
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Sets the buttons allowed on the new tab from its key. Tab 0 allows add, modify and delete,
    ''' and every other tab allows modify only. Tab 1 takes its shared-configuration flag from the
    ''' "ConfigEtabCommun" parameter, and any other tab clears that flag.
    ''' </summary>
    Private Sub tabEtab_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)

        If CDbl(CType(e, Infragistics.Win.UltraWinTabControl.TabEventArgs).Tab.Key) = 0 Then
            BoutonsEtab.Ajout = True
            BoutonsEtab.Modification = True
            BoutonsEtab.Suppression = True

        Else
            BoutonsEtab.Ajout = False
            BoutonsEtab.Suppression = False
            BoutonsEtab.Modification = True

        End If

        ' ConfigCommune is read back in BoutonsEtab_ModifierClick to decide whether editing tab 1
        ' needs access to all establishments.
        If CDbl(Me.tabEtab.SelectedTab.Key) = 1 Then

            Me.cboEtab.ConfigCommune = CType(Variables.ListParametre.Item("ConfigEtabCommun").Parametre_Valeur, Boolean)

        Else

            Me.cboEtab.ConfigCommune = False

        End If

    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected

        ' Nothing is reloaded when no row is selected. BoutonsEtab_ValiderClick calls this handler
        ' with Nothing arguments, because only SelectedRow is read here.
        If Not Me.cboEtab.SelectedRow Is Nothing Then
            SelectData()
            SelectCarteMulti()
        End If


    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click

        Dim DsEdit As DataSet
        Dim iNoEtat As Integer
        Dim sDir As String

        ' The report data goes to EditionDir\5200.xml, with report number 5200. Any old file is
        ' deleted before the write, and then frmCrystal receives the report number and the
        ' selected establishment id.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        sDir = Variables.EditionDir & "\"
        DsEdit = EditionEtab()
        iNoEtat = 5200
        sDir &= iNoEtat.ToString & ".xml"

        ' An empty result only shows a message, without writing a file. The cursor is set back to
        ' the arrow on every path, including after a caught exception.
        If DsEdit Is Nothing OrElse DsEdit.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(CType(rmMessage.GetObject("frmEtab.MsgBoxAucuneDonnee"), String), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If File.Exists(sDir) Then
                    File.Delete(sDir)
                End If
                ' The schema is written with the data so that the report can rebuild the column
                ' types from the file alone.
                DsEdit.WriteXml(sDir, XmlWriteMode.WriteSchema)
                ''''''''''''''''''''''''''''''''''''''''''''
                'Affiche l'état crystal
                ''''''''''''''''''''''''''''''''''''''''''''
                Dim etat As New Crystal.frmCrystal
                etat.PrintEtat(iNoEtat, CInt(Me.cboEtab.Value), "CONFIGURATION ETABLISSEMENT")
                etat.ShowDialog()
                etat.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)

    End Sub

    Private Sub BoutonsEtab_ModifierClick() Handles BoutonsEtab.ModifierClick

        ' When the configuration tab is shared by all establishments, editing it requires access
        ' to all of them. Without that access, Cancel is set and the form stays in reading mode.
        If Me.cboEtab.ConfigCommune AndAlso Me.tabEtab.SelectedTab.Key = 1 Then

            If Not Autorisation.HasAccessAllEtab() Then

                MessageBox.Show("Votre configuration indique que la configuration générale des établissements est commune à tous les établissements." & Microsoft.VisualBasic.vbCrLf & _
                                "Donc seul un utilisateur étant autorisé à tous les afficher peut modifier ces informations." & Microsoft.VisualBasic.vbCrLf & Microsoft.VisualBasic.vbCrLf & _
                                "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                BoutonsEtab.Cancel = True
                Return
            End If

        End If

        ' ValideControl is called before the snapshot below is taken. The snapshot keeps the
        ' coding, the multi-card flag and Code2p5 as they were when editing started, and
        ' cboEtabConfig_Codage_ValueChanged uses sCodageCarte to revert a refused coding change.
        ValideControl(True)

        sCodageCarte = Me.cboEtabConfig_Codage.Text
        chkCodageMulti = Me.chkEtabConfig_Codage_Multi.Checked
        sCode2p5 = Me.txtCode2p5.Text
        bCodageMultiChanged = False
        txtNom.Focus()

    End Sub

    Private Sub BoutonsEtab_ValiderClick() Handles BoutonsEtab.ValiderClick

        ' Saves by tab key: 0 is identity (insert or update, following the bar's ModeEdit), 1 is
        ' configuration and 2 is bank details. A failed check sets Cancel and exits before
        ' ValideControl(False), so the form stays in entry mode with the user's input kept.
        Select Case CStr(Me.tabEtab.SelectedTab.Key)

            Case "0"

                If Not IsSaisieEtabValide() Then
                    Me.BoutonsEtab.Cancel = True
                    Exit Sub
                End If

                If Me.BoutonsEtab.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                    InsertEtab()
                    ' bAjout is set only after an insert; updates leave it unchanged.
                    bAjout = True
                ElseIf Me.BoutonsEtab.ModeEdit = ControlsLook.ModeEdit.Modification Then
                    UpdateEtab()
                End If

            Case "1"

                UpdateEtabConfig()

            Case "2"

                If Not IsSaisieValideEtabRib() Then
                    BoutonsEtab.Cancel = True
                    Exit Sub
                End If

                UpdateEtabRib()

        End Select

        ' After a successful save, entry mode ends and bModif is set. The current establishment is
        ' then reloaded from the database so that the fields show the stored values.
        ValideControl(False)
        bModif = True
        cboEtab_RowSelected(Nothing, Nothing)

    End Sub

    Private Sub BoutonsEtab_AnnulerClick() Handles BoutonsEtab.AnnulerClick

        ' Cancelling leaves entry mode and reloads the establishment with SelectData, which throws
        ' away unsaved changes in the fields.
        ValideControl(False)
        SelectData()

    End Sub

    Private Sub BoutonsEtab_AjouterClick() Handles BoutonsEtab.AjouterClick
        ' Only members of the administrator group may add. InitEtab empties the fields before
        ' entry mode starts, and the add is then completed in BoutonsEtab_ValiderClick under tab
        ' 0.
        If Not Autorisation.IsInGroupeUserAdmin() Then
            MessageBox.Show("Seul un utilisateur membre du groupe 'Administrateur' peut ajouter un établissement." & Microsoft.VisualBasic.vbCrLf & Microsoft.VisualBasic.vbCrLf & _
                            "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            BoutonsEtab.Cancel = True
            Exit Sub
        End If

        InitEtab()

        ValideControl(True)
        txtNom.Select()

    End Sub

    Private Sub BoutonsEtab_SupprimerClick() Handles BoutonsEtab.SupprimerClick

        ' Deletion needs administrator rights, and establishment value 1 can never be deleted.
        ' Otherwise hosts in TSF_Hote are counted for the selected Etab_Id: 0 hosts allows
        ' deletion after a Yes confirmation, and any other count shows a refusal.
        If Not Autorisation.IsInGroupeUserAdmin() Then
            MessageBox.Show("Seul un utilisateur membre du groupe 'Administrateur' peut supprimer un établissement." & Microsoft.VisualBasic.vbCrLf & Microsoft.VisualBasic.vbCrLf & _
                            "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            BoutonsEtab.Cancel = True
            Exit Sub
        End If

        If Me.cboEtab.Value = 1 Then
            MessageBox.Show("Impossible de supprimer l'Etablissement principal !", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim DsTest As DataSet
        Dim sSql As String

        sSql = "SELECT COUNT (*) AS NbHote "
        sSql &= "FROM TSF_Hote "
        ' The combo value goes through CInt, so the SQL text receives an integer literal rather
        ' than the raw value.
        sSql &= "WHERE Etab_Id = " & CStr(CInt(Me.cboEtab.Value)) & " "

        DsTest = New DataSet

        ' Pas d'hotesdefinis pour cet établissement : on peut supprimer l'établissement
        If Variables.BDD.ExecuteSelect(sSql, "Hote", DsTest) Then
            If DsTest.Tables(0).Rows(0)("NbHote") = 0 Then
                If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprEtab"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
                    DeleteEtab()
                End If
                ' Des Hotesdefinis pour cet établissement : on NE peut supprimer l'établissement
            Else
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprEtabImpossible"), Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Copies the address, administrative and logo fields of the establishment with the smallest
    ''' Etab_Id into the form. Nothing is saved here; the copied values are stored only when the
    ''' user validates.
    ''' </summary>
    Private Sub cmdIdem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIdem.Click
        Dim DS As DataSet
        Dim dr As DataRow
        Dim iNum As Integer
        Dim sSelect As String

        sSelect = String.Empty
        DS = Nothing

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        sSelect = "  SELECT" & Chr(9) & "Min(TSF_Etab.Etab_Id)"
        sSelect &= " FROM" & Chr(9) & Chr(9) & "TSF_Etab"

        ' The first query returns a single MIN row. If no establishment exists, that value is
        ' DBNull and the method stops before the second query.
        If Not Variables.BDD.ExecuteSelect(sSelect, "EtabPrincipal", DS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If IsDBNull(DS.Tables("EtabPrincipal").Rows(0).Item(0)) Then Exit Sub
            iNum = CInt(DS.Tables("EtabPrincipal").Rows(0).Item(0))

            ' The same DataSet receives the detail row under the table name "Liste". The LEFT JOIN
            ' still returns the establishment when it has no TSF_EtabInfos row, and in that case
            ' every EtabInfos column is DBNull.
            sSelect = "  SELECT" & Chr(9) & "TSF_Etab.*,"
            sSelect &= Chr(9) & Chr(9) & Chr(9) & "TSF_EtabInfos.* "
            sSelect &= " FROM" & Chr(9) & Chr(9) & "TSF_Etab"
            sSelect &= " LEFT JOIN" & Chr(9) & "TSF_EtabInfos On TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id"
            sSelect &= " WHERE" & Chr(9) & Chr(9) & "TSF_Etab.Etab_Id = " & CStr(iNum)

            If Not Variables.BDD.ExecuteSelect(sSelect, "Liste", DS) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf DS.Tables("Liste").Rows.Count > 0 Then

                dr = DS.Tables("Liste").Rows(0)

                ' Each DBNull column becomes an empty string, so that a missing value never
                ' reaches a Text property.
                txtAdr1.Text = IIf(IsDBNull(dr.Item("EtabInfos_Adr1")), "", dr.Item("EtabInfos_Adr1"))
                txtAdr2.Text = IIf(IsDBNull(dr.Item("EtabInfos_Adr2")), "", dr.Item("EtabInfos_Adr2"))
                txtCp.Text = IIf(IsDBNull(dr.Item("EtabInfos_Cp")), "", dr.Item("EtabInfos_Cp"))
                txtVille.Text = IIf(IsDBNull(dr.Item("EtabInfos_Ville")), "", dr.Item("EtabInfos_Ville"))
                txtCodePays.Text = IIf(IsDBNull(dr.Item("EtabInfos_Code_Pays")), "", dr.Item("EtabInfos_Code_Pays"))
                txtTel.Text = IIf(IsDBNull(dr.Item("EtabInfos_Tel")), "", dr.Item("EtabInfos_Tel"))
                txtFax.Text = IIf(IsDBNull(dr.Item("EtabInfos_Fax")), "", dr.Item("EtabInfos_Fax"))
                txtMail.Text = IIf(IsDBNull(dr.Item("EtabInfos_Mail")), "", dr.Item("EtabInfos_Mail"))
                txtWeb.Text = IIf(IsDBNull(dr.Item("EtabInfos_Web")), "", dr.Item("EtabInfos_Web"))
                txtNote.Text = IIf(IsDBNull(dr.Item("EtabInfos_Note")), "", dr.Item("EtabInfos_Note"))

                txtApe.Text = IIf(IsDBNull(dr.Item("EtabInfos_Ape")), "", dr.Item("EtabInfos_Ape"))
                txtSiret.Text = IIf(IsDBNull(dr.Item("EtabInfos_Siret")), "", dr.Item("EtabInfos_Siret"))
                txtFctDirection.Text = IIf(IsDBNull(dr.Item("EtabInfos_Fct_Direction")), "", dr.Item("EtabInfos_Fct_Direction"))
                txtNomDirection.Text = IIf(IsDBNull(dr.Item("EtabInfos_Nom_Direction")), "", dr.Item("EtabInfos_Nom_Direction"))
                txtFctGestion.Text = IIf(IsDBNull(dr.Item("EtabInfos_Fct_Gestion")), "", dr.Item("EtabInfos_Fct_Gestion"))
                txtNomGestion.Text = IIf(IsDBNull(dr.Item("EtabInfos_Nom_Gestion")), "", dr.Item("EtabInfos_Nom_Gestion"))
                txtFctAutre.Text = IIf(IsDBNull(dr.Item("EtabInfos_Fct_Autre")), "", dr.Item("EtabInfos_Fct_Autre"))
                txtNomAutre.Text = IIf(IsDBNull(dr.Item("EtabInfos_Nom_Autre")), "", dr.Item("EtabInfos_Nom_Autre"))
                txtAcademie.Text = IIf(IsDBNull(dr.Item("EtabInfos_Academie")), "", dr.Item("EtabInfos_Academie"))

                txtDepartement.Text = IIf(IsDBNull(dr.Item("EtabInfos_Departement")), "", dr.Item("EtabInfos_Departement"))
                txtZone.Text = IIf(IsDBNull(dr.Item("EtabInfos_Zone")), "", dr.Item("EtabInfos_Zone"))
                txtNumEtab.Text = IIf(IsDBNull(dr.Item("EtabInfos_Num_Etab")), "", dr.Item("EtabInfos_Num_Etab"))
                txtCode2p5.Text = IIf(IsDBNull(dr.Item("EtabInfos_Code_2p5")), "", dr.Item("EtabInfos_Code_2p5"))

                ' A stored logo that cannot be decoded from its bytes clears the picture instead
                ' of stopping the copy.
                Try
                    If IsDBNull(dr.Item("EtabInfos_LogoEdition")) Then
                        imgLogo.Image = Nothing
                    Else
                        imgLogo.Image = Graphisme.Image.FromByteArray(CType(dr.Item("EtabInfos_LogoEdition"), Byte()))
                    End If
                Catch ex As Exception
                    imgLogo.Image = Nothing
                End Try

            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)


    End Sub

    Private Sub cboEtabInfos_Couleur_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtabInfos_Couleur.ValueChanged

        ' The chosen colour is applied to the disabled appearance, so the preview box shows it
        ' even while the box cannot be edited.
        txtEtabInfos_Couleur.Appearance.BackColorDisabled = cboEtabInfos_Couleur.Color

    End Sub

    Private Sub btnLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogo.Click

        Dim fr As New OpenFileDialog
        fr.Filter = "Fichiers Images (*.jpg;*.bmp;*.ico;*.png;*.gif)|*.BMP;*.JPG;*.JPEG;*.ICO;*.PNG;*.GIF"
        fr.Multiselect = False
        fr.CheckFileExists = True
        fr.CheckPathExists = True

        ' Width and height must each be between 30 and 500 pixels, inclusive. For example, 600×200
        ' fails on width and 200×20 fails on height, and a rejected image leaves the current logo
        ' unchanged.
        If fr.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim img As Image = Image.FromFile(fr.FileName)

            If img.Width < 30 Then
                MessageBox.Show("Veuillez sélectionner une image plus large." & vbCrLf & "(entre 30 et 500 pixels).", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If img.Width > 500 Then
                MessageBox.Show("Veuillez sélectionner une image moins large." & vbCrLf & "(entre 30 et 500 pixels).", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If img.Height < 30 Then
                MessageBox.Show("Veuillez sélectionner une image plus haute." & vbCrLf & "(entre 30 et 500 pixels).", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If img.Height > 500 Then
                MessageBox.Show("Veuillez sélectionner une image moins haute." & vbCrLf & "(entre 30 et 500 pixels).", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            imgLogo.Image = img

        End If

    End Sub

    Private Sub btnLogoEnlever_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogoEnlever.Click

        imgLogo.Image = Nothing

    End Sub

    ''' <summary>
    ''' Les zones de saisie ne sont modifiables qu'en saisie ; seul l'onglet en cours reste alors
    ''' accessible, et le choix de l'établissement et l'impression sont bloqués.
    ''' </summary>
    Private Sub ValideControl(ByVal bSaisie As Boolean)
        grpAdministratif.Enabled = bSaisie
        grpAffichage.Enabled = bSaisie
        grpCoordonnee.Enabled = bSaisie
        grpFonction.Enabled = bSaisie
        grpLogo.Enabled = bSaisie
        xgrpAutreInfo.Enabled = bSaisie
        ' grpCarte is skipped in this loop so that its own children can be handled one by one in
        ' the next loop.
        For Each ctrl As Control In pnlConfig.Controls
            If ctrl IsNot grpCarte Then ctrl.Enabled = bSaisie
        Next
        ' Les cartes multiples ont leurs propres boutons de saisie, hors de la saisie de l'établissement.
        For Each ctrl As Control In grpCarte.Controls
            If ctrl IsNot grdCarteMulti AndAlso ctrl IsNot BoutonsCarteMulti Then ctrl.Enabled = bSaisie
        Next
        grpIdentiteBancaireSepa.Enabled = bSaisie
        pnlIdentiteBancaire.Enabled = bSaisie
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabEtab.Tabs
            If Not tab.Selected Then tab.Enabled = Not bSaisie
        Next
        cboEtab.Enabled = Not bSaisie
        cmdImprimer.Enabled = Not bSaisie
        ModeSaisie = bSaisie
    End Sub

#Region "CARTES TSGLOBAL multiples"

    ''' <summary>
    ''' Adds a row to band 0 of the card grid and focuses column 1 of that last row. BoutonsEtab is
    ''' disabled until this grid edit is validated or cancelled.
    ''' </summary>
    Private Sub BoutonsCarteMulti_AjouterClick() Handles BoutonsCarteMulti.AjouterClick

        grdCarteMulti.ModeEdit = ControlsLook.ModeEdit.Ajout
        Me.BoutonsEtab.Enabled = False

        grdCarteMulti.Bands(0).AddNew()
        grdCarteMulti.CellFocus(grdCarteMulti.Rows.Count - 1, 1)

    End Sub

    Private Sub BoutonsCarteMulti_ModifierClick() Handles BoutonsCarteMulti.ModifierClick

        ' With an empty grid, the modify request is cancelled. Otherwise the active row is opened
        ' for editing at column 1.
        If grdCarteMulti.Rows.Count > 0 Then

            grdCarteMulti.ModeEdit = ControlsLook.ModeEdit.Modification
            Me.BoutonsEtab.Enabled = False

            grdCarteMulti.CellFocus(grdCarteMulti.ActiveRow.Index, 1)

        Else
            BoutonsCarteMulti.Cancel = True
        End If

    End Sub

    Private Sub BoutonsCarteMulti_SupprimerClick() Handles BoutonsCarteMulti.SupprimerClick

        ' Deleting needs at least one selected row and a Yes confirmation; bModif is set only
        ' after DeleteCarteMulti has run.
        If grdCarteMulti.Selected.Rows.Count > 0 Then
            If MessageBox.Show(CType(rmMessage.GetObject(Name & ".MsgBoxSupprCarteMulti"), String), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
                DeleteCarteMulti()
                bModif = True
            End If
        Else
            MessageBox.Show(CType(rmMessage.GetObject(Name & ".MsgBoxSelectCarteMulti"), String), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub BoutonsCarteMulti_ValiderClick() Handles BoutonsCarteMulti.ValiderClick

        ' On a failed check, Cancel is set and the grid stays in edit mode. On success, the insert
        ' or update follows the card bar's ModeEdit, the grid goes back to reading mode and
        ' BoutonsEtab is enabled again.
        If IsSaisieValideCarteMulti() Then
            If BoutonsCarteMulti.ModeEdit = ControlsLook.ModeEdit.Modification Then
                UpdateCarteMulti()
            ElseIf BoutonsCarteMulti.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                InsertCarteMulti()
            End If
            grdCarteMulti.ModeEdit = ControlsLook.ModeEdit.Lecture
            Me.BoutonsEtab.Enabled = True
        Else
            BoutonsCarteMulti.Cancel = True
        End If

    End Sub

    Private Sub BoutonsCarteMulti_AnnulerClick() Handles BoutonsCarteMulti.AnnulerClick

        ' Cancelling reloads the grid from the database with SelectCarteMulti, which removes any
        ' unsaved new or edited row.
        grdCarteMulti.ModeEdit = ControlsLook.ModeEdit.Lecture
        Me.BoutonsEtab.Enabled = True
        SelectCarteMulti()

    End Sub

#End Region

    Private Sub cboEtabConfig_Codage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtabConfig_Codage.ValueChanged

        ' Choosing "Z" when another non-empty coding was in effect at the start of editing
        ' requires Passe.Hyper.IsHyperOk. If that fails, the value goes back to sCodageCarte. That
        ' value is not "Z", so the resulting ValueChanged event passes through without another
        ' check.
        If Me.cboEtabConfig_Codage.Value = "Z" Then
            If sCodageCarte <> "" AndAlso sCodageCarte <> "Z" Then
                If Not Passe.Hyper.IsHyperOk() Then
                    Me.cboEtabConfig_Codage.Value = sCodageCarte
                    Exit Sub
                End If
            End If
        End If

    End Sub

    Private Sub chkEtabConfig_Codage_Multi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEtabConfig_Codage_Multi.CheckedChanged

        ' Multiple-card mode shows the card grid and its button bar and hides the single coding
        ' combo and its label; clearing the box reverses this.
        Me.grdCarteMulti.Visible = Me.chkEtabConfig_Codage_Multi.Checked
        Me.BoutonsCarteMulti.Visible = Me.chkEtabConfig_Codage_Multi.Checked

        Me.lblTitreEtabConfig_Codage.Visible = Not Me.chkEtabConfig_Codage_Multi.Checked
        Me.cboEtabConfig_Codage.Visible = Not Me.chkEtabConfig_Codage_Multi.Checked

    End Sub

End Class
