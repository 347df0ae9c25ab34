' Builds the consumption section of a balance screen. SelectBalanceConso sums journal debits for
' five act types over the chosen period and establishment, grouped by act and by whether an aid is
' attached, then binds the result to grdBalanceConso. ModifGridBalanceConso then formats that
' grid, fills the passage-count columns from separate counting routines, appends a totals row and
' sorts columns into two header groups. It reads rows and casts DataSource to a DataSet, so it
' must run right after a DataSet has been bound. ChargeFeuille resets the tab tags, selects the
' Balance tab and loads it before showing the form.
Imports VELRELIA.TSCompta.Compta
Imports VELRELIA.TSCompta.Controle
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global

Partial Public Class frmBalance
    Inherits FormTS

#Region "Balance Conso"

#Region "Chargement de la BalanceConso"

    ''' <summary>
    ''' Rebuilds the consumption grid from scratch: clears it, builds one SQL query, runs it unless
    ''' processing was cancelled, binds the result and hands formatting to ModifGridBalanceConso.
    ''' The hourglass cursor set here is restored at the end on every path.
    ''' </summary>
    Private Sub SelectBalanceConso()
        Dim strSQL As String = ""
        Dim dsListeBalanceConso As New DataSet

        grdBalanceConso.Clear()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' Each result row is one (act, aid present) pair, so an act can yield two rows. AvecAide
        ' keeps that flag so the grid code can tell aid rows from others.
        strSQL = "  SELECT Journal_Acte, (Aide_Id IS NOT Null)::boolean AS AvecAide, "
        strSQL += " ("
        strSQL += " CASE Journal_Acte"
        ' Labels come from the resource manager and are embedded as SQL string literals, so each
        ' single quote is doubled to keep the literal valid, e.g. l'accès becomes 'l''accès'.
        strSQL += "   WHEN " & Acte.AvantEntree & " THEN '" & Replace(rmActe.GetString(Acte.AvantEntree), "'", "''") & "' "
        strSQL += "   WHEN " & Acte.ApresSortie & " THEN '" & Replace(rmActe.GetString(Acte.ApresSortie), "'", "''") & "' "
        strSQL += "   WHEN " & Acte.PhotocopieAutomatique & " THEN '" & Replace(rmActe.GetString(Acte.PhotocopieAutomatique), "'", "''") & "' "
        strSQL += "   WHEN " & Acte.DoucheSortie & " THEN '" & Replace(rmActe.GetString(Acte.DoucheSortie), "'", "''") & "' "
        strSQL += "   WHEN " & Acte.EntreeHebergement & " THEN '" & Replace(rmActe.GetString(Acte.EntreeHebergement), "'", "''") & "' "
        strSQL += " END "
        strSQL += " || "
        ' A suffix is appended to the act label. Rows with an aid always get one; rows without an
        ' aid get one only when ListAppli(4) is active, otherwise an empty string. The CASE on
        ' Journal_Acte has no ELSE, but the WHERE clause limits rows to the same five acts, so the
        ' label is not null.
        strSQL += " CASE Aide_Id IS NOT Null"
        strSQL += "   WHEN TRUE THEN ' - Aides uniquement' "
        strSQL &= "   WHEN FALSE THEN " & IIf(Variables.ListAppli(4).IsActivate, "' - sans les Aides'", "''")
        strSQL += " END ) AS Journal_Acte_Lib, "
        ' Conditional sum: CASE without ELSE yields NULL for other host types, SUM skips NULLs,
        ' and COALESCE turns an all-NULL group into 0. Amounts are stored in hundredths, so debits
        ' of 250 and 1000 for pupils give 12.5.
        strSQL &= " (COALESCE(SUM(CASE Hote_Elecom = " & TypeHote.Eleve & " WHEN True THEN Journal_Mnt_Debit END),0)::float8/100) AS MntConsoElv, "
        strSQL &= " (COALESCE(SUM(CASE Hote_Elecom = " & TypeHote.Commensal & " WHEN True THEN Journal_Mnt_Debit END),0)::float8/100) AS MntConsoCom, "
        strSQL &= " (COALESCE(SUM(CASE Hote_Elecom = " & TypeHote.Stagiaire & " WHEN True THEN Journal_Mnt_Debit END),0)::float8/100) AS MntConsoStg, "
        ' The card column keys on a non-null Jet_Id rather than on host type. The total on the
        ' next line sums every debit in the group on its own, not by adding the four columns.
        strSQL += " (COALESCE(SUM(CASE TSC_Journal.Jet_Id IS NOT Null WHEN True THEN Journal_Mnt_Debit END),0)::float8/100) AS MntConsoJet, "
        strSQL += " (COALESCE(SUM(Journal_Mnt_Debit),0)::float8/100) AS MntConsoTot, "
        ' Typed null placeholders make the grid create the passage columns. Their values are
        ' filled in later, row by row, in ModifGridBalanceConso.
        strSQL += " Null::int8 AS NbPassagesElv, Null::int8 AS NbPassagesCom, Null::int8 AS NbPassagesStg, Null::int8 AS NbPassagesJet, Null::int8 AS NbPassagesTot "
        strSQL += " FROM TSC_Journal "
        ' LEFT JOINs keep journal lines that have no host or no card, so the establishment filter
        ' below accepts a line when either its host or its card distributor matches.
        strSQL += "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strSQL += "   LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        strSQL += "   LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
        ' Half-open range: the start is inclusive and the end is the day after DateFin, exclusive.
        ' For a period of the 1st to the 31st, every time on the 31st is included and nothing from
        ' the next day.
        strSQL &= " WHERE Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeBalance.DateDebut.ToShortDateString)
        strSQL &= "   AND Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString)
        strSQL &= "   AND Journal_Acte IN (" & Acte.AvantEntree & ", " & Acte.ApresSortie & ", " & Acte.PhotocopieAutomatique & ", " & Acte.DoucheSortie & ", " & Acte.EntreeHebergement & ") "
        strSQL += "   AND ( "
        ' A value of 0 in cboEtab selects every establishment returned by
        ' Autorisation.GetListEtab. Otherwise only the chosen one is kept.
        If cboEtab.Value <> 0 Then
            strSQL &= "         TSF_Hote.Etab_Id = " & CInt(cboEtab.Value)
            strSQL += "         OR "
            strSQL &= "         TSF_JetDistrib.Etab_Id = " & CInt(cboEtab.Value)
        Else
            strSQL &= "         TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            strSQL += "         OR "
            strSQL &= "         TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        strSQL += "       ) "
        ' The ORDER BY uses the AvecAide alias, so within each act the row without an aid (false)
        ' sorts before the aid row.
        strSQL += " GROUP BY Journal_Acte, (Aide_Id IS NOT Null) "
        strSQL += " ORDER BY Journal_Acte, AvecAide "

        ' Execution reelle
        If Not TraitementAnnule Then
            ' TraitementAnnule is checked before and after the query, so a cancel during execution
            ' skips binding. A database failure only shows the error message and leaves the grid
            ' cleared.
            If Not Variables.BDD.ExecuteSelect(strSQL, "BalanceConso", dsListeBalanceConso) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ElseIf Not TraitementAnnule Then
                ' Remplissage du grid
                grdBalanceConso.BeginUpdate()
                ' Binding the whole DataSet matters because ModifGridBalanceConso casts DataSource
                ' back to DataSet.
                grdBalanceConso.DataSource = dsListeBalanceConso
                grdBalanceConso.DataBind()
                ModifGridBalanceConso()
                grdBalanceConso.EndUpdate()
            End If
        End If
        ' Reached whether the query ran, failed or was cancelled.
        StopTraitement()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
#End Region

#Region "Mise en forme du grid"
    ''' <summary>
    ''' Formats the bound grid and completes its data. It sets captions, widths and masks, computes
    ''' passage counts per host type, accumulates totals, appends a pinned totals row when there are
    ''' several rows, hides unused trainee or card columns and creates the header groups once.
    ''' </summary>
    Private Sub ModifGridBalanceConso()
        Dim ugb As Infragistics.Win.UltraWinGrid.UltraGridBand = grdBalanceConso.Bands(0)

        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In ugb.Columns
            ' Captions are looked up as form name plus column key. The key comparisons are
            ' lowercased, so they do not depend on the case the database returns.
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
            If column.Key.ToLower = "solde_avant" Then
                column.Header.Caption &= " " & tsPeriodeBalance.DateDebut.ToShortDateString
            End If
            If column.Key.ToLower = "solde_apres" Then
                column.Header.Caption &= " " & tsPeriodeBalance.DateFin.ToShortDateString
            End If
        Next

        ' Hidden rather than removed, because the loop below still reads Journal_Acte and
        ' AvecAide.
        ugb.Columns("Journal_Acte").Hidden = True
        ugb.Columns("AvecAide").Hidden = True
        ugb.Columns("Journal_Acte_Lib").Width = 150
        ugb.Columns("MntConsoElv").Width = 80
        ugb.Columns("MntConsoCom").Width = 80
        ugb.Columns("MntConsoStg").Width = 80
        ugb.Columns("MntConsoJet").Width = 80
        ugb.Columns("MntConsoTot").Width = 80
        ugb.Columns("NbPassagesElv").Width = 80
        ugb.Columns("NbPassagesCom").Width = 80
        ugb.Columns("NbPassagesStg").Width = 80
        ugb.Columns("NbPassagesJet").Width = 80
        ugb.Columns("NbPassagesTot").Width = 80

        ugb.Columns("MntConsoElv").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("MntConsoCom").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("MntConsoStg").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("MntConsoJet").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("MntConsoTot").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("NbPassagesElv").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("NbPassagesCom").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("NbPassagesStg").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("NbPassagesJet").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ugb.Columns("NbPassagesTot").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ugb.Columns("MntConsoElv").MaskInput = "-nnnnnnnnnn.nn"
        ugb.Columns("MntConsoCom").MaskInput = "-nnnnnnnnnn.nn"
        ugb.Columns("MntConsoStg").MaskInput = "-nnnnnnnnnn.nn"
        ugb.Columns("MntConsoJet").MaskInput = "-nnnnnnnnnn.nn"
        ugb.Columns("MntConsoTot").MaskInput = "-nnnnnnnnnn.nn"
        ugb.Columns("MntConsoTot").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        ugb.Columns("MntConsoTot").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        ugb.Columns("NbPassagesTot").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        ugb.Columns("NbPassagesTot").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

        Dim mntConsoElv, mntConsoCom, mntConsoStg, mntConsoJet, mntConsoTot As Decimal
        Dim nbPassElv, nbPassCom, nbPassStg, nbPassJet As Integer
        Dim totPassElv, totPassCom, totPassStg, totPassJet, totPassTot As Integer
        ' Amounts are accumulated from every row, aid rows included. Passage counts are computed
        ' only for rows without an aid, because the counting routines take no aid flag; filling
        ' both rows of an act would count its passages twice in the totals. Aid rows keep null
        ' passage cells.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdBalanceConso.Rows
            mntConsoElv += row.Cells("MntConsoElv").Value
            mntConsoCom += row.Cells("MntConsoCom").Value
            mntConsoStg += row.Cells("MntConsoStg").Value
            mntConsoJet += row.Cells("MntConsoJet").Value
            mntConsoTot += row.Cells("MntConsoTot").Value

            If row.Cells("AvecAide").Value = False Then
                ' Each act gets its counts from its own source: restaurant counts for before-entry
                ' and after-exit, photocopy quantities for photocopies, access counts for lodging
                ' entry. Showers get zero throughout, and card counts exist only for the
                ' restaurant acts.
                Select Case CType(row.Cells("Journal_Acte").Value, Acte)
                    Case Acte.AvantEntree
                        ' The same half-open date bounds as the SQL query are passed, together
                        ' with the raw establishment value.
                        nbPassElv = Resto.GetNbPassages(Acte.AvantEntree, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Eleve, cboEtab.Value)
                        nbPassCom = Resto.GetNbPassages(Acte.AvantEntree, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Commensal, cboEtab.Value)
                        nbPassStg = Resto.GetNbPassages(Acte.AvantEntree, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Stagiaire, cboEtab.Value)
                        nbPassJet = CarteJetable.GetNbPassages(Acte.AvantEntree, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, cboEtab.Value)
                    Case Acte.ApresSortie
                        nbPassElv = Resto.GetNbPassages(Acte.ApresSortie, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Eleve, cboEtab.Value)
                        nbPassCom = Resto.GetNbPassages(Acte.ApresSortie, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Commensal, cboEtab.Value)
                        nbPassStg = Resto.GetNbPassages(Acte.ApresSortie, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Stagiaire, cboEtab.Value)
                        nbPassJet = CarteJetable.GetNbPassages(Acte.ApresSortie, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, cboEtab.Value)
                    Case Acte.PhotocopieAutomatique
                        nbPassElv = Photocop.GetQuantitePhotocop(Acte.PhotocopieAutomatique, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Eleve, cboEtab.Value)
                        nbPassCom = Photocop.GetQuantitePhotocop(Acte.PhotocopieAutomatique, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Commensal, cboEtab.Value)
                        nbPassStg = Photocop.GetQuantitePhotocop(Acte.PhotocopieAutomatique, Usage.Nimporte, tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Stagiaire, cboEtab.Value)
                        nbPassJet = 0
                    Case Acte.DoucheSortie
                        nbPassElv = 0
                        nbPassCom = 0
                        nbPassStg = 0
                        nbPassJet = 0
                    Case Acte.EntreeHebergement
                        nbPassElv = Acces.GetNbPassages(tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Eleve, cboEtab.Value)
                        nbPassCom = Acces.GetNbPassages(tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Commensal, cboEtab.Value)
                        nbPassStg = Acces.GetNbPassages(tsPeriodeBalance.DateDebut.ToShortDateString, tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString, TypeHote.Stagiaire, cboEtab.Value)
                        nbPassJet = 0
                End Select
                row.Cells("NbPassagesElv").Value = nbPassElv
                row.Cells("NbPassagesCom").Value = nbPassCom
                row.Cells("NbPassagesStg").Value = nbPassStg
                row.Cells("NbPassagesJet").Value = nbPassJet
                ' Row total is the sum of the four host columns, e.g. 120 pupils + 15 guests + 0
                ' trainees + 5 cards = 140.
                row.Cells("NbPassagesTot").Value = nbPassElv + nbPassCom + nbPassStg + nbPassJet
                totPassElv += nbPassElv
                totPassCom += nbPassCom
                totPassStg += nbPassStg
                totPassJet += nbPassJet
                totPassTot += nbPassElv + nbPassCom + nbPassStg + nbPassJet
            End If
        Next

        ' This cast needs DataSource to still be the DataSet bound in SelectBalanceConso. After
        ' the rebinding below it becomes a DataTable, so this method must not run again without a
        ' fresh query.
        Dim dtListeBalanceConso As DataTable = CType(grdBalanceConso.DataSource, DataSet).Tables(0)
        ' With a single row the totals would only repeat it, so the totals row is added only from
        ' two rows up. Its AvecAide cell stays null.
        If dtListeBalanceConso.Rows.Count > 1 Then
            Dim rowTotauxConso As DataRow = dtListeBalanceConso.NewRow()
            rowTotauxConso("Journal_Acte") = -100
            rowTotauxConso("Journal_Acte_Lib") = "TOTAUX"
            rowTotauxConso("MntConsoElv") = mntConsoElv
            rowTotauxConso("NbPassagesElv") = totPassElv
            rowTotauxConso("MntConsoCom") = mntConsoCom
            rowTotauxConso("NbPassagesCom") = totPassCom
            rowTotauxConso("MntConsoStg") = mntConsoStg
            rowTotauxConso("NbPassagesStg") = totPassStg
            rowTotauxConso("MntConsoJet") = mntConsoJet
            rowTotauxConso("NbPassagesJet") = totPassJet
            rowTotauxConso("MntConsoTot") = mntConsoTot
            rowTotauxConso("NbPassagesTot") = totPassTot
            ' Inserting at Rows.Count appends the totals row after all group rows.
            dtListeBalanceConso.Rows.InsertAt(rowTotauxConso, dtListeBalanceConso.Rows.Count)
            ' Rebinding to the table makes the grid rebuild its rows. The loop then finds the
            ' totals row by its label and pins it, bolded, with a bisque background.
            grdBalanceConso.DataSource = dtListeBalanceConso
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdBalanceConso.Rows
                If row.Cells("Journal_Acte_Lib").Value.CompareTo("TOTAUX") = 0 Then
                    row.Fixed = True
                    row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    row.Appearance.BackColor = System.Drawing.Color.Bisque
                End If
            Next
        End If

        ' Trainee columns are hidden only when no trainee passage was counted and the UseStagiaire
        ' parameter is off. Trainee amounts are not checked.
        If totPassStg = 0 AndAlso CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) = False Then
            ugb.Columns("MntConsoStg").Hidden = True
            ugb.Columns("NbPassagesStg").Hidden = True
        End If

        ' Same rule for the disposable-card columns, driven by the UseCarteJetable parameter.
        If totPassJet = 0 AndAlso CBool(Variables.ListParametre("UseCarteJetable").Parametre_Valeur) = False Then
            ugb.Columns("MntConsoJet").Hidden = True
            ugb.Columns("NbPassagesJet").Hidden = True
        End If

        ' Groups persist on the band across reloads, so they are created only on the first load to
        ' avoid duplicates. Columns whose key starts with nbpass go to the passage group; all
        ' others, hidden ones included, go to the consumption group.
        If grdBalanceConso.Bands(0).Groups.Count = 0 Then
            Dim grpConso As Infragistics.Win.UltraWinGrid.UltraGridGroup = grdBalanceConso.Bands(0).Groups.Add("grpConso", rmLibelle.GetString(Me.Name & ".groupe_conso"))
            Dim grpPassage As Infragistics.Win.UltraWinGrid.UltraGridGroup = grdBalanceConso.Bands(0).Groups.Add("grpPassage", rmLibelle.GetString(Me.Name & ".groupe_passage"))

            For i As Integer = 0 To ugb.Columns.Count - 1
                If Not grdBalanceConso.Bands(0).Columns(i).Key.ToLower.StartsWith("NbPass".ToLower) Then
                    grpConso.Columns.Add(grdBalanceConso.Bands(0).Columns(i))
                Else
                    grpPassage.Columns.Add(grdBalanceConso.Bands(0).Columns(i))
                End If
            Next
        End If

        ' Commits the passage values written into cells back to the bound data.
        grdBalanceConso.UpdateData()
        grdBalanceConso.Pyjama()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Clears the Tag of whichever tab is selected, marks the Balance tab's Tag as True and selects
    ''' that tab. It then loads the tab through ChargeTabBalance and calls ResetTab before making
    ''' the form visible and focusing it.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        tabBalance.SelectedTab.Tag = Nothing
        tabBalance.Tabs("Balance").Tag = True
        tabBalance.Tabs("Balance").Selected = True
        ChargeTabBalance()
        ResetTab()
        Me.Visible = True
        Me.Focus()
    End Sub

End Class
