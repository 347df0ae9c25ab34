' Sets up the grid where journal credit amounts are entered and the grid listing earlier payments,
' builds drop-down editors whose amount changes feed one shared handler, hides debt rows with
' nothing to show, and fills the payer fields from PostgreSQL-style queries through Variables.BDD.
' The fields _TypeEncaissement, _HoteId and _JetId are shared by these methods and choose both the
' visible columns and the query filters. SelectTireur fills the drawer list first and, in add
' mode, calls SelectLastEncaiss. That method binds grdLastEncaiss, formats it with
' ModifGridLastEncaiss, and then either copies a single earlier payment through InitInfoEncaiss or
' shows a panel to pick one. Query failures are reported in a message box.
Imports VELRELIA.Affichage
Imports VELRELIA.Global

Partial Class TS_Encaissement
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Must run after grdSaisieEncaiss has been bound, because it looks columns up by key. The
    ''' Journal_Solde_Avant, Journal_Solde_Apres and CompteCreance keys are used for every payment
    ''' type, so the band must contain them; Creance_Id is needed only for the Creance type.
    ''' </summary>
    Private Sub ModifGridSaisieEncaiss()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim i As Integer = 0
        band = grdSaisieEncaiss.Bands(0)
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For i = 0 To band.Columns.Count - 1
            ' Every header caption comes from the resource manager under the key
            ' "TS_Encaissement." plus the column key, so adding a column requires a matching
            ' resource entry.
            band.Columns(i).Header.Caption = CStr(rmLibelle.GetObject("TS_Encaissement." & band.Columns(i).Key))
        Next

        band.Columns("Journal_Id").Hidden = True
        band.Columns("Jet_Id").Hidden = True
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        ' For the Creance type, the balance columns and the debt account column are hidden. They
        ' remain in the band, so the formatting and conversion below still apply to them.
        If _TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.Creance Then
            band.Columns("Journal_Solde_Avant").Hidden = True
            band.Columns("Journal_Solde_Apres").Hidden = True
            band.Columns("CompteCreance").Hidden = True
        End If

        band.Columns("Encaisseur").Width = 95
        band.Columns("Compte_Id").Width = 107
        If _TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.Creance Then
            band.Columns("Creance_Id").Width = 80
        End If
        band.Columns("Journal_Solde_Avant").Width = 65
        band.Columns("Journal_Mnt_Credit").Width = 76
        band.Columns("Journal_Solde_Apres").Width = 65

        band.Columns("Journal_Solde_Avant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_Solde_Apres").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_Mnt_Credit").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        band.Columns("Journal_Mnt_Credit").CellAppearance.ForeColor = System.Drawing.Color.Blue

        band.Columns("Encaisseur").CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

        band.Columns("Journal_Mnt_Credit").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        band.Columns("Journal_Mnt_Credit").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' With Infragistics masks, this allows up to eight integer digits and two decimals.
        ' Literals are kept in both the stored data and the display, so the decimal separator
        ' stays part of the value.
        band.Columns("Journal_Mnt_Credit").MaskInput = "nnnnnnnn.nn"
        band.Columns("Journal_Mnt_Credit").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("Journal_Mnt_Credit").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        ' Both account columns share the ListCompte value list, so a change to that list shows in
        ' both drop-downs.
        band.Columns("Compte_Id").ValueList = ListCompte
        band.Columns("Compte_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        band.Columns("Compte_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        If _TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.Creance Then
            band.Columns("Creance_Id").ValueList = ListCreance
            band.Columns("Creance_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            band.Columns("Creance_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            ' Creance_Id stays ActivateOnly: the user can pick a row through it but cannot change
            ' which debt the row belongs to.
            band.Columns("Creance_Id").CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

            band.Columns("CompteCreance").ValueList = ListCompte
            band.Columns("CompteCreance").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            band.Columns("CompteCreance").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        End If

        ' AfficheNbLigne is true only for the Hote and Creance types.
        grdSaisieEncaiss.AfficheNbLigne = (_TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.Hote OrElse _TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.Creance)
        grdSaisieEncaiss.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' Each row's three amount cells are passed through AmountToDecimal and written back, so
        ' the grid holds the values that conversion returns.
        For Each row In grdSaisieEncaiss.Rows
            row.Cells("Journal_Solde_Avant").Value = VELRELIA.Conversion.Convert.AmountToDecimal(row.Cells("Journal_Solde_Avant").Value)
            row.Cells("Journal_Mnt_Credit").Value = VELRELIA.Conversion.Convert.AmountToDecimal(row.Cells("Journal_Mnt_Credit").Value)
            row.Cells("Journal_Solde_Apres").Value = VELRELIA.Conversion.Convert.AmountToDecimal(row.Cells("Journal_Solde_Apres").Value)
        Next

        If _TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.Creance Then
            grdSaisieEncaiss.Pyjama(grdSaisieEncaiss.Bands(0), "Creance_Id")
        End If

        ' UpdateData commits the rewritten cell values to the data source before row selection is
        ' switched to Extended.
        grdSaisieEncaiss.UpdateData()
        grdSaisieEncaiss.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
    End Sub

    ''' <summary>
    ''' Returns a text editor whose right-hand drop-down button hosts either a quantity control or
    ''' an article control. Both controls raise ChangeMontant into the same
    ''' EncaissXxxx_ChangeMontant handler. Any other enum value gives a button with no hosted
    ''' control. The editor is kept in edit mode at all times, so the button is shown without the
    ''' cell being entered first.
    ''' </summary>
    Private Function AddEditorControl(ByVal typeControle As ControleAAjouter) As System.Windows.Forms.Control
        Dim dropDownButton As Infragistics.Win.UltraWinEditors.DropDownEditorButton
        Dim editor As New Infragistics.Win.UltraWinEditors.UltraTextEditor
        dropDownButton = New Infragistics.Win.UltraWinEditors.DropDownEditorButton

        Select Case typeControle
            Case ControleAAjouter.TS_EncaissQuantite
                dropDownButton.Control = New TS_EncaissQuantite
                AddHandler CType(dropDownButton.Control, TS_EncaissQuantite).ChangeMontant, AddressOf EncaissXxxx_ChangeMontant
            Case ControleAAjouter.TS_EncaissArticleAVendre
                dropDownButton.Control = New TS_EncaissArticleAVendre
                AddHandler CType(dropDownButton.Control, TS_EncaissArticleAVendre).ChangeMontant, AddressOf EncaissXxxx_ChangeMontant
        End Select

        ' The existing right-hand buttons are cleared first, so the drop-down is the only button.
        editor.ButtonsRight.Clear()
        editor.ButtonsRight.Add(dropDownButton)
        editor.AlwaysInEditMode = True

        Return editor
    End Function

    ''' <summary>
    ''' A hidden checkbox counts as "show all", so types that do not offer the filter never lose
    ''' rows.
    ''' </summary>
    Private Sub FiltrerCreances()
        Dim rowAffichee As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowFiltree As Infragistics.Win.UltraWinGrid.UltraGridRow

        If chkToutesLesCreances.Checked OrElse Not chkToutesLesCreances.Visible Then
            For Each rowAffichee In grdSaisieEncaiss.Rows
                rowAffichee.Hidden = False
            Next
        Else
            ' A row is hidden only when its opening balance is 0 and its credit is blank, DBNull
            ' or 0. For example, a balance of 0 with a credit of 15.00 stays visible. This branch
            ' never sets Hidden back to False, so a row hidden earlier stays hidden until the
            ' show-all branch runs.
            For Each rowFiltree In grdSaisieEncaiss.Rows
                If rowFiltree.Cells("Journal_Solde_Avant").Value = 0 Then
                    If rowFiltree.Cells("Journal_Mnt_Credit").Text.Trim = String.Empty _
                      OrElse IsDBNull(rowFiltree.Cells("Journal_Mnt_Credit").Value) _
                      OrElse rowFiltree.Cells("Journal_Mnt_Credit").Value = 0 Then
                        rowFiltree.Hidden = True
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills cboTireur from the host record. Candidate names are added in this order: the primary
    ''' payer, the secondary payer, then the host itself. Either payer is skipped when its surname
    ''' is null or empty.
    ''' </summary>
    Private Sub SelectTireur(ByVal ModeAjout As Boolean)
        Dim ds As DataSet
        Dim sSQL As String = "  SELECT" & vbTab & "Hote_Elenom,"
        sSQL &= vbTab & vbTab & vbTab & "Hote_Elepre,"
        sSQL &= vbTab & vbTab & vbTab & "HoteInfos_Erenom,"
        sSQL &= vbTab & vbTab & vbTab & "HoteInfos_Erepre,"
        sSQL &= vbTab & vbTab & vbTab & "HoteInfos_Erenom_Bis,"
        sSQL &= vbTab & vbTab & vbTab & "HoteInfos_Erepre_Bis"
        sSQL &= " FROM" & vbTab & vbTab & "TSF_Hote"
        sSQL &= " LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        ' The query keys on _HoteId only, so that field must already be set.
        sSQL = sSQL & " WHERE" & vbTab & vbTab & "TSF_Hote.Hote_Id = " & CStr(_HoteId)

        ds = New DataSet
        If Not Variables.BDD.ExecuteSelect(sSQL, "Hote", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                cboTireur.Items.Clear()
                If Not IsDBNull(row("HoteInfos_Erenom")) AndAlso row("HoteInfos_Erenom") <> "" Then
                    cboTireur.Items.Add(row("HoteInfos_Erenom") & " " & row("HoteInfos_Erepre"))
                End If
                If Not IsDBNull(row("HoteInfos_Erenom_Bis")) AndAlso row("HoteInfos_Erenom_Bis") <> "" Then
                    cboTireur.Items.Add(row("HoteInfos_Erenom_Bis") & " " & row("HoteInfos_Erepre_Bis"))
                End If
                cboTireur.Items.Add(row("Hote_Elenom") & " " & row("Hote_Elepre"))

                ' The first entry is preselected only when nothing has been typed yet and the
                ' control is not in view mode. Because the host name is always added, the list is
                ' never empty at this point.
                If cboTireur.Items.Count > 0 AndAlso cboTireur.Text.Trim = String.Empty AndAlso ModeEdit <> ControlsLook.ModeEdit.EnVisu Then
                    cboTireur.SelectedIndex = 0
                End If
            End If

            ' The earlier-payment lookup runs only in add mode, and only if the query succeeded.
            ' It still runs when the host was not found.
            If ModeAjout Then
                SelectLastEncaiss()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the paying institution from a bank code string. CInt must succeed, otherwise the
    ''' exception is caught and the combo keeps its previous value.
    ''' </summary>
    Private Sub SelectEtabPayeur(ByVal sCodeBanque As String)
        Try
            Dim ds As DataSet
            Dim nCodeBanque As Integer = CInt(sCodeBanque)
            Dim sSQL As String = "  SELECT EtabPayeur_Id, EtabPayeur_Lib "
            sSQL &= " FROM TSC_EtabPayeur "
            sSQL = sSQL & " WHERE EtabPayeur_Code_Banque = " & CStr(nCodeBanque)
            ' Stored codes above 9999 are also matched on characters 2 to 5 of their text. For
            ' example, the stored code 12345 becomes "2345", which equals 2345. So the input
            ' "02345" or "2345" matches both the stored codes 2345 and 12345. The first matching
            ' row wins.
            sSQL = sSQL & "    OR (CASE EtabPayeur_Code_Banque > 9999 WHEN True THEN SUBSTRING(EtabPayeur_Code_Banque::text FROM 2 FOR 4) ELSE EtabPayeur_Code_Banque::text END)::int4 = " & CStr(nCodeBanque)

            ds = New DataSet
            If Not Variables.BDD.ExecuteSelect(sSQL, "EtabPayeur", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf ds.Tables(0).Rows.Count > 0 Then
                ' Value is set before Text, so the displayed label comes from the query row and
                ' not from the value list lookup.
                cboEtabPayeur.Value = ds.Tables(0).Rows(0)("EtabPayeur_Id")
                cboEtabPayeur.Text = CStr(ds.Tables(0).Rows(0)("EtabPayeur_Lib"))
            Else
                cboEtabPayeur.Value = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SelectLieuCompensation(ByVal sLibelleLieu As String)
        Try
            Dim ds As DataSet
            Dim sSQL As String = "  SELECT LieuCompens_Id "
            sSQL &= " FROM TSC_LieuCompens "
            ' The comparison is case-insensitive because both sides are upper-cased. The label is
            ' quoted with ToTxtBDD before it is concatenated.
            sSQL = sSQL & " WHERE UPPER(LieuCompens_Lib) = " & VELRELIA.Conversion.Convert.ToTxtBDD(sLibelleLieu.ToUpper())

            ds = New DataSet
            If Not Variables.BDD.ExecuteSelect(sSQL, "LieuCompens", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf ds.Tables(0).Rows.Count > 0 Then
                cboLieuCompens.Value = ds.Tables(0).Rows(0)("LieuCompens_Id")
            Else
                cboLieuCompens.Value = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists the distinct combinations of account, institution, drawer, clearing place and detail
    ''' used before for this jet (Jet type) or this host (all other types). The newest combination
    ''' comes first, based on the latest action time in each group. Details starting with "*" are
    ''' left out.
    ''' </summary>
    Private Sub SelectLastEncaiss()
        Dim ds As New DataSet
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim sSQL As String = " SELECT Compte_Lib, JournalEncaiss_Etab_Payeur, JournalEncaiss_Tireur, JournalEncaiss_Lieu_Compens, Journal_Detail, TSC_Journal.Compte_Id "
        sSQL &= " FROM TSC_JournalEncaiss"
        sSQL &= "   INNER JOIN TSC_Journal ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id"
        sSQL &= "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_id"
        If _TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.Jet Then
            sSQL = sSQL & " WHERE Jet_Id = " & CStr(_JetId)
        Else
            sSQL = sSQL & " WHERE Hote_Id = " & CStr(_HoteId)
        End If
        sSQL &= " AND substring(Journal_Detail from 1 for 1) <> '*'"
        sSQL &= " GROUP BY Compte_Lib, JournalEncaiss_Etab_Payeur, JournalEncaiss_Tireur, JournalEncaiss_Lieu_Compens, Journal_Detail, TSC_Journal.Compte_Id "
        sSQL &= " ORDER BY MAX(Journal_Date_Heure_Action) DESC "

        If Not Variables.BDD.ExecuteSelect(sSQL, "LastVente", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdLastEncaiss.DataSource = ds
            ModifGridLastEncaiss()
            ' The button, and so the panel, is available only when at least one earlier
            ' combination exists.
            cmdLastEncaiss.Enabled = ds.Tables(0).Rows.Count > 0
            ' Exactly one earlier combination is applied directly. With several, the user chooses
            ' from the panel when the bVisuLastEncaissEncaisser setting allows it; that setting
            ' defaults to True when absent. Otherwise, and when there are none, the payment fields
            ' are cleared.
            If ds.Tables(0).Rows.Count = 1 Then
                InitInfoEncaiss(grdLastEncaiss.Rows(grdLastEncaiss.Rows.Count - 1))
            ElseIf ds.Tables(0).Rows.Count > 1 Then
                If Variables.ConfigTS.Value("bVisuLastEncaissEncaisser", True) Then
                    pnlLastEncaiss.Visible = cmdLastEncaiss.Enabled
                    pnlLastEncaiss.BringToFront()
                Else
                    pnlLastEncaiss.Visible = False
                    cboEtabPayeur.Text = ""
                    cboLieuCompens.Text = ""
                    cboMoyPaiement.Value = Nothing
                    txtNumChq.Text = ""
                    txtDetail.Text = ""
                End If
            Else
                cboEtabPayeur.Text = ""
                cboLieuCompens.Text = ""
                cboMoyPaiement.Value = Nothing
                txtNumChq.Text = ""
                txtDetail.Text = ""
            End If
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Copies one earlier payment row into the entry fields. The drawer is matched to an existing
    ''' list item without regard to case, and is added and selected if no item matches. Any
    ''' exception stops the copy, leaving the fields already set.
    ''' </summary>
    Private Sub InitInfoEncaiss(ByVal urow As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Try
            Dim item As Infragistics.Win.ValueListItem
            Dim bTrouve As Boolean = False
            For Each item In cboTireur.Items
                If item.DisplayText.ToUpper = urow.Cells("JournalEncaiss_Tireur").Text.ToUpper Then
                    cboTireur.SelectedItem = item
                    bTrouve = True
                    Exit For
                End If
            Next
            If Not bTrouve Then
                cboTireur.Items.Add(urow.Cells("JournalEncaiss_Tireur").Value)
                cboTireur.SelectedIndex = cboTireur.Items.Count - 1
            End If

            cboEtabPayeur.Text = urow.Cells("JournalEncaiss_Etab_Payeur").Text
            cboLieuCompens.Text = urow.Cells("JournalEncaiss_Lieu_Compens").Text
            ' The account id from the row is used as the payment method value.
            cboMoyPaiement.Value = urow.Cells("Compte_Id").Text
            txtDetail.Text = urow.Cells("Journal_Detail").Text
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Compte_Id stays loaded for InitInfoEncaiss but is hidden. Captions use the same resource key
    ''' scheme as the entry grid.
    ''' </summary>
    Private Sub ModifGridLastEncaiss()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdLastEncaiss.Bands(0)
        band.Columns("Compte_Id").Hidden = True
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each col In band.Columns
            col.Header.Caption = rmLibelle.GetString("TS_Encaissement." & col.Key)
        Next
    End Sub

End Class
