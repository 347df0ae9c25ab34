' Builds, prints and updates the general balance screen, whose four tabs (Action, Conso, Jour,
' Cumul) each feed a grid. Switching tabs resizes the tab control, initialises the period once per
' tab through the tab's Tag flag, then shows the stored totals. SelectBalance resets the shared
' debit and credit total fields, runs the loader for the current tab through StartTraitement with
' the main progress bar, copies the totals into the text boxes and reports bAnomalieDetectee.
' Printing serialises the grid's DataSet to an XML file named after the edition id and hands it to
' the Crystal viewer with a title and parameters.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Edition

Partial Public Class frmBalance
    Inherits VELRELIA.Forms.FormTS

#Region "Code ajouté automatiquement"

    ''' <summary>
    ''' Picks the edition id and report title from the selected tab, takes the grid's data, writes
    ''' it with its schema to EditionDir\&lt;id&gt;.xml, then opens the report for the chosen
    ''' establishment.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Dim nIdEdition As Integer

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' Only the directory is set here; the file name is appended once the data is known to be
        ' non-empty.
        Dim nomFichier As String = Variables.EditionDir & "\"
        Dim listValeurAParser As New Hashtable
        Dim dsDonnee As New DataSet
        ' Starting from Nothing lets the check before printing tell that no tab supplied any grid
        ' data.
        dsDonnee = Nothing
        Dim SelectionFormule As String = ""
        Dim indice As Integer

        Select Case tabBalanceGenerale.SelectedTab.Key.ToLower
            Case "Action".ToLower
                ' optEdition "Detail" gives the detailed edition; any other value gives the
                ' synthetic one.
                nIdEdition = IIf(optEdition.Value = "Detail", TS_Compta.BALANCEGENERALEPAROP_DET, TS_Compta.BALANCEGENERALEPAROP_SYN)
                SelectionFormule = "BALANCE GENERALE PAR OPERATION"
                If Not grdBalanceAction.DataSource Is Nothing Then
                    ' A copy is taken so that removing a row for the report leaves the bound grid
                    ' untouched.
                    dsDonnee = CType(grdBalanceAction.DataSource, DataSet).Copy
                    ' The loop runs backwards so RemoveAt cannot shift rows not yet visited, and
                    ' Exit For stops after the first Compte_Id -100 row met from the end, so at
                    ' most one such row is removed.
                    For indice = dsDonnee.Tables("BalanceAction").Rows.Count - 1 To 0 Step -1
                        If dsDonnee.Tables("BalanceAction").Rows(indice)("Compte_Id") = -100 Then
                            dsDonnee.Tables("BalanceAction").Rows.RemoveAt(indice)
                            Exit For
                        End If
                    Next
                    ' The report parameters are added only for the Action tab; the other tabs pass
                    ' an empty Hashtable.
                    listValeurAParser.Add("sDateDebut", tsPeriodeBalance.DateDebut.ToShortDateString)
                    listValeurAParser.Add("sDateFin", tsPeriodeBalance.DateFin.ToShortDateString)
                    listValeurAParser.Add("bUseELRETRA", CBool(Variables.ListAppli(Appli.ELRETRA).IsActivate))
                    ' Each flag is true when the application is active or the matching form-level
                    ' bHas flag is set; bUseAcces also needs the UseAccesPeage parameter, and
                    ' bUseMajoration compares its parameter with the text "True".
                    listValeurAParser.Add("bUseCafeteria", CBool(CBool(Variables.ListAppli(Appli.CAFE).IsActivate) OrElse bHasConsoCafet))
                    listValeurAParser.Add("bUsePhotocopie", CBool(CBool(Variables.ListAppli(Appli.COPI).IsActivate) OrElse bHasConsoPhotocopie))
                    listValeurAParser.Add("bUseArticleAVendre", CBool(CBool(Variables.ListAppli(Appli.BOUTIQUE).IsActivate) OrElse bHasConsoArticleAVendre))
                    listValeurAParser.Add("bUseAcces", CBool(CBool(Variables.ListAppli(Appli.ACCE).IsActivate AndAlso CBool(Variables.ListParametre("UseAccesPeage").Parametre_Valeur)) OrElse bHasConsoAcces))
                    listValeurAParser.Add("bUseMajoration", CBool(CBool(Variables.ListParametre("UseMajoration").Parametre_Valeur = "True") OrElse bHasMajoration))
                End If

            Case "Conso".ToLower
                nIdEdition = TS_Compta.BALANCEGENERALEDESCONSO
                SelectionFormule = "BALANCE GENERALE DES CONSOMMATIONS"
                If Not grdBalanceConso.DataSource Is Nothing Then
                    dsDonnee = CType(grdBalanceConso.DataSource, DataSet).Copy
                End If

            Case "Jour".ToLower
                nIdEdition = TS_Compta.BALANCEGENERALEJOUR
                SelectionFormule = "BALANCE GENERALE JOURNALIERE"
                ' Jour and Cumul hand over the bound DataSet itself, not a copy, since nothing is
                ' removed from it; an unbound grid yields Nothing here.
                dsDonnee = CType(grdBalanceJour.DataSource, DataSet)

            Case "Cumul".ToLower
                nIdEdition = TS_Compta.BALANCEGENERALECUMUL
                SelectionFormule = "BALANCE GENERALE CUMULEE"
                dsDonnee = CType(grdBalanceCumul.DataSource, DataSet)
        End Select

        ' Printing is refused when there is no DataSet, or when the first table is empty and there
        ' is no non-empty BalanceConso table; for example an empty first table with 3 BalanceConso
        ' rows is still printed.
        If dsDonnee Is Nothing OrElse (dsDonnee.Tables(0).Rows.Count < 1 AndAlso (Not dsDonnee.Tables.Contains("BalanceConso") OrElse dsDonnee.Tables("BalanceConso").Rows.Count < 1)) Then
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            nomFichier = nomFichier & nIdEdition.ToString & ".xml"

            Try
                ' Any older file is deleted first so the report reads only the current data;
                ' WriteSchema stores column types beside the rows.
                If IO.File.Exists(nomFichier) Then IO.File.Delete(nomFichier)
                dsDonnee.WriteXml(nomFichier, XmlWriteMode.WriteSchema)

                ' Equal start and end dates give a single-day heading; otherwise the heading gives
                ' the date range.
                If tsPeriodeBalance.DateDebut.ToShortDateString = tsPeriodeBalance.DateFin.ToShortDateString Then
                    SelectionFormule = SelectionFormule & vbNewLine & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(tsPeriodeBalance.DateDebut, True)
                Else
                    SelectionFormule = SelectionFormule & vbNewLine & "Période du " & tsPeriodeBalance.DateDebut.ToShortDateString & " au " & tsPeriodeBalance.DateFin.ToShortDateString
                End If

                ' Establishment value 0 means all establishments; the title says so, and the
                ' report then receives 1 as its establishment argument.
                If cboEtab.Value = 0 Then
                    SelectionFormule &= vbNewLine & "Tous les établissements"
                End If

                Dim fCrystal As New Crystal.frmCrystal(SelectPrinter.PrinterName)
                fCrystal.PrintEtat(CInt(nIdEdition), IIf(cboEtab.Value = 0, 1, cboEtab.Value), SelectionFormule, listValeurAParser)
                fCrystal.ShowDialog()
                fCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Tab switch: Action and Conso get the taller layout, and only Action shows the edition choice
    ''' group.
    ''' </summary>
    Private Sub tabBalanceGenerale_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabBalanceGenerale.SelectedTabChanged
        Select Case tabBalanceGenerale.SelectedTab.Key.ToLower
            Case "Action".ToLower
                tabBalanceGenerale.Height = 438
                grpEdition.Visible = True
            Case "Conso".ToLower
                tabBalanceGenerale.Height = 438
                grpEdition.Visible = False
            Case "Jour".ToLower
                tabBalanceGenerale.Height = 380
                grpEdition.Visible = False
            Case "Cumul".ToLower
                tabBalanceGenerale.Height = 380
                grpEdition.Visible = False
        End Select

        ' A tab whose Tag is not yet True has its period initialised once, until
        ' ResetTabBalanceGenerale clears the flags again.
        If tabBalanceGenerale.SelectedTab.Tag Is Nothing Or tabBalanceGenerale.SelectedTab.Tag = False Then
            ChargeTabBalanceGenerale()
        End If

        ' Only Jour and Cumul have stored totals; on Action or Conso the text boxes keep their
        ' previous contents.
        AfficheTotaux()
    End Sub


    Private Sub cmdEditerRTFVisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTFVisa.Click
        fEditeurRTF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stores the edited RTF visa text in EtabCompta_Visa_BFM, for the selected establishment or,
    ''' when 0 is selected, for every establishment in the authorised list.
    ''' </summary>
    Private Sub fEditeurRTF_SaveRTF(ByVal textRTF As String) Handles fEditeurRTF.SaveRTF
        Dim sSQL As String
        ' Mise à jour d'un blob

        sSQL = "UPDATE TSC_EtabCompta "
        sSQL = sSQL & " SET EtabCompta_Visa_BFM = " & ToTxtBDD(textRTF)
        If cboEtab.Value <> 0 Then
            sSQL = sSQL & " WHERE Etab_Id = " & cboEtab.Value
        Else
            sSQL = sSQL & " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ")"
        End If

        ' On failure the database error message is shown and nothing else is changed.
        If Not Variables.BDD.ExecuteUpdate(sSQL) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

    Private Sub chkBalanceActionELRETRA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBalanceActionELRETRA.CheckedChanged
        ' Toggling ELRETRA empties all grids and totals, so the balance must be selected again. The
        ' period combo is usable only while ELRETRA is checked.
        InitBalance()
        cboBalanceActionPeriode.Enabled = chkBalanceActionELRETRA.Checked
    End Sub

    Private Sub chkBalanceActionMasquerColonneInutile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBalanceActionMasquerColonneInutile.CheckedChanged
        MasquerColonnesInutiles()
    End Sub

#End Region

#Region "Code ajouté manuellement"

    ''' <summary>
    ''' Marks the current outer tab as loaded, then for the "Balance" tab sets the visa button
    ''' rights, fills the establishment and printer lists and the ELRETRA period list.
    ''' </summary>
    Private Sub ChargeTabBalance()

        tabBalance.SelectedTab.Tag = True

        Select Case tabBalance.SelectedTab.Key

            Case "Balance"

                cmdEditerRTFVisa.AccesBoutons(Droit.fBalance_EditerVisa)
                cboEtab.InitTous()
                SelectPrinter.Charger()
                ' Setting Checked can raise CheckedChanged, which clears the grids and enables or
                ' disables the period combo.
                chkBalanceActionELRETRA.Checked = CBool(Variables.ListAppli(Appli.ELRETRA).IsActivate)
                cboBalanceActionPeriode.InitTous(Appli.ELRETRA)
                ' The first period is preselected when the list has any rows.
                If cboBalanceActionPeriode.Rows.Count > 0 Then cboBalanceActionPeriode.Rows(0).Selected = True

        End Select

    End Sub

    ''' <summary>
    ''' Marks every outer tab as not loaded except the current one, so the others load again when
    ''' next selected.
    ''' </summary>
    Private Sub ResetTab()
        For Each item As Infragistics.Win.UltraWinTabControl.UltraTab In tabBalance.Tabs
            item.Tag = False
        Next

        tabBalance.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Same reset for the inner balance tabs; the current tab stays marked so it is not initialised
    ''' again.
    ''' </summary>
    Private Sub ResetTabBalanceGenerale()
        For Each item As Infragistics.Win.UltraWinTabControl.UltraTab In tabBalanceGenerale.Tabs
            item.Tag = False
        Next

        tabBalanceGenerale.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Marks the tab as loaded and resets the period control to a single day.
    ''' </summary>
    Private Sub ChargeTabBalanceGenerale()

        tabBalanceGenerale.SelectedTab.Tag = True
        tsPeriodeBalance.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Jour)
    End Sub

    ''' <summary>
    ''' Copies the stored Jour or Cumul totals into the four text boxes, formatted by
    ''' AmountToDecimal.
    ''' </summary>
    Private Sub AfficheTotaux()
        Select Case tabBalanceGenerale.SelectedTab.Key
            Case "Jour"
                txtTotalSoldeDebit.Text = AmountToDecimal(TotalSoldeDebitJour)
                txtTotalSoldeCredit.Text = AmountToDecimal(TotalSoldeCreditJour)
                txtTotalMouvementDebit.Text = AmountToDecimal(TotalMouvementDebitJour)
                txtTotalMouvementCredit.Text = AmountToDecimal(TotalMouvementCreditJour)
            Case "Cumul"
                txtTotalSoldeDebit.Text = AmountToDecimal(TotalSoldeDebitCumul)
                txtTotalSoldeCredit.Text = AmountToDecimal(TotalSoldeCreditCumul)
                txtTotalMouvementDebit.Text = AmountToDecimal(TotalMouvementDebitCumul)
                txtTotalMouvementCredit.Text = AmountToDecimal(TotalMouvementCreditCumul)
        End Select
    End Sub

    ''' <summary>
    ''' Computes the row balance in integer units and adds it to the caller's running total: credit
    ''' minus debit, with zero or more going to the credit side. For example, credit 1250 and debit
    ''' 2000 after conversion give -750, so 750 is added to SoldeDebit and Solde_Debit gets
    ''' AmountToDecimal(750); the other balance cell is left unchanged.
    ''' </summary>
    Private Sub CalculSolde(ByRef Row As Infragistics.Win.UltraWinGrid.UltraGridRow, ByRef SoldeDebit As Integer, ByRef SoldeCredit As Integer)
        Dim CreditInteger As Integer = AmountToInteger(Row.Cells("Total_Credit").Value)
        Dim DebitInteger As Integer = AmountToInteger(Row.Cells("Total_Debit").Value)
        Dim SoldeInteger As Integer = CreditInteger - DebitInteger

        If SoldeInteger >= 0 Then
            SoldeCredit = SoldeCredit + SoldeInteger
            Row.Cells("Solde_Credit").Value = AmountToDecimal(SoldeInteger)
        Else
            SoldeInteger = Math.Abs(SoldeInteger)
            SoldeDebit = SoldeDebit + SoldeInteger
            Row.Cells("Solde_Debit").Value = AmountToDecimal(SoldeInteger)
        End If
    End Sub

    ''' <summary>
    ''' Empties all four grids and sets both the shown totals and the stored Jour and Cumul totals
    ''' back to zero.
    ''' </summary>
    Private Sub InitBalance()
        'Vidage des grilles
        grdBalanceJour.Clear()
        grdBalanceCumul.Clear()
        grdBalanceAction.Clear()
        grdBalanceConso.Clear()

        'Initialisation des totaux
        txtTotalSoldeDebit.Text = "0"
        txtTotalSoldeCredit.Text = "0"
        txtTotalMouvementDebit.Text = "0"
        txtTotalMouvementCredit.Text = "0"

        TotalMouvementDebitJour = AmountToDecimal(0)
        TotalMouvementCreditJour = AmountToDecimal(0)
        TotalSoldeDebitJour = AmountToDecimal(0)
        TotalSoldeCreditJour = AmountToDecimal(0)

        TotalMouvementDebitCumul = AmountToDecimal(0)
        TotalMouvementCreditCumul = AmountToDecimal(0)
        TotalSoldeDebitCumul = AmountToDecimal(0)
        TotalSoldeCreditCumul = AmountToDecimal(0)
    End Sub

    ''' <summary>
    ''' The anomaly flag is cleared before loading so that only a problem from this run is reported
    ''' below.
    ''' </summary>
    Private Sub SelectBalance()
        'Raz du témoin d'anomalie
        bAnomalieDetectee = False

        'Affection des valeurs par défaut
        Select Case tabBalanceGenerale.SelectedTab.Key
            ' The totals are cleared before the loader runs and are shown as soon as
            ' StartTraitement returns.
            Case "Jour"
                TotalSoldeDebitJour = 0
                TotalSoldeCreditJour = 0
                TotalMouvementDebitJour = 0
                TotalMouvementCreditJour = 0
                StartTraitement(AddressOf SelectBalanceJour, Variables.fMain.ProgressBar)
                txtTotalSoldeDebit.Text = AmountToDecimal(TotalSoldeDebitJour)
                txtTotalSoldeCredit.Text = AmountToDecimal(TotalSoldeCreditJour)
                txtTotalMouvementDebit.Text = AmountToDecimal(TotalMouvementDebitJour)
                txtTotalMouvementCredit.Text = AmountToDecimal(TotalMouvementCreditJour)
            Case "Cumul"
                TotalSoldeDebitCumul = 0
                TotalSoldeCreditCumul = 0
                TotalMouvementDebitCumul = 0
                TotalMouvementCreditCumul = 0
                StartTraitement(AddressOf SelectBalanceCumul, Variables.fMain.ProgressBar)
                txtTotalSoldeDebit.Text = AmountToDecimal(TotalSoldeDebitCumul)
                txtTotalSoldeCredit.Text = AmountToDecimal(TotalSoldeCreditCumul)
                txtTotalMouvementDebit.Text = AmountToDecimal(TotalMouvementDebitCumul)
                txtTotalMouvementCredit.Text = AmountToDecimal(TotalMouvementCreditCumul)
            ' Action and Conso keep no totals in this method; only their loader runs.
            Case "Action"
                StartTraitement(AddressOf SelectBalanceAction, Variables.fMain.ProgressBar)
            Case "Conso"
                StartTraitement(AddressOf SelectBalanceConso, Variables.fMain.ProgressBar)
        End Select

        ' The flag is reported if it was set while the loader ran.
        If bAnomalieDetectee Then
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAnomalieBalance"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Loads the daily balance as two result sets in one DataSet: "Total" with one row per day and
    ''' "Detail" with one row per day and account, joined by Jour so the grid shows the accounts
    ''' under each day.
    ''' </summary>
    Private Sub SelectBalanceJour()
        Dim sSQL As String
        Dim ds As New DataSet
        Dim relA As DataRelation

        grdBalanceJour.Clear()

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' The sums are cast to text, so the grid receives them as strings.
        sSQL = "SELECT TO_CHAR(J1.Journal_Date_Heure_Action,'DD/MM/YY') AS Jour, CAST(SUM(J1.Journal_Mnt_Debit) AS varchar) AS Total_Debit, CAST(SUM(J1.Journal_Mnt_Credit) AS varchar) AS Total_Credit "
        sSQL = sSQL & "FROM TSC_Journal AS J1 "
        sSQL = sSQL & "	INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id "
        sSQL = sSQL & "	LEFT JOIN TSF_Hote AS H1 ON J1.Hote_Id = H1.Hote_Id "
        sSQL = sSQL & "	LEFT JOIN TSF_Jet ON J1.Jet_Id = TSF_Jet.Jet_Id "
        sSQL = sSQL & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        sSQL = sSQL & "WHERE J1.Journal_Date_Heure_Action >= " & ToDateBDD(tsPeriodeBalance.DateDebut.ToShortDateString) & " "
        ' The end bound is the day after DateFin and is exclusive, so the whole last day is
        ' included; 01/03 to 05/03 gives >= 01/03 and < 06/03.
        sSQL = sSQL & "	AND J1.Journal_Date_Heure_Action < " & ToDateBDD(tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString) & " "
        ' An entry matches through its host's establishment or its distributor's establishment;
        ' both come from LEFT JOINs, so either one may be missing.
        If cboEtab.Value <> 0 Then
            sSQL = sSQL & "	AND (H1.Etab_Id = " & cboEtab.Value & " "
            sSQL = sSQL & "		OR TSF_JetDistrib.Etab_Id = " & cboEtab.Value & ") "
        Else
            sSQL = sSQL & "	AND (H1.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sSQL = sSQL & "		OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")) "
        End If
        sSQL = sSQL & "GROUP BY Jour "
        sSQL = sSQL & "ORDER BY Jour "

        ' The cancel flag is checked before each query and before binding, so a cancel stops at
        ' the next step.
        If Not TraitementAnnule Then

            If Not Variables.BDD.ExecuteSelect(sSQL, "Total", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not TraitementAnnule Then

                ' The detail query uses the same joins and filters as the total query, so every
                ' Jour it returns also appears in "Total".
                sSQL = "SELECT TO_CHAR(J1.Journal_Date_Heure_Action,'DD/MM/YY') AS Jour, (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib1, C1.Compte_Cpt_Affect, CAST(SUM(J1.Journal_Mnt_Debit) AS varchar) AS Total_Debit, CAST(SUM(J1.Journal_Mnt_Credit) AS varchar) AS Total_Credit "
                sSQL = sSQL & "FROM TSC_Journal AS J1 "
                sSQL = sSQL & "	INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id "
                sSQL = sSQL & "	LEFT JOIN TSF_Hote AS H1 ON J1.Hote_Id = H1.Hote_Id "
                sSQL = sSQL & "	LEFT JOIN TSF_Jet ON J1.Jet_Id = TSF_Jet.Jet_Id "
                sSQL = sSQL & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
                sSQL = sSQL & "WHERE J1.Journal_Date_Heure_Action >= " & ToDateBDD(tsPeriodeBalance.DateDebut.ToShortDateString) & " "
                sSQL = sSQL & "	AND J1.Journal_Date_Heure_Action < " & ToDateBDD(tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString) & " "
                If cboEtab.Value <> 0 Then
                    sSQL = sSQL & "	AND (H1.Etab_Id = " & cboEtab.Value & " "
                    sSQL = sSQL & "		OR TSF_JetDistrib.Etab_Id = " & cboEtab.Value & ") "
                Else
                    sSQL = sSQL & "	AND (H1.Etab_Id IN (" & Autorisation.GetListEtab & ") "
                    sSQL = sSQL & "		OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")) "
                End If
                sSQL = sSQL & "GROUP BY Jour, Compte_Lib1, C1.Compte_Cpt_Affect "
                sSQL = sSQL & "ORDER BY Compte_Lib1 "

                If Not TraitementAnnule Then

                    If Not Variables.BDD.ExecuteSelect(sSQL, "Detail", ds) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf Not TraitementAnnule Then

                        ' The relation needs each Detail Jour to have a parent row in Total, which
                        ' the shared filters provide.
                        relA = New DataRelation("relA", ds.Tables("Total").Columns("Jour"), ds.Tables("Detail").Columns("Jour"))
                        ds.Relations.Add(relA)

                        ' Painting is suspended while the grid is bound and its layout changed,
                        ' then resumed.
                        grdBalanceJour.BeginUpdate()
                        grdBalanceJour.DataSource = ds
                        grdBalanceJour.DataBind()
                        ModifGridBalanceJour()
                        grdBalanceJour.EndUpdate()

                        ' Loaded only once the grid has been bound successfully.
                        SelectVisaNumBFM()
                    End If
                End If
            End If
        End If

        ' Runs on every path, including errors and cancellation, so the progress bar and cursor
        ' are always reset.
        StopTraitement()
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

#End Region

End Class
