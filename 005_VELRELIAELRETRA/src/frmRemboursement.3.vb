' Builds and shows the list of hosts with a positive credit balance to refund for the chosen
' period and establishment, and the payment accounts that can carry the refund. SelectListeHote
' runs two SQL queries into one DataSet: one row per host and claim, then one row per host,
' account and advance type. It links them by Hote_Id and binds them to grdHote as a parent band
' and a detail band. ModifGridHote then sets up the columns and fills in the editable refund
' amounts. CalculTotal adds up the detail amounts of the ticked hosts, and InitGridHote puts the
' grid, the total and the action buttons back to their starting state.
Imports infragistics.win
Imports infragistics.win.UltraWinGrid
Imports infragistics.win.ultrawineditors

Partial Public Class frmRemboursement
    Inherits VELRELIA.Forms.FormTS

#Region " Méthodes privées "

    ''' <summary>
    ''' Fills cboMoyPaiement with the payment-method accounts that are linked, through
    ''' TSC_CompteEtab, to the chosen establishment, or to any establishment in the user's allowed
    ''' list when none is chosen.
    ''' </summary>
    Private Sub SelectListeMoyPaiement()
        Dim sSelectMoyPaie As String
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        'on effectue un select sur la table TSC_MoyPaiement pour savoir les comptes de moyens de paiement possibles
        sSelectMoyPaie = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        sSelectMoyPaie &= " FROM TSC_MoyPaiement "
        sSelectMoyPaie &= "	INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        sSelectMoyPaie &= " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sSelectMoyPaie &= "               FROM TSC_CompteEtab "
        sSelectMoyPaie &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' An establishment value of 0 means no single establishment, so the EXISTS test accepts
        ' any of the establishments returned by GetListEtab instead.
        If Me.cboEtab.Value <> 0 Then
            sSelectMoyPaie &= "               AND TSC_CompteEtab.Etab_Id = " & Me.cboEtab.Value
        Else
            sSelectMoyPaie &= "               AND TSC_CompteEtab.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        End If
        sSelectMoyPaie &= "           ) "
        sSelectMoyPaie &= " ORDER BY Compte_Cpt_Affect "
        ' Each item's text joins the account label and its assigned account number, and items are
        ' sorted by that number.
        VELRELIA.Global.Controls.RempliCombo(sSelectMoyPaie, Me.cboMoyPaiement, "Compte_Id", "Lib")

        ' Set after every refill so that a choice made from an earlier list does not carry over.
        Me.cboMoyPaiement.Value = -1

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Nothing)
    End Sub

    ''' <summary>
    ''' Loads grdHote with two tables, "Hote" for the parent rows and "Compte" for the detail rows.
    ''' Both queries must apply the same filters so that every detail row has a parent with the same
    ''' Hote_Id.
    ''' </summary>
    Private Sub SelectListeHote()
        Dim sSelect, sChaineTypeAvance As String
        Dim ds As New DataSet
        Dim dr As DataRelation = Nothing

        sChaineTypeAvance = String.Empty
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Try
            ' Amounts are stored as whole hundredths: Solde is the formatted text and Solde_Num
            ' the raw sum. For example, credit 2500 and debit 1000 give Solde_Num 1500 and Solde
            ' 15.00, with D taking the locale's decimal separator.
            sSelect = "  SELECT DISTINCT H.Hote_Id, H.Hote_EleNom, H.Hote_ElePre, HoteRib_Rib_Principal, False::boolean As Doublon,"
            sSelect &= "	D.Division_Divcod, R.Regime_Lib, H.Hote_Mode, "
            sSelect &= " C.Creance_Id, C.Creance_Lib, TO_CHAR(FLOAT4(SUM(COALESCE(J.Journal_Mnt_Credit,0)-COALESCE(J.Journal_Mnt_Debit,0)))/100, '999990D99') AS Solde, "
            sSelect &= "	H.Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
            sSelect &= "	HR.HoteRib_Rib, HR.HoteRib_Iban, HR.HoteRib_Bic, HR.HoteRib_Titulaire, HR.HoteRib_Code_Paiement, EP.EtabPayeur_Lib, "
            sSelect &= " "
            sSelect &= "	H.Hote_Carte, "
            sSelect &= "	SUM(COALESCE(J.Journal_Mnt_Credit,0)-COALESCE(J.Journal_Mnt_Debit,0)) AS Solde_Num "
            sSelect &= " FROM ELRETRA_Creance AS C"
            sSelect &= " INNER JOIN TSF_Hote AS H ON H.Hote_Id = C.Hote_Id "
            sSelect &= " INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
            sSelect &= " INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
            sSelect &= "	LEFT JOIN TSF_Regime AS R ON H.Regime_Id = R.Regime_Id "
            sSelect &= "	LEFT JOIN TSF_Division AS D ON H.Division_Id = D.Division_Id "
            sSelect &= "	LEFT JOIN TSF_HoteInfos AS HI ON H.HoteInfos_Id = HI.HoteInfos_Id "
            ' Only the host's principal bank details are joined, so a host with more than one
            ' principal entry produces more than one row for the same claim.
            sSelect &= "	LEFT JOIN TSC_HoteRib AS HR ON (H.Hote_Id = HR.Hote_Id "
            sSelect &= "		AND HR.HoteRib_Rib_Principal) "
            sSelect &= "	LEFT JOIN TSC_EtabPayeur AS EP ON HR.EtabPayeur_Id = EP.EtabPayeur_Id "
            sSelect &= " WHERE C.Periode_Id = " & Me.cboPeriode.Value
            sSelect &= "   AND C.Etab_Id = " & Me.cboEtab.Value
            sSelect &= "   AND J.Journal_Acte <> " & 1018
            ' Leaves out hosts that already have a TSC_DiskTG entry for a claim of this
            ' establishment with Compte_Id -1, a claim and advance type set, and
            ' DiskTG_Prelevement false.
            sSelect &= "	AND H.Hote_Id NOT IN ("
            sSelect &= "		SELECT TSC_DiskTG.Hote_Id "
            sSelect &= "		FROM TSC_DiskTG "
            sSelect &= "			INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
            sSelect &= "		WHERE ELRETRA_Creance.Etab_Id = " & Me.cboEtab.Value & " "
            sSelect &= "			AND TSC_DiskTG.Compte_Id = -1 "
            sSelect &= "			AND TSC_DiskTG.Creance_Id IS NOT Null "
            sSelect &= "     AND TSC_DiskTG.TypeAvance_Id IS NOT NULL "
            sSelect &= "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
            sSelect &= "     AND H.Hote_Supprime = False "
            ' Unless the configuration asks to show them, hosts in a division flagged as outgoing
            ' are left out, while hosts with no division are kept.
            If VELRELIA.Global.Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                sSelect &= "	  AND (D.Division_Sortante = False "
                sSelect &= "		  OR H.Division_Id IS Null) "
            End If
            If filterHote.Checked AndAlso (filterHote.WhereValue.Length > 0) Then
                ' Keeps the filter's WHERE text from the 15th character on, dropping the first 14
                ' characters, and puts the TSF_Hote alias H in front of the rest.
                sSelect &= " AND H." & Mid(filterHote.WhereValue, 15)
            End If
            ' An empty advance-type grid adds the fixed condition TypeAvance_Id = -2. Otherwise
            ' the selected types are used, or every listed type when none is selected.
            If grdTypeAvance.Rows.Count = 0 Then
                sSelect &= "	AND JC.TypeAvance_Id = -2 "
            Else
                sChaineTypeAvance = grdTypeAvance.Valeur
                If sChaineTypeAvance = String.Empty Then
                    sChaineTypeAvance = grdTypeAvance.AllValeur
                End If
                sSelect &= " AND JC.TypeAvance_Id IN (" & sChaineTypeAvance & ") "
            End If
            sSelect &= " GROUP BY H.Hote_Id, H.Hote_EleNom, H.Hote_ElePre, HoteRib_Rib_Principal, Doublon,"
            sSelect &= "	D.Division_Divcod, R.Regime_Lib, H.Hote_Mode, H.Hote_Carte, H.Hote_Elecom, "
            sSelect &= "	HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
            sSelect &= "	HR.HoteRib_Rib, HR.HoteRib_Iban, HR.HoteRib_Bic, HR.HoteRib_Titulaire, HR.HoteRib_Code_Paiement, EP.EtabPayeur_Lib, "
            sSelect &= " C.Creance_Id, C.Creance_Lib "
            ' Only claims whose credit is greater than their debit are kept, so a zero or negative
            ' balance never appears.
            sSelect &= " HAVING SUM(COALESCE(J.Journal_Mnt_Credit,0)-COALESCE(J.Journal_Mnt_Debit,0)) > 0 "
            sSelect &= " ORDER BY H.Hote_EleNom, H.Hote_ElePre "
            ' On a query error the message is shown and the method stops before anything is bound
            ' to the grid.
            If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSelect, "Hote", ds) Then
                msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Detail rows split each host's balance by account and advance type. Mnt_A_Rembourser
            ' starts as the full balance in units, and Mnt_A_Rembourser_Num as the same value in
            ' hundredths.
            sSelect = "  SELECT DISTINCT H.Hote_Id, J.Compte_Id, "
            sSelect &= "	TA.TypeAvance_Id, TA.TypeAvance_Lib, "
            sSelect &= "	TO_CHAR(FLOAT4(SUM(COALESCE(J.Journal_Mnt_Credit,0)-COALESCE(J.Journal_Mnt_Debit,0)))/100, '999990D99') AS Solde, "
            sSelect &= "	SUM(COALESCE(J.Journal_Mnt_Credit,0)-COALESCE(J.Journal_Mnt_Debit,0)) AS Solde_Num, "
            sSelect &= " (FLOAT4(SUM(COALESCE(J.Journal_Mnt_Credit,0)-COALESCE(J.Journal_Mnt_Debit,0)))/100)::float8 AS Mnt_A_Rembourser, "
            sSelect &= "	SUM(COALESCE(J.Journal_Mnt_Credit,0)-COALESCE(J.Journal_Mnt_Debit,0)) AS Mnt_A_Rembourser_Num "
            sSelect &= " FROM TSC_Journal AS J "
            sSelect &= "	  INNER JOIN TSC_JournalCreance AS JC ON JC.Journal_Id = J.Journal_Id "
            sSelect &= "	  INNER JOIN ELRETRA_Creance AS C ON JC.Creance_Id = C.Creance_Id "
            sSelect &= "	  INNER JOIN TSF_Hote AS H ON H.Hote_Id = J.Hote_Id "
            sSelect &= "	  INNER JOIN ELRETRA_TypeAvance AS TA ON TA.TypeAvance_Id = JC.TypeAvance_Id "
            sSelect &= "	  LEFT JOIN TSF_Division ON H.Division_Id = TSF_Division.Division_Id "
            sSelect &= " WHERE C.Etab_Id = " & Me.cboEtab.Value & " "
            sSelect &= "   AND C.Periode_Id = " & Me.cboPeriode.Value
            sSelect &= "   AND J.Journal_Acte <> " & 1018
            sSelect &= "	AND H.Hote_Id NOT IN ("
            sSelect &= "		SELECT TSC_DiskTG.Hote_Id "
            sSelect &= "		FROM TSC_DiskTG "
            sSelect &= "	    INNER JOIN ELRETRA_Creance AS C ON TSC_DiskTG.Creance_Id = C.Creance_Id "
            sSelect &= "		WHERE C.Etab_Id = " & Me.cboEtab.Value & " "
            sSelect &= "			AND TSC_DiskTG.Compte_Id = -1 "
            sSelect &= "			AND TSC_DiskTG.Creance_Id IS NOT Null "
            sSelect &= "     AND TSC_DiskTG.TypeAvance_Id IS NOT NULL "
            sSelect &= "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
            sSelect &= "     AND H.Hote_Supprime = False "
            If VELRELIA.Global.Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                sSelect &= "	  AND (TSF_Division.Division_Sortante = False "
                sSelect &= "		  OR H.Division_Id IS Null) "
            End If
            If filterHote.Checked AndAlso (filterHote.WhereValue.Length > 0) Then
                sSelect &= " AND H." & Mid(filterHote.WhereValue, 15)
            End If
            If grdTypeAvance.Rows.Count = 0 Then
                sSelect &= "	AND JC.TypeAvance_Id = -2 "
            Else
                sChaineTypeAvance = grdTypeAvance.Valeur
                If sChaineTypeAvance = String.Empty Then
                    sChaineTypeAvance = grdTypeAvance.AllValeur
                End If
                sSelect &= "	AND JC.TypeAvance_Id IN (" & sChaineTypeAvance & ") "
            End If
            sSelect &= " GROUP BY H.Hote_Id, J.Compte_Id, TA.TypeAvance_Id, TA.TypeAvance_Lib "
            sSelect &= " HAVING SUM(COALESCE(J.Journal_Mnt_Credit,0)-COALESCE(J.Journal_Mnt_Debit,0)) > 0 "
            sSelect &= " ORDER BY Hote_Id, Compte_Id, TypeAvance_Id, TypeAvance_Lib "
            If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSelect, "Compte", ds) Then
                msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Ties parent rows to detail rows by Hote_Id. Adding the relation requires Hote_Id to
            ' be unique in the "Hote" table, which fails when a host has several rows.
            dr = New DataRelation("relA", ds.Tables("Hote").Columns("Hote_Id"), _
                ds.Tables("Compte").Columns("Hote_Id"))
            ds.Relations.Add(dr)

        Catch ex As Exception
            ' Recovery path: duplicate principal-bank-detail rows are removed and flagged, and the
            ' same relation is added again. If the failure happened before dr was built, or the
            ' relation still cannot be added, the inner handler shows the original error instead.
            Try
                RemoveDoublonRibPrincipal(ds.Tables("Hote"))
                ds.Relations.Clear()
                ds.Relations.Add(dr)

                MessageBox.Show("Erreur lors du remplissage de la liste des hôtes à rembourser." & vbCrLf & _
                    "Cela est généralement dû à un hôte ayant plusieurs IBAN principaux." & vbCrLf & vbCrLf & _
                    "Ces lignes apparaissent en rouge. " & vbCrLf & _
                    "Veuillez vérifier si les données bancaires sont correctes pour ces lignes." & vbCrLf & _
                    "Dans le cas contraire, placez vous sur la fiche dans l'onglet IBAN pour corriger le problème." & vbCrLf, _
                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex_rib As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try

        ' Painting is suspended while the grid is rebound. Sort columns are cleared so rows keep
        ' the query's order, by last name then first name. ModifGridHote must come after DataBind
        ' because it works on bands 0 and 1, which exist only once the data is bound.
        grdHote.BeginUpdate()
        grdHote.DataSource = ds
        grdHote.DataBind()
        grdHote.Bands(0).SortedColumns.Clear()
        grdHote.Bands(1).SortedColumns.Clear()
        ModifGridHote()
        grdHote.EndUpdate()
        StopTraitement()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Nothing)
    End Sub

    ''' <summary>
    ''' Sets up both bands after binding: captions, read-only and editable columns, hidden columns,
    ''' masks and widths. It then copies each parent row's balance into its refund amount. It may
    ''' run again on every reload, which is why unbound columns are removed first.
    ''' </summary>
    Private Sub ModifGridHote()
        Dim band As UltraGridBand = grdHote.Bands(0)
        Dim bandDetail As UltraGridBand = grdHote.Bands(1)
        Dim col As UltraGridColumn

        ' Removes the unbound columns added by an earlier call, so adding them again below does
        ' not create duplicate keys.
        band.Columns.ClearUnbound()
        bandDetail.Columns.ClearUnbound()

        ' The "Hote" query has no refund-amount columns, so they are added to the parent band as
        ' unbound columns. The detail band already gets them from the "Compte" query.
        band.Columns.Add("mnt_a_rembourser")
        band.Columns.Add("mnt_a_rembourser_num")

        ' Captions come from the resource file, using the form name and the column key. Every
        ' column is made read-only here, and the ones that may be edited are opened again below.
        For Each col In band.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            col.CellActivation = Activation.NoEdit
        Next

        For Each col In bandDetail.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            col.CellActivation = Activation.NoEdit
        Next

        ' The tick column is added after the caption loops, so it keeps an empty header. It is
        ' placed second, and only it and the refund amounts can be edited.
        band.Columns.Add("select", "")
        band.Columns("select").DataType = GetType(System.Boolean)
        band.Columns("select").Header.VisiblePosition = 1
        band.Columns("select").CellActivation = Activation.AllowEdit
        band.Columns("mnt_a_rembourser").CellActivation = Activation.AllowEdit
        bandDetail.Columns("mnt_a_rembourser").CellActivation = Activation.AllowEdit

        band.Columns("Hote_Id").Hidden = True
        band.Columns("Solde_Num").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("HoteInfos_Erenom").Hidden = True
        band.Columns("HoteInfos_Erepre").Hidden = True
        band.Columns("HoteInfos_Ereadr1").Hidden = True
        band.Columns("HoteInfos_Ereadr2").Hidden = True
        band.Columns("HoteInfos_Erecld").Hidden = True
        band.Columns("HoteInfos_Erelcom").Hidden = True
        band.Columns("Creance_Id").Hidden = True
        ' The parent-level refund amount is shown only when grdTypeAvance reports exactly one
        ' selected advance type. Otherwise the amount has to be entered per type in the detail
        ' rows.
        band.Columns("Mnt_A_Rembourser").Hidden = grdTypeAvance.NbSelect <> 1
        band.Columns("Mnt_A_Rembourser_Num").Hidden = True
        band.Columns("HoteRib_Rib_Principal").Hidden = True
        band.Columns("Doublon").Hidden = True
        bandDetail.Columns("Hote_Id").Hidden = True
        bandDetail.Columns("Compte_Id").Hidden = True
        bandDetail.Columns("TypeAvance_Id").Hidden = True
        bandDetail.Columns("Solde_Num").Hidden = True
        bandDetail.Columns("Mnt_A_Rembourser_Num").Hidden = True

        band.Columns("Hote_Mode").ValueList = VELRELIA.Global.Liste.ListeMode()
        band.Columns("Hote_Mode").Style = ColumnStyle.DropDownList
        band.Columns("Hote_Mode").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        band.Columns("Solde").CellAppearance.TextHAlign = HAlign.Right
        band.Columns("Mnt_A_Rembourser").CellAppearance.TextHAlign = HAlign.Right
        band.Columns("Mnt_A_Rembourser_Num").DataType = GetType(Integer)

        bandDetail.Columns("Solde").CellAppearance.TextHAlign = HAlign.Right
        bandDetail.Columns("Mnt_A_Rembourser").CellAppearance.TextHAlign = HAlign.Right

        ' The mask allows up to eight digits before the decimal point and two after it.
        ' IncludeLiterals keeps the decimal point in the value the cell holds.
        band.Columns("Mnt_A_Rembourser").MaskInput = "nnnnnnnn.nn"
        band.Columns("Mnt_A_Rembourser").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        band.Columns("Mnt_A_Rembourser").CellActivation = Activation.AllowEdit
        band.Columns("Mnt_A_Rembourser").CellAppearance.BackColor = System.Drawing.Color.LightGreen

        bandDetail.Columns("Mnt_A_Rembourser").MaskInput = "nnnnnnnn.nn"
        bandDetail.Columns("Mnt_A_Rembourser").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandDetail.Columns("Mnt_A_Rembourser").CellActivation = Activation.AllowEdit
        bandDetail.Columns("Mnt_A_Rembourser").CellAppearance.BackColor = System.Drawing.Color.LightGreen

        ' Places the refund amount right after the balance column.
        band.Columns("mnt_a_rembourser").Header.VisiblePosition = band.Columns("solde").Header.VisiblePosition + 1

        grdHote.RowSelectors = DefaultableBoolean.False
        Try

            Dim row As UltraGridRow
            ' Only parent rows are walked. Each starts with the full balance as the amount to
            ' refund, in both text and hundredths, and rows flagged by RemoveDoublonRibPrincipal
            ' are shown in red.
            For Each row In grdHote.Rows

                row.Cells("Mnt_A_Rembourser").Value = row.Cells("Solde").Value
                row.Cells("Mnt_A_Rembourser_Num").Value = row.Cells("Solde_Num").Value

                If CType(row.Cells("Doublon").Value, Boolean) = True Then
                    row.Appearance.ForeColor = System.Drawing.Color.Red
                End If

            Next
        Catch ex As Exception

        End Try

        grdHote.AllowColSizing = AllowColSizing.Free
        band.Columns("Select").MinWidth = 30
        band.Columns("Select").MaxWidth = 30
        band.Columns("Hote_EleNom").Width = 110
        band.Columns("Hote_ElePre").Width = 110
        band.Columns("Division_Divcod").Width = 70
        band.Columns("Regime_Lib").Width = 75
        band.Columns("Hote_Mode").Width = 75
        band.Columns("Creance_Lib").Width = 85
        band.Columns("Solde").Width = 70
        band.Columns("Mnt_A_Rembourser").Width = 120

        bandDetail.Columns("Solde").Width = 80
        bandDetail.Columns("TypeAvance_Lib").Width = 200
        bandDetail.Columns("Mnt_A_Rembourser").Width = 120

        grdHote.AutoFitStyle = AutoFitStyle.None
        ' Commits pending cell values to the DataSet before the grid is bound again.
        grdHote.UpdateData()
        grdHote.ColToSearch = "Hote_EleNom"
        grdHote.SetSelectColonne("Select")
        grdHote.DataBind()
        grdHote.Pyjama()
    End Sub

    ''' <summary>
    ''' Walks the table from the last row up, so removing a row never shifts the rows still to be
    ''' visited. When a row has the same Hote_Id as the row kept just before it and is a principal
    ''' entry, it is removed and the kept row gets Doublon = True. For example, rows 3 and 4 for
    ''' host 12 keep row 4 flagged and remove row 3. Only neighbouring rows are compared, and a row
    ''' that cannot be read is skipped.
    ''' </summary>
    Private Sub RemoveDoublonRibPrincipal(ByRef dt As DataTable)
        Dim intHote_IdPrec As Integer = 0
        Dim dr As DataRow = Nothing
        Dim drprec As DataRow = Nothing

        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            Try
                drprec = dt.Rows(i)
                If CType(drprec("Hote_Id"), Integer) = intHote_IdPrec AndAlso CType(drprec("HoteRib_Rib_Principal"), Boolean) Then
                    dr("Doublon") = True
                    dt.Rows.Remove(drprec)
                Else
                    intHote_IdPrec = CType(drprec("Hote_Id"), Integer)
                    dr = drprec
                End If
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Adds up Mnt_A_Rembourser_Num, in hundredths, for the detail rows of every ticked host,
    ''' leaving out detail rows hidden by a filter. Parent-level amounts are not counted. For
    ''' example, ticked details of 1500 and 250 give a total of 1750, which is converted for display
    ''' in txtTotalRemboursement.
    ''' </summary>
    Private Sub CalculTotal()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim total As Integer = 0

        For Each band In grdHote.Rows
            If CType(band.Cells("Select").Value, Boolean) Then
                For Each row In band.ChildBands(0).Rows
                    If Not row.IsFilteredOut Then
                        total += row.Cells("Mnt_A_Rembourser_Num").Value
                    End If
                Next
            End If
        Next

        Me.txtTotalRemboursement.Text = Conversion.Convert.AmountToDecimal(total)
    End Sub

    ''' <summary>
    ''' Returns the refund screen to its starting state. With RazGrille true the grid is emptied and
    ''' cmdAppliquer is shown, while false leaves the rows in place and hides cmdAppliquer. In both
    ''' cases the total goes back to zero, the execute and propagate buttons are disabled, and the
    ''' grid's selection count is reset.
    ''' </summary>
    Private Sub InitGridHote(ByVal RazGrille As Boolean)
        If RazGrille Then
            grdHote.Clear()
        End If
        cmdAppliquer.Visible = RazGrille
        Me.txtTotalRemboursement.Text = Conversion.Convert.AmountToDecimal(0)
        Me.cmdExecuter.Enabled = False

        cmdPropagerMontant.Enabled = False
        grdHote.NbSelect = 0
    End Sub

#End Region

End Class
