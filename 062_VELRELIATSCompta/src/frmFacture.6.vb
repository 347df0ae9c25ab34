Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports VELRELIA.Affichage

Partial Public Class frmFacture
    Inherits VELRELIA.Forms.FormTS

#Region " Constructeur "

    Public Sub New()
        ' Les gestionnaires de ressources existent avant que les contrôles ne lèvent leurs
        ' premiers évènements.
        rmMessage = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
        rmLibelle = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
        rmActe = New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)
        rmUsage = New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
        InitializeComponent()
    End Sub

#End Region

#Region " Onglets "

    Private Sub frmFacture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler tabFacture.SelectedTabChanged, AddressOf tabFacture_SelectedTabChanged
    End Sub

    Private Sub frmFacture_Ferme() Handles MyBase.Ferme
        Me.Close()
    End Sub

    Private Sub tabFacture_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        If tabFacture.SelectedTab.Tag Is Nothing OrElse Not CBool(tabFacture.SelectedTab.Tag) Then ChargeTabFacture()
    End Sub

    Private Sub ChargeTabFacture()
        ' L'onglet est marqué chargé avant son chargement ; ResetTab efface ces marques.
        tabFacture.SelectedTab.Tag = True
        Select Case tabFacture.SelectedTab.Key
            Case "AppelReglement" : ChargeTabPageAppelReglement()
            Case "Facture" : ChargeTabPageFacture()
            Case "Histo" : ChargeTabPageHisto()
        End Select
    End Sub

    Private Sub ResetTab()
        For Each t As Infragistics.Win.UltraWinTabControl.UltraTab In tabFacture.Tabs
            t.Tag = False
        Next
        tabFacture.SelectedTab.Tag = True
    End Sub

    Private Sub EditerRTF(ByVal NumEdition As Integer)
        Try
            Dim m_Fichier As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            VELRELIA.IO.File.OpenRTF(m_Fichier, Variables.EditionDir & "\" & NumEdition & ".rtf")
        Catch Err As Exception
            MessageBox.Show(Err.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Tient à jour le nombre de lignes cochées d'une grille dont la colonne de sélection est "Select".</summary>
    Private Sub CompterSelection(ByVal grd As VELRELIA.ControlsLook.TS_Grid)
        grd.UpdateData()
        Dim nb As Integer = 0
        For Each row As UltraGridRow In grd.Rows
            If row.Cells.Exists("Select") AndAlso CBool(row.Cells("Select").Value) Then nb += 1
        Next
        grd.NbSelect = nb
    End Sub

#End Region

#Region " Onglet Appel de règlement "

    Private Sub ChargeTabPageAppelReglement()
        Autorisation.AccesTab(Droit.UtiliserFacturation, tabFacture.Tabs.Item("AppelReglement"))
        Autorisation.AccesControl(Droit.UtiliserFacturation, cmdImprimerAppelReglement)
        filterHoteAppelReglement.Fichier = Variables.FilterDir & "\" & Edition.TS_Compta.AppelReglement
        cboImprimante.Charger()
        cboEtabAppelReglement.Init()
        InitGridHote()
    End Sub

    Private Sub cboEtabAppelReglement_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabAppelReglement.RowSelected
        ' Comptes de tiers (classe 4) de l'établissement
        Dim Sql As String = "SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib FROM TSC_Compte "
        Sql &= " WHERE Compte_Cpt_Affect LIKE '4%' "
        Sql &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id FROM TSC_CompteEtab WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id AND TSC_CompteEtab.Etab_Id = " & CInt(cboEtabAppelReglement.Value) & ") "
        Sql &= " ORDER BY Compte_Lib "
        grdCompte.Charger(Sql, Me.Name, rmLibelle)
        SelectVisaNumFacture(CInt(cboEtabAppelReglement.Value), False)
        InitGridHote()
    End Sub

    Private Sub grdCompte_SelectChange() Handles grdCompte.SelectChange
        InitGridHote()
    End Sub

    Private Sub filterHoteAppelReglement_SelectChanged() Handles filterHoteAppelReglement.SelectChanged
        InitGridHote()
    End Sub

    Private Sub InitGridHote()
        grdHote.Clear()
        grdHote.NbSelect = 0
        cmdAppliquer.Visible = True
        cmdImprimerAppelReglement.Enabled = False
    End Sub

    Private Sub grdHote_Cleared() Handles grdHote.Cleared
        cmdAppliquer.Visible = True
        cmdImprimerAppelReglement.Enabled = False
    End Sub

    Private Sub grdHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        CompterSelection(grdHote)
        cmdImprimerAppelReglement.Enabled = grdHote.NbSelect > 0
    End Sub

    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        CompterSelection(grdHote)
        cmdImprimerAppelReglement.Enabled = grdHote.NbSelect > 0
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        SelectListeAppelReglement()
        cmdAppliquer.Visible = False
    End Sub

    ''' <summary>
    ''' Hôtes de l'établissement dont le solde des comptes choisis est débiteur : le montant à
    ''' régler est ce solde.
    ''' </summary>
    Private Sub SelectListeAppelReglement()
        Dim ds As New DataSet
        Dim Comptes As String = grdCompte.Valeur
        If Comptes = "" Then Comptes = grdCompte.AllValeur
        If Comptes = "" Then Exit Sub

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)
        Dim Sql As String = "SELECT True::Boolean AS Select, TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, "
        Sql &= " TSF_Regime.Regime_Lib, TSF_Hote.Hote_Carte, "
        Sql &= " -SUM(COALESCE(TSC_Journal.Journal_Mnt_Credit, 0) - COALESCE(TSC_Journal.Journal_Mnt_Debit, 0)) AS Mnt_A_Regler_Num, "
        Sql &= " TO_CHAR(-SUM(COALESCE(TSC_Journal.Journal_Mnt_Credit, 0) - COALESCE(TSC_Journal.Journal_Mnt_Debit, 0))::float8/100, '999999D99') AS Mnt_A_Regler, "
        Sql &= " TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, TSF_HoteInfos.HoteInfos_Ereadr1, "
        Sql &= " TSF_HoteInfos.HoteInfos_Ereadr2, TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom "
        Sql &= " FROM TSF_Hote "
        Sql &= "   INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        Sql &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        Sql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= "   LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        Sql &= " WHERE TSF_Hote.Etab_Id = @p0 "
        Sql &= "   AND TSC_Journal.Compte_Id IN (" & Comptes & ") "
        If filterHoteAppelReglement.Checked Then Sql &= filterHoteAppelReglement.WhereValue
        Sql &= " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Carte, "
        Sql &= "   TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, TSF_HoteInfos.HoteInfos_Ereadr1, "
        Sql &= "   TSF_HoteInfos.HoteInfos_Ereadr2, TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom "
        Sql &= " HAVING SUM(COALESCE(TSC_Journal.Journal_Mnt_Credit, 0) - COALESCE(TSC_Journal.Journal_Mnt_Debit, 0)) < 0 "
        Sql &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        If Not BDD.ExecuteSelectParam(Sql, "Hote", ds, CInt(cboEtabAppelReglement.Value)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdHote.BeginUpdate()
            grdHote.DataSource = ds
            grdHote.DataBind()
            For Each o As UltraGridColumn In grdHote.Bands(0).Columns
                o.Header.Caption = rmLibelle.GetString(Me.Name & "." & o.Key)
                If o.Key = "Hote_Id" OrElse o.Key = "Mnt_A_Regler_Num" OrElse o.Key.StartsWith("HoteInfos_") Then o.Hidden = True
            Next
            grdHote.Bands(0).Columns("Mnt_A_Regler").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            grdHote.SetSelectColonne("Select")
            grdHote.EndUpdate()
            grdHote.NbSelect = grdHote.Rows.Count
            cmdImprimerAppelReglement.Enabled = grdHote.NbSelect > 0
        End If
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub

    Private Sub cmdImprimerAppelReglement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerAppelReglement.Click
        ' Le délai saisi reste celui de l'établissement
        UpdateDelai(CInt(cboEtabAppelReglement.Value), CInt(spnDelaiExigReglement.Value))
        Dim ds As DataSet = CType(grdHote.DataSource, DataSet).Copy()
        Dim dt As DataTable = ds.Tables("Hote")
        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            If Not CBool(dt.Rows(i)("Select")) Then dt.Rows.RemoveAt(i)
        Next
        dt.Columns.Add("Date_Limite", GetType(Date))
        For Each row As DataRow In dt.Rows
            row("Date_Limite") = Date.Today.AddDays(CInt(spnDelaiExigReglement.Value))
        Next
        If dt.Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim NumEdition As Integer = Edition.TS_Compta.AppelReglement
            Dim FichierXML As String = Variables.EditionDir & "\" & NumEdition & ".xml"
            If System.IO.File.Exists(FichierXML) Then System.IO.File.Delete(FichierXML)
            ds.WriteXml(FichierXML, XmlWriteMode.WriteSchema)
            Dim Param As New Hashtable
            Param.Add("Content_Rtf", New VELRELIA.IO.FileRW(Variables.EditionDir & "\" & NumEdition & ".rtf").ReadText())
            Dim frm As New VELRELIA.Crystal.frmCrystal(cboImprimante.PrinterName)
            frm.PrintEtat(NumEdition, CInt(cboEtabAppelReglement.Value), "APPEL DE RÈGLEMENT", filterHoteAppelReglement.WhereValueToText(), Param)
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdEditerRTFAppelReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTFAppelReg.Click
        EditerRTF(Edition.TS_Compta.AppelReglement)
    End Sub

#End Region

#Region " Onglet Facturation "

    Private Sub ChargeTabPageFacture()
        Autorisation.AccesTab(Droit.UtiliserFacturation, tabFacture.Tabs.Item("Facture"))
        Autorisation.AccesControl(Droit.UtiliserFacturation, cmdImprimerFacture)
        Autorisation.AccesControl(Droit.UtiliserFacturation, cmdEditionDefinitive)
        filterHoteFacture.Fichier = Variables.FilterDir & "\" & Edition.TS_Compta.Facture
        tsPeriodeFacture.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Mois)
        SelectListeTva()
        cboImprimante.Charger()
        cboEtabFacture.Init()
        InitGridFacture()
    End Sub

    Private Sub cboEtabFacture_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabFacture.RowSelected
        SelectVisaNumFacture(CInt(cboEtabFacture.Value), True)
        InitGridFacture()
    End Sub

    Private Sub tsPeriodeFacture_ValueChanged() Handles tsPeriodeFacture.ValueChanged
        InitGridFacture()
    End Sub

    Private Sub filterHoteFacture_SelectChanged() Handles filterHoteFacture.SelectChanged
        InitGridFacture()
    End Sub

    Private Sub optFacturerJours_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFacturerJours.ValueChanged, chkFactureInclureCafeteria.CheckedChanged
        InitGridFacture()
    End Sub

    ''' <summary>
    ''' Vide la liste : il faut appliquer à nouveau, puis imprimer avant de pouvoir valider.
    ''' </summary>
    Private Sub InitGridFacture()
        grdFacture.Clear()
        grdFacture.NbSelect = 0
        dsEditionFacture = Nothing
        cmdAppliquerFacture.Visible = True
        cmdImprimerFacture.Enabled = False
        cmdEditionDefinitive.Enabled = False
    End Sub

    Private Sub grdFacture_Cleared() Handles grdFacture.Cleared
        cmdAppliquerFacture.Visible = True
        cmdImprimerFacture.Enabled = False
        cmdEditionDefinitive.Enabled = False
    End Sub

    Private Sub grdFacture_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdFacture.CellChange
        CompterSelection(grdFacture)
        cmdImprimerFacture.Enabled = grdFacture.NbSelect > 0
        ' Une autre sélection demande une nouvelle impression avant la validation
        cmdEditionDefinitive.Enabled = False
    End Sub

    Private Sub grdFacture_SelectChange() Handles grdFacture.SelectChange
        CompterSelection(grdFacture)
        cmdImprimerFacture.Enabled = grdFacture.NbSelect > 0
        cmdEditionDefinitive.Enabled = False
    End Sub

    Private Sub cmdAppliquerFacture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquerFacture.Click
        cmdAppliquerFacture.Visible = False
        StartTraitement(AddressOf SelectListeFacture, grdFacture.ProgressBar)
        cmdAppliquerFacture.Visible = TraitementAnnule
    End Sub

    ''' <summary>
    ''' Filtre commun aux listes de passages à facturer : établissement et période facturée, sur
    ''' le champ date donné (la date d'action du journal par défaut).
    ''' </summary>
    Private Function RequeteWhere(ByVal ChampDate As String) As String
        If ChampDate = "" Then ChampDate = "TSC_Journal.Journal_Date_Heure_Action"
        Dim sRequete As String = " AND TSF_Hote.Etab_Id = " & CInt(cboEtabFacture.Value)
        sRequete &= " AND " & ChampDate & " >= " & Conversion.Convert.ToDateBDD(tsPeriodeFacture.DateDebut.Date) & " "
        sRequete &= " AND " & ChampDate & " < " & Conversion.Convert.ToDateBDD(tsPeriodeFacture.DateFin.Date.AddDays(1)) & " "
        Return sRequete
    End Function

    Private Sub cmdImprimerFacture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerFacture.Click
        StartTraitement(AddressOf ImpressionFacture, Variables.fMain.ProgressBar)
        ' Les factures imprimées peuvent maintenant être validées
        cmdEditionDefinitive.Enabled = dsEditionFacture IsNot Nothing AndAlso dsEditionFacture.Tables(0).Rows.Count > 0
    End Sub

    Private Sub ImpressionFacture()
        dsEditionFacture = EditionFacture()
        If dsEditionFacture Is Nothing OrElse dsEditionFacture.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        CompleterEditionFacture(True)
        Try
            StopAnnulation()
            Dim FichierXML As String = Variables.EditionDir & "\" & CInt(Edition.TS_Compta.Facture) & ".xml"
            If System.IO.File.Exists(FichierXML) Then System.IO.File.Delete(FichierXML)
            dsEditionFacture.WriteXml(FichierXML, XmlWriteMode.WriteSchema)
            Dim herParam As New Hashtable
            herParam.Add("bImprimerNonConcernes", True)
            Dim frmCrys As New VELRELIA.Crystal.frmCrystal(cboImprimante.PrinterName)
            frmCrys.PrintEtat(Edition.TS_Compta.Facture, CInt(cboEtabFacture.Value), "FACTURE", herParam)
            StopTraitement()
            frmCrys.ShowDialog()
            frmCrys.Dispose()
        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Passages non encore facturés des hôtes cochés, une ligne par jour, acte et usage, dans la
    ''' forme que EditionDuplicata donne pour une facture existante (table "Hote").
    ''' </summary>
    Private Function EditionFacture() As DataSet
        Dim ds As New DataSet
        Dim ListeHote As String = ""
        For Each row As UltraGridRow In grdFacture.Rows
            If CBool(row.Cells("Select").Value) Then
                If ListeHote.Length > 0 Then ListeHote &= ","
                ListeHote &= CInt(row.Cells("Hote_Id").Value)
            End If
        Next
        If ListeHote = "" Then Return ds

        Dim sSql As String = " SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Elecom, TSF_Division.Division_Divcod, "
        sSql &= " TSF_Regime.Regime_Lib, TSF_Hote.Hote_Carte, TSF_Hote.Etab_Id, TSF_Hote.Hote_Mode, TSF_HoteProfil.HoteProfil_Forfait_Module, "
        sSql &= " ''::varchar(70) As JoursForfait, "
        sSql &= " TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, TSF_HoteInfos.HoteInfos_Ereadr1, "
        sSql &= " TSF_HoteInfos.HoteInfos_Ereadr2, TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom, "
        sSql &= " CASE TSC_Journal.Journal_Acte"
        sSql &= "   WHEN " & 1006 & " THEN '" & rmActe.GetString(1006) & "' "
        sSql &= "   WHEN " & 1008 & " THEN '" & rmActe.GetString(1008) & "' "
        sSql &= " END AS Journal_Acte_Lib, "
        sSql &= " TSC_Journal.Journal_Acte, "
        sSql &= " CASE TSC_Journal.Journal_Usage"
        For Each nUsage As Integer In [Enum].GetValues(GetType(Usage))
            sSql &= "	WHEN " & nUsage & " THEN '" & rmUsage.GetString(nUsage) & "' "
        Next
        sSql &= " END AS Journal_Usage_Lib, "
        sSql &= " TSC_Journal.Journal_Usage, TSC_Journal.Journal_Mnt_Debit, "
        sSql &= " COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif) AS Prix_Unitaire, "
        sSql &= " COALESCE(TSC_Journal.Division_Divcod,'') as Passage_Division_Lib, COALESCE(RJ.Regime_Lib,'') AS Passage_Regime_Lib, "
        sSql &= " COUNT(TSC_JournalResto.JournalResto_Id) AS NbPassages, "
        sSql &= " SUM(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif)) AS Prix_Montant, "
        sSql &= " TSC_Journal.Journal_Date_Heure_Action::date AS Journal_Date_Action, "
        sSql &= " GROUP_CONCAT(TO_CHAR(TSC_Journal.Journal_Date_Heure_Action::time, 'HH24:MI')) AS Journal_Heure_Action, "
        sSql &= " True::bool As A_Facturer, "
        sSql &= " GROUP_CONCAT(TSC_JournalResto.JournalResto_Id::text) AS JournalResto_Id_List, "
        sSql &= " ''::text As sTitrePeriode, "
        sSql &= " Null::date As Facture_Date_Debut, Null::date As Facture_Date_Fin, ''::text As Facture_Date_Limite, "
        sSql &= " ''::text As Num_Facture, 0::integer As Mnt_A_Regler, Null::integer As Facture_Tva, "
        sSql &= " ''::text AS Facture_Titre, Null::text AS Facture_CodeRolmre "
        sSql &= " FROM TSF_Hote "
        sSql &= "   INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        sSql &= "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
        sSql &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSql &= "   LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= "   LEFT JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
        sSql &= "   LEFT JOIN TSF_Regime AS RJ ON RJ.Regime_Id = TSC_Journal.Regime_Id "
        sSql &= " WHERE TSC_Journal.Journal_Passage_Ok "
        ' Mêmes passages que la liste : même choix forfait / argent, non encore facturés
        Select Case CStr(optFacturerJours.Value)
            Case "Forfait"
                sSql &= " AND (" & CStr(IIf(chkFactureInclureCafeteria.Checked, "TSC_Journal.Journal_Acte = " & 1008 & " OR ", "")) & "TSC_Journal.Journal_Mnt_Debit IS Null) "
            Case "Argent"
                sSql &= " AND (" & CStr(IIf(chkFactureInclureCafeteria.Checked, "TSC_Journal.Journal_Acte = " & 1008 & " OR ", "")) & "TSC_Journal.Journal_Mnt_Debit IS NOT Null) "
        End Select
        sSql &= "   AND TSC_JournalResto.Facture_Id IS Null "
        sSql &= RequeteWhere("")
        sSql &= "   AND TSF_Hote.Hote_Id IN (" & ListeHote & ") "
        sSql &= " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Elecom, TSF_Division.Division_Divcod, "
        sSql &= " TSF_Regime.Regime_Lib, TSF_Hote.Hote_Carte, TSF_Hote.Etab_Id, TSF_Hote.Hote_Mode, TSF_HoteProfil.HoteProfil_Forfait_Module, "
        sSql &= " TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, TSF_HoteInfos.HoteInfos_Ereadr1, TSF_HoteInfos.HoteInfos_Ereadr2,"
        sSql &= " TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom, "
        sSql &= " TSC_Journal.Journal_Acte, TSC_Journal.Journal_Usage, TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif,"
        sSql &= " Journal_Date_Action, TSC_Journal.Division_Divcod, RJ.Regime_Lib "
        sSql &= " ORDER BY Hote_Elenom, Hote_Elepre, TSF_Hote.Hote_Id, Journal_Date_Action, Journal_Heure_Action, TSC_Journal.Journal_Acte, TSC_Journal.Journal_Usage "

        If Not Variables.BDD.ExecuteSelect(sSql, "Hote", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return ds
    End Function

    ''' <summary>
    ''' Complète l'édition des factures (dsEditionFacture, table "Hote") : titre de la période et
    ''' jours du forfait pour toutes ; pour de nouvelles factures (bNouvelles), le numéro de
    ''' chaque hôte à partir du premier numéro saisi, son montant (lignes à facturer), la date
    ''' limite, la TVA, le titre et la période facturée.
    ''' </summary>
    Private Sub CompleterEditionFacture(ByVal bNouvelles As Boolean)
        Dim dt As DataTable = dsEditionFacture.Tables("Hote")
        Dim Jours() As DayOfWeek = {DayOfWeek.Monday, DayOfWeek.Tuesday, DayOfWeek.Wednesday, DayOfWeek.Thursday, DayOfWeek.Friday, DayOfWeek.Saturday, DayOfWeek.Sunday}
        Dim Fr As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("fr-FR")

        Dim NumFacture As Integer = CInt(Val(spnNumFacture.Value)) - 1
        Dim HotePrecedent As Integer = -1
        Dim Montants As New Dictionary(Of Integer, Integer)
        If bNouvelles Then
            For Each row As DataRow In dt.Rows
                Dim Hote_Id As Integer = CInt(row("Hote_Id"))
                If Not Montants.ContainsKey(Hote_Id) Then Montants.Add(Hote_Id, 0)
                If CBool(row("A_Facturer")) AndAlso Not IsDBNull(row("Prix_Montant")) Then Montants(Hote_Id) += CInt(row("Prix_Montant"))
            Next
        End If

        For Each row As DataRow In dt.Rows
            If bNouvelles Then
                If CInt(row("Hote_Id")) <> HotePrecedent Then
                    HotePrecedent = CInt(row("Hote_Id"))
                    NumFacture += 1
                End If
                row("Num_Facture") = String.Format("{0:000000}", NumFacture)
                row("Mnt_A_Regler") = Montants(CInt(row("Hote_Id")))
                row("Facture_Date_Debut") = tsPeriodeFacture.DateDebut.Date
                row("Facture_Date_Fin") = tsPeriodeFacture.DateFin.Date
                If CInt(Val(spnDelaiExigFacture.Value)) > 0 Then row("Facture_Date_Limite") = Date.Today.AddDays(CInt(Val(spnDelaiExigFacture.Value))).ToString("dd/MM/yy")
                If cboTva.Value IsNot Nothing AndAlso CInt(cboTva.Value) <> 0 Then row("Facture_Tva") = CInt(cboTva.Value)
                row("Facture_Titre") = txtTitreFacture.Text
            End If

            If Not IsDBNull(row("Facture_Date_Debut")) AndAlso Not IsDBNull(row("Facture_Date_Fin")) Then
                row("sTitrePeriode") = "Période du " & CDate(row("Facture_Date_Debut")).ToShortDateString & " au " & CDate(row("Facture_Date_Fin")).ToShortDateString
            End If

            ' Jours du forfait : un bit par jour de la semaine (dimanche = 1)
            If Not IsDBNull(row("HoteProfil_Forfait_Module")) Then
                Dim Liste As String = ""
                For Each Jour As DayOfWeek In Jours
                    If Conversion.Convert.IsBitTrue(CInt(row("HoteProfil_Forfait_Module")), CInt(Jour) + 1) Then
                        If Liste.Length > 0 Then Liste &= ", "
                        Liste &= Fr.DateTimeFormat.GetDayName(Jour)
                    End If
                Next
                row("JoursForfait") = Liste
            End If
        Next
    End Sub

    Private Sub cmdEditionDefinitive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditionDefinitive.Click
        If dsEditionFacture Is Nothing OrElse dsEditionFacture.Tables(0).Rows.Count = 0 Then Exit Sub
        If MessageBox.Show("Les factures imprimées vont être enregistrées et numérotées définitivement." & vbCrLf & "Voulez-vous continuer ?", _
                           Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

        UpdateDelai(CInt(cboEtabFacture.Value), CInt(Val(spnDelaiExigFacture.Value)))
        ValideFacture()
        ' Le fichier du Trésor public suit les factures validées
        If Variables.ConfigTS.Value("bRolmre", False) Then CreationFichierROLMRE(CInt(cboEtabFacture.Value), dsEditionFacture, False)
        ResetTab()
        InitGridFacture()
    End Sub

    Private Sub cmdEditerRTFVisa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTFVisa.Click
        ' Le visa est lu avec le numéro de facture (SelectVisaNumFacture)
        If fEditeurRTF Is Nothing Then SelectVisaNumFacture(CInt(cboEtabFacture.Value), True)
        If fEditeurRTF IsNot Nothing Then fEditeurRTF.ShowDialog()
    End Sub

    ''' <summary>Le visa des factures est gardé dans TSC_EtabCompta.</summary>
    Private Sub fEditeurRTF_SaveRTF(ByVal textRTF As String) Handles fEditeurRTF.SaveRTF
        If Not Variables.BDD.ExecuteCommandParam("UPDATE TSC_EtabCompta SET EtabCompta_Visa_Fact = @p0 WHERE Etab_Id = @p1", textRTF, CInt(cboEtabFacture.Value)) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

#Region " Onglet Historique "

    Private Sub cboEtabHisto_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabHisto.RowSelected
        SelectListeHisto()
        AccesBoutonsHisto()
    End Sub

    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        SelectListeHisto()
        AccesBoutonsHisto()
    End Sub

    Private Sub filterHoteHisto_SelectChanged() Handles filterHoteHisto.SelectChanged
        SelectListeHisto()
        AccesBoutonsHisto()
    End Sub

    Private Sub grdHisto_Cleared() Handles grdHisto.Cleared
        grdHisto.NbSelect = 0
        AccesBoutonsHisto()
    End Sub

    Private Sub grdHisto_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHisto.CellChange
        grdHisto.UpdateData()
        grdHisto.NbSelect = GetNbSelection()
        AccesBoutonsHisto()
    End Sub

    Private Sub grdHisto_SelectChange() Handles grdHisto.SelectChange
        grdHisto.UpdateData()
        grdHisto.NbSelect = GetNbSelection()
        AccesBoutonsHisto()
    End Sub

    Private Sub cmdDuplicata_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDuplicata.Click
        StartTraitement(AddressOf ImpressionDuplicata, Variables.fMain.ProgressBar)
    End Sub

    Private Sub cmdImprimerHistoFacture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerHistoFacture.Click
        StartTraitement(AddressOf ImpressionHistoFacture, Variables.fMain.ProgressBar)
    End Sub

    Private Sub cmdRegenererDiskTransfert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegenererDiskTransfert.Click
        StartTraitement(AddressOf RegenererDiskTransfert, Variables.fMain.ProgressBar)
    End Sub

    Private Sub BoutonsHistorique_SupprimerClick() Handles BoutonsHistorique.SupprimerClick
        If GetNbSelection() = 0 Then Exit Sub
        If Not IsFacturesSupprimables() Then
            MessageBox.Show("Une des factures sélectionnées fait partie d'une clôture de mois : elle ne peut être supprimée.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf MessageBox.Show("Supprimer les " & GetNbSelection() & " facture(s) sélectionnée(s) ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            DeleteFactures()
            ResetTab()
        End If
    End Sub

#End Region

End Class
