' Builds, for one establishment and period, the amounts to pay separately to each hote, what has
' already been paid, and the balance left. Four queries run in turn: the first two fill a per-hote
' summary table, Hote, and the last two fill a per-hote, per-source table, DetailPaiementSepare.
' After each query that reads payable amounts, rows for the same key are folded into one. Each
' already-paid row is then either written onto its matching payable row or appended to the table.
' The function returns one DataSet whose two tables are linked by Hote_Id, or Nothing if any query
' fails.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports CrystalWrapper
Imports VELRELIA.Global
Imports System.Runtime.InteropServices
Imports VELRELIA.Conversion
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Infragistics.Win
Imports VELRELIA.Config
Imports VELRELIA.Message
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.Maintenance

Partial Module modFonctions
#Region "Paiement par banque"
    ''' <summary>
    ''' Callers must test for Nothing, which is returned after the error message is shown. Every
    ''' optional filter is added to all six SELECT statements in the same way. filterHoteWhereValue
    ''' is appended as raw SQL right after the other WHERE conditions. It must therefore begin with
    ''' AND or OR, and it may only use aliases present in every query: C, H, Src and D. lstSource
    ''' must be a comma-separated list of Source_Id values, because it is placed inside IN ( ). An
    ''' empty string skips either filter.
    ''' </summary>
    Public Function SelectListePaiementSepare(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, Optional ByVal InclureCeuxEnAttente As Boolean = True, Optional ByVal lstSource As String = "", Optional ByVal ExclureHotesSupprimesVoirMemeDivisionSortante As Boolean = False, Optional ByVal filterHoteWhereValue As String = "") As DataSet
        Dim SQLQuery As String = String.Empty

        Dim rowList As DataRow
        Dim ds As New DataSet
        ' Already-paid rows are read into this separate DataSet so that they never land in the
        ' result directly. They reach ds only through the field updates or ImportRow calls below.
        Dim dsDejaPaye As New DataSet
        Dim s As Integer
        Dim sNew As Integer
        Dim r As Integer
        Dim rNew As Integer
        Dim drRemove As DataRow
        Dim rowsHote As DataRow()
        Dim relPaiementSepare As DataRelation

        ' The wait cursor set here is put back to the default before each of the four early
        ' returns and before the normal return.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)

        'PARTIE1 - PAIEMENT SEULEMENT LES BOURSES A PAYER SEPAREMENT
        SQLQuery = "  SELECT DISTINCT H.Hote_Id, H.Hote_EleNom, H.Hote_ElePre, "
        ' The first query reads payable bourse amounts. It is a UNION ALL of a bourse branch and a
        ' subvention branch, and both branches must list the same columns in the same order. It is
        ' grouped per hote and per créance, so one hote can yield several rows.
        SQLQuery += vbTab & "  D.Division_Divcod, R.Regime_Lib, H.Hote_Mode, H.Hote_Carte, H.Hote_Elecom, "
        SQLQuery += vbTab & "  HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        SQLQuery += vbTab & "  HR.HoteRib_Rib, HR.HoteRib_Iban, HR.HoteRib_Bic, HR.HoteRib_Titulaire, HR.HoteRib_Code_Paiement, EP.EtabPayeur_Lib, "
        SQLQuery += "   C.Creance_Id, C.Creance_Lib, "
        ' Each amount comes in two forms. The _Num column is the raw integer sum. The text column
        ' is that sum divided by 100 and formatted with two decimals. For example, 12345 becomes
        ' 123.45, with the decimal point taken from the database locale.
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(BA.BourseAttrib_Mnt_Bourse_Eleve))/100, '999990D99') AS Mnt_Payable, "
        SQLQuery += vbTab & "  SUM(BA.BourseAttrib_Mnt_Bourse_Eleve) AS Mnt_Payable_Num, "
        SQLQuery += vbTab & "  TO_CHAR(0, '999990D99') AS Deja_Paye, "
        ' The already-paid columns start at zero here so that both branches, and the already-paid
        ' query, share one column layout. This matters because ImportRow later copies already-paid
        ' rows into the same table.
        SQLQuery += vbTab & "  0::int4 AS Deja_Paye_Num, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(BA.BourseAttrib_Mnt_Bourse_Eleve))/100, '999990D99') AS Solde, "
        SQLQuery += vbTab & "  SUM(BA.BourseAttrib_Mnt_Bourse_Eleve) AS Solde_Num "
        SQLQuery += " FROM ELRETRA_Creance AS C"
        SQLQuery += "   INNER JOIN TSF_Hote AS H ON H.Hote_Id = C.Hote_Id "
        SQLQuery += "   INNER JOIN ELRETRA_BourseAttrib AS BA ON BA.Creance_Id = C.Creance_Id"
        SQLQuery += "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id"
        ' Bourse rows take their source from the establishment's EtabConfig_SourceBourse. The
        ' lstSource filter therefore keeps or drops all bourse rows of the establishment together.
        SQLQuery += "   INNER JOIN ELRETRA_Source AS Src ON EC.EtabConfig_SourceBourse = Src.Source_Id"
        SQLQuery += vbTab & "  LEFT JOIN TSF_Regime AS R ON H.Regime_Id = R.Regime_Id "
        SQLQuery += vbTab & "  LEFT JOIN TSF_Division AS D ON H.Division_Id = D.Division_Id "
        SQLQuery += vbTab & "  LEFT JOIN TSF_HoteInfos AS HI ON H.HoteInfos_Id = HI.HoteInfos_Id "
        ' Only the principal RIB is joined. A hote without one still appears, but with null bank
        ' fields.
        SQLQuery += vbTab & "  LEFT JOIN TSC_HoteRib AS HR ON (H.Hote_Id = HR.Hote_Id AND HR.HoteRib_Rib_Principal) "
        SQLQuery += vbTab & "  LEFT JOIN TSC_EtabPayeur AS EP ON HR.EtabPayeur_Id = EP.EtabPayeur_Id "
        SQLQuery += " WHERE C.Periode_Id = " & Periode_Id
        SQLQuery += "   AND C.Etab_Id = " & Etab_Id
        SQLQuery += "   AND BA.BourseAttrib_Paiement_Separe = True "
        ' When hotes waiting to be processed are not wanted, this drops every hote that has a
        ' TSC_DiskTG row for this establishment matching these four conditions.
        If Not InclureCeuxEnAttente Then
            SQLQuery += vbTab & "AND H.Hote_Id NOT IN ("
            SQLQuery += vbTab & vbTab & "SELECT TSC_DiskTG.Hote_Id "
            SQLQuery += vbTab & vbTab & "FROM TSC_DiskTG "
            SQLQuery += vbTab & vbTab & vbTab & "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
            SQLQuery += vbTab & vbTab & "WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Compte_Id = -1 "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Creance_Id IS NOT Null "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Source_Id IS NOT Null "
            SQLQuery += "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
        End If
        ' The D.Division_Sortante test keeps hotes with no division. Because D is left-joined,
        ' such hotes would otherwise compare as null and be dropped.
        If ExclureHotesSupprimesVoirMemeDivisionSortante Then
            SQLQuery += " AND H.Hote_Supprime = False "
            'Vérifier si on peut visu les elv de la div sortante...
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                SQLQuery += vbTab & "AND (D.Division_Sortante = False "
                SQLQuery += vbTab & vbTab & "OR H.Division_Id IS Null) "
            End If
        End If
        If filterHoteWhereValue.Length > 0 Then
            SQLQuery += filterHoteWhereValue
        End If
        If lstSource.Length > 0 Then
            SQLQuery += " AND Src.Source_Id IN (" & lstSource & ") "
        End If
        SQLQuery += " GROUP BY H.Hote_Id, H.Hote_EleNom, H.Hote_ElePre, "
        SQLQuery += vbTab & "  D.Division_Divcod, R.Regime_Lib, H.Hote_Mode, H.Hote_Carte, H.Hote_Elecom, "
        SQLQuery += vbTab & "  HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        SQLQuery += vbTab & "  HR.HoteRib_Rib, HR.HoteRib_Iban, HR.HoteRib_Bic, HR.HoteRib_Titulaire, HR.HoteRib_Code_Paiement, EP.EtabPayeur_Lib, "
        SQLQuery += "   C.Creance_Id, C.Creance_Lib "
        ' Groups whose total is zero are removed. A hote whose flagged amounts all sum to 0 gets
        ' no row from this branch.
        SQLQuery += " HAVING SUM(BA.BourseAttrib_Mnt_Bourse_Eleve) > 0 "
        SQLQuery += " UNION ALL "
        SQLQuery += " SELECT DISTINCT H.Hote_Id, H.Hote_EleNom, H.Hote_ElePre, "
        SQLQuery += vbTab & "  D.Division_Divcod, R.Regime_Lib, H.Hote_Mode, H.Hote_Carte, H.Hote_Elecom, "
        SQLQuery += vbTab & "  HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        SQLQuery += vbTab & "  HR.HoteRib_Rib, HR.HoteRib_Iban, HR.HoteRib_Bic, HR.HoteRib_Titulaire, HR.HoteRib_Code_Paiement, EP.EtabPayeur_Lib, "
        SQLQuery += "   C.Creance_Id, C.Creance_Lib, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(SA.SubventionAttrib_Mnt))/100, '999990D99') AS Mnt_Payable, "
        SQLQuery += vbTab & "  SUM(SA.SubventionAttrib_Mnt) AS Mnt_Payable_Num, "
        SQLQuery += vbTab & "  TO_CHAR(0, '999990D99') AS Deja_Paye, "
        SQLQuery += vbTab & "  0::int4 AS Deja_Paye_Num, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(SA.SubventionAttrib_Mnt))/100, '999990D99') AS Solde, "
        SQLQuery += vbTab & "  SUM(SA.SubventionAttrib_Mnt) AS Solde_Num "
        SQLQuery += " FROM ELRETRA_Creance AS C"
        SQLQuery += "   INNER JOIN TSF_Hote AS H ON H.Hote_Id = C.Hote_Id "
        SQLQuery += "   INNER JOIN ELRETRA_SubventionAttrib AS SA ON SA.Creance_Id = C.Creance_Id"
        SQLQuery += "   INNER JOIN ELRETRA_Subvention AS S ON S.Subvention_Id = SA.Subvention_Id"
        ' Subvention rows take their source from the subvention itself, not from the establishment
        ' configuration, so one hote can have rows from several sources.
        SQLQuery += "   INNER JOIN ELRETRA_Source AS Src ON S.Source_Id = Src.Source_Id"
        SQLQuery += vbTab & "  LEFT JOIN TSF_Regime AS R ON H.Regime_Id = R.Regime_Id "
        SQLQuery += vbTab & "  LEFT JOIN TSF_Division AS D ON H.Division_Id = D.Division_Id "
        SQLQuery += vbTab & "  LEFT JOIN TSF_HoteInfos AS HI ON H.HoteInfos_Id = HI.HoteInfos_Id "
        SQLQuery += vbTab & "  LEFT JOIN TSC_HoteRib AS HR ON (H.Hote_Id = HR.Hote_Id AND HR.HoteRib_Rib_Principal) "
        SQLQuery += vbTab & "  LEFT JOIN TSC_EtabPayeur AS EP ON HR.EtabPayeur_Id = EP.EtabPayeur_Id "
        SQLQuery += " WHERE C.Periode_Id = " & Periode_Id
        SQLQuery += "   AND C.Etab_Id = " & Etab_Id
        SQLQuery += "   AND SA.SubventionAttrib_Paiement_Separe = True "
        If Not InclureCeuxEnAttente Then
            SQLQuery += vbTab & "AND H.Hote_Id NOT IN ("
            SQLQuery += vbTab & vbTab & "SELECT TSC_DiskTG.Hote_Id "
            SQLQuery += vbTab & vbTab & "FROM TSC_DiskTG "
            SQLQuery += vbTab & vbTab & vbTab & "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
            SQLQuery += vbTab & vbTab & "WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Compte_Id = -1 "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Creance_Id IS NOT Null "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Source_Id IS NOT Null "
            SQLQuery += "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
        End If
        If ExclureHotesSupprimesVoirMemeDivisionSortante Then
            SQLQuery += " AND H.Hote_Supprime = False "
            'Vérifier si on peut visu les elv de la div sortante...
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                SQLQuery += vbTab & "AND (D.Division_Sortante = False "
                SQLQuery += vbTab & vbTab & "OR H.Division_Id IS Null) "
            End If
        End If
        If filterHoteWhereValue.Length > 0 Then
            SQLQuery += filterHoteWhereValue
        End If
        If lstSource.Length > 0 Then
            SQLQuery += " AND Src.Source_Id IN (" & lstSource & ") "
        End If
        SQLQuery += " GROUP BY H.Hote_Id, H.Hote_EleNom, H.Hote_ElePre, "
        SQLQuery += vbTab & "  D.Division_Divcod, R.Regime_Lib, H.Hote_Mode, H.Hote_Carte, H.Hote_Elecom, "
        SQLQuery += vbTab & "  HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        SQLQuery += vbTab & "  HR.HoteRib_Rib, HR.HoteRib_Iban, HR.HoteRib_Bic, HR.HoteRib_Titulaire, HR.HoteRib_Code_Paiement, EP.EtabPayeur_Lib, "
        SQLQuery += "   C.Creance_Id, C.Creance_Lib "
        SQLQuery += " HAVING SUM(SA.SubventionAttrib_Mnt) > 0 "
        ' This ORDER BY applies to the whole union. It uses bare output column names, since a
        ' union result can only be ordered by those. The sort places every row of one hote next to
        ' each other, which the merge loop below relies on.
        SQLQuery += " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id "
        ' The rows are loaded into a table named Hote in ds. This table becomes the parent side of
        ' the relation built at the end.
        If Not BDD.ExecuteSelect(SQLQuery, "Hote", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Return Nothing
        End If
        'si le hote_id est le meme, on additionne le montant a payer et le pris on le met a la premiere position
        s = 0
        ' pour le montant payable
        For r = ds.Tables("Hote").Rows.Count - 1 To 1 Step -1
            rowList = ds.Tables("Hote").Rows(r)
            drRemove = ds.Tables("Hote").Rows(r - 1)

            ' With Option Strict Off, these DataRow values are compared and added late-bound as
            ' Objects.
            If rowList("Hote_Id") = drRemove("Hote_Id") Then
                ' Only the payable amount and the balance are summed. Already-paid amounts are
                ' still zero at this point. The surviving row keeps the Creance_Id and Creance_Lib
                ' of the earlier row.
                s = rowList("Mnt_Payable_Num") + drRemove("Mnt_Payable_Num")

                drRemove("Mnt_Payable") = Convert.AmountToDecimal(s)
                drRemove("Mnt_Payable_Num") = s

                drRemove("Solde") = Convert.AmountToDecimal(s)
                drRemove("Solde_Num") = s
                ' After this loop each Hote_Id appears once in Hote. Adding the DataRelation at
                ' the end depends on that.
                ds.Tables("Hote").Rows.RemoveAt(r)
            End If
        Next r

        ' The second query reads what has already been paid, per hote and per créance. It uses the
        ' same column layout as the first query, but with the payable amount and the balance set
        ' to zero.
        SQLQuery = "  SELECT DISTINCT H.Hote_Id, H.Hote_EleNom, H.Hote_ElePre, "
        SQLQuery += vbTab & "  D.Division_Divcod, R.Regime_Lib, H.Hote_Mode, H.Hote_Carte, H.Hote_Elecom, "
        SQLQuery += vbTab & "  HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        SQLQuery += vbTab & "  HR.HoteRib_Rib, HR.HoteRib_Iban, HR.HoteRib_Bic, HR.HoteRib_Titulaire, HR.HoteRib_Code_Paiement, EP.EtabPayeur_Lib, "
        SQLQuery += "   C.Creance_Id, C.Creance_Lib, "
        SQLQuery += vbTab & "  TO_CHAR(0, '999990D99') AS Mnt_Payable, "
        SQLQuery += vbTab & "  0::int4 AS Mnt_Payable_Num, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(COALESCE(J.Journal_Mnt_Debit,0)))/100, '999990D99') AS Deja_Paye, "
        SQLQuery += vbTab & "  SUM(COALESCE(J.Journal_Mnt_Debit,0)) AS Deja_Paye_Num, "
        SQLQuery += vbTab & "  TO_CHAR(0, '999990D99') AS Solde, "
        SQLQuery += vbTab & "  0::int4 AS Solde_Num "
        SQLQuery += " FROM ELRETRA_Creance AS C"
        SQLQuery += "   INNER JOIN TSF_Hote AS H ON H.Hote_Id = C.Hote_Id "
        ' Payments are found through journal entries linked to a créance. Here the source comes
        ' from the journal link, not from the bourse or subvention.
        SQLQuery += "   INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
        SQLQuery += "   INNER JOIN ELRETRA_Source AS Src ON JC.Source_Id = Src.Source_Id"
        SQLQuery += "   INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        SQLQuery += "   INNER JOIN TSC_Compte AS Cpt ON J.Compte_Id = Cpt.Compte_Id"
        SQLQuery += vbTab & "  LEFT JOIN TSF_Regime AS R ON H.Regime_Id = R.Regime_Id "
        SQLQuery += vbTab & "  LEFT JOIN TSF_Division AS D ON H.Division_Id = D.Division_Id "
        SQLQuery += vbTab & "  LEFT JOIN TSF_HoteInfos AS HI ON H.HoteInfos_Id = HI.HoteInfos_Id "
        SQLQuery += vbTab & "  LEFT JOIN TSC_HoteRib AS HR ON (H.Hote_Id = HR.Hote_Id AND HR.HoteRib_Rib_Principal) "
        SQLQuery += vbTab & "  LEFT JOIN TSC_EtabPayeur AS EP ON HR.EtabPayeur_Id = EP.EtabPayeur_Id "
        SQLQuery += " WHERE C.Periode_Id = " & Periode_Id
        SQLQuery += "   AND C.Etab_Id = " & Etab_Id
        ' Only journal rows whose Journal_Acte is 1018 are kept. The account must also have a
        ' Compte_Cpt_Affect value starting with 7.
        SQLQuery += "   AND J.Journal_Acte = " & 1018
        SQLQuery += "   AND Cpt.Compte_Cpt_Affect Like '7%' "
        If Not InclureCeuxEnAttente Then
            SQLQuery += vbTab & "AND H.Hote_Id NOT IN ("
            SQLQuery += vbTab & vbTab & "SELECT TSC_DiskTG.Hote_Id "
            SQLQuery += vbTab & vbTab & "FROM TSC_DiskTG "
            SQLQuery += vbTab & vbTab & vbTab & "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
            SQLQuery += vbTab & vbTab & "WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Compte_Id = -1 "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Creance_Id IS NOT Null "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Source_Id IS NOT Null "
            SQLQuery += "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
        End If
        If ExclureHotesSupprimesVoirMemeDivisionSortante Then
            SQLQuery += " AND H.Hote_Supprime = False "
            'Vérifier si on peut visu les elv de la div sortante...
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                SQLQuery += vbTab & "AND (D.Division_Sortante = False "
                SQLQuery += vbTab & vbTab & "OR H.Division_Id IS Null) "
            End If
        End If
        If filterHoteWhereValue.Length > 0 Then
            SQLQuery += filterHoteWhereValue
        End If
        If lstSource.Length > 0 Then
            SQLQuery += " AND Src.Source_Id IN (" & lstSource & ") "
        End If
        SQLQuery += " GROUP BY H.Hote_Id, H.Hote_EleNom, H.Hote_ElePre, "
        SQLQuery += vbTab & "  D.Division_Divcod, R.Regime_Lib, H.Hote_Mode, H.Hote_Carte, H.Hote_Elecom, "
        SQLQuery += vbTab & "  HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        SQLQuery += vbTab & "  HR.HoteRib_Rib, HR.HoteRib_Iban, HR.HoteRib_Bic, HR.HoteRib_Titulaire, HR.HoteRib_Code_Paiement, EP.EtabPayeur_Lib, "
        SQLQuery += "   C.Creance_Id, C.Creance_Lib "
        ' Only positive debit totals are kept. COALESCE turns null debits into 0 before summing.
        SQLQuery += " HAVING SUM(COALESCE(J.Journal_Mnt_Debit,0)) > 0 "
        SQLQuery += " ORDER BY H.Hote_EleNom, H.Hote_ElePre, H.Hote_Id "
        ' The rows go into dsDejaPaye rather than ds. They are then merged by hand into the Hote
        ' table.
        If Not BDD.ExecuteSelect(SQLQuery, "ListeDejaPaye", dsDejaPaye) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Return Nothing
        End If

        'on met les montant déjà payé dans la table principal
        For Each row As DataRow In dsDejaPaye.Tables("ListeDejaPaye").Rows
            ' The filter string is built from the numeric Hote_Id. Only the first match is
            ' updated, and the loop above leaves at most one per hote.
            rowsHote = ds.Tables("Hote").Select("Hote_Id = " & row("Hote_Id"))
            If rowsHote.Length > 0 Then
                rowsHote(0)("Deja_Paye") = row("Deja_Paye")
                rowsHote(0)("Deja_Paye_Num") = row("Deja_Paye_Num")
                'Solde
                rNew = Math.Max(0, rowsHote(0)("Solde_Num") - row("Deja_Paye_Num"))
                rowsHote(0)("Solde") = Convert.AmountToDecimal(rNew)
                rowsHote(0)("Solde_Num") = rNew
            Else 'Prendre en compte les hote qui on déjà payé n'ont plus de part à payer 
                ' A hote that has paid rows but nothing left flagged as payable is copied in as it
                ' is. It keeps a payable amount of 0 and a balance of 0. ImportRow matches the
                ' columns by name, which works because both queries share the same aliases.
                ds.Tables("Hote").ImportRow(row)
            End If
        Next row
        'PARTIE 2
        'Récupérer les détails de paiements séparés
        SQLQuery = "  SELECT DISTINCT H.Hote_Id, Src.Compte_Id, "
        ' The second part repeats the same pattern per hote and per source. Compte_Id and
        ' Source_Lib come along for display and for the detail rows.
        SQLQuery += vbTab & "  Src.Source_Id, Src.Source_Lib, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(BA.BourseAttrib_Mnt_Bourse_Eleve))/100, '999990D99') AS Mnt_Payable, "
        SQLQuery += vbTab & "  SUM(BA.BourseAttrib_Mnt_Bourse_Eleve) AS Mnt_Payable_Num, "
        SQLQuery += vbTab & "  TO_CHAR(0, '999990D99') AS Deja_Paye, "
        SQLQuery += vbTab & "  0::int4 AS Deja_Paye_Num, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(BA.BourseAttrib_Mnt_Bourse_Eleve))/100, '999990D99') AS Solde, "
        SQLQuery += vbTab & "  SUM(BA.BourseAttrib_Mnt_Bourse_Eleve) AS Solde_Num, "
        ' This column is returned as a number rather than text, so it can be summed or edited as a
        ' value. The paired _Num column keeps the integer amount.
        SQLQuery += vbTab & "  TO_NUMBER((FLOAT4(SUM(BA.BourseAttrib_Mnt_Bourse_Eleve))/100)::text, '999990D99') AS Mnt_A_Payer_Separement, "
        SQLQuery += vbTab & "  SUM(BA.BourseAttrib_Mnt_Bourse_Eleve) AS Mnt_A_Payer_Separement_Num "
        SQLQuery += " FROM ELRETRA_Creance AS C"

        SQLQuery += "   INNER JOIN TSF_Hote AS H ON H.Hote_Id = C.Hote_Id "
        SQLQuery += "   INNER JOIN ELRETRA_BourseAttrib AS BA ON BA.Creance_Id = C.Creance_Id"
        SQLQuery += "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id"
        SQLQuery += "   INNER JOIN ELRETRA_Source AS Src ON EC.EtabConfig_SourceBourse = Src.Source_Id"

        ' Only Division is joined here, which is enough for the sortante filter. Regime,
        ' HoteInfos, HoteRib and EtabPayeur are absent, so the external filter must not use them.
        SQLQuery += "   LEFT JOIN TSF_Division AS D ON D.Division_Id = H.Division_Id"
        SQLQuery += " WHERE C.Periode_Id = " & Periode_Id
        SQLQuery += "   AND C.Etab_Id = " & Etab_Id
        SQLQuery += "   AND BA.BourseAttrib_Paiement_Separe = True "
        If Not InclureCeuxEnAttente Then
            SQLQuery += vbTab & "AND H.Hote_Id NOT IN ("
            SQLQuery += vbTab & vbTab & "SELECT TSC_DiskTG.Hote_Id "
            SQLQuery += vbTab & vbTab & "FROM TSC_DiskTG "
            SQLQuery += vbTab & vbTab & vbTab & "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
            SQLQuery += vbTab & vbTab & "WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Compte_Id = -1 "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Creance_Id IS NOT Null "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Source_Id IS NOT Null "
            SQLQuery += "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
        End If
        If ExclureHotesSupprimesVoirMemeDivisionSortante Then
            SQLQuery += " AND H.Hote_Supprime = False "
            'Vérifier si on peut visu les elv de la div sortante...
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                SQLQuery += vbTab & "AND (D.Division_Sortante = False "
                SQLQuery += vbTab & vbTab & "OR H.Division_Id IS Null) "
            End If
        End If
        If filterHoteWhereValue.Length > 0 Then
            SQLQuery += filterHoteWhereValue
        End If
        If lstSource.Length > 0 Then
            SQLQuery += " AND Src.Source_Id IN (" & lstSource & ") "
        End If
        ' Grouping per hote and source means the bourse and subvention branches can each return a
        ' row for the same pair, when a subvention shares the establishment's bourse source.
        SQLQuery += " GROUP BY H.Hote_Id, Src.Compte_Id, Src.Source_Id, Src.Source_Lib "
        SQLQuery += " HAVING SUM(BA.BourseAttrib_Mnt_Bourse_Eleve) > 0 "
        SQLQuery += " UNION ALL "
        SQLQuery += " SELECT DISTINCT H.Hote_Id, Src.Compte_Id, "
        SQLQuery += vbTab & "  Src.Source_Id, Src.Source_Lib, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(SA.SubventionAttrib_Mnt))/100, '999990D99') AS Mnt_Payable, "
        SQLQuery += vbTab & "  SUM(SA.SubventionAttrib_Mnt) AS Mnt_Payable_Num, "
        SQLQuery += vbTab & "  TO_CHAR(0, '999990D99') AS Deja_Paye, "
        SQLQuery += vbTab & "  0::int4 AS Deja_Paye_Num, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(SA.SubventionAttrib_Mnt))/100, '999990D99') AS Solde, "
        SQLQuery += vbTab & "  SUM(SA.SubventionAttrib_Mnt) AS Solde_Num, "
        SQLQuery += vbTab & "  TO_NUMBER((FLOAT4(SUM(SA.SubventionAttrib_Mnt))/100)::text, '999990D99') AS Mnt_A_Payer_Separement, "
        SQLQuery += vbTab & "  SUM(SA.SubventionAttrib_Mnt) AS Mnt_A_Payer_Separement_Num "
        SQLQuery += " FROM ELRETRA_Creance AS C"

        SQLQuery += "   INNER JOIN TSF_Hote AS H ON H.Hote_Id = C.Hote_Id "
        SQLQuery += "   INNER JOIN ELRETRA_SubventionAttrib AS SA ON SA.Creance_Id = C.Creance_Id"
        SQLQuery += "   INNER JOIN ELRETRA_Subvention AS S ON S.Subvention_Id = SA.Subvention_Id"
        SQLQuery += "   INNER JOIN ELRETRA_Source AS Src ON S.Source_Id = Src.Source_Id"

        SQLQuery += "   LEFT JOIN TSF_Division AS D ON D.Division_Id = H.Division_Id"
        SQLQuery += " WHERE C.Periode_Id = " & Periode_Id
        SQLQuery += "   AND C.Etab_Id = " & Etab_Id
        SQLQuery += "   AND SA.SubventionAttrib_Paiement_Separe = True "
        If Not InclureCeuxEnAttente Then
            SQLQuery += vbTab & "AND H.Hote_Id NOT IN ("
            SQLQuery += vbTab & vbTab & "SELECT TSC_DiskTG.Hote_Id "
            SQLQuery += vbTab & vbTab & "FROM TSC_DiskTG "
            SQLQuery += vbTab & vbTab & vbTab & "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
            SQLQuery += vbTab & vbTab & "WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Compte_Id = -1 "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Creance_Id IS NOT Null "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Source_Id IS NOT Null "
            SQLQuery += "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
        End If
        If ExclureHotesSupprimesVoirMemeDivisionSortante Then
            SQLQuery += " AND H.Hote_Supprime = False "
            'Vérifier si on peut visu les elv de la div sortante...
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                SQLQuery += vbTab & "AND (D.Division_Sortante = False "
                SQLQuery += vbTab & vbTab & "OR H.Division_Id IS Null) "
            End If
        End If
        If filterHoteWhereValue.Length > 0 Then
            SQLQuery += filterHoteWhereValue
        End If
        If lstSource.Length > 0 Then
            SQLQuery += " AND Src.Source_Id IN (" & lstSource & ") "
        End If
        SQLQuery += " GROUP BY H.Hote_Id, Src.Compte_Id, Src.Source_Id, Src.Source_Lib "
        SQLQuery += " HAVING SUM(SA.SubventionAttrib_Mnt) > 0 "
        ' Rows are sorted by source label, then hote. For the same hote and source the label is
        ' the same, so those rows end up next to each other for the merge loop.
        SQLQuery += " ORDER BY Source_Lib, Hote_Id "
        If Not BDD.ExecuteSelect(SQLQuery, "DetailPaiementSepare", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Return Nothing
        End If
        'si le hote_id est le meme et la source est la meme, on additionne le montant a payer et le pris on le met a la premiere position
        ' pour le montant payable
        For r = ds.Tables("DetailPaiementSepare").Rows.Count - 1 To 1 Step -1
            rowList = ds.Tables("DetailPaiementSepare").Rows(r)
            drRemove = ds.Tables("DetailPaiementSepare").Rows(r - 1)

            If rowList("Hote_Id") = drRemove("Hote_Id") _
            AndAlso rowList("Source_Id") = drRemove("Source_Id") Then
                s = rowList("Mnt_Payable_Num") + drRemove("Mnt_Payable_Num")

                drRemove("Mnt_Payable") = Convert.AmountToDecimal(s)
                drRemove("Mnt_Payable_Num") = s

                drRemove("Solde") = Convert.AmountToDecimal(s)
                drRemove("Solde_Num") = s

                ' Before the already-paid amounts are applied, the amount to pay separately equals
                ' the full payable amount. For example, 8000 plus 4000 gives 12000 in all three
                ' amount pairs.
                drRemove("Mnt_A_Payer_Separement") = Convert.AmountToDecimal(s)
                drRemove("Mnt_A_Payer_Separement_Num") = s
                ds.Tables("DetailPaiementSepare").Rows.RemoveAt(r)
            End If
        Next r
        'DEJA PAYE
        SQLQuery = "  SELECT DISTINCT H.Hote_Id, Src.Compte_Id, "
        SQLQuery += vbTab & "  Src.Source_Id, Src.Source_Lib, "
        SQLQuery += vbTab & "  TO_CHAR(0, '999990D99') AS Mnt_Payable, "
        SQLQuery += vbTab & "  0::int4 AS Mnt_Payable_Num, "
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(COALESCE(J.Journal_Mnt_Debit,0)))/100, '999990D99') AS Deja_Paye, "
        SQLQuery += vbTab & "  SUM(COALESCE(J.Journal_Mnt_Debit,0)) AS Deja_Paye_Num, "
        ' The balance here is the negated debit, so a source that has been paid with nothing left
        ' payable shows a negative balance. This differs from the summary query, where the
        ' already-paid balance is 0.
        SQLQuery += vbTab & "  TO_CHAR(FLOAT4(SUM(COALESCE(-J.Journal_Mnt_Debit,0)))/100, '999990D99') AS Solde, "
        SQLQuery += vbTab & "  SUM(COALESCE(-J.Journal_Mnt_Debit,0)) AS Solde_Num, "
        ' The amount to pay separately is zero for already-paid rows, which keeps the column type
        ' numeric. An imported row therefore never asks for a further payment.
        SQLQuery += vbTab & "  TO_NUMBER(0::text, '999990D99') AS Mnt_A_Payer_Separement, "
        SQLQuery += vbTab & "  0::int4 AS Mnt_A_Payer_Separement_Num "
        SQLQuery += " FROM ELRETRA_Creance AS C"

        SQLQuery += "   INNER JOIN TSF_Hote AS H ON H.Hote_Id = C.Hote_Id "
        SQLQuery += "   INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
        SQLQuery += "   INNER JOIN ELRETRA_Source AS Src ON JC.Source_Id = Src.Source_Id"
        SQLQuery += "   INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        SQLQuery += "   INNER JOIN TSC_Compte AS Cpt ON J.Compte_Id = Cpt.Compte_Id"

        SQLQuery += "   LEFT JOIN TSF_Division AS D ON D.Division_Id = H.Division_Id"
        SQLQuery += " WHERE C.Periode_Id = " & Periode_Id
        SQLQuery += "   AND C.Etab_Id = " & Etab_Id
        SQLQuery += "   AND J.Journal_Acte = " & 1018
        SQLQuery += "   AND Cpt.Compte_Cpt_Affect Like '7%' "
        If Not InclureCeuxEnAttente Then
            SQLQuery += vbTab & "AND H.Hote_Id NOT IN ("
            SQLQuery += vbTab & vbTab & "SELECT TSC_DiskTG.Hote_Id "
            SQLQuery += vbTab & vbTab & "FROM TSC_DiskTG "
            SQLQuery += vbTab & vbTab & vbTab & "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
            SQLQuery += vbTab & vbTab & "WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Compte_Id = -1 "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Creance_Id IS NOT Null "
            SQLQuery += vbTab & vbTab & vbTab & "AND TSC_DiskTG.Source_Id IS NOT Null "
            SQLQuery += "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
        End If
        If ExclureHotesSupprimesVoirMemeDivisionSortante Then
            SQLQuery += " AND H.Hote_Supprime = False "
            'Vérifier si on peut visu les elv de la div sortante...
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                SQLQuery += vbTab & "AND (D.Division_Sortante = False "
                SQLQuery += vbTab & vbTab & "OR H.Division_Id IS Null) "
            End If
        End If
        If filterHoteWhereValue.Length > 0 Then
            SQLQuery += filterHoteWhereValue
        End If
        If lstSource.Length > 0 Then
            SQLQuery += " AND Src.Source_Id IN (" & lstSource & ") "
        End If
        SQLQuery += " GROUP BY H.Hote_Id, Src.Compte_Id, Src.Source_Id, Src.Source_Lib "
        SQLQuery += " HAVING SUM(COALESCE(J.Journal_Mnt_Debit,0)) > 0 "
        SQLQuery += " ORDER BY Source_Lib, Hote_Id "
        ' The rows are added to dsDejaPaye as a second table, next to ListeDejaPaye.
        If Not BDD.ExecuteSelect(SQLQuery, "DetailDejaPaye", dsDejaPaye) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Return Nothing
        End If
        rowsHote = Nothing
        For Each row As DataRow In dsDejaPaye.Tables("DetailDejaPaye").Rows
            ' The match uses both keys. Each hote and source pair has one payable row after the
            ' merge loop, so rowsHote(0) is that row.
            rowsHote = ds.Tables("DetailPaiementSepare").Select("Hote_Id = " & row("Hote_Id") & " AND Source_Id = " & row("Source_Id"))

            If rowsHote.Length > 0 Then
                rowsHote(0)("Deja_Paye") = row("Deja_Paye")
                rowsHote(0)("Deja_Paye_Num") = row("Deja_Paye_Num")

                ' Unlike the summary table, the detail balance is not clamped. With 12000 payable
                ' and 15000 already paid, Solde_Num becomes -3000.
                sNew = rowsHote(0)("Solde_Num") - row("Deja_Paye_Num")

                rowsHote(0)("Solde") = Convert.AmountToDecimal(sNew)
                rowsHote(0)("Solde_Num") = sNew

                ' Only the amount still to pay is clamped. In the example above it becomes 0, so
                ' an overpayment never produces a negative amount to pay.
                rowsHote(0)("Mnt_A_Payer_Separement") = Convert.AmountToDecimal(Math.Max(0, sNew))
                rowsHote(0)("Mnt_A_Payer_Separement_Num") = Math.Max(0, sNew)
            Else 'Prendre en compte les hote qui on déjà payé n'ont plus de part à payer
                ' A hote and source pair with payments but no payable amount is appended. It keeps
                ' the negative balance computed in the query.
                ds.Tables("DetailPaiementSepare").ImportRow(row)
            End If
        Next row

        ' The relation is added with constraints, which is the default for this constructor.
        ' Hote_Id must be unique in Hote, and every detail Hote_Id must exist there, or Add
        ' throws. The merge loop and the imports into Hote above are what provide the parent rows.
        relPaiementSepare = New DataRelation("relA", ds.Tables("Hote").Columns("Hote_Id"), ds.Tables("DetailPaiementSepare").Columns("Hote_Id"))
        ds.Relations.Add(relPaiementSepare)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        ' The returned DataSet holds only the Hote and DetailPaiementSepare tables and the
        ' relation relA. The already-paid tables stay in dsDejaPaye.
        Return ds
    End Function
#End Region

End Module
