Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid

Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region " ValideControlSelf "
    ''' <summary>
    ''' En saisie (bValue True), seul l'onglet sélectionné reste accessible ; une fiche bloquée ne
    ''' reçoit pas de passage.
    ''' </summary>
    Public Sub ValideControlSelf(ByVal bValue As Boolean)
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabSelf.Tabs
            tab.Enabled = tab.Selected OrElse Not bValue
        Next
        Select Case tabSelf.SelectedTab.Key
            Case "Historique"
                BoutonsSelfHistorique.Enabled = Not _Hote_Fiche_Bloque
            Case "Aides"
                BoutonsAideHistorique.Enabled = Not _Hote_Fiche_Bloque
        End Select
    End Sub
#End Region

#Region " Historique "
    ''' <summary>
    ''' Vue par mois de l'historique : chaque jour du mois a sa ligne, avec ou sans passage.
    ''' </summary>
    Private Sub SelectSelfHistorique2()
        Dim ds As New DataSet
        Dim sSql As String
        sSql = "SELECT TO_CHAR(j.Jour, 'DD/MM/YY') AS Jour_String, j.Jour::date AS Jour, "
        sSql &= " COALESCE(SUM(CASE WHEN Journal_Passage_Ok THEN 1 ELSE 0 END), 0) AS Total_Jour, "
        sSql &= " (COALESCE(SUM(COALESCE(Journal_Anomalie, 0)), 0) <> 0)::boolean AS Anomalie "
        sSql &= " FROM generate_series(@p1::date, @p2::date, interval '1 day') AS j(Jour) "
        sSql &= "   LEFT JOIN TSC_Journal ON Date(TSC_Journal.Journal_Date_Heure_Action) = j.Jour::date "
        sSql &= "     AND TSC_Journal.Hote_Id = @p0 AND TSC_Journal.Jet_Id IS Null AND TSC_Journal.Journal_Acte = @p3 "
        sSql &= " GROUP BY j.Jour ORDER BY j.Jour "
        If BDD.ExecuteSelectParam(sSql, "Jour", ds, _Hote_Id, dtSelfHisto.DateDebut.Date, dtSelfHisto.DateFin.Date, CInt(Acte.PassageHote)) Then
            AddDetail(ds)
        End If
    End Sub

    ''' <summary>
    ''' Totaux des passages de la période par repas, pour les repas affichés par InitTotaux.
    ''' </summary>
    Private Sub TotalRepas()
        Dim dDebut As Date = dtSelfHisto.DateDebut.Date
        Dim dFin As Date = dtSelfHisto.DateFin.Date.AddDays(1)
        If lblNbPetitDej.Visible Then lblNbPetitDej.Text = CStr(Resto.GetNbPassages(_Hote_Id, Acte.PassageHote, Usage.Petit_Dejeuner, dDebut, dFin))
        If lblNbCollation.Visible Then lblNbCollation.Text = CStr(Resto.GetNbPassages(_Hote_Id, Acte.PassageHote, Usage.Collation, dDebut, dFin))
        If lblNbDejeuner.Visible Then lblNbDejeuner.Text = CStr(Resto.GetNbPassages(_Hote_Id, Acte.PassageHote, Usage.Dejeuner, dDebut, dFin))
        If lblNbGouter.Visible Then lblNbGouter.Text = CStr(Resto.GetNbPassages(_Hote_Id, Acte.PassageHote, Usage.Gouter, dDebut, dFin))
        If lblNbDiner.Visible Then lblNbDiner.Text = CStr(Resto.GetNbPassages(_Hote_Id, Acte.PassageHote, Usage.Diner, dDebut, dFin))
    End Sub
#End Region

#Region " Annuel "
    Private Sub ChargeTabPageAnnuel()
        AccesTab(Droit.Hote_Historique_Self, tabSelf.Tabs("Annuel"))
        SelectSelfAnnuel()
    End Sub

    ''' <summary>
    ''' Passages au self mois par mois, sur l'année scolaire ou les douze derniers mois : nombre par
    ''' repas, nombre total et montant.
    ''' </summary>
    Private Sub SelectSelfAnnuel()
        Dim ds As New DataSet
        Dim dDebut As Date
        Dim dFin As Date
        Dim sSql As String
        If CStr(optTypeSelfAnnuel.Value) = "J-12" Then
            dFin = Now.Date.AddDays(1)
            dDebut = New Date(Now.Year, Now.Month, 1).AddMonths(-11)
        Else
            dDebut = DateDebutAnneeSco.Date
            dFin = DateFinAnneeSco.Date.AddDays(1)
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        sSql = "SELECT TO_CHAR(Journal_Date_Heure_Action, 'YYYY/MM') AS Mois, "
        sSql &= " SUM(CASE WHEN Journal_Usage = " & CInt(Usage.Petit_Dejeuner) & " THEN 1 ELSE 0 END) AS Nb_PetitDej, "
        sSql &= " SUM(CASE WHEN Journal_Usage = " & CInt(Usage.Collation) & " THEN 1 ELSE 0 END) AS Nb_Collation, "
        sSql &= " SUM(CASE WHEN Journal_Usage = " & CInt(Usage.Dejeuner) & " THEN 1 ELSE 0 END) AS Nb_Dejeuner, "
        sSql &= " SUM(CASE WHEN Journal_Usage = " & CInt(Usage.Gouter) & " THEN 1 ELSE 0 END) AS Nb_Gouter, "
        sSql &= " SUM(CASE WHEN Journal_Usage = " & CInt(Usage.Diner) & " THEN 1 ELSE 0 END) AS Nb_Diner, "
        sSql &= " COUNT(DISTINCT Journal_Num_Serie) AS Nb_Total, "
        sSql &= " To_Char(Float4(COALESCE(SUM(Journal_Mnt_Debit), 0)) / 100, '9999990D99') AS Mnt_Total "
        sSql &= " FROM TSC_Journal "
        sSql &= " WHERE Journal_Passage_Ok AND Jet_Id IS Null AND Aide_Id IS Null "
        sSql &= "   AND Hote_Id = @p0 AND Journal_Acte = @p1 "
        sSql &= "   AND Journal_Date_Heure_Action >= @p2 AND Journal_Date_Heure_Action < @p3 "
        sSql &= " GROUP BY Mois ORDER BY Mois "
        If BDD.ExecuteSelectParam(sSql, "Annuel", ds, _Hote_Id, CInt(Acte.PassageHote), dDebut, dFin) Then
            grdSelfAnnuel.BeginUpdate()
            grdSelfAnnuel.DataSource = ds
            grdSelfAnnuel.DataBind()
            For Each col As UltraGridColumn In grdSelfAnnuel.Bands(0).Columns
                col.Header.Caption = rmLibelle.GetString("TS_HoteSelf." & col.Key)
                If col.Key <> "Mois" Then col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            Next
            grdSelfAnnuel.EndUpdate()
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Function EditionSelfAnnuel() As DataSet
        If TypeOf grdSelfAnnuel.DataSource Is DataSet Then Return CType(grdSelfAnnuel.DataSource, DataSet).Copy()
        Return Nothing
    End Function
#End Region

#Region " Aides "
    Private Sub ChargeTabPageAides()
        AccesTab(Droit.Hote_Configuration_Self, tabSelf.Tabs("Aides"))
        BoutonsHoteAide.AccesBoutons(Droit.Hote_Configuration_Self)
        BoutonsAideHistorique.AccesBoutons(Droit.Hote_Historique_Self)
        lnkPropagerAide.AccesBoutons(Droit.Hote_Configuration_Self)
        SelectListeAide()
        SelectAideHistorique()
    End Sub

    ''' <summary>
    ''' Toutes les aides, cochées (Select_Aide) pour celles que l'hôte a dans AID_HoteAide, avec ses
    ''' dates, seuil et montant maximum ; ModifGridHoteAide met les montants et usages en forme.
    ''' </summary>
    Private Sub SelectListeAide()
        Dim ds As New DataSet
        Dim sSql As String
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        sSql = "SELECT (AID_HoteAide.Aide_Id IS NOT Null) AS Select_Aide, AID_Aide.Aide_Id, AID_Aide.Source_Id, AID_Source.Source_Lib, "
        sSql &= " CAST(AID_Aide.Aide_Usage AS varchar) AS Aide_Usage, CAST(AID_Aide.Aide_Mnt_Aide AS numeric) AS Aide_Mnt_Aide, "
        sSql &= " AID_HoteAide.HoteAide_Date_Debut, AID_HoteAide.HoteAide_Date_Fin, AID_HoteAide.HoteAide_Nb_Repas_Seuil, "
        sSql &= " CAST(AID_HoteAide.HoteAide_Montant_Max AS numeric) AS HoteAide_Montant_Max "
        sSql &= " FROM AID_Aide "
        sSql &= "   LEFT JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id "
        sSql &= "   LEFT JOIN AID_HoteAide ON AID_Aide.Aide_Id = AID_HoteAide.Aide_Id AND AID_HoteAide.Hote_Id = @p0 "
        sSql &= " ORDER BY Source_Lib, AID_Aide.Aide_Usage "
        If BDD.ExecuteSelectParam(sSql, "HoteAide", ds, _Hote_Id) Then
            grdHoteAide.BeginUpdate()
            grdHoteAide.DataSource = ds
            grdHoteAide.DataBind()
            ModifGridHoteAide()
            grdHoteAide.EndUpdate()
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Données de la décision d'aide de l'hôte (édition 407), comme l'édition de frmAide pour une
    ''' sélection d'hôtes : l'hôte et ses responsables, puis le montant de l'aide par repas.
    ''' </summary>
    Private Function EditionDecisionAide() As DataSet
        Dim sSQL As String
        Dim BDS As New DataSet

        sSQL = " SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Etab.Etab_Nom, "
        sSQL &= " TSF_EtabInfos.EtabInfos_Adr1, TSF_EtabInfos.EtabInfos_Adr2, TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, "
        sSQL &= " Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, Regime_Lib, "
        sSQL &= " HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Erenom_Bis, HoteInfos_Erepre_Bis, "
        sSQL &= " HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Ereadr1_Bis, HoteInfos_Ereadr2_Bis, "
        sSQL &= " HoteInfos_Erecld, HoteInfos_Erecld_Bis, HoteInfos_Erelcom, HoteInfos_Erelcom_Bis, "
        sSQL &= " HoteInfos_Revenu_Fiscal, HoteInfos_Nb_Enfants_Charge "
        sSQL &= " FROM TSF_Hote "
        sSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        sSQL &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        sSQL &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSQL &= "   INNER JOIN AID_HoteAide ON TSF_Hote.Hote_Id = AID_HoteAide.Hote_Id "
        sSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSQL &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSQL &= " WHERE TSF_Hote.Hote_Id = @p0 "
        If Not BDD.ExecuteSelectParam(sSQL, "DecisionAide", BDS, _Hote_Id) Then Return Nothing

        sSQL = " SELECT TSF_Hote.Hote_Id, "
        sSQL &= "  SUM(Aide_Mnt_Aide) As Mnt_Aide, Max(Prix_Montant) As Prix_Repas, "
        sSQL &= "  (Max(Prix_Montant) - COALESCE(SUM(Aide_Mnt_Aide), 0)) As Mnt_Famille, Prix_Usage, "
        sSQL &= " CASE Prix_Usage "
        For i As Integer = 1 To 5
            sSQL &= "   WHEN " & i & " THEN " & Conversion.Convert.ToTxtBDD(rmUsage.GetString(i))
        Next
        sSQL &= " END AS Usage_Lib "
        sSQL &= " FROM TSF_Hote "
        sSQL &= "   INNER JOIN TSC_HoteTarif ON TSF_Hote.Hote_Id = TSC_HoteTarif.Hote_Id "
        sSQL &= "   INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id AND Appli_Id = " & CInt(Appli.Aide)
        sSQL &= "   INNER JOIN (SELECT TSC_Prix.Tarif_Id, Prix_Usage, Max(Prix_Montant) as Prix_Montant FROM TSC_Prix "
        sSQL &= "                 GROUP BY TSC_Prix.Tarif_Id, Prix_Usage) AS p ON p.Tarif_Id = TSC_Tarif.Tarif_Id "
        sSQL &= "   INNER JOIN AID_HoteAide ON TSF_Hote.Hote_Id = AID_HoteAide.Hote_Id "
        sSQL &= "   LEFT JOIN AID_Aide ON AID_HoteAide.Aide_Id = AID_Aide.Aide_Id AND AID_Aide.Aide_Usage = p.Prix_Usage "
        sSQL &= " WHERE TSF_Hote.Hote_Id = @p0 "
        sSQL &= " GROUP BY TSF_Hote.Hote_Id, Prix_Usage "
        sSQL &= " ORDER BY Prix_Usage "
        If Not BDD.ExecuteSelectParam(sSQL, "Montant", BDS, _Hote_Id) Then Return Nothing

        Return BDS
    End Function
#End Region

End Class
