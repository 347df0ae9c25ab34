' Fills the receipts history grid, grouped by credit account, by running three SQL queries into
' one DataSet. The first query lists credit journal lines for the chosen period and filters. It
' can have two SELECT branches joined by UNION: a direct branch with one row per host, and a
' cumulative CJ branch with one row per Jet. The second query totals amounts per credit account,
' using the same branch choice, joins and filters. The third loads the service-fixe tariffs and
' their price lines. Each query runs only if the one before it succeeded, and only then is the
' grid bound and the print button enabled.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion


Partial Public Class frmEncaiss
    Inherits VELRELIA.Forms.FormTS

#Region " Liste encaissement par Crédit "

    ''' <summary>
    ''' The direct branch runs when a commercial element is selected, when chkCJ is unchecked, or in
    ''' Creances mode. The CJ branch runs only outside Creances mode, and only when chkCJ is checked
    ''' or no element is selected. At least one branch always runs, so the ORDER BY appended after
    ''' them never stands alone. Example outside Creances mode: no element and chkCJ unchecked gives
    ''' both branches; no element and chkCJ checked gives only the CJ branch.
    ''' </summary>
    Private Sub SelectEncaissHistoParCredit()
        ' strSql starts empty so that the Length > 0 test before each UNION can tell whether the
        ' direct branch was written.
        Dim strSql As String = String.Empty
        ' Receives three tables: "DateEncaiss" (detail), "TotalEncaiss" (sums per account) and
        ' "Tarif". All three are bound to the grid together.
        Dim dsEncaissement As New DataSet

        'curseur sablier
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'ENCAISSEMENT DIRECT (sauf les créances)
        If (selEleCom.Valeur <> "" OrElse chkCJ.Checked = False OrElse _TypeEncaissement = Journal.TypeEncaiss.Creances) Then

            'créances c'est ajouté pour encaisser une créance estimée, le titre apparait bien dans credit
            strSql = " SELECT TSC_Journal.Hote_Id, Null AS Jet_Id, TSC_Journal.Journal_Id, TSC_Journal.Journal_Date_Heure_Action As Jour, TSC_Journal.Journal_Piece, "
            strSql += "	TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Division.Division_Divcod, TSF_Hote.Hote_EleCom, "
            strSql += "	(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib_Credit, "
            ' Correlated scalar subquery that returns the host's tariff for Appli_Id = 1, or null
            ' when the host has none. The next line builds the matching label from the same join.
            strSql += "   (SELECT TSC_Tarif.Tarif_Id                                        FROM TSC_HoteTarif INNER JOIN TSC_Tarif ON TSC_Tarif.Tarif_Id = TSC_HoteTarif.Tarif_Id WHERE TSC_HoteTarif.Hote_Id = TSC_Journal.Hote_Id AND TSC_Tarif.Appli_Id = 1) AS Tarif_Id,"
            strSql += "   (SELECT TSC_Tarif.Tarif_Num_Tarif || ' - ' || TSC_Tarif.Tarif_Lib FROM TSC_HoteTarif INNER JOIN TSC_Tarif ON TSC_Tarif.Tarif_Id = TSC_HoteTarif.Tarif_Id WHERE TSC_HoteTarif.Hote_Id = TSC_Journal.Hote_Id AND TSC_Tarif.Appli_Id = 1) AS Tarif_Lib,"
            ' The creance columns are added only in Creances mode, and the CJ branch is never
            ' built in that mode. So the two UNION branches always have the same column count and
            ' order.
            If _TypeEncaissement = Journal.TypeEncaiss.Creances Then
                strSql += " TSC_JournalCreance.Creance_Id, ELRETRA_Creance.Creance_Lib, "
            End If
            ' Amounts are stored in hundredths. The raw integer is kept for numeric use, and a
            ' text copy is divided by 100 and formatted with To_Char, where D is the locale
            ' decimal separator. Example: 12345 becomes 123.45.
            strSql += "	TSC_Journal.Journal_Mnt_Credit As Journal_Mnt_Credit_Num, "
            strSql += "	CAST(To_Char(Float8(TSC_Journal.Journal_Mnt_Credit)/100, '999990D99') AS varchar) As Journal_Mnt_Credit, "
            strSql += " TSC_Journal.Fqe_Id, TSC_FQE.Fqe_Num, TSC_Journal.Bfm_Id, "
            strSql += " TSC_JournalEncaiss.Be_Id, "
            strSql += " TSC_BE.Be_Num, "
            ' J2 is the journal line that owns the paired TSC_JournalEncaiss record. Its invoice,
            ' form and account (C2) describe the debit side of the receipt.
            strSql += " J2.Fqe_Id AS Fqe_Id_Debit, FQE2.Fqe_Num AS Fqe_Num_Debit, J2.Bfm_Id AS Bfm_Id_Debit, "
            strSql += "	(C2.Compte_Lib || ' - ' || C2.Compte_Cpt_Affect) AS Compte_Lib_Debit, "
            strSql += "	TSC_JournalEncaiss.JournalEncaiss_Tireur, TSC_JournalEncaiss.JournalEncaiss_Num_Chq, "
            ' Appli_Borne is a constant empty text column, present in both branches so they keep
            ' the same shape.
            strSql += " TSC_JournalEncaiss.Appli_Id, JournalEncaiss_Borne, '' As Appli_Borne,"
            ' True when more than one journal line of the same piece has an encaiss record.
            ' COUNT(J.Hote_Id) skips rows with a null host, so only host lines are counted here.
            ' The CJ branch counts Jet_Id instead.
            strSql += " ((SELECT COUNT(J.Hote_Id) FROM TSC_Journal AS J INNER JOIN TSC_JournalEncaiss AS JE ON J.Journal_Id = JE.Journal_Id WHERE J.Journal_Piece = TSC_Journal.Journal_Piece) > 1 )::boolean As MultiEncaisseurs "
            strSql += " FROM TSC_Journal "

            'jointure avec les tables créances
            'créance slmt utilisé pour l'encai créance
            If _TypeEncaissement = Journal.TypeEncaiss.Creances Then
                ' Inner joins: in Creances mode, only credit lines linked to a receivable are
                ' kept, and its label is added.
                strSql += " INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
                strSql += " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
            End If

            'ici jointure sur une sous-requete utile dans le cas d'un remboursement
            'car on laisse le même N° de pièce pour le remboursement : ex CR n°10, meme Pièce n°1 et remise
            'ATTENTION dans le cas d'un remboursement ou d'un lettrage compte pas dans les remises!!
            strSql += "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = (SELECT J.Journal_Id "
            ' Finds the encaiss journal line with the same piece number and the same host. If
            ' there is none, the inner join drops the credit line from the result.
            strSql += "                                                                     FROM TSC_JournalEncaiss AS JE "
            strSql += "                                                                       INNER JOIN TSC_Journal AS J ON JE.Journal_Id = J.Journal_Id "
            strSql += " 		                                                                WHERE J.Journal_Piece = TSC_Journal.Journal_Piece "
            strSql += "                                                                       AND J.Hote_Id = TSC_Journal.Hote_Id) "

            ' The payment method comes from the debit account C2, not from the credit line. Lines
            ' whose debit account has no TSC_MoyPaiement row are dropped, and an account with
            ' several payment methods yields one row per method.
            strSql += "   INNER JOIN TSC_Journal AS J2 ON J2.Journal_Id = TSC_JournalEncaiss.Journal_Id "
            strSql += "	  INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
            strSql += "	  INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id "
            strSql += "	  INNER JOIN TSC_MoyPaiement ON TSC_MoyPaiement.Compte_Id = C2.Compte_Id "
            strSql += "	  INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            ' LEFT JOINs keep the row, with nulls, when the host has no division or the line has
            ' no FQE or BE.
            strSql += "	  LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
            strSql += "	  LEFT JOIN TSC_FQE ON TSC_FQE.Fqe_Id = TSC_Journal.Fqe_Id "
            strSql += "	  LEFT JOIN TSC_BE ON TSC_BE.Be_Id = TSC_JournalEncaiss.Be_Id "
            strSql += "	  LEFT JOIN TSC_FQE AS FQE2 ON FQE2.Fqe_Id = J2.Fqe_Id "

            ' The period start is inclusive and the end is exclusive at the day after DateFin, so
            ' the whole last day is included. Example: DateFin on the 31st gives "< the 1st of the
            ' next month".
            strSql += " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
            strSql += "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
            ' Only credit acts are kept, and lines tied to a deposit (Caution_Id set) are
            ' excluded.
            strSql += "	AND TSC_Journal.Journal_Acte = " & Acte.CREDIT & " "
            strSql += "	AND TSC_Journal.Caution_Id IS Null "
            ' IIf inserts "" or "NOT". In Creances mode, only pieces that contain a creance-linked
            ' journal line are kept; otherwise those pieces are excluded. The J2 alias inside this
            ' subquery is local to it.
            strSql += " AND " & IIf(_TypeEncaissement = Journal.TypeEncaiss.Creances, "", "NOT") & " EXISTS"
            strSql += " (SELECT 1 FROM TSC_Journal AS J2"
            strSql += " INNER JOIN TSC_JournalCreance AS JC ON J2.Journal_Id = JC.Journal_Id "
            strSql += " WHERE TSC_Journal.Journal_Piece = J2.Journal_Piece) "
            ' filtre provenance 
            strSql += GetProvenance()

            'filtre élé com
            If selEleCom.Valeur <> "" Then strSql += "	AND TSF_Hote.Hote_EleCom IN (" & selEleCom.Valeur & ") "
            'filtre établissement
            If cboEtabEncaissHisto.Value <> 0 Then
                ' Filters either on one establishment or on the list returned by
                ' Autorisation.GetListEtab. The value is concatenated directly into the SQL text.
                strSql += " AND TSF_Hote.Etab_Id = " & cboEtabEncaissHisto.Value
            Else
                strSql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            End If
            ' Filtre Moyen de paiement
            If grdModePaiement.Valeur <> "" Then
                ' The payment-method and account selections are comma-separated id lists placed
                ' inside IN (...). They apply only when non-empty.
                strSql += "	AND TSC_MoyPaiement.MoyPaiement_Id IN (" & grdModePaiement.Valeur & ")"
            End If

            ' Filtre des comptes de crédit
            If grdCompte.Valeur <> "" Then
                strSql += "	AND TSC_Journal.Compte_Id IN (" & grdCompte.Valeur & ")"
            End If

            'resolve bug, null au lieu de 0
            strSql += " AND TSC_Journal.Journal_Mnt_Credit Is Not Null "

            'IMMEUBLE Filtre dans grid
            If filterHote.Checked Then strSql += filterHote.WhereValue & " "

        End If 'FIN ENCAISSEMENT DIRECT

        ' CJ cumulative branch: one row per Jet instead of per host, with the establishment taken
        ' from the Jet's distributor.
        If _TypeEncaissement <> Journal.TypeEncaiss.Creances Then
            If (chkCJ.Checked = True OrElse selEleCom.Valeur = "") Then
                'ENCAISSEMENT PAR CJ CUMUL 
                If strSql.Length > 0 Then strSql += " UNION "
                ' Hote_Id is null and Jet_Id is set here, the reverse of the direct branch. UNION
                ' matches columns by position, so this order must mirror the direct SELECT.
                strSql += " SELECT Null AS Hote_Id, TSC_Journal.Jet_Id, TSC_Journal.Journal_Id, TSC_Journal.Journal_Date_Heure_Action As Jour, TSC_Journal.Journal_Piece, "
                ' The name column shows 'CJ n°' followed by Jet_Cj, and the element column is the
                ' constant ElementCom.CJ. Both columns are cast to text to line up with the host
                ' columns.
                strSql += "	('CJ n°' || Jet_Cj)::text AS Hote_Elenom, ''::text AS Hote_Elepre, Null AS Division_Divcod, " & ElementCom.CJ & " AS Hote_EleCom, "
                strSql += "	(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib_Credit, "
                ' The tariff comes from the Jet through the LEFT JOIN further down, not from a
                ' per-host subquery.
                strSql += "	TSC_Tarif.Tarif_Id, (TSC_Tarif.Tarif_Num_Tarif || ' - ' || TSC_Tarif.Tarif_Lib) As Tarif_Lib, "
                If _TypeEncaissement = Journal.TypeEncaiss.Creances Then
                    strSql += " TSC_JournalCreance.Creance_Id, ELRETRA_Creance.Creance_Lib, "
                End If
                strSql += "	TSC_Journal.Journal_Mnt_Credit As Journal_Mnt_Credit_Num, "
                strSql += "	CAST(To_Char(Float8(TSC_Journal.Journal_Mnt_Credit)/100, '999990D99') AS varchar) As Journal_Mnt_Credit, "
                strSql += " TSC_Journal.Fqe_Id, TSC_FQE.Fqe_Num, TSC_Journal.Bfm_Id, "
                strSql += " TSC_JournalEncaiss.Be_Id, "
                strSql += " TSC_BE.Be_Num, "
                strSql += " J2.Fqe_Id AS Fqe_Id_Debit, FQE2.Fqe_Num AS Fqe_Num_Debit, J2.Bfm_Id AS Bfm_Id_Debit, "
                strSql += "	(C2.Compte_Lib || ' - ' || C2.Compte_Cpt_Affect) AS Compte_Lib_Debit, "
                strSql += "	TSC_JournalEncaiss.JournalEncaiss_Tireur, TSC_JournalEncaiss.JournalEncaiss_Num_Chq, "
                strSql += " TSC_JournalEncaiss.Appli_Id, JournalEncaiss_Borne, '' As Appli_Borne,"
                ' Same multi-payer flag as the direct branch, but counting Jet_Id so that only Jet
                ' lines are counted.
                strSql += " ((SELECT COUNT(J.Jet_Id) FROM TSC_Journal AS J INNER JOIN TSC_JournalEncaiss AS JE ON J.Journal_Id = JE.Journal_Id WHERE J.Journal_Piece = TSC_Journal.Journal_Piece) > 1 )::boolean As MultiEncaisseurs "
                strSql += " FROM TSC_Journal "
                If _TypeEncaissement = Journal.TypeEncaiss.Creances Then
                    strSql += " INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
                    strSql += " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
                End If
                strSql += "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = (SELECT J.Journal_Id "
                strSql += "                                                                     FROM TSC_JournalEncaiss AS JE "
                strSql += "                                                                       INNER JOIN TSC_Journal AS J ON JE.Journal_Id = J.Journal_Id "
                strSql += " 		                                                                WHERE J.Journal_Piece = TSC_Journal.Journal_Piece "
                ' The encaiss pairing matches on Jet_Id instead of Hote_Id.
                strSql += "                                                                       AND J.Jet_Id = TSC_Journal.Jet_Id) "
                strSql += "   INNER JOIN TSC_Journal AS J2 ON J2.Journal_Id = TSC_JournalEncaiss.Journal_Id "
                strSql += "	  INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
                strSql += "	  INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id "
                strSql += "	  INNER JOIN TSC_MoyPaiement ON TSC_MoyPaiement.Compte_Id = C2.Compte_Id "
                ' The inner joins on TSF_Jet and TSF_JetDistrib drop lines without a Jet. The
                ' establishment filter below reads TSF_JetDistrib.Etab_Id.
                strSql += "	  INNER JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
                strSql += "	  INNER JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
                strSql += "	  LEFT JOIN TSC_FQE ON TSC_FQE.Fqe_Id = TSC_Journal.Fqe_Id "
                strSql += "	  LEFT JOIN TSC_BE ON TSC_BE.Be_Id = TSC_JournalEncaiss.Be_Id "
                strSql += "	  LEFT JOIN TSC_FQE AS FQE2 ON FQE2.Fqe_Id = J2.Fqe_Id "
                ' The Appli_Id test sits in the ON clause, so a Jet whose tariff belongs to
                ' another application keeps its row with null tariff columns instead of being
                ' dropped.
                strSql += "	  LEFT JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id AND TSC_Tarif.Appli_Id = " & EnumAppli.ServiceFixe ' Tarifs Services Fixes
                strSql += " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
                strSql += "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
                strSql += "	AND TSC_Journal.Journal_Acte = " & Acte.CREDIT & " "
                strSql += "	AND TSC_Journal.Caution_Id IS Null "
                strSql += " AND " & IIf(_TypeEncaissement = Journal.TypeEncaiss.Creances, "", "NOT") & " EXISTS"
                strSql += " (SELECT 1 FROM TSC_Journal AS J2"
                strSql += " INNER JOIN TSC_JournalCreance AS JC ON J2.Journal_Id = JC.Journal_Id "
                strSql += " WHERE TSC_Journal.Journal_Piece = J2.Journal_Piece) "
                ' filtre provenance 
                strSql += GetProvenance()
                'filtre établissement
                If cboEtabEncaissHisto.Value <> 0 Then
                    ' Same establishment rule as the direct branch, applied to the distributor
                    ' instead of the host.
                    strSql += " AND TSF_JetDistrib.Etab_Id = " & cboEtabEncaissHisto.Value
                Else
                    strSql += " AND TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") "
                End If
                ' Filtre Moyen de paiement
                If grdModePaiement.Valeur <> "" Then
                    strSql += "	AND TSC_MoyPaiement.MoyPaiement_Id IN (" & grdModePaiement.Valeur & ")"
                End If

                ' Filtre des comptes de crédit
                If grdCompte.Valeur <> "" Then
                    strSql += "	AND TSC_Journal.Compte_Id IN (" & grdCompte.Valeur & ")"
                End If

                'resolve bug, null au lieu de 0
                strSql += " AND TSC_Journal.Journal_Mnt_Credit Is Not Null "
            End If 'FIN ENCAISSEMENT PAR CJ
        End If

        ' Applies to the whole UNION result and uses output column names, so both branches must
        ' expose Journal_Piece, Jour, Hote_Elenom and Hote_Elepre. UNION also removes exactly
        ' identical rows.
        strSql += " ORDER BY Journal_Piece, Jour, Hote_Elenom, Hote_Elepre "

        ' ExecuteSelect returns False on failure. Its message is shown and the totals and tariff
        ' queries are skipped, while the cursor is still reset at the end.
        If bdd.ExecuteSelect(strSql, "DateEncaiss", dsEncaissement) = False Then
            MessageBox.Show(bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            'requete totaux 
            '----------------
            strSql = ""
            'ENCAISSEMENT DIRECT (sauf créances)
            If selEleCom.Valeur <> "" OrElse chkCJ.Checked = False OrElse _TypeEncaissement = Journal.TypeEncaiss.Creances Then

                ' Totals query: uses the same branch conditions, inner joins and WHERE filters as
                ' the detail query, but no LEFT JOINs, so each account's sum covers the same
                ' journal lines as the detail.
                strSql = " SELECT (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib_Credit, "
                strSql += "	SUM(TSC_Journal.Journal_Mnt_Credit) As Journal_Mnt_Credit_Num, "
                ' The format has one more integer digit than the detail rows, to fit sums.
                ' Example: a sum of 1234567 becomes 12345.67.
                strSql += "	CAST(To_Char(Float8(SUM(TSC_Journal.Journal_Mnt_Credit))/100, '9999990D99') AS varchar) As Journal_Mnt_Credit "
                strSql += " FROM TSC_Journal "

                If _TypeEncaissement = Journal.TypeEncaiss.Creances Then
                    strSql += " INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
                    strSql += " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
                End If

                'ici jointure sur une sous-requete utile dans le cas d'un remboursement
                'car on laisse le même N° de pièce pour le remboursement : ex CR n°10, meme Pièce n°1 et remise
                strSql += "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = (SELECT J.Journal_Id "
                strSql += "                                                                     FROM TSC_JournalEncaiss AS JE "
                strSql += "                                                                       INNER JOIN TSC_Journal AS J ON JE.Journal_Id = J.Journal_Id "
                strSql += " 		                                                                WHERE J.Journal_Piece = TSC_Journal.Journal_Piece "
                strSql += "                                                                       AND J.Hote_Id = TSC_Journal.Hote_Id) "

                strSql += "   INNER JOIN TSC_Journal AS J2 ON J2.Journal_Id = TSC_JournalEncaiss.Journal_Id "
                strSql += "	  INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
                strSql += "	  INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id "
                strSql += "	  INNER JOIN TSC_MoyPaiement ON TSC_MoyPaiement.Compte_Id = C2.Compte_Id "
                strSql += "	  INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                strSql += " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
                strSql += "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
                strSql += "	AND TSC_Journal.Journal_Acte = " & Acte.CREDIT & " "
                strSql += "	AND TSC_Journal.Caution_Id IS Null "
                strSql += " AND " & IIf(_TypeEncaissement = Journal.TypeEncaiss.Creances, "", "NOT") & " EXISTS"
                strSql += " (SELECT 1 FROM TSC_Journal AS J2"
                strSql += " INNER JOIN TSC_JournalCreance AS JC ON J2.Journal_Id = JC.Journal_Id "
                strSql += " WHERE TSC_Journal.Journal_Piece = J2.Journal_Piece) "
                ' filtre provenance 
                strSql += GetProvenance()

                'filtre élé com
                If selEleCom.Valeur <> "" Then strSql += "	AND TSF_Hote.Hote_EleCom IN (" & selEleCom.Valeur & ") "
                'filtre établissement
                If cboEtabEncaissHisto.Value <> 0 Then
                    strSql += " AND TSF_Hote.Etab_Id = " & cboEtabEncaissHisto.Value
                Else
                    strSql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
                End If
                ' Filtre Moyen de paiement
                If grdModePaiement.Valeur <> "" Then
                    strSql += "	AND TSC_MoyPaiement.MoyPaiement_Id IN (" & grdModePaiement.Valeur & ")"
                End If

                ' Filtre des comptes de crédit
                If grdCompte.Valeur <> "" Then
                    strSql += "	AND TSC_Journal.Compte_Id IN (" & grdCompte.Valeur & ")"
                End If

                'resolve bug, null au lieu de 0
                strSql += " AND TSC_Journal.Journal_Mnt_Credit Is Not Null "

                'IMMEUBLE Filtre dans grid
                If filterHote.Checked Then strSql += filterHote.WhereValue & " "

                ' Grouped by the two parts of the account label, giving one row per credit account
                ' in this branch.
                strSql += " GROUP BY TSC_Compte.Compte_Lib, TSC_Compte.Compte_Cpt_Affect "
            End If 'FIN TOTAUX ENCAISSEMENT DIRECT
            If _TypeEncaissement <> Journal.TypeEncaiss.Creances Then
                If chkCJ.Checked = True OrElse selEleCom.Valeur = "" Then
                    'TOTAUX ENCAISSEMENT CUMUL CJ
                    If strSql.Length > 0 Then strSql += " UNION "
                    ' CJ totals use the Jet-based pairing and the distributor's establishment,
                    ' matching the CJ detail branch. An account present in both branches appears
                    ' as one row per branch.
                    strSql += " SELECT (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib_Credit, "
                    strSql += "	SUM(TSC_Journal.Journal_Mnt_Credit) As Journal_Mnt_Credit_Num, "
                    strSql += "	CAST(To_Char(Float8(SUM(TSC_Journal.Journal_Mnt_Credit))/100, '9999990D99') AS varchar) As Journal_Mnt_Credit "
                    strSql += " FROM TSC_Journal "
                    If _TypeEncaissement = Journal.TypeEncaiss.Creances Then
                        strSql += " INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
                        strSql += " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
                    End If
                    strSql += "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = (SELECT J.Journal_Id "
                    strSql += "                                                                     FROM TSC_JournalEncaiss AS JE "
                    strSql += "                                                                       INNER JOIN TSC_Journal AS J ON JE.Journal_Id = J.Journal_Id "
                    strSql += " 		                                                                WHERE J.Journal_Piece = TSC_Journal.Journal_Piece "
                    strSql += "                                                                       AND J.Jet_Id = TSC_Journal.Jet_Id) "
                    strSql += "   INNER JOIN TSC_Journal AS J2 ON J2.Journal_Id = TSC_JournalEncaiss.Journal_Id "
                    strSql += "	  INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
                    strSql += "	  INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id "
                    strSql += "	  INNER JOIN TSC_MoyPaiement ON TSC_MoyPaiement.Compte_Id = C2.Compte_Id "
                    strSql += "	  INNER JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
                    strSql += "	  INNER JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
                    strSql += " WHERE TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
                    strSql += "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
                    strSql += "	AND TSC_Journal.Journal_Acte = " & Acte.CREDIT & " "
                    strSql += "	AND TSC_Journal.Caution_Id IS Null "
                    strSql += " AND " & IIf(_TypeEncaissement = Journal.TypeEncaiss.Creances, "", "NOT") & " EXISTS"
                    strSql += " (SELECT 1 FROM TSC_Journal AS J2"
                    strSql += " INNER JOIN TSC_JournalCreance AS JC ON J2.Journal_Id = JC.Journal_Id "
                    strSql += " WHERE TSC_Journal.Journal_Piece = J2.Journal_Piece) "
                    ' filtre provenance 
                    strSql += GetProvenance()
                    'filtre établissement
                    If cboEtabEncaissHisto.Value <> 0 Then
                        strSql += " AND TSF_JetDistrib.Etab_Id = " & cboEtabEncaissHisto.Value
                    Else
                        strSql += " AND TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") "
                    End If
                    ' Filtre Moyen de paiement
                    If grdModePaiement.Valeur <> "" Then
                        strSql += "	AND TSC_MoyPaiement.MoyPaiement_Id IN (" & grdModePaiement.Valeur & ")"
                    End If

                    ' Filtre des comptes de crédit
                    If grdCompte.Valeur <> "" Then
                        strSql += "	AND TSC_Journal.Compte_Id IN (" & grdCompte.Valeur & ")"
                    End If

                    'resolve bug, null au lieu de 0
                    strSql += " AND TSC_Journal.Journal_Mnt_Credit Is Not Null "

                    ' Each UNION branch carries its own GROUP BY. The ORDER BY below sorts the
                    ' combined result.
                    strSql += " GROUP BY TSC_Compte.Compte_Lib, TSC_Compte.Compte_Cpt_Affect "

                End If 'FIN ENCAISSEMENT PAR CJ
            End If
            ' Sorted by the output alias, which both branches share.
            strSql += " ORDER BY Compte_Lib_Credit "


            ' On failure, the tariff query is skipped and nothing is bound.
            If bdd.ExecuteSelect(strSql, "TotalEncaiss", dsEncaissement) = False Then
                MessageBox.Show(bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                'requete qui recupère les Tarifs Service Fixe
                strSql = " SELECT TSC_Tarif.Tarif_Id, Appli_Id, Tarif_Num_Tarif, Tarif_Lib, "
                ' One row per price line of each tariff, so a tariff with several usages repeats
                ' its tariff columns.
                strSql += " Prix_Borne, Prix_Montant, Prix_Usage, "

                ' Builds a CASE from the Usage enum so that each numeric Prix_Usage gets its label
                ' from rmUsage, keyed by the number as text. Example: a member with value 2 adds
                ' WHEN 2 THEN the resource string for key "2". Values outside the enum give a null
                ' label.
                strSql += " CASE Prix_Usage "
                Dim iUsage As Integer
                ' iUsage is an Integer, so each enum member is converted to its numeric value for
                ' both the WHEN test and the resource key.
                For Each iUsage In System.Enum.GetValues(GetType(Usage))
                    strSql += " WHEN " & iUsage & " THEN '" & rmUsage.GetString(CStr(iUsage)) & "' "
                Next
                strSql += " END AS Usage_Lib "

                strSql += " FROM TSC_Tarif"
                strSql += "   INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id"
                ' Only service-fixe tariffs are loaded, ordered by tariff and then usage.
                strSql += " WHERE Appli_Id = " & EnumAppli.ServiceFixe
                strSql += " ORDER BY TSC_Tarif.Tarif_Id, Prix_Usage"


                ' Reached only when both previous queries succeeded, so all three tables are
                ' present when the grid binds.
                If bdd.ExecuteSelect(strSql, "Tarif", dsEncaissement) = False Then
                    MessageBox.Show(bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    'affichage du dataset dans le grid
                    grdEncaissHisto.BeginUpdate()
                    ' The grid binds to the whole DataSet. ModifGridEncaissHistoParCredit runs
                    ' after DataBind and before EndUpdate, once the bands exist.
                    grdEncaissHisto.DataSource = dsEncaissement
                    grdEncaissHisto.DataBind()
                    ModifGridEncaissHistoParCredit()
                    ' The print button is only switched on here. An empty result leaves it in the
                    ' state it already had.
                    grdEncaissHisto.EndUpdate()
                    'ok si le grid est rempli, on peut imprimer
                    If grdEncaissHisto.Rows.Count > 0 Then
                        'bouton imprimer actif
                        cmdImprimerHisto.Enabled = True
                    End If

                End If

            End If
        End If

        'curseur normal
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Standard)

    End Sub

#End Region

End Class
