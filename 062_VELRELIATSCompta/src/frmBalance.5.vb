' Builds and formats the daily and cumulative balance grids of the balance form.
' SelectBalanceCumul runs one aggregate query per account over the chosen period and binds it to
' grdBalanceCumul. It then calls ModifGridBalanceCumul to format the grid, check each row and add
' to the form-level totals, and finally SelectVisaNumBFM to load the BFM number and visa text.
' ModifGridBalanceJour formats the two-band daily grid and adds to its own set of form-level
' totals. Both grid routines only add to the TotalMouvement*, TotalSolde* and bAnomalieDetectee
' fields, so any reset must happen before they run.
Imports VELRELIA.Conversion

Partial Public Class frmBalance
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Formats the two-band daily grid, with days in band 0 and account lines in band 1. It
    ''' rewrites amounts for display and fills each day's Solde_Debit and Solde_Credit cells from
    ''' the totals CalculSolde leaves after being given each of that day's child rows.
    ''' </summary>
    Private Sub ModifGridBalanceJour()
        Dim Band0, Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim Row, RowInner As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim TotalSoldeDebit, TotalSoldeCredit As Integer

        Band0 = grdBalanceJour.Bands(0)
        Band1 = grdBalanceJour.Bands(1)

        ' ClearUnbound runs before the two balance columns are added, so calling this again does
        ' not add them a second time.
        Band0.Columns.ClearUnbound()
        Band0.Columns.Add("solde_debit")
        Band0.Columns.Add("solde_credit")
        Band1.Columns.ClearUnbound()
        Band1.Columns.Add("solde_debit")
        Band1.Columns.Add("solde_credit")

        For Each Column In Band0.Columns
            ' Each caption is looked up in the resource set under the key "FormName.ColumnKey".
            Column.Header.Caption = rmLibelle.GetString(Me.Name & "." & Column.Key)
        Next
        For Each Column In Band1.Columns
            Column.Header.Caption = rmLibelle.GetString(Me.Name & "." & Column.Key)
        Next
        grdBalanceJour.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Band0.Columns.Item("Jour").Width = 65
        Band0.Columns.Item("Total_Debit").Width = 110
        Band0.Columns.Item("Total_Credit").Width = 110
        Band0.Columns.Item("Solde_Debit").Width = 110
        Band0.Columns.Item("Solde_Credit").Width = 110
        Band1.Columns.Item("Jour").Width = 65
        Band1.Columns.Item("Compte_Lib1").Width = 150
        Band1.Columns.Item("Total_Debit").Width = 110
        Band1.Columns.Item("Total_Credit").Width = 110
        Band1.Columns.Item("Solde_Debit").Width = 110
        Band1.Columns.Item("Solde_Credit").Width = 110

        Band0.Columns.Item("Total_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band0.Columns.Item("Total_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band0.Columns.Item("Solde_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band0.Columns.Item("Solde_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Band1.Columns.Item("Total_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band1.Columns.Item("Total_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band1.Columns.Item("Solde_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band1.Columns.Item("Solde_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Band1.Columns.Item("Compte_Cpt_Affect").Hidden = True

        ' The day totals restart at zero for each parent row, while the *Jour fields keep growing
        ' across all days.
        For Each Row In grdBalanceJour.Rows
            TotalSoldeDebit = 0
            TotalSoldeCredit = 0

            For Each RowInner In Row.ChildBands(0).Rows
                ' DBNull debit or credit values are skipped, so the movement totals only add real
                ' amounts. They are read before AmountToDecimal rewrites the cell.
                If Not IsDBNull(RowInner.Cells.Item("Total_Debit").Value) Then
                    TotalMouvementDebitJour += RowInner.Cells.Item("Total_Debit").Value
                End If
                If Not IsDBNull(RowInner.Cells.Item("Total_Credit").Value) Then
                    TotalMouvementCreditJour += RowInner.Cells.Item("Total_Credit").Value
                End If
                RowInner.Cells.Item("Total_Debit").Value = Convert.AmountToDecimal(RowInner.Cells.Item("Total_Debit").Value)
                RowInner.Cells.Item("Total_Credit").Value = Convert.AmountToDecimal(RowInner.Cells.Item("Total_Credit").Value)
                CalculSolde(RowInner, TotalSoldeDebit, TotalSoldeCredit)
            Next
            ' The day-level totals are only reformatted here; they are not added to the movement
            ' fields, which avoids counting the same amount twice.
            Row.Cells.Item("Total_Debit").Value = Convert.AmountToDecimal(Row.Cells.Item("Total_Debit").Value)
            Row.Cells.Item("Total_Credit").Value = Convert.AmountToDecimal(Row.Cells.Item("Total_Credit").Value)

            Row.Cells("Solde_Debit").Value = Convert.AmountToDecimal(TotalSoldeDebit)
            Row.Cells("Solde_Credit").Value = Convert.AmountToDecimal(TotalSoldeCredit)
            TotalSoldeDebitJour += TotalSoldeDebit
            TotalSoldeCreditJour += TotalSoldeCredit
        Next
        ' UpdateData pushes the edited cell values back to the bound data source.
        grdBalanceJour.UpdateData()
        grdBalanceJour.Pyjama()
    End Sub
    ''' <summary>
    ''' Builds the per-account cumulative balance query for the selected period and establishment,
    ''' binds the result and runs the follow-up formatting and BFM lookup. Every exit goes through
    ''' ENDSUB, so StopTraitement and the cursor reset always run.
    ''' </summary>
    Private Sub SelectBalanceCumul()
        Dim Resultat As New DataSet
        Dim Sql, DateDebut, DateFin As String

        grdBalanceCumul.Clear()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' DateDebut is inserted into the SQL text as a literal and splits the journal into lines
        ' before the period (Solde_Avant) and movements inside it (Total_Debit and Total_Credit).
        DateDebut = Convert.ToDateBDD(tsPeriodeBalance.DateDebut.ToShortDateString)

        ' The amount columns are cast to varchar, so the grid receives text that
        ' ModifGridBalanceCumul later converts. Solde_Debit and Solde_Credit come back as NULL
        ' placeholders, and Solde_Apres is credit minus debit over every line up to the end date.
        Sql = "SELECT (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib1, "
        Sql &= "  CAST(COALESCE(SUM(CASE J1.Journal_Date_Heure_Action < " & DateDebut & " WHEN True THEN COALESCE(J1.Journal_Mnt_Credit,0) - COALESCE(J1.Journal_Mnt_Debit,0) ELSE 0 END),0 ) AS varchar) AS Solde_Avant, "
        Sql &= "  CAST(SUM(CASE J1.Journal_Date_Heure_Action >= " & DateDebut & " WHEN True THEN J1.Journal_Mnt_Debit  ELSE 0 END) AS varchar) AS Total_Debit, "
        Sql &= "  CAST(SUM(CASE J1.Journal_Date_Heure_Action >= " & DateDebut & " WHEN True THEN J1.Journal_Mnt_Credit ELSE 0 END) AS varchar) AS Total_Credit, "
        Sql &= "  CAST(Null AS varchar ) AS Solde_Debit, "
        Sql &= "  CAST(Null AS varchar ) AS Solde_Credit, "
        Sql &= "  CAST((COALESCE(SUM(J1.Journal_Mnt_Credit),0) - COALESCE(SUM(J1.Journal_Mnt_Debit),0) ) AS varchar ) AS Solde_Apres "

        ' Ajout du type d'hote lorsque le compte est un compte de classe 4
        Sql &= ",(SELECT DISTINCT CASE "
        Sql &= "    WHEN CptAffect_Application = " & 10 & " THEN '" & rmTypeHote.GetString("0") & "'"
        Sql &= "    WHEN CptAffect_Application = " & 12 & " THEN '" & rmTypeHote.GetString("1") & "'"
        Sql &= "   END As Elecom_Lib"
        Sql &= " FROM TSC_CptAffect "
        Sql &= "   INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id"
        ' The subquery is tied to the outer account C1. LIMIT 1 keeps it to a single value, and it
        ' yields NULL when no matching affectation exists.
        Sql &= " WHERE C1.Compte_Id = TSC_CptAffect.Compte_Id"
        Sql &= "   AND TSC_Compte.Compte_Cpt_Affect LIKE '4%'"
        Sql &= " LIMIT 1"
        Sql &= " ) As Hote_Elecom, "

        Sql &= "  CAST(SUM(CASE J1.Journal_Date_Heure_Action >= " & DateDebut & " AND J1.Journal_Acte IN (" & 1006 & ", " & 1008 & ", " & 1009 & ", " & 1011 & ") WHEN True THEN J1.Journal_Mnt_Debit  ELSE 0 END) AS varchar) AS Total_Debit_Recap_Conso, "
        Sql &= "  CAST(SUM(CASE J1.Journal_Date_Heure_Action >= " & DateDebut & " AND J1.Journal_Acte IN (" & 1001 & ", " & 1002 & ") WHEN True THEN J1.Journal_Mnt_Credit ELSE 0 END) AS varchar) AS Total_Credit_Recap_Vente "

        Sql &= " FROM TSC_Journal AS J1 "
        Sql &= "	INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id "
        Sql &= "	LEFT JOIN TSF_Hote AS H1 ON J1.Hote_Id = H1.Hote_Id "
        Sql &= "	LEFT JOIN TSF_Jet ON J1.Jet_Id = TSF_Jet.Jet_Id "
        Sql &= "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "

        Sql &= " WHERE True "
        ' The end date is moved forward one day and compared with a strict "<". For a period
        ' ending on the 31st, this keeps actions up to the last instant of the 31st and excludes
        ' the 1st of the next month.
        DateFin = Convert.ToDateBDD(tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString)
        Sql &= "	AND J1.Journal_Date_Heure_Action < " & DateFin & " "

        'Ajout des conditions de restrictions
        ' Conditions de l'établissement
        If cboEtab.Value <> 0 Then
            Sql &= "	AND (H1.Etab_Id = " & cboEtab.Value & " "
            Sql &= "		OR TSF_JetDistrib.Etab_Id = " & cboEtab.Value & ") "
        Else
            Sql &= "	AND (H1.Etab_Id IN (" & [Global].Autorisation.GetListEtab & ") "
            Sql &= "		OR TSF_JetDistrib.Etab_Id IN (" & [Global].Autorisation.GetListEtab & ")) "
        End If

        Sql &= " GROUP BY Compte_Lib1, C1.Compte_Id "
        ' Accounts with no debit and no credit inside the period are dropped, even when they carry
        ' an earlier balance.
        Sql &= " HAVING COALESCE(SUM(CASE J1.Journal_Date_Heure_Action >= " & DateDebut & " WHEN True THEN J1.Journal_Mnt_Debit  ELSE 0 END),0) <> 0 "
        Sql &= "     OR COALESCE(SUM(CASE J1.Journal_Date_Heure_Action >= " & DateDebut & " WHEN True THEN J1.Journal_Mnt_Credit ELSE 0 END),0) <> 0 "
        Sql &= " ORDER BY Compte_Lib1 "

        ' Cancellation is checked before and after the query, so a cancel during a long query
        ' stops the grid from being bound.
        If MyBase.TraitementAnnule = True Then
            GoTo ENDSUB
        End If
        If [Global].Variables.BDD.ExecuteSelect(Sql, "Total", Resultat) = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ENDSUB
        End If
        If MyBase.TraitementAnnule = True Then
            GoTo ENDSUB
        End If
        ' BeginUpdate and EndUpdate wrap the binding and all the formatting, so the grid is
        ' redrawn once at the end.
        grdBalanceCumul.BeginUpdate()
        grdBalanceCumul.DataSource = Resultat
        grdBalanceCumul.DataBind()

        ModifGridBalanceCumul()

        grdBalanceCumul.EndUpdate()

        ' The BFM lookup runs only on the success path. The GoTo exits skip it.
        SelectVisaNumBFM()

ENDSUB:
        StopTraitement()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)
    End Sub
    ''' <summary>
    ''' Formats the cumulative grid, checks each account's balance, rewrites amounts for display and
    ''' shows the cumulative totals in the text boxes.
    ''' </summary>
    Private Sub ModifGridBalanceCumul()
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Solde As Integer
        Dim TotalSoldeDebit, TotalSoldeCredit As Integer

        Band = grdBalanceCumul.Bands(0)

        ' No unbound columns are added here. Solde_Debit and Solde_Credit are the NULL columns
        ' returned by the query.
        Band.Columns.ClearUnbound()

        For Each Column In Band.Columns
            Column.Header.Caption = rmLibelle.GetString(Me.Name & "." & Column.Key)
            If Column.Key.ToLower = "solde_avant" Then
                ' The balance-before and balance-after headers get the start and end dates of the
                ' period added.
                Column.Header.Caption &= " " & tsPeriodeBalance.DateDebut.ToShortDateString
            End If
            If Column.Key.ToLower = "solde_apres" Then
                Column.Header.Caption &= " " & tsPeriodeBalance.DateFin.ToShortDateString
            End If
        Next
        grdBalanceCumul.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized

        Band.Columns.Item("Hote_Elecom").Hidden = True
        Band.Columns.Item("Total_Debit_Recap_Conso").Hidden = True
        Band.Columns.Item("Total_Credit_Recap_Vente").Hidden = True

        Band.Columns.Item("Compte_Lib1").Width = 150
        Band.Columns.Item("Total_Debit").Width = 110
        Band.Columns.Item("Total_Credit").Width = 110
        Band.Columns.Item("Solde_Debit").Width = 110
        Band.Columns.Item("Solde_Credit").Width = 110
        Band.Columns.Item("Solde_Avant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns.Item("Total_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns.Item("Total_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns.Item("Solde_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns.Item("Solde_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns.Item("Solde_Apres").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Solde = 0
        For Each Row In grdBalanceCumul.Rows
            TotalSoldeDebit = 0
            TotalSoldeCredit = 0

            ' The check is Solde_Avant - Total_Debit + Total_Credit - Solde_Apres, worked on the
            ' query's raw text values converted to Integer. For example, 100 - 30 + 50 - 120 = 0
            ' passes. If Solde_Apres were 110, the result would be 10, so the row turns red and
            ' bAnomalieDetectee is set.
            Solde = Row.Cells("Solde_Avant").Value
            If Not IsDBNull(Row.Cells("Total_Debit").Value) Then
                TotalMouvementDebitCumul += Row.Cells("Total_Debit").Value
                Solde -= Row.Cells("Total_Debit").Value
            End If
            If Not IsDBNull(Row.Cells("Total_Credit").Value) Then
                TotalMouvementCreditCumul += Row.Cells("Total_Credit").Value
                Solde += Row.Cells("Total_Credit").Value
            End If
            Solde -= Row.Cells.Item("Solde_Apres").Value

            ' Reformatting comes after the check, so the arithmetic uses the raw query values.
            ' CalculSolde receives the row only after its cells are reformatted.
            Row.Cells("Total_Debit").Value = Convert.AmountToDecimal(Row.Cells("Total_Debit").Value)
            Row.Cells("Total_Credit").Value = Convert.AmountToDecimal(Row.Cells("Total_Credit").Value)
            Row.Cells("Solde_Avant").Value = Convert.AmountToDecimal(Row.Cells("Solde_Avant").Value)
            Row.Cells("Solde_Apres").Value = Convert.AmountToDecimal(Row.Cells("Solde_Apres").Value)
            Row.Cells("Total_Debit_Recap_Conso").Value = Convert.AmountToDecimal(Row.Cells("Total_Debit_Recap_Conso").Value)
            Row.Cells("Total_Credit_Recap_Vente").Value = Convert.AmountToDecimal(Row.Cells("Total_Credit_Recap_Vente").Value)
            If Solde <> 0 Then
                Row.Appearance.BackColor = Drawing.Color.Red
                bAnomalieDetectee = True
            End If
            CalculSolde(Row, TotalSoldeDebit, TotalSoldeCredit)
            TotalSoldeDebitCumul += TotalSoldeDebit
            TotalSoldeCreditCumul += TotalSoldeCredit
        Next
        grdBalanceCumul.UpdateData()

        ' The text boxes show the *Cumul fields. Because those fields are only ever added to, they
        ' include anything already in them before this call.
        txtTotalSoldeDebit.Text = Convert.AmountToDecimal(TotalSoldeDebitCumul)
        txtTotalSoldeCredit.Text = Convert.AmountToDecimal(TotalSoldeCreditCumul)
        txtTotalMouvementDebit.Text = Convert.AmountToDecimal(TotalMouvementDebitCumul)
        txtTotalMouvementCredit.Text = Convert.AmountToDecimal(TotalMouvementCreditCumul)
        grdBalanceCumul.Pyjama()
    End Sub
    ''' <summary>
    ''' Reads the BFM number and visa for the selected establishment, or for the authorized list,
    ''' and uses only the first row returned.
    ''' </summary>
    Private Sub SelectVisaNumBFM()
        Dim Resultat As New DataSet
        Dim Sql As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        Sql = "SELECT EtabCompta_Num_Bfm, EtabCompta_Visa_Bfm "
        Sql &= " FROM TSC_EtabCompta "
        If cboEtab.Value <> 0 Then
            Sql &= " WHERE Etab_Id = " & cboEtab.Value
        Else
            Sql &= " WHERE Etab_Id IN (" & [Global].Autorisation.GetListEtab & ") "
        End If
        If [Global].Variables.BDD.ExecuteSelect(Sql, "NumBFM", Resultat) = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' A DBNull BFM number falls back to 1.
            spnNumBfm.Value = IIf(IsDBNull(Resultat.Tables(0).Rows(0).Item("EtabCompta_Num_Bfm")), 1, Resultat.Tables(0).Rows(0).Item("EtabCompta_Num_Bfm"))

            ' A new RTF editor form is created on each call. A DBNull visa is passed in as an
            ' empty string.
            fEditeurRTF = New Forms.frmEditeurRTF(Convert.SiDbNull(Resultat.Tables(0).Rows(0).Item("EtabCompta_Visa_Bfm"), Convert.RetourDbNull.ChaineVide))
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)
    End Sub
End Class
