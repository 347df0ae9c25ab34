' Loads one establishment's collectivity configuration from COL_EtabConfig and provides shared
' lookups for scales and for the establishments linked to a specificity. The constructor stores
' the id and then runs the query, so the URL, login and password fields are filled as soon as the
' object exists. Each query is built as an SQL string and run through Variables.BDD.ExecuteSelect.
' A failed query throws with the database error message.
Imports VELRELIA.Conversion.Convert
Public Class Collectivite

    Protected iEtab_Id As Integer = -1
    Protected sUrl As String = ""
    Protected sLogin As String = ""
    Protected sPwd As String = ""

    Public Sub New(ByVal Etab_Id As Integer, ByVal specificite As CollectiviteSpecificite)

        Me.iEtab_Id = Etab_Id
        GetEtabConfig(specificite)

    End Sub

#Region " Méthodes privées "

    Private Sub GetEtabConfig(ByVal specificite As CollectiviteSpecificite)

        Dim ds As New DataSet
        Dim sSQL As String


        'Recherche des parmètres de config d'une école en particulier
        sSQL = "  SELECT * "
        sSQL += " FROM COL_EtabConfig "
        ' The default id of -1, or any id of zero or below, widens the search to every
        ' establishment returned by Autorisation.GetListEtab.
        If Me.iEtab_Id > 0 Then
            sSQL += " WHERE Etab_Id = " & iEtab_Id
        Else
            sSQL += " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        sSQL += "   AND EtabConfig_Collectivite = " & specificite
        sSQL += " ORDER BY Etab_Id "

        ' Only row 0 is read, which is the lowest Etab_Id because of the ORDER BY. An empty result
        ' makes Rows(0) raise an exception instead of keeping the default empty strings.
        If Not Variables.BDD.ExecuteSelect(sSQL, "EtabConfig", ds, False) Then _
            Throw New Exception(Variables.BDD.ErrorMessage)

        'Recuperation des param de config 
        Me.sUrl = ds.Tables("EtabConfig").Rows(0).Item("EtabConfig_Url")
        Me.sLogin = ds.Tables("EtabConfig").Rows(0).Item("EtabConfig_Login")
        Me.sPwd = ds.Tables("EtabConfig").Rows(0).Item("EtabConfig_Pwd")

    End Sub

#End Region


    Public Shared Function GetBaremeId(ByVal libelleRecherche As String, ByRef Bareme_Lib As String, ByRef QF As Integer, ByRef TarifSelf As Integer) As Integer

        Dim ds As New DataSet
        Dim sSQL As String


        sSQL = "  SELECT TSC_Bareme.Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant, COALESCE(Tarif_Id, -1) AS Tarif_Id "
        sSQL += " FROM TSC_Bareme "
        ' The LEFT JOIN keeps scales that have no tariff link, and COALESCE turns their missing
        ' Tarif_Id into -1.
        sSQL += "   LEFT JOIN COL_IdfBaremeTarif ON COL_IdfBaremeTarif.Bareme_Id = TSC_Bareme.Bareme_Id "
        ' ILIKE matches case-insensitively, so several rows can match; only the first is used.
        sSQL += " WHERE Bareme_Lib ILIKE " & ToTxtBDD(libelleRecherche)

        If Not Variables.BDD.ExecuteSelect(sSQL, "Bareme", ds, False) Then _
            Throw New Exception(Variables.BDD.ErrorMessage)

        'Si le tableau n'existe pas dans BAREME
        If ds.Tables("Bareme").Rows.Count = 0 Then
            ' When nothing is found, the outputs are reset and -1 is returned. TarifSelf = -1 then
            ' looks the same as a found scale without a tariff.
            Bareme_Lib = ""
            QF = 0
            TarifSelf = -1
            Return -1
        End If

        'Recuperation des info
        Bareme_Lib = ds.Tables("Bareme").Rows(0).Item("Bareme_Lib")
        QF = ds.Tables("Bareme").Rows(0).Item("Bareme_Plafond_1_Enfant")
        TarifSelf = ds.Tables("Bareme").Rows(0).Item("Tarif_Id")

        Return ds.Tables("Bareme").Rows(0).Item("Bareme_Id")

    End Function

    Public Shared Function GetListeEtabConcernes(specificite As CollectiviteSpecificite) As String

        Dim ds As New DataSet
        Dim sSQL As String


        sSQL = "  SELECT GROUP_CONCAT(Etab_Id::text) "
        sSQL += " FROM COL_EtabConfig "
        sSQL += " WHERE EtabConfig_Collectivite = " & specificite

        If Not Variables.BDD.ExecuteSelect(sSQL, "ListeEtabConcernes", ds, False) Then _
            Throw New Exception(Variables.BDD.ErrorMessage)

        ' The aggregate always yields a single row; a NULL from no matches becomes an empty
        ' string.
        Return SiDbNull(ds.Tables("ListeEtabConcernes").Rows(0).Item(0), RetourDbNull.ChaineVide)

    End Function

    Public Shared Function IsEtabConcerne(ByVal Etab_Id As Integer, specificite As CollectiviteSpecificite) As Boolean

        Dim ds As New DataSet
        Dim sSQL As String

        'Verification de la presence d'une collectivite sur le rne

        sSQL = "  SELECT Etab_Id "
        sSQL += " FROM COL_EtabConfig "
        sSQL += " WHERE EtabConfig_Collectivite = " & specificite
        sSQL += "   AND Etab_Id = " & Etab_Id

        If Not Variables.BDD.ExecuteSelect(sSQL, "IsEtabConcerne", ds) Then _
            Throw New Exception(Variables.BDD.ErrorMessage)

        Return (ds.Tables("IsEtabConcerne").Rows.Count > 0)
    End Function

    Public Shared Function IsSpecificiteUtilisee(specificite As CollectiviteSpecificite) As Boolean
        If specificite = CollectiviteSpecificite.Alsace Then
            ' The parameter is a bit mask where specificity n uses bit 2^(n-1). For example, a
            ' value of 6 (binary 110) enables specificities 2 and 3.
            Return (CInt(Variables.ListParametre("Collectivite").Parametre_Valeur) And 2 ^ (specificite - 1)) > 0
        Else
            ' Specificities other than Alsace also require application 34 to be active.
            Return Variables.ListAppli(34).IsActivate() AndAlso (CInt(Variables.ListParametre("Collectivite").Parametre_Valeur) And 2 ^ (specificite - 1)) > 0
        End If

    End Function


End Class
