' Runs independent configuration checks against the database and the in-memory settings, and each
' public function returns a VerifConfig.Result. Most checks build a SQL string, run it with
' BDD.ExecuteSelect into a DataSet under a named table, and map a count or a row count to OK,
' Erreur or Avertissement. Checks that take a ByRef sMessage clear it first and fill it from the
' Message_Global resources only when they report a problem. The parameterless overloads of
' VerifLiaisonCompte and VerifTarif delegate to their full versions, and the private
' ListAppliLiaisonCompte supplies the affectation codes that VerifLiaisonCompte counts. The checks
' share only global lists such as Variables.ListEtabConfig, ListAppli, ListParametre and
' Autorisation.GetListEtab.
Imports VELRELIA.Conversion
Imports VELRELIA.Configuration
Imports VELRELIA.DataClass
Imports VELRELIA.Validation
Imports System.Resources
Imports VELRELIA.Ressources
Imports Infragistics.Win
Imports VELRELIA.Protocole
Imports VELRELIA.Environnement
Imports VELRELIA.Maj

''' <summary>
'''   Vérifie que la configuration est conforme pour chacune des applications.
''' </summary>
Public Class VerifConfig
    ''' <summary>
    ''' The values are ordinal: OK = 0, Erreur = 1, Avertissement = 2. The aliases below reuse these
    ''' values, so Result.NotOk = Result.Erreur is True and callers can test any alias. Because
    ''' several names share one value, Enum ToString on an Erreur value may return any of those
    ''' names, so compare values and not strings.
    ''' </summary>
    Public Enum Result
        OK
        Erreur
        Avertissement
        ' Nom employé par TSResto : un compte non lié (VerifLiaisonCompte en erreur)
        NonLieALaPersonne = Erreur
        ' Nom employé par 011 (autre version de l'énumération)
        CompteHS = Erreur
        ' Noms employés par 072 TS (frmVerifConfig)
        NotOk = Erreur
        ''' <summary>
        ''' Avert is the only alias of Avertissement; every other alias in this enum equals Erreur,
        ''' Alert included.
        ''' </summary>
        Avert = Avertissement
        ' Nom employé par 005 (frmVerifConfig)
        Alert = Erreur
    End Enum

    ''' <summary>
    '''   Méthode de vérification de la base de données.
    ''' </summary>
    Public Shared Function VerifBDD() As Result
        ' The result is OK only when GlobalInit.InitConnexionBDD reports success; this check never
        ' yields Avertissement.
        If GlobalInit.InitConnexionBDD() Then
            Return Result.OK
        End If

        Return Result.Erreur

    End Function

    ''' <summary>
    '''   Méthode de vérification du plan de compte.
    ''' </summary>
    Public Shared Function VerifCompte(ByRef sMessage As String) As Result
        ' One DataSet collects the three counts under separate table names, so all three queries
        ' must succeed before any count is read. A failed query returns Erreur and leaves sMessage
        ' empty.
        Dim DsResult As New DataSet
        Dim nbCompte4 As Integer
        Dim nbCompte5 As Integer
        Dim nbCompte7 As Integer
        ' Keys are looked up in the Message_Global resource set for the current UI culture.
        Dim ResManager As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)
        Dim strSQL As String

        ' Cleared first, so a caller sees an empty message on OK and on a query failure; only the
        ' three count tests below set text.
        sMessage = ""

        '	Compte 4
        strSQL = "SELECT COUNT(Compte_Id) "
        strSQL = strSQL & "FROM TSC_Compte "
        strSQL = strSQL & "WHERE Compte_Cpt_Affect LIKE '4%' "
        ' Appli_Id IS Null limits the count to affectation accounts tied to no application. The
        ' LIKE prefix selects the class by its first character, so '411000' matches '4%' and '140'
        ' does not.
        strSQL = strSQL & "  AND Appli_Id IS Null "

        If BDD.ExecuteSelect(strSQL, "Compte4", DsResult) = False Then
            Return Result.Erreur
        End If

        ' Compte 5
        strSQL = "SELECT COUNT(Compte_Id) "
        strSQL = strSQL & "FROM TSC_Compte "
        strSQL = strSQL & "WHERE Compte_Cpt_Affect LIKE '5%' "
        strSQL = strSQL & "  AND Appli_Id IS Null "

        If BDD.ExecuteSelect(strSQL, "Compte5", DsResult) = False Then
            Return Result.Erreur
        End If

        ' Compte 7
        strSQL = "SELECT COUNT(Compte_Id) "
        strSQL = strSQL & "FROM TSC_Compte "
        strSQL = strSQL & "WHERE Compte_Cpt_Affect LIKE '7%' "
        strSQL = strSQL & "  AND Appli_Id IS Null "

        If BDD.ExecuteSelect(strSQL, "Compte7", DsResult) = False Then
            Return Result.Erreur
        End If

        ' Récupération des informations
        nbCompte4 = Convert.SiDbNull(DsResult.Tables("Compte4").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)
        nbCompte5 = Convert.SiDbNull(DsResult.Tables("Compte5").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)
        nbCompte7 = Convert.SiDbNull(DsResult.Tables("Compte7").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        ' Test de la validité du plan de compte
        If nbCompte4 < 1 Then
            ' The tests run in class order 4, 5, 7 and stop at the first empty class, so only one
            ' message is reported: counts 3, 0, 0 give the Compte5 text, not the Compte7 one.
            ' GetObject returns Nothing for a missing key, which would leave sMessage Nothing
            ' instead of empty.
            sMessage = CType(ResManager.GetObject("VerifConfig.Compte4"), String)
            Return Result.Erreur
        End If

        If nbCompte5 < 1 Then
            sMessage = CType(ResManager.GetObject("VerifConfig.Compte5"), String)
            Return Result.Erreur
        End If

        If nbCompte7 < 1 Then
            sMessage = CType(ResManager.GetObject("VerifConfig.Compte7"), String)
            Return Result.Erreur
        End If

        Return Result.OK

    End Function

    ''' <summary>
    '''   Vérifie la liaison avec le plan comptable dans la plan de compte par application.
    ''' </summary>
    Public Shared Function VerifLiaisonCompte() As Result

        ' -1 is the value the overload below reads as "every application". Passing -1 to that
        ' overload directly has the same effect.
        Return VerifLiaisonCompte(-1)

    End Function

    ''' <summary>
    '''   Vérifie la liaison avec le plan comptable dans la plan de compte par application.
    ''' </summary>
    Public Shared Function VerifLiaisonCompte(ByVal Appli As [Global].Appli) As Result
        Dim EtabConfig As TSF_EtabConfig
        Dim DsResult As DataSet
        Dim iNumLiaison As Integer
        Dim strSQL As String
        ' Collects affectation codes, one per application and host type. The list may hold
        ' duplicates. It stays empty when none of the probed applications is active, and the
        ' method then returns OK without running a query.
        Dim IListAppli As New ArrayList
        Dim i As Integer

        ' In the general case five applications are probed in a fixed order.
        ' ListAppliLiaisonCompte skips inactive ones itself, so no activity test is needed here.
        If Appli = -1 Then
            ' Cas général
            '   Vérification de toutes les applications
            ListAppliLiaisonCompte([Global].Appli.Self, IListAppli)
            ListAppliLiaisonCompte([Global].Appli.Cafeteria, IListAppli)
            ListAppliLiaisonCompte([Global].Appli.Photocopie, IListAppli)
            ListAppliLiaisonCompte([Global].Appli.Bail, IListAppli)
            ListAppliLiaisonCompte([Global].Appli.Acces, IListAppli)
        Else
            ' Cas particulier
            '   Vérification d'une application
            ListAppliLiaisonCompte(Appli, IListAppli)
        End If

        Try
            ' Every establishment in Variables.ListEtabConfig is checked against every collected
            ' code, so three establishments and four codes give twelve COUNT queries. The first
            ' pair below the minimum, or the first failed query, returns Erreur at once and later
            ' pairs are not examined. An empty establishment collection yields OK.
            For Each EtabConfig In Variables.ListEtabConfig.Values
                For i = 0 To IListAppli.Count - 1
                    ' A new DataSet per iteration makes Tables("Liaison") below hold only this
                    ' iteration's count.
                    DsResult = New DataSet
                    strSQL = "SELECT COUNT(CptAffect_Id) "
                    strSQL &= "FROM TSC_CptAffect "
                    strSQL &= "WHERE Etab_Id = " & EtabConfig.Etab_Id & " "
                    strSQL &= "AND CptAffect_Application = " & IListAppli(i) & " "

                    If BDD.ExecuteSelect(strSQL, "Liaison", DsResult) = False Then
                        Return Result.Erreur
                    End If
                    ' Example: a code with one TSC_CptAffect row for an establishment gives
                    ' iNumLiaison = 1, and the whole check fails with no message.
                    iNumLiaison = Convert.SiDbNull(DsResult.Tables("Liaison").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

                    ' Par défaut, le nombre de liaison minimum est de 2 pour avoir un compte
                    '                                                           et une valeur d'imputation
                    If iNumLiaison < 2 Then
                        Return Result.Erreur
                    End If

                Next
            Next
        Finally

        End Try

        Return Result.OK

    End Function

    ''' <summary>
    '''   Vérifie si on a au moins une plage horaire en service pour le restaurant
    ''' </summary>
    Public Shared Function VerifPlageHoraire() As Result
        Dim DsResult As New DataSet
        Dim strSQL As String
        Dim iNumPlage As Integer

        ' Counts DroitResto rows flagged in service, across all establishments. One such row
        ' anywhere gives OK; a query failure and a zero count both give Erreur with no message.
        strSQL = "SELECT COUNT(DroitResto_Id) "
        strSQL &= "FROM TSF_DroitResto "
        strSQL &= "WHERE DroitResto_En_Service = True "

        If BDD.ExecuteSelect(strSQL, "Plage", DsResult) = False Then
            Return Result.Erreur
        End If

        iNumPlage = Convert.SiDbNull(DsResult.Tables("Plage").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        If iNumPlage < 1 Then
            Return Result.Erreur
        End If
        Return Result.OK
    End Function

    ''' <summary>
    '''   Vérifie que l'on a défini des tarifs pour toutes les applis activées.
    ''' </summary>
    ''' <param name="sMessage">Message d'erreur</param>
    Public Shared Function VerifTarif(ByRef sMessage As String) As Result

        ' Delegates to the overload below, passing ListAppliTarif as resolved from this class's
        ' scope. Its item values are the application ids to check.
        Return VerifTarif(ListAppliTarif, sMessage)

    End Function

    ''' <summary>
    '''   Vérifie que l'on a défini des tarifs pour toutes les applis activées.
    ''' </summary>
    ''' <param name="sMessage">Message d'erreur</param>
    Public Shared Function VerifTarif(ByVal ListAppliTarif As Infragistics.Win.ValueList, ByRef sMessage As String) As Result
        Dim DsTarifs As DataSet
        ' Starts False and is only ever set to True. It is shared by all applications, so one
        ' uncovered position in any application turns the final result into Avertissement, and the
        ' warning text does not name the application.
        Dim bTarifSansConso As Boolean
        Dim Res As Result
        Dim NbTarif As Integer
        Dim DrTarif, DrPrix As DataRow
        Dim strSQL As String
        Dim Usage As Infragistics.Win.ValueList
        Dim NbCreneau As Integer
        Dim Vliusage, ViCreneau As ValueListItem
        Dim enumAppliTarif As ValueListItemEnumerator
        Dim DsPrix As DataSet
        Dim Creneau() As Boolean
        Dim ResManager As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)
        ' A second resource set whose keys are application values as strings; it is used only to
        ' name the application in the TarifIncomplet message.
        Dim ResManageApp As New ResourceManager("VELRELIA.Ressources.Appli", GetType(Ressources.Ressources).Assembly)
        Dim i As Integer

        ' Starts empty, so a run with no finding returns OK with an empty message.
        sMessage = ""


        ' pour chacune des applis, on verif qu'il y'ait des tarifs
        enumAppliTarif = ListAppliTarif.ValueListItems.GetEnumerator
        ' Applications are processed in list order. An Erreur stops the scan at once, while a
        ' coverage gap is only recorded and the scan goes on to the end.
        Do While enumAppliTarif.MoveNext

            Vliusage = enumAppliTarif.Current
            DsTarifs = New DataSet
            strSQL = "SELECT Tarif_Id "
            strSQL &= "FROM TSC_Tarif "
            ' Vliusage.DataValue serves as the Appli_Id in SQL, as the key into ListAppli and
            ' Liste.ListeUsage, and, as a string, as the resource key for the application name.
            strSQL &= "WHERE Appli_Id = " & Vliusage.DataValue & " "

            If BDD.ExecuteSelect(strSQL, "Tarif", DsTarifs) = False Then
                Return Result.OK
            End If

            ' This is a row count of the selected tariffs, not a COUNT query, so an application
            ' without tariffs gives zero rows.
            NbTarif = DsTarifs.Tables("Tarif").Rows.Count

            If NbTarif < 1 Then
                ' The message joins the TarifIncomplet text, " : " and the application's name from
                ' the Appli resources.
                sMessage = ResManager.GetString("VerifConfig.TarifIncomplet") & " : " & ResManageApp.GetString(CType(Vliusage.DataValue, String))
                Return Result.Erreur
            Else
                ' Contrôle si tous les prix de l'appli sont remplis
                Usage = Liste.ListeUsage(Vliusage.DataValue)
                ' NbCreneau, taken from Appli_Nb_Bornes_Used, is the number of positions that each
                ' tariff and usage pair must cover. Usage lists this application's usage values.
                NbCreneau = ListAppli(Vliusage.DataValue).Appli_Nb_Bornes_Used
                ' Each tariff is checked against each usage with one TSC_Prix query per pair, so
                ' two tariffs and three usages give six queries.
                For Each DrTarif In DsTarifs.Tables("Tarif").Rows
                    For Each ViCreneau In Usage.ValueListItems
                        strSQL = "SELECT Prix_Borne "
                        strSQL &= "FROM TSC_Prix "
                        strSQL &= "WHERE Tarif_Id = " & DrTarif.Item("Tarif_Id") & " "
                        strSQL &= "AND Prix_Usage = " & ViCreneau.DataValue & " "
                        DsPrix = New DataSet
                        If BDD.ExecuteSelect(strSQL, "Prix", DsPrix) = False Then
                            Return Result.Erreur
                        Else
                            ' A pair with no price rows is skipped and does not set the warning
                            ' flag; only pairs with at least one price are checked for coverage.
                            If DsPrix.Tables("Prix").Rows.Count > 0 Then
                                ' Creneau is rebuilt for each pair, so coverage never carries over
                                ' between pairs. With NbCreneau = 0 the array is empty and the
                                ' loops below do nothing.
                                ReDim Creneau(0 To NbCreneau - 1)
                                For Each DrPrix In DsPrix.Tables("Prix").Rows
                                    ' Positions run from 1 to NbCreneau and map to Creneau(i - 1).
                                    ' A position that Convert.IsBitTrue reports as set on two
                                    ' price rows of the same pair returns Erreur with
                                    ' TarifInvalide. For example, rows covering {1, 2} and {2}
                                    ' collide on position 2.
                                    For i = 1 To NbCreneau Step 1
                                        If Convert.IsBitTrue(CType(DrPrix.Item("Prix_Borne"), Integer), i) = True Then
                                            If Creneau(i - 1) = True Then
                                                sMessage = ResManager.GetString("VerifConfig.TarifInvalide")
                                                Return Result.Erreur
                                            End If
                                            Creneau(i - 1) = True
                                        End If
                                    Next
                                Next
                                ' Any position that no row covers sets the warning flag. With
                                ' NbCreneau = 3 and rows covering {1} and {3}, position 2 stays
                                ' False.
                                For i = 0 To NbCreneau - 1 Step 1
                                    If Creneau(i) = False Then
                                        bTarifSansConso = True
                                    End If
                                Next
                            End If
                        End If
                    Next
                Next
            End If

        Loop


        ' The warning is decided only after every application was scanned, so an Erreur found in a
        ' later application still wins over an earlier coverage gap.
        If bTarifSansConso Then
            sMessage = ResManager.GetString("VerifConfig.BorneSansTarif")
            Res = Result.Avertissement
        Else
            Res = Result.OK
        End If

        Return Res

    End Function

    ''' <summary>
    '''   Méthode de recherche des codes étbablissments invalides.
    ''' </summary>
    Public Shared Function VerifCodeEtab() As Result
        Dim DsResult As New DataSet
        Dim NbEtab As Integer

        Dim strSQL As String
        ' Uses PostgreSQL operators: ~ is a regular-expression match and ::int is a cast. An
        ' establishment counts as invalid when its Code_2p5 is not all digits, is NULL, or is all
        ' digits with a value of zero. So 'A12', '0' and '000' are invalid, and '0123' passes
        ' because its value is 123.
        strSQL = "SELECT COUNT(TSF_EtabInfos.EtabInfos_Id) "
        strSQL &= " FROM TSF_EtabInfos "
        strSQL &= "   INNER JOIN TSF_Etab ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id"
        strSQL &= " WHERE (NOT EtabInfos_Code_2p5 ~ '^[0-9]+$'"
        ' NOT applied to a match on NULL yields NULL, not True, so this explicit IS Null test is
        ' what catches a missing code.
        strSQL &= "   OR EtabInfos_Code_2p5 IS Null"
        strSQL &= "   OR (EtabInfos_Code_2p5 ~ '^[0-9]+$' AND EtabInfos_Code_2p5::int = 0))"
        ' Only establishments in Autorisation.GetListEtab are considered; the list is spliced into
        ' the IN clause as text.
        strSQL &= " AND TSF_Etab.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        If BDD.ExecuteSelect(strSQL, "Etab", DsResult) = False Then
            Return Result.Erreur
        End If
        NbEtab = Convert.SiDbNull(DsResult.Tables("Etab").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)
        ' A single invalid establishment is enough for Erreur, and no message identifies it.
        If NbEtab > 0 Then
            Return Result.Erreur
        End If

        Return Result.OK

    End Function

    Public Shared Function VerifRepas() As Result

        ' Erreur comes only when all five meal flags of ConfigGeneral are off; any one enabled
        ' flag gives OK. No query is run.
        If Not (VELRELIA.Global.Variables.ConfigGeneral.Config_Pdj_Use _
                    Or VELRELIA.Global.Variables.ConfigGeneral.Config_Coll_Use _
                    Or VELRELIA.Global.Variables.ConfigGeneral.Config_Dej_Use _
                    Or VELRELIA.Global.Variables.ConfigGeneral.Config_Gout_Use _
                    Or VELRELIA.Global.Variables.ConfigGeneral.Config_Din_Use) Then
            Return Result.Erreur
        End If
        Return Result.OK

    End Function

    Public Shared Function VerifReservations() As Result

        Dim DsResult As DataSet = Nothing
        ' Lists the distinct EleCom values of hosts that meet every reservation precondition but
        ' have no RSV_Reserv row whose Reserv_borne_reserv equals their establishment's
        ' EtabEspaceNum_BorneReserv.
        Dim strSQL As String = " SELECT DISTINCT Hote_EleCom, RSV_Reserv.Reserv_elecom "
        strSQL &= " FROM TSF_Hote H"
        strSQL &= "	INNER JOIN TSF_HoteInfos ON H.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        strSQL &= "	INNER JOIN TSF_Etab ON H.Etab_Id = TSF_Etab.Etab_Id "
        strSQL &= "	INNER JOIN TSF_ExploitSelf ON TSF_Etab.Etab_Id = TSF_ExploitSelf.Etab_Id "
        strSQL &= "	INNER JOIN TSF_HoteProfil ON H.Hote_Id = TSF_HoteProfil.Hote_Id "
        strSQL &= "   INNER JOIN INT_EtabEspaceNum ON H.Etab_Id = INT_EtabEspaceNum.Etab_Id"
        strSQL &= "   INNER JOIN INT_HoteEspaceNum ON H.Hote_Id = INT_HoteEspaceNum.Hote_Id"
        strSQL &= "   LEFT JOIN TSF_Division ON H.Division_Id = TSF_Division.Division_Id"
        ' The LEFT JOIN together with the final Reserv_elecom IS Null filter keeps only hosts
        ' without a matching RSV_Reserv row; a host that has one drops out.
        strSQL &= "   LEFT JOIN RSV_Reserv ON H.Hote_EleCom = RSV_Reserv.Reserv_elecom AND Reserv_borne_reserv = INT_EtabEspaceNum.EtabEspaceNum_BorneReserv "
        strSQL &= " WHERE HoteEspaceNum_AutoriseReserv "
        strSQL &= "   AND (HoteEspaceNum_Login Is Not Null OR HoteEspaceNum_Login <> '')"
        strSQL &= "   AND (HoteEspaceNum_Pwd Is Not Null OR HoteEspaceNum_Pwd <> '')"
        strSQL &= "   AND (EtabEspaceNum_Login Is Not Null OR EtabEspaceNum_Login <> '')"
        strSQL &= "   AND (EtabEspaceNum_Pwd Is Not Null OR EtabEspaceNum_Pwd <> '')"
        ' Blocked, deleted and hidden hosts are excluded. Hosts in a division marked
        ' Division_Sortante are excluded, but hosts with no division are kept.
        strSQL &= "   AND Not Hote_Fiche_Bloque AND Not Hote_Supprime AND Not Hote_Cache"
        strSQL &= " AND ( (H.Division_Id IS NOT Null AND Not TSF_Division.Division_Sortante)"
        strSQL &= "  OR H.Division_Id IS Null)"
        strSQL &= " AND Not Hote_Carte_Pass"
        strSQL &= " AND INT_EtabEspaceNum.EtabEspaceNum_AutoriseReserv "
        strSQL &= " AND RSV_Reserv.Reserv_elecom IS Null "

        If BDD.ExecuteSelect(strSQL, "hote", DsResult) = False Then

            Return Result.Erreur

        End If

        ' Any remaining row means at least one eligible host has no reservation link, which gives
        ' Erreur with no message.
        If DsResult.Tables(0).Rows.Count > 0 Then

            Return Result.Erreur

        End If

        Return Result.OK

    End Function

    ''' <summary>
    '''   Vérifie le nombre de jours ouvres pour chaque établissement.
    ''' </summary>
    Public Shared Function VerifJourOuvre() As Result
        Dim EtabConfig As TSF_EtabConfig

        Try
            ' Reads the cached establishment configuration, not the database. The first
            ' establishment with EtabConfig_J_Ouvres equal to 0 yields Erreur, and an empty
            ' collection yields OK.
            For Each EtabConfig In Variables.ListEtabConfig.Values
                If EtabConfig.EtabConfig_J_Ouvres = 0 Then
                    Return Result.Erreur
                End If
            Next
        Finally

        End Try

        Return Result.OK

    End Function

    ''' <summary>
    '''   Méthode de vérification du plan de compte.
    ''' </summary>
    Public Shared Function VerifELRETRACompte(ByRef sMessage As String) As Result
        ' Same shape as VerifCompte, but classes 4 and 7 are restricted to Appli_Id 11 with
        ' minimums of 4 and 2, while class 5 keeps a minimum of 1.
        Dim DsResult As New DataSet
        Dim nbCompte4 As Integer
        Dim nbCompte5 As Integer
        Dim nbCompte7 As Integer
        Dim ResManager As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)
        Dim strSQL As String

        sMessage = ""

        '	Compte 4
        strSQL = "  SELECT COUNT(Compte_Id) "
        strSQL &= " FROM TSC_Compte "
        strSQL &= " WHERE Compte_Cpt_Affect LIKE '4%' "
        ' The literal 11 is concatenated into the SQL, producing the condition Appli_Id = 11.
        strSQL &= "   AND Appli_Id = " & 11

        If BDD.ExecuteSelect(strSQL, "Compte4ELRETRA", DsResult) = False Then
            Return Result.Erreur
        End If

        ' Compte 5
        strSQL = "  SELECT COUNT(Compte_Id) "
        strSQL &= " FROM TSC_Compte "
        ' This count has no Appli_Id condition, so class-5 accounts of every application, and
        ' unassigned ones, all count toward the minimum.
        strSQL &= " WHERE Compte_Cpt_Affect LIKE '5%' "

        If BDD.ExecuteSelect(strSQL, "Compte5", DsResult) = False Then
            Return Result.Erreur
        End If

        ' Compte 7
        strSQL = "  SELECT COUNT(Compte_Id) "
        strSQL &= " FROM TSC_Compte "
        strSQL &= " WHERE Compte_Cpt_Affect LIKE '7%' "
        strSQL &= "   AND Appli_Id = " & 11

        If BDD.ExecuteSelect(strSQL, "Compte7ELRETRA", DsResult) = False Then
            Return Result.Erreur
        End If

        ' Récupération des informations
        nbCompte4 = Convert.SiDbNull(DsResult.Tables("Compte4ELRETRA").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)
        nbCompte5 = Convert.SiDbNull(DsResult.Tables("Compte5").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)
        nbCompte7 = Convert.SiDbNull(DsResult.Tables("Compte7ELRETRA").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        ' Test de la validité du plan de compte
        If nbCompte4 < 4 Then
            ' Example: three class-4 accounts for application 11 fail here with the Compte4ELRETRA
            ' message even when classes 5 and 7 are complete, because the tests stop at the first
            ' failure.
            sMessage = CType(ResManager.GetObject("VerifConfig.Compte4ELRETRA"), String)
            Return Result.Erreur
        End If

        If nbCompte5 < 1 Then
            sMessage = CType(ResManager.GetObject("VerifConfig.Compte5"), String)
            Return Result.Erreur
        End If

        If nbCompte7 < 2 Then
            ' A single class-7 account gives a count of 1, which is below 2, so the Compte7ELRETRA
            ' message is returned.
            sMessage = CType(ResManager.GetObject("VerifConfig.Compte7ELRETRA"), String)
            Return Result.Erreur
        End If

        Return Result.OK

    End Function

    ''' <summary>
    '''   Méthode de vérification qu'il y a au moins un type d'avance.
    ''' </summary>
    Public Shared Function VerifELRETRATypeAvance() As Result
        Dim DsResult As New DataSet
        Dim iNbTypeAvance As Integer

        Dim strSQL As String
        ' Only the presence of at least one ELRETRA_TypeAvance row matters, and no message is set
        ' on failure.
        strSQL = "  SELECT COUNT(TypeAvance_Id) "
        strSQL &= " FROM ELRETRA_TypeAvance "
        If BDD.ExecuteSelect(strSQL, "TypeAvance", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbTypeAvance = Convert.SiDbNull(DsResult.Tables("TypeAvance").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        If iNbTypeAvance > 0 Then
            Return Result.OK
        Else
            Return Result.Erreur
        End If

    End Function

    ''' <summary>
    '''   Méthode de vérification qu'il y a au moins une source.
    ''' </summary>
    Public Shared Function VerifELRETRASource() As Result
        Dim DsResult As New DataSet
        Dim iNbSource As Integer

        Dim strSQL As String
        ' Same rule for ELRETRA_Source: one row anywhere gives OK.
        strSQL = "  SELECT COUNT(Source_Id) "
        strSQL &= " FROM ELRETRA_Source "
        If BDD.ExecuteSelect(strSQL, "Source", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbSource = Convert.SiDbNull(DsResult.Tables("Source").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        If iNbSource > 0 Then
            Return Result.OK
        Else
            Return Result.Erreur
        End If

    End Function

    ''' <summary>
    '''   Méthode de vérification que chaque établissement a une config ELRETRA.
    ''' </summary>
    Public Shared Function VerifELRETRAEtab() As Result
        Dim DsResult As New DataSet
        Dim iNbEtab As Integer

        Dim strSQL As String
        strSQL = "  SELECT COUNT(TSF_Etab.Etab_Id) "
        strSQL &= " FROM TSF_Etab "
        ' Every authorized establishment must have a ELRETRA_EtabConfig row.
        strSQL &= " WHERE TSF_Etab.Etab_Id NOT IN (SELECT ELRETRA_EtabConfig.Etab_Id FROM ELRETRA_EtabConfig) "
        strSQL &= " AND TSF_Etab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

        If BDD.ExecuteSelect(strSQL, "Etab", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbEtab = Convert.SiDbNull(DsResult.Tables("Etab").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        ' Zero means every establishment in Autorisation.GetListEtab has a configuration row; any
        ' positive count gives Erreur with no message.
        If iNbEtab > 0 Then
            Return Result.Erreur
        Else
            Return Result.OK
        End If

    End Function


    ''' <summary>
    '''   Méthode de recherche si tous les niveaux sont paramétrés dans les divisions.
    ''' </summary>
    Public Shared Function VerifELRETRANiveau(ByRef sMessage As String) As Result
        Dim DsResult As New DataSet
        Dim strSQL As String
        Dim ResManager As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)

        sMessage = ""

        ' The first query asks whether at least one non-outgoing division of the authorized
        ' establishments has a Niveau_Id other than 10. If none does, the result is Erreur with
        ' the Niveau message and the second query is never run.
        strSQL = "  SELECT COUNT(Division_Id) "
        strSQL &= " FROM TSF_Division "
        strSQL &= " WHERE Division_Sortante = False "
        strSQL &= "   AND Niveau_Id <> 10 " ' ie pas A déterminer
        strSQL &= "   AND Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        If BDD.ExecuteSelect(strSQL, "DivAvecNiv", DsResult) = False Then
            Return Result.Erreur
        End If

        ' The count is compared as an Object through late binding.
        If DsResult.Tables("DivAvecNiv").Rows(0).Item(0) > 0 Then

            ' The second query finds non-outgoing divisions still at level 10 that contain at
            ' least one active host. An empty division left at 10 does not raise the warning.
            strSQL = "  SELECT Division_Id "
            strSQL &= " FROM TSF_Division "
            strSQL &= " WHERE Division_Sortante = False "
            strSQL &= "   AND Niveau_Id = 10 " ' ie A déterminer
            strSQL &= "   AND Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            strSQL &= "   AND EXISTS ("
            strSQL &= "                SELECT Hote_Id "
            strSQL &= "                FROM TSF_Hote "
            strSQL &= "                WHERE TSF_Hote.Division_Id = TSF_Division.Division_Id "
            ' Concatenating the Boolean False produces the text False, which PostgreSQL reads as a
            ' boolean literal.
            strSQL &= "                  AND TSF_Hote.Hote_Carte_Pass = " & False
            strSQL &= "                  AND TSF_Hote.Hote_Supprime = " & False
            strSQL &= "                  AND TSF_Hote.Hote_Cache = " & False
            strSQL &= "                  AND TSF_Hote.Hote_Fiche_Bloque = " & False
            strSQL &= "              ) "
            If BDD.ExecuteSelect(strSQL, "DivSansNiv", DsResult) = False Then
                Return Result.Erreur
            End If

            ' The result is Avertissement, not Erreur: some levels exist, but divisions in use
            ' still lack one.
            If DsResult.Tables("DivSansNiv").Rows.Count > 0 Then
                sMessage = CType(ResManager.GetObject("VerifConfig.NiveauIncomplet"), String)
                Return Result.Avertissement
            Else
                Return Result.OK
            End If

        Else
            sMessage = CType(ResManager.GetObject("VerifConfig.Niveau"), String)
            Return Result.Erreur
        End If

    End Function

    ''' <summary>
    '''   Méthode de vérification des périodes ELRETRA et de la période courante.
    ''' </summary>
    Public Shared Function VerifELRETRAPeriode(ByRef sMessage As String) As Result
        Dim DsResult As New DataSet
        Dim iNbPeriode As Integer
        Dim strSQL As String
        Dim ResManager As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)

        sMessage = ""

        ' Counts every period of application 11; no period at all gives Erreur with the Periode
        ' message.
        strSQL = "  SELECT COUNT(Periode_Id) "
        strSQL &= " FROM TSC_Periode "
        strSQL &= " WHERE Appli_Id = " & 11
        If BDD.ExecuteSelect(strSQL, "Periode", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbPeriode = Convert.SiDbNull(DsResult.Tables("Periode").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        ' Contrôle si au moins la période courante est définie
        If iNbPeriode > 0 Then

            strSQL = "  SELECT Periode_Id "
            strSQL &= " FROM TSC_Periode "
            strSQL &= " WHERE Appli_Id = " & 11
            ' A current period must lie strictly around the value that Convert.ToDateBDD produces
            ' from Now: Periode_Debut below it and Periode_Fin above it. A period whose bounds
            ' equal that value is not matched.
            strSQL &= "   AND Periode_Debut < " & Convert.ToDateBDD(Now.ToString())
            strSQL &= "   AND Periode_Fin   > " & Convert.ToDateBDD(Now.ToString())
            If BDD.ExecuteSelect(strSQL, "PeriodeCourante", DsResult) = False Then
                Return Result.Erreur
            End If

            ' Periods exist but none is current, which gives Avertissement with the
            ' PeriodeCourante message.
            If DsResult.Tables("PeriodeCourante").Rows.Count = 0 Then
                sMessage = CType(ResManager.GetObject("VerifConfig.PeriodeCourante"), String)
                Return Result.Avertissement
            Else

                Return Result.OK
            End If

        Else
            sMessage = CType(ResManager.GetObject("VerifConfig.Periode"), String)
            Return Result.Erreur
        End If

    End Function

    ''' <summary>
    '''   Méthode de vérification que des Bourses sont paramétrés pour la période courante.
    ''' </summary>
    Public Shared Function VerifELRETRABourse(ByRef sMessage As String) As Result
        Dim DsResult As New DataSet
        Dim iNbBourse, iNbPeriode As Integer

        Dim strSQL As String
        Dim ResManager As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)

        sMessage = ""

        ' Contrôle si il y'a au moins une bourse paramétrée
        strSQL = "  SELECT COUNT(Bourse_Id) "
        ' Both counts are taken before any decision. If either is zero, the result is Erreur with
        ' the Bourse message, even when only the periods are missing.
        strSQL &= " FROM ELRETRA_Bourse "
        If BDD.ExecuteSelect(strSQL, "Bourse", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbBourse = Convert.SiDbNull(DsResult.Tables("Bourse").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        ' Contrôle si il y'a au moins une période paramétrée
        strSQL = "  SELECT COUNT(Periode_Id) "
        strSQL &= " FROM TSC_Periode "
        strSQL &= " WHERE Appli_Id = " & 11
        If BDD.ExecuteSelect(strSQL, "Periode", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbPeriode = Convert.SiDbNull(DsResult.Tables("Periode").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)


        If iNbBourse > 0 AndAlso iNbPeriode > 0 Then

            ' si il y a une période courante, contrôle si toutes les bourses 
            ' ont été affectées sur cette période courante
            strSQL = "  SELECT Periode_Id "
            strSQL &= " FROM TSC_Periode "
            strSQL &= " WHERE Appli_Id = " & 11
            strSQL &= "   AND Periode_Debut < " & Convert.ToDateBDD(Now.ToString())
            strSQL &= "   AND Periode_Fin   > " & Convert.ToDateBDD(Now.ToString())
            If BDD.ExecuteSelect(strSQL, "PeriodeCourante", DsResult) = False Then
                Return Result.Erreur
            End If

            ' Without a current period the check returns OK and does not look at the scholarship
            ' links.
            If DsResult.Tables("PeriodeCourante").Rows.Count > 0 Then

                Dim iPeriodeId As Integer = -1

                ' When several periods are current, only the first returned row's Periode_Id is
                ' checked.
                iPeriodeId = DsResult.Tables("PeriodeCourante").Rows(0).Item(0)

                strSQL = "  SELECT COUNT(Bourse_Id) "
                strSQL &= " FROM ELRETRA_Bourse "
                ' Counts scholarships not linked to the current period through
                ' ELRETRA_BoursePeriode. Five scholarships with four linked give 1, which triggers
                ' the BoursePeriode warning.
                strSQL &= " WHERE Bourse_Id NOT IN ( SELECT ELRETRA_BoursePeriode.Bourse_Id FROM ELRETRA_BoursePeriode WHERE Periode_Id = " & iPeriodeId & " ) "

                If BDD.ExecuteSelect(strSQL, "BoursePeriode", DsResult) = False Then
                    Return Result.Erreur
                End If
                Dim iNbBoursesNonConcerne As Integer = Convert.SiDbNull(DsResult.Tables("BoursePeriode").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

                If iNbBoursesNonConcerne > 0 Then
                    sMessage = CType(ResManager.GetObject("VerifConfig.BoursePeriode"), String)
                    Return Result.Avertissement
                Else
                    Return Result.OK
                End If

            Else
                ' pas de période courante -> pas de bourse le bon.
                Return Result.OK
            End If

        Else
            sMessage = CType(ResManager.GetObject("VerifConfig.Bourse"), String)
            Return Result.Erreur
        End If


    End Function
    ''' <summary>
    '''   Méthode de vérification que des Aides sont paramétrés pour la période courante.
    ''' </summary>
    Public Shared Function VerifELRETRAAide(ByRef sMessage As String) As Result
        Dim DsResult As New DataSet
        Dim iNbSubvention, iNbPeriode As Integer

        Dim strSQL As String
        Dim ResManager As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)

        sMessage = ""

        ' Contrôle si il y'a au moins une aide paramétrée
        strSQL = "  SELECT COUNT(Subvention_Id) "
        ' Mirrors VerifELRETRABourse for aids, then adds two checks on variable aids. The first
        ' warning found is returned and the later checks are skipped.
        strSQL &= " FROM ELRETRA_Subvention "
        If BDD.ExecuteSelect(strSQL, "Subvention", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbSubvention = Convert.SiDbNull(DsResult.Tables("Subvention").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        ' Contrôle si il y'a au moins une période paramétrée
        strSQL = "  SELECT COUNT(Periode_Id) "
        strSQL &= " FROM TSC_Periode "
        strSQL &= " WHERE Appli_Id = " & 11
        If BDD.ExecuteSelect(strSQL, "Periode", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbPeriode = Convert.SiDbNull(DsResult.Tables("Periode").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)


        ' Erreur with the Aide message when there is no aid or no period of application 11.
        If iNbSubvention > 0 AndAlso iNbPeriode > 0 Then

            ' si il y a une période courante, contrôle si toutes les aides 
            ' ont été affectées sur cette période courante
            strSQL = "  SELECT Periode_Id "
            strSQL &= " FROM TSC_Periode "
            strSQL &= " WHERE Appli_Id = " & 11
            strSQL &= "   AND Periode_Debut < " & Convert.ToDateBDD(Now.ToString())
            strSQL &= "   AND Periode_Fin   > " & Convert.ToDateBDD(Now.ToString())
            If BDD.ExecuteSelect(strSQL, "PeriodeCourante", DsResult) = False Then
                Return Result.Erreur
            End If

            If DsResult.Tables("PeriodeCourante").Rows.Count > 0 Then

                Dim iPeriodeId As Integer = -1

                iPeriodeId = DsResult.Tables("PeriodeCourante").Rows(0).Item(0)

                strSQL = "  SELECT COUNT(Subvention_Id) "
                strSQL &= " FROM ELRETRA_Subvention "
                strSQL &= " WHERE Subvention_Id NOT IN ( SELECT ELRETRA_SubventionPeriode.Subvention_Id FROM ELRETRA_SubventionPeriode WHERE Periode_Id = " & iPeriodeId & " ) "

                If BDD.ExecuteSelect(strSQL, "SubventionPeriode", DsResult) = False Then
                    Return Result.Erreur
                End If
                Dim iNbAidesNonConcerne As Integer = Convert.SiDbNull(DsResult.Tables("SubventionPeriode").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

                ' Aids missing from ELRETRA_SubventionPeriode for the current period stop the
                ' check here with AidePeriode, before the variable-aid checks.
                If iNbAidesNonConcerne > 0 Then
                    sMessage = CType(ResManager.GetObject("VerifConfig.AidePeriode"), String)
                    Return Result.Avertissement
                End If


                ' Contrôle si toutes les aides variables périodisées ont défini
                ' leurs tranches pour la période courante
                strSQL = "  SELECT ELRETRA_Subvention.SubventionVar_Id "
                ' The INNER JOIN drops aids with no matching SubventionVar row. Each remaining aid
                ' whose SubventionVar_Id has no tranche in the current period yields one row, and
                ' any row triggers the AideVarTranchePeriode warning.
                strSQL &= " FROM ELRETRA_Subvention "
                strSQL &= "   INNER JOIN ELRETRA_SubventionVar ON ELRETRA_SubventionVar.SubventionVar_Id = ELRETRA_Subvention.SubventionVar_Id "
                strSQL &= " WHERE ELRETRA_Subvention.SubventionVar_Id NOT IN ( SELECT DISTINCT ELRETRA_SubventionVarTranche.SubventionVar_Id "
                strSQL &= "                                                FROM ELRETRA_SubventionVarTranche "
                strSQL &= "                                                WHERE ELRETRA_SubventionVarTranche.Periode_Id = " & iPeriodeId & " ) "

                If BDD.ExecuteSelect(strSQL, "SubventionVarTranche", DsResult) = False Then
                    Return Result.Erreur
                End If
                If DsResult.Tables("SubventionVarTranche").Rows.Count > 0 Then
                    sMessage = CType(ResManager.GetObject("VerifConfig.AideVarTranchePeriode"), String)
                    Return Result.Avertissement
                End If


                ' Contrôle si on a affecté un barême sur toutes les aides variables 
                ' périodisées pour la période courante
                strSQL = "  SELECT ELRETRA_SubventionVarTranche.SubventionVar_Id "
                ' Reached only when every variable aid has tranches for the current period. One
                ' returned tranche is enough for the BaremePeriode warning.
                strSQL &= " FROM ELRETRA_SubventionVarTranche "
                strSQL &= "   INNER JOIN TSC_Bareme ON ELRETRA_SubventionVarTranche.Bareme_Id = TSC_Bareme.Bareme_Id "
                strSQL &= " WHERE ELRETRA_SubventionVarTranche.Periode_Id = " & iPeriodeId
                ' Each tranche's scale must also be linked to the current period through
                ' ELRETRA_BaremePeriode.
                strSQL &= "   AND TSC_Bareme.Bareme_Id NOT IN ( SELECT Bareme_Id "
                strSQL &= "                                     FROM ELRETRA_BaremePeriode "
                strSQL &= "                                     WHERE Periode_Id = " & iPeriodeId & " ) "

                If BDD.ExecuteSelect(strSQL, "BaremePeriode", DsResult) = False Then
                    Return Result.Erreur
                End If
                If DsResult.Tables("BaremePeriode").Rows.Count > 0 Then
                    sMessage = CType(ResManager.GetObject("VerifConfig.BaremePeriode"), String)
                    Return Result.Avertissement
                End If

                ' OK only when all three link checks found nothing for the current period.
                Return Result.OK
            Else
                ' pas de période courante -> pas d'aides le bon.
                Return Result.OK
            End If

        Else
            sMessage = CType(ResManager.GetObject("VerifConfig.Aide"), String)
            Return Result.Erreur
        End If

    End Function

    ''' <summary>
    '''   Méthode de vérification des forfaits pour ELRETRA
    ''' </summary>
    Public Shared Function VerifELRETRAForfait(ByRef sMessage As String) As Result
        Dim DsResult As New DataSet
        Dim iNbForfait As Integer
        Dim strSQL As String
        Dim ResManager As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)

        sMessage = ""

        ' Counts active hosts of the authorized establishments with Hote_Mode 1 or 2 and
        ' Hote_Elecom 0. The WHERE clause tests Division_Sortante on the LEFT JOINed division,
        ' which is NULL for a host without a division, so such hosts are not counted.
        strSQL = "  SELECT COUNT(TSF_Hote.Hote_Id) "
        strSQL &= " FROM TSF_Hote "
        strSQL &= "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        strSQL &= " WHERE TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        strSQL &= "   AND TSF_Hote.Hote_Mode IN (" & 1 & ", " & 2 & ")"
        strSQL &= "	  AND TSF_Hote.Hote_Elecom IN ( " & 0
        strSQL &= "	                              ) "
        strSQL &= "   AND TSF_Hote.Hote_Carte_Pass = " & False
        strSQL &= "   AND TSF_Hote.Hote_Supprime = " & False
        strSQL &= "   AND TSF_Hote.Hote_Cache = " & False
        strSQL &= "   AND TSF_Hote.Hote_Fiche_Bloque = " & False
        strSQL &= "   AND TSF_Division.Division_Sortante = " & False
        If BDD.ExecuteSelect(strSQL, "HotesAuForfait", DsResult) = False Then
            Return Result.Erreur
        End If

        ' Contrôle des hôtes au forfait, si il n'y en a pas on sort car ça ne sert à rien là.
        If DsResult.Tables("HotesAuForfait").Rows.Count = 0 OrElse DsResult.Tables("HotesAuForfait").Rows(0).Item(0) = 0 Then
            ' An empty result table and a zero count both end the check with OK and no message;
            ' the count is compared late-bound as an Object.
            Return Result.OK
        End If

        ' Forfaits are counted over the authorized establishments; none gives Erreur with the
        ' Forfait message.
        strSQL = "  SELECT COUNT(Forfait_Id) "
        strSQL &= " FROM ELRETRA_Forfait "
        strSQL &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        If BDD.ExecuteSelect(strSQL, "Forfait", DsResult) = False Then
            Return Result.Erreur
        End If
        iNbForfait = Convert.SiDbNull(DsResult.Tables("Forfait").Rows(0).Item(0), Convert.RetourDbNull.RetourZERO)

        If iNbForfait > 0 Then

            ' Lists periods of the current calendar year, matched by comparing AnneeCivile_Lib
            ' with Now.Year as text, that no forfait of the authorized establishments refers to.
            ' There is no Appli_Id condition, so periods of every application for that year are
            ' included. Example: periods A, B and C with forfaits on A and C leave B, which
            ' triggers the ForfaitAnneeCivileCourante warning.
            strSQL = "  SELECT TSC_Periode.Periode_Id "
            strSQL &= " FROM TSC_Periode "
            strSQL &= "   INNER JOIN TSC_AnneeCivile ON TSC_AnneeCivile.AnneeCivile_Id = TSC_Periode.AnneeCivile_Id "
            strSQL &= " WHERE TSC_AnneeCivile.AnneeCivile_Lib = " & Convert.ToTxtBDD(Now.Year)
            strSQL &= "   AND TSC_Periode.Periode_Id NOT IN ("
            strSQL &= "                    SELECT ELRETRA_Forfait.Periode_Id "
            strSQL &= "                    FROM ELRETRA_Forfait "
            strSQL &= "                    WHERE ELRETRA_Forfait.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            strSQL &= "                                     ) "

            If BDD.ExecuteSelect(strSQL, "PeriodeSansForfait", DsResult) = False Then
                Return Result.Erreur
            End If
            If DsResult.Tables("PeriodeSansForfait").Rows.Count > 0 Then
                sMessage = CType(ResManager.GetObject("VerifConfig.ForfaitAnneeCivileCourante"), String)
                Return Result.Avertissement
            Else
                Return Result.OK
            End If

        Else
            sMessage = CType(ResManager.GetObject("VerifConfig.Forfait"), String)
            Return Result.Erreur
        End If

    End Function

    ''' <summary>
    ''' Appends the affectation codes to check for one application to lstApplication, and adds
    ''' nothing when ListAppli marks that application inactive.
    ''' </summary>
    Private Shared Sub ListAppliLiaisonCompte(ByVal Appli As [Global].Appli, ByRef lstApplication As ArrayList)

        If ListAppli(Appli).IsActivate Then

            ' For Acces, codes are added only when the UseAccesPeage parameter converts to True;
            ' otherwise the sub exits with nothing added.
            If Appli = [Global].Appli.Acces Then
                ' Contrôle s'il y a un paramètrage d'une ventilation à un compte pour la log du poste
                If Not CBool(ListParametre.Item("UseAccesPeage").Parametre_Valeur) Then
                    Exit Sub
                End If

            ElseIf Appli = [Global].Appli.Bail Then
                ' Bail contributes a single fixed code, CompteAffecte.Bail, instead of one code
                ' per host type.
                lstApplication.Add(CompteAffecte.Bail)
                Exit Sub
            End If

            ' The other applications, and Acces when enabled, get one code per host type from
            ' Data.GetCompteAffect. Eleve, Commensal and Jetable are always added, and Stagiaire
            ' only when UseStagiaire is set, so Self gives four codes with that parameter and
            ' three without it.
            lstApplication.Add(Data.GetCompteAffect(Appli, TypeHote.Eleve))

            lstApplication.Add(Data.GetCompteAffect(Appli, TypeHote.Commensal))

            lstApplication.Add(Data.GetCompteAffect(Appli, TypeHote.Jetable))

            ' Parametre_Valeur is used directly as the condition through implicit conversion to
            ' Boolean, unlike the explicit CBool used for UseAccesPeage.
            If ListParametre.Item("UseStagiaire").Parametre_Valeur Then
                lstApplication.Add(Data.GetCompteAffect(Appli, TypeHote.Stagiaire))
            End If

        End If

    End Sub
End Class
