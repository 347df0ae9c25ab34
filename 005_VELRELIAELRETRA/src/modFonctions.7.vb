' Database helpers for flat-rate amounts (Forfait), sub-claims, order remissions (RO) and variable
' remissions (RMVar), each building a SQL string by concatenation and running it through BDD. When
' a query fails, the helpers usually show BDD.ErrorMessage in a message box and then return a
' sentinel to the caller: Nothing, False, 0 or -1, depending on the method. Cancellation is
' recorded by writing offsetting rows rather than removing constated ones.
' AnnulerEventuellesAnciennesROPrincipales negates the remaining RO amounts onto a new sub-claim.
' AnnulationRemiseVariable either deletes a pending variable remission or pairs a constated one
' with a negative-rate row, using SuppressionRemiseVariable and CreationRemiseVariable. Rows whose
' constat column is null count as pending throughout.
Imports VELRELIA.Global
Imports ControlsLook.Affichage.Statusbar
Imports VELRELIA.Affichage.Quadrillage
Imports VELRELIA.Affichage.Tabs
Imports VELRELIA.Affichage.ToolBars
Imports VELRELIA.Exceptions
Imports VELRELIA.Exceptions.Exceptions
Imports VELRELIA.Impression
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports VELRELIA.Global.Erreurs
Imports VELRELIA.Exceptions.ErreurInc
Imports VELRELIA.Affichage

Partial Module modFonctions


#Region " --------------------------- Forfait --------------------------- "

    ''' <summary>
    ''' Sums Forfait_Mnt_Forfait over every forfait that shares the given forfait's civil year,
    ''' category, establishment and regime. The civil year comes from each row's TSC_Periode, so
    ''' amounts from all periods of that year are added. Rows linked to a Bareme are excluded. For
    ''' example, monthly forfaits of 100 in each period of the year give 1200. On a query failure
    ''' the method shows a message and returns 0.
    ''' </summary>
    Public Function GetMontantForfaitAnnuel(ByVal Forfait_Id As Integer) As Integer
        Dim SQL As String

        SQL = "SELECT SUM(ELRETRA_Forfait.Forfait_Mnt_Forfait) AS MntAnnuel "
        SQL &= "FROM ELRETRA_Forfait "
        SQL &= vbTab & "INNER JOIN TSC_Periode ON ELRETRA_Forfait.Periode_Id = TSC_Periode.Periode_Id "
        ' The row-value IN compares all four columns together against the single tuple that the
        ' subquery returns for Forfait_Id.
        SQL &= "WHERE (AnneeCivile_Id,Categorie_Id,Etab_Id,Regime_Id) IN "
        SQL &= " ( "
        SQL &= vbTab & "SELECT AnneeCivile_Id,forfait.Categorie_Id,forfait.Etab_Id,forfait.Regime_Id"
        SQL &= vbTab & "FROM ELRETRA_Forfait As forfait "
        SQL &= vbTab & vbTab & "INNER JOIN TSC_Periode ON forfait.Periode_Id = TSC_Periode.Periode_Id "
        SQL &= vbTab & "WHERE forfait.Forfait_Id = " & Forfait_Id
        SQL &= " ) "
        SQL &= " AND ELRETRA_Forfait.Bareme_Id IS NULL "

        Dim DsForfaitAnnuel As New DataSet
        If Not BDD.ExecuteSelect(SQL, "ForfaitAnnuel", DsForfaitAnnuel) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Else
            Return CType(DsForfaitAnnuel.Tables(0).Rows(0).Item("MntAnnuel"), Integer)
        End If
    End Function

    ''' <summary>
    ''' Returns the forfaits of one period, category, establishment and regime that have no Bareme,
    ''' joined with their regime and period rows. On failure it returns Nothing, so callers must
    ''' test the result before reading its tables.
    ''' </summary>
    Public Function SelectForfait(ByVal Periode_Id As Integer, ByVal Categorie_Id As String, ByVal Etab_Id As Integer, ByVal Regime_Id As Integer) As DataSet
        Dim Ds As New DataSet
        Dim SQL As String

        SQL = "SELECT * "
        SQL &= "FROM ELRETRA_Forfait "
        SQL &= vbTab & "INNER JOIN TSF_Regime ON ELRETRA_Forfait.Regime_Id = TSF_Regime.Regime_Id "
        SQL &= vbTab & "INNER JOIN TSC_Periode ON ELRETRA_Forfait.Periode_Id = TSC_Periode.Periode_Id "
        SQL &= "WHERE ELRETRA_Forfait.Periode_Id = " & Periode_Id & " "
        SQL &= vbTab & "AND ELRETRA_Forfait.Categorie_Id = " & Conversion.Convert.ToTxtBDD(Categorie_Id) & " "
        SQL &= vbTab & "AND ELRETRA_Forfait.Etab_Id = " & Etab_Id & " "
        SQL &= vbTab & "AND ELRETRA_Forfait.Regime_Id = " & Regime_Id & " "
        SQL &= vbTab & "AND ELRETRA_Forfait.Bareme_Id IS NULL "

        If Not BDD.ExecuteSelect(SQL, "Forfait", Ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return Ds
    End Function

    ''' <summary>
    ''' Fetches one forfait by id with its regime and period columns. Unlike the other overload, it
    ''' does not filter on Bareme_Id. On failure it returns Nothing.
    ''' </summary>
    Public Function SelectForfait(ByVal Forfait_Id As Integer) As DataSet
        Dim Ds As New DataSet
        Dim SQL As String

        SQL = "SELECT * "
        SQL &= "FROM ELRETRA_Forfait "
        SQL &= vbTab & "INNER JOIN TSF_Regime ON ELRETRA_Forfait.Regime_Id = TSF_Regime.Regime_Id "
        SQL &= vbTab & "INNER JOIN TSC_Periode ON ELRETRA_Forfait.Periode_Id = TSC_Periode.Periode_Id "
        SQL &= "WHERE ELRETRA_Forfait.Forfait_Id = " & Forfait_Id & " "

        If Not BDD.ExecuteSelect(SQL, "Forfait", Ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return Ds
    End Function

#End Region

#Region " --------------------------- SsC --------------------------- "

    ''' <summary>
    ''' Counts rows with this id whose SousCreance_Constat is still null, and returns True when that
    ''' count is 0. An id that matches no row therefore also yields True. When the query fails, no
    ''' Return runs after the message, so the Boolean default False is returned.
    ''' </summary>
    Public Function IsSousCreanceConstatee(ByVal SousCreance_Id As Integer) As Boolean
        Dim Ds As New DataSet
        Dim SQL As String
        SQL = "SELECT COUNT(SousCreance_Id) AS Nb "
        SQL &= "FROM ELRETRA_SousCreance "
        SQL &= "WHERE SousCreance_Id = " & SousCreance_Id & " "
        SQL &= "AND SousCreance_Constat Is Null"
        If Not BDD.ExecuteSelect(SQL, "SSC", Ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return (Ds.Tables(0).Rows(0).Item("Nb") = 0)
        End If
    End Function

#End Region

#Region "--------------------------- RO --------------------------- "

    ''' <summary>
    ''' Computes the next RO number within one sub-claim number of a claim. It takes the highest
    ''' existing RO_Num and adds 1. For example, existing numbers 1, 2 and 3 give 4. Returns -1 if
    ''' the query fails.
    ''' </summary>
    Public Function GetNextRoNum(ByVal ssc_Num As Integer, ByVal Creance_Id As Integer) As Integer
        Dim SQL As String = String.Empty

        SQL = "  SELECT Max(RO_Num)"
        SQL &= " FROM ELRETRA_RO"
        SQL &= " INNER JOIN ELRETRA_SousCreance On ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id"
        SQL &= " WHERE Creance_Id = " & Creance_Id
        SQL &= " AND SousCreance_Num = " & ssc_Num

        Dim DsMaxRo As New DataSet

        If Not BDD.ExecuteSelect(SQL, "RoNum", DsMaxRo, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Dim maxRo As Integer = 1

        ' MAX over no rows comes back as DBNull rather than zero, so the first RO of a sub-claim
        ' gets number 1.
        If IsDBNull(DsMaxRo.Tables("RoNum").Rows(0).Item(0)) Then
            maxRo = 1
        Else
            maxRo = DsMaxRo.Tables("RoNum").Rows(0).Item(0) + 1
        End If

        Return maxRo

    End Function

    ''' <summary>
    ''' Annule les toutes les anciennes remises d'ordre d'origine principale
    ''' </summary>
    ''' <param name="Creance_Id">ID de la créance</param>
    ''' <param name="new_SSC_Id">ID de la nouvelle souscréance</param>
    ''' <returns>Boolean : True si ok</returns>
    ''' <remarks>
    ''' Revision history
    ''' V3.4.0 : Creation
    ''' </remarks>
    Public Function AnnulerEventuellesAnciennesROPrincipales(ByVal Creance_Id As Integer, ByVal new_SSC_Id As Integer) As Boolean
        ' Groups the RO rows of sub-claim number 1 by number and motif and keeps only groups whose
        ' amounts still sum above zero. A number already fully offset (for example 500 then -500)
        ' drops out, so it is not cancelled twice.
        Dim SQL As String = "  SELECT SUM(RO_Mnt_Ro) As RO_Mnt_Restant, RO_Motif_Ro, SUM(RO_Jour) As RO_Jour_Restant, RO_Num "
        SQL &= " FROM ELRETRA_RO "
        SQL &= " INNER JOIN elretra_souscreance ON elretra_souscreance.souscreance_id = ELRETRA_RO.souscreance_id "
        SQL &= " WHERE Creance_Id = " & Creance_Id
        SQL &= " AND SousCreance_Num = 1 "
        SQL &= " GROUP BY RO_Num, RO_Motif_Ro "
        SQL &= " HAVING SUM(RO_Mnt_Ro) > 0 "

        Dim DsRO As New DataSet

        If Not BDD.ExecuteSelect(SQL, "RO", DsRO, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Each inserted row carries the negated remaining amount and days, with the same number
        ' and motif, on the new sub-claim and with a null constat. For example, a group with 500
        ' and -200 (300 left) and 3 days receives -300 and -3 days, which brings the group back to
        ' zero.
        For Each dRowRO As DataRow In DsRO.Tables("RO").Rows
            SQL = "INSERT INTO ELRETRA_RO ("
            SQL &= "RO_Id, "
            SQL &= "SousCreance_Id, "
            SQL &= "RO_Mnt_Ro, "
            SQL &= "RO_motif_Ro, "
            SQL &= "RO_Jour, "
            SQL &= "RO_Constat, "
            SQL &= "RO_Num "
            SQL &= ") "
            SQL &= "VALUES ("
            SQL &= "NextId('ELRETRA_RO'), "
            SQL &= new_SSC_Id & ", "
            SQL &= -dRowRO.Item("RO_Mnt_Restant") & ", "
            SQL &= Conversion.Convert.ToTxtBDD(dRowRO.Item("RO_Motif_Ro")) & ", "
            SQL &= Conversion.Convert.ToRealBDD(-dRowRO.Item("RO_Jour_Restant")) & ", "
            SQL &= "Null, "
            SQL &= dRowRO.Item("RO_Num") & ")"

            ' The loop stops at the first failed insert and returns False. Rows inserted in
            ' earlier iterations are not removed by this method.
            If Not BDD.ExecuteInsert(SQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Compares the new days and motif with the first row of the original dataset whose RO_Num
    ''' equals num. Only when they differ does it write a description of the change into
    ''' sMsgEventFiche. Otherwise that ByRef string keeps whatever value the caller passed in.
    ''' </summary>
    Public Function IsRemiseOrdreModifiee(ByVal dsRoOrigine As DataSet, ByVal num As Integer, ByVal newRO_Jour As Double, _
       ByVal newRO_Motif As String, ByVal Regime_Lib As String, ByRef sMsgEventFiche As String) As Boolean

        Dim ro_jour As Double = -1
        Dim ro_motif As String = String.Empty
        Dim components() As DataRow = dsRoOrigine.Tables(0).Select("RO_Num = " & num)

        ' With no matching original row, the baseline stays at -1 days and an empty motif, so
        ' almost any entered values are reported as a modification.
        If components.Length > 0 Then
            ro_jour = components(0).Item("RO_Jour")
            ro_motif = CStr(components(0).Item("RO_Motif_Ro"))
        End If

        'on vérifie si une modif a été apportée
        Dim isRemiseOrdreModif As Object = False

        If newRO_Jour <> ro_jour Then isRemiseOrdreModif = True
        If newRO_Motif.CompareTo(ro_motif) <> 0 Then isRemiseOrdreModif = True

        'si la remise d'ordre a été modifée, on enregistre le résultat dans le global sMsgEventFiche 
        'qui sera utilisé pour mettre à jour la fiche provisoire
        If CBool(isRemiseOrdreModif) Then
            ' For example, regime 'R' going from 2 days for 'A' to 3 days for 'A' produces: Modif
            ' RO 'R' : 2 j pour 'A' -> 3 j pour 'A'.
            sMsgEventFiche = "Modif RO '" & Regime_Lib & "' : " & ro_jour & " j pour '" & ro_motif & "'"
            sMsgEventFiche &= " -> " & newRO_Jour & " j pour '" & newRO_Motif & "'"
        End If

        Return CBool(isRemiseOrdreModif)

    End Function

    ''' <summary>
    ''' sélectionne la liste des 'RemiseOrdre' dont le sous-créance est 'SousCreance_Id'.
    ''' </summary>
    ''' <param name="SousCreance_Id"></param>
    ''' <returns>un datatable.</returns>
    ''' <remarks>
    ''' Revision History
    ''' V3.2.3 : Création
    ''' </remarks>
    Public Function SelectListeRemiseOrdre(ByVal SousCreance_Id As Integer) As DataSet
        ' Lists the RO rows of one sub-claim in number order. Only positive amounts are kept, so
        ' the negating rows written by AnnulerEventuellesAnciennesROPrincipales do not appear.
        Dim Ds As New DataSet
        Dim SQL As String

        ' RO_Mnt_Ro is stored as an integer number of hundredths. It is divided by 100 and
        ' returned as text with two decimals, so 12345 becomes 123.45 using the database's decimal
        ' separator (D). Callers receive a string column, not a number.
        SQL = "  SELECT RO_Num, RO_Motif_Ro, RO_Jour, TO_CHAR(FLOAT4(RO_Mnt_Ro)/100, '999990D99') AS RO_Mnt_Ro, RO_Constat "
        SQL &= " FROM ELRETRA_RO "
        SQL &= " WHERE SousCreance_Id = " & SousCreance_Id
        SQL &= " AND ELRETRA_RO.RO_Mnt_Ro > 0 "
        SQL &= " ORDER BY RO_Num "

        If Not BDD.ExecuteSelect(SQL, "RO", Ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return Ds
    End Function

#Region " -- ROMotif -- "

    ''' <summary>
    ''' Builds the motif pick list from active motifs only, sorted by label, with the wait cursor
    ''' shown while RempliValueList runs.
    ''' </summary>
    Public Function ListMotif() As ValueList
        Dim VlMotif As New ValueList

        Cursor.Current = Curseur(Curseurs.Attente)
        Dim SQL As String = "  SELECT ROMotif_Id, ROMotif_Lib"
        SQL &= " FROM ELRETRA_ROMotif"
        SQL &= " WHERE ROMotif_Actif = True"
        SQL &= " ORDER BY ROMotif_Lib"

        VlMotif = RempliValueList(SQL, "ROMotif_Id", "ROMotif_Lib")
        Cursor.Current = Curseur(Curseurs.Defaut)

        Return VlMotif

    End Function

    ''' <summary>
    ''' Looks for a motif whose label matches exactly, active or not, and returns True when at least
    ''' one row exists.
    ''' </summary>
    Public Function IsMotifExistant(ByVal motif As String) As Boolean
        Dim SQL As String

        SQL = "  SELECT ROMotif_Id "
        SQL &= " FROM ELRETRA_ROMotif "
        SQL &= " WHERE romotif_lib = " & Conversion.Convert.ToTxtBDD(motif)

        Dim DsMotif As New DataSet
        If Not BDD.ExecuteSelect(SQL, "Motif", DsMotif) Then
            msgbox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return (DsMotif.Tables(0).Rows.Count > 0)

    End Function

    ''' <summary>
    ''' Adds a new, active motif with an id from NextId. No duplicate check happens here;
    ''' IsMotifExistant performs that lookup separately.
    ''' </summary>
    Public Sub InsertMotif(ByVal Motif As String)

        Cursor.Current = Curseur(Curseurs.Attente)

        Dim SQL As String

        SQL = "INSERT INTO" & vbTab & "ELRETRA_ROMotif ("
        SQL &= "romotif_id, "
        SQL &= "romotif_lib, "
        SQL &= "romotif_actif "
        SQL &= ") "
        SQL &= "VALUES ("
        SQL &= "NextId('ELRETRA_ROMotif'), "
        SQL &= Conversion.Convert.ToTxtBDD(Motif) & ","
        SQL &= "True)"

        If Not BDD.ExecuteInsert(SQL) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

#End Region

#End Region

#Region " --------------------------- RM Variable --------------------------- "

    ''' <summary>
    ''' The id is fetched with a separate NextId query before the insert, so the new id can be
    ''' returned to the caller. The row is created with an empty label and a null constat. The
    ''' method returns -1 if either the id query or the insert fails.
    ''' </summary>
    Public Function CreationRemiseVariable(ByVal Creance_Id As Integer, ByVal Taux As Integer, ByVal RMVar_Num As Integer) As Integer
        Dim SQL As String
        Dim DsId As DataSet
        Dim RMVar_Id As Integer

        Cursor.Current = Curseur(Curseurs.Attente)
        SQL = "SELECT NextId('ELRETRA_RMVar') "
        DsId = New DataSet
        RMVar_Id = -1
        If Not BDD.ExecuteSelect(SQL, "RMVarId", DsId, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            RMVar_Id = DsId.Tables(0).Rows(0).Item(0)
            SQL = "INSERT INTO ELRETRA_RMVar (RMVar_Id, Creance_Id, RMVar_Lib, RMVar_Taux, RMVar_Constat, RMVar_Num)"
            SQL &= "VALUES ("
            SQL &= RMVar_Id & ", "
            SQL &= Creance_Id & ", "
            SQL &= "'', "
            SQL &= Taux & ", "
            SQL &= "Null, "
            SQL &= RMVar_Num & ")"
            If Not BDD.ExecuteInsert(SQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                RMVar_Id = -1
            End If
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
        Return RMVar_Id
    End Function

    ''' <summary>
    ''' Changes only the rate and the number of an existing variable remission; the constat is
    ''' neither checked nor changed. Returns False if the update fails.
    ''' </summary>
    Public Function ModificationRemiseVariable(ByVal RMVar_Id As Integer, ByVal Taux As Integer, ByVal RMVar_Num As Integer) As Boolean
        Dim SQL As String

        SQL = "  UPDATE ELRETRA_RMVar "
        SQL &= " SET "
        SQL &= "   RMVar_Taux = " & Taux & ", "
        SQL &= "   RMVar_Num = " & RMVar_Num & " "
        SQL &= " WHERE RMVar_Id = " & RMVar_Id

        If Not BDD.ExecuteUpdate(SQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Cancels a variable remission. If no row has this id, it does nothing and returns True. A row
    ''' with a rate of zero or less is refused, because such a row is itself a cancelling entry.
    ''' </summary>
    Public Function AnnulationRemiseVariable(ByVal RMVar_Id As Integer) As Boolean
        Dim SQL As String
        Dim RMVar As DataRow
        Dim DsRMVar As New DataSet

        SQL = "  SELECT * "
        SQL &= " FROM ELRETRA_RMVar "
        SQL &= " WHERE RMVar_Id = " & RMVar_Id

        If Not BDD.ExecuteSelect(SQL, "RMVar", DsRMVar, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If DsRMVar.Tables("RMVar").Rows.Count > 0 Then
            RMVar = DsRMVar.Tables("RMVar").Rows(0)

            If RMVar("RMVar_Taux") <= 0 Then
                Erreur("")
                Return False
            End If

            ' A row that is not yet constated is simply deleted. A constated row must stay and is
            ' cancelled by adding a negative counterpart.
            If IsDBNull(RMVar("RMVar_Constat")) Then
                If Not SuppressionRemiseVariable(RMVar_Id) Then Return False
            Else
                ' Any pending positive row with the same number and claim is deleted first, but
                ' only the first one found. The same DsRMVar receives a new table name for each
                ' query.
                SQL = "  SELECT * "
                SQL &= " FROM ELRETRA_RMVar"
                SQL &= " WHERE RMVar_Num = " & RMVar("RMVar_Num")
                SQL &= " AND Creance_Id = " & RMVar("Creance_Id")
                SQL &= " AND RMVar_Constat Is Null"
                SQL &= " AND RMVar_Taux > 0"

                If Not BDD.ExecuteSelect(SQL, "RMVar_positif", DsRMVar, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                If DsRMVar.Tables("RMVar_positif").Rows.Count > 0 Then
                    If Not SuppressionRemiseVariable(DsRMVar.Tables("RMVar_positif").Rows(0).Item("RMVar_Id")) Then Return False
                End If


                SQL = "  SELECT * "
                SQL &= " FROM ELRETRA_RMVar"
                SQL &= " WHERE RMVar_Num = " & RMVar("RMVar_Num")
                SQL &= " AND Creance_Id = " & RMVar("Creance_Id")
                SQL &= " AND RMVar_Constat Is Null"
                SQL &= " AND RMVar_Taux < 0"

                ' A negative counterpart is created only when no pending negative row exists, so
                ' calling this again does not add a second one. For example, a constated rate of
                ' 15 with number 2 produces a pending row with rate -15 and number 2.
                If Not BDD.ExecuteSelect(SQL, "RMVar_negatif", DsRMVar, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                If DsRMVar.Tables("RMVar_negatif").Rows.Count = 0 Then
                    If CreationRemiseVariable(RMVar.Item("Creance_Id"), -RMVar.Item("RMVar_Taux"), RMVar.Item("RMVar_Num")) = -1 Then Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Deletes one variable remission by id and returns False, after showing the message, if the
    ''' delete fails.
    ''' </summary>
    Public Function SuppressionRemiseVariable(ByVal RMVar_Id As Integer) As Boolean
        Dim SQL As String

        SQL = "  DELETE FROM ELRETRA_RMVar"
        SQL &= " WHERE RMVar_Id = " & RMVar_Id

        If Not BDD.ExecuteDelete(SQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns True when no row with this id has a null RMVar_Constat, which also covers an id that
    ''' does not exist. When the query fails, the implicit default False is returned.
    ''' </summary>
    Public Function IsRemiseVariableConstatee(ByVal RMVar_Id As Integer) As Boolean
        Dim Ds As New DataSet
        Dim SQL As String
        SQL = "  SELECT RMVar_Id "
        SQL &= " FROM ELRETRA_RMVar "
        SQL &= " WHERE RMVar_Id = " & RMVar_Id & " "
        SQL &= "   AND RMVar_Constat Is Null"
        If Not BDD.ExecuteSelect(SQL, "RMVar", Ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return (Ds.Tables(0).Rows.Count = 0)
        End If
    End Function

    ''' <summary>
    ''' Returns the id of the first pending positive variable remission for the claim and number, or
    ''' -1 when there is none. A query failure returns 0 instead, so callers can tell "none found"
    ''' from "query failed".
    ''' </summary>
    Public Function GetIdRemiseVariableNonConstatee(ByVal Creance_Id As Integer, ByVal RMVar_Num As Integer) As Integer
        Dim SQL As String = String.Empty
        Dim idRMVariable As Integer = -1

        SQL = "  SELECT RMVar_Id"
        SQL &= " FROM ELRETRA_RMVar"
        SQL &= " WHERE Creance_Id = " & Creance_Id
        SQL &= " AND RMVar_Num = " & RMVar_Num
        SQL &= " AND RMVar_Constat Is Null"
        SQL &= " AND RMVar_Taux > 0"

        Dim ds As New DataSet
        If Not BDD.ExecuteSelect(SQL, "RMVar_Id", ds, False) Then
            msgbox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        If ds.Tables(0).Rows.Count > 0 Then idRMVariable = ds.Tables(0).Rows(0).Item(0)

        Return idRMVariable

    End Function

#End Region

End Module
