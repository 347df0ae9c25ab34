Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Partial Public Class frmAide
    Inherits VELRELIA.Forms.FormTS

    ' Objet de gestion de libellés de la grille de saisie

#Region "Help"

    ' Affectation des aides fonctionnelles pour l'utilisateur
    Private Function EditionDecisionAide() As DataSet
        Dim sSQL As String = String.Empty
        Dim BDS As New DataSet
        Dim i As Integer

        ' Recherche des Hote concernés par une décision d'aide financières
        ' En filtrant avec les différents critères définils par le User

        sSQL = " SELECT TSF_Hote.Hote_Id,"
        sSQL &= " TSF_Etab.Etab_Nom, "
        sSQL &= " TSF_EtabInfos.EtabInfos_Adr1, "
        sSQL &= " TSF_EtabInfos.EtabInfos_Adr2, "
        sSQL &= " TSF_EtabInfos.EtabInfos_Cp, "
        sSQL &= " TSF_EtabInfos.EtabInfos_Ville, "
        sSQL &= vbTab & "Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, Regime_Lib,"
        sSQL &= vbTab & "HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Erenom_Bis, HoteInfos_Erepre_Bis,"
        sSQL &= vbTab & "HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Ereadr1_Bis, HoteInfos_Ereadr2_Bis,"
        sSQL &= vbTab & "HoteInfos_Erecld, HoteInfos_Erecld_Bis,"
        sSQL &= vbTab & "HoteInfos_Erelcom, HoteInfos_Erelcom_Bis,"
        sSQL &= "   HoteInfos_Revenu_Fiscal, HoteInfos_Nb_Enfants_Charge"
        sSQL &= " FROM TSF_Hote"
        sSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        sSQL &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        sSQL &= vbTab & "INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        sSQL &= vbTab & "INNER JOIN AID_HoteAide ON TSF_Hote.Hote_Id = AID_HoteAide.Hote_Id"
        sSQL &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sSQL &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        sSQL &= " WHERE True "

        ' Lecture des critères de filtre
        If Not filterDecisionAide.Checked Then
            sSQL &= " AND TSF_Hote.Hote_Supprime = False "
            sSQL &= " AND TSF_Hote.Hote_Cache = False "
            sSQL &= " AND TSF_Hote.Hote_Fiche_Bloque = False "
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                sSQL &= " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                sSQL &= " AND TSF_Division.Division_Sortante = False "
            End If
            sSQL &= " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            sSQL &= filterDecisionAide.WhereValue & " "
        End If

        If Not BDD.ExecuteSelect(sSQL, "DecisionAide", BDS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' Recherche du montant de l'aide par usage
        ' Si certains hôtes ont plus de 'une aide par usage, on ramène le montant Max
        sSQL = " SELECT TSF_Hote.Hote_Id,"
        sSQL &= "  SUM(Aide_Mnt_Aide) As Mnt_Aide, Max(Prix_Montant) As Prix_Repas, "
        sSQL &= "  (Max(Prix_Montant)-COALESCE(SUM(Aide_Mnt_Aide),0)) As Mnt_Famille, Prix_Usage, "
        sSQL &= " CASE Prix_Usage "
        For i = 1 To 5
            sSQL &= "   WHEN " & i & " THEN '" & rmUsage.GetString(i) & "'"
        Next
        sSQL &= " END AS Usage_Lib "
        sSQL &= " FROM TSF_Hote"

        ' Lexcture du tarif maximum par usage
        sSQL &= vbTab & "INNER JOIN TSC_HoteTarif ON TSF_Hote.Hote_Id = TSC_HoteTarif.Hote_Id"
        sSQL &= vbTab & "INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id AND Appli_Id = " & Appli.Aide
        sSQL &= vbTab & "INNER JOIN (SELECT TSC_Prix.Tarif_Id, Prix_Usage, Max(Prix_Montant) as Prix_Montant FROM TSC_Prix  "
        sSQL &= vbTab & "                INNER JOIN TSC_Tarif ON TSC_Prix.Tarif_Id = TSC_Tarif.Tarif_Id"
        sSQL &= vbTab & "                INNER JOIN TSC_HoteTarif ON TSC_Tarif.Tarif_Id = TSC_HoteTarif.Tarif_Id"
        sSQL &= "                   GROUP BY TSC_Prix.Tarif_Id, Prix_Usage) AS p ON p.Tarif_Id = TSC_Tarif.Tarif_Id" & vbTab
        ' Lecture du montant et source de l'aide
        sSQL &= vbTab & "INNER JOIN AID_HoteAide ON TSF_Hote.Hote_Id = AID_HoteAide.Hote_Id"
        sSQL &= vbTab & "LEFT JOIN AID_Aide ON AID_HoteAide.Aide_Id = AID_Aide.Aide_Id AND AID_Aide.Aide_Usage = p.Prix_Usage"


        sSQL &= " WHERE True "

        ' Lecture des critères de filtre
        If Not filterDecisionAide.Checked Then
            sSQL &= " AND TSF_Hote.Hote_Supprime = False "
            sSQL &= " AND TSF_Hote.Hote_Cache = False "
            sSQL &= " AND TSF_Hote.Hote_Fiche_Bloque = False "
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                sSQL &= " AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                sSQL &= " AND TSF_Division.Division_Sortante = False "
            End If
            sSQL &= " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        Else
            sSQL &= filterDecisionAide.WhereValue & " "
        End If

        ' Récupération du montant de l'aide par usage
        sSQL &= " GROUP BY TSF_Hote.Hote_Id, Prix_Usage"
        sSQL &= " ORDER BY TSF_Hote.Hote_Id, prix_usage"

        If Not BDD.ExecuteSelect(sSQL, "Montant", BDS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return BDS

    End Function

    ' Affectation des aides fonctionnelles pour l'utilisateur
    Private Function EditionHoteAide() As DataSet
        Dim sSql As String = String.Empty
        Dim BDS As New DataSet
        Dim HoteAide As DataRow
        Dim i As Integer

        ' Lecture de l'ensemble des hotes concernées par une aide

        ' Sélection de l'identifiant hote et des infos sur l'aide
        sSql = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Hote.Hote_Carte, "
        sSql &= vbTab & "TSF_Division.Division_Divcod, "
        sSql &= vbTab & "AID_Aide.Aide_Mnt_Aide, AID_Source.Source_Lib, AID_Source.Source_Id, AID_Aide.Aide_Id, AID_Aide.Aide_Usage, "

        ' Sélection pour chaque usage son libellé
        sSql &= " CASE AID_Aide.Aide_Usage"
        For Each i In [Enum].GetValues(GetType(Usage))
            sSql &= vbTab & "WHEN " & i & " THEN '" & rmUsage.GetString(i) & "' "
        Next
        sSql &= "   END AS Aide_Usage_Lib, "

        ' Récupération des info aide plafonnée (Montant maxi de l'aide, et son seuil de repas à partir du quel dejà consommé)
        sSql &= vbTab & "AID_HoteAide.HoteAide_Nb_Repas_Seuil, "
        sSql &= vbTab & "AID_HoteAide.HoteAide_Montant_Max, "

        ' Si l'aide est plafonnée alors récupération du montant déjà consommé sur cette aide
        sSql &= "   CASE AID_HoteAide.HoteAide_Montant_Max > 0 "
        sSql &= "     WHEN True THEN "
        sSql &= "     ( SELECT COALESCE(SUM(TSC_Journal.Journal_Mnt_Debit), 0) "
        sSql &= "       FROM TSC_Journal "
        sSql &= "       WHERE TSC_Journal.Aide_Id = AID_HoteAide.Aide_Id "
        sSql &= "         AND TSC_Journal.Journal_Acte IN (" & 1006 & "," & 1008 & " ) "
        sSql &= "         AND TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= "         AND (CASE WHEN HoteAide_Date_Debut IS NOT Null THEN TSC_Journal.Journal_Date_Heure_Action::date >= HoteAide_Date_Debut ELSE True END) "
        sSql &= "         AND (CASE WHEN HoteAide_Date_Fin   IS NOT Null THEN TSC_Journal.Journal_Date_Heure_Action::date <= HoteAide_Date_Fin   ELSE True END) "
        sSql &= "     ) "
        sSql &= "     ELSE Null END AS HoteAide_Montant_Max_DejaConsomme, "
        sSql &= "   Null::integer as HoteAide_Montant_Max_Restant, "

        ' Sélection des période de validité de l'aide dédiç à l'hôte (si période de validité propre à cette aide)
        sSql &= vbTab & "AID_HoteAide.HoteAide_Date_Debut, AID_HoteAide.HoteAide_Date_Fin, "

        ' Sélection du Prix de l'aide par usage
        sSql &= vbTab & "TSC_Prix.Prix_Montant, TSC_Prix.Prix_Borne "

        ' Sélection par jointure des enregistements
        sSql &= " FROM TSF_Hote "
        ' Sélection pour les aides aux hôtes ...
        sSql &= vbTab & "INNER JOIN AID_HoteAide ON TSF_Hote.Hote_Id = AID_HoteAide.Hote_Id "
        ' Sélection pour les aides existantes ...
        sSql &= vbTab & "INNER JOIN AID_Aide ON AID_HoteAide.Aide_Id = AID_Aide.Aide_Id "
        ' Sélection pour les sources du financeur liées à ces aides
        sSql &= vbTab & "INNER JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id "
        sSql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSql &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' Sélection du/des tarifs de l'hote
        sSql &= vbTab & "LEFT JOIN TSC_HoteTarif ON TSF_Hote.Hote_Id = TSC_HoteTarif.Hote_Id "
        sSql &= " LEFT JOIN TSC_Tarif ON TSC_Tarif.Tarif_Id = TSC_HoteTarif.Tarif_Id "
        ' Sélection du/des tarifs associés à ce/ces tarifs de l'hote
        sSql &= vbTab & "LEFT JOIN TSC_Prix ON TSC_HoteTarif.Tarif_Id = TSC_Prix.Tarif_Id "

        sSql &= " WHERE TSC_Tarif.Appli_Id = " & Appli.Aide

        ' Sélection de ces usage pour lesquelles l'hote a un droit d'Aide

        If EditionUsage.Valeur <> "" Then
            sSql &= " AND AID_Aide.Aide_Usage IN (" & EditionUsage.Valeur & ") "
        End If
        sSql &= "     AND TSC_Prix.Prix_Usage = AID_Aide.Aide_Usage "

        ' Restriction sur la/les sources elligible
        If grdSourceEdition.Valeur <> "" Then
            sSql &= " AND AID_Aide.Source_Id IN (" & grdSourceEdition.Valeur & ")"
        End If

        ' Si la visu des hotes en division Sortante est interdite 
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            sSql &= " AND (TSF_Division.Division_Sortante = False "
            sSql &= vbTab & vbTab & "OR TSF_Division.Division_Sortante IS Null) "
        End If

        ' Sélection des aides périmées. Sélection uniquement des hotes dont une aide est active sur la période. 
        ' On test si l'aide est valide durant la période. Avec les 2 cas au bornes de la période.
        sSql &= " AND ((HoteAide_Date_Debut <= " & Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString)
        sSql &= " AND (HoteAide_Date_Fin >= " & Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString)
        sSql &= vbTab & "OR HoteAide_Date_Fin Is Null))"
        sSql &= " OR (HoteAide_Date_Debut < " & Convert.ToDateBDD(dtPeriodeEdition.DateFin.AddDays(+1).ToString)
        sSql &= " AND HoteAide_Date_Debut >= " & Convert.ToDateBDD(dtPeriodeEdition.DateDebut.ToString) & "))"

        sSql &= vbTab & "AND TSF_Hote.Hote_Supprime = False "
        sSql &= vbTab & "AND TSF_Hote.Hote_Cache = False "
        sSql &= vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
            sSql &= vbTab & "AND TSF_Hote.Hote_Elecom <> " & 2 & " "
        End If
        sSql &= " AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "

        ' Définition de l'ordre de triage en fonction des informations de AID_Aide
        sSql &= " ORDER BY AID_Aide.Aide_Usage, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        If Not BDD.ExecuteSelect(sSql, "HoteAvecAide", BDS) OrElse BDS.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If

        If TraitementAnnule Then Return Nothing

        ' Calcul du Montant Max restant de l'aide
        For Each HoteAide In BDS.Tables("HoteAvecAide").Rows
            If Not IsDBNull(HoteAide("HoteAide_Montant_Max_DejaConsomme")) Then
                HoteAide("HoteAide_Montant_Max_Restant") = HoteAide("HoteAide_Montant_Max") - HoteAide("HoteAide_Montant_Max_DejaConsomme")
            End If
        Next

        ' Sélection des financeurs pour lesquels nous avons au moins une Aide qui Existe. 
        sSql = "SELECT DISTINCT AID_Source.Source_Lib, AID_Source.Source_Id "
        sSql &= " FROM AID_Source "
        sSql &= vbTab & "INNER JOIN AID_Aide ON AID_Source.Source_Id = AID_Aide.Source_Id "
        sSql &= " WHERE True"
        If EditionUsage.Valeur <> "" Then
            sSql &= " AND AID_Aide.Aide_Usage IN (" & EditionUsage.Valeur & ") "
        End If

        ' Ordonnance par nom du financeur
        sSql &= " ORDER BY Source_Lib "

        If BDS.Tables(0).Rows.Count = 0 OrElse Not BDD.ExecuteSelect(sSql, "Source", BDS) Then Return Nothing

        Return BDS

    End Function

    Private Function EditionHoteBareme() As DataSet

        Dim BDS As DataSet = Nothing
        Dim sSql As String
        Dim sOrder As String

        ' Sélection des Hotes ...
        sSql = "SELECT TSF_Hote.Etab_Id, EtabInfos_Num_Etab, Etab_Nom, "
        sSql &= "      TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, HoteInfos_Ine, TSF_Hote.Hote_Carte, Regime_Lib, Division_Divcod, "
        sSql &= "      HoteInfos_Revenu_Fiscal::float4/100.0 AS Revenu_Fiscal, HoteInfos_Nb_Enfants_Charge AS Nb_Enfants_Charge, Bareme_Lib AS TrancheTarif "
        sSql &= " FROM TSF_Hote "
        sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        sSql &= vbTab & "INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        sSql &= vbTab & "INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        sSql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSql &= vbTab & "INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSql &= vbTab & "INNER JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = TSF_HoteInfos.Bareme_Id "

        ' Critère de sélection sur les Hotes
        sSql &= " WHERE Hote_Elecom IN (" & 0 & "," & 2 & ")" 'Sélection des fiches Hotes complétes période
        sSql &= "   AND (Division_Sortante IS NULL OR Division_Sortante = False) "
        sSql &= "   AND Hote_Supprime = False "

        ' Filtre Utilisateur si existant sinon filtre sur l'établissement
        If filterHoteBareme.Checked Then
            sSql &= filterHoteBareme.WhereValue
        Else 'Si pas de critère de filtre, on travail avec l'établissement du User.
            sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        ' Sort par ordre Hote_Nom et Hote_Prénom.
        Select Case CType(triHoteBareme.DataValue, Tri)
            Case Tri.Division
                sOrder = " ORDER BY TSF_Hote.Etab_Id, Division_Divcod " & triHoteBareme.Ordre.ToString & ", Hote_EleNom, Hote_ElePre "
            Case Tri.TrancheTarif
                sOrder = " ORDER BY TSF_Hote.Etab_Id, TrancheTarif " & triHoteBareme.Ordre.ToString & ", Hote_EleNom, Hote_ElePre "
            Case Else
                sOrder = " ORDER BY TSF_Hote.Etab_Id, Hote_EleNom " & triHoteBareme.Ordre.ToString & ", Hote_ElePre "
        End Select
        sSql &= sOrder

        If Not BDD.ExecuteSelect(sSql, "HoteBareme", BDS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return BDS

    End Function

    Private Sub ChargeTabPageConfiguration()

        BoutonsSource.AccesBoutons(Droit.Modification)
        BoutonsAide.AccesBoutons(Droit.Modification)
        BoutonsBareme.AccesBoutons(Droit.Modification)

        SelectSource()
        SelectAide()
        SelectBareme()

    End Sub

#Region "Sources"

    Private Sub SelectSource()
        ' Charge la grille des sources de l'établissement

        Dim sSql As String

        Cursor.Current = Curseur(Curseurs.Attente)

        sSql = "SELECT Source_Id, "
        sSql &= "Source_Lib, "
        sSql &= "Compte_Id "
        sSql &= "FROM AID_Source "
        sSql &= "ORDER BY Source_Lib "

        grdSource.BeginUpdate()
        grdSource.RempliGrid(sSql, True, False, False, False)
        ModifGridSource()
        grdSource.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    Private Sub InsertComboCompte()
        ' Ajoute les colonnes de liste déroulante des champs ayant 
        ' besoin de valeurs contraintes dans la grille

        ' |---------------------------------------------|
        ' |--------------Colonne Compte_Id--------------|
        ' |---------------------------------------------|
        Dim ColCompteId As Infragistics.Win.UltraWinGrid.UltraGridColumn = _
                Me.grdSource.Bands(0).Columns("Compte_Id")

        Dim sSql As String = "SELECT Compte_Id, Compte_Lib "
        sSql &= "FROM TSC_Compte "
        sSql &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        sSql &= vbTab & "AND Appli_Id = " & Appli.Resto
        ColCompteId.ValueList = VELRELIA.Global.Controls.RempliValueList(sSql, "Compte_Id", "Compte_Lib")
        ColCompteId.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        ColCompteId.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

    End Sub

    Private Sub ModifGridSource()
        ' Modifie l'affichage de la grille pour la saisie

        With Me.grdSource.Bands(0)
            .Columns("Source_Lib").Header.Caption = Me.rmLibelle.GetObject(Me.Name & ".source_lib")
            .Columns("Compte_Id").Header.Caption = Me.rmLibelle.GetObject(Me.Name & ".compte_id")

            .Columns("Source_Id").Hidden = True

            .Columns("Source_Lib").MaxLength = 50

            .Columns("Source_Lib").Width = 100
            .Columns("Compte_Id").Width = 100

        End With

        Me.InsertComboCompte()

    End Sub

#End Region

#Region "Aides"

    Private Sub SelectAide()
        ' Charge la grille des aides de l'établissement

        Dim sSql As String

        Cursor.Current = Curseur(Curseurs.Attente)

        sSql = "  SELECT Aide_Id, "
        sSql &= "   AID_Aide.Source_Id, "
        sSql &= "   Aide_Usage, "
        sSql &= "   FLOAT4(Aide_Mnt_Aide) / 100 AS Aide_Mnt_Aide, "
        sSql &= "   Bareme_Id "
        sSql &= " FROM AID_Aide "
        sSql &= "   LEFT JOIN AID_Source USING (Source_Id) "
        sSql &= " ORDER BY Source_Lib, Source_Id, Aide_Usage, Aide_Mnt_Aide "

        grdAide.BeginUpdate()
        grdAide.RempliGrid(sSql, True, False, False, False)
        ModifGridAide()
        grdAide.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    Private Sub InsertComboSource()
        ' Ajoute les colonnes de liste déroulante des champs ayant 
        ' besoin de valeurs contraintes dans la grille

        ' |---------------------------------------------|
        ' |-------------Colonne Aid_source_id-----------|
        ' |---------------------------------------------|
        Dim ColAidSourceId As Infragistics.Win.UltraWinGrid.UltraGridColumn = Me.grdAide.Bands(0).Columns("Source_Id")

        Dim sSql As String = "SELECT Source_Id, Source_Lib "
        sSql &= "FROM Aid_Source "
        sSql &= "ORDER BY Source_Lib"
        ColAidSourceId.ValueList = VELRELIA.Global.Controls.RempliValueList(sSql, "Source_Id", "Source_Lib")
        ColAidSourceId.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        ColAidSourceId.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

    End Sub

    Private Sub InsertComboBareme()
        ' |---------------------------------------------|
        ' |-------------Colonne Bareme_Id---------------|
        ' |---------------------------------------------|
        Dim ColBaremeId As Infragistics.Win.UltraWinGrid.UltraGridColumn = _
                                    Me.grdAide.Bands(0).Columns("Bareme_Id")
        Dim sSql As String

        sSql = "  SELECT Null as Bareme_Id, '' as Bareme_Lib "
        sSql &= " UNION "
        sSql &= " SELECT Bareme_Id, Bareme_Lib "
        sSql &= " FROM TSC_Bareme "
        sSql &= " ORDER BY Bareme_Lib"

        ColBaremeId.ValueList = VELRELIA.Global.Controls.RempliValueList(sSql, "Bareme_Id", "Bareme_Lib")
        ColBaremeId.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        ColBaremeId.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

    End Sub

    Private Sub ModifGridAide()
        ' Modifie l'affichage de la grille pour la saisie

        Dim NumLigne As Integer = 0
        Dim Critere As String = ""

        With Me.grdAide.Bands(0)
            .Columns("Source_Id").Header.Caption = Me.rmLibelle.GetObject(Me.Name & ".source_id")
            .Columns("Aide_Usage").Header.Caption = Me.rmLibelle.GetObject(Me.Name & ".aide_usage")
            .Columns("Aide_Mnt_Aide").Header.Caption = Me.rmLibelle.GetObject(Me.Name & ".aide_mnt_aide")
            .Columns("Aide_Mnt_Aide").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Bareme_Id").Header.Caption = Me.rmLibelle.GetObject(Me.Name & ".bareme_id")

            .Columns("Aide_Id").Hidden = True

            Me.InsertComboSource()
            Me.InsertComboBareme()

            .Columns("Aide_Usage").ValueList = Liste.ListeUsage(Appli.Resto)
            .Columns("Aide_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Aide_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            .Columns("Aide_Mnt_Aide").MaskInput = "nn.nn"

            .Columns("Source_Id").Width = 100
            .Columns("Aide_Usage").Width = 95
            .Columns("Aide_Mnt_Aide").Width = 50
            .Columns("Bareme_Id").Width = 100

            ' suite à modif pour tri : bug sur changement de ligne lors saisie blanc (bug donné par Infragistics)
            Me.grdAide.UpdateData()

        End With

    End Sub

#End Region

#End Region

End Class
