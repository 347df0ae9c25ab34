' Builds the history view for balance transfers: it lists assignable accounts, enables the
' transfer button, and reads transfer journal lines for the chosen period into a two-level grid.
' SelectTransfertHisto runs one debit query and one credit query into a single DataSet and links
' them on Journal_Piece. optNbDonateur decides which table is the parent: "UnDonateur" puts debit
' lines on top with credit lines as children, and any other value reverses this. _TypeTransfert
' switches credit lines between receivable-linked lines (Sapin) and plain account lines.
' ModifGridTransfertHisto must run after DataBind, because it expects bands 0 and 1 and the column
' names produced by whichever queries ran.
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime

Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

#Region " Données à communiquer "


#End Region
#Region " Données privés "

#End Region
#Region " Select "

    ''' <summary>
    ''' Returns a ValueList keyed by Compte_Id whose display text is "label - assigned account",
    ''' ordered by assigned account. Only accounts whose Compte_Cpt_Affect starts with "4" are kept,
    ''' and each must be linked to an establishment through TSC_CompteEtab. For example, _EtabId = 5
    ''' keeps only accounts linked to establishment 5. _EtabId = 0 accepts any establishment in the
    ''' user's authorised list.
    ''' </summary>
    Private Function SelectListeCompteMultiBenef(ByVal _EtabId As Integer) As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        ' DISTINCT is needed because the LEFT JOIN on TSC_CptAffect can return one row per
        ' assignment for the same account. That table adds no columns, so the duplicate rows are
        ' identical and collapse into one.
        Dim sSql As String = "SELECT DISTINCT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Lib, TSC_Compte.Compte_Cpt_Affect "
        sSql &= "FROM TSC_Compte "
        sSql &= "LEFT JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        sSql &= "WHERE TSC_Compte.Compte_Cpt_Affect LIKE '4%' "
        ' Sapin transfers keep only accounts carrying the fixed application id, while every other
        ' transfer type keeps accounts with no application id at all.
        If _TypeTransfert = Journal.TypeTransf.Sapin Then
            sSql &= "AND TSC_Compte.Appli_Id = " & 11
        Else
            sSql &= "AND TSC_Compte.Appli_Id IS Null "
        End If
        sSql &= "  AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sSql &= "              FROM TSC_CompteEtab "
        sSql &= "              WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' Zero means no specific establishment, so the filter falls back to the list returned by
        ' Autorisation.GetListEtab.
        If _EtabId <> 0 Then
            sSql &= "              AND TSC_CompteEtab.Etab_Id = " & _EtabId
        Else
            sSql &= "              AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        sSql &= "             ) "
        sSql &= "ORDER BY TSC_Compte.Compte_Cpt_Affect "

        Liste = [Global].Controls.RempliValueList(sSql, "Compte_Id", "Lib")

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)

        Return Liste

    End Function

#End Region
#Region " Validation "

    ''' <summary>
    ''' Enables the transfer button only when the user has Modifier access on TransfertSolde and
    ''' IsSaisieValideTransfert returns True. AndAlso skips the input validation entirely when
    ''' access is missing.
    ''' </summary>
    Private Sub ValideTransfert()

        cmdTransferer.Enabled = (Autorisation.TypeAcces([Global].Droit.TransfertSolde) = [Global].TypeAcces.Modifier AndAlso IsSaisieValideTransfert())

    End Sub

#End Region
#Region " Transfert -> Historique "

    ''' <summary>
    ''' Applies the TransfertSolde rights to the Historique tab and its buttons, then sets the
    ''' period to the current month. The period must be set before SelectTransfertHisto, because the
    ''' query reads tsPeriode.DateDebut and DateFin. Edit mode is reset to Aucun afterwards.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()

        Autorisation.AccesTab([Global].Droit.TransfertSolde, tabTransfert.Tabs("Historique"))

        BoutonsHisto.AccesBoutons([Global].Droit.TransfertSolde)

        tsPeriode.InitPeriode(ControlsLook.TS_Periode.InitDate.MoisEnCours)

        '' APERCU 
        SelectTransfertHisto()

        BoutonsHisto.ModeEdit = ControlsLook.ModeEdit.Aucun

    End Sub

#Region " Select "

    ''' <summary>
    ''' Builds the debit and credit queries, loads both into one DataSet, relates them on
    ''' Journal_Piece and binds the result to grdTransfertHisto. Every query failure shows the
    ''' database error and jumps to Fin. That skips binding, so the grid keeps its previous content,
    ''' but the cursor is still restored.
    ''' </summary>
    Private Sub SelectTransfertHisto()

        Dim Mydata As DataSet
        Dim sSqlDebit As String = String.Empty
        Dim sSqlCredit As String = String.Empty
        Mydata = New DataSet

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        '' APERCU 

        sSqlDebit = "  SELECT DISTINCT TSC_Journal.Hote_Id, TSF_Hote.Etab_Id, TSC_Journal.Journal_Date_Heure_Action As Jour, TSC_Journal.Journal_Piece,"
        ' Debit side: transfer journal lines with a positive debit, excluding the Potentiel
        ' account and any account tied to an application.
        sSqlDebit &= " TSF_Hote.Hote_Elenom As Hote_Elenom_Debit, TSF_Hote.Hote_Elepre As Hote_Elepre_Debit,"
        sSqlDebit &= " CAST(TSC_Journal.Journal_Mnt_Debit AS real) As Journal_Mnt_Debit,"
        sSqlDebit &= " (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib_Debit,"
        sSqlDebit &= " Fqe_Num, Bfm_Id, "
        ' Rows outside the user's establishments are still loaded but carry EtabAutorise = False.
        ' ModifGridTransfertHisto later greys them and removes parents that have no authorised row
        ' at all.
        sSqlDebit &= " CASE WHEN TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") THEN True ELSE False End AS EtabAutorise "
        sSqlDebit &= " FROM TSC_Journal"
        sSqlDebit &= "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id"
        sSqlDebit &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        sSqlDebit &= "	LEFT JOIN TSC_FQE ON TSC_Journal.FQE_Id = TSC_FQE.FQE_Id"
        sSqlDebit &= " WHERE TSC_Journal.Journal_Acte = " & CInt([Global].Journal.JournalActe.Transfert)
        sSqlDebit &= "	AND TSC_Compte.Compte_Id <> " & CInt(Compte_.Potentiel)
        sSqlDebit &= "	AND TSC_Compte.Appli_Id IS NULL "
        sSqlDebit &= "	AND TSC_Journal.Journal_Mnt_Debit > 0 "
        ' The period is half-open: start date included, and day after DateFin excluded. With a
        ' period from the 1st to the 31st, an entry at 23:59 on the 31st is kept and one at 00:00
        ' on the next day is not.
        sSqlDebit &= "	AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
        sSqlDebit &= "	AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
        ' Counts the credit lines of the same piece that are linked to a receivable in
        ' TSC_JournalCreance. Sapin keeps only pieces with at least one such line, and other types
        ' keep only pieces with none.
        sSqlDebit &= "	AND(SELECT COUNT(Mon_J2.Hote_Id) As NbCreanceBenef "
        sSqlDebit &= "	      FROM TSC_Journal As Mon_J2 "
        sSqlDebit &= "	      INNER JOIN TSC_JournalCreance AS Mon_JC2 ON Mon_J2.Journal_Id = Mon_JC2.Journal_Id "
        sSqlDebit &= "	    WHERE Mon_J2.Journal_Acte = " & CInt([Global].Journal.JournalActe.Transfert) & " "
        sSqlDebit &= "	      AND Mon_J2.Compte_Id <> 0 "
        sSqlDebit &= "	      AND Mon_J2.Journal_Mnt_Credit > 0 "
        sSqlDebit &= "	      AND TSC_Journal.Journal_Piece = Mon_J2.Journal_Piece "
        sSqlDebit &= "	   ) " & IIf(_TypeTransfert = Journal.TypeTransf.Sapin, ">= 1 ", "= 0 ")
        ' In single-donor mode, a debit piece is kept only if it has fewer than two debit lines,
        ' and results are ordered by date. In the other mode no donor count is applied here, and
        ' rows are ordered by donor name because debit lines are the children.
        If optNbDonateur.Value = "UnDonateur" Then
            sSqlDebit &= "	AND(SELECT COUNT(Mon_Journal.Hote_Id) As NbDonateurs"
            sSqlDebit &= "		FROM TSC_Journal As Mon_Journal"
            sSqlDebit &= "		WHERE Mon_Journal.Journal_Acte = " & CInt([Global].Journal.JournalActe.Transfert)
            sSqlDebit &= "		AND Mon_Journal.Compte_Id <> " & CInt(Compte_.Potentiel)
            sSqlDebit &= "		AND Mon_Journal.Journal_Mnt_Debit > 0"
            sSqlDebit &= "		AND TSC_Journal.Journal_Piece = Mon_Journal.Journal_Piece"
            sSqlDebit &= "		) < 2"
            sSqlDebit &= " ORDER BY Jour"

        Else
            sSqlDebit &= " ORDER BY Hote_Elenom_Debit, Hote_Elepre_Debit"

        End If

        sSqlCredit = "  SELECT DISTINCT TSC_Journal.Hote_Id, TSF_Hote.Etab_Id, TSC_Journal.Journal_Date_Heure_Action As Jour, TSC_Journal.Journal_Piece,"
        sSqlCredit &= " TSF_Hote.Hote_Elenom As Hote_Elenom_Credit, TSF_Hote.Hote_Elepre As Hote_Elepre_Credit,"
        ' Sapin sums the credit per group and shows the receivable label, which is why a GROUP BY
        ' is appended further down in both modes. Other types show the raw amount and the account
        ' label without aggregation.
        If _TypeTransfert = Journal.TypeTransf.Sapin Then
            sSqlCredit &= " CAST(SUM(TSC_Journal.Journal_Mnt_Credit) AS real) As Journal_Mnt_Credit,"
            sSqlCredit &= " ELRETRA_Creance.Creance_Lib, "
        Else
            sSqlCredit &= " CAST(TSC_Journal.Journal_Mnt_Credit AS real) As Journal_Mnt_Credit,"
            sSqlCredit &= " (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib_Credit, "
        End If
        sSqlCredit &= " Fqe_Num, Bfm_Id, "
        sSqlCredit &= " CASE WHEN TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") THEN True ELSE False End AS EtabAutorise "
        sSqlCredit &= " FROM TSC_Journal"
        sSqlCredit &= "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id"
        If _TypeTransfert = Journal.TypeTransf.Sapin Then
            sSqlCredit &= "	INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id"
            sSqlCredit &= "	INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id"
        End If
        sSqlCredit &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        sSqlCredit &= "	LEFT JOIN TSC_FQE ON TSC_Journal.FQE_Id = TSC_FQE.FQE_Id"
        ' Together with the Creance_Id IS NULL test below, this LEFT JOIN keeps only credit lines
        ' with no linked receivable for non-Sapin transfers.
        If _TypeTransfert <> Journal.TypeTransf.Sapin Then
            sSqlCredit &= "	LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id"
        End If
        sSqlCredit &= " WHERE TSC_Journal.Journal_Acte = " & CInt([Global].Journal.JournalActe.Transfert)
        sSqlCredit &= "	AND TSC_Compte.Compte_Id <> " & CInt(Compte_.Potentiel)
        sSqlCredit &= "	AND TSC_Journal.Journal_Mnt_Credit > 0"
        sSqlCredit &= "	AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
        sSqlCredit &= "	AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
        If _TypeTransfert <> Journal.TypeTransf.Sapin Then
            sSqlCredit &= "	AND TSC_JournalCreance.Creance_Id IS NULL "
        End If
        If optNbDonateur.Value = "UnDonateur" Then
            If _TypeTransfert = Journal.TypeTransf.Sapin Then
                sSqlCredit &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Journal_Date_Heure_Action, TSC_Journal.Journal_Piece, TSF_Hote.Etab_Id, "
                sSqlCredit &= "   TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, ELRETRA_Creance.Creance_Lib, Fqe_Num, Bfm_Id "
            End If
            sSqlCredit &= " ORDER BY Hote_Elenom_Credit, Hote_Elepre_Credit"
        Else
            ' Multi-donor mode: a credit piece is kept when it has fewer than two distinct
            ' beneficiaries and more than one donor on the debit side, so each parent credit line
            ' fans out to several debit children.
            sSqlCredit &= "	AND(SELECT COUNT(DISTINCT Mon_Journal.Hote_Id) As NbBeneficiaires"
            sSqlCredit &= "		FROM TSC_Journal As Mon_Journal"
            If _TypeTransfert = Journal.TypeTransf.Sapin Then
                sSqlCredit &= "		INNER JOIN TSC_JournalCreance As Mon_JournalCreance ON Mon_Journal.Journal_Id = Mon_JournalCreance.Journal_Id"
            Else
                sSqlCredit &= "		LEFT JOIN TSC_JournalCreance As Mon_JournalCreance ON Mon_Journal.Journal_Id = Mon_JournalCreance.Journal_Id"
            End If
            sSqlCredit &= "		WHERE Mon_Journal.Journal_Acte = " & CInt([Global].Journal.JournalActe.Transfert)
            If _TypeTransfert <> Journal.TypeTransf.Sapin Then
                sSqlCredit &= "		AND TSC_JournalCreance.Creance_Id Is Null"
            End If
            sSqlCredit &= "		AND Mon_Journal.Compte_Id <> " & CInt(Compte_.Potentiel)
            sSqlCredit &= "		AND Mon_Journal.Journal_Mnt_Credit > 0"
            sSqlCredit &= "		AND TSC_Journal.Journal_Piece = Mon_Journal.Journal_Piece"
            sSqlCredit &= "		) < 2"
            sSqlCredit &= "	AND(SELECT COUNT(Mon_Journal2.Hote_Id) As NbDonateurs"
            sSqlCredit &= "		FROM TSC_Journal As Mon_Journal2"
            sSqlCredit &= "		WHERE Mon_Journal2.Journal_Acte = " & CInt([Global].Journal.JournalActe.Transfert)
            sSqlCredit &= "		AND Mon_Journal2.Compte_Id <> " & CInt(Compte_.Potentiel)
            sSqlCredit &= "		AND Mon_Journal2.Journal_Mnt_Debit > 0"
            sSqlCredit &= "		AND TSC_Journal.Journal_Piece = Mon_Journal2.Journal_Piece"
            sSqlCredit &= "		) > 1"
            If _TypeTransfert = Journal.TypeTransf.Sapin Then
                sSqlCredit &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Journal_Date_Heure_Action, TSC_Journal.Journal_Piece, TSF_Hote.Etab_Id, "
                sSqlCredit &= "   TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, ELRETRA_Creance.Creance_Lib, Fqe_Num, Bfm_Id "
            End If
            sSqlCredit &= " ORDER BY Jour"
        End If

        ' Both queries fill the same DataSet. The table that becomes the parent band is loaded
        ' first, matching the direction of the relation built below.
        If optNbDonateur.Value = "UnDonateur" Then
            If BDD.ExecuteSelect(sSqlDebit, "DebitTransfert", Mydata) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            If BDD.ExecuteSelect(sSqlCredit, "CreditTransfert", Mydata) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
        Else
            If BDD.ExecuteSelect(sSqlCredit, "CreditTransfert", Mydata) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            If BDD.ExecuteSelect(sSqlDebit, "DebitTransfert", Mydata) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
        End If

        ' On fabrique la relation entre mes 2 table
        Try
            Dim rel As DataRelation
            If optNbDonateur.Value = "UnDonateur" Then
                ' The relation uses createConstraints = False, so Journal_Piece need not be unique
                ' in the parent table, and child rows without a matching parent do not raise
                ' errors. If the relation fails, only a message is shown and binding still
                ' proceeds.
                rel = New DataRelation("rel", Mydata.Tables("DebitTransfert").Columns("Journal_Piece"), Mydata.Tables("CreditTransfert").Columns("Journal_Piece"), False)
            Else
                rel = New DataRelation("rel", Mydata.Tables("CreditTransfert").Columns("Journal_Piece"), Mydata.Tables("DebitTransfert").Columns("Journal_Piece"), False)
            End If
            Mydata.Relations.Add(rel)

        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Painting is suspended while the grid is bound and formatted, so the user sees one
        ' refresh instead of one per column change.
        grdTransfertHisto.BeginUpdate()
        grdTransfertHisto.DataSource = Mydata
        grdTransfertHisto.DataBind()
        ModifGridTransfertHisto()
        grdTransfertHisto.EndUpdate()

Fin:
        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)

    End Sub

#End Region
#Region " Modif Grid "

    ''' <summary>
    ''' Formats the bound history grid and removes parent rows the user may not see. BandeDebit is
    ''' always band 0, which holds credit columns when optNbDonateur is not "UnDonateur". That is
    ''' why every column reference below is chosen by that option.
    ''' </summary>
    Private Sub ModifGridTransfertHisto()

        Dim BandeDebit As Infragistics.Win.UltraWinGrid.UltraGridBand = grdTransfertHisto.Bands(0)
        Dim BandeTransfert As Infragistics.Win.UltraWinGrid.UltraGridBand = grdTransfertHisto.Bands(1)

        Dim hComponent As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        For Each Bandhisto As Infragistics.Win.UltraWinGrid.UltraGridBand In grdTransfertHisto.Bands
            For Each hComponent In Bandhisto.Columns
                ' Each caption is read from the resource manager under the key "<form
                ' name>.<column key>", for both bands.
                hComponent.Header.Caption = rmLibelle.GetString(Me.Name & "." & hComponent.Key)
            Next
        Next

        'AllowColSizing
        BandeDebit.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        BandeTransfert.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        'Column Visible
        BandeDebit.Columns("Hote_Id").Hidden = True
        BandeDebit.Columns("Etab_Id").Hidden = True
        BandeDebit.Columns("BFM_Id").Hidden = True
        BandeDebit.Columns("EtabAutorise").Hidden = True

        ' Jour and Journal_Piece are hidden on the child band because they repeat the parent's
        ' piece and date. Hote_Id, Etab_Id and EtabAutorise are kept in the data only for the
        ' authorisation check below.
        BandeTransfert.Columns("Hote_Id").Hidden = True
        BandeTransfert.Columns("Etab_Id").Hidden = True
        BandeTransfert.Columns("Jour").Hidden = True
        BandeTransfert.Columns("Journal_Piece").Hidden = True
        BandeTransfert.Columns("BFM_Id").Hidden = True
        BandeTransfert.Columns("EtabAutorise").Hidden = True


        'Column Width - Size
        BandeDebit.Columns("Jour").Width = 110
        BandeDebit.Columns("Journal_Piece").Width = 70
        ' Column names differ by mode because band 0 holds debit columns in single-donor mode and
        ' credit columns otherwise. The Sapin credit table has Creance_Lib instead of
        ' Compte_Lib_Credit.
        If optNbDonateur.Value = "UnDonateur" Then
            BandeDebit.Columns("Hote_Elenom_Debit").Width = 140
            BandeDebit.Columns("Hote_Elepre_Debit").Width = 140
            BandeDebit.Columns("Compte_Lib_Debit").Width = 160
            BandeDebit.Columns("Journal_Mnt_Debit").Width = 70

            BandeTransfert.Columns("Hote_Elenom_Credit").Width = 140
            BandeTransfert.Columns("Hote_Elepre_Credit").Width = 140
            If _TypeTransfert = Journal.TypeTransf.Sapin Then
                BandeTransfert.Columns("Creance_Lib").Width = 145
            Else
                BandeTransfert.Columns("Compte_Lib_Credit").Width = 145
            End If

            BandeTransfert.Columns("Journal_Mnt_Credit").Width = 80
        Else
            BandeDebit.Columns("Hote_Elenom_Credit").Width = 140
            BandeDebit.Columns("Hote_Elepre_Credit").Width = 140
            If _TypeTransfert = Journal.TypeTransf.Sapin Then
                BandeDebit.Columns("Creance_Lib").Width = 160
            Else
                BandeDebit.Columns("Compte_Lib_Credit").Width = 160
            End If
            BandeDebit.Columns("Journal_Mnt_Credit").Width = 70

            BandeTransfert.Columns("Hote_Elenom_Debit").Width = 140
            BandeTransfert.Columns("Hote_Elepre_Debit").Width = 140
            BandeTransfert.Columns("Compte_Lib_Debit").Width = 145
            BandeTransfert.Columns("Journal_Mnt_Debit").Width = 80
        End If

        'Column masque date
        BandeDebit.Columns("Jour").MaskInput = "dd/mm/yy hh:mm:ss"
        BandeDebit.Columns("Jour").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        BandeDebit.Columns("Jour").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        BandeDebit.Columns("Jour").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        'Column Pyjama
        grdTransfertHisto.Pyjama(grdTransfertHisto.Bands(0), "Jour")

        'colonne montant alignée à droite et T.S : Sans option multiligne sélectionner
        grdTransfertHisto.ActiveRowAppearance = Nothing
        'Affichage Expand 
        grdTransfertHisto.AfficheExpand = True

        ' The amount columns that get right alignment and the numeric mask follow the same
        ' parent/child swap as the widths above.
        If optNbDonateur.Value = "UnDonateur" Then
            BandeDebit.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            BandeTransfert.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            'masque de saisie sur la colonnes montants
            BandeDebit.Columns("Journal_Mnt_Debit").MaskInput = "nnnnnn.nn"
            BandeTransfert.Columns("Journal_Mnt_Credit").MaskInput = "nnnnnn.nn"
        Else
            BandeDebit.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            BandeTransfert.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            'masque de saisie sur la colonnes montants
            BandeDebit.Columns("Journal_Mnt_Credit").MaskInput = "nnnnnn.nn"
            BandeTransfert.Columns("Journal_Mnt_Debit").MaskInput = "nnnnnn.nn"
        End If


        BandeDebit.Columns("Journal_Piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right


        Dim BooDebitAutorise As Boolean = False
        Dim iRow As Integer

        ' The loop walks rows from last to first because a row may be deleted inside it. Going
        ' forward would skip a row after each deletion; for example, deleting index 2 of 5 shifts
        ' the old index 3 down into position 2.
        For iRow = grdTransfertHisto.Rows.Count - 1 To 0 Step -1
            Dim BandeRow As Infragistics.Win.UltraWinGrid.UltraGridRow = grdTransfertHisto.Rows(iRow)
            ' The parent's flag is the starting value, and it becomes True as soon as any child is
            ' authorised. For example, a parent with False and children [False, True] is kept, but
            ' the parent and the first child are greyed out.
            BooDebitAutorise = CBool(BandeRow.Cells("EtabAutorise").Value)

            If Not BandeRow.Cells("EtabAutorise").Value Then
                BandeRow.Appearance.ForeColor = Color.Gray
            End If

            If optNbDonateur.Value = "UnDonateur" Then
                ' The amounts come from the database as real values and are converted with
                ' AmountToDecimal before display; the same is done on every child row.
                BandeRow.Cells("Journal_Mnt_Debit").Value = Convert.AmountToDecimal(BandeRow.Cells("Journal_Mnt_Debit").Value)

                For Each TransfertRow As Infragistics.Win.UltraWinGrid.UltraGridRow In BandeRow.ChildBands(0).Rows
                    TransfertRow.Cells("Journal_Mnt_Credit").Value = Convert.AmountToDecimal(TransfertRow.Cells("Journal_Mnt_Credit").Value)

                    If Not BooDebitAutorise Then
                        BooDebitAutorise = TransfertRow.Cells("EtabAutorise").Value
                    End If

                    If Not TransfertRow.Cells("EtabAutorise").Value Then
                        TransfertRow.Appearance.ForeColor = Color.Gray
                    End If
                Next
            Else
                BandeRow.Cells("Journal_Mnt_Credit").Value = Convert.AmountToDecimal(BandeRow.Cells("Journal_Mnt_Credit").Value)

                For Each TransfertRow As Infragistics.Win.UltraWinGrid.UltraGridRow In BandeRow.ChildBands(0).Rows
                    TransfertRow.Cells("Journal_Mnt_Debit").Value = Convert.AmountToDecimal(TransfertRow.Cells("Journal_Mnt_Debit").Value)

                    If Not BooDebitAutorise Then
                        BooDebitAutorise = TransfertRow.Cells("EtabAutorise").Value
                    End If

                    If Not TransfertRow.Cells("EtabAutorise").Value Then
                        TransfertRow.Appearance.ForeColor = Color.Gray
                    End If
                Next
            End If

            ' A parent row is removed, together with its children, only when neither it nor any
            ' child belongs to an authorised establishment. Delete(False) skips the confirmation
            ' prompt.
            If Not BooDebitAutorise Then
                BandeRow.Delete(False)
            End If
        Next


        BandeDebit.Columns("Journal_Piece").Header.ToolTipText = rmLibelle.GetString(Me.Name & ".journal_piece_compta")

        ' Pushes the pending cell changes, that is the converted amounts and the row deletions,
        ' into the bound DataSet. Nothing in this method writes to the database.
        grdTransfertHisto.UpdateData()
    End Sub

#End Region

#End Region

End Class
