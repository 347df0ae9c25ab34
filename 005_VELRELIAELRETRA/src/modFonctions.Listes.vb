Imports Infragistics.Win

' Les listes de valeurs (grilles et listes déroulantes) et les petites fonctions que les fenêtres
' des Droits Constatés appellent dans modFonctions.
Partial Module modFonctions

    ''' <summary>
    ''' Message d'erreur d'un traitement ; sans texte, celui de la dernière erreur de la base.
    ''' </summary>
    Public Sub Erreur(ByVal Message As String)
        If Message = "" Then Message = BDD.ErrorMessage
        msgBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Fichiers RTF modèles des documents de l'aide variable (EditionDir\numéro.rtf).
    ''' </summary>
    Public ReadOnly Lst_SubventionVarDocumentOfficiel As Integer = Edition.ELRETRA.DocumentOfficielCalbevia
    Public ReadOnly Lst_SubventionVarReversementSolidaire As Integer = Edition.ELRETRA.ReversementSolidaire

    Public Function ListSource() As ValueList
        Return RempliValueList("SELECT Source_Id, Source_Lib FROM ELRETRA_Source ORDER BY Source_Lib", "Source_Id", "Source_Lib")
    End Function

    Public Function ListTypeAvance() As ValueList
        Return RempliValueList("SELECT TypeAvance_Id, TypeAvance_Lib FROM ELRETRA_TypeAvance ORDER BY TypeAvance_Num", "TypeAvance_Id", "TypeAvance_Lib")
    End Function

    ''' <summary>
    ''' Les comptes des établissements de l'utilisateur, "libellé - compte".
    ''' </summary>
    Private Function ListCompteEtab() As ValueList
        Dim sql As String = "  SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Lib "
        sql &= " FROM TSC_Compte "
        sql &= " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id FROM TSC_CompteEtab "
        sql &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        sql &= "                 AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ")) "
        sql &= " ORDER BY Compte_Cpt_Affect "
        Return RempliValueList(sql, "Compte_Id", "Lib")
    End Function

    Public Function ListCompteHebergement() As ValueList
        Return ListCompteEtab()
    End Function

    Public Function ListCompteCreance() As ValueList
        Return ListCompteEtab()
    End Function

    Public Function ListCompteCreancePassee() As ValueList
        Return ListCompteEtab()
    End Function

    Public Function ListCompteContentieux() As ValueList
        Return ListCompteEtab()
    End Function

    Public Function ListCompteSource() As ValueList
        Return ListCompteEtab()
    End Function

    Public Function ListCompteTypeAvance() As ValueList
        Return ListCompteEtab()
    End Function

    Public Function ListEtab() As ValueList
        Return RempliValueList("SELECT Etab_Id, Etab_Nom FROM TSF_Etab WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") ORDER BY Etab_Nom", "Etab_Id", "Etab_Nom")
    End Function

    Public Function ListPeriode() As ValueList
        Return RempliValueList("SELECT Periode_Id, Periode_Lib FROM TSC_Periode WHERE Appli_Id = " & TypeAppli.ELRETRA & " ORDER BY Periode_Debut", "Periode_Id", "Periode_Lib")
    End Function

    Public Function ListBareme() As ValueList
        Return RempliValueList("SELECT Bareme_Id, Bareme_Lib FROM TSC_Bareme ORDER BY Bareme_Lib", "Bareme_Id", "Bareme_Lib")
    End Function

    ''' <summary>
    ''' Les aides variables ; AvecVide ajoute en tête l'absence d'aide variable (-1).
    ''' </summary>
    Public Function ListSubventionVar(ByVal AvecVide As Boolean) As ValueList
        Dim lst As ValueList = RempliValueList("SELECT SubventionVar_Id, SubventionVar_Lib FROM ELRETRA_SubventionVar ORDER BY SubventionVar_Lib", "SubventionVar_Id", "SubventionVar_Lib")
        If AvecVide AndAlso lst IsNot Nothing Then lst.ValueListItems.Insert(0, -1, "")
        Return lst
    End Function

    ''' <summary>
    ''' Une période d'un même établissement ne se constate que par un utilisateur à la fois
    ''' (ELRETRA_ConstatEnCours, que la liste des blocages permet de lever).
    ''' </summary>
    Public Function BloquerConstatEnCours(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Boolean
        Dim ds As New DataSet
        If Not BDD.ExecuteSelectParam("SELECT ConstatEnCours_User, ConstatEnCours_Pc, ConstatEnCours_Date FROM ELRETRA_ConstatEnCours WHERE Periode_Id = @p0 AND Etab_Id = @p1", "ConstatEnCours", ds, Periode_Id, Etab_Id) Then
            Erreur("")
            Return False
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            Dim r As DataRow = ds.Tables(0).Rows(0)
            msgBox.Show("Une constatation de cette période est en cours par " & r("ConstatEnCours_User") & " sur le poste " & r("ConstatEnCours_Pc") & " depuis le " & r("ConstatEnCours_Date") & ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If Not BDD.ExecuteCommandParam("INSERT INTO ELRETRA_ConstatEnCours (Periode_Id, Etab_Id, ConstatEnCours_User, ConstatEnCours_Pc, ConstatEnCours_Date) VALUES (@p0, @p1, @p2, @p3, @p4)", _
                                       Periode_Id, Etab_Id, Left(CStr(Variables.User_Nom), 20), Left(Environment.MachineName, 50), Now) Then
            Erreur("")
            Return False
        End If
        Return True
    End Function

    Public Function DebloquerConstatEnCours(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Boolean
        If Not BDD.ExecuteCommandParam("DELETE FROM ELRETRA_ConstatEnCours WHERE Periode_Id = @p0 AND Etab_Id = @p1", Periode_Id, Etab_Id) Then
            Erreur("")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' L'hôte a une bourse attribuée sur la période.
    ''' </summary>
    Public Function IsHoteBoursier(ByVal Hote_Id As Integer, ByVal Periode_Id As Integer) As Boolean
        Dim ds As New DataSet
        Dim sql As String = "SELECT BA.BourseAttrib_Id FROM ELRETRA_BourseAttrib AS BA INNER JOIN ELRETRA_Creance AS C ON C.Creance_Id = BA.Creance_Id"
        sql &= " WHERE C.Hote_Id = @p0 AND C.Periode_Id = @p1 AND BA.BourseAttrib_Nb_Part > 0"
        If Not BDD.ExecuteSelectParam(sql, "Bourse", ds, Hote_Id, Periode_Id) Then Return False
        Return ds.Tables(0).Rows.Count > 0
    End Function

    ''' <summary>
    ''' Le compte d'une créance de la période : celui des créances de l'établissement, ou celui des
    ''' créances passées quand l'année civile de la période est close (voir IsBasculeAnneeCivileNecessaire).
    ''' </summary>
    Public Function GetComptePeriode(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Integer
        Dim ds As New DataSet
        Dim sql As String = "SELECT CASE WHEN AC.AnneeCivile_Lib::int4 < @p2 THEN EC.EtabConfig_CompteCreancePassee ELSE EC.EtabConfig_CompteCreance END"
        sql &= " FROM ELRETRA_EtabConfig AS EC, TSC_Periode AS P INNER JOIN TSC_AnneeCivile AS AC ON AC.AnneeCivile_Id = P.AnneeCivile_Id"
        sql &= " WHERE EC.Etab_Id = @p1 AND P.Periode_Id = @p0"
        If Not BDD.ExecuteSelectParam(sql, "Compte", ds, Periode_Id, Etab_Id, Now.Year) OrElse ds.Tables(0).Rows.Count = 0 Then Return -1
        Return CInt(ds.Tables(0).Rows(0)(0))
    End Function

    ''' <summary>
    ''' Un montant en toutes lettres, en français : 1234,5 € donne "mille deux cent trente-quatre Euros et cinquante Centimes".
    ''' </summary>
    Public Function MontantEnToutesLettres(ByVal Montant As Decimal, Optional ByVal Devise As String = "Euro", Optional ByVal Centime As String = "Centime") As String
        Dim Entier As Long = CLng(Math.Floor(Math.Abs(Montant)))
        Dim Cents As Integer = CInt(Math.Round((Math.Abs(Montant) - Entier) * 100))
        Return VELRELIA.Conversion.Convert.NumToText(Montant, Devise & If(Entier > 1, "s", ""), 2, Centime & If(Cents > 1, "s", ""))
    End Function

End Module
