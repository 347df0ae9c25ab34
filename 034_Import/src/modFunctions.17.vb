' Import helpers that write tariff and division links straight to the database through BDD with
' hand-built SQL. InsertOrUpdate_TarifCafet gives a hote a default tariff for application 3 when
' it has none. InsertDivisionSortante moves hotes into divisions flagged as outgoing, creating
' each division the first time it is needed. Both stop at the first failed statement: the first
' reports False, the second logs the SQL and exits.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global


Partial Module modFunctions

    ''' <summary>
    ''' Returns False only when a query or insert fails. Returns True when the hote already has a
    ''' tariff, when one is inserted, or when no candidate tariff exists.
    ''' </summary>
    Private Function InsertOrUpdate_TarifCafet(ByVal hoteId As Integer) As Boolean
        Dim strSQL As String = ""
        Dim ds, dsHoteTarif As DataSet
        Dim tarifId As Integer = -1
        ds = New DataSet
        dsHoteTarif = New DataSet

        strSQL = "  SELECT * "
        strSQL = strSQL & " FROM TSC_HoteTarif "
        strSQL = strSQL & "   INNER JOIN TSC_Tarif USING (Tarif_Id) "
        strSQL = strSQL & " WHERE Appli_Id = " & 3
        strSQL = strSQL & " AND Hote_Id = " & hoteId

        If Not BDD.ExecuteSelect(strSQL, "HoteTarif", dsHoteTarif, False) Then
            Return (False)
        End If

        ' A hote that already has an application-3 tariff is left unchanged, so nothing is ever
        ' updated here.
        If dsHoteTarif.Tables(0).Rows.Count = 0 Then

            strSQL = "  SELECT * "
            strSQL = strSQL & " FROM TSC_Tarif "
            strSQL = strSQL & "   INNER JOIN TSC_Prix USING (Tarif_Id) "
            strSQL = strSQL & " WHERE Appli_Id = " & 3
            Dim ds1 As New DataSet
            If Not BDD.ExecuteSelect(strSQL, "ListeTarif", ds1, False) Then
                Return (False)
            End If
            ' Takes the first tariff priced at 100, or else the last row read. For example, prices
            ' 80 (tarif 4), 100 (tarif 7) and 120 (tarif 9) give 7. Prices 80 and 120 give 9.
            For Each dr As DataRow In ds1.Tables(0).Rows
                If dr("Prix_Montant") = 100 Then
                    tarifId = CInt(dr("Tarif_Id"))
                    Exit For
                Else
                    tarifId = CInt(dr("Tarif_Id"))
                End If
            Next

            ' tarifId stays -1 when the price list is empty, so no link is inserted.
            If tarifId > 0 Then
                strSQL = " INSERT INTO TSC_HoteTarif "
                strSQL = strSQL & " (Hote_Id, Tarif_Id"
                strSQL = strSQL & " ) VALUES ("
                strSQL = strSQL & hoteId & "," & tarifId & ")"

                If Not BDD.ExecuteInsert(strSQL, False) Then
                    Return (False)
                End If

            End If

        End If


        Return (True)
    End Function

    ''' <summary>
    ''' Runs only when cptFiche.NonReconnue is non-zero and the import mode is not a plain insert.
    ''' </summary>
    Private Sub InsertDivisionSortante()
        Dim strSQL As String
        Dim ds As DataSet
        Dim dr As DataRow
        Dim divisionId As Integer

        If Not cptFiche.NonReconnue = 0 Then

            If oImport.TypeMaj <> TypeMaj.Insert Then

                strSQL = String.Empty
                ds = Nothing

                If Not oImport._dtDivisionSortante Is Nothing Then
                    For Each dr In oImport._dtDivisionSortante.Rows

                        ' Only rows ticked in the Selection column are processed. Any failure
                        ' exits the sub and skips the remaining rows.
                        If CBool(dr("Selection")) Then
                            divisionId = 0
                            ' Single quotes in the division code are doubled so the code stays a
                            ' valid SQL literal.
                            strSQL = " SELECT * FROM TSF_Division WHERE Division_Divcod = '" & Replace(dr("Division").ToString(), "'", "''") & "' AND Etab_Id = " & dr("Etab_Id")
                            If Not BDD.ExecuteSelect(strSQL, "Division", ds, False) Then
                                LogErreur("InsertDivisionSortante1 - " & strSQL, True, False)
                                Exit Sub
                            End If
                            If ds.Tables(0).Rows.Count = 0 Then
                                ' A missing division gets a fresh id from NextId and is created
                                ' with level 10, an empty label and the outgoing flag set.
                                If Not BDD.ExecuteSelect("SELECT NextId('TSF_Division')", "Division_Id", ds, False) Then
                                    LogErreur("InsertDivisionSortante2 - " & strSQL, True, False)
                                    Exit Sub
                                End If

                                ' ds is shared by both queries, so each result is read by its
                                ' table name.
                                divisionId = CInt(ds.Tables("Division_Id").Rows(0).Item(0))

                                strSQL = " INSERT INTO TSF_Division (Division_Id, Etab_Id, Niveau_Id, Division_Divcod, Division_Lib, Division_Sortante "
                                strSQL = strSQL & " ) VALUES ( "
                                strSQL = strSQL & divisionId & ", "
                                strSQL = strSQL & dr("Etab_Id") & ","
                                strSQL = strSQL & " 10,"
                                strSQL = strSQL & "'" & Replace(dr("Division").ToString(), "'", "''") & "',"
                                strSQL = strSQL & "'',"
                                strSQL = strSQL & "True)"

                                If Not BDD.ExecuteInsert(strSQL, False) Then
                                    LogErreur("InsertDivisionSortante3 - " & strSQL, True, False)
                                    Exit Sub
                                End If
                            Else
                                ' The id is taken from the first column of the first matching row.
                                divisionId = CInt(ds.Tables("Division").Rows(0).Item(0))
                            End If

                            ' Only hotes of this establishment and hote type, without a pass card
                            ' and still in a non-outgoing division, are moved. Hotes already in an
                            ' outgoing division keep it.
                            strSQL = " UPDATE TSF_Hote SET Division_Id = " & divisionId
                            strSQL = strSQL & " WHERE Etab_Id = " & dr("Etab_Id")
                            strSQL = strSQL & " AND Hote_Elecom = " & oImport.TypeHote
                            strSQL = strSQL & " AND Hote_Carte_Pass = False "
                            strSQL = strSQL & " AND Division_Id In (SELECT Division_Id FROM TSF_Division WHERE Division_Sortante = False) "

                            If Not BDD.ExecuteUpdate(strSQL, False) Then
                                LogErreur("InsertDivisionSortante4 - " & strSQL, True, False)
                                Exit Sub
                            End If
                        End If
                    Next
                End If
            End If
        End If

    End Sub


End Module
