' Totals accounting journal entries by account, holder and, in ELRETRA mode, billing period over
' the chosen date range, then shows them as parent and detail rows in a grid. A single SQL string
' is built step by step, with the checkbox, establishment combo and period combo changing its
' joins, filters and grouping. The result is loaded as table BalanceAction, copied to
' BalanceActionDetail, and the two are linked on LienDetail. NettoyerBalanceActionRegroupee then
' processes the data set before it is bound, and ModifGridBalanceAction adjusts the bound grid.
' TraitementAnnule is checked between steps so that a cancelled run skips the query or the
' binding.
Imports VELRELIA.[Global]
Imports VELRELIA.Affichage
Imports System.Collections.CollectionBase

Partial Public Class frmBalance
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Rebuilds grdBalanceAction from the database on each call, using tsPeriodeBalance for the
    ''' date range.
    ''' </summary>
    Private Sub SelectBalanceAction()
        Dim sSQL As String = ""
        Dim dtsMaBalanceAction As New DataSet
        Dim dtbMaBalanceActionDetail As DataTable
        Dim dtcParent As DataColumn
        Dim dtcFille As DataColumn
        Dim elretraMaBalanceAction As DataRelation
        Dim sDateDebut As String

        ' Clearing first means that a failed, cancelled or rejected run leaves the grid empty
        ' rather than showing the previous result.
        grdBalanceAction.Clear()

        ' The wait cursor is put back to the default at the end of the method on every path that
        ' returns normally.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Entries dated strictly before this start date feed Solde_Avant. Entries on or after it
        ' feed the per-act columns.
        sDateDebut = Conversion.Convert.ToDateBDD(tsPeriodeBalance.DateDebut.ToShortDateString)

        ' LienDetail joins host type, account and, in ELRETRA mode, period. A missing host counts as
        ' Heberge and a missing period as 0, so for account 12 with no period the key ends
        ' "-12-0". Parent and detail rows are matched on this key.
        sSQL = " SELECT LienDetail, Compte_Id, Compte_Lib, " & _
               " Appli_Id, " & IIf(chkBalanceActionELRETRA.Checked, " Periode_Lib, ", " Null AS Periode_Lib, ") & _
               " Hote_EleCom, Hote_EleCom_Lib, Hote_Id, Jet_Id, Hote, Division_Divcod, " & _
               " SUM(Solde_Avant) AS Solde_Avant, " & _
               " SUM(MntConsoSelf) AS MntConsoSelf, " & _
               " SUM(MntConsoCafet) AS MntConsoCafet, " & _
               " SUM(MntConsoPhotocopie) AS MntConsoPhotocopie, " & _
               " SUM(MntConsoArticleAVendre) AS MntConsoArticleAVendre, " & _
               " SUM(MntConsoAcces) AS MntConsoAcces, " & _
               " SUM(MntMajoration) AS MntMajoration, " & _
               " SUM(MntEncaiss) AS MntEncaiss, " & _
               " SUM(MntPrelev) AS MntPrelev, " & _
               " SUM(MntRmb) AS MntRmb, " & _
               " SUM(MntVir) AS MntVir, " & _
               " SUM(MntReaffect) AS MntReaffect, " & _
               " SUM(MntMouvElretra) AS MntMouvElretra, " & _
               " SUM(MntPaiSep) AS MntPaiSep, " & _
               " 0::float8 AS MntTotalActions, " & _
               " SUM(Solde_Apres) AS Solde_Apres, " & _
               " Null::float8 AS Ecart " & _
               " FROM " & _
               "( " & _
               " SELECT (COALESCE(TSF_Hote.Hote_EleCom, " & ENUM_TYPEHOTE.Heberge & ")::text || '-' || TSC_Journal.Compte_Id::text " & _
                          IIf(chkBalanceActionELRETRA.Checked, " || '-' || COALESCE(TSC_Periode.Periode_Id, 0)::text", "") & ") AS LienDetail, "

        ' The raw host type stays null for entries with no holder. Only the label and LienDetail
        ' replace a null with Heberge.
        sSQL = sSQL & _
       " TSF_Hote.Hote_EleCom, "

        ' ADMINISTRATIF
        sSQL &= _
        "	CASE COALESCE(TSF_Hote.Hote_EleCom, " & ENUM_TYPEHOTE.Heberge & ") " & _
        "		WHEN " & ENUM_TYPEHOTE.Administratif & " THEN '" & rmTypeHote.GetString(ENUM_TYPEHOTE.Administratif) & "' " & _
        "		WHEN " & ENUM_TYPEHOTE.Cafet & " THEN '" & rmTypeHote.GetString(ENUM_TYPEHOTE.Cafet) & "' " & _
        "		WHEN " & ENUM_TYPEHOTE.Self & " THEN '" & rmTypeHote.GetString(ENUM_TYPEHOTE.Self) & "' " & _
        "		WHEN " & ENUM_TYPEHOTE.Heberge & " THEN '" & rmTypeHote.GetString(ENUM_TYPEHOTE.Heberge) & "' " & _
        "	END AS Hote_EleCom_Lib, "

        ' Entries with no holder are labelled with the disposable card number from Jet_Cj. All
        ' others show the holder's surname and first name.
        sSQL &= " TSC_Journal.Hote_Id, TSC_Journal.Jet_Id, " & _
             " CASE TSC_Journal.Hote_Id IS Null WHEN True THEN 'Carte Jetable n°' || Jet_Cj::text WHEN False THEN Hote_Elenom || ' ' || Hote_Elepre END AS Hote, " & _
             " TSF_Division.Division_Divcod, " & _
              "  TSC_Journal.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib, COALESCE(TSC_Compte.Appli_Id,0) AS Appli_Id, "
        ' In ELRETRA mode the period label is prefixed with the calendar year label. Otherwise the
        ' outer select returns Null for it.
        sSQL &= IIf(chkBalanceActionELRETRA.Checked, "  (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, ", "")
        ' Amounts are stored in hundredths: each sum is cast to float8 and divided by 100, so a
        ' 1250 credit less a 250 debit gives 10.0. Pension accounts get a null Solde_Avant and
        ' Solde_Apres. Each per-act column uses its own act filter, and the outer COALESCE turns
        ' "no entry" into 0. MntRmb and MntPaiSep negate debit totals, and MntEncaiss and
        ' MntPrelev sum credits only. MntTotalActions and Ecart are not computed here and come out
        ' as 0 and null.
        sSQL &= _
             "  CASE COALESCE(TSC_Compte.Appli_Id,0)" & _
             "    WHEN " & ENUM_APPLI.Pension & " THEN NULL " & _
             "    ELSE (COALESCE(SUM(CASE Journal_Date_Heure_Action < " & sDateDebut & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ELSE 0 END),0))::float8/100 END AS Solde_Avant, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.SelfService & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntConsoSelf, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.SnackBar & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntConsoCafet, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.Photocopie & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntConsoPhotocopie, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.ArticleAVendre & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntConsoArticleAVendre, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.Acces & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntConsoAcces, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.Majoration & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntMajoration, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.EncaissManuel & " WHEN True THEN Journal_Mnt_Credit END),0))::float8/100 AS MntEncaiss, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.PrelevManuel & " WHEN True THEN Journal_Mnt_Credit END),0))::float8/100 AS MntPrelev, " & _
             " -(COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.RemboursManuel & " WHEN True THEN Journal_Mnt_Debit END),0))::float8/100 AS MntRmb, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.VirementManuel & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntVir, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.AffectManuel & " WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntReaffect, " & _
             "  (COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte IN (217, 1015, 1016, 1017) WHEN True THEN COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) END),0))::float8/100 AS MntMouvElretra, " & _
             " -(COALESCE(SUM(CASE Journal_Date_Heure_Action >= " & sDateDebut & " AND Journal_Acte = " & ENUM_JOURNAL_ACTE.PaiSepa & " WHEN True THEN Journal_Mnt_Debit END),0))::float8/100 AS MntPaiSep, " & _
             "  0::float8 AS MntTotalActions, " & _
             "  CASE COALESCE(TSC_Compte.Appli_Id,0)" & _
             "    WHEN " & ENUM_APPLI.Pension & " THEN NULL " & _
             "    ELSE (COALESCE(SUM(Journal_Mnt_Credit),0) - COALESCE(SUM(Journal_Mnt_Debit),0))::float8/100 END AS Solde_Apres, " & _
             "  Null::float8 AS Ecart " & _
             " FROM TSC_Journal " & _
             "   INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_Journal.Compte_Id " & _
             "   LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        ' These claim and period joins are added only in ELRETRA mode. Being LEFT joins, they keep
        ' entries that have no claim, and those entries fall in period 0 of LienDetail.
        sSQL &= IIf(chkBalanceActionELRETRA.Checked, " LEFT JOIN ELRETRA_Creance ON TSC_JournalCreance.Creance_Id = ELRETRA_Creance.Creance_Id " & _
               " LEFT JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id " & _
               "	LEFT JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id ", "")
        ' Holder and card joins are both LEFT, so an entry can come from either a holder or a
        ' disposable card. The establishment filter below accepts a match on either side.
        sSQL &= "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id " & _
              "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id " & _
              "   LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id " & _
              "   LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id " & _
              " WHERE True "
        ' The upper bound is the day after DateFin with a strict less-than, so the whole last day
        ' is included. For example, DateFin 31 gives "< day 1 of the next month". Because no lower
        ' bound is set, Solde_Apres is the balance at the end of the period.
        sSQL &= _
              "   AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeBalance.DateFin.AddDays(1).ToShortDateString)
        ' Without ELRETRA mode, entries linked to a claim are left out. With it, they are kept and
        ' split by billing period.
        If Not chkBalanceActionELRETRA.Checked Then
            sSQL += " AND TSC_JournalCreance.JournalCreance_Id IS Null "
        End If
        ' Manual transfer, reassignment, ELRETRA transfer and export entries are kept only when
        ' Compte_Id is not 0. Only accounts whose code starts with 4 are kept.
        sSQL &= _
       "   AND (Journal_Acte NOT IN (" & ENUM_JOURNAL_ACTE.VirementManuel & ", " & ENUM_JOURNAL_ACTE.AffectManuel & ", " & ENUM_JOURNAL_ACTE.VirementELRETRA & ", " & ENUM_JOURNAL_ACTE.A_Export & ") OR TSC_Journal.Compte_Id <> 0 ) " & _
       " AND Compte_Cpt_Affect LIKE '4%' " & _
       "   AND ( "
        ' A value of 0 means all establishments listed by Autorisation.GetListEtab. Any other
        ' value limits the rows to that one establishment.
        If cboEtab.Value <> 0 Then
            sSQL &= " ( TSF_Hote.Etab_Id = " & CLng(cboEtab.Value) & " OR  TSF_JetDistrib.Etab_Id = " & CLng(cboEtab.Value) & " ) "
        Else
            sSQL &= " ( TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") ) "
        End If
        sSQL &= "       ) "
        ' The period filter applies only when ELRETRA is active, a period other than 0 is chosen and
        ' the box is checked. Entries with no claim period still pass.
        If Variables.ListAppli.Item(ENUM_APPLI.ELRETRA).IsActivate AndAlso Not cboBalanceActionPeriode.Value Is Nothing AndAlso cboBalanceActionPeriode.Value <> 0 AndAlso chkBalanceActionELRETRA.Checked Then
            sSQL += " AND (ELRETRA_Creance.Periode_Id IS Null OR ELRETRA_Creance.Periode_Id = " & CLng(cboBalanceActionPeriode.Value) & ") "
        End If
        ' Every non-aggregated column of the inner select must be listed here. The period columns
        ' are added only in ELRETRA mode, to match the select.
        sSQL += " GROUP BY TSF_Hote.Hote_EleCom, TSC_Journal.Jet_Id, Jet_Cj, TSC_Journal.Hote_Id, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, "
        sSQL &= IIf(chkBalanceActionELRETRA.Checked, "AnneeCivile_Lib, TSC_Periode.Periode_Lib, TSC_Periode.Periode_Id, ", "")
        sSQL += " TSC_Journal.Compte_Id, TSC_Compte.Compte_Lib, TSC_Compte.Compte_Cpt_Affect, TSC_Compte.Appli_Id "
        ' The outer query sums the inner rows again over LienDetail and the display columns. Its
        ' grouping uses the period label, not Periode_Id. For Pension accounts the null balances
        ' stay null, because SUM over nulls is null.
        sSQL &= ") AS MaBalanceAction "
        sSQL &= " GROUP BY LienDetail, Hote_EleCom, Hote_EleCom_Lib, Jet_Id, Hote_Id, Hote, Division_Divcod, "
        sSQL &= IIf(chkBalanceActionELRETRA.Checked, "Periode_Lib, ", "")
        sSQL &= " Compte_Id, Compte_Lib, Appli_Id "
        ' Rows are sorted by account label first, so each account's holders appear together,
        ' ordered by host type and key.
        sSQL &= " ORDER BY Compte_Lib, Hote_EleCom, LienDetail, Hote, Hote_Id, Jet_Id "

        ' If the run was cancelled before the query, nothing is executed. A database error is
        ' shown in a message box and the grid stays empty.
        If TraitementAnnule Then
            ' On fait rien
        ElseIf Not Variables.BDD.ExecuteSelect(sSQL, "BalanceAction", dtsMaBalanceAction) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Copy duplicates both schema and rows, so every parent row has identical detail rows.
            ' The copy is renamed before it is added because table names in a DataSet must be
            ' unique.
            dtbMaBalanceActionDetail = dtsMaBalanceAction.Tables.Item("BalanceAction").Copy
            dtbMaBalanceActionDetail.TableName = "BalanceActionDetail"
            dtsMaBalanceAction.Tables.Add(dtbMaBalanceActionDetail)

            dtcParent = dtsMaBalanceAction.Tables.Item("BalanceAction").Columns.Item("LienDetail")
            dtcFille = dtsMaBalanceAction.Tables.Item("BalanceActionDetail").Columns.Item("LienDetail")
            ' The relation is created without constraints, so no unique key is forced on the
            ' parent LienDetail. This matters because LienDetail leaves out the holder, and
            ' several parent rows share one key. Each of those rows relates to every detail row
            ' with that key.
            elretraMaBalanceAction = New DataRelation("rel", dtcParent, dtcFille, False)

            dtsMaBalanceAction.Relations.Add(elretraMaBalanceAction)

            ' Cancellation is checked before and after the cleanup. If
            ' NettoyerBalanceActionRegroupee returns False, the grid is left cleared.
            If TraitementAnnule Then
            ElseIf Not NettoyerBalanceActionRegroupee(dtsMaBalanceAction) Then
            ElseIf TraitementAnnule Then
            Else
                ' Maj de la grille
                grdBalanceAction.BeginUpdate()
                ' The whole data set is bound, relation included, so detail rows are reachable
                ' under their parent rows.
                grdBalanceAction.DataSource = dtsMaBalanceAction
                grdBalanceAction.DataBind()

                ' Runs after DataBind, inside BeginUpdate/EndUpdate, so its changes to the bound
                ' grid are repainted once.
                ModifGridBalanceAction()

                grdBalanceAction.EndUpdate()
            End If
        End If

        ' Called whether the query succeeded, failed or was cancelled, so the running state is
        ' always ended.
        StopTraitement()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

End Class
