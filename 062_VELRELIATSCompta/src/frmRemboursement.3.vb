' Loads, shapes and totals the refund grid: hosts of the chosen establishment (parent band) with
' their accounts (child band). SelectListeHote runs two queries into one DataSet linked by
' Hote_Id, binds it to grdHote and then calls ModifGridHote. ModifGridHote adds computed balance
' and refund columns, fills them per account and per host, and hides rows whose balance is not
' positive. CalculTotal reads the checked hosts' visible child rows to show the refund total.
' InitGridHote puts the total and the action buttons back to their starting state.
Imports VELRELIA.[Global]

Partial Public Class frmRemboursement
    Inherits Forms.FormTS

    ''' <summary>
    ''' Builds the "Hote" parent table and the "Compte" child table from the same filters
    ''' (establishment, hosts not deleted, DiskTG exclusion, optional exiting divisions, host
    ''' filter, account list). If either query fails, it jumps past binding so only the cursor is
    ''' restored.
    ''' </summary>
    Private Sub SelectListeHote()
        Dim DSListeHote As New DataSet
        Dim RequeteListeHote As String
        Dim ListeCompteID As String = String.Empty
        ' Declared outside the Try so the Catch block can add the same relation again after
        ' removing duplicate rows.
        Dim relA As DataRelation = Nothing   'permet de créer une relation entre la table A et la table B

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Try
            'récupération de la liste des hotes à rembourser
            RequeteListeHote = " SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, HoteRib_Rib_Principal, False::boolean As Doublon,"

            RequeteListeHote += "	TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom, "
            RequeteListeHote += "	HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
            RequeteListeHote += "	TSC_HoteRib.HoteRib_Rib, TSC_HoteRib.HoteRib_Iban, TSC_HoteRib.HoteRib_Bic, TSC_HoteRib.HoteRib_Titulaire, TSC_HoteRib.HoteRib_Code_Paiement, TSC_EtabPayeur.EtabPayeur_Lib "

            RequeteListeHote += " FROM TSF_Hote "
            RequeteListeHote += "	INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
            RequeteListeHote += "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            RequeteListeHote += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            RequeteListeHote += "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
            ' Only the principal RIB is joined, so each host should give one row. A host with
            ' several principal RIBs gives several rows, because DISTINCT cannot merge rows whose
            ' bank columns differ.
            RequeteListeHote += "	LEFT JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id "
            RequeteListeHote += "		AND TSC_HoteRib.HoteRib_Rib_Principal) "
            RequeteListeHote += "	LEFT JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_EtabPayeur.EtabPayeur_Id "
            RequeteListeHote &= " WHERE TSF_Hote.Etab_Id = " & cboEtab.Value & " "
            ' Hosts that already have a TSC_DiskTG line for account -1, with no deposit, no claim
            ' and no direct debit, are left out of the list.
            RequeteListeHote += "	AND TSF_Hote.Hote_Id NOT IN ("
            RequeteListeHote += "		SELECT TSC_DiskTG.Hote_Id "
            RequeteListeHote += "		FROM TSC_DiskTG "
            RequeteListeHote += "			LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
            RequeteListeHote &= "		WHERE Etab_Id = " & cboEtab.Value & " "
            RequeteListeHote += "			AND TSC_DiskTG.Compte_Id = -1 "
            RequeteListeHote += "			AND TSC_DiskTG.Caution_Id IS Null "
            RequeteListeHote += "			AND TSC_DiskTG.Creance_Id IS Null "
            RequeteListeHote += "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
            RequeteListeHote += " AND TSF_Hote.Hote_Supprime = False "

            ' Unless the configuration allows it, hosts in an exiting division are hidden. Hosts
            ' with no division are kept because the LEFT JOIN gives NULL for Division_Sortante.
            If Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                RequeteListeHote += "	AND (TSF_Division.Division_Sortante = False "
                RequeteListeHote += "		OR TSF_Hote.Division_Id IS Null) "
            End If

            ' WhereValue is appended as is, so it must start with its own AND.
            If filterHote.Checked AndAlso filterHote.WhereValue.Length > 0 Then
                RequeteListeHote += filterHote.WhereValue
            End If

            ' With an empty account grid, the query keeps only journal lines on account -1.
            If grdCompte.Rows.Count = 0 Then
                RequeteListeHote += "	AND TSC_Journal.Compte_Id = -1 "
            Else
                ' The selected account ids are used, or every account in the grid when none is
                ' selected. The string goes inside IN (...), so it must be a comma-separated id
                ' list.
                ListeCompteID = grdCompte.Valeur
                If ListeCompteID = String.Empty Then
                    ListeCompteID = grdCompte.AllValeur
                End If

                RequeteListeHote &= " AND TSC_Journal.Compte_Id IN (" & ListeCompteID & ") "
            End If

            RequeteListeHote += "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

            ' Loads the parent table "Hote"; the second query below goes into the same DataSet.
            If Variables.BDD.ExecuteSelect(RequeteListeHote, "Hote", DSListeHote) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo PasDHote
            End If

            ' The outer query groups by host and account so that each pair gives a single child
            ' row. Several TSC_CptAffect rows for one account are merged into one text value
            ' instead of repeating the account.
            RequeteListeHote = " SELECT DISTINCT Hote_Id, Compte_Id, Compte_Lib, Group_Concat(CptAffect_Application::text) As CptAffect_Application "
            RequeteListeHote += " FROM ("

            RequeteListeHote += "SELECT DISTINCT TSF_Hote.Hote_Id, TSC_Journal.Compte_Id, "
            RequeteListeHote += "	(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, CptAffect_Application "
            RequeteListeHote += "FROM TSF_Hote "
            RequeteListeHote += "	INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
            RequeteListeHote += "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
            RequeteListeHote += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            RequeteListeHote += "	LEFT JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
            RequeteListeHote &= "WHERE TSF_Hote.Etab_Id = " & cboEtab.Value & " "
            ' Unlike the parent query, journal lines linked to a deposit are excluded here. A host
            ' may therefore have no child rows; its total then stays 0 and the Solde_Num > 0
            ' filter hides it.
            RequeteListeHote += "	AND TSC_Journal.Caution_Id Is Null "
            RequeteListeHote += "	AND TSF_Hote.Hote_Id NOT IN ("
            RequeteListeHote += "		SELECT TSC_DiskTG.Hote_Id "
            RequeteListeHote += "		FROM TSC_DiskTG "
            RequeteListeHote += "			LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
            RequeteListeHote &= "		WHERE Etab_Id = " & cboEtab.Value & " "
            RequeteListeHote += "			AND TSC_DiskTG.Compte_Id = -1 "
            RequeteListeHote += "			AND TSC_DiskTG.Caution_Id IS Null "
            RequeteListeHote += "			AND TSC_DiskTG.Creance_Id IS Null "
            RequeteListeHote += "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
            RequeteListeHote += " AND TSF_Hote.Hote_Supprime = False "

            If Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                RequeteListeHote += "	AND (TSF_Division.Division_Sortante = False "
                RequeteListeHote += "		OR TSF_Hote.Division_Id IS Null) "
            End If

            If filterHote.Checked AndAlso filterHote.WhereValue.Length > 0 Then
                RequeteListeHote += filterHote.WhereValue
            End If

            If grdCompte.Rows.Count = 0 Then
                RequeteListeHote += "	AND TSC_Journal.Compte_Id = -1 "
            Else
                ListeCompteID = grdCompte.Valeur
                If ListeCompteID = String.Empty Then
                    ListeCompteID = grdCompte.AllValeur
                End If

                RequeteListeHote &= "	AND TSC_Journal.Compte_Id IN (" & ListeCompteID & ") "
            End If
            ' A subquery in FROM must have an alias, hence MaRequete.
            RequeteListeHote += " ) AS MaRequete"
            RequeteListeHote += " GROUP BY Hote_Id, Compte_Id, Compte_Lib "

            RequeteListeHote += " ORDER BY Compte_Lib "

            If Variables.BDD.ExecuteSelect(RequeteListeHote, "Compte", DSListeHote) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo PasDHote
            End If

            ' The relation makes Compte the child band of Hote in the grid. By default a
            ' DataRelation puts a unique constraint on the parent column, so a duplicated Hote_Id
            ' in "Hote" (for example host 12 with two principal RIBs) throws here.
            relA = New DataRelation("relA", DSListeHote.Tables.Item("Hote").Columns.Item("Hote_Id"), DSListeHote.Tables.Item("Compte").Columns.Item("Hote_Id"))
            DSListeHote.Relations.Add(relA)     'on crée au sein du data set la relation
        Catch ex1 As Exception
            Try
                ' Duplicate host rows are removed before the relation is added again. If this
                ' retry also fails, the first error's message is shown instead.
                Me.RemoveDoublonRibPrincipal(DSListeHote.Tables("Hote"))
                DSListeHote.Relations.Clear() 'l'erreur vient peut-être du fait que l'hote a plusieur iban principaux
                DSListeHote.Relations.Add(relA) 'on rajoute la relation
                MessageBox.Show("Erreur lors du remplissage de la liste des hôtes à rembourser." & vbCrLf & _
                                "Cela est généralement dû à un hôte ayant plusieurs IBAN principaux." & vbCrLf & vbCrLf & _
                                "Ces lignes apparaissent en rouge. " & vbCrLf & _
                                "Veuillez vérifier si les données bancaires sont correctes pour ces lignes." & vbCrLf & _
                                "Dans le cas contraire, placez vous sur la fiche dans l'onglet Configuration/IBAN pour corriger le problème." & vbCrLf _
                                , Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex2 As Exception
                MessageBox.Show(ex1.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try
        ' Painting is held off until binding and the column changes in ModifGridHote are done.
        grdHote.BeginUpdate()
        grdHote.DataSource = DSListeHote
        grdHote.DataBind()
        ' Clearing the sorted columns in both bands shows the rows in the order the queries
        ' returned them (name, then account label).
        grdHote.Bands(0).SortedColumns.Clear()
        grdHote.Bands(1).SortedColumns.Clear()


        ' Must run after DataBind because it reads Bands(0) and Bands(1), which exist only once
        ' the related tables are bound.
        Me.ModifGridHote()

        grdHote.EndUpdate()

        Me.StopTraitement()
PasDHote:

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Can run more than once on the same grid, so the unbound columns from a previous call are
    ''' cleared before they are added again.
    ''' </summary>
    Private Sub ModifGridHote()
        Dim bandeHote As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(0)
        Dim bandeCompte As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(1)
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim totalSelected As Decimal
        Dim r1, r2 As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim iterator1 As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim iterator2 As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim montantTotalCompte, montantRemboursementHote As Integer

        ' Without this, adding "solde" and the other columns a second time would give duplicate
        ' keys.
        bandeHote.Columns.ClearUnbound()
        bandeCompte.Columns.ClearUnbound()
        'on rajoute des colonnes de données
        bandeHote.Columns.Add("solde")
        bandeHote.Columns.Add("solde_num")
        bandeHote.Columns.Add("mnt_a_rembourser")
        bandeHote.Columns.Add("mnt_a_rembourser_num")

        bandeCompte.Columns.Add("solde")
        bandeCompte.Columns.Add("solde_num")
        bandeCompte.Columns.Add("mnt_a_rembourser")
        bandeCompte.Columns.Add("mnt_a_rembourser_num")

        ' Every column so far gets a caption from the resource key "FormName.ColumnKey" and is
        ' made read-only. Columns that must be editable are changed after this loop, so this order
        ' has to be kept.
        For Each column In bandeHote.Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Next

        For Each column In bandeCompte.Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Next

        'on rajoute la colone select
        bandeHote.Columns.Add("select", "")
        bandeHote.Columns.Item("select").DataType = GetType(Boolean)
        bandeHote.Columns.Item("select").Header.VisiblePosition = 1
        bandeHote.Columns.Item("select").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        bandeHote.Columns.Item("select").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

        bandeHote.Columns("mnt_a_rembourser").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        bandeCompte.Columns("mnt_a_rembourser").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

        bandeHote.Columns("Hote_Id").Hidden = True
        bandeHote.Columns("Solde_Num").Hidden = True
        bandeHote.Columns("Hote_Elecom").Hidden = True
        bandeHote.Columns("HoteInfos_Erenom").Hidden = True
        bandeHote.Columns("HoteInfos_Erepre").Hidden = True
        bandeHote.Columns("HoteInfos_Ereadr1").Hidden = True
        bandeHote.Columns("HoteInfos_Ereadr2").Hidden = True
        bandeHote.Columns("HoteInfos_Erecld").Hidden = True
        bandeHote.Columns("HoteInfos_Erelcom").Hidden = True
        ' The host-level amount to refund is shown only when exactly one account is selected in
        ' grdCompte.
        bandeHote.Columns("Mnt_A_Rembourser").Hidden = (grdCompte.NbSelect <> 1)
        bandeHote.Columns("Mnt_A_Rembourser_Num").Hidden = True
        bandeHote.Columns("HoteRib_Rib_Principal").Hidden = True
        bandeHote.Columns("Doublon").Hidden = True

        bandeCompte.Columns("Hote_Id").Hidden = True
        bandeCompte.Columns("Compte_Id").Hidden = True
        bandeCompte.Columns("Solde_Num").Hidden = True
        bandeCompte.Columns("Mnt_A_Rembourser_Num").Hidden = True
        bandeCompte.Columns("CptAffect_Application").Hidden = True

        bandeHote.Columns("Hote_Mode").ValueList = Liste.ListeMode()
        bandeHote.Columns("Hote_Mode").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bandeHote.Columns("Hote_Mode").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        bandeHote.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ' The *_Num columns are typed Integer so the "> 0" filters below compare numbers, not
        ' text.
        bandeHote.Columns("Solde_Num").DataType = GetType(Integer)
        bandeHote.Columns("Mnt_A_Rembourser").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandeHote.Columns("Mnt_A_Rembourser_Num").DataType = GetType(Integer)
        bandeCompte.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandeCompte.Columns("Solde_Num").DataType = GetType(Integer)
        bandeCompte.Columns("Mnt_A_Rembourser").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandeCompte.Columns("Mnt_A_Rembourser_Num").DataType = GetType(Integer)

        ' Input allows up to five integer digits and two decimals. Literals are kept in the cell
        ' value.
        bandeHote.Columns("Mnt_A_Rembourser").MaskInput = "nnnnn.nn"
        bandeHote.Columns("Mnt_A_Rembourser").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandeHote.Columns("Mnt_A_Rembourser").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        bandeHote.Columns("Mnt_A_Rembourser").CellAppearance.BackColor = System.Drawing.Color.LightGreen

        bandeCompte.Columns("Mnt_A_Rembourser").MaskInput = "nnnnn.nn"
        bandeCompte.Columns("Mnt_A_Rembourser").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandeCompte.Columns("Mnt_A_Rembourser").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        bandeCompte.Columns("Mnt_A_Rembourser").CellAppearance.BackColor = System.Drawing.Color.LightGreen

        bandeHote.Columns("Solde").Header.VisiblePosition = 8
        ' Places the refund column just after the balance column.
        bandeHote.Columns("mnt_a_rembourser").Header.VisiblePosition = bandeHote.Columns("solde").Header.VisiblePosition + 1

        grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        grdHote.ProgressBar.Visible = True

        Try
            ' For each host, the balance of each account is read and the positive balances are
            ' added up. For example, child balances 1500 and -300 give a host Solde_Num of 1500.
            ' The -300 row is later hidden by the filter.
            iterator1 = grdHote.Rows.GetEnumerator()
            While iterator1.MoveNext()
                r1 = iterator1.Current
                montantTotalCompte = 0
                montantRemboursementHote = 0

                iterator2 = r1.ChildBands(0).Rows.GetEnumerator()
                While iterator2.MoveNext()
                    r2 = iterator2.Current

                    ' Balances are handled as integers. AmountToDecimal gives the displayed value,
                    ' and the *_Num cells keep the raw integer that the filters and CalculTotal
                    ' use.
                    montantTotalCompte = Journal.GetSoldeCompte(CInt(r2.Cells("Compte_Id").Value), CInt(r2.Cells("Hote_Id").Value))
                    r2.Cells("Solde").Value = Conversion.Convert.AmountToDecimal(montantTotalCompte)
                    r2.Cells("Solde_Num").Value = montantTotalCompte

                    ' By default, the amount to refund for an account is its full balance.
                    r2.Cells("Mnt_A_Rembourser").Value = r2.Cells("Solde").Value
                    r2.Cells("Mnt_A_Rembourser_Num").Value = montantTotalCompte

                    ' Negative or zero balances are not added to the host total.
                    If montantTotalCompte > 0 Then
                        montantRemboursementHote += montantTotalCompte
                    End If

                End While
                r1.Cells("Solde").Value = Conversion.Convert.AmountToDecimal(montantRemboursementHote)
                r1.Cells("Solde_Num").Value = montantRemboursementHote

                r1.Cells("Mnt_A_Rembourser").Value = Conversion.Convert.AmountToDecimal(montantRemboursementHote)
                r1.Cells("Mnt_A_Rembourser_Num").Value = montantRemboursementHote

                ' Highlights the host rows marked as duplicate principal-RIB rows.
                If CBool(r1.Cells("Doublon").Value) = True Then
                    r1.Appearance.ForeColor = System.Drawing.Color.Red
                End If


                ' Each host row moves the bar forward by 100 / row count. With 8 hosts that is
                ' 12.5 per row, reaching 100 on the last one.
                totalSelected += 100 / grdHote.Rows.Count
                grdHote.ProgressBar.Position = totalSelected
                grdHote.ProgressBar.LabelMessage = totalSelected.ToString("0.0") & "%"
            End While
        Catch ex As Exception

        End Try

        ' Reached even when the loop has stopped on an exception. In that case the rows not
        ' reached keep their amount cells empty.
        grdHote.ProgressBar.Visible = False
        grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        bandeHote.Columns("Select").MinWidth = 30
        bandeHote.Columns("Select").MaxWidth = 30
        bandeHote.Columns("Hote_EleNom").Width = 110
        bandeHote.Columns("Hote_ElePre").Width = 110
        bandeHote.Columns("Division_Divcod").Width = 70
        bandeHote.Columns("Regime_Lib").Width = 75
        bandeHote.Columns("Hote_Mode").Width = 75
        bandeHote.Columns("Hote_Carte").Width = 50
        bandeHote.Columns("Solde").Width = 70
        bandeHote.Columns("Mnt_A_Rembourser").Width = 120
        bandeCompte.Columns("Solde").Width = 80
        bandeCompte.Columns("Compte_Lib").Width = 200
        bandeCompte.Columns("Mnt_A_Rembourser").Width = 120

        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        ' Commits the computed cell values before the filters are applied.
        grdHote.UpdateData()

        ' Child accounts with a balance of 0 or less are hidden, and so are hosts whose positive
        ' total is 0.
        bandeCompte.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        bandeCompte.ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThan, 0)

        bandeHote.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        bandeHote.ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThan, 0)

        grdHote.ColToSearch = "Hote_EleNom"
        grdHote.SetSelectColonne("Select")

        ' Binds again after the filters and computed values are in place. Row selectors and
        ' extended selection are then turned back on for the host band.
        grdHote.DataBind()
        bandeHote.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        bandeHote.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

        grdHote.Pyjama()
    End Sub

    ''' <summary>
    ''' Adds up the amounts to refund for the visible accounts of every checked host and shows the
    ''' result in txtTotalRemboursement. It uses the per-account values, so edits in the child rows
    ''' count. For example, a checked host with visible rows of 1500 and 2000 adds 3500.
    ''' </summary>
    Private Sub CalculTotal()
        Dim r1, r2 As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim montantTotalSelection As Integer = 0
        For Each r1 In grdHote.Rows
            If CBool(r1.Cells("Select").Value) = True Then
                For Each r2 In r1.ChildBands(0).Rows
                    ' Accounts hidden by the balance filter are excluded even when their host is
                    ' checked.
                    If r2.IsFilteredOut = False Then
                        montantTotalSelection += r2.Cells("Mnt_A_Rembourser_Num").Value
                    End If
                Next
            End If
        Next
        txtTotalRemboursement.Text = Conversion.Convert.AmountToDecimal(montantTotalSelection)
    End Sub

    ''' <summary>
    ''' Puts the total and the action buttons back to their starting state. If RazGrille is True,
    ''' the grid is also emptied and the apply button is shown. If it is False, the grid data is
    ''' kept and the apply button is hidden.
    ''' </summary>
    Private Sub InitGridHote(ByVal RazGrille As Boolean)
        If RazGrille = True Then
            grdHote.Clear()
        End If
        cmdAppliquer.Visible = RazGrille
        ' The total restarts at zero, and execute and propagate stay disabled until a selection is
        ' made again.
        txtTotalRemboursement.Text = Conversion.Convert.AmountToDecimal("0")
        cmdExecuter.Enabled = False
        cmdPropagerMontant.Enabled = False
        grdHote.NbSelect = 0
    End Sub

End Class
