' Builds the datasets behind two reports for the period and establishment chosen in the form's
' edition combos, filtering and sorting each through its own filter and sort controls.
' EditionRemisesPrincipe runs one query for creances with a non-zero rate or recall total and then
' fills each row's MntRP from a CreanceHisto object. EditionRemiseOrdre first lists the distinct
' creances having RO records or RemiseOrdre recalls, then runs a detail query per creance and
' flattens the results into a table of its own. Both reset and advance the shared dProgress field
' on the main form's progress bar. Both return Nothing on a database error or when
' TraitementAnnule is set.
Imports VELRELIA.Global
Imports System.Windows.Forms
Imports VELRELIA.Forms
Imports VELRELIA.Graphisme
Imports VELRELIA.Validation
Imports VELRELIA.Message
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook
Imports VELRELIA.Edition
Imports VELRELIA.Config


Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Returns one table, RemisesPrincipe, with one row per selected creance, or Nothing on error
    ''' or cancel.
    ''' </summary>
    Private Function EditionRemisesPrincipe() As DataSet

        dProgress = 0
        Dim oDSRemisesPrincipe As DataSet = Nothing
        Dim sSql As String
        Dim sOrdre As String = "ASC"


        ' TauxRP and RappelRP are correlated subqueries per creance; MntRP is selected as a typed
        ' null so the column exists in the DataTable and can be written in the loop below.
        sSql = "SELECT Elretra_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, ELRETRA_Creance.Creance_Id, Division_Divcod, Regime_Lib, "
        sSql &= " (SELECT Sum(ELRETRA_RMVar.RMVar_Taux) From ELRETRA_RMVar WHERE ELRETRA_RMVar.Creance_Id = ELRETRA_Creance.Creance_Id AND RMVar_Num = 1) as TauxRP,"
        ' Concatenating the eFamille value with & inserts its numeric value into the SQL text.
        sSql &= " ((SELECT Sum(ELRETRA_Rappel.Rappel_Mnt_Rappel) From ELRETRA_Rappel WHERE ELRETRA_Rappel.Creance_Id = ELRETRA_Creance.Creance_Id AND Rappel_Famille = " & eFamille.Remise_Majoration & ")::float8) as RappelRP,"
        sSql &= " Null::float8 As MntRP, TSF_EtabInfos.EtabInfos_Num_Etab, ELRETRA_Creance.Categorie_id"
        sSql &= " FROM ELRETRA_Creance"
        sSql &= "	INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
        sSql &= "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Creance.Etab_Id"
        sSql &= "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        sSql &= " WHERE ELRETRA_Creance.Periode_Id = " & cboEditionConstatPeriode.Value
        sSql &= " AND ("
        ' The subqueries are repeated here because SELECT aliases cannot be used in WHERE. A
        ' creance is kept when its RMVar_Num = 1 rate sum or its Remise_Majoration recall sum is
        ' non-null and non-zero.
        sSql &= " (   (SELECT Sum(ELRETRA_RMVar.rmvar_taux) From ELRETRA_RMVar WHERE ELRETRA_RMVar.Creance_Id = ELRETRA_Creance.Creance_Id AND RMVar_Num = 1) Is Not Null"
        sSql &= " AND (SELECT Sum(ELRETRA_RMVar.rmvar_taux) From ELRETRA_RMVar WHERE ELRETRA_RMVar.Creance_Id = ELRETRA_Creance.Creance_Id AND RMVar_Num = 1) <> 0)"
        sSql &= " OR"
        sSql &= " ("
        sSql &= "(SELECT Sum(ELRETRA_Rappel.Rappel_Mnt_Rappel) From ELRETRA_Rappel WHERE ELRETRA_Rappel.Creance_Id = ELRETRA_Creance.Creance_Id AND Rappel_Famille = " & eFamille.Remise_Majoration & ") IS Not Null"
        sSql &= " AND (SELECT Sum(ELRETRA_Rappel.Rappel_Mnt_Rappel) From ELRETRA_Rappel WHERE ELRETRA_Rappel.Creance_Id = ELRETRA_Creance.Creance_Id AND Rappel_Famille = " & eFamille.Remise_Majoration & ") <> 0"
        sSql &= ")"
        sSql &= ")"

        ' A non-zero selected establishment restricts to that one; otherwise the list from
        ' Autorisation.GetListEtab is used.
        If cboEditionConstatEtab.Value IsNot Nothing AndAlso cboEditionConstatEtab.Value <> 0 Then
            sSql &= " AND ELRETRA_Creance.Etab_Id = " & cboEditionConstatEtab.Value
        Else
            sSql &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If


        ' WhereValue is appended as is, so it must carry its own leading AND.
        If filterEditionRemisesPrincipe.Checked = True Then sSql &= filterEditionRemisesPrincipe.WhereValue
        ' The direction applies to Division_Divcod only when sorting by division, or to both name
        ' columns otherwise; Hote_Id always stays ascending as the final tie-break.
        If triEditionRemisesPrincipe.Ordre = OrdreTri.Descendant Then sOrdre = " DESC"
        If triEditionRemisesPrincipe.DataValue = Tri.parDivision Then
            sSql &= " ORDER BY Division_Divcod " & sOrdre & ", Hote_Elenom, Hote_Elepre, Hote_Id"
        Else
            sSql &= " ORDER BY Hote_Elenom " & sOrdre & ", Hote_Elepre " & sOrdre & ", Hote_Id"
        End If

        ' ExecuteSelect fills the dataset passed ByRef under the given table name; on failure the
        ' error is shown and nothing is returned.
        If Not Variables.BDD.ExecuteSelect(sSql, "RemisesPrincipe", oDSRemisesPrincipe) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Dim creancehisto As CreanceHisto
        For Each Ligne As DataRow In oDSRemisesPrincipe.Tables(0).Rows

            ' CreanceHisto is built from the row's Hote_Id and the period, not from its
            ' Creance_Id, and its mntRP is written into the placeholder column.
            creancehisto = New CreanceHisto(Ligne.Item("Hote_Id"), cboEditionConstatPeriode.Value, False)
            Ligne.Item("MntRP") = creancehisto.mntRP

            ' Cancelling drops the rows computed so far.
            If TraitementAnnule = True Then Return Nothing

            ' Each row adds 100 / row count, e.g. 8 rows add 12.5 each, showing 12.5%, 25.0% up to
            ' 100.0%. An empty result skips the loop, so there is no division by zero.
            dProgress += (100 / oDSRemisesPrincipe.Tables(0).Rows.Count)

            Variables.fMain.ProgressBar.Position = dProgress
            Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"

        Next

        Return oDSRemisesPrincipe

    End Function

    ''' <summary>
    ''' sTitreEdition is ByRef: a motif note may be appended to the caller's title after the loop.
    ''' </summary>
    Private Function EditionRemiseOrdre(ByRef sTitreEdition As String) As DataSet

        dProgress = 0
        Dim oDSSelect As DataSet
        Dim DSHote As New DataSet
        Dim oDSRemisesOrdre As New DataSet
        Dim dtRemiseOrdre As New DataTable("RemisesOrdre")
        Dim oNewLine As DataRow
        Dim sSql As String

        Dim sOrdre As String = "ASC"


        'Select des clients ayant eu une Remise Ordre et/ou un Rappel RO.
        sSql = " SELECT Distinct ELRETRA_Creance.Creance_Id, TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, ELRETRA_Creance.Division_Divcod, EtabInfos_Num_Etab"
        sSql &= " FROM ELRETRA_Creance"
        sSql &= "	INNER JOIN ELRETRA_SousCreance ON ELRETRA_Creance.Creance_Id = ELRETRA_SousCreance.Creance_Id"
        sSql &= "	INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
        sSql &= "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Creance.Etab_Id"
        sSql &= "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        sSql &= " WHERE Periode_Id = " & cboEditionConstatPeriode.Value
        ' EXISTS keeps sub-creances having at least one RO row; DISTINCT collapses a creance with
        ' several such sub-creances to one row.
        sSql &= "   AND EXISTS (SELECT RO.RO_Id FROM ELRETRA_RO AS RO WHERE RO.SousCreance_Id = ELRETRA_SousCreance.SousCreance_Id ) "

        If cboEditionConstatEtab.Value IsNot Nothing AndAlso cboEditionConstatEtab.Value <> 0 Then
            sSql &= " AND ELRETRA_Creance.Etab_Id = " & cboEditionConstatEtab.Value
        Else
            sSql &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        ' The same filter is added to each UNION branch so that both halves honour it.
        If filterEditionRemisesOrdre.Checked = True Then sSql &= filterEditionRemisesOrdre.WhereValue

        ' UNION DISTINCT merges the two branches, so a creance having both RO records and
        ' RemiseOrdre recalls gives a single header row. The ORDER BY added below sorts the whole
        ' union.
        sSql &= " UNION DISTINCT "
        sSql &= " SELECT Distinct ELRETRA_Creance.Creance_Id, TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, ELRETRA_Creance.Division_Divcod, EtabInfos_Num_Etab"
        sSql &= " FROM ELRETRA_Creance"
        sSql &= "	INNER JOIN ELRETRA_Rappel ON ELRETRA_Creance.Creance_Id = ELRETRA_Rappel.Creance_Id"
        sSql &= "	INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
        sSql &= "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Creance.Etab_Id"
        sSql &= "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        sSql &= " WHERE Periode_Id = " & cboEditionConstatPeriode.Value
        sSql &= "   AND Rappel_Famille = " & eFamille.RemiseOrdre

        If cboEditionConstatEtab.Value IsNot Nothing AndAlso cboEditionConstatEtab.Value <> 0 Then
            sSql &= " AND ELRETRA_Creance.Etab_Id = " & cboEditionConstatEtab.Value
        Else
            sSql &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        If filterEditionRemisesOrdre.Checked = True Then sSql &= filterEditionRemisesOrdre.WhereValue


        If triEditionRemisesOrdre.Ordre = OrdreTri.Descendant Then sOrdre = " DESC"
        If triEditionRemisesOrdre.DataValue = Tri.parDivision Then
            sSql &= " ORDER BY Division_Divcod " & sOrdre & ", Hote_Elenom, Hote_Elepre, Hote_Id"
        Else
            sSql &= " ORDER BY Hote_Elenom " & sOrdre & ", Hote_Elepre " & sOrdre & ", Hote_Id"
        End If
        If Not Variables.BDD.ExecuteSelect(sSql, "Hote", DSHote) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' Clone copies only the header columns, without rows, and the detail columns are then
        ' added. Ro_Mnt_Ro and forfait_mnt_forfait are Integer, so values assigned to them are
        ' converted to whole numbers.
        dtRemiseOrdre = DSHote.Tables(0).Clone
        dtRemiseOrdre.Columns.Add("Ro_Motif_Ro", GetType(String))
        dtRemiseOrdre.Columns.Add("Ro_Jour", GetType(String))
        dtRemiseOrdre.Columns.Add("Ro_Mnt_Ro", GetType(Integer))
        dtRemiseOrdre.Columns.Add("SousCreance_nb_jour", GetType(String))
        dtRemiseOrdre.Columns.Add("Regime_lib", GetType(String))
        dtRemiseOrdre.Columns.Add("Categorie_id", GetType(Char))
        dtRemiseOrdre.Columns.Add("forfait_mnt_forfait", GetType(Integer))

        'récupérations des RO par client.
        For Each Ligne As DataRow In DSHote.Tables("Hote").Rows

            ' A fresh DataSet per creance keeps each detail query from adding to the previous
            ' one's table.
            oDSSelect = New DataSet

            sSql = " SELECT Ro_Motif_Ro, Ro_Num, Ro_Jour As Jour_Ro, Ro_Mnt_Ro As Mnt_Ro,"
            ' The flat-rate amount is prorated to the sub-creance's days, e.g. 3000 over 30 days
            ' with 10 days gives 3000 / 30 * 10 = 1000.
            sSql &= " SousCreance_Nb_Jour, Regime_lib, ELRETRA_SousCreance.Categorie_id As Cat_id, forfait_mnt_forfait / Forfait_Nb_Jour * SousCreance_Nb_Jour As forfait_mnt_forfait"
            sSql &= " FROM ELRETRA_Ro"
            sSql &= "	INNER JOIN ELRETRA_SousCreance ON ELRETRA_Ro.SousCreance_Id = ELRETRA_SousCreance.SousCreance_Id"
            sSql &= "	INNER JOIN ELRETRA_Forfait ON ELRETRA_Forfait.Forfait_id = ELRETRA_SousCreance.Forfait_id"
            sSql &= " WHERE ELRETRA_SousCreance.Creance_Id = " & Ligne.Item("Creance_Id")

            ' When motifs are selected, each value loses its first and last characters, goes
            ' through ToTxtBDD, and joins a comma list for IN. Values must be at least two
            ' characters long or Substring throws. No selection means no motif restriction.
            If grdEditionROMotif.Valeur.Length > 0 Then
                Dim sListMotif As String = ""
                For I As Integer = 0 To grdEditionROMotif.ValeurArray.Count - 1
                    If sListMotif.Length > 0 Then sListMotif &= ","
                    sListMotif &= Conversion.Convert.ToTxtBDD(grdEditionROMotif.ValeurArray.Item(I).ToString.Substring(1, grdEditionROMotif.ValeurArray.Item(I).ToString.Length - 2))
                Next
                sSql &= " AND Ro_Motif_Ro IN (" & sListMotif & ") "
            End If

            sSql &= "   AND RO_Jour > 0"
            ' For each SousCreance_Num this keeps one version with positive days: the one with a
            ' null Constat if any, else the one with the highest Constat. E.g. versions with
            ' Constat 1, 2 and null keep the null one; with only 1 and 2, version 2 is kept.
            sSql &= "   AND ELRETRA_SousCreance.SousCreance_Id IN"
            sSql &= " 	("
            sSql &= " 		SELECT SSC.SousCreance_Id"
            sSql &= " 		FROM ELRETRA_SousCreance AS SSC "
            sSql &= " 		WHERE SSC.Creance_Id = " & Ligne.Item("Creance_Id")
            sSql &= " 		  AND SSC.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num"
            sSql &= " 		  AND SSC.SousCreance_Constat Is Null"
            sSql &= " 		  AND SSC.SousCreance_nb_jour > 0"
            sSql &= " 	UNION"
            sSql &= " 		SELECT SSC.SousCreance_Id"
            sSql &= " 		FROM ELRETRA_SousCreance AS SSC "
            sSql &= " 		WHERE SSC.Creance_Id = " & Ligne.Item("Creance_Id")
            sSql &= " 		  AND SSC.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num"
            sSql &= " 		  AND SSC.SousCreance_Constat = (SELECT MAX(SSC2.SousCreance_Constat) FROM ELRETRA_SousCreance AS SSC2 WHERE SSC2.Creance_Id = " & Ligne.Item("Creance_Id") & " AND SSC2.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num)"
            sSql &= " 		  AND NOT Exists(SELECT SSC2.SousCreance_Id FROM ELRETRA_SousCreance AS SSC2 WHERE SSC2.Creance_Id = " & Ligne.Item("Creance_Id") & " AND SSC2.SousCreance_Constat Is Null AND SSC2.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num)"
            sSql &= " 		  AND SSC.SousCreance_nb_jour > 0"
            sSql &= " 	)"
            ' UNION ALL adds one row per recall motif with a positive RemiseOrdre total, prefixed
            ' "Rap. : ", with nulls for the RO-only columns.
            sSql &= " UNION ALL "
            sSql &= " SELECT ('Rap. : ' || Rappel_Motif) AS Ro_Motif_Ro, Null AS Ro_Num, Null As Jour_Ro, Sum(Rappel_Mnt_Rappel) As Mnt_Ro,"
            sSql &= " Null AS SousCreance_Nb_Jour, ELRETRA_Creance.Regime_lib AS Regime_lib, ELRETRA_Creance.Categorie_Id AS Cat_id, Null As forfait_mnt_forfait"
            sSql &= " FROM ELRETRA_Rappel "
            sSql &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_Rappel.Creance_Id "
            sSql &= " WHERE ELRETRA_Creance.Creance_Id = " & Ligne.Item("Creance_Id")

            ' The same motif list is matched against Rappel_Motif so the recall rows follow the RO
            ' selection.
            If grdEditionROMotif.Valeur.Length > 0 Then
                Dim sListMotif As String = ""
                For I As Integer = 0 To grdEditionROMotif.ValeurArray.Count - 1
                    If sListMotif.Length > 0 Then sListMotif &= ","
                    sListMotif &= Conversion.Convert.ToTxtBDD(grdEditionROMotif.ValeurArray.Item(I).ToString.Substring(1, grdEditionROMotif.ValeurArray.Item(I).ToString.Length - 2))
                Next
                sSql &= " AND Rappel_Motif IN (" & sListMotif & ") "
            End If

            sSql &= "	  AND Rappel_Famille = " & eFamille.RemiseOrdre
            sSql &= " GROUP BY Rappel_Motif, Regime_lib, ELRETRA_Creance.Categorie_id "
            sSql &= " HAVING Sum(Rappel_Mnt_Rappel) > 0 "
            ' This ORDER BY uses the first branch's column names and sorts the whole union; in
            ' PostgreSQL the recall rows, whose forfait is null, sort last.
            sSql &= " ORDER BY forfait_mnt_forfait, Regime_lib, Ro_Num "

            If Not Variables.BDD.ExecuteSelect(sSql, "RemisesOrdre", oDSSelect) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            If TraitementAnnule = True Then Return Nothing

            ' Each detail row becomes one output row carrying the creance's header fields. A
            ' creance whose detail query is empty adds no row, even though it was listed.
            If oDSSelect.Tables(0).Rows.Count > 0 Then

                For Each LigneRO As DataRow In oDSSelect.Tables(0).Rows

                    oNewLine = dtRemiseOrdre.NewRow

                    oNewLine.Item("Hote_Elenom") = Ligne.Item("Hote_Elenom")
                    oNewLine.Item("Hote_Elepre") = Ligne.Item("Hote_Elepre")
                    oNewLine.Item("Division_Divcod") = Ligne.Item("Division_Divcod")
                    oNewLine.Item("EtabInfos_Num_Etab") = Ligne.Item("EtabInfos_Num_Etab")
                    oNewLine.Item("Creance_Id") = Ligne.Item("Creance_Id")
                    oNewLine.Item("Hote_Id") = Ligne.Item("Hote_Id")
                    oNewLine.Item("Ro_Motif_Ro") = LigneRO.Item("Ro_Motif_Ro")
                    ' The aliases Jour_Ro, Mnt_Ro and Cat_id are mapped back to the report's
                    ' column names.
                    oNewLine.Item("Ro_Jour") = LigneRO.Item("Jour_Ro")
                    oNewLine.Item("Ro_Mnt_Ro") = LigneRO.Item("Mnt_Ro")
                    oNewLine.Item("SousCreance_nb_jour") = LigneRO.Item("SousCreance_nb_jour")
                    oNewLine.Item("Regime_lib") = LigneRO.Item("Regime_lib")
                    oNewLine.Item("Categorie_id") = LigneRO.Item("Cat_id")
                    oNewLine.Item("forfait_mnt_forfait") = LigneRO.Item("forfait_mnt_forfait")

                    dtRemiseOrdre.Rows.Add(oNewLine)

                Next

            End If

            If TraitementAnnule = True Then Return Nothing

            ' Progress advances once per creance, e.g. 4 creances add 25 each.
            dProgress += (100 / DSHote.Tables("Hote").Rows.Count)

            Variables.fMain.ProgressBar.Position = dProgress
            Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"

        Next

        ' The title is extended only when a selection exists and differs from AllValeur. A single
        ' motif is named; several give a generic note.
        If grdEditionROMotif.Valeur.Length > 0 Then
            If grdEditionROMotif.Valeur <> grdEditionROMotif.AllValeur Then
                If grdEditionROMotif.NbSelect = 1 Then
                    sTitreEdition &= vbNewLine & "POUR LE MOTIF : " & grdEditionROMotif.Valeur
                Else
                    sTitreEdition &= vbNewLine & "SUR UNE PARTIE DES MOTIFS"
                End If
            End If
        End If

        ' The flattened table is wrapped in a new DataSet, so the header dataset is not returned.
        oDSRemisesOrdre.Tables.Add(dtRemiseOrdre)

        Return oDSRemisesOrdre

    End Function

End Class
