' Shared helpers for créances stored in the ELRETRA_ tables. The class lazily loads four global
' configuration flags, repairs the constat-to-créance link table, rebuilds constat totals from
' their stored XML duplicates, blocks and unblocks créances, checks whether periods are closed,
' lists créance ids, and rebalances a créance's accounts. Every query goes through the shared
' Variables.BDD connection. Most failures are shown through the one shared message box, and the
' method then returns a failure value instead of throwing. Only DebloquerCreance opens and commits
' its own transaction, and only when asked to. The other multi-step methods run their statements
' one after another, so a failure part way through keeps the steps already done.
#Region " Imports "

Option Explicit On

Imports VELRELIA.Data
Imports VELRELIA.Data.Tables
Imports VELRELIA.Ressources.Ressource
Imports System.IO

#End Region

''' <summary>
''' Classe regroupant les fonctions spécifiques aux créances
''' </summary>
Partial Public Class ELRETRA

#Region " Déclarations "
    ''' <summary>
    ''' Shared by every error path in the class, so all database errors are shown the same way with
    ''' the application name as caption.
    ''' </summary>
    Private Shared msgBox As New Message.MessageBox
    ''' <summary>
    ''' Set only at the end of ChargerConfigGlobale, whether the load worked or fell back to
    ''' defaults, so the database is read at most once unless ChargerConfigGlobale is called again
    ''' explicitly.
    ''' </summary>
    Private Shared bConfigLoaded As Boolean = False
#End Region


#Region " Configuration Globale "

    Private Shared _bBourseAvantRP As Boolean
    ''' <summary>
    ''' Like the three flags below, the getter triggers the one-time load. The setter only writes
    ''' the cached field and does not set bConfigLoaded. A value set before any getter call is
    ''' therefore overwritten by the database value at the first read.
    ''' </summary>
    Public Shared Property Config_bBourseAvantRP() As Boolean
        Get
            If Not bConfigLoaded Then ChargerConfigGlobale()
            Return _bBourseAvantRP
        End Get
        Set(ByVal value As Boolean)
            _bBourseAvantRP = value
        End Set
    End Property

    Private Shared _bUseSubventionTaux As Boolean
    Public Shared Property Config_bUseSubventionTaux() As Boolean
        Get
            If Not bConfigLoaded Then ChargerConfigGlobale()
            Return _bUseSubventionTaux
        End Get
        Set(ByVal value As Boolean)
            _bUseSubventionTaux = value
        End Set
    End Property

    Private Shared _bUseSubventionVar As Boolean
    Public Shared Property Config_bUseSubventionVar() As Boolean
        Get
            If Not bConfigLoaded Then ChargerConfigGlobale()
            Return _bUseSubventionVar
        End Get
        Set(ByVal value As Boolean)
            _bUseSubventionVar = value
        End Set
    End Property


    Private Shared _bUseForfaitBareme As Boolean
    Public Shared Property Config_bUseForfaitBareme() As Boolean
        Get
            If Not bConfigLoaded Then ChargerConfigGlobale()
            Return _bUseForfaitBareme
        End Get
        Set(ByVal value As Boolean)
            _bUseForfaitBareme = value
        End Set
    End Property


    ''' <summary>
    ''' Reads the single configuration row with Config_Id = 1 into the four cached flags. If the
    ''' query fails or the row is missing, it uses the defaults True, True, False, False. Because
    ''' both paths mark the configuration as loaded, a failed read is not retried on the next
    ''' property access.
    ''' </summary>
    Public Shared Sub ChargerConfigGlobale()
        Dim DataSetConfigGlobale As New DataSet
        Dim Requete As String

        Requete = "  SELECT Config_Id, Config_BourseAvantRP, Config_UseSubventionTaux, Config_UseSubventionVar, Config_UseForfaitBareme "
        Requete &= " FROM ELRETRA_Config "
        Requete &= " WHERE Config_Id = 1 "

        If Not Variables.BDD.ExecuteSelect(Requete, "Config", DataSetConfigGlobale) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Clearing the DataSet sends the failure case into the defaults branch below instead
            ' of reading an empty table.
            DataSetConfigGlobale = Nothing
        End If

        If Not DataSetConfigGlobale Is Nothing AndAlso DataSetConfigGlobale.Tables("Config").Rows.Count > 0 Then
            ' The query fills a single table, so Tables(0) is the same "Config" table tested
            ' above. CBool on a NULL column value would throw, so these columns must hold values.
            _bBourseAvantRP = CBool(DataSetConfigGlobale.Tables(0).Rows(0).Item("Config_BourseAvantRP"))
            _bUseSubventionTaux = CBool(DataSetConfigGlobale.Tables(0).Rows(0).Item("Config_UseSubventionTaux"))
            _bUseSubventionVar = CBool(DataSetConfigGlobale.Tables(0).Rows(0).Item("Config_UseSubventionVar"))
            _bUseForfaitBareme = CBool(DataSetConfigGlobale.Tables(0).Rows(0).Item("Config_UseForfaitBareme"))
        Else
            _bBourseAvantRP = True
            _bUseSubventionTaux = True
            _bUseSubventionVar = False
            _bUseForfaitBareme = False
        End If
        bConfigLoaded = True
    End Sub

#End Region

#Region " Remise en route "
    ''' <summary>
    ''' Collects every (Constat_Id, Creance_Id) pair for which a constat number stored on the
    ''' créance, or on one of its child rows, matches a constat of the same period and
    ''' establishment. It inserts the pairs not yet present in ELRETRA_ConstatCreance. UNION removes
    ''' pairs found through several sources, so each pair is inserted once. Returns False after
    ''' showing the error if the insert fails.
    ''' </summary>
    Public Shared Function CorrigerELRETRAConstatCreance() As Boolean
        Dim Requete As String

        Requete = "  INSERT INTO ELRETRA_ConstatCreance "
        Requete &= " SELECT DISTINCT Constat_Id, Creance_Id"
        Requete &= " FROM"
        Requete &= " ("
        Requete &= "   SELECT DISTINCT ELRETRA_Constat.Constat_Id, ELRETRA_Creance.Creance_Id"
        Requete &= "   FROM ELRETRA_Creance "
        ' The match uses the constat number together with Periode_Id and Etab_Id, so the same
        ' constat number in another period or establishment is not linked.
        Requete &= "     INNER JOIN ELRETRA_Constat ON (ELRETRA_Constat.Constat_Num = ELRETRA_Creance.Creance_Constat                   AND ELRETRA_Constat.Periode_Id = ELRETRA_Creance.Periode_Id AND ELRETRA_Constat.Etab_Id = ELRETRA_Creance.Etab_Id)"

        Requete &= "   UNION"
        Requete &= "   SELECT DISTINCT ELRETRA_Constat.Constat_Id, ELRETRA_Creance.Creance_Id"
        Requete &= "   FROM ELRETRA_Rappel"
        Requete &= "     INNER JOIN ELRETRA_Creance ON  ELRETRA_Creance.Creance_Id  = ELRETRA_Rappel.Creance_Id"
        Requete &= "     INNER JOIN ELRETRA_Constat ON (ELRETRA_Constat.Constat_Num = ELRETRA_Rappel.Rappel_Constat                     AND ELRETRA_Constat.Periode_Id = ELRETRA_Creance.Periode_Id AND ELRETRA_Constat.Etab_Id = ELRETRA_Creance.Etab_Id)"

        Requete &= "   UNION"
        Requete &= "   SELECT DISTINCT ELRETRA_Constat.Constat_Id, ELRETRA_Creance.Creance_Id"
        Requete &= "   FROM ELRETRA_SubventionAttrib"
        Requete &= "     INNER JOIN ELRETRA_Creance ON  ELRETRA_Creance.Creance_Id  = ELRETRA_SubventionAttrib.Creance_Id"
        Requete &= "     INNER JOIN ELRETRA_Constat ON (ELRETRA_Constat.Constat_Num = ELRETRA_SubventionAttrib.SubventionAttrib_Constat AND ELRETRA_Constat.Periode_Id = ELRETRA_Creance.Periode_Id AND ELRETRA_Constat.Etab_Id = ELRETRA_Creance.Etab_Id)"

        Requete &= "   UNION"
        Requete &= "   SELECT DISTINCT ELRETRA_Constat.Constat_Id, ELRETRA_Creance.Creance_Id"
        Requete &= "   FROM ELRETRA_BourseAttrib"
        Requete &= "     INNER JOIN ELRETRA_Creance ON  ELRETRA_Creance.Creance_Id  = ELRETRA_BourseAttrib.Creance_Id"
        Requete &= "     INNER JOIN ELRETRA_Constat ON (ELRETRA_Constat.Constat_Num = ELRETRA_BourseAttrib.BourseAttrib_Constat         AND ELRETRA_Constat.Periode_Id = ELRETRA_Creance.Periode_Id AND ELRETRA_Constat.Etab_Id = ELRETRA_Creance.Etab_Id)"

        Requete &= "   UNION"
        Requete &= "   SELECT DISTINCT ELRETRA_Constat.Constat_Id, ELRETRA_Creance.Creance_Id"
        Requete &= "   FROM ELRETRA_RMVar"
        Requete &= "     INNER JOIN ELRETRA_Creance ON  ELRETRA_Creance.Creance_Id  = ELRETRA_RMVar.Creance_Id"
        Requete &= "     INNER JOIN ELRETRA_Constat ON (ELRETRA_Constat.Constat_Num = ELRETRA_RMVar.RMVar_Constat                       AND ELRETRA_Constat.Periode_Id = ELRETRA_Creance.Periode_Id AND ELRETRA_Constat.Etab_Id = ELRETRA_Creance.Etab_Id)"

        Requete &= "   UNION"
        Requete &= "   SELECT DISTINCT ELRETRA_Constat.Constat_Id, ELRETRA_Creance.Creance_Id"
        Requete &= "   FROM ELRETRA_SousCreance"
        Requete &= "     INNER JOIN ELRETRA_Creance ON  ELRETRA_Creance.Creance_Id  = ELRETRA_SousCreance.Creance_Id"
        Requete &= "     INNER JOIN ELRETRA_Constat ON (ELRETRA_Constat.Constat_Num = ELRETRA_SousCreance.SousCreance_Constat           AND ELRETRA_Constat.Periode_Id = ELRETRA_Creance.Periode_Id AND ELRETRA_Constat.Etab_Id = ELRETRA_Creance.Etab_Id)"

        Requete &= "   UNION"
        Requete &= "   SELECT DISTINCT ELRETRA_Constat.Constat_Id, ELRETRA_Creance.Creance_Id"
        Requete &= "   FROM ELRETRA_RO"
        ' RO rows have no direct créance column here, so they reach the créance through their
        ' sous-créance. Period and establishment still come from the créance.
        Requete &= "     INNER JOIN ELRETRA_SousCreance ON  ELRETRA_SousCreance.SousCreance_Id  = ELRETRA_RO.SousCreance_Id"
        Requete &= "     INNER JOIN ELRETRA_Creance ON  ELRETRA_Creance.Creance_Id  = ELRETRA_SousCreance.Creance_Id"
        Requete &= "     INNER JOIN ELRETRA_Constat ON (ELRETRA_Constat.Constat_Num = ELRETRA_RO.RO_Constat                             AND ELRETRA_Constat.Periode_Id = ELRETRA_Creance.Periode_Id AND ELRETRA_Constat.Etab_Id = ELRETRA_Creance.Etab_Id)"
        Requete &= "   ORDER BY Constat_Id, Creance_Id"
        Requete &= " ) MaTable"
        ' Pairs already in ELRETRA_ConstatCreance are skipped, so running this again inserts only
        ' the links still missing.
        Requete &= " WHERE (MaTable.Constat_Id, MaTable.Creance_Id) NOT IN (SELECT CC.Constat_Id, CC.Creance_Id FROM ELRETRA_ConstatCreance AS CC) "
        If Not Variables.BDD.ExecuteInsert(Requete, False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' For every constat, parses the XML held in Constat_Duplicata and copies the first row of its
    ''' TotauxBordereauConstat table into the constat's total columns, converting each amount with
    ''' AmountToInteger. The method opens no transaction, so constats updated before a failing one
    ''' keep their new totals. It returns False at the first failed update and True after all rows.
    ''' </summary>
    Public Shared Function ActualiserTotauxELRETRAConstat() As Boolean
        Dim DataSetConstatsAMettreAJour, DataSetConstat As DataSet
        Dim drConstat As DataRow
        Dim strReader As StringReader
        Dim Requete As String

        DataSetConstatsAMettreAJour = New DataSet
        Requete = "  SELECT Constat_Id, Constat_Duplicata "
        Requete &= " FROM ELRETRA_Constat "

        ' Every constat is selected, with no filter, so each run rewrites the totals of the whole
        ' table.
        If Not Variables.BDD.ExecuteSelect(Requete, "Constatations", DataSetConstatsAMettreAJour, False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If


        DataSetConstat = New DataSet
        For Each drConstat In DataSetConstatsAMettreAJour.Tables("Constatations").Rows
            ' A fresh DataSet per constat keeps tables read from the previous constat's XML from
            ' mixing with this one.
            DataSetConstat = New DataSet
            ' A NULL duplicata cannot be cast to String. A duplicata whose XML lacks
            ' TotauxBordereauConstat or its first row makes the lookups below throw rather than
            ' return False.
            strReader = New StringReader(CType(drConstat("Constat_duplicata"), String))
            ' XmlReadMode.Auto lets the DataSet take or infer its schema from the XML itself, so
            ' the column names used below must be present in the stored document.
            DataSetConstat.ReadXml(strReader, XmlReadMode.Auto)

            Requete = "  UPDATE ELRETRA_Constat "
            Requete &= " SET "
            Requete &= "   Constat_Total_Forfait        = " & Conversion.Convert.AmountToInteger(DataSetConstat.Tables("TotauxBordereauConstat").Rows(0).Item("Total_Mnt_Forfait"))
            Requete &= " , Constat_Total_RO             = " & Conversion.Convert.AmountToInteger(DataSetConstat.Tables("TotauxBordereauConstat").Rows(0).Item("Total_Mnt_RO"))
            Requete &= " , Constat_Total_Bourse         = " & Conversion.Convert.AmountToInteger(DataSetConstat.Tables("TotauxBordereauConstat").Rows(0).Item("Total_Mnt_Bourse_Eleve"))
            Requete &= " , Constat_Total_Aide_Avant_RP  = " & Conversion.Convert.AmountToInteger(DataSetConstat.Tables("TotauxBordereauConstat").Rows(0).Item("Total_SubventionAttrib_Mnt_Avant"))
            Requete &= " , Constat_Total_RP             = " & Conversion.Convert.AmountToInteger(DataSetConstat.Tables("TotauxBordereauConstat").Rows(0).Item("Total_Mnt_RP"))
            Requete &= " , Constat_Total_Aide_Apres_RP  = " & Conversion.Convert.AmountToInteger(DataSetConstat.Tables("TotauxBordereauConstat").Rows(0).Item("Total_SubventionAttrib_Mnt_Apres"))
            Requete &= " , Constat_Total_A_Verser       = " & Conversion.Convert.AmountToInteger(DataSetConstat.Tables("TotauxBordereauConstat").Rows(0).Item("Total_A_Verser"))
            Requete &= " , Constat_Total_Du_Par         = " & Conversion.Convert.AmountToInteger(DataSetConstat.Tables("TotauxBordereauConstat").Rows(0).Item("Total_Du_Par"))
            ' This total is not read from the duplicata. It is always reset to zero.
            Requete &= " , Constat_Total_Non_Deductible = 0 "

            Requete &= " WHERE Constat_Id = " & drConstat("Constat_Id")

            If Not Variables.BDD.ExecuteUpdate(Requete, False) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Next

        Return True
    End Function
#End Region

#Region " Blocage de créances "
    ''' <summary>
    ''' All four overloads only build a WHERE predicate on ELRETRA_Creance and hand it, with Detail
    ''' and the connect flag, to BloquerCreance, returning its integer result. This one inserts
    ''' lstCreance_Id verbatim inside IN (...), so it must be a non-empty comma-separated list of
    ''' ids.
    ''' </summary>
    Public Shared Function GererBlocageCreances(ByVal lstCreance_Id As String, ByVal Detail As String, Optional ByVal Connect As Boolean = True) As Integer
        Return BloquerCreance(" ELRETRA_Creance.Creance_Id IN (" & lstCreance_Id & ") ", Detail, Connect)
    End Function

    Public Shared Function GererBlocageCreances(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer, ByVal Detail As String, Optional ByVal Connect As Boolean = True) As Integer
        ' Starting from " True " lets each filter be appended with AND. A zero or negative id adds
        ' no filter. For example, Periode_Id = 3 and Etab_Id = 0 give " True  AND
        ' ELRETRA_Creance.Periode_Id = 3 ", and both at zero select every créance.
        Dim lstPredicats As String = " True "
        If Periode_Id > 0 Then
            lstPredicats &= " AND ELRETRA_Creance.Periode_Id = " & Periode_Id & " "
        End If
        If Etab_Id > 0 Then
            lstPredicats &= " AND ELRETRA_Creance.Etab_Id = " & Etab_Id & " "
        End If
        Return BloquerCreance(lstPredicats, Detail, Connect)
    End Function

    Public Shared Function GererBlocage1Creance(ByVal Creance_Id As Integer, ByVal Detail As String, Optional ByVal bConnect As Boolean = True) As Integer
        Return BloquerCreance(" ELRETRA_Creance.Creance_Id = " & Creance_Id & " ", Detail, bConnect)
    End Function

    ''' <summary>
    ''' Selects the host's créances in one period, which can match several créances despite the
    ''' singular name.
    ''' </summary>
    Public Shared Function GererBlocage1Creance(ByVal Hote_Id As Integer, ByVal Periode_Id As Integer, ByVal Detail As String, Optional ByVal bConnect As Boolean = True) As Integer
        Return BloquerCreance(" ELRETRA_Creance.Hote_Id = " & Hote_Id & " AND ELRETRA_Creance.Periode_Id = " & Periode_Id & " ", Detail, bConnect)
    End Function


    ''' <summary>
    ''' Debloque une creance en détruisant la ligne de la table ELRETRA_BlocageCreance
    ''' </summary>
    ''' <returns>True si le déblocage s'est déroulé correctement, False sinon.</returns>
    Public Shared Function DebloquerCreance(ByVal BlocageCreance_Id As Integer, Optional ByVal bConnect As Boolean = True) As Boolean
        ' Clears BlocageCreance_Id on every créance that references the blocking, then deletes the
        ' blocking row itself. Doing it in this order means no créance is left pointing at a
        ' deleted row. With bConnect True, the method opens the connection and a transaction
        ' itself, and commits and closes them. With bConnect False, it runs on the caller's
        ' connection and leaves commit or rollback to the caller.
        Dim bReturn As Boolean = False
        Dim bOpenned As Boolean = False
        Dim req As String = ""

        If bConnect = True Then
            ' If opening fails, bOpenned is still False, so Fin attempts no rollback.
            If Not Variables.BDD.Open Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            If Not Variables.BDD.BeginTransaction(False) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
            ' Marks that a transaction started here is pending. From now on any jump to Fin rolls
            ' it back and closes the connection.
            bOpenned = True
        End If

        req = "  UPDATE ELRETRA_Creance "
        req &= " SET "
        req &= "   BlocageCreance_Id = Null "
        req &= " WHERE BlocageCreance_Id = " & BlocageCreance_Id
        If Not Variables.BDD.ExecuteUpdate(req, False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        req = "  DELETE FROM ELRETRA_BlocageCreance "
        req &= " WHERE BlocageCreance_Id = " & BlocageCreance_Id
        If Not Variables.BDD.ExecuteDelete(req, False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If bConnect = True Then
            If Not Variables.BDD.CommitTransaction(False) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
            ' Cleared right after the commit so that a later Close failure reaching Fin does not
            ' try to roll back work already committed. In that case the method returns False
            ' although the changes are saved.
            bOpenned = False

            If Not Variables.BDD.Close Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
        End If

        bReturn = True

Fin:
        ' Reached on success and on every failure. Only a transaction this method opened and did
        ' not commit is rolled back here. With bConnect False, nothing is undone.
        If bOpenned = True Then
            If Not Variables.BDD.RollbackTransaction(False) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If Not Variables.BDD.Close Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If
        Return bReturn
    End Function

#End Region

#Region " Cloture "

    ''' <summary>
    ''' A period is closed for an establishment when ELRETRA_Cloture has any row for the pair.
    ''' Etab_Id = 0 widens the check to every establishment in Autorisation.GetListEtab(), so one
    ''' closed establishment is enough. A failed query returns True, so callers treat an unknown
    ''' state as closed.
    ''' </summary>
    Public Shared Function IsPeriodeCloturee(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer) As Boolean
        Dim Requete As String = String.Empty
        Dim DataSetPeriodeCloturee As New DataSet

        Requete = "  SELECT * "
        Requete &= " FROM ELRETRA_Cloture"
        Requete &= " WHERE Periode_Id = " & Periode_Id
        If Etab_Id <> 0 Then
            Requete &= "   AND Etab_Id = " & Etab_Id
        Else
            Requete &= "   AND Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        If Not Variables.BDD.ExecuteSelect(Requete, "PeriodeCloturee", DataSetPeriodeCloturee) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End If
        If DataSetPeriodeCloturee.Tables("PeriodeCloturee").Rows.Count > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Returns False at once for a blank list, without querying. Otherwise the result is True if
    ''' any listed créance belongs to a period and establishment pair that has a closure row. As in
    ''' the other overloads, a query error also returns True.
    ''' </summary>
    Public Shared Function IsPeriodeCloturee(ByVal lstCreanceId As String) As Boolean
        Dim Requete As String = String.Empty
        Dim DataSetPeriodeCloturee As New DataSet

        If lstCreanceId.Trim.Length = 0 Then
            Return False
        End If

        Requete = "  SELECT ELRETRA_Cloture.* "
        Requete &= " FROM ELRETRA_Cloture "
        Requete &= "   INNER JOIN ELRETRA_Creance ON (ELRETRA_Creance.Periode_Id = ELRETRA_Cloture.Periode_Id AND ELRETRA_Creance.Etab_Id = ELRETRA_Cloture.Etab_Id) "
        Requete &= " WHERE Creance_Id IN (" & lstCreanceId & ") "
        If Not Variables.BDD.ExecuteSelect(Requete, "PeriodeCloturee", DataSetPeriodeCloturee) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End If
        If DataSetPeriodeCloturee.Tables("PeriodeCloturee").Rows.Count > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Same join as the list overload, limited to one créance. An unknown Creance_Id matches no row
    ''' and reports the period as open.
    ''' </summary>
    Public Shared Function IsPeriodeCloturee(ByVal Creance_Id As Integer) As Boolean
        Dim Requete As String = String.Empty
        Dim DataSetPeriodeCloturee As New DataSet

        Requete = "  SELECT ELRETRA_Cloture.* "
        Requete &= " FROM ELRETRA_Cloture "
        Requete &= "   INNER JOIN ELRETRA_Creance ON (ELRETRA_Creance.Periode_Id = ELRETRA_Cloture.Periode_Id AND ELRETRA_Creance.Etab_Id = ELRETRA_Cloture.Etab_Id) "
        Requete &= " WHERE Creance_Id = " & Creance_Id
        If Not Variables.BDD.ExecuteSelect(Requete, "PeriodeCloturee", DataSetPeriodeCloturee) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End If
        If DataSetPeriodeCloturee.Tables("PeriodeCloturee").Rows.Count > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Donne la liste des créances de l'année scolaire en cours pour un hote donné
    ''' </summary>
    ''' <param name="PeriodePrecedente">Optionnel. Correspond à l'ID de la période dont on veut connaître les périodes suivantes AU SENS DES CREANCES</param>
    ''' - si PeriodePrecedente est omis, il sera calculé comme étant la première période de l'année scolaire
    ''' - si PeriodePrecedente existe mais a la valeur 0, cela signifie qu'on veut les créances antérieures à la première période connue (ouverture de dossier)
    ''' <returns>La liste des créances, séparées par des virgules</returns>
    Public Shared Function GetCreancesSuivantesDansAnneeScolaire(ByVal Hote_Id As Integer, Optional ByVal PeriodePrecedente As Integer = -1, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As String
        ' Returns the non-contentious créance ids of the host as one comma-separated string built
        ' by GROUP_CONCAT, or an empty string. Any PeriodePrecedente other than -1, including 0,
        ' takes the second branch and looks up a period with that exact id.
        Dim DataSetCreance As New DataSet
        Dim lstCreance As String = ""
        Dim Requete As String = "  SELECT GROUP_CONCAT(Creance_Id::text) AS ListeCreances"
        Requete &= " FROM ELRETRA_Creance"
        Requete &= " WHERE Creance_Contentieux = False"
        Requete &= "   AND Hote_Id = " & Hote_Id
        Requete &= "   AND Periode_Id IN (SELECT TSC_Periode.Periode_Id"
        Requete &= "                      FROM TSC_Periode "
        If PeriodePrecedente = -1 Then ' Alors on veut toutes les créances de l'année scolaire courante
            Requete &= "                    INNER JOIN TSC_AnneeSco USING (AnneeSco_Id)"
            ' Default case: periods of the school year containing today whose end date is today or
            ' later. This includes the current period and excludes periods that are already over.
            Requete &= "                  WHERE TRIM(AnneeSco_Annee_Sco) = " & Conversion.Convert.ToTxtBDD(Data.GetAnneeScolaire(Now))
            Requete &= "                    AND Periode_Fin >= " & Conversion.Convert.ToDateBDD(CStr(Now.Date))
        Else ' Alors on veut les créances de l'année scolaire courante APRES la période de PeriodePrecedente
            ' The self-join on AnneeSco_Id keeps only periods in the same school year as
            ' PeriodePrecedente that end strictly after it, so its own créances are excluded.
            Requete &= "                    INNER JOIN TSC_Periode AS PeriodePrecedente USING (AnneeSco_Id)"
            Requete &= "                  WHERE TSC_Periode.Periode_Fin > PeriodePrecedente.Periode_Fin "
            Requete &= "                    AND PeriodePrecedente.Periode_Id = " & PeriodePrecedente
        End If
        Requete &= "                      ) "
        If Not Variables.BDD.ExecuteSelect(Requete, "Creances", DataSetCreance, False) Then
            ' The flag is passed on to Data.GererRetourErreur, which decides between throwing and
            ' showing a message. Its result, cast to String, is what the caller receives.
            Return CStr(Data.GererRetourErreur(Variables.BDD.ErrorMessage, Nothing, bThrowExceptionAuLieuDeMessageBox))
        End If
        If DataSetCreance.Tables("Creances").Rows.Count > 0 Then
            ' An aggregate without GROUP BY returns one row even when nothing matches, with a NULL
            ' list, so the empty case is handled by Conversion.Convert.SiDbNull rather than by the
            ' row count.
            Return CStr(Conversion.Convert.SiDbNull(DataSetCreance.Tables("Creances").Rows(0).Item("ListeCreances"), 1))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Returns the distinct créance ids linked through TSC_JournalCreance to journal entries whose
    ''' Journal_Piece is in the given list. lstJournalPiece is inserted verbatim, so it must already
    ''' be a valid SQL list.
    ''' </summary>
    Public Shared Function GetCreancesToucheesParJournalPiece(ByVal lstJournalPiece As String) As String
        Dim Requete As String = ""
        Dim DataSetCreance As New DataSet

        ' COALESCE turns the NULL of an empty aggregate into '', so a successful query always
        ' yields a string in row 0. Nothing is returned only on query failure, which lets callers
        ' tell an error apart from no match.
        Requete = "  SELECT COALESCE(group_concat(DISTINCT TSC_JournalCreance.Creance_Id::text), '') "
        Requete &= " FROM TSC_Journal "
        Requete &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        Requete = Requete & " WHERE Journal_Piece IN (" & lstJournalPiece & ") "
        If Not Variables.BDD.ExecuteSelect(Requete, "Creances", DataSetCreance) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            Return CType(DataSetCreance.Tables("Creances").Rows(0).Item(0), String)
        End If
    End Function

#End Region

#Region " Equilbrage "

    ' Fonction de reequilibrage d'une créance
    ' Les soldes des comptes cantine, internat et CLAE sont ramenés sur le compte de la créance,
    ' puis répartis vers les comptes d'avance

    Public Shared Function ReequilibrerCreance(ByVal Creance_Id As Integer) As Boolean
        ' Every Exit Function below returns False, the function's default value. Transfers made
        ' before that point are not undone here, because no transaction is opened in this method.
        ' Ordre starts at 0 and is passed to every transfer made during this rebalance.
        Dim bReturn As Boolean = False
        Dim Ordre As Integer = 0
        Dim DataSetHote As New DataSet
        Dim Hote_Id As Integer = -1
        Dim Hote_Mode As Integer = -1
        Dim Periode_Id As Integer = -1
        Dim req As String
        Dim CompteCreance As Integer
        Dim SoldeCreance As Integer
        Dim CompteCantine As Integer
        Dim SoldeCantine As Integer
        Dim CompteInternat As Integer
        Dim SoldeInternat As Integer
        Dim CompteCLAE As Integer
        Dim SoldeCLAE As Integer


        Dim lstSoldeAAvancerDansCompteCreance As ArrayList
        Dim Avance As Avance

        req = "  SELECT ELRETRA_Creance.Hote_Id, ELRETRA_Creance.Hote_Mode, ELRETRA_Creance.Periode_Id "
        req &= " FROM ELRETRA_Creance "
        req &= " WHERE Creance_Id = " & Creance_Id
        If Not Variables.BDD.ExecuteSelect(req, "Hote", DataSetHote, False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        If DataSetHote.Tables("Hote").Rows.Count = 0 Then
            msgBox.Show("Problème d'attribution de créance à un élève", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        Hote_Id = CInt(DataSetHote.Tables("Hote").Rows(0).Item("Hote_Id"))
        Hote_Mode = CInt(DataSetHote.Tables("Hote").Rows(0).Item("Hote_Mode"))
        Periode_Id = CInt(DataSetHote.Tables("Hote").Rows(0).Item("Periode_Id"))

        CompteCreance = GetCompteCreance(Creance_Id)
        ' A créance without a valid account, that is a result below 1, aborts before any balance
        ' is read or moved.
        If CompteCreance < 1 Then Exit Function

        SoldeCreance = 0
        CompteCantine = 0
        SoldeCantine = 0
        CompteInternat = 0
        SoldeInternat = 0
        CompteCLAE = 0
        SoldeCLAE = 0
        lstSoldeAAvancerDansCompteCreance = New ArrayList()
        ' The account and balance variables were all set to 0 just above. The Select Case below
        ' relies on the accounts and balances available after this call, together with the list of
        ' advance accounts filled into lstSoldeAAvancerDansCompteCreance.
        If Not GetSoldeCompteELRETRAPourEquilibrage(Creance_Id, Hote_Id, Periode_Id, _
                                       CompteCantine, SoldeCantine, _
                                       CompteInternat, SoldeInternat, _
                                       CompteCLAE, SoldeCLAE, lstSoldeAAvancerDansCompteCreance) Then Exit Function

        ' Récupération du solde du compte de la créance
        Select Case CompteCreance
            ' The créance's account must be one of the three service accounts, otherwise the
            ' rebalance stops with an error. If two service accounts share the créance's account
            ' number, the first matching case supplies the balance.
            Case CompteCantine
                SoldeCreance = SoldeCantine
            Case CompteInternat
                SoldeCreance = SoldeInternat
            Case CompteCLAE
                SoldeCreance = SoldeCLAE
            Case Else
                msgBox.Show("Erreur lors de la récupération du solde du compte de créance", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
        End Select

        ' A ce stade:
        ' CompteCantine et SoldeCantine sont le compte et le solde de créance cantine
        ' CompteInternat et SoldeInternat sont le compte et le solde de créance d'internat
        ' CompteCLAE et SoldeCLAE sont le compte et le solde de créance CLAE
        ' SoldeCreance est le solde du compte de la créance

        ' On ramène donc les soldes des autres comptes sur le compte de la créance

        If CompteCantine <> CompteCreance AndAlso SoldeCantine <> 0 Then
            ' The sign of the balance picks the direction, and the amount passed is always
            ' positive. A positive SoldeCantine is moved from the cantine account to the créance
            ' account. A negative one, for example -500, moves 500 from the créance account to the
            ' cantine account.
            If SoldeCantine > 0 Then
                If Not TransfertEntreComptesELRETRA(Ordre, _
                                Creance_Id, Hote_Id, Hote_Mode, CompteCantine, SoldeCantine, _
                                CompteCreance, Acte.EquilibrageCreance, _
                                True, 0, 0, 0, 0 _
                                ) Then Exit Function
            Else
                If Not TransfertEntreComptesELRETRA(Ordre, _
              Creance_Id, Hote_Id, Hote_Mode, CompteCreance, -SoldeCantine, _
              CompteCantine, Acte.EquilibrageCreance, _
              True, 0, 0, 0, 0 _
              ) Then Exit Function
            End If

            ' Keeps a running balance of the créance account after the move. For example,
            ' SoldeCreance 1000 with SoldeCantine 300 gives 1300, and with SoldeCantine -500 gives
            ' 500. The internat and CLAE blocks below follow the same rule.
            SoldeCreance = SoldeCreance + SoldeCantine
        End If
        If CompteInternat <> CompteCreance AndAlso SoldeInternat <> 0 Then
            If SoldeInternat > 0 Then
                If Not TransfertEntreComptesELRETRA(Ordre, _
                                Creance_Id, Hote_Id, Hote_Mode, CompteInternat, SoldeInternat, _
                                CompteCreance, Acte.EquilibrageCreance, _
                                True, 0, 0, 0, 0 _
                                ) Then Exit Function
            Else
                If Not TransfertEntreComptesELRETRA(Ordre, _
              Creance_Id, Hote_Id, Hote_Mode, CompteCreance, -SoldeInternat, _
              CompteInternat, Acte.EquilibrageCreance, _
              True, 0, 0, 0, 0 _
              ) Then Exit Function
            End If

            SoldeCreance = SoldeCreance + SoldeInternat
        End If
        If CompteCLAE <> CompteCreance AndAlso SoldeCLAE <> 0 Then
            If SoldeCLAE > 0 Then
                If Not TransfertEntreComptesELRETRA(Ordre, _
                                Creance_Id, Hote_Id, Hote_Mode, CompteCLAE, SoldeCLAE, _
                                CompteCreance, Acte.EquilibrageCreance, _
                                True, 0, 0, 0, 0 _
                                ) Then Exit Function
            Else
                If Not TransfertEntreComptesELRETRA(Ordre, _
              Creance_Id, Hote_Id, Hote_Mode, CompteCreance, -SoldeCLAE, _
              CompteCLAE, Acte.EquilibrageCreance, _
              True, 0, 0, 0, 0 _
              ) Then Exit Function
            End If

            SoldeCreance = SoldeCreance + SoldeCLAE
        End If

        ' Gestion des soldes negatifs
        For Each Avance In lstSoldeAAvancerDansCompteCreance
            ' A negative SoldeMax is raised to 0 before the computation, so CalculVraieAvance
            ' never works with a negative maximum for an advance account.
            If Avance.SoldeMax < 0 Then Avance.SoldeMax = 0
        Next


        ' Calcul du vrai solde à avancer en tenant compte des soldes negatifs
        If Not CalculVraieAvance(SoldeCreance, lstSoldeAAvancerDansCompteCreance) Then Exit Function

        'Transfert entre le compte de la créance et les comptes d'avance
        Dim montanttransfert As Integer
        For Each Avance In lstSoldeAAvancerDansCompteCreance

            ' The transfer is the gap between the target and the current balance. For example,
            ' Solde 200 with target 500 moves 300 from the créance account to the advance account.
            ' Solde 500 with target 200 moves 300 back. A gap of zero makes no transfer.
            montanttransfert = Avance.SoldeAprèsEquilibrage - Avance.Solde

            If montanttransfert > 0 Then
                ' TypeAvance is passed in the last argument when money goes to the advance
                ' account, and in the one before it when money comes back. The position follows
                ' the direction of the transfer.
                If Not TransfertEntreComptesELRETRA(Ordre, _
                     Creance_Id, Hote_Id, Hote_Mode, CompteCreance, montanttransfert, _
                     Avance.Compte, Acte.EquilibrageCreance, _
                     True, 0, 0, 0, Avance.TypeAvance _
                     ) Then Exit Function
            End If
            If montanttransfert < 0 Then
                If Not TransfertEntreComptesELRETRA(Ordre, _
                     Creance_Id, Hote_Id, Hote_Mode, Avance.Compte, CInt(-montanttransfert), _
                     CompteCreance, Acte.EquilibrageCreance, _
                     True, 0, 0, Avance.TypeAvance, 0 _
                     ) Then Exit Function
            End If
        Next

        ' Reached only when every transfer above succeeded.
        bReturn = True
        Return bReturn
    End Function

#End Region
End Class
