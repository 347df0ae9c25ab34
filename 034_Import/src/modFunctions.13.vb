' Turns an imported row's per-day restaurant flags into seven 72-character day strings, and
' records restaurant-access rights in TSF_DroitResto with their grid rows in TSF_DroitRestoGrille.
' GetGrilleResto builds the strings with index 0 for Sunday through 6 for Saturday, so a DayOfWeek
' value can index them directly. InsertGridResto_NonStd compares those strings with existing
' usage-3 grid rows to reuse a matching right, creates one only when none matches, then links the
' right to a host. CreateGridResto builds a right for a single weekday with three grid rows. Both
' writers take ids from NextId and stop at the first failed statement.
Option Strict Off
Option Explicit On

Partial Module modFunctions

    ''' <summary>
    ''' Each day is all-or-nothing. Its string is 72 copies of "1" when the row holds "O" for that
    ''' day. It is 72 copies of "0" when the row holds anything else or when oImport._dtImportFinal
    ''' lacks the column. For example, a row with only DroitRestoGrille_Lun = "O" yields index 1
    ''' filled with ones and the other six filled with zeros.
    ''' </summary>
    Private Function GetGrilleResto(ByVal dr As DataRow) As ArrayList
        Dim nAncienneLigneGrille As Integer = 0
        Dim alGrille As New ArrayList

        ' Testing the column on the import table first means dr is never read for a day that table
        ' does not carry.
        If oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Dim") Then
            alGrille.Add(New String(IIf(dr("DroitRestoGrille_Dim") = "O", "1", "0"), 24 * 3))
        Else
            alGrille.Add(New String("0", 24 * 3))
        End If
        If oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Lun") Then
            alGrille.Add(New String(IIf(dr("DroitRestoGrille_Lun") = "O", "1", "0"), 24 * 3))
        Else
            alGrille.Add(New String("0", 24 * 3))
        End If
        If oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Mar") Then
            alGrille.Add(New String(IIf(dr("DroitRestoGrille_Mar") = "O", "1", "0"), 24 * 3))
        Else
            alGrille.Add(New String("0", 24 * 3))
        End If
        If oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Mer") Then
            alGrille.Add(New String(IIf(dr("DroitRestoGrille_Mer") = "O", "1", "0"), 24 * 3))
        Else
            alGrille.Add(New String("0", 24 * 3))
        End If
        If oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Jeu") Then
            alGrille.Add(New String(IIf(dr("DroitRestoGrille_Jeu") = "O", "1", "0"), 24 * 3))
        Else
            alGrille.Add(New String("0", 24 * 3))
        End If
        If oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Ven") Then
            alGrille.Add(New String(IIf(dr("DroitRestoGrille_Ven") = "O", "1", "0"), 24 * 3))
        Else
            alGrille.Add(New String("0", 24 * 3))
        End If
        If oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Sam") Then
            alGrille.Add(New String(IIf(dr("DroitRestoGrille_Sam") = "O", "1", "0"), 24 * 3))
        Else
            alGrille.Add(New String("0", 24 * 3))
        End If

        ' The list always has seven entries in Dim-to-Sam order. The SQL in the other methods
        ' depends on this when it writes alGrille(0) to alGrille(6) into the matching columns.
        Return alGrille
    End Function

#Region "Grille Standart"
    ''' <summary>
    ''' Returns the new DroitResto_Id, or -1 as soon as the id lookup or any of the four inserts
    ''' fails.
    ''' </summary>
    Private Function CreateGridResto(ByVal Jour As DayOfWeek) As Integer
        Dim nDroitResto_Id As Integer
        Dim DsTemp As New DataSet
        Dim Sql As String
        Dim sJourSem As String
        Dim alGrille As New ArrayList()
        sJourSem = ""
        ' The id is fetched up front because the same value is written into TSF_DroitResto and
        ' then reused as the DroitResto_Id of all three grid rows.
        If Not VELRELIA.[Global].Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSF_DroitResto')", DsTemp, False) Then
            Return -1
        End If
        nDroitResto_Id = DsTemp.Tables(0).Rows(0)(0)
        ' Every day starts closed; only the usage-3 row later opens the chosen day.
        For i As Integer = 0 To 6
            alGrille.Add(New String("0", 24 * 3))
        Next
        ' The label numbers Monday as 1 and Sunday as 7, unlike DayOfWeek, where Sunday is 0.
        Select Case Jour
            Case DayOfWeek.Sunday
                sJourSem = "7-Dimanche"
            Case DayOfWeek.Monday
                sJourSem = "1-Lundi"
            Case DayOfWeek.Tuesday
                sJourSem = "2-Mardi"
            Case DayOfWeek.Wednesday
                sJourSem = "3-Mercredi"
            Case DayOfWeek.Thursday
                sJourSem = "4-Jeudi"
            Case DayOfWeek.Friday
                sJourSem = "5-Vendredi"
            Case DayOfWeek.Saturday
                sJourSem = "6-Samedi"
        End Select
        Sql = " INSERT INTO TSF_DroitResto "
        Sql &= " (DroitResto_Id, Appli_Id, DroitResto_Elecom, DroitResto_Lib, DroitResto_Borne, DroitResto_En_Service"
        Sql &= " ) VALUES ( "
        Sql &= nDroitResto_Id & ","
        Sql &= 1 & ","
        Sql &= CInt(oImport.TypeHote) & ","
        Sql &= "'" & sJourSem & "',"
        ' DroitResto_Borne is a mask with the low n bits set, where n is Appli_Nb_Bornes_Used of
        ' ListAppli(1); for n = 3 it is 2^3 - 1 = 7.
        Sql &= (2 ^ VELRELIA.[Global].Variables.ListAppli(1).Appli_Nb_Bornes_Used) - 1 & ","
        Sql &= " True)"
        If Not VELRELIA.[Global].Variables.BDD.ExecuteInsert(Sql, False) Then
            Return -1
        End If
        ' First grid row, usage 1, with all seven days closed.
        Sql = " INSERT INTO TSF_DroitRestoGrille "
        Sql &= " (DroitRestoGrille_Id, DroitResto_Id, "
        Sql &= " DroitRestoGrille_Dim, DroitRestoGrille_Lun, DroitRestoGrille_Mar, "
        Sql &= " DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, "
        Sql &= " DroitRestoGrille_Sam,"
        Sql &= " DroitRestoGrille_Usage, DroitRestoGrille_Semaine "
        Sql &= " ) VALUES ( "
        Sql &= " NextId('TSF_DroitRestoGrille'),"
        Sql &= nDroitResto_Id & ","
        'On créer l'enregistrement librement
        Sql &= "'" & alGrille(0) & "',"
        Sql &= "'" & alGrille(1) & "',"
        Sql &= "'" & alGrille(2) & "',"
        Sql &= "'" & alGrille(3) & "',"
        Sql &= "'" & alGrille(4) & "',"
        Sql &= "'" & alGrille(5) & "',"
        Sql &= "'" & alGrille(6) & "',"
        Sql &= 1 & ","
        Sql &= "1"
        Sql &= ")"
        If Not VELRELIA.[Global].Variables.BDD.ExecuteInsert(Sql, False) Then
            Return -1
        End If
        ' Second grid row, usage 5, identical to the first apart from the usage value.
        Sql = " INSERT INTO TSF_DroitRestoGrille "
        Sql &= " (DroitRestoGrille_Id, DroitResto_Id, "
        Sql &= " DroitRestoGrille_Dim, DroitRestoGrille_Lun, DroitRestoGrille_Mar, "
        Sql &= " DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, "
        Sql &= " DroitRestoGrille_Sam,"
        Sql &= " DroitRestoGrille_Usage, DroitRestoGrille_Semaine "
        Sql &= " ) VALUES ( "
        Sql &= " NextId('TSF_DroitRestoGrille'),"
        Sql &= nDroitResto_Id & ","
        'On créer l'enregistrement semaine
        Sql &= "'" & alGrille(0) & "',"
        Sql &= "'" & alGrille(1) & "',"
        Sql &= "'" & alGrille(2) & "',"
        Sql &= "'" & alGrille(3) & "',"
        Sql &= "'" & alGrille(4) & "',"
        Sql &= "'" & alGrille(5) & "',"
        Sql &= "'" & alGrille(6) & "',"
        Sql &= 5 & ","
        Sql &= "1"
        Sql &= ")"
        If Not VELRELIA.[Global].Variables.BDD.ExecuteInsert(Sql, False) Then
            Return -1
        End If
        'Grille du jour
        alGrille(Jour) = New String("1", 24 * 3)
        ' Third grid row, usage 3, is the only one with an open day; usage 3 is also the value
        ' InsertGridResto_NonStd searches on.
        Sql = " INSERT INTO TSF_DroitRestoGrille "
        Sql &= " (DroitRestoGrille_Id, DroitResto_Id, "
        Sql &= " DroitRestoGrille_Dim, DroitRestoGrille_Lun, DroitRestoGrille_Mar, "
        Sql &= " DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, "
        Sql &= " DroitRestoGrille_Sam,"
        Sql &= " DroitRestoGrille_Usage, DroitRestoGrille_Semaine "
        Sql &= " ) VALUES ( "
        Sql &= " NextId('TSF_DroitRestoGrille'),"
        Sql &= nDroitResto_Id & ","
        Sql &= "'" & alGrille(0) & "',"
        Sql &= "'" & alGrille(1) & "',"
        Sql &= "'" & alGrille(2) & "',"
        Sql &= "'" & alGrille(3) & "',"
        Sql &= "'" & alGrille(4) & "',"
        Sql &= "'" & alGrille(5) & "',"
        Sql &= "'" & alGrille(6) & "',"
        Sql &= 3 & ","
        Sql &= "1"
        Sql &= ")"
        If Not VELRELIA.[Global].Variables.BDD.ExecuteInsert(Sql, False) Then
            Return -1
        End If

        Return nDroitResto_Id

    End Function
#End Region

#Region "Grille Etendue"

    ''' <summary>
    ''' Gives the host the DroitResto whose usage-3 grid equals the row's weekly pattern, creating a
    ''' personalised one when no such grid exists. Returns False on any failed statement or
    ''' exception.
    ''' </summary>
    Private Function InsertGridResto_NonStd(ByVal Hote_Id As Integer, ByVal dr As DataRow) As Boolean
        Try
            Dim nDroitResto_Id As Integer = -1
            Dim dsTemp As DataSet
            Dim sSql As String = ""
            Dim alGrille As ArrayList
            alGrille = GetGrilleResto(dr)

            ' The query groups by DroitResto_Id and sorts by count descending. When several rights
            ' share this exact pattern, the first result row is the one with the most matching
            ' usage-3 rows, and that right is taken.
            sSql = " SELECT Count(DroitRestoGrille_Id) As CPT, DroitResto_Id"
            sSql &= " FROM TSF_DroitRestoGrille"
            sSql &= " WHERE "
            sSql &= " (DroitRestoGrille_Dim = '" & alGrille(0) & "'"
            sSql &= " AND DroitRestoGrille_Lun = '" & alGrille(1) & "'"
            sSql &= " AND DroitRestoGrille_Mar = '" & alGrille(2) & "'"
            sSql &= " AND DroitRestoGrille_Mer = '" & alGrille(3) & "'"
            sSql &= " AND DroitRestoGrille_Jeu = '" & alGrille(4) & "'"
            sSql &= " AND DroitRestoGrille_Ven = '" & alGrille(5) & "'"
            sSql &= " AND DroitRestoGrille_Sam = '" & alGrille(6) & "'"
            sSql &= " AND DroitRestoGrille_Usage = " & 3 & ")"
            sSql &= " GROUP BY DroitResto_Id"
            sSql &= " ORDER BY CPT DESC"

            dsTemp = New DataSet
            If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSql, "Grille", dsTemp, False) Then
                Return False
            End If
            ' An empty result is the only case that creates a new right; a match reuses the
            ' existing id and writes no grid row.
            If dsTemp.Tables(0).Rows.Count > 0 Then
                nDroitResto_Id = dsTemp.Tables(0).Rows(0)("DroitResto_Id")
            Else
                'Pas de droit resto trouvé, on en créer un
                Dim DsTemp1 As New DataSet
                If Not VELRELIA.[Global].Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSF_DroitResto')", DsTemp1, False) Then
                    Return False
                End If
                nDroitResto_Id = DsTemp1.Tables(0).Rows(0)(0)
                sSql = " INSERT INTO TSF_DroitResto "
                sSql &= " (DroitResto_Id, Appli_Id, DroitResto_Elecom, DroitResto_Lib, DroitResto_Borne, DroitResto_En_Service"
                sSql &= " ) VALUES ( "
                sSql &= nDroitResto_Id & ","
                sSql &= 1 & ","
                sSql &= CInt(oImport.TypeHote) & ","
                ' The label embeds the new id, for example "Grille Perso 42", so each created
                ' right gets a distinct name.
                sSql &= "'Grille Perso " & nDroitResto_Id.ToString & "',"
                sSql &= (2 ^ VELRELIA.[Global].Variables.ListAppli(1).Appli_Nb_Bornes_Used) - 1 & ","
                sSql &= " True)"
                If Not VELRELIA.[Global].Variables.BDD.ExecuteInsert(sSql, False) Then
                    Return False
                End If
                'Grille du jour
                sSql = " INSERT INTO TSF_DroitRestoGrille "
                sSql &= " (DroitRestoGrille_Id, DroitResto_Id, "
                sSql &= " DroitRestoGrille_Dim, DroitRestoGrille_Lun, DroitRestoGrille_Mar, "
                sSql &= " DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, "
                sSql &= " DroitRestoGrille_Sam,"
                sSql &= " DroitRestoGrille_Usage, DroitRestoGrille_Semaine "
                sSql &= " ) VALUES ( "
                sSql &= " NextId('TSF_DroitRestoGrille'),"
                sSql &= nDroitResto_Id & ","
                sSql &= "'" & alGrille(0) & "',"
                sSql &= "'" & alGrille(1) & "',"
                sSql &= "'" & alGrille(2) & "',"
                sSql &= "'" & alGrille(3) & "',"
                sSql &= "'" & alGrille(4) & "',"
                sSql &= "'" & alGrille(5) & "',"
                sSql &= "'" & alGrille(6) & "',"
                ' Unlike CreateGridResto, only a usage-3 row is written here, and it carries the
                ' imported pattern rather than a single open day.
                sSql &= 3 & ","
                sSql &= "1"
                sSql &= ")"
                If Not VELRELIA.[Global].Variables.BDD.ExecuteInsert(sSql, False) Then
                    Return False
                End If
            End If
            ' Both the reused and the newly created right reach this link, so it runs only once
            ' nDroitResto_Id holds an id read from the database.
            If Not VELRELIA.[Global].Data.InsertHoteDroitResto(Hote_Id, nDroitResto_Id) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Module
