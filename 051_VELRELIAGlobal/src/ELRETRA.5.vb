' Shared database helpers for a debt record (créance) and its sub-debts: they select flat-rate
' rows, list sub-debts, total, create, delete and copy ELRETRA_RO rows, total variable discount
' rates and grant amounts, and prepare a grant before applying it. Each method builds its SQL by
' string concatenation, runs it through BDD and, when the call fails, shows BDD.ErrorMessage in a
' message box and returns a sentinel (Nothing, -1 or False). SelectListeSousCreance and GetTotalRO
' treat a sub-debt number as live only when SousCreance_Nb_Jour, summed over every row with that
' number in the créance, is not zero. CreationRO and RecopieAnciennesRO both take new ids from
' NextId('ELRETRA_RO') and always write RO_Constat as Null.
Option Strict Off
Option Explicit On 
Imports VELRELIA.Message
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Config
Imports VELRELIA.Environnement
Imports VELRELIA.Validation
Imports VELRELIA.DataClass
Imports VELRELIA.Ressources

Partial Public Class ELRETRA

#Region "Sélection d'un forfait"

    ''' <summary>
    ''' Filters ELRETRA_Forfait on all four household keys, joined to its regime and period rows,
    ''' and passes the rows with Bareme_Id to GarderPremierForfaitSelonBareme, whose result is
    ''' returned unchanged.
    ''' </summary>
    Public Shared Function SelectForfaitSelonInfosFoyer(ByVal Periode_Id As Integer, ByVal Categorie_Id As String, ByVal Etab_Id As Integer, ByVal Regime_Id As Integer, ByVal Bareme_Id As Integer) As DataSet
        'Retourne le dataset de l'ensemble des forfaits corresponsant aux informations foyer passées en paramètre et au barème défini dans le même dataset
        'Si aucun forfait ne correspond aux paramètres nul ne sera retourné

        Dim myDS As New DataSet
        Dim SQL As String

        'Query
        SQL = "  SELECT * "
        SQL = SQL & " FROM ELRETRA_Forfait "
        SQL = SQL & "   INNER JOIN TSF_Regime ON ELRETRA_Forfait.Regime_Id = TSF_Regime.Regime_Id "
        SQL = SQL & "   INNER JOIN TSC_Periode ON ELRETRA_Forfait.Periode_Id = TSC_Periode.Periode_Id "
        SQL = SQL & " WHERE ELRETRA_Forfait.Periode_Id = " & Periode_Id & " "
        ' Categorie_Id is a string, so it goes through ToTxtBDD; the integer ids are concatenated
        ' as they are.
        SQL = SQL & "   AND ELRETRA_Forfait.Categorie_Id = " & ToTxtBDD(Categorie_Id) & " "
        SQL = SQL & "   AND ELRETRA_Forfait.Etab_Id = " & Etab_Id & " "
        SQL = SQL & "   AND ELRETRA_Forfait.Regime_Id = " & Regime_Id & " "
        ' GarderPremierForfaitSelonBareme receives the rows in ascending Forfait_Mnt_Forfait
        ' order, so changing this ordering changes what it sees first.
        SQL = SQL & " ORDER BY Forfait_Mnt_Forfait ASC "

        ' When the query fails, the error box is shown and Nothing is returned before any bareme
        ' filtering happens.
        If Not BDD.ExecuteSelect(SQL, "Forfait", myDS) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        'Tri suivant le forfait / barème appliqué sur la période
        Return GarderPremierForfaitSelonBareme(myDS, Bareme_Id)

    End Function

    ''' <summary>
    ''' Takes one Forfait_Id in place of the four household keys and finds every flat rate that
    ''' shares that row's period, category, establishment and regime.
    ''' </summary>
    Public Shared Function SelectForfaitSelonInfosFoyer(ByVal Forfait_Id As Integer, ByVal Bareme_Id As Integer) As DataSet
        'Retourne le dataset de l'ensemble des forfaits de même type que le forfait passé en paramètre
        'Le forfait de même type appliqué est retourné suivant le barème défini dans le dataset passé en paramètre

        Dim myDS As New DataSet
        Dim SQL As String

        'Query
        SQL = "  SELECT * "
        SQL = SQL & " FROM ELRETRA_Forfait "
        SQL = SQL & "   INNER JOIN TSF_Regime ON ELRETRA_Forfait.Regime_Id = TSF_Regime.Regime_Id "
        SQL = SQL & "   INNER JOIN TSC_Periode ON ELRETRA_Forfait.Periode_Id = TSC_Periode.Periode_Id "
        ' The row-value IN matches each forfait whose four keys equal those of Forfait_Id, the
        ' given forfait included; an unknown Forfait_Id gives an empty table.
        SQL = SQL & " WHERE (ELRETRA_Forfait.Periode_Id, ELRETRA_Forfait.Categorie_Id, ELRETRA_Forfait.Etab_Id, ELRETRA_Forfait.Regime_Id) "
        SQL = SQL & "    IN (SELECT Periode_Id, Categorie_Id, Etab_Id, Regime_Id FROM ELRETRA_Forfait WHERE Forfait_Id = " & Forfait_Id & ") "
        SQL = SQL & " ORDER BY Forfait_Mnt_Forfait ASC "

        If Not BDD.ExecuteSelect(SQL, "Forfait", myDS) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        'Tri suivant le forfait / barème appliqué sur la période
        Return GarderPremierForfaitSelonBareme(myDS, Bareme_Id)

    End Function

#End Region

#Region "Sous-créances"

    Public Shared Function SelectListeSousCreance(ByVal Creance_Id As Integer, ByVal bInclureSousCreancePrincipale As Boolean) As DataSet
        'Retourne les sous-créances de la créance dont le nombre de jours cumulé n'est pas nul
        'Une seule ligne est gardée par numéro de sous-créance

        Dim myDS As New DataSet
        Dim intNumPrecedent As Integer
        Dim SQL As String

        'Query
        SQL = "SELECT * "
        SQL = SQL & "FROM ELRETRA_SousCreance "
        SQL = SQL & vbTab & "INNER JOIN ELRETRA_Forfait ON ELRETRA_Forfait.Forfait_Id = ELRETRA_SousCreance.Forfait_Id "
        SQL = SQL & "WHERE ELRETRA_SousCreance.Creance_Id = " & Creance_Id & " "
        ' When the main sub-debt is excluded, only numbers above 1 are kept, so number 1 never
        ' appears.
        If Not bInclureSousCreancePrincipale Then
            SQL = SQL & vbTab & "AND ELRETRA_SousCreance.SousCreance_Num > 1 "
        End If
        ' A row survives only if its own day count equals the total for its number; when that
        ' total is zero the HAVING returns no row, the comparison fails and the whole number is
        ' dropped. Example: number 2 with days 10, -10, 10 totals 10, so both 10 rows stay and the
        ' -10 row goes; number 3 with 5 and -5 totals 0 and disappears.
        SQL = SQL & vbTab & "AND ELRETRA_SousCreance.SousCreance_Nb_Jour = ( "
        SQL = SQL & vbTab & vbTab & "SELECT SUM(SSC.SousCreance_Nb_Jour) As NbJourFinal "
        SQL = SQL & vbTab & vbTab & "FROM ELRETRA_SousCreance AS SSC "
        SQL = SQL & vbTab & vbTab & "WHERE SSC.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num "
        SQL = SQL & "         AND SSC.Creance_Id = ELRETRA_SousCreance.Creance_Id "
        SQL = SQL & vbTab & vbTab & "GROUP BY SSC.SousCreance_Num, SSC.Creance_Id "
        SQL = SQL & vbTab & vbTab & "HAVING SUM(SSC.SousCreance_Nb_Jour) <> 0 "
        SQL = SQL & vbTab & vbTab & ") "
        ' Within one number, rows are ordered by SousCreance_Constat then days, both descending,
        ' so the row wanted for each number comes first.
        SQL = SQL & "ORDER BY SousCreance_Num, SousCreance_Constat DESC, SousCreance_Nb_Jour DESC "

        If Not BDD.ExecuteSelect(SQL, "SousCreance", myDS) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        'On ne garde que la première ligne de chaque numéro de sous-créance
        intNumPrecedent = -1
        ' Walks backwards so that removing the row at i + 1, already visited, leaves index i and
        ' every lower index unchanged.
        For i As Integer = myDS.Tables(0).Rows.Count - 1 To 0 Step -1
            If intNumPrecedent <> myDS.Tables(0).Rows(i).Item("SousCreance_Num") Then
                intNumPrecedent = myDS.Tables(0).Rows(i).Item("SousCreance_Num")
            Else
                ' Each duplicate removes the later row of the pair, so only the first row of each
                ' number in the sort order is left. Example: rows 0 and 1 both number 2; at i = 1
                ' the number is recorded, at i = 0 row 1 is removed and row 0 stays.
                myDS.Tables(0).Rows.RemoveAt(i + 1)
            End If
        Next

        Return myDS

    End Function

#End Region

#Region "RO"

    ''' <summary>
    ''' Sums RO amounts over all sub-debts of the créance, counting only sub-debt numbers whose
    ''' summed day count is not zero, the same live rule used by SelectListeSousCreance. Returns -1
    ''' if the query fails.
    ''' </summary>
    Public Shared Function GetTotalRO(ByVal Creance_Id As Integer) As Integer
        Dim myDS As New DataSet
        Dim SQL As String

        'query
        SQL = "  SELECT SUM(RO_Mnt_Ro) AS TotalRO "
        SQL = SQL & " FROM ELRETRA_RO "
        SQL = SQL & "   INNER JOIN ELRETRA_SousCreance ON ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id "
        SQL = SQL & " WHERE ELRETRA_SousCreance.Creance_Id = " & Creance_Id
        SQL = SQL & "   AND ( SELECT SUM(SSC.SousCreance_Nb_Jour) "
        SQL = SQL & "         FROM ELRETRA_SousCreance AS SSC "
        SQL = SQL & "         WHERE SSC.Creance_Id = " & Creance_Id
        SQL = SQL & "           AND SSC.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num "
        SQL = SQL & "       ) <> 0 "

        If Not BDD.ExecuteSelect(SQL, "TotalRO", myDS) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' An aggregate without GROUP BY returns one row, so Rows(0) exists; SUM over no matching
        ' rows is NULL, and that becomes 0.
        With myDS.Tables(0).Rows(0)
            Return IIf(IsDBNull(.Item("TotalRO")), 0, .Item("TotalRO"))
        End With

    End Function

    ''' <summary>
    ''' Reserves the new id first, works out RO_Num when the caller passes 0, then inserts the row;
    ''' the reserved id is returned on success and -1 when the insert fails.
    ''' </summary>
    Public Shared Function CreationRO(ByVal SSC_Id As Integer, _
                                     ByVal Nb_Jour As Double, _
                                     ByVal Montant As Integer, _
                                     ByVal Motif As String, _
                                     ByVal RO_Num As Integer) As Integer
        Dim SQL As String
        Dim myDS As DataSet
        Dim lngID As Integer = -1

        'Récupèration de l'ID de la ligne à créer
        SQL = "SELECT NextId('ELRETRA_RO') "

        myDS = New DataSet
        If Not BDD.ExecuteSelect(SQL, "ROId", myDS, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return lngID
        End If

        ' The id is read before the insert, so it can be written into RO_Id and returned to the
        ' caller.
        lngID = myDS.Tables("ROId").Rows(0).Item(0)

        'Récupération du numéro de RO si pas donné en entrée
        If RO_Num = 0 Then
            'récupération du plus grand rOnum
            SQL = "  SELECT MAX(RO_Num) AS RO_Num "
            SQL = SQL & " FROM ELRETRA_RO "
            SQL = SQL & "   INNER JOIN ELRETRA_SousCreance ON ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id "
            ' The maximum is taken over every RO row of the créance that owns SSC_Id, not only
            ' over rows of SSC_Id itself.
            SQL = SQL & " WHERE Creance_Id = (SELECT SSC.Creance_Id FROM ELRETRA_SousCreance AS SSC WHERE SSC.SousCreance_Id = " & SSC_Id & ")"

            ' The same DataSet gets a second table, "RoNum", alongside "ROId"; both are read by
            ' name.
            If Not BDD.ExecuteSelect(SQL, "RoNum", myDS, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return lngID
            End If

            'Détermination du numéro de remise 
            If myDS.Tables("RoNum").Rows.Count > 0 AndAlso Not IsDBNull(myDS.Tables("RoNum").Rows(0).Item("RO_Num")) Then
                RO_Num = myDS.Tables("RoNum").Rows(0).Item("RO_Num") + 1
            Else
                RO_Num = 1
            End If

        End If

        'Création de la ligne
        SQL = "INSERT INTO ELRETRA_RO ("
        SQL = SQL & "RO_Id, "
        SQL = SQL & "SousCreance_Id, "
        SQL = SQL & "RO_Mnt_Ro, "
        SQL = SQL & "RO_Motif_Ro, "
        SQL = SQL & "RO_Jour, "
        SQL = SQL & "RO_Constat, "
        SQL = SQL & "RO_Num "
        SQL = SQL & ") "
        SQL = SQL & "VALUES ("
        SQL = SQL & lngID & ", "
        SQL = SQL & SSC_Id & ", "
        SQL = SQL & Montant & ", "
        SQL = SQL & ToTxtBDD(Motif) & ", "
        ' Nb_Jour is a Double and goes through ToRealBDD into RO_Jour; RO_Constat is always
        ' written as Null.
        SQL = SQL & ToRealBDD(Nb_Jour) & ", "
        SQL = SQL & "Null, "
        SQL = SQL & RO_Num & ")"

        If Not BDD.ExecuteInsert(SQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            lngID = -1
        End If

        Return lngID

    End Function

    ''' <summary>
    ''' Deletes one RO row by id and returns False only when BDD reports a failure.
    ''' </summary>
    Public Shared Function SuppressionRO(ByVal RO_Id As Integer) As Boolean

        Dim strSQL As String

        'Suppression de la ligne
        strSQL = "  DELETE FROM ELRETRA_RO "
        strSQL = strSQL & " WHERE RO_Id = " & RO_Id

        If Not BDD.ExecuteDelete(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' For each RO row of the old sub-debt with a positive amount, writes two rows under the new
    ''' sub-debt: one with amount and days negated, then one with the same values, both keeping
    ''' RO_Motif_Ro and RO_Num. Example: 50 over 2.5 days gives -50/-2.5 and then 50/2.5, which add
    ''' up to zero.
    ''' </summary>
    Public Shared Function RecopieAnciennesRO(ByVal old_SSC_Id As Integer, ByVal new_SSC_Id As Integer) As Boolean
        Dim SQL As String
        Dim myRow As DataRow
        Dim myDS As DataSet

        SQL = "SELECT * "
        SQL = SQL & "FROM ELRETRA_RO "
        SQL = SQL & "WHERE SousCreance_Id = " & old_SSC_Id & " "
        ' Rows with zero or negative amounts are not copied, so negated rows written by an earlier
        ' copy are not copied again.
        SQL = SQL & "AND RO_Mnt_Ro > 0 "

        myDS = New DataSet
        If Not BDD.ExecuteSelect(SQL, "RO", myDS, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        For Each myRow In myDS.Tables("RO").Rows
            'Création de la ligne de RO
            SQL = "INSERT INTO ELRETRA_RO ("
            SQL = SQL & "RO_Id, "
            SQL = SQL & "SousCreance_Id, "
            SQL = SQL & "RO_Mnt_Ro, "
            SQL = SQL & "RO_motif_Ro, "
            SQL = SQL & "RO_Jour, "
            SQL = SQL & "RO_Constat, "
            SQL = SQL & "RO_Num "
            SQL = SQL & ") "
            SQL = SQL & "VALUES ("
            ' The id is drawn by NextId inside the INSERT itself, so each of the two inserts gets
            ' its own id.
            SQL = SQL & "NextId('ELRETRA_RO'), "
            SQL = SQL & new_SSC_Id & ", "
            SQL = SQL & (-myRow.Item("RO_Mnt_Ro")) & ", "
            SQL = SQL & ToTxtBDD(myRow.Item("RO_Motif_Ro")) & ", "
            SQL = SQL & ToRealBDD(-myRow.Item("RO_Jour")) & ", "
            SQL = SQL & "Null, "
            SQL = SQL & (myRow.Item("RO_Num")) & ")"

            ' Stops at the first failed insert and returns False; rows already inserted by earlier
            ' iterations are not removed by this method.
            If Not BDD.ExecuteInsert(SQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            'Création de la ligne de RO
            SQL = "INSERT INTO ELRETRA_RO ("
            SQL = SQL & "RO_Id, "
            SQL = SQL & "SousCreance_Id, "
            SQL = SQL & "RO_Mnt_Ro, "
            SQL = SQL & "RO_motif_Ro, "
            SQL = SQL & "RO_Jour, "
            SQL = SQL & "RO_Constat, "
            SQL = SQL & "RO_Num "
            SQL = SQL & ") "
            SQL = SQL & "VALUES ("
            SQL = SQL & "NextId('ELRETRA_RO'), "
            SQL = SQL & new_SSC_Id & ", "
            SQL = SQL & (myRow.Item("RO_Mnt_Ro")) & ", "
            SQL = SQL & ToTxtBDD(myRow.Item("RO_Motif_Ro")) & ", "
            SQL = SQL & ToRealBDD(myRow.Item("RO_Jour")) & ", "
            SQL = SQL & "Null, "
            SQL = SQL & (myRow.Item("RO_Num")) & ")"

            If Not BDD.ExecuteInsert(SQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        Return True

    End Function

#End Region

#Region "Remises Variables"

    ''' <summary>
    ''' Sums RMVar_Taux for one créance and one RMVar_Num; no matching rows give 0 and a failed
    ''' query gives -1.
    ''' </summary>
    Public Shared Function GetTotalTauxRemiseVariable(ByVal Creance_Id As Integer, ByVal RMVar_Num As Integer) As Integer
        Dim myDS As New DataSet
        Dim SQL As String

        'query
        SQL = " SELECT SUM(RMVar_Taux) As TotalTauxRemiseVariable"
        SQL = SQL & " FROM ELRETRA_RMVar"
        SQL = SQL & " WHERE Creance_Id = " & Creance_Id
        SQL = SQL & "   AND RMVar_Num = " & RMVar_Num

        If Not BDD.ExecuteSelect(SQL, "TotalTauxRemiseVariable", myDS) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        With myDS.Tables(0).Rows(0)
            Return IIf(IsDBNull(.Item("TotalTauxRemiseVariable")), 0, .Item("TotalTauxRemiseVariable"))
        End With

    End Function

#End Region

#Region "Bourses"

    ''' <summary>
    ''' Fills three totals through ByRef arguments from one conditional-sum query; they are assigned
    ''' only on success, so after a False return they keep the caller's values.
    ''' </summary>
    Public Shared Function GetTotauxBourse(ByVal Creance_Id As Integer, ByRef AvRP As Integer, ByRef ApRP As Integer, ByRef Separe As Integer) As Boolean

        Dim myDS As New DataSet
        Dim SQL As String

        'query
        SQL = "  SELECT SUM(CASE WHEN BourseAttrib_Paiement_Separe = False AND BourseAttrib_Avant_RP = True  THEN BourseAttrib_Mnt_Bourse_Eleve End) As TotalBourseAvantRP,"
        SQL = SQL & "        SUM(CASE WHEN BourseAttrib_Paiement_Separe = False AND BourseAttrib_Avant_RP = False THEN BourseAttrib_Mnt_Bourse_Eleve End) As TotalBourseApresRP,"
        SQL = SQL & "        SUM(CASE WHEN BourseAttrib_Paiement_Separe = True THEN BourseAttrib_Mnt_Bourse_Eleve End) As TotalBourseSepare"
        SQL = SQL & " FROM  ELRETRA_BourseAttrib"
        SQL = SQL & " WHERE Creance_Id = " & Creance_Id

        If Not BDD.ExecuteSelect(SQL, "TotauxBourse", myDS) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        With myDS.Tables(0).Rows(0)
            AvRP = IIf(IsDBNull(.Item("TotalBourseAvantRP")), 0, .Item("TotalBourseAvantRP"))
            ApRP = IIf(IsDBNull(.Item("TotalBourseApresRP")), 0, .Item("TotalBourseApresRP"))
            Separe = IIf(IsDBNull(.Item("TotalBourseSepare")), 0, .Item("TotalBourseSepare"))
        End With

        Return True

    End Function

    ''' <summary>
    ''' Starts from 90 days, combined payment, before RP and a zero amount; with Bourse_Id of 0 or
    ''' less these defaults are passed on without any lookup.
    ''' </summary>
    Public Shared Function AppliquerBourse(ByVal Creance_Id As Integer, _
                                           ByVal Hote_Id As Integer, _
                                           ByVal Periode_Id As Integer, _
                                           ByVal Bourse_Id As Integer, _
                                           ByVal NbPartTaux As Integer) As Boolean

        'Variables utilisées pour la création de la bourse
        Dim intBourse_Nb_Jour As Integer = 90
        Dim boolBourse_Separe As Boolean = False
        Dim boolAvantRP As Boolean = True
        Dim intMontantBourse As Integer
        Dim boolMontantManuel As Boolean
        Dim strMontantBourseManuel As String
        Dim boolOnCreeMontantManuel As Boolean
        Dim boolOnSupprimeMontantmanuel As Boolean
        Dim boolOnModifieMontantmanuel As Boolean

        'récupèration du montant de la bourse
        intMontantBourse = 0
        If Bourse_Id > 0 Then

            Dim myDS As New DataSet
            Dim SQL As String

            'query
            SQL = "  SELECT ELRETRA_BoursePeriode.Bourse_Id, Bourse_Part, Bourse_Nb_PartTaux, BoursePeriode_Nb_Jours, BoursePeriode_Paiement_Separe, BoursePeriode_Avant_RP "
            SQL = SQL & " FROM ELRETRA_BoursePeriode "
            SQL = SQL & "   INNER JOIN ELRETRA_Bourse ON ELRETRA_Bourse.Bourse_Id = ELRETRA_BoursePeriode.Bourse_Id "
            SQL = SQL & " WHERE ELRETRA_BoursePeriode.Bourse_Id = " & Bourse_Id
            SQL = SQL & "   AND Periode_Id = " & Periode_Id

            If Not BDD.ExecuteSelect(SQL, "BoursePeriode", myDS, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' A grant with no row for the requested period is refused after a message; when
            ' several rows match, only the first is read.
            If myDS.Tables("BoursePeriode").Rows.Count > 0 Then
                Dim sngBourse_Part As Boolean = myDS.Tables("BoursePeriode").Rows(0).Item("Bourse_Part")
                ' A grant that is not share-based must have been set up for exactly NbPartTaux,
                ' otherwise it is refused after a message and False is returned.
                If Not sngBourse_Part Then
                    If myDS.Tables("BoursePeriode").Rows(0).Item("Bourse_Nb_PartTaux") <> NbPartTaux Then
                        msgBox.Show("La bourse est prévue pour un taux de " & myDS.Tables("BoursePeriode").Rows(0).Item("Bourse_Nb_PartTaux") & _
                                  " alors que dans le fichier d'import le taux demandé est de " & NbPartTaux & "." & _
                                  vbCrLf & "Son attribution est annulée", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
                intBourse_Nb_Jour = myDS.Tables("BoursePeriode").Rows(0).Item("BoursePeriode_Nb_Jours")
                boolBourse_Separe = myDS.Tables("BoursePeriode").Rows(0).Item("BoursePeriode_Paiement_Separe")
                boolAvantRP = myDS.Tables("BoursePeriode").Rows(0).Item("BoursePeriode_Avant_RP")
                ' Amount is days × (NbPartTaux when share-based, else 1) × the one-day amount,
                ' passed through Convert.AmountToInteger. Example: 90 days, share-based,
                ' NbPartTaux 2, one-day amount 1.5 gives 270 before conversion.
                intMontantBourse = Convert.AmountToInteger(intBourse_Nb_Jour * IIf(sngBourse_Part, NbPartTaux, 1) * GetMontantBoursePeriode1Jour(Bourse_Id, Periode_Id))
            Else
                msgBox.Show("La bourse n'étant pas configurée pour la période demandée, son attribution est annulée", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        'Appel de la fonction d'application de la bourse
        boolMontantManuel = True
        strMontantBourseManuel = ""
        boolOnCreeMontantManuel = False
        boolOnSupprimeMontantmanuel = False
        boolOnModifieMontantmanuel = False

        ' Hands everything to the AppliquerBourse overload with fourteen parameters and returns
        ' its result as it is.
        Return AppliquerBourse(Creance_Id, Hote_Id, Periode_Id, Bourse_Id, NbPartTaux, intBourse_Nb_Jour, boolBourse_Separe, boolAvantRP, intMontantBourse, _
                               boolMontantManuel, strMontantBourseManuel, boolOnCreeMontantManuel, boolOnSupprimeMontantmanuel, _
                               boolOnModifieMontantmanuel)

    End Function

#End Region

End Class
