' Links debts of one establishment and period to a numbered constat and reads back the dates and
' id lists built around that link, all by building SQL text and running it through the shared BDD
' object. GetListeCreancesBordereau gathers the debt ids. ConstaterCreances stamps the constat
' number on those debts and on their still unstamped child items, then inserts the link rows that
' GetListeCreancesBordereau reads back when given a non-zero number.
' GetListeHotesANePasReconstater and the reconstat branch of GetListeCreancesBordereau share the
' same six null-constat tests, one yielding finished hosts and the other pending debts.
' NettoyerReconstatationInutile runs five cleanup calls inside one BDD transaction, and each query
' failure shows BDD.ErrorMessage in a message box before returning.
Imports System.Windows.Forms
Imports System.Drawing
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Data
Imports VELRELIA.DataClass
Imports VELRELIA.Message
Imports VELRELIA.TSEtiquette
Imports VELRELIA.Global.Variables
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion.Convert
Imports System.Reflection
Imports VELRELIA.Edition.Environnement
Imports VELRELIA.Ressources
Imports System.Text
Imports VELRELIA.Validation
Imports VELRELIA.TSCompta
Imports VELRELIA.TSGlobal
Imports VELRELIA.Maintenance
Imports System.Data.Odbc
Imports System.Web


Partial Module modFonctions

#Region "Bordereau et Constatation des créances"

    ''' <summary>
    ''' Permet de lier à un constat de créance
    ''' </summary>
    ''' <param name="ListeCreance_Id"></param>
    ''' <param name="Constat_Num"></param>
    ''' <param name="Constat_Id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConstaterCreances(ByVal ListeCreance_Id As String, ByVal Constat_Num As Integer, ByVal Constat_Id As Integer) As Boolean

        ' Returns True only when every statement below succeeds. The first failure shows
        ' BDD.ErrorMessage and returns False, and statements already run are not reversed here,
        ' because this function begins no transaction of its own.
        Dim sSQL As String

        ' Ne conserver que les caractères admis dans une liste d'identifiants
        If ListeCreance_Id IsNot Nothing Then
            ' With "12, 15" the text passes unchanged and each IN clause below reads IN (12, 15);
            ' any other character is dropped before the list is spliced into the SQL.
            ListeCreance_Id = System.Text.RegularExpressions.Regex.Replace(ListeCreance_Id, "[^0-9, -]", "")
        End If

        sSQL = "  UPDATE ELRETRA_Creance "
        sSQL += " SET "
        ' The debt row takes the number with no Is Null test, so a debt that already has a constat
        ' number is overwritten. The child tables below keep any number they already have.
        sSQL += "   Creance_Constat = " & Constat_Num
        sSQL += " , Creance_Modif = " & ToDateBDD(Now())
        sSQL += " WHERE Creance_Id IN (" & ListeCreance_Id & ")"

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSQL = "  UPDATE ELRETRA_Rappel "
        sSQL += " SET "
        sSQL += " Rappel_Constat = " & Constat_Num
        sSQL += " WHERE Creance_Id IN (" & ListeCreance_Id & ")"
        ' Is Null leaves items already tied to an earlier constat on that earlier number, so only
        ' unstamped items join this one; each child table below repeats this test.
        sSQL += "   AND Rappel_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSQL = "  UPDATE ELRETRA_RMFixe "
        sSQL += " SET "
        sSQL += " RMFixe_Constat = " & Constat_Num
        sSQL += " WHERE Creance_Id IN (" & ListeCreance_Id & ")"
        sSQL += "   AND RMFixe_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSQL = "  UPDATE ELRETRA_RMVar "
        sSQL += " SET "
        sSQL += " RMVar_Constat = " & Constat_Num
        sSQL += " WHERE Creance_Id IN (" & ListeCreance_Id & ")"
        sSQL += "   AND RMVar_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSQL = "  UPDATE ELRETRA_SousCreance "
        sSQL += " SET "
        sSQL += " SousCreance_Constat = " & Constat_Num
        sSQL += " WHERE Creance_Id IN (" & ListeCreance_Id & ")"
        sSQL += "   AND SousCreance_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSQL = "  UPDATE ELRETRA_Forfait "
        sSQL += " SET "
        sSQL += " Forfait_Constat = " & Constat_Num
        ' Forfaits are not matched by Creance_Id here; they are reached through the Forfait_Id
        ' values of the listed debts' sous-créances.
        sSQL += " WHERE Forfait_Id IN (SELECT ELRETRA_SousCreance.Forfait_Id FROM ELRETRA_SousCreance WHERE Creance_Id IN (" & ListeCreance_Id & ")  )"
        sSQL += "   AND Forfait_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSQL = "  UPDATE ELRETRA_RO "
        sSQL += " SET "
        sSQL += " RO_Constat = " & Constat_Num
        ' RO rows hang from sous-créances, so the subquery first maps the listed debts to their
        ' SousCreance_Id values.
        sSQL += " WHERE SousCreance_Id IN (SELECT SSC.SousCreance_Id FROM ELRETRA_SousCreance AS SSC WHERE Creance_Id IN (" & ListeCreance_Id & ")  )"
        sSQL += "   AND RO_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSQL = "  UPDATE ELRETRA_BourseAttrib "
        sSQL += " SET "
        sSQL += " BourseAttrib_Constat = " & Constat_Num
        sSQL += " WHERE Creance_Id IN (" & ListeCreance_Id & ")"
        sSQL += "   AND BourseAttrib_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSQL = "  UPDATE ELRETRA_SubventionAttrib "
        sSQL += " SET "
        sSQL += " SubventionAttrib_Constat = " & Constat_Num
        sSQL += " WHERE Creance_Id IN (" & ListeCreance_Id & ")"
        sSQL += "   AND SubventionAttrib_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '17/12/2010 ajoute dans TSC_..()
        sSQL = "  UPDATE TSC_JournalCreance "
        ' Journal rows follow the same rule as the other child tables and are matched by
        ' Creance_Id.
        sSQL += " SET "
        sSQL += " JournalCreance_Constat = " & Constat_Num
        sSQL += " WHERE Creance_Id IN (" & ListeCreance_Id & ")"
        sSQL += "   AND JournalCreance_Constat Is Null "

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        '17/12/2010 ajoute dans TSC_..()

        Dim str() As String = ListeCreance_Id.Split(","c)
        ' One ELRETRA_ConstatCreance row per id links the debt to the constat by Constat_Id, while
        ' the columns above hold Constat_Num. With "12, 15" the split gives "12" and " 15", the
        ' Integer conversion accepts the leading space, and the rows inserted are (Constat_Id, 12)
        ' and (Constat_Id, 15).
        For Each Creance_Id As String In str
            sSQL = " INSERT INTO ELRETRA_ConstatCreance (Constat_Id, Creance_Id) "
            sSQL += "VALUES ("
            sSQL += CType(Constat_Id, String) & ", "
            sSQL += CType(Creance_Id, Integer) & ") "
            If Not BDD.ExecuteInsert(sSQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Retourne la date de constatation pour une créance
    ''' </summary>
    ''' <param name="Creance_Id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDateConstatCreance(ByVal Creance_Id As Integer) As String

        ' The constat is found by matching the debt's Creance_Constat against Constat_Num within
        ' the same Etab_Id and Periode_Id, so constat numbers are compared per establishment and
        ' period.
        Dim sDate As String = String.Empty
        Dim sSQL As String = String.Empty

        ' The timestamp is formatted in SQL as "Le ", then a two-digit day/month/year, then " à "
        ' and the full time text, for example ending in "à 14:30:00"; unlike the two functions
        ' below, the seconds are kept.
        sSQL = "  SELECT ('Le ' || to_char(Constat_Date_Heure, 'DD/MM/YY') || ' à ' || Constat_Date_Heure::time)::text As Constat_Date_Heure"
        sSQL += " FROM ELRETRA_Constat"
        sSQL += " INNER JOIN ELRETRA_Creance ON (ELRETRA_Creance.Periode_Id = ELRETRA_Constat.Periode_Id AND ELRETRA_Creance.Etab_Id = ELRETRA_Constat.Etab_Id)"
        sSQL += " WHERE ELRETRA_Creance.Creance_Constat = ELRETRA_Constat.Constat_Num"
        sSQL += "   AND ELRETRA_Creance.Creance_Id = " & CType(Creance_Id, String)

        Dim da As New DataSet()

        If Not BDD.ExecuteSelect(sSQL, "DateConstat", da, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed query shows the error and returns -1, which reaches the caller as the text
            ' "-1" through the String return type.
            Return -1
        End If
        ' No row means the debt has no constat number, its number matches no constat, or the id
        ' does not exist; each case gives an empty string. Only the first row is read.
        If da.Tables("DateConstat").Rows.Count = 0 Then
            sDate = ""
        Else
            sDate = CType(da.Tables("DateConstat").Rows(0).Item("Constat_Date_Heure"), String)
        End If

        Return sDate

    End Function

    ''' <summary>
    ''' Retourne les dates des derniers avis pour une créance
    ''' </summary>
    ''' <param name="Creance_Id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDatesDerniersAvisCreance(ByVal Creance_Id As Integer, ByRef strDateAvisDetaille As String, ByRef strDateRelance1 As String, ByRef strDateRelance2 As String, ByRef strDateRelance3 As String) As Boolean

        ' Results come back through the four ByRef strings. The Boolean only tells whether the
        ' query ran, so an unknown debt id still returns True with all four outputs empty.
        Dim strSQL As String = String.Empty
        Dim da As New DataSet()

        ' SUBSTRING keeps the first five characters of the time text, so 14:30:59 shows as 14:30.
        ' A null timestamp makes the whole concatenation null in PostgreSQL, which arrives as
        ' DBNull and is mapped to an empty string below.
        strSQL = "  SELECT ('Le ' || TO_CHAR(Creance_Avis_Detail, 'DD/MM/YY') || ' à ' || SUBSTRING((Creance_Avis_Detail::time)::text FROM 1 FOR 5))::text AS Creance_Avis_Detail,"
        strSQL += "        ('Le ' || TO_CHAR(Creance_Relance1   , 'DD/MM/YY') || ' à ' || SUBSTRING((Creance_Relance1::time)::text    FROM 1 FOR 5))::text AS Creance_Relance1,"
        strSQL += "        ('Le ' || TO_CHAR(Creance_Relance2   , 'DD/MM/YY') || ' à ' || SUBSTRING((Creance_Relance2::time)::text    FROM 1 FOR 5))::text AS Creance_Relance2,"
        strSQL += "        ('Le ' || TO_CHAR(Creance_Relance3   , 'DD/MM/YY') || ' à ' || SUBSTRING((Creance_Relance3::time)::text    FROM 1 FOR 5))::text AS Creance_Relance3"
        strSQL += " FROM ELRETRA_Creance"
        strSQL += " WHERE Creance_Id = " & CType(Creance_Id, String)

        If Not BDD.ExecuteSelect(strSQL, "DateAvis", da, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If da.Tables("DateAvis").Rows.Count = 0 Then
            strDateAvisDetaille = ""
            strDateRelance1 = ""
            strDateRelance2 = ""
            strDateRelance3 = ""
        Else
            strDateAvisDetaille = IIf(IsDBNull(da.Tables("DateAvis").Rows(0).Item("Creance_Avis_Detail")), "", da.Tables("DateAvis").Rows(0).Item("Creance_Avis_Detail"))
            strDateRelance1 = IIf(IsDBNull(da.Tables("DateAvis").Rows(0).Item("Creance_Relance1")), "", da.Tables("DateAvis").Rows(0).Item("Creance_Relance1"))
            strDateRelance2 = IIf(IsDBNull(da.Tables("DateAvis").Rows(0).Item("Creance_Relance2")), "", da.Tables("DateAvis").Rows(0).Item("Creance_Relance2"))
            strDateRelance3 = IIf(IsDBNull(da.Tables("DateAvis").Rows(0).Item("Creance_Relance3")), "", da.Tables("DateAvis").Rows(0).Item("Creance_Relance3"))
        End If

        Return True

    End Function

    ''' <summary>
    ''' Retourne la date et le type du dernier courrier pour une créance
    ''' </summary>
    ''' <param name="Creance_Id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDernierCourrierCreance(ByVal Creance_Id As Integer, ByRef strDateCourrier As String, ByRef strTypeCourrier As String) As Boolean

        ' Same contract as GetDatesDerniersAvisCreance: results go to the ByRef strings, and False
        ' is returned only when the query fails.
        Dim strSQL As String = String.Empty
        Dim da As New DataSet()

        ' GREATEST ignores null arguments in PostgreSQL, so the latest of the timestamps that are
        ' set is chosen, formatted as day/month/year and hours:minutes.
        strSQL = "  SELECT ('Le ' || TO_CHAR(GREATEST(Creance_Avis_Detail,Creance_Relance1,Creance_Relance2,Creance_Relance3), 'DD/MM/YY') || ' à ' || SUBSTRING((GREATEST(Creance_Avis_Detail,Creance_Relance1,Creance_Relance2,Creance_Relance3)::time)::text FROM 1 FOR 5))::text As Date_Dernier_Courrier, "
        ' CASE compares that maximum with each column in order and takes the first match, so on
        ' equal timestamps the earlier label wins: an avis détaillé and relance 1 at the same
        ' instant report "Avis détaillé". If relance 2 is the latest timestamp set, the type is
        ' "Relance n°2".
        strSQL += "   CASE GREATEST(Creance_Avis_Detail,Creance_Relance1,Creance_Relance2,Creance_Relance3) "
        strSQL += "     WHEN Creance_Avis_Detail THEN 'Avis détaillé' "
        strSQL += "     WHEN Creance_Relance1 THEN 'Relance n°1' "
        strSQL += "     WHEN Creance_Relance2 THEN 'Relance n°2' "
        strSQL += "     WHEN Creance_Relance3 THEN 'Relance n°3' "
        strSQL += "   END AS Type_Dernier_Courrier "
        strSQL += " FROM ELRETRA_Creance"
        strSQL += " WHERE Creance_Id = " & CType(Creance_Id, String)

        If Not BDD.ExecuteSelect(strSQL, "DernierCourrier", da, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' When all four timestamps are null both columns come back null, so both outputs become
        ' empty, exactly as for a missing row.
        If da.Tables("DernierCourrier").Rows.Count = 0 Then
            strDateCourrier = ""
            strTypeCourrier = ""
        Else
            strDateCourrier = IIf(IsDBNull(da.Tables("DernierCourrier").Rows(0).Item("Date_Dernier_Courrier")), "", da.Tables("DernierCourrier").Rows(0).Item("Date_Dernier_Courrier"))
            strTypeCourrier = IIf(IsDBNull(da.Tables("DernierCourrier").Rows(0).Item("Type_Dernier_Courrier")), "", da.Tables("DernierCourrier").Rows(0).Item("Type_Dernier_Courrier"))
        End If

        Return True

    End Function

    ''' <summary>
    ''' Retourne la liste des hotes à ne pas reconstater
    ''' </summary>
    ''' <param name="Etab_Id"></param>
    ''' <param name="Periode_Id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetListeHotesANePasReconstater(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer) As String

        ' Returns the Hote_Id values joined by ", ", an empty string when none qualify, and
        ' Nothing when the query fails.
        Dim strSQL As String
        Dim da As New DataSet()

        Dim strWhere As String
        ' strWhere starts with AND because it is appended after the WHERE clause of each branch of
        ' the union below.
        strWhere = "  AND C.Etab_Id = " & Etab_Id
        strWhere += " AND C.Periode_Id = " & Periode_Id

        Dim strTMP As String

        ' The union collects every host of this establishment and period with at least one
        ' unstamped item: a rappel, subvention, bourse, variable remise, sous-créance, or an RO
        ' under a sous-créance. Forfaits and journal rows are not tested here.
        strTMP = "  SELECT DISTINCT C.Hote_Id "
        strTMP += " FROM ELRETRA_Creance AS C"
        strTMP += "   INNER JOIN ELRETRA_Rappel ON C.Creance_Id = ELRETRA_Rappel.Creance_Id"
        strTMP += " WHERE ELRETRA_Rappel.Rappel_Constat Is Null"
        strTMP += strWhere

        strTMP += " UNION"
        strTMP += " SELECT DISTINCT C.Hote_Id "
        strTMP += " FROM ELRETRA_Creance AS C"
        strTMP += "   INNER JOIN ELRETRA_SubventionAttrib ON C.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id"
        strTMP += " WHERE ELRETRA_SubventionAttrib.SubventionAttrib_Constat Is Null"
        strTMP += strWhere

        strTMP += " UNION"
        strTMP += " SELECT DISTINCT C.Hote_Id "
        strTMP += " FROM ELRETRA_Creance AS C"
        strTMP += "   INNER JOIN ELRETRA_BourseAttrib ON C.Creance_Id = ELRETRA_BourseAttrib.Creance_Id"
        strTMP += " WHERE ELRETRA_BourseAttrib.BourseAttrib_Constat Is Null"
        strTMP += strWhere

        strTMP += " UNION"
        strTMP += " SELECT DISTINCT C.Hote_Id "
        strTMP += " FROM ELRETRA_Creance AS C"
        strTMP += "   INNER JOIN ELRETRA_RMVar ON C.Creance_Id = ELRETRA_RMVar.Creance_Id"
        strTMP += " WHERE ELRETRA_RMVar.RMVar_Constat Is Null"
        strTMP += strWhere

        strTMP += " UNION"
        strTMP += " SELECT DISTINCT C.Hote_Id "
        strTMP += " FROM ELRETRA_Creance AS C"
        strTMP += "   INNER JOIN ELRETRA_SousCreance ON C.Creance_Id = ELRETRA_SousCreance.Creance_Id"
        strTMP += " WHERE ELRETRA_SousCreance.SousCreance_Constat Is Null"
        strTMP += strWhere

        strTMP += " UNION"
        strTMP += " SELECT DISTINCT C.Hote_Id "
        strTMP += " FROM ELRETRA_Creance AS C"
        strTMP += "   INNER JOIN ELRETRA_SousCreance ON C.Creance_Id = ELRETRA_SousCreance.Creance_Id"
        strTMP += "   INNER JOIN ELRETRA_RO ON ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id"
        strTMP += " WHERE ELRETRA_RO.RO_Constat Is Null"
        strTMP += strWhere

        ' Hosts outside that set have every tested item constated, or no such items at all. The
        ' outer query has no DISTINCT, so a host appears once per matching debt row: host 7 with
        ' two such debts and host 9 with an unstamped rappel give "7, 7".
        strSQL = "  SELECT ELRETRA_Creance.Hote_Id "
        strSQL += " FROM ELRETRA_Creance "
        strSQL += " WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id
        strSQL += "   AND ELRETRA_Creance.Periode_Id = " & Periode_Id
        strSQL += "   AND ELRETRA_Creance.Hote_Id NOT IN (" & strTMP & ") "

        If Not BDD.ExecuteSelect(strSQL, "Hote", da) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Dim drHote As DataRow
        Dim strResult As String = String.Empty

        ' The separator is written before every id except the first, so no trailing comma appears.
        For Each drHote In da.Tables(0).Rows
            If strResult.Length > 0 Then strResult += ", "
            strResult &= drHote.Item("Hote_Id")
        Next

        Return strResult

    End Function

    ''' <summary>
    ''' Returns the debt ids for a bordereau as one text value. A non-zero Constat_Num lists the
    ''' debts already linked to that constat, ignoring strFiltre and bReconstat. Zero builds the
    ''' list from ELRETRA_Creance instead.
    ''' </summary>
    Public Function GetListeCreancesBordereau(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, ByVal strFiltre As String, ByVal Constat_Num As Integer, ByVal bReconstat As Boolean) As String

        ' ajout reconstat 23/07/2013
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Dim strSequence As String = ""
        Dim da As New DataSet()

        ' A non-zero number rebuilds the list from the link rows ConstaterCreances inserted,
        ' matching the constat by number within this establishment and period.
        If Constat_Num <> 0 Then
            ' group_concat folds all matching ids into one text value, so the result is a single
            ' row with the single column Creances_Id.
            strSQL = "  SELECT group_concat(ELRETRA_ConstatCreance.Creance_Id::text) AS Creances_Id "
            strSQL += " FROM ELRETRA_ConstatCreance "
            strSQL += "   INNER JOIN ELRETRA_Constat ON ELRETRA_Constat.Constat_Id = ELRETRA_ConstatCreance.Constat_Id "
            strSQL += " WHERE ELRETRA_Constat.Etab_Id = " & Etab_Id
            strSQL += "   AND ELRETRA_Constat.Periode_Id = " & Periode_Id
            strSQL += "   AND ELRETRA_Constat.Constat_Num = " & Constat_Num
        Else
            strWhere = "    AND C.Etab_Id = " & Etab_Id
            strWhere += "   AND C.Periode_Id = " & Periode_Id

            ' This subquery repeats the six null-constat tests of GetListeHotesANePasReconstater
            ' but yields debt ids, so in reconstat mode only debts with at least one unstamped
            ' child item are kept.
            If bReconstat Then
                ' selection créance reconstatable
                strSequence = "  SELECT DISTINCT C.Creance_Id "
                strSequence += " FROM ELRETRA_Creance AS C"
                strSequence += "   INNER JOIN ELRETRA_Rappel ON C.Creance_Id = ELRETRA_Rappel.Creance_Id"
                strSequence += " WHERE ELRETRA_Rappel.Rappel_Constat Is Null"
                strSequence += strWhere

                strSequence += " UNION"
                strSequence += " SELECT DISTINCT C.Creance_Id "
                strSequence += " FROM ELRETRA_Creance AS C"
                strSequence += "   INNER JOIN ELRETRA_SubventionAttrib ON C.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id"
                strSequence += " WHERE ELRETRA_SubventionAttrib.SubventionAttrib_Constat Is Null"
                strSequence += strWhere

                strSequence += " UNION"
                strSequence += " SELECT DISTINCT C.Creance_Id "
                strSequence += " FROM ELRETRA_Creance AS C"
                strSequence += "   INNER JOIN ELRETRA_BourseAttrib ON C.Creance_Id = ELRETRA_BourseAttrib.Creance_Id"
                strSequence += " WHERE ELRETRA_BourseAttrib.BourseAttrib_Constat Is Null"
                strSequence += strWhere

                strSequence += " UNION"
                strSequence += " SELECT DISTINCT C.Creance_Id "
                strSequence += " FROM ELRETRA_Creance AS C"
                strSequence += "   INNER JOIN ELRETRA_RMVar ON C.Creance_Id = ELRETRA_RMVar.Creance_Id"
                strSequence += " WHERE ELRETRA_RMVar.RMVar_Constat Is Null"
                strSequence += strWhere

                strSequence += " UNION"
                strSequence += " SELECT DISTINCT C.Creance_Id "
                strSequence += " FROM ELRETRA_Creance AS C"
                strSequence += "   INNER JOIN ELRETRA_SousCreance ON C.Creance_Id = ELRETRA_SousCreance.Creance_Id"
                strSequence += " WHERE ELRETRA_SousCreance.SousCreance_Constat Is Null"
                strSequence += strWhere

                strSequence += " UNION"
                strSequence += " SELECT DISTINCT C.Creance_Id "
                strSequence += " FROM ELRETRA_Creance AS C"
                strSequence += "   INNER JOIN ELRETRA_SousCreance ON C.Creance_Id = ELRETRA_SousCreance.Creance_Id"
                strSequence += "   INNER JOIN ELRETRA_RO ON ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id"
                strSequence += " WHERE ELRETRA_RO.RO_Constat Is Null"
                strSequence += strWhere
            End If

            ' The inner join on TSF_Hote drops any debt whose Hote_Id has no matching host row,
            ' even when no filter is given.
            strSQL = "  SELECT group_concat(ELRETRA_Creance.Creance_Id::text) AS Creances_Id "
            strSQL += " FROM ELRETRA_Creance "
            strSQL += "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
            strSQL += " WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id
            strSQL += "   AND ELRETRA_Creance.Periode_Id = " & Periode_Id

            ' ctrl si mode reconstat ou pas
            If strSequence.Length > 0 Then
                ' si mode reconstat
                strSQL += " AND ELRETRA_Creance.Creance_Id IN (" & strSequence & ") "
            End If

            ' strFiltre is appended as is, so it must be empty or start with its own AND. It
            ' may use ELRETRA_Creance and TSF_Hote columns. Nothing is not accepted here.
            If strFiltre.Length > 0 Then
                strSQL += strFiltre
            End If
        End If

        If Not BDD.ExecuteSelect(strSQL, "CreancesBordereau", da) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        ' An aggregate without GROUP BY returns one row even when nothing matches, holding null;
        ' that null becomes an empty string, as a missing row does. Nothing is returned only when
        ' the query fails.
        If da.Tables("CreancesBordereau").Rows.Count > 0 Then
            Return IIf(IsDBNull(da.Tables("CreancesBordereau").Rows(0).Item("Creances_Id")), "", da.Tables("CreancesBordereau").Rows(0).Item("Creances_Id").ToString.Trim)
        Else
            Return ""
        End If

    End Function

#End Region

#Region "Divers"

    ''' <summary>
    ''' Procédure utiliser avant la reconstatation. Permet de supprimer les créances Bourse, Rappel, RMV, Subvention, RMO, et SC qui ne sont pas utiliser 
    ''' </summary>
    ''' <param name="Periode_Id"></param>
    ''' <param name="Etab_Id"></param>
    ''' <returns></returns>
    ''' <remarks>Ne pas supprimer sans l'accord du chef de projet et informer l'équipe de plus</remarks>
    Public Function NettoyerReconstatationInutile(ByVal Periode_Id As Integer _
                                                 , ByVal Etab_Id As Integer) As Boolean

        ' Returns True only when all five cleanups, the commit and the final close succeed.
        Dim bRet As Boolean = False
        Dim bRollbackTransaction As Boolean = False

        Dim strSQL As String = ""
        Dim da As New DataSet()
        Dim strWhere As String = ""

        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' From here until a successful commit the flag stays set, so any failure makes the
            ' block after the chain roll back and close. The five cleanups run inside this
            ' transaction in order: bourse, rappel, remise variable, subvention, then remise
            ' d'ordre with sous-créances. The first one returning False takes its empty branch,
            ' which skips the rest and the commit. A failed Open or BeginTransaction never sets
            ' the flag, so no rollback is tried.
            bRollbackTransaction = True
            ' Suppression des créances Bourse
            If Not NettoyerBourseInutile(Periode_Id, Etab_Id) Then

                ' Suppression des créances Rappel
            ElseIf Not NettoyerRappelInutile(Periode_Id, Etab_Id) Then

                ' Suppression des créances RMVariable
            ElseIf Not NettoyerRemiseVariableInutile(Periode_Id, Etab_Id) Then

                ' Suppression des créances Subvention
            ElseIf Not NettoyerSubventionInutile(Periode_Id, Etab_Id) Then

                ' Suppression des créances RemiseOrdre et ce qui est lié
            ElseIf Not NettoyerRemiseOrdre_Et_SousCreanceInutile(Periode_Id, Etab_Id) Then

            ElseIf Not BDD.CommitTransaction(False) Then
                ' Reached only when all five cleanups succeeded but the commit failed; the flag is
                ' still set, so the rollback below follows.
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Cleared right after the commit, so a failing Close reports the error and returns
                ' False without trying to roll back committed work.
                bRollbackTransaction = False
                If Not BDD.Close Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    bRet = True
                End If
            End If
        End If

        ' A failed rollback or close returns False at once; bRet is already False on every path
        ' that arrives here with the flag set.
        If bRollbackTransaction Then
            If Not BDD.RollbackTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If Not BDD.Close Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return bRet

    End Function

#End Region

End Module
