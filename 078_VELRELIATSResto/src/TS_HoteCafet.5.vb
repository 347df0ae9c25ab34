Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Forms

Partial Public Class TS_HoteCafet
    Inherits System.Windows.Forms.UserControl

#Region " Evènements "
    Public Delegate Sub ModeSaisieChangedEventHandler(ByVal Saisie As Boolean)
    Public Delegate Sub ConfigCafetChangedEventHandler()
#End Region

    ' ********** Méthodes publiques (appelées par la fiche hôte) **********

#Region " ChargeCafet "
    Public Sub ChargeCafet()
        ' Tag True marks the tab as loaded; ResetTab sets every tag back to False.
        tabCafet.SelectedTab.Tag = True
        Select Case tabCafet.SelectedTab.Key
            Case "Configuration"
                ChargeTabPageConfiguration()
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Annuel"
                AccesTab(Droit.Hote_CTL_Cafet_Histo, tabCafet.Tabs("Annuel"))
                SelectCafetAnnuel()
        End Select

        ValideControlCafet(False)
    End Sub
#End Region

#Region " ResetTab "
    Public Sub ResetTab()
        For Each twtabCour As Infragistics.Win.UltraWinTabControl.UltraTab In tabCafet.Tabs
            twtabCour.Tag = False
        Next
    End Sub
#End Region

#Region " ValideControlCafet "
    ''' <summary>
    ''' En saisie, seul l'onglet sélectionné reste accessible ; une fiche bloquée ne reçoit pas de passage.
    ''' </summary>
    Public Sub ValideControlCafet(ByVal bValue As Boolean)
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabCafet.Tabs
            tab.Enabled = tab.Selected OrElse Not bValue
        Next
        Select Case tabCafet.SelectedTab.Key
            Case "Historique"
                BoutonsCafetHistorique.Enabled = Not _Hote_Fiche_Bloque
        End Select
    End Sub
#End Region

#Region " AfficheProfil "
    Public Sub AfficheProfil()
        AfficheProfil(False)
    End Sub

    ''' <summary>
    ''' Comme pour le self : l'onglet Configuration est choisi, et en modification le tarif vide est
    ''' signalé.
    ''' </summary>
    Public Sub AfficheProfil(ByVal EnterModifMode As Boolean)
        tabCafet.SelectedTab = tabCafet.Tabs("Configuration")
        If EnterModifMode Then
            ErrorProvider.SetError(cboCafetTarif, rmMessage.GetString("TS_HoteCafet.erreur_tarifvide"))
            grpTarif.Visible = True
            BoutonsCafetConfiguration.PerformModifierClick()
        End If
    End Sub
#End Region

#Region " HasTarif "
    ''' <summary>
    ''' Vrai si l'hôte a un tarif de l'application de la cafétéria (celle de clsTarif).
    ''' </summary>
    Public Function HasTarif(ByVal HoteId As Integer) As Boolean
        Dim ds As New DataSet
        Dim bResultat As Boolean = False
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attendre)
        If BDD.ExecuteSelectParam("SELECT TSC_HoteTarif.Tarif_Id FROM TSC_HoteTarif INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id WHERE Hote_Id = @p0 AND Appli_Id = @p1", "HoteTarif", ds, HoteId, CInt([Global].Appli.Hote)) Then
            bResultat = ds.Tables("HoteTarif").Rows.Count > 0
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
        Return bResultat
    End Function
#End Region

    ' ********** Méthodes privées **********

#Region " Historique "
    ''' <summary>
    ''' Affiche les totaux des repas utilisés dans la configuration, les uns sous les autres.
    ''' </summary>
    Private Sub InitTotaux()
        lblTitreNbPetitDej.Visible = Variables.ConfigGeneral.Config_Pdj_Use
        lblNbPetitDej.Visible = lblTitreNbPetitDej.Visible
        lblTitreNbCollation.Visible = Variables.ConfigGeneral.Config_Coll_Use
        lblNbCollation.Visible = lblTitreNbCollation.Visible
        lblTitreNbDejeuner.Visible = Variables.ConfigGeneral.Config_Dej_Use
        lblNbDejeuner.Visible = lblTitreNbDejeuner.Visible
        lblTitreNbGouter.Visible = Variables.ConfigGeneral.Config_Gout_Use
        lblNbGouter.Visible = lblTitreNbGouter.Visible
        lblTitreNbDiner.Visible = Variables.ConfigGeneral.Config_Din_Use
        lblNbDiner.Visible = lblTitreNbDiner.Visible

        lblTitreNbPetitDej.Top = lblTitreTotalPassage.Top + CInt(IIf(lblTitreNbPetitDej.Visible, 17, 0))
        lblNbPetitDej.Top = lblTitreNbPetitDej.Top
        lblTitreNbCollation.Top = lblTitreNbPetitDej.Top + CInt(IIf(lblTitreNbCollation.Visible, 17, 0))
        lblNbCollation.Top = lblTitreNbCollation.Top
        lblTitreNbDejeuner.Top = lblTitreNbCollation.Top + CInt(IIf(lblTitreNbDejeuner.Visible, 17, 0))
        lblNbDejeuner.Top = lblTitreNbDejeuner.Top
        lblTitreNbGouter.Top = lblTitreNbDejeuner.Top + CInt(IIf(lblTitreNbGouter.Visible, 17, 0))
        lblNbGouter.Top = lblTitreNbGouter.Top
        lblTitreNbDiner.Top = lblTitreNbGouter.Top + CInt(IIf(lblTitreNbDiner.Visible, 17, 0))
        lblNbDiner.Top = lblTitreNbDiner.Top
        lblTitreNbExtra.Top = lblTitreNbDiner.Top + CInt(IIf(lblTitreNbExtra.Visible, 17, 0))
        lblNbExtra.Top = lblTitreNbExtra.Top
    End Sub

    ''' <summary>
    ''' Passage manuel à la cafétéria de l'hôte, saisi dans frmHotePassage : Nombre passages au tarif
    ''' de l'hôte (ou au montant saisi), avec les articles choisis s'il y en a.
    ''' </summary>
    Private Sub InsertCafetPassage(ByVal Date_Action As Date, ByVal Usage As Usage, ByVal Borne As Integer, ByVal Montant As Integer, ByVal Nombre As Integer, ByVal Detail As String, ByVal PltStd As Boolean, ByVal Aide As Boolean, ByVal ListeArticlesCafet As DataTable)
        Dim CompteDebit As Integer
        Dim CompteCredit As Integer
        Dim Tarif As Integer
        Dim Masque As String = ""
        Dim MontantTarif As Integer
        Dim ListeAnomalie As New ArrayList
        Dim lAnomalie As Long
        Dim ModuleForfait As Integer = 0
        Dim ds As New DataSet

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.AttenteBDD)
        If Not BDD.ExecuteSelectParam("SELECT HoteProfil_Forfait_Module FROM TSF_HoteProfil WHERE Hote_Id = @p0", "Profil", ds, _Hote_Id) Then GoTo Fin
        If _Hote_Mode = Mode.Forfait AndAlso ds.Tables("Profil").Rows.Count > 0 Then
            ModuleForfait = CInt(Conversion.Convert.SiDbNull(ds.Tables("Profil").Rows(0).Item("HoteProfil_Forfait_Module"), Conversion.Convert.RetourDbNull.Zero))
        End If

        Data.GetTarif(_Hote_Id, Appli.Resto, Usage, Borne, Tarif, Masque, MontantTarif)
        ' Un montant saisi remplace celui du tarif
        If Montant > 0 Then MontantTarif = Montant
        Resto.GetCompteCafet(_Hote_EleCom, _Etab_Id, CompteDebit, CompteCredit)
        ' Un passage manuel est marqué en anomalie Modification, comme au self
        ListeAnomalie.Add(VELRELIA.Global.Anomalie.Modification)
        lAnomalie = Conversion.Convert.EncodeToBit(ListeAnomalie)

        For i As Integer = 1 To Nombre
            Dim bResultat As Boolean
            If ListeArticlesCafet Is Nothing Then
                bResultat = Resto.SavePassageCafet(_Hote_Id, Acte.PassageCafet, Usage, MontantTarif, Date_Action, _Hote_Mode, _Hote_Regime, Borne, CompteDebit, CompteCredit, _
                                                   Journal.GetSoldeCompte(CompteDebit, _Hote_Id), Tarif.ToString, Masque, lAnomalie, Detail, False, Utils.GetNumSerie.ToString, Aide, PltStd)
            Else
                bResultat = Resto.SavePassageCafet(_Hote_Id, ListeArticlesCafet, Usage, MontantTarif, Date_Action, _Hote_Mode, _Hote_Regime, Borne, CompteDebit, CompteCredit, _
                                                   Journal.GetSoldeCompte(CompteDebit, _Hote_Id), Tarif.ToString, Masque, lAnomalie, Detail, False, Utils.GetNumSerie.ToString, Aide, ModuleForfait, -1, -1, False)
            End If
            If bResultat Then Evenement.SetEvenFiche(_Hote_Id, Acte.PassageCafet, "Ajout d'un passage manuel pour le " & Date_Action.ToShortDateString)
        Next
        SelectCafetHistorique()
Fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Faux dès qu'un passage sélectionné (ou d'un jour sélectionné) est facturé.
    ''' </summary>
    Private Function IsCafetPassageSupprimable() As Boolean
        Dim sListe As String = ""
        For Each row As UltraGridRow In grdCafetHistorique.Selected.Rows
            For Each sNumSerie As String In NumSeriesDeLaLigne(row)
                If sListe <> "" Then sListe &= ","
                sListe &= sNumSerie
            Next
        Next
        If sListe <> "" AndAlso Resto.IsRepasFacture(sListe) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Numéros de série des passages d'une ligne : la ligne d'un jour porte ceux de ses passages.
    ''' </summary>
    Private Function NumSeriesDeLaLigne(ByVal row As UltraGridRow) As List(Of String)
        Dim lst As New List(Of String)
        Dim NumSerieValeur As Long
        If row.Band.Index = 0 Then
            For Each rowDet As UltraGridRow In row.ChildBands(0).Rows
                If Long.TryParse(rowDet.Cells("Journal_Num_Serie").Text, NumSerieValeur) Then lst.Add(rowDet.Cells("Journal_Num_Serie").Text)
            Next
        ElseIf Long.TryParse(row.Cells("Journal_Num_Serie").Text, NumSerieValeur) Then
            lst.Add(row.Cells("Journal_Num_Serie").Text)
        End If
        Return lst
    End Function

    ''' <summary>
    ''' Supprime les passages sélectionnés (ou ceux des jours sélectionnés) dans une transaction, puis
    ''' affiche le rapport ; un jour que Journal.IsModifiable refuse n'est pas touché.
    ''' </summary>
    Private Sub DeleteCafetPassage()
        Dim fRapport As New frmRapport
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.AttenteBDD)
        Variables.Rapport.Clear()
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each row As UltraGridRow In grdCafetHistorique.Selected.Rows
                If Journal.IsModifiable(CDate(row.Cells("Jour").Value), _Etab_Id) Then
                    For Each sNumSerie As String In NumSeriesDeLaLigne(row)
                        Journal.DeletePassage(sNumSerie, _Hote_Id, Acte.Cafeteria_DeletePassage)
                    Next
                    Evenement.SetEvenFiche(_Hote_Id, Acte.PassageCafet, "Suppression d'un passage du " & row.Cells("Jour").Text)
                    Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoOk") & " (" & row.Cells("Jour").Text & ")")
                Else
                    Variables.Rapport.Add(rmErreur.GetString("SupprPassageRestoKo") & " (" & row.Cells("Jour").Text & "). " & rmErreur.GetString("BFMValide"), Drawing.Color.Red)
                    fRapport.Succes = False
                End If
            Next
            If Not BDD.CommitTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                grdCafetHistorique.ActiveRowSave()
                SelectCafetHistorique()
                Variables.fMain.RefreshHote()
                grdCafetHistorique.ActiveRowRestaure()
            End If
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
        fRapport.AfficheRapport(Variables.Rapport.Rtf)
    End Sub

    ''' <summary>
    ''' Données de l'édition de l'historique : les jours, passages et articles affichés.
    ''' </summary>
    Private Function EditionHistoResto() As DataSet
        If TypeOf grdCafetHistorique.DataSource Is DataSet Then Return CType(grdCafetHistorique.DataSource, DataSet).Copy()
        Return Nothing
    End Function
#End Region

#Region " Annuel "
    ''' <summary>
    ''' Passages à la cafétéria mois par mois, sur l'année scolaire ou les douze derniers mois :
    ''' nombre par repas, nombre total et montant.
    ''' </summary>
    Private Sub SelectCafetAnnuel()
        Dim ds As New DataSet
        Dim dDebut As Date
        Dim dFin As Date
        Dim sSql As String
        If CStr(optTypeCafetAnnuel.Value) = "J-12" Then
            dFin = Now.Date.AddDays(1)
            dDebut = New Date(Now.Year, Now.Month, 1).AddMonths(-11)
        Else
            dDebut = DateDebutAnneeSco.Date
            dFin = DateFinAnneeSco.Date.AddDays(1)
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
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
        If BDD.ExecuteSelectParam(sSql, "Annuel", ds, _Hote_Id, CInt(Acte.ClicCafet), dDebut, dFin) Then
            grdCafetAnnuel.BeginUpdate()
            grdCafetAnnuel.DataSource = ds
            grdCafetAnnuel.DataBind()
            For Each col As UltraGridColumn In grdCafetAnnuel.Bands(0).Columns
                col.Header.Caption = rmLibelle.GetString("TS_HoteCafet." & col.Key)
                If col.Key <> "Mois" Then col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            Next
            grdCafetAnnuel.EndUpdate()
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    Private Function EditionCafetAnnuel() As DataSet
        If TypeOf grdCafetAnnuel.DataSource Is DataSet Then Return CType(grdCafetAnnuel.DataSource, DataSet).Copy()
        Return Nothing
    End Function
#End Region

End Class
