Imports System.Data.SqlClient
Imports VELRELIA.Global
Imports VELRELIA.DataClass.ELRETRA
Imports VELRELIA.Affichage

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    '-----------------------------------------------------------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------------------------------------------------
    '   VARIABLES DEDIEES AUX EDITIONS EN ATTENTE
    '-----------------------------------------------------------------------------------------------------------------------------------------------------


    '-----------------------------------------------------------------------------------------------------------------------------------------------------
    '   EDITIONS EN ATTENTE ET ANTERIEURES  
    '-----------------------------------------------------------------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------------------------------------------------------------------
    '   PATRON SQL POUR L'EDITION DES AVANCES EN ATTENTE
    '-----------------------------------------------------------------------------------------------------------------------------------------------------
    Private Function Edition_AvanceEnAttente(ByRef sTitreEdition As String) As DataSet
        ' Stays Nothing until ExecuteSelect fills it; the caller gets Nothing back on a query
        ' error or a cancellation.
        Dim Creance As DataSet = Nothing

        ' dProgress is a form-level percentage: 0 to 15 for numbering, 15 to 55 for padding, 55 to
        ' 100 for the totals pass, then forced to 100.
        dProgress = 0

        Dim sql As String
        Dim sSensTri As String = "ASC"
        '-----------------------------------------------------------------------------------------------------------------------------
        '   REQUETE DE SELECTION DES CREANCES AVEC SOLDE EXISTANT
        '-----------------------------------------------------------------------------------------------------------------------------
        sql = "  SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Periode_Id, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre,"
        sql &= "   TSC_HoteRib.HoteRib_Rib, TSC_HoteRib.HoteRib_Iban, TSC_HoteRib.HoteRib_Bic, HoteRib_Titulaire, EtabPayeur_Lib,"
        ' Placeholder columns typed with PostgreSQL casts, so the DataTable has NumLigneCreance
        ' and TotalAvance columns that the later passes overwrite row by row.
        sql &= "   0::int2 AS NumLigneCreance,"
        sql &= "   ELRETRA_TypeAvance.TypeAvance_Id,"
        sql &= "   Creance_Lib,"
        sql &= "   (Hote_EleNom || ' ' || Hote_ElePre)::text AS Hote_Eleve,"
        sql &= "   TSF_Division.Division_Divcod,"
        sql &= "   HoteRib_Titulaire AS Beneficiaire,"
        sql &= "   0::float8 AS TotalAvance,"
        sql &= "   TypeAvance_Num, TypeAvance_Lib,"
        ' Amounts are summed as credit minus debit and cast to float before dividing by 100, so a
        ' summed 1250 becomes 12.5 instead of being truncated.
        sql &= "   FLOAT8(SUM( COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ))/100 AS SoldeTypeAvance"
        sql &= " FROM ELRETRA_Creance"
        sql &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
        sql &= "   LEFT  JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id"
        sql &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Creance_Id = ELRETRA_Creance.Creance_Id"
        sql &= "   INNER JOIN TSC_Journal ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id"
        sql &= "   INNER JOIN ELRETRA_TypeAvance ON ELRETRA_TypeAvance.TypeAvance_Id = TSC_JournalCreance.TypeAvance_Id"
        ' Only the principal RIB is joined; a host with no such RIB keeps its creance rows, with
        ' DBNull bank columns.
        sql &= "   LEFT JOIN (TSC_HoteRib INNER JOIN TSC_EtabPayeur ON TSC_EtabPayeur.EtabPayeur_Id = TSC_HoteRib.EtabPayeur_Id) ON (TSC_HoteRib.Hote_Id = ELRETRA_Creance.Hote_Id AND HoteRib_Rib_Principal) "
        ' A non-zero combo value restricts the query to one establishment; zero means every
        ' establishment returned by Autorisation.GetListEtab.
        If cboEditionGestionFinanceEtab.Value <> 0 Then
            sql &= " WHERE ELRETRA_Creance.Etab_Id = " & cboEditionGestionFinanceEtab.Value
        Else
            sql &= " WHERE ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        'TYPE D AVANCE
        Dim sTypeAvance As String = grdAvanceEnAttenteTypeAvance.Valeur
        ' An empty Valeur means no advance-type filter; otherwise the value is spliced into the IN
        ' list as it is.
        If sTypeAvance <> "" Then
            sql &= " AND ELRETRA_TypeAvance.TypeAvance_Id IN (" & sTypeAvance & ") "
        End If
        'PERIODE
        Dim sPeriode As String = grdEditionGestionFinancePeriode.Valeur
        If sPeriode <> "" Then
            sql &= " AND ELRETRA_Creance.Periode_Id In (" & sPeriode & ")"
        End If

        'FILTRE
        If filterEditionAvanceEnAttente.Checked Then sql &= filterEditionAvanceEnAttente.WhereValue

        ' Grouping on creance and advance type gives one row per advance type of each creance, so
        ' a creance with two advance types yields two rows.
        sql &= " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Periode_Id, Creance_Lib, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, TSF_Division.Division_Divcod,"
        sql &= "   TSC_HoteRib.HoteRib_Rib, TSC_HoteRib.HoteRib_Iban, TSC_HoteRib.HoteRib_Bic, HoteRib_Titulaire, EtabPayeur_Lib,"
        sql &= "   ELRETRA_TypeAvance.TypeAvance_Id, TypeAvance_Num, TypeAvance_Lib"
        ' Drops creance/type pairs whose credits and debits cancel out, leaving only outstanding
        ' balances.
        sql &= " HAVING SUM( COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ) <> 0"
        ' Descending order reverses only Division_Divcod under the division sort, and both name
        ' columns under the name sort; the other keys stay ascending. The passes below compare
        ' each row with its neighbour, so they depend on this order.
        If triEditionAvanceEnAttente.Ordre = OrdreTri.Décroissant Then sSensTri = "DESC"
        If triEditionAvanceEnAttente.DataValue = Tri.DIVISION Then
            sql &= " ORDER BY Division_Divcod " & sSensTri & ", Hote_EleNom, Hote_ElePre, Hote_Id, Periode_Id, TypeAvance_Num"
        Else
            sql &= " ORDER BY Hote_EleNom " & sSensTri & ", Hote_ElePre " & sSensTri & ", Hote_Id, Periode_Id, TypeAvance_Num"
        End If
        ' The results land in table 0, named Creance, which every pass below reaches by index.
        If Variables.BDD.ExecuteSelect(sql, "Creance", Creance) = False Then
            ' A query error is shown to the user and ends the edition with Nothing.
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If TraitementAnnule Then Return Nothing
        '-----------------------------------------------------------------------------------------------------------------------------
        '   FIN REQUETE DE SELECTION DES CREANCES AVEC SOLDE EXISTANT
        '-----------------------------------------------------------------------------------------------------------------------------

        '-----------------------------------------------------------------------------------------------------------------------------
        '   AJOUT DE LIGNE POUR SAUT APRES CHAQUE CREANCE
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim Row As DataRow
        Dim dRowLigCre As DataRow
        ' Starting at -1 makes the first row count as the start of a new creance.
        Dim iCreance As Integer = -1
        Dim iHote As Integer = -1
        Dim sngAvance As Double = 0
        Dim iNumLigneCreance As Integer = 10
        Dim iNumLigneCreanceAvance As Integer = 1

        '-----------------------------------------------------------------------------------------------------------------------------
        '   PARCOURS DES CREANCES POUR AJOUTER UN NUMERO SUR CHAQUE LIGNE (POUR POUVOIR SAVOIR OU ON EN EST DANS LES LIGNES
        '   D'UNE CREANCE, CAR AVEC DES AVANCES SUR SPORT ET COLOS, IL PEUT Y AVOIR 2 AVANCES DIFFERENTES
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim iNumLigneCreanceTot As Integer = 0
        Dim iIndiceRow As Integer = 0

        For Each Row In Creance.Tables(0).Rows
            If Row.Item("Creance_Id") = iCreance Then
                iNumLigneCreanceAvance += 1
            Else
                iNumLigneCreanceAvance = 1
                iCreance = Row.Item("Creance_Id")
            End If
            Row.Item("NumLigneCreance") = iNumLigneCreanceAvance

            If TraitementAnnule Then Return Nothing
            ' Spreads 15 points over the rows; on an empty table the loop never runs, so there is
            ' no division by zero.
            dProgress += 15 / Creance.Tables(0).Rows.Count
            fMain.ProgressBar.Position = dProgress
            fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
        Next
        dProgress = 15
        ' The count is taken before padding rows are inserted, so the 40 points of this pass are
        ' spread over the original row count.
        iNbBoucles = Creance.Tables(0).Rows.Count
        'PARCOURS DES CREANCES DU DATASET DANS UN ORDRE INVERSE POUR AJOUTER UNE BOUCLE VIDE APRES CHAQUE CREANCE
        For iIndiceRow = Creance.Tables(0).Rows.Count - 1 To 0 Step -1
            ' Second pass, walked from the bottom: rows inserted at or after iIndiceRow never
            ' shift the rows still to visit.
            Row = Creance.Tables(0).Rows(iIndiceRow) ' dataset, table
            'RECHERCHE DU ITEM PRECEDENT POUR COMPARAISON
            If iIndiceRow = 0 Then
                iCreance = -1
                dRowLigCre = Nothing
                ' The first row has no previous creance to pad; setting 3 keeps the While loop
                ' from running, so the Nothing in dRowLigCre is never read.
                iNumLigneCreance = 3
            Else
                ' When the Creance_Id changes, the row above is the last line of the previous
                ' creance, and its NumLigneCreance tells how many lines that creance has.
                iCreance = Creance.Tables(0).Rows(iIndiceRow - 1).Item("Creance_Id")
                dRowLigCre = Creance.Tables(0).Rows(iIndiceRow - 1)
                iNumLigneCreance = Creance.Tables(0).Rows(iIndiceRow - 1).Item("NumLigneCreance")
            End If

            '-----------------------------------------------------------------------
            'TRAITEMENT LORSQUE L'ON ENTRE SUR UNE NOUVELLE CREANCE alors on fait une ligne vide apres la creance
            '-----------------------------------------------------------------------
            If Row.Item("Creance_Id") <> iCreance Then
                iNumLigneCreanceTot = 0
                ' Pads the previous creance to three lines. A creance with one line gets copies
                ' numbered 2 and 3, and one with three or more lines gets none.
                While iNumLigneCreance < 3
                    Dim NewRow As DataRow = Creance.Tables(0).NewRow
                    For Each Col As DataColumn In Creance.Tables(0).Columns
                        ' The copy keeps Creance_Id, Hote_Id and the RIB columns of the previous
                        ' creance's last line, so the later passes treat the padding as part of
                        ' that creance and can read its bank data.
                        NewRow(Col.ColumnName) = dRowLigCre(Col.ColumnName)
                    Next
                    NewRow.Item("Creance_Lib") = DBNull.Value
                    NewRow.Item("Hote_Eleve") = DBNull.Value
                    NewRow.Item("Division_Divcod") = DBNull.Value
                    NewRow.Item("Beneficiaire") = DBNull.Value
                    NewRow.Item("TotalAvance") = DBNull.Value
                    NewRow.Item("TypeAvance_Num") = DBNull.Value
                    NewRow.Item("TypeAvance_Lib") = DBNull.Value
                    NewRow.Item("SoldeTypeAvance") = DBNull.Value
                    iNumLigneCreance += 1
                    NewRow.Item("NumLigneCreance") = iNumLigneCreance
                    ' Each copy is inserted before the current row and after the earlier padding,
                    ' so the new lines stay in the order 2, then 3.
                    Creance.Tables(0).Rows.InsertAt(NewRow, iIndiceRow + iNumLigneCreanceTot)

                    iNumLigneCreanceTot += 1
                End While

            Else
                '-----------------------------------------------------------------------
                'ANNULATION DES CELLULES DUPLIQUEES
                '-----------------------------------------------------------------------
                If Row.Item("NumLigneCreance") > 1 Then
                    Row.Item("Creance_Lib") = DBNull.Value
                    Row.Item("Hote_Eleve") = DBNull.Value
                    Row.Item("Division_Divcod") = DBNull.Value
                    Row.Item("Beneficiaire") = DBNull.Value
                    Row.Item("TotalAvance") = DBNull.Value
                End If
                Row.Item("Creance_Lib") = DBNull.Value
                Row.Item("Hote_Eleve") = DBNull.Value
            End If

            If TraitementAnnule Then Return Nothing
            ' iNbBoucles is the pre-insertion count, so this pass ends close to 55 even though
            ' rows were added.
            dProgress += 40 / iNbBoucles
            fMain.ProgressBar.Position = dProgress
            fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
        Next

        '-----------------------------------------------------------------------
        'ON REMPLI LES LIGNES DE LAST CREANCE POUR NE PAS GENER LE CALCUL DE MISE EN PAGE              1.4.7
        '-----------------------------------------------------------------------
        If Creance.Tables(0).Rows.Count > 0 Then
            ' The reverse pass pads only creances followed by another one, so the last creance is
            ' padded here, with lines appended at the end of the table.
            Row = Creance.Tables(0).Rows(Creance.Tables(0).Rows.Count - 1)
            iNumLigneCreance = Row.Item("NumLigneCreance")
            While iNumLigneCreance < 3
                Dim NewRow As DataRow = Creance.Tables(0).NewRow
                For Each Col As DataColumn In Creance.Tables(0).Columns
                    NewRow(Col.ColumnName) = Row(Col.ColumnName)
                Next
                NewRow.Item("Creance_Lib") = DBNull.Value
                NewRow.Item("Hote_Eleve") = DBNull.Value
                NewRow.Item("Division_Divcod") = DBNull.Value
                NewRow.Item("Beneficiaire") = DBNull.Value
                NewRow.Item("TotalAvance") = DBNull.Value
                NewRow.Item("TypeAvance_Num") = DBNull.Value
                NewRow.Item("TypeAvance_Lib") = DBNull.Value
                NewRow.Item("SoldeTypeAvance") = DBNull.Value

                iNumLigneCreance += 1
                NewRow.Item("NumLigneCreance") = iNumLigneCreance
                Creance.Tables(0).Rows.InsertAt(NewRow, Creance.Tables(0).Rows.Count)
            End While
        End If
        '-----------------------------------------------------------------------

        Dim iHotePrec As Integer = -1
        ' Third pass: iCreancePrecAvance holds the first creance met for the current host, so the
        ' host's details print only under that creance.
        Dim iCreancePrecAvance As Integer = -1
        For Each Row In Creance.Tables(0).Rows
            If Row.Item("Hote_Id") <> iHotePrec Then
                iCreancePrecAvance = Row.Item("Creance_Id")
            End If
            ' A later creance of the same host has its name, bank lines and division cleared. For
            ' example, a host with creances 7 and 9 shows bank data only under 7.
            If iCreancePrecAvance <> Row.Item("Creance_Id") AndAlso iHotePrec = Row.Item("Hote_Id") Then
                Row.Item("Hote_Eleve") = DBNull.Value
                Row.Item("Beneficiaire") = DBNull.Value
                Row.Item("Division_Divcod") = DBNull.Value
            Else
                Select Case Row.Item("NumLigneCreance")
                    Case 1
                        Row.Item("Hote_Eleve") = Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre")
                        Row.Item("Beneficiaire") = Row.Item("HoteRib_Titulaire")

                    Case 2
                        ' With the SEPA IBAN/BIC setting on and a non-blank BIC, the bank line
                        ' reads "BIC - bank". Otherwise it shows only the bank label, which is
                        ' DBNull when the host has no principal RIB.
                        If ConfigGeneral.Config_NormeSepa_IBANBIC AndAlso Not IsDBNull(Row.Item("HoteRib_Bic")) AndAlso Row.Item("HoteRib_Bic").ToString.Trim.Length > 0 Then
                            Row.Item("Beneficiaire") = Row.Item("HoteRib_Bic") & " - " & Row.Item("EtabPayeur_Lib")
                        Else
                            Row.Item("Beneficiaire") = Row.Item("EtabPayeur_Lib")
                        End If

                    Case 3
                        ' The account line shows the IBAN under the SEPA setting, and the RIB
                        ' otherwise.
                        If ConfigGeneral.Config_NormeSepa_IBANBIC Then
                            Row.Item("Beneficiaire") = Row.Item("HoteRib_Iban")
                        Else
                            Row.Item("Beneficiaire") = Row.Item("HoteRib_Rib")
                        End If

                End Select
            End If
            iHotePrec = Row.Item("Hote_Id")
        Next

        dProgress = 55
        'TRAITEMENT D'AFFICHAGE DU SALDE DE CREANCE EN RUPTURE
        sngAvance = 0
        iNbBoucles = Creance.Tables(0).Rows.Count
        ' Fourth pass, again bottom-up: each creance's balance is summed from its last line up to
        ' its first, and rows can be removed without shifting the ones still to visit.
        For iIndiceRow = Creance.Tables(0).Rows.Count - 1 To 0 Step -1
            Row = Creance.Tables(0).Rows(iIndiceRow)
            'RECHERCHE DU ITEM PRECEDENT (LE PLUS PETIT)
            If iIndiceRow = 0 Then
                iCreance = -1
                iHote = -1
            Else
                iCreance = Creance.Tables(0).Rows(iIndiceRow - 1).Item("Creance_Id")
                iHote = Creance.Tables(0).Rows(iIndiceRow - 1).Item("Hote_Id")
            End If

            '-----------------------------------------------------------------------
            'COMPARAISON DE LA CREANCE
            '-----------------------------------------------------------------------
            If iCreance <> Row.Item("Creance_Id") Then
                Row.Item("TotalAvance") = sngAvance + Row.Item("SoldeTypeAvance")
                sngAvance = 0
            Else
                ' Padding lines carry a DBNull balance, which counts as 0.
                sngAvance += IIf(IsDBNull(Row.Item("SoldeTypeAvance")), 0, Row.Item("SoldeTypeAvance"))
            End If

            'SI TOUS LES ITEMS SONT A BLANC ON LIGNE SUPPRIMMER
            If IsDBNull(Row.Item("Hote_Eleve")) AndAlso IsDBNull(Row.Item("Beneficiaire")) AndAlso IsDBNull(Row.Item("TypeAvance_Num")) Then
                ' Rows with no name, no bank or account text and no advance type have nothing to
                ' print, so they are dropped. This covers padding under a host's later creance and
                ' padding whose bank or account value is DBNull.
                Creance.Tables(0).Rows.RemoveAt(iIndiceRow)
            End If
            If TraitementAnnule Then Return Nothing
            dProgress += 45 / iNbBoucles
            fMain.ProgressBar.Position = dProgress
            fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
        Next

        dProgress = 100

        '-----------------------------------------------------------------------------------------------------------------------------
        '   FIN DE L'AJOUT DES LIGNES VIDE
        '-----------------------------------------------------------------------------------------------------------------------------

        '-----------------------------------------------------------------------------------------------------------------------------
        '   REQUETE DE SELECTION DES DIFFERENTS TYPES D'AVANCE
        '-----------------------------------------------------------------------------------------------------------------------------
        sql = "  SELECT ELRETRA_TypeAvance.TypeAvance_Id, TypeAvance_Num, TypeAvance_Lib,"
        ' Uses the same balance formula and filters as the detail query, grouped only by advance
        ' type, to give the per-type totals for the report.
        sql &= "   FLOAT8(SUM( COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ))/100 AS TotalTypeAvance"
        sql &= " FROM ELRETRA_Creance"
        sql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id"
        sql &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Creance_Id = ELRETRA_Creance.Creance_Id"
        sql &= "   INNER JOIN TSC_Journal ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id"
        sql &= "   INNER JOIN ELRETRA_TypeAvance ON ELRETRA_TypeAvance.TypeAvance_Id = TSC_JournalCreance.TypeAvance_Id"
        If cboEditionGestionFinanceEtab.Value <> 0 Then
            sql &= " WHERE ELRETRA_Creance.Etab_Id = " & cboEditionGestionFinanceEtab.Value
        Else
            sql &= " WHERE ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        'TYPE D AVANCE
        sTypeAvance = grdAvanceEnAttenteTypeAvance.Valeur
        If sTypeAvance <> "" Then
            sql &= " AND ELRETRA_TypeAvance.TypeAvance_Id IN (" & sTypeAvance & ") "
        End If
        'PERIODE
        sPeriode = grdEditionGestionFinancePeriode.Valeur
        If sPeriode <> "" Then
            sql &= " AND ELRETRA_Creance.Periode_Id In (" & sPeriode & ")"
        End If
        'FILTRE
        If filterEditionAvanceEnAttente.Checked Then sql &= filterEditionAvanceEnAttente.WhereValue
        sql &= " GROUP BY ELRETRA_TypeAvance.TypeAvance_Id, TypeAvance_Num, TypeAvance_Lib"
        sql &= " HAVING SUM( COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0) ) <> 0"
        sql &= " ORDER BY TypeAvance_Num"

        ' The totals are added as a second table, TotauxTypeAvance, in the same DataSet as table
        ' 0.
        If Variables.BDD.ExecuteSelect(sql, "TotauxTypeAvance", Creance) = False Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        If TraitementAnnule Then Return Nothing
        '-----------------------------------------------------------------------------------------------------------------------------
        '   FIN REQUETE DE SELECTION DES DIFFERENTS TYPES D'AVANCE
        '-----------------------------------------------------------------------------------------------------------------------------

        Dim sTitrePer As String = ""
        Dim sTitreType As String = ""
        Dim iSelect As Integer = 0

        ' No selection and a full selection both mean no restriction, so the title gets no
        ' advance-type line.
        Select Case grdAvanceEnAttenteTypeAvance.NbSelect
            Case 0, grdAvanceEnAttenteTypeAvance.NbLignes
                sTitreType = ""

            Case 1
                ' With exactly one selection, Valeur holds a single id, and the label is column 1
                ' of the grid row whose column 0 matches that id.
                iSelect = Integer.Parse(grdAvanceEnAttenteTypeAvance.Valeur)
                For Each Row In CType(grdAvanceEnAttenteTypeAvance.DataSource, DataTable).Rows
                    If Row(0) = iSelect Then sTitreType = vbCrLf & "PAR " & Row(1)
                Next

            Case Else
                sTitreType = vbCrLf & "POUR PLUSIEURS TYPES D'EXCEDENT"
        End Select

        ' Works the same way for periods: none or all selected adds nothing, one selected adds its
        ' label, several add a generic line.
        Select Case grdEditionGestionFinancePeriode.NbSelect
            Case 0, grdEditionGestionFinancePeriode.NbLignes
                sTitrePer = ""

            Case 1
                iSelect = Integer.Parse(grdEditionGestionFinancePeriode.Valeur)
                For Each Row In CType(grdEditionGestionFinancePeriode.DataSource, DataTable).Rows
                    If Row(0) = iSelect Then sTitrePer = vbCrLf & "POUR LA PÉRIODE " & Row(1)
                Next

            Case Else
                sTitrePer = vbCrLf & "POUR PLUSIEURS PÉRIODES"
        End Select
        ' The ByRef title gets the period line first and then the type line, each starting on a
        ' new line through vbCrLf.
        sTitreEdition &= sTitrePer
        sTitreEdition &= sTitreType
        If TraitementAnnule Then Return Nothing

        ' The returned DataSet holds the detail table Creance and the totals table
        ' TotauxTypeAvance.
        Return Creance
    End Function

End Class
