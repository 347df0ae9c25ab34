' Manages the establishment section of frmEtab. It fills the address fields and logo from the
' first establishment, proposes a default colour, saves the establishment configuration, and
' maintains the grid of card-coding ranges. IsSaisieValideCarteMulti checks the grid rows. Insert,
' Update and DeleteCarteMulti write the changes and then reload the grid through SelectCarteMulti
' for the establishment selected in cboEtab. When the ConfigEtabCommun parameter is true, range
' changes go through AppliquerTableauCarteMultiTousLesEtab instead of per-row SQL, and the
' configuration UPDATE has no WHERE clause. UpdateEtabConfig compares the form fields
' sCodageCarte, bCodageMultiChanged and chkCodageMulti to decide whether stored cards must be
' re-encoded after the save.
Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.Config
Imports VELRELIA.[Global]
Imports VELRELIA.[Global].Variables

Partial Public Class frmEtab
    Inherits VELRELIA.Forms.FormTS

#Region "Etablissement"

#Region "Affichage"

    ''' <summary>
    ''' Reads every establishment joined with its optional info row and fills the form from the
    ''' first row only. If there are no rows, every field is cleared. Phone, mail, SIRET, management
    ''' names and similar fields are always blanked. Only the address, country code, academy,
    ''' department, zone and logo come from the data.
    ''' </summary>
    Private Sub InitEtab()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The LEFT JOIN keeps establishments that have no EtabInfos row. Their EtabInfos_* columns
        ' come back as DBNull, and the IIf guards below turn that into an empty string.
        Dim sSQL As String = "  SELECT	TSF_Etab.*,"
        sSQL += "			TSF_EtabInfos.*"
        sSQL += " FROM		TSF_Etab"
        sSQL += " LEFT JOIN	TSF_EtabInfos On TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id"
        sSQL += " ORDER BY	TSF_Etab.Etab_Id "

        Dim dsEtab As New DataSet

        If Not BDD.ExecuteSelect(sSQL, "Liste", dsEtab) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
            Exit Sub
        End If

        ' Because of the ORDER BY, row 0 is the establishment with the lowest Etab_Id.
        If dsEtab.Tables(0).Rows.Count > 0 Then
            Dim drEtab As DataRow = dsEtab.Tables(0).Rows(0)

            txtNom.Text = ""

            ' IIf evaluates both branches, but the false branch only reads the item, so a DBNull
            ' value does no harm. The chosen Object is converted to String on assignment.
            txtAdr1.Text = IIf(IsDBNull(drEtab.Item("EtabInfos_Adr1")), "", drEtab.Item("EtabInfos_Adr1"))
            txtAdr2.Text = IIf(IsDBNull(drEtab.Item("EtabInfos_Adr2")), "", drEtab.Item("EtabInfos_Adr2"))
            txtCp.Text = IIf(IsDBNull(drEtab.Item("EtabInfos_Cp")), "", drEtab.Item("EtabInfos_Cp"))
            txtVille.Text = IIf(IsDBNull(drEtab.Item("EtabInfos_Ville")), "", drEtab.Item("EtabInfos_Ville"))
            txtCodePays.Text = IIf(IsDBNull(drEtab.Item("EtabInfos_Code_Pays")), "", drEtab.Item("EtabInfos_Code_Pays"))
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
            txtAcademie.Text = IIf(IsDBNull(drEtab.Item("EtabInfos_Academie")), "", drEtab.Item("EtabInfos_Academie"))
            txtDepartement.Text = IIf(IsDBNull(drEtab.Item("EtabInfos_Departement")), "", drEtab.Item("EtabInfos_Departement"))
            txtZone.Text = IIf(IsDBNull(drEtab.Item("EtabInfos_Zone")), "", drEtab.Item("EtabInfos_Zone"))
            txtNumEtab.Text = ""
            txtCode2p5.Text = ""

            ' The colour is reset to white whatever is stored. White is the value InitCouleur
            ' treats as "no colour chosen yet".
            cboEtabInfos_Couleur.Color = Color.White
            ' The disabled text box acts as a read-only swatch, so its disabled back colour is
            ' kept equal to the picker's colour.
            txtEtabInfos_Couleur.Appearance.BackColorDisabled = cboEtabInfos_Couleur.Color

            'logo
            Try
                ' The logo is stored as a byte array. If the bytes cannot be turned into an image,
                ' the Catch clears the picture instead of aborting the form load.
                If IsDBNull(drEtab.Item("EtabInfos_LogoEdition")) Then
                    imgLogo.Image = Nothing
                Else
                    imgLogo.Image = Graphisme.Image.FromByteArray(drEtab.Item("EtabInfos_LogoEdition"))
                End If
            Catch ex As Exception
                imgLogo.Image = Nothing
            End Try
        Else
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
            txtEtabInfos_Couleur.Appearance.BackColorDisabled = cboEtabInfos_Couleur.Color

            imgLogo.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' When given White, this proposes the first of six fixed pastel colours that no
    ''' EtabInfos_Couleur row already uses. Otherwise, or when all six are taken, it keeps the given
    ''' colour. Example: if only (255,192,255,255) is stored, i=0 finds a match, i=1 finds none, and
    ''' (255,255,192,255) is returned. On a query failure it returns the input without touching the
    ''' picker.
    ''' </summary>
    Private Function InitCouleur(ByVal Couleur As Color) As Color
        Dim sSQL As String = String.Empty
        Dim dsCouleur As New DataSet
        Dim bmycolor As Color = New Color
        Dim LaRowCouleur As UltraGridRow = Nothing
        Dim tabColor() As DataRow = Nothing

        ' Colours are compared through ToArgb because Color equality also compares the colour
        ' name. A named White and an ARGB-built white are not equal with =, but they have the same
        ' ARGB value.
        If Couleur.ToArgb = Color.White.ToArgb Then

            sSQL = "  SELECT	EtabInfos_Couleur "
            sSQL += " FROM		TSF_EtabInfos "

            If Not BDD.ExecuteSelect(sSQL, "couleur", dsCouleur) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Couleur
            End If

            Dim i As Integer = 0
            For i = 0 To 5
                Select Case i
                    Case 0 : bmycolor = Color.FromArgb(255, 192, 255, 255)
                    Case 1 : bmycolor = Color.FromArgb(255, 255, 192, 255)
                    Case 2 : bmycolor = Color.FromArgb(255, 192, 255, 192)
                    Case 3 : bmycolor = Color.FromArgb(255, 255, 192, 192)
                    Case 4 : bmycolor = Color.FromArgb(255, 192, 192, 255)
                    Case 5 : bmycolor = Color.FromArgb(255, 223, 255, 192)
                End Select
                ' The filter uses the signed integer from ToArgb. With alpha 255 this is negative,
                ' so the column must hold the same signed ARGB value for a match.
                tabColor = dsCouleur.Tables("couleur").Select("EtabInfos_Couleur = " & bmycolor.ToArgb)
                If tabColor.Length = 0 Then
                    cboEtabInfos_Couleur.Color = bmycolor
                    txtEtabInfos_Couleur.Appearance.BackColorDisabled = bmycolor
                    Return bmycolor
                End If
            Next
        End If

        cboEtabInfos_Couleur.Color = Couleur
        txtEtabInfos_Couleur.Appearance.BackColorDisabled = Couleur
        Return Couleur
    End Function

    ''' <summary>
    ''' Walks the rows top-down. For each row it checks the required cells, then start &lt;= end,
    ''' then overlap with the rows above it only, so each pair is compared once. At the first
    ''' problem it focuses the offending cell with a message and returns False. An empty grid
    ''' returns True.
    ''' </summary>
    Private Function IsSaisieValideCarteMulti() As Boolean
        Dim i As Integer
        For i = 0 To grdCarteMulti.Rows.Count - 1
            Dim rowCur As UltraGridRow = grdCarteMulti.Rows(i)
            ' on vérifie que toutes les infos sont renseignées
            If String.IsNullOrEmpty(rowCur.Cells("codagecarte_codage").Text) Then
                grdCarteMulti.CellFocus(rowCur.Index, rowCur.Cells("codagecarte_codage").Column, False, "Le codage doit être renseigné")
                Return False
            ElseIf String.IsNullOrEmpty(rowCur.Cells("codagecarte_debut").Text) Then
                grdCarteMulti.CellFocus(rowCur.Index, rowCur.Cells("codagecarte_debut").Column, False, "La valeur de début doit être renseignée")
                Return False
            ElseIf String.IsNullOrEmpty(rowCur.Cells("codagecarte_fin").Text) Then
                grdCarteMulti.CellFocus(rowCur.Index, rowCur.Cells("codagecarte_fin").Column, False, "La valeur de fin doit être renseignée")
                Return False
            End If
            ' on vérifie que la valeur de fin est supérieure à celle de début
            Dim nDebut As Integer = CType(rowCur.Cells("CodageCarte_Debut").Text, Integer)
            Dim nFin As Integer = CType(rowCur.Cells("CodageCarte_Fin").Text, Integer)
            ' Equal start and end values pass, so a range can cover a single card.
            If nDebut > nFin Then
                grdCarteMulti.CellFocus(i, grdCarteMulti.Bands(0).Columns("CodageCarte_Fin").Index, False, "La valeur de fin doit être plus grande que celle de début")
                Return False
            End If
            ' calcul des valeurs universelles de carte
            ' on regarde si elles sont à cheval avec une autre
            nDebut = nDebut Mod 100000
            ' Only the last five digits count in the overlap test. For example, 1200010–1200060
            ' reduces to 10–60, which overlaps a row 40–70 because 10 <= 70 and 60 >= 40.
            nFin = nFin Mod 100000
            Dim j As Integer
            Dim nDebutAutre, nFinAutre As Integer
            For j = 0 To i - 1
                ' Earlier rows already passed the parse and order checks in previous iterations of
                ' the outer loop. Their values are reduced modulo 100000 in the same way before
                ' comparing.
                nDebutAutre = CType(grdCarteMulti.Rows(j).Cells("CodageCarte_Debut").Text, Double) Mod 100000
                nFinAutre = CType(grdCarteMulti.Rows(j).Cells("CodageCarte_Fin").Text, Double) Mod 100000
                ' Two inclusive ranges intersect when each one starts no later than the other
                ' ends. Touching endpoints, where one range's end equals the other's start, count
                ' as an overlap.
                If nDebut <= nFinAutre AndAlso nFin >= nDebutAutre Then
                    ' cette plage est à cheval avec l'autre, on propose d'enregistrer les modifications pour qu'il voit
                    If MessageBox.Show("ATTENTION" & ControlChars.CrLf & ControlChars.CrLf _
                                         & "La plage de cartes du codage '" & rowCur.Cells("CodageCarte_Codage").Text _
                                         & "' est à cheval avec celle du codage '" & _
                                         grdCarteMulti.Rows(j).Cells("CodageCarte_Codage").Text _
                                         & "'." & ControlChars.CrLf & ControlChars.CrLf _
                                         & "Voulez-vous quand même continuer ?", _
                                         Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) _
                        <> DialogResult.Yes Then
                        ' utilisateur refus => on le renvoie sur la bonne ligne
                        grdCarteMulti.CellFocus(i, grdCarteMulti.Bands(0).Columns("CodageCarte_Debut").Index, False, _
                            "Cette plage de carte est à cheval avec celle du codage '" & _
                            grdCarteMulti.Rows(j).Cells("CodageCarte_Codage").Text & "' ci-dessus." & ControlChars.CrLf)
                        ' Answering Yes lets the inner loop continue, so one row can raise a
                        ' warning for each earlier range it overlaps.
                        Return False
                    End If
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Saves the check boxes, card coding, archive days and working days to TSF_EtabConfig inside a
    ''' transaction. It then reloads the global establishment data and, if the user accepted a
    ''' coding change, re-encodes the stored cards.
    ''' </summary>
    Private Sub UpdateEtabConfig()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Working days are stored as a bit mask: Sunday=1, Monday=2, Tuesday=4 and so on up to
        ' Saturday=64. For example, Monday to Friday gives 2+4+8+16+32 = 62.
        Dim nJOuvre As Integer = IIf(chkEtabConfigJOuvresLun.Checked, 2, 0) _
                           + IIf(chkEtabConfigJOuvresMar.Checked, 4, 0) _
                           + IIf(chkEtabConfigJOuvresMer.Checked, 8, 0) _
                           + IIf(chkEtabConfigJOuvresJeu.Checked, 16, 0) _
                           + IIf(chkEtabConfigJOuvresVen.Checked, 32, 0) _
                           + IIf(chkEtabConfigJOuvresSam.Checked, 64, 0) _
                           + IIf(chkEtabConfigJOuvresDim.Checked, 1, 0)

        Dim nJoursArchive As Integer
        ' A non-numeric archive-day count stops the save before any connection is opened and puts
        ' focus back on the counter.
        If Not Integer.TryParse(cptEtabConfig_Nb_Jours_Archive.Text.Trim, nJoursArchive) Then
            cptEtabConfig_Nb_Jours_Archive.Focus()
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
            Exit Sub
        End If

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
            Exit Sub
        End If

        If Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
            Exit Sub
        End If

        ' vérifie si l'utilisateur veut vraiment changer de codage en décalant les cartes
        Dim bChangementCodageAvecDecalage As Boolean = False
        ' The user is asked only when the coding text, the range grid or the multi check box
        ' differs from the values held in the form fields. If they refuse, only the coding combo
        ' is reset. The multi check box keeps its new state and is saved.
        If sCodageCarte = cboEtabConfig_Codage.Text AndAlso Not bCodageMultiChanged AndAlso chkCodageMulti = chkEtabConfig_Codage_Multi.Checked Then
            ' cas normal
        Else
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxChangeCodage"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                ' change => on programme la mise à jour avant l'update de la base
                Application.DoEvents()
                ' This flag is acted on only after the commit and GlobalInit.InitEtab, so the
                ' re-encoding runs against the new configuration.
                bChangementCodageAvecDecalage = True
            Else
                ' non => on remet l'ancienne valeur
                cboEtabConfig_Codage.Value = sCodageCarte
            End If
        End If

        Dim sSQL As String = "  UPDATE TSF_EtabConfig "
        sSQL += " SET "
        ' The Boolean check-box values are concatenated through their string form.
        sSQL += " EtabConfig_Look_vacances = " & chkEtabConfig_Look_Vacances.Checked & ","
        sSQL += " EtabConfig_Codage = " & Conversion.Convert.ToTxtBDD(cboEtabConfig_Codage.Text) & ","
        sSQL += " EtabConfig_Save_tentative = " & chkEtabConfig_Save_Tentative.Checked & ","
        ' Formatting with the invariant culture keeps the number text the same whatever the
        ' regional settings are.
        sSQL += " EtabConfig_Nb_jours_archive = " & nJoursArchive.ToString(Globalization.CultureInfo.InvariantCulture) & ","
        sSQL += " EtabConfig_Codage_multi = " & chkEtabConfig_Codage_Multi.Checked & ","
        sSQL += " EtabConfig_Carte2_use = " & chkEtabConfig_Carte2_Use.Checked & ","
        sSQL += " EtabConfig_J_ouvres = " & nJOuvre
        ' With ConfigEtabCommun true there is no WHERE clause, so every TSF_EtabConfig row gets
        ' the same settings.
        If Not CBool(ListParametre("ConfigEtabCommun").Parametre_Valeur) Then
            sSQL &= " WHERE Etab_Id = " & cboEtab.Value
        End If

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
            Exit Sub
        End If

        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
            Exit Sub
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
            Exit Sub
        End If

        ' Refreshes the global establishment data after the connection is closed, so later code
        ' reads the saved values.
        GlobalInit.InitEtab()
        ' mise à jour de la base des cartes si besoin
        If bChangementCodageAvecDecalage Then
            ' Runs only when the user confirmed the coding change and the configuration was
            ' committed.
            If Not UpdateCarteCodee("") Then

            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

#End Region

#Region "Carte multi-plage"

    ''' <summary>
    ''' In per-establishment mode, this issues one UPDATE for each grid row whose DataChanged is
    ''' set, and each row is reassigned to cboEtab's establishment. The first failure stops the
    ''' remaining rows and skips the reload, but rows already updated stay changed. In common mode
    ''' the whole grid is applied to every establishment instead.
    ''' </summary>
    Private Sub UpdateCarteMulti()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If CBool(ListParametre("ConfigEtabCommun").Parametre_Valeur) Then
            AppliquerTableauCarteMultiTousLesEtab()
        Else

            Dim row As UltraGridRow
            For Each row In grdCarteMulti.Rows

                If row.DataChanged Then
                    Dim sSQL As String = "  UPDATE zzz_codagecarte "
                    sSQL += " SET "
                    sSQL &= " etab_id = " & cboEtab.Value & ","
                    sSQL &= " codagecarte_codage = " & Conversion.Convert.ToTxtBDD(row.Cells("codagecarte_codage").Text) & ","
                    sSQL &= " codagecarte_debut = " & Conversion.Convert.ToTxtBDD(row.Cells("codagecarte_debut").Text) & ","
                    sSQL &= " codagecarte_fin = " & Conversion.Convert.ToTxtBDD(row.Cells("codagecarte_fin").Text)
                    sSQL &= " WHERE codagecarte_id = " & row.Cells("codagecarte_id").Text

                    If Not BDD.ExecuteUpdate(sSQL) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                        Exit Sub
                    Else
                        ' Setting this makes the next UpdateEtabConfig ask whether stored cards
                        ' should be re-encoded.
                        bCodageMultiChanged = True
                    End If
                End If
            Next
        End If


        ' Rebuilds the grid from the database, so what is shown matches what was stored.
        SelectCarteMulti()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Works on the first selected grid row. In common mode, the row is removed from the grid and
    ''' the remaining table is applied to all establishments. Otherwise that row is deleted from the
    ''' database by its id.
    ''' </summary>
    Private Sub DeleteCarteMulti()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If CBool(ListParametre("ConfigEtabCommun").Parametre_Valeur) Then
            ' Passing False removes the row without the grid's confirmation prompt, before the
            ' remaining rows are applied.
            grdCarteMulti.Selected.Rows(0).Delete(False)
            AppliquerTableauCarteMultiTousLesEtab()
        Else
            Dim sSQL As String = "  DELETE	"
            sSQL += " FROM		zzz_codagecarte "
            sSQL += " WHERE		codagecarte_id = " & grdCarteMulti.Selected.Rows(0).Cells("codagecarte_id").Text & " "

            If Not BDD.ExecuteDelete(sSQL) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                Exit Sub
            End If
        End If

        ' On sauvegarde l'état de l'affichage
        grdCarteMulti.ActiveRowSave()

        ' The active-row position is saved before the reload and restored after it, so the user
        ' stays near the same place in the grid.
        SelectCarteMulti()

        ' On restore l'affichage
        grdCarteMulti.ActiveRowRestaure()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub


    ''' <summary>
    ''' Inserts the last grid row as a new range for cboEtab's establishment, with the id generated
    ''' on the database side by NextId('ZZZ_CodageCarte'). In common mode the whole grid table is
    ''' applied to every establishment instead.
    ''' </summary>
    Private Sub InsertCarteMulti()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If CBool(ListParametre("ConfigEtabCommun").Parametre_Valeur) Then
            AppliquerTableauCarteMultiTousLesEtab()
        Else


            ' This relies on the newly added row being the last row of the grid.
            Dim row As UltraGridRow = grdCarteMulti.Rows(grdCarteMulti.Rows.Count - 1)
            Dim sSQL As String = "  INSERT INTO	zzz_codagecarte ("
            sSQL += "				codagecarte_id,"
            sSQL += "				etab_id,"
            sSQL += "				codagecarte_codage,"
            sSQL += "				codagecarte_debut,"
            sSQL += "				codagecarte_fin"
            sSQL += " ) VALUES ( "
            sSQL += "NextId('ZZZ_CodageCarte'), "
            sSQL &= cboEtab.Value & ", "
            sSQL &= Conversion.Convert.ToTxtBDD(row.Cells("codagecarte_codage").Text) & ", "
            sSQL &= Conversion.Convert.ToTxtBDD(row.Cells("codagecarte_debut").Text) & ", "
            sSQL &= Conversion.Convert.ToTxtBDD(row.Cells("codagecarte_fin").Text) & ") "
            row = Nothing

            If Not BDD.ExecuteInsert(sSQL) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                Exit Sub
            End If

            ' A new range counts as a coding change for the check in UpdateEtabConfig.
            bCodageMultiChanged = True
        End If

        ' The reload brings back the database-generated id, which later UPDATE and DELETE
        ' statements need.
        SelectCarteMulti()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Loads the ranges of the establishment selected in cboEtab. BeginUpdate and EndUpdate suspend
    ''' painting while RempliGrid fills the grid and ModifGridCarteMulti adjusts it.
    ''' </summary>
    Private Sub SelectCarteMulti()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim sSQL As String = "  SELECT zzz_CodageCarte.*"
        sSQL += " FROM	 zzz_CodageCarte"
        sSQL &= " WHERE	 Etab_Id = " & cboEtab.Value

        Me.grdCarteMulti.BeginUpdate()
        Me.grdCarteMulti.RempliGrid(sSQL, True, False, False, False)
        Me.ModifGridCarteMulti()
        Me.grdCarteMulti.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

#End Region

#End Region


End Class
