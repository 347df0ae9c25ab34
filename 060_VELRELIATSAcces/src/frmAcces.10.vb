Imports VELRELIA.Global
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmAcces

#Region " Chargement et onglets "

    Private Sub frmAcces_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Me.DesignMode Then
            dtHisto.InitPeriode(ControlsLook.TS_Periode.InitDate.Mois)
            dtPeriodeEdition.InitPeriode(ControlsLook.TS_Periode.InitDate.Mois)
            dtDateEdition.Value = Date.Today
            dtHeureEdition.Text = Date.Now.ToString("HH:mm")
        End If
    End Sub

    Private Sub tabAcces_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabAcces.SelectedTabChanged
        If tabAcces.SelectedTab.Tag Is Nothing OrElse tabAcces.SelectedTab.Tag = False Then
            ChargeTabAcces()
        End If
    End Sub

    ''' <summary>
    ''' Le Tag de l'onglet marque son chargement ; ResetTab le remet à False pour tous les autres.
    ''' </summary>
    Private Sub ChargeTabAcces()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        tabAcces.SelectedTab.Tag = True
        Select Case tabAcces.SelectedTab.Key
            Case "Historique" : ChargeTabPageHistorique()
            Case "Edition" : ChargeTabPageEdition()
            Case "Recap" : ChargeTabPageRecap()
            Case "Lecteur" : ChargeTabPageLecteur()
            Case "Autorisation" : ChargeTabPageAutorisation()
            Case "Groupe" : ChargeTabPageGroupe()
            Case "GrilleType" : ChargeTabPageGrilleType()
            Case "Regroupement" : ChargeTabPageRegroupement()
        End Select
        ModeControlAcces(False)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ResetTab()
        For Each itab As UltraTab In tabAcces.Tabs
            itab.Tag = False
        Next
        tabAcces.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' En saisie, seul l'onglet sélectionné reste accessible, et ses grilles horaires s'ouvrent.
    ''' </summary>
    Private Sub ModeControlAcces(ByVal Saisie As Boolean)
        For Each itab As UltraTab In tabAcces.Tabs
            itab.Enabled = itab.Selected OrElse Not Saisie
        Next
        Select Case tabAcces.SelectedTab.Key
            Case "Lecteur"
                pnlGrille.Enabled = Saisie
                pnlPouss.Enabled = Saisie
                pnlTimer.Enabled = Saisie
                cmdLecteurTout.Enabled = Saisie
                cmdLecteurAucun.Enabled = Saisie
                cmdLecteurReprise.Enabled = Saisie
                chkLecteur_Timer_Vacances.Enabled = Saisie
                cmdLecteurImprimer.Enabled = Not Saisie
                cmdGrilleLecteurImprimer.Enabled = Not Saisie
            Case "Autorisation"
                pnlGrilleHote1.Enabled = Saisie
                cboAutorisationLecteur.Enabled = Not Saisie
                cmdAutorisationImprimer.Enabled = Not Saisie
            Case "Groupe"
                pnlGrilleGroupe1.Enabled = Saisie
                cboGroupe.Enabled = Not Saisie
                cmdGroupeConfigGroupe.Enabled = Not Saisie
                cmdGroupeImprimer.Enabled = Not Saisie
            Case "GrilleType"
                pnlGrilleType.Enabled = Saisie
        End Select
        ModeSaisie = Saisie
    End Sub

    Public Sub AfficheHisto()
        tabAcces.SelectedTab = tabAcces.Tabs("Historique")
    End Sub

    Public Sub AfficheEdit()
        tabAcces.SelectedTab = tabAcces.Tabs("Edition")
    End Sub

    Public Sub AfficheConfig()
        tabAcces.SelectedTab = tabAcces.Tabs("Lecteur")
    End Sub

#End Region

#Region " Outils "

    ''' <summary>
    ''' Exécute dans une même transaction chaque commande : son texte, puis ses valeurs (@p0, @p1...).
    ''' </summary>
    Private Function ExecuteTransaction(ByVal Commandes As List(Of Object())) As Boolean
        If Not BDD.Open() OrElse Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        For Each Commande As Object() In Commandes
            Dim Valeurs(Commande.Length - 2) As Object
            Array.Copy(Commande, 1, Valeurs, 0, Commande.Length - 1)
            If Not BDD.ExecuteCommandParam(CStr(Commande(0)), Valeurs) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                BDD.RollbackTransaction(False)
                BDD.Close()
                Return False
            End If
        Next
        If Not BDD.CommitTransaction(False) OrElse Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Private Function Selection(ByVal Requete As String, ByVal ParamArray Valeurs() As Object) As DataSet
        Dim ds As New DataSet
        If Not BDD.ExecuteSelectParam(Requete, "Liste", ds, Valeurs) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return ds
    End Function

    ' Les sept jours d'une grille horaire, dans l'ordre des colonnes _Lun à _Dim.
    Private Shared ReadOnly Jours As String() = {"Lun", "Mar", "Mer", "Jeu", "Ven", "Sam", "Dim"}

    Private Function GrilleDeLigne(ByVal Row As UltraGridRow, ByVal Prefixe As String) As String()
        Dim Valeur(6) As String
        For i As Integer = 0 To 6
            Dim v As Object = Row.Cells(Prefixe & Jours(i)).Value
            Valeur(i) = If(IsDBNull(v) OrElse v Is Nothing OrElse CStr(v).Trim = "", C_Aucun, CStr(v))
        Next
        Return Valeur
    End Function

    Private Sub GrilleVersLigne(ByVal Row As UltraGridRow, ByVal Prefixe As String, ByVal Valeur As String())
        For i As Integer = 0 To 6
            Row.Cells(Prefixe & Jours(i)).Value = Valeur(i)
        Next
    End Sub

    Private Sub MasqueGrilles(ByVal Grid As ControlsLook.TS_Grid, ByVal ParamArray Prefixes() As String)
        For Each Prefixe As String In Prefixes
            For Each Jour As String In Jours
                Grid.Bands(0).Columns(Prefixe & Jour).Hidden = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' Reprend une grille existante (grille type, lecteur, groupe ou hôte) choisie dans frmAccesGrilleSelect.
    ''' </summary>
    Private Sub RepriseGrille(ByVal GrilleDroit As ControlsLook.TS_Grille)
        Dim frm As New frmAccesGrilleSelect
        If frm.ShowDialog() = DialogResult.OK AndAlso frm.Valeur IsNot Nothing Then
            GrilleDroit.Valeur = frm.Valeur
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Écrit le DataSet dans EditionDir\&lt;Etat&gt;.xml et ouvre l'édition.
    ''' </summary>
    Private Sub Imprimer(ByVal ds As DataSet, ByVal Etat As Integer, ByVal Titre As String, Optional ByVal Critere As String = "", Optional ByVal Tri As ControlsLook.TS_ComboTri = Nothing, Optional ByVal Imprimante As String = "")
        If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("frmAcces.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim Fichier As String = Variables.EditionDir & "\" & Etat & ".xml"
        Try
            If System.IO.File.Exists(Fichier) Then System.IO.File.Delete(Fichier)
            ds.WriteXml(Fichier, XmlWriteMode.WriteSchema)
            Dim oFrm As New Crystal.frmCrystal(Imprimante)
            If Tri Is Nothing OrElse Tri.DataValue Is Nothing Then
                oFrm.PrintEtat(Etat, 1, Titre, Critere)
            Else
                oFrm.PrintEtat(Etat, 1, Titre, Critere, CInt(Tri.DataValue))
            End If
            oFrm.ShowDialog()
            oFrm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " Historique "

    Private Sub ChargeTabPageHistorique()
        Autorisation.AccesTab(Droit.Acces_Historique, tabAcces.Tabs("Historique"))
        BoutonsHistoSupprimer.AccesBoutons(Droit.Acces_Historique)
        BoutonsHistoSupprimer.ModeEdit = ControlsLook.ModeEdit.Consultation
        grdHistoAcces.ModeEdit = ControlsLook.ModeEdit.Consultation
        cboHistoEtab.Init()
        grdHistoAcces.Clear()
    End Sub

    Private Sub SelectHistoAcces()
        Dim sSql As String
        sSql = "SELECT ACC_Passage.Passage_Id, ACC_Passage.Hote_Id, ACC_Passage.Lecteur_Id, ACC_Passage.Passage_Num_Serie, "
        sSql &= " ACC_Passage.Passage_Date_Heure, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, ACC_Lecteur.Lecteur_Lib, "
        sSql &= " ACC_Passage.Passage_Refus, ACC_Passage.Passage_Remote, TSF_Hote.Etab_Id "
        sSql &= "FROM ACC_Passage "
        sSql &= " INNER JOIN TSF_Hote ON ACC_Passage.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= " LEFT JOIN ACC_Lecteur ON ACC_Passage.Lecteur_Id = ACC_Lecteur.Lecteur_Id "
        sSql &= "WHERE ACC_Passage.Passage_Date_Heure >= @p0 AND ACC_Passage.Passage_Date_Heure < @p1 "
        If cboHistoEtab.Value Is Nothing Then
            sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") AND @p2 = 0 "
        Else
            sSql &= " AND TSF_Hote.Etab_Id = @p2 "
        End If
        sSql &= "ORDER BY ACC_Passage.Passage_Date_Heure "

        Dim ds As DataSet = Selection(sSql, dtHisto.DateDebut.Date, dtHisto.DateFin.Date.AddDays(1), If(cboHistoEtab.Value Is Nothing, 0, CInt(cboHistoEtab.Value)))
        If ds Is Nothing Then Exit Sub
        grdHistoAcces.BeginUpdate()
        grdHistoAcces.RempliGrid(ds, True, False, False, False)
        With grdHistoAcces.Bands(0)
            .Columns("Passage_Id").Hidden = True
            .Columns("Hote_Id").Hidden = True
            .Columns("Lecteur_Id").Hidden = True
            .Columns("Passage_Num_Serie").Hidden = True
            .Columns("Etab_Id").Hidden = True
        End With
        grdHistoAcces.EndUpdate()
    End Sub

    Private Sub cmdHistoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        SelectHistoAcces()
        cmdHistoAppliquer.Visible = False
    End Sub

    Private Sub grdHistoAcces_Cleared() Handles grdHistoAcces.Cleared
        cmdHistoAppliquer.Visible = True
    End Sub

    Private Sub dtHisto_ValueChanged() Handles dtHisto.ValueChanged
        grdHistoAcces.Clear()
    End Sub

    Private Sub cboHistoEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoEtab.RowSelected
        grdHistoAcces.Clear()
    End Sub

    ''' <summary>
    ''' Supprime les passages sélectionnés (et leurs lignes de journal) par Acces.DeletePassage, dans
    ''' une transaction ; le rapport dit ceux que la clôture de la journée a gardés.
    ''' </summary>
    Private Sub BoutonsHistoSupprimer_SupprimerClick() Handles BoutonsHistoSupprimer.SupprimerClick
        If grdHistoAcces.Selected.Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteAcces.MsgBoxSelectAccesPassage"), Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        If MessageBox.Show(rmMessage.GetString("TS_HoteAcces.MsgBoxSupprAccesPassage"), Application.ProductName, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Variables.Rapport.Clear()
        If Not BDD.Open() OrElse Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each Row As UltraGridRow In grdHistoAcces.Selected.Rows
                Acces.DeletePassage(Row.Cells("Passage_Num_Serie").Text, CInt(Row.Cells("Hote_Id").Value), CInt(Row.Cells("Lecteur_Id").Value), CDate(Row.Cells("Passage_Date_Heure").Value), CInt(Row.Cells("Etab_Id").Value))
            Next
            If Not BDD.CommitTransaction() OrElse Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            SelectHistoAcces()
            ResetTab()
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        Dim frmRapport As New Forms.frmRapport
        frmRapport.AfficheRapport(Variables.Rapport)
    End Sub

    ''' <summary>
    ''' Passage manuel collectif : les hôtes choisis dans frmHotePassage reçoivent chacun leurs passages
    ''' par InsertAccesPassage.
    ''' </summary>
    Private Sub cmdAccesMultiple_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAccesMultiple.Click
        Dim AccesPass As New Forms.frmHotePassage
        AccesPass.DebitMultiple = True
        AccesPass.Appli_Id = Appli.TSCantine
        AccesPass.Etab_Id = CInt(cboHistoEtab.Value)
        AccesPass.SelectHoteVisible = True

        If AccesPass.ShowDialog() = DialogResult.OK AndAlso AccesPass.Valeur.Trim <> "" Then
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
            For Each Hote_Id As String In AccesPass.Valeur.Split(",")
                InsertAccesPassage(CInt(Hote_Id), AccesPass.Date_Action, AccesPass.Lecteur, AccesPass.Nombre, AccesPass.Detail)
            Next
            If AccesPass.Date_Action < dtHisto.DateDebut Then
                dtHisto.DateDebut = AccesPass.Date_Action
            ElseIf AccesPass.Date_Action > dtHisto.DateFin Then
                dtHisto.DateFin = AccesPass.Date_Action
            End If
            SelectHistoAcces()
            cmdHistoAppliquer.Visible = False
            ResetTab()
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        End If
        AccesPass.Dispose()
    End Sub

#End Region

#Region " Editions "

    Private Sub ChargeTabPageEdition()
        Autorisation.AccesTab(Droit.Acces_Edition, tabAcces.Tabs("Edition"))
        VELRELIA.Global.Controls.RempliCombo("SELECT Lecteur_Id, Lecteur_Lib FROM ACC_Lecteur ORDER BY Lecteur_Lib ", cboEditionLecteur, "Lecteur_Id", "Lecteur_Lib")
        Dim Filtres As Object(,) = {{filterAccepte, Edition.Acces.PassageAccepte}, {filterRefuse, Edition.Acces.PassageRefuse}, {filterSansPassage, Edition.Acces.SansPassage}, {filterPresent, Edition.Acces.Presence}, {filterAbsent, Edition.Acces.Absence}}
        For i As Integer = 0 To Filtres.GetUpperBound(0)
            Filtres(i, 0).Appli = Appli.Acces
            Filtres(i, 0).Fichier = Variables.FilterDir & "\" & CInt(Filtres(i, 1))
        Next
        Dim xml As New Edition.XMLEdit(Variables.FilterDir & "\" & CInt(Edition.Acces.LieeAuxAcces))
        xml.ReadSelect(tabPageEdition)
        ModeEdition()
    End Sub

    ''' <summary>
    ''' Les deux jeux d'options n'en forment qu'un : cocher l'un décoche l'autre. Seuls le filtre et
    ''' le tri de l'édition choisie sont affichés.
    ''' </summary>
    Private Sub ModeEdition()
        Dim Choix As String = If(optEditionAcces1.CheckedIndex >= 0, CStr(optEditionAcces1.Value), CStr(optEditionAcces2.Value))
        filterAccepte.Visible = (Choix = "Accepte") : triAccepte.Visible = filterAccepte.Visible
        filterRefuse.Visible = (Choix = "Refuse") : triRefuse.Visible = filterRefuse.Visible
        filterSansPassage.Visible = (Choix = "SansPassage") : triSansPassage.Visible = filterSansPassage.Visible
        filterPresent.Visible = (Choix = "Present") : triPresent.Visible = filterPresent.Visible
        filterAbsent.Visible = (Choix = "Absent") : triAbsent.Visible = filterAbsent.Visible
        dtPeriodeEdition.Enabled = optEditionAcces1.CheckedIndex >= 0
        cboEditionLecteur.Enabled = optEditionAcces2.CheckedIndex >= 0
        dtDateEdition.Enabled = cboEditionLecteur.Enabled
        dtHeureEdition.Enabled = cboEditionLecteur.Enabled
    End Sub

    Private Sub optEditionAcces1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionAcces1.ValueChanged
        If optEditionAcces1.CheckedIndex >= 0 Then optEditionAcces2.CheckedIndex = -1
        ModeEdition()
    End Sub

    Private Sub optEditionAcces2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionAcces2.ValueChanged
        If optEditionAcces2.CheckedIndex >= 0 Then optEditionAcces1.CheckedIndex = -1
        ModeEdition()
    End Sub

    Private Function FiltreHote(ByVal Filtre As ControlsActif.TS_Filtrer) As String
        If Filtre.Checked Then Return Filtre.WhereValue
        Return " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
    End Function

    Private Sub cmdEditionImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditionImprimer.Click
        Dim sSql As String
        Dim ds As DataSet = Nothing
        Dim Titre As String
        Dim Filtre As ControlsActif.TS_Filtrer
        Dim Tri As ControlsLook.TS_ComboTri
        Dim Etat As Edition.Acces
        Dim Debut As Date = dtPeriodeEdition.DateDebut.Date
        Dim Fin As Date = dtPeriodeEdition.DateFin.Date.AddDays(1)
        Dim Choix As String = If(optEditionAcces1.CheckedIndex >= 0, CStr(optEditionAcces1.Value), CStr(optEditionAcces2.Value))

        Dim xml As New Edition.XMLEdit(Variables.FilterDir & "\" & CInt(Edition.Acces.LieeAuxAcces))
        xml.WriteSelect(tabPageEdition, False)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Select Case Choix
            Case "Accepte", "Refuse"
                If Choix = "Accepte" Then
                    Filtre = filterAccepte : Tri = triAccepte : Etat = Edition.Acces.PassageAccepte : Titre = "PASSAGES ACCEPTES"
                Else
                    Filtre = filterRefuse : Tri = triRefuse : Etat = Edition.Acces.PassageRefuse : Titre = "PASSAGES REFUSES"
                End If
                sSql = "SELECT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Division_DivCod, Lecteur_Lib, Passage_Date_Heure "
                sSql &= "FROM ACC_Passage "
                sSql &= " INNER JOIN TSF_Hote ON ACC_Passage.Hote_Id = TSF_Hote.Hote_Id "
                sSql &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                sSql &= " LEFT JOIN ACC_Lecteur ON ACC_Passage.Lecteur_Id = ACC_Lecteur.Lecteur_Id "
                sSql &= "WHERE Passage_Date_Heure >= @p0 AND Passage_Date_Heure < @p1 AND COALESCE(Passage_Refus, False) = @p2 "
                sSql &= FiltreHote(Filtre)
                sSql &= "ORDER BY Passage_Date_Heure "
                ds = Selection(sSql, Debut, Fin, Choix = "Refuse")
            Case "SansPassage"
                Filtre = filterSansPassage : Tri = triSansPassage : Etat = Edition.Acces.SansPassage : Titre = "HOTES SANS PASSAGE"
                sSql = "SELECT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Division_DivCod "
                sSql &= "FROM TSF_Hote "
                sSql &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                sSql &= "WHERE NOT EXISTS (SELECT 1 FROM ACC_Passage WHERE ACC_Passage.Hote_Id = TSF_Hote.Hote_Id "
                sSql &= "   AND Passage_Date_Heure >= @p0 AND Passage_Date_Heure < @p1) "
                sSql &= FiltreHote(Filtre)
                sSql &= "ORDER BY Hote_EleNom, Hote_ElePre "
                ds = Selection(sSql, Debut, Fin)
            Case Else
                ' Présents / absents : un passage accepté sur le lecteur, le jour choisi, avant l'heure choisie.
                Dim Heure As TimeSpan
                If Not TimeSpan.TryParse(dtHeureEdition.Text, Heure) Then Heure = TimeSpan.FromDays(1)
                Debut = CDate(dtDateEdition.Value).Date
                Fin = Debut.Add(Heure)
                If Choix = "Present" Then
                    Filtre = filterPresent : Tri = triPresent : Etat = Edition.Acces.Presence : Titre = "LISTE DES PRESENTS"
                Else
                    Filtre = filterAbsent : Tri = triAbsent : Etat = Edition.Acces.Absence : Titre = "LISTE DES ABSENTS"
                End If
                sSql = "SELECT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Division_DivCod "
                sSql &= "FROM TSF_Hote "
                sSql &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                sSql &= "WHERE " & If(Choix = "Present", "", "NOT ") & "EXISTS (SELECT 1 FROM ACC_Passage WHERE ACC_Passage.Hote_Id = TSF_Hote.Hote_Id "
                sSql &= "   AND NOT COALESCE(Passage_Refus, False) AND Passage_Date_Heure >= @p0 AND Passage_Date_Heure < @p1 "
                sSql &= "   AND (@p2 = 0 OR ACC_Passage.Lecteur_Id = @p2)) "
                sSql &= FiltreHote(Filtre)
                sSql &= "ORDER BY Hote_EleNom, Hote_ElePre "
                ds = Selection(sSql, Debut, Fin, If(cboEditionLecteur.Value Is Nothing, 0, CInt(cboEditionLecteur.Value)))
                Titre &= vbCrLf & "Le " & Debut.ToShortDateString & " à " & Fin.ToString("HH:mm") & If(cboEditionLecteur.Value Is Nothing, "", " - " & cboEditionLecteur.Text)
        End Select
        If optEditionAcces1.CheckedIndex >= 0 Then
            Titre &= vbCrLf & "Période du " & dtPeriodeEdition.DateDebut.ToShortDateString & " au " & dtPeriodeEdition.DateFin.ToShortDateString
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        Imprimer(ds, Etat, Titre, Filtre.WhereValueToText, Tri, cboImprimante.PrinterName)
    End Sub

#End Region

#Region " Récapitulatif "

    Private Sub ChargeTabPageRecap()
        Autorisation.AccesTab(Droit.Acces_Historique, tabAcces.Tabs("Recap"))
        grdRecap.ModeEdit = ControlsLook.ModeEdit.Consultation
        VELRELIA.Global.Controls.RempliCombo("SELECT Lecteur_Id, Lecteur_Lib FROM ACC_Lecteur ORDER BY Lecteur_Lib ", cboLecteurRecap, "Lecteur_Id", "Lecteur_Lib")
    End Sub

    ''' <summary>
    ''' Hôtes autorisés sur le lecteur choisi, en propre ou par leurs groupes, et la grille du lecteur.
    ''' </summary>
    Private Sub cboLecteurRecap_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboLecteurRecap.RowSelected
        If cboLecteurRecap.Value Is Nothing Then Exit Sub
        Dim Lecteur_Id As Integer = CInt(cboLecteurRecap.Value)
        Dim sSql As String
        sSql = "SELECT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, NULL::varchar AS Groupe_Lib, HoteLecteur_Debut AS Date_Debut, HoteLecteur_Fin AS Date_Fin "
        sSql &= "FROM ACC_HoteLecteur INNER JOIN TSF_Hote ON ACC_HoteLecteur.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= "WHERE ACC_HoteLecteur.Lecteur_Id = @p0 "
        sSql &= "UNION "
        sSql &= "SELECT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Groupe_Lib, GroupeLecteur_Debut, GroupeLecteur_Fin "
        sSql &= "FROM ACC_GroupeLecteur "
        sSql &= " INNER JOIN TSF_Groupe ON ACC_GroupeLecteur.Groupe_Id = TSF_Groupe.Groupe_Id "
        sSql &= " INNER JOIN TSF_GroupeHote ON ACC_GroupeLecteur.Groupe_Id = TSF_GroupeHote.Groupe_Id "
        sSql &= " INNER JOIN TSF_Hote ON TSF_GroupeHote.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= "WHERE ACC_GroupeLecteur.Lecteur_Id = @p0 "
        sSql &= "ORDER BY 2, 3 "
        Dim ds As DataSet = Selection(sSql, Lecteur_Id)
        If ds Is Nothing Then Exit Sub
        grdRecap.BeginUpdate()
        grdRecap.RempliGrid(ds, True, False, False, False)
        grdRecap.Bands(0).Columns("Hote_Id").Hidden = True
        grdRecap.EndUpdate()

        Dim dsLecteur As DataSet = Selection("SELECT * FROM ACC_Lecteur WHERE Lecteur_Id = @p0", Lecteur_Id)
        If dsLecteur IsNot Nothing AndAlso dsLecteur.Tables(0).Rows.Count > 0 Then
            Dim Valeur(6) As String
            For i As Integer = 0 To 6
                Valeur(i) = Conversion.Convert.SiDbNull(dsLecteur.Tables(0).Rows(0)("Lecteur_Grille_" & Jours(i)), Conversion.Convert.RetourDbNull.ChaineVide)
                If Valeur(i).Trim = "" Then Valeur(i) = C_Aucun
            Next
            GrilleRecap.Valeur = Valeur
        End If
    End Sub

#End Region

#Region " Lecteurs "

    Private Sub ChargeTabPageLecteur()
        Autorisation.AccesTab(Droit.Acces_Configuration, tabAcces.Tabs("Lecteur"))
        BoutonsLecteur.AccesBoutons(Droit.Acces_Configuration)
        BoutonsLecteur.ModeEdit = ControlsLook.ModeEdit.Consultation
        grdLecteur.ModeEdit = ControlsLook.ModeEdit.Consultation
        SelectListeLecteur()
    End Sub

    Private Sub SelectListeLecteur()
        Dim sSql As String = "SELECT Lecteur_Id, Lecteur_Lib, Lecteur_Note, Lecteur_Actif, Lecteur_Libre, Lecteur_Telecommandable, "
        sSql &= " Lecteur_Adr_Pic, Lecteur_Type, Lecteur_Photo, "
        sSql &= " (SELECT MIN(Regroupement_Id) FROM ACC_RegroupementLecteur R WHERE R.Lecteur_Id = ACC_Lecteur.Lecteur_Id) AS Regroupement_Id, "
        For Each Prefixe As String In New String() {"Lecteur_Grille_", "Lecteur_Pouss_", "Lecteur_Timer_"}
            For Each Jour As String In Jours
                sSql &= Prefixe & Jour & ", "
            Next
        Next
        sSql &= " COALESCE(Lecteur_Timer_IgnoreVacances, False) AS Lecteur_Timer_IgnoreVacances "
        sSql &= "FROM ACC_Lecteur ORDER BY Lecteur_Lib "
        Dim ds As DataSet = Selection(sSql)
        If ds Is Nothing Then Exit Sub

        grdLecteur.BeginUpdate()
        grdLecteur.RempliGrid(ds, True, False, False, False)
        grdLecteur.Bands(0).Columns("Lecteur_Id").Hidden = True
        grdLecteur.Bands(0).Columns("Lecteur_Timer_IgnoreVacances").Hidden = True
        MasqueGrilles(grdLecteur, "Lecteur_Grille_", "Lecteur_Pouss_", "Lecteur_Timer_")
        Dim ListRegroupement As New ValueList
        ListRegroupement.ValueListItems.Add(DBNull.Value, " ")
        Dim dsRegroupement As DataSet = Selection("SELECT Regroupement_Id, Regroupement_Lib FROM ACC_Regroupement ORDER BY Regroupement_Lib")
        If dsRegroupement IsNot Nothing Then
            For Each R As DataRow In dsRegroupement.Tables(0).Rows
                ListRegroupement.ValueListItems.Add(R("Regroupement_Id"), CStr(R("Regroupement_Lib")))
            Next
        End If
        grdLecteur.Bands(0).Columns("Regroupement_Id").ValueList = ListRegroupement
        grdLecteur.EndUpdate()

        AfficheInfoAccesLibre()
        ActiveLecteurRow = Nothing
        If grdLecteur.Rows.Count > 0 Then grdLecteur.ActiveRow = grdLecteur.Rows(0)
    End Sub

    ' La ligne dont les grilles Grille, Pouss et Timer montrent les valeurs : en saisie, elles lui
    ' reviennent quand on change de ligne.
    Private ActiveLecteurRow As UltraGridRow

    Private Sub AfficheInfoAccesLibre()
        Dim Nb As Integer = 0
        For Each Row As UltraGridRow In grdLecteur.Rows
            If Not IsDBNull(Row.Cells("Lecteur_Libre").Value) AndAlso CBool(Row.Cells("Lecteur_Libre").Value) Then Nb += 1
        Next
        ' Le texte du concepteur, avec [NB] et [S], est gardé dans le Tag.
        If lblInfoAccesLibre.Tag Is Nothing Then lblInfoAccesLibre.Tag = lblInfoAccesLibre.Text
        lblInfoAccesLibre.Text = CStr(lblInfoAccesLibre.Tag).Replace("[NB]", Nb.ToString).Replace("[S]", If(Nb > 1, "s", ""))
        lblInfoAccesLibre.Visible = Nb > 0
    End Sub

    Private Sub AffichePhoto(ByVal Row As UltraGridRow)
        pctApercu.Image = Nothing
        Dim Photo As String = Row.Cells("Lecteur_Photo").Text
        If Photo <> "" AndAlso System.IO.File.Exists(Photo) Then pctApercu.Image = System.Drawing.Image.FromFile(Photo)
    End Sub

    Private Sub grdLecteur_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLecteur.AfterRowActivate
        If grdLecteur.ActiveRow Is Nothing Then Exit Sub
        If grdLecteur.ModeEdit <> ControlsLook.ModeEdit.Consultation AndAlso ActiveLecteurRow IsNot Nothing Then RecupLecteur(ActiveLecteurRow)
        ActiveLecteurRow = grdLecteur.ActiveRow
        AffectLecteur(ActiveLecteurRow)
        AffichePhoto(ActiveLecteurRow)
    End Sub

    Private Sub grdLecteur_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdLecteur.BeforeCellActivate
        If grdLecteur.ModeEdit = ControlsLook.ModeEdit.Consultation Then
            e.Cancel = True
        ElseIf grdLecteur.ModeEdit = ControlsLook.ModeEdit.Ajout AndAlso e.Cell.Row IsNot grdLecteur.Rows(grdLecteur.Rows.Count - 1) Then
            ' En ajout, seule la nouvelle ligne se saisit.
            e.Cancel = True
        End If
    End Sub

    Private Sub grdLecteur_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdLecteur.CellChange
        grdLecteur.UpdateData()
        Select Case e.Cell.Column.Key.ToUpper
            Case "LECTEUR_LIBRE" : AfficheInfoAccesLibre()
            Case "LECTEUR_PHOTO" : AffichePhoto(e.Cell.Row)
        End Select
    End Sub

    Private Sub BoutonsLecteur_AjouterClick() Handles BoutonsLecteur.AjouterClick
        grdLecteur.ModeEdit = ControlsLook.ModeEdit.Ajout
        ModeControlAcces(True)
        Dim Row As UltraGridRow = grdLecteur.Bands(0).AddNew()
        Row.Cells("Lecteur_Actif").Value = True
        Row.Cells("Lecteur_Libre").Value = False
        Row.Cells("Lecteur_Telecommandable").Value = False
        Row.Cells("Lecteur_Timer_IgnoreVacances").Value = False
        GrilleVersLigne(Row, "Lecteur_Grille_", New String() {C_Tout, C_Tout, C_Tout, C_Tout, C_Tout, C_Tout, C_Tout})
        GrilleVersLigne(Row, "Lecteur_Pouss_", New String() {C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun})
        GrilleVersLigne(Row, "Lecteur_Timer_", New String() {C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun})
        If ActiveLecteurRow IsNot Nothing Then RecupLecteur(ActiveLecteurRow)
        ActiveLecteurRow = Row
        AffectLecteur(Row)
        grdLecteur.PerformAction(UltraGridAction.ExitEditMode, False, False)
        grdLecteur.CellFocus(grdLecteur.Rows.Count - 1, "Lecteur_Lib")
    End Sub

    Private Sub BoutonsLecteur_ModifierClick() Handles BoutonsLecteur.ModifierClick
        If grdLecteur.ActiveRow Is Nothing Then
            BoutonsLecteur.Cancel = True
            Exit Sub
        End If
        grdLecteur.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlAcces(True)
        grdLecteur.PerformAction(UltraGridAction.ExitEditMode, False, False)
    End Sub

    Private Sub BoutonsLecteur_SupprimerClick() Handles BoutonsLecteur.SupprimerClick
        If grdLecteur.ActiveRow Is Nothing Then Exit Sub
        If MessageBox.Show("Supprimer le lecteur " & grdLecteur.ActiveRow.Cells("Lecteur_Lib").Text & " et ses droits ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim Lecteur_Id As Integer = CInt(grdLecteur.ActiveRow.Cells("Lecteur_Id").Value)
        Dim Commandes As New List(Of Object())
        For Each Table As String In New String() {"ACC_HoteLecteur", "ACC_GroupeLecteur", "ACC_RegroupementLecteur", "ACC_Lecteur"}
            Commandes.Add(New Object() {"DELETE FROM " & Table & " WHERE Lecteur_Id = @p0", Lecteur_Id})
        Next
        If ExecuteTransaction(Commandes) Then
            SelectListeLecteur()
            ResetTab()
        End If
    End Sub

    Private Sub BoutonsLecteur_ValiderClick() Handles BoutonsLecteur.ValiderClick
        If ActiveLecteurRow IsNot Nothing Then RecupLecteur(ActiveLecteurRow)
        grdLecteur.UpdateData()
        For Each Row As UltraGridRow In grdLecteur.Rows
            If Row.Cells("Lecteur_Lib").Text.Trim = "" Then
                grdLecteur.CellFocus(Row.Index, "Lecteur_Lib")
                BoutonsLecteur.Cancel = True
                Exit Sub
            End If
        Next

        Dim Commandes As New List(Of Object())
        For Each Row As UltraGridRow In grdLecteur.Rows
            Dim Nouveau As Boolean = IsDBNull(Row.Cells("Lecteur_Id").Value) OrElse Row.Cells("Lecteur_Id").Value Is Nothing
            If Not Nouveau AndAlso Not Row.DataChanged Then Continue For
            If Nouveau Then Row.Cells("Lecteur_Id").Value = VELRELIA.Global.Data.GetNextIdTable("ACC_Lecteur")
            Dim Valeurs As New List(Of Object)
            Dim Colonnes As New List(Of String)
            For Each Colonne As String In New String() {"Lecteur_Lib", "Lecteur_Note", "Lecteur_Actif", "Lecteur_Libre", "Lecteur_Telecommandable", "Lecteur_Adr_Pic", "Lecteur_Type", "Lecteur_Photo", "Lecteur_Timer_IgnoreVacances"}
                Colonnes.Add(Colonne)
                Valeurs.Add(Row.Cells(Colonne).Value)
            Next
            For Each Prefixe As String In New String() {"Lecteur_Grille_", "Lecteur_Pouss_", "Lecteur_Timer_"}
                For Each Jour As String In Jours
                    Colonnes.Add(Prefixe & Jour)
                    Valeurs.Add(Row.Cells(Prefixe & Jour).Value)
                Next
            Next
            ' Les colonnes numériques prennent leur type ; une cellule vide reste Null.
            For i As Integer = 0 To Valeurs.Count - 1
                If TypeOf Valeurs(i) Is String AndAlso (Colonnes(i) = "Lecteur_Adr_Pic" OrElse Colonnes(i) = "Lecteur_Type") Then Valeurs(i) = If(CStr(Valeurs(i)) = "", DBNull.Value, CShort(Valeurs(i)))
            Next
            Dim Lecteur_Id As Integer = CInt(Row.Cells("Lecteur_Id").Value)
            Dim sSql As String
            If Nouveau Then
                sSql = "INSERT INTO ACC_Lecteur (" & String.Join(", ", Colonnes) & ", Lecteur_Id) VALUES ("
                For i As Integer = 0 To Colonnes.Count - 1
                    sSql &= "@p" & i & ", "
                Next
                sSql &= "@p" & Colonnes.Count & ")"
            Else
                sSql = "UPDATE ACC_Lecteur SET "
                For i As Integer = 0 To Colonnes.Count - 1
                    sSql &= Colonnes(i) & " = @p" & i & If(i < Colonnes.Count - 1, ", ", " ")
                Next
                sSql &= "WHERE Lecteur_Id = @p" & Colonnes.Count
            End If
            Valeurs.Insert(0, sSql)
            Valeurs.Add(Lecteur_Id)
            Commandes.Add(Valeurs.ToArray)

            ' Un lecteur appartient à un regroupement au plus.
            Commandes.Add(New Object() {"DELETE FROM ACC_RegroupementLecteur WHERE Lecteur_Id = @p0", Lecteur_Id})
            If Not IsDBNull(Row.Cells("Regroupement_Id").Value) AndAlso Row.Cells("Regroupement_Id").Value IsNot Nothing Then
                Commandes.Add(New Object() {"INSERT INTO ACC_RegroupementLecteur (Regroupement_Id, Lecteur_Id) VALUES (@p0, @p1)", CInt(Row.Cells("Regroupement_Id").Value), Lecteur_Id})
            End If
        Next

        If ExecuteTransaction(Commandes) Then
            grdLecteur.ModeEdit = ControlsLook.ModeEdit.Consultation
            ModeControlAcces(False)
            SelectListeLecteur()
            ResetTab()
        Else
            BoutonsLecteur.Cancel = True
        End If
    End Sub

    Private Sub BoutonsLecteur_AnnulerClick() Handles BoutonsLecteur.AnnulerClick
        grdLecteur.ModeEdit = ControlsLook.ModeEdit.Consultation
        ModeControlAcces(False)
        SelectListeLecteur()
    End Sub

    Private Sub cmdLecteurTout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLecteurTout.Click
        SelectLecteur(C_Tout)
    End Sub

    Private Sub cmdLecteurAucun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLecteurAucun.Click
        SelectLecteur(C_Aucun)
    End Sub

    Private Sub cmdLecteurReprise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLecteurReprise.Click
        Select Case tabLecteur.SelectedTab.Key
            Case "Grille" : RepriseGrille(Grille)
            Case "Pouss" : RepriseGrille(Pouss)
            Case "Timer" : RepriseGrille(Timer)
        End Select
    End Sub

    Private Sub cmdLecteurImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLecteurImprimer.Click
        Dim ds As DataSet = Selection("SELECT Lecteur_Id, Lecteur_Lib, Lecteur_Note, Lecteur_Actif, Lecteur_Libre, Lecteur_Telecommandable, Lecteur_Adr_Pic, Lecteur_Type FROM ACC_Lecteur ORDER BY Lecteur_Lib")
        Imprimer(ds, Edition.Acces.Lecteur, "LISTE DES LECTEURS")
    End Sub

    Private Sub cmdGrilleLecteurImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrilleLecteurImprimer.Click
        If grdLecteur.ActiveRow Is Nothing Then Exit Sub
        Dim Prefixe As String = "Lecteur_" & tabLecteur.SelectedTab.Key & "_"
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("Grille")
        t.Columns.Add("Lecteur_Lib") : t.Columns.Add("Jour") : t.Columns.Add("Grille")
        For Each Jour As String In Jours
            t.Rows.Add(grdLecteur.ActiveRow.Cells("Lecteur_Lib").Text, Jour, grdLecteur.ActiveRow.Cells(Prefixe & Jour).Text)
        Next
        Imprimer(ds, Edition.Acces.GrilleLecteur, "GRILLE DU LECTEUR " & grdLecteur.ActiveRow.Cells("Lecteur_Lib").Text & vbCrLf & tabLecteur.SelectedTab.Text)
    End Sub

#End Region

#Region " Affectations des hôtes aux lecteurs "

    Private Sub ChargeTabPageAutorisation()
        Autorisation.AccesTab(Droit.Acces_Configuration, tabAcces.Tabs("Autorisation"))
        BoutonsAutorisationHote.AccesBoutons(Droit.Acces_Configuration)
        BoutonsAutorisationHote.ModeEdit = ControlsLook.ModeEdit.Consultation
        grdAutorisationHote.ModeEdit = ControlsLook.ModeEdit.Consultation
        ListTarifHote = Liste.ListeTarif(Appli.Acces)
        ListTarifHote.ValueListItems.Add(Nothing, " ")
        VELRELIA.Global.Controls.RempliCombo("SELECT Lecteur_Id, Lecteur_Lib FROM ACC_Lecteur ORDER BY Lecteur_Lib ", cboAutorisationLecteur, "Lecteur_Id", "Lecteur_Lib")
        SelectListeAutorisationHote()
    End Sub

    Private Sub cboAutorisationLecteur_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAutorisationLecteur.RowSelected
        SelectListeAutorisationHote()
    End Sub

    Private Sub SelectListeAutorisationHote()
        Dim Lecteur_Id As Integer = If(cboAutorisationLecteur.Value Is Nothing, -1, CInt(cboAutorisationLecteur.Value))
        Dim sSql As String = "SELECT ACC_HoteLecteur.Hote_Id, Hote_EleNom, Hote_ElePre, Tarif_Id, HoteLecteur_Debut AS Date_Debut, HoteLecteur_Fin AS Date_Fin, "
        For Each Jour As String In Jours
            sSql &= "HoteLecteur_Grille_" & Jour & " AS Grille_" & Jour & ", "
        Next
        sSql &= " COALESCE(HoteLecteur_Modifie, False) AS HoteLecteur_Modifie "
        sSql &= "FROM ACC_HoteLecteur INNER JOIN TSF_Hote ON ACC_HoteLecteur.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= "WHERE ACC_HoteLecteur.Lecteur_Id = @p0 ORDER BY Hote_EleNom, Hote_ElePre "
        Dim ds As DataSet = Selection(sSql, Lecteur_Id)
        If ds Is Nothing Then Exit Sub
        grdAutorisationHote.BeginUpdate()
        grdAutorisationHote.RempliGrid(ds, True, False, False, False)
        With grdAutorisationHote.Bands(0)
            .Columns("Hote_Id").Hidden = True
            .Columns("HoteLecteur_Modifie").Hidden = True
            .Columns("Tarif_Id").ValueList = ListTarifHote
        End With
        MasqueGrilles(grdAutorisationHote, "Grille_")
        grdAutorisationHote.EndUpdate()
        ActiveHoteRow = Nothing
        SelectLecteur(C_Aucun, GrilleHote)
        If grdAutorisationHote.Rows.Count > 0 Then grdAutorisationHote.ActiveRow = grdAutorisationHote.Rows(0)
    End Sub

    Private Sub grdAutorisationHote_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAutorisationHote.AfterRowActivate
        If grdAutorisationHote.ActiveRow Is Nothing Then Exit Sub
        If grdAutorisationHote.ModeEdit <> ControlsLook.ModeEdit.Consultation AndAlso ActiveHoteRow IsNot Nothing Then GrilleVersLigne(ActiveHoteRow, "Grille_", GrilleHote.Valeur)
        ActiveHoteRow = grdAutorisationHote.ActiveRow
        GrilleHote.Valeur = GrilleDeLigne(ActiveHoteRow, "Grille_")
    End Sub

    ' La ligne dont GrilleHote montre la grille : en saisie, sa grille lui revient quand on en change.
    Private ActiveHoteRow As UltraGridRow

    Private Sub grdAutorisationHote_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAutorisationHote.BeforeCellActivate
        ' En modification, seuls le tarif et les dates de validité se saisissent.
        If grdAutorisationHote.ModeEdit = ControlsLook.ModeEdit.Consultation Then
            e.Cancel = True
        ElseIf e.Cell.Column.Key <> "Tarif_Id" AndAlso e.Cell.Column.Key <> "Date_Debut" AndAlso e.Cell.Column.Key <> "Date_Fin" Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Ajoute au lecteur les hôtes choisis, avec la grille d'activité du lecteur ; ceux qui y sont
    ''' déjà gardent leurs droits.
    ''' </summary>
    Private Sub BoutonsAutorisationHote_AjouterClick() Handles BoutonsAutorisationHote.AjouterClick
        BoutonsAutorisationHote.Cancel = True
        If cboAutorisationLecteur.Value Is Nothing Then Exit Sub
        Dim Lecteur_Id As Integer = CInt(cboAutorisationLecteur.Value)
        Dim frmHoteSelect As New Forms.frmHoteSelect
        frmHoteSelect.FiltreFicheBloque = False
        frmHoteSelect.FiltreFicheCache = False
        frmHoteSelect.FiltreFicheSupprime = False
        If frmHoteSelect.ShowDialog() = DialogResult.OK AndAlso frmHoteSelect.Valeur.Trim <> "" Then
            Dim sSql As String = "INSERT INTO ACC_HoteLecteur (Lecteur_Id, Hote_Id, HoteLecteur_Modifie, "
            sSql &= "HoteLecteur_Grille_Lun, HoteLecteur_Grille_Mar, HoteLecteur_Grille_Mer, HoteLecteur_Grille_Jeu, HoteLecteur_Grille_Ven, HoteLecteur_Grille_Sam, HoteLecteur_Grille_Dim) "
            sSql &= "SELECT Lecteur_Id, @p1, False, "
            sSql &= "COALESCE(Lecteur_Grille_Lun, @p2), COALESCE(Lecteur_Grille_Mar, @p2), COALESCE(Lecteur_Grille_Mer, @p2), COALESCE(Lecteur_Grille_Jeu, @p2), COALESCE(Lecteur_Grille_Ven, @p2), COALESCE(Lecteur_Grille_Sam, @p2), COALESCE(Lecteur_Grille_Dim, @p2) "
            sSql &= "FROM ACC_Lecteur WHERE Lecteur_Id = @p0 "
            sSql &= " AND NOT EXISTS (SELECT 1 FROM ACC_HoteLecteur WHERE Lecteur_Id = @p0 AND Hote_Id = @p1)"
            Dim Commandes As New List(Of Object())
            For Each Hote_Id As String In frmHoteSelect.Valeur.Split(",")
                Commandes.Add(New Object() {sSql, Lecteur_Id, CInt(Hote_Id), C_Tout})
            Next
            If ExecuteTransaction(Commandes) Then
                SelectListeAutorisationHote()
                ResetTab()
            End If
        End If
        frmHoteSelect.Dispose()
    End Sub

    Private Sub BoutonsAutorisationHote_ModifierClick() Handles BoutonsAutorisationHote.ModifierClick
        If grdAutorisationHote.ActiveRow Is Nothing Then
            BoutonsAutorisationHote.Cancel = True
            Exit Sub
        End If
        grdAutorisationHote.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlAcces(True)
    End Sub

    Private Sub BoutonsAutorisationHote_SupprimerClick() Handles BoutonsAutorisationHote.SupprimerClick
        If grdAutorisationHote.Selected.Rows.Count = 0 OrElse cboAutorisationLecteur.Value Is Nothing Then Exit Sub
        If MessageBox.Show("Retirer les hôtes sélectionnés de ce lecteur ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim Commandes As New List(Of Object())
        For Each Row As UltraGridRow In grdAutorisationHote.Selected.Rows
            Commandes.Add(New Object() {"DELETE FROM ACC_HoteLecteur WHERE Lecteur_Id = @p0 AND Hote_Id = @p1", CInt(cboAutorisationLecteur.Value), CInt(Row.Cells("Hote_Id").Value)})
        Next
        If ExecuteTransaction(Commandes) Then
            SelectListeAutorisationHote()
            ResetTab()
        End If
    End Sub

    Private Sub BoutonsAutorisationHote_ValiderClick() Handles BoutonsAutorisationHote.ValiderClick
        If ActiveHoteRow IsNot Nothing Then GrilleVersLigne(ActiveHoteRow, "Grille_", GrilleHote.Valeur)
        grdAutorisationHote.UpdateData()
        Dim sSql As String = "UPDATE ACC_HoteLecteur SET Tarif_Id = @p2, HoteLecteur_Debut = @p3, HoteLecteur_Fin = @p4, HoteLecteur_Modifie = True"
        For i As Integer = 0 To 6
            sSql &= ", HoteLecteur_Grille_" & Jours(i) & " = @p" & (i + 5)
        Next
        sSql &= " WHERE Lecteur_Id = @p0 AND Hote_Id = @p1"
        Dim Commandes As New List(Of Object())
        For Each Row As UltraGridRow In grdAutorisationHote.Rows
            If Not Row.DataChanged Then Continue For
            If Not IsDBNull(Row.Cells("Date_Debut").Value) AndAlso Not IsDBNull(Row.Cells("Date_Fin").Value) AndAlso _
               Date.Compare(CDate(Row.Cells("Date_Debut").Value), CDate(Row.Cells("Date_Fin").Value)) > 0 Then
                grdAutorisationHote.CellFocus(Row.Index, "Date_Fin")
                BoutonsAutorisationHote.Cancel = True
                Exit Sub
            End If
            Dim Valeurs As New List(Of Object) From {sSql, CInt(cboAutorisationLecteur.Value), CInt(Row.Cells("Hote_Id").Value), _
                If(IsDBNull(Row.Cells("Tarif_Id").Value) OrElse Row.Cells("Tarif_Id").Text.Trim = "", DBNull.Value, CObj(CInt(Row.Cells("Tarif_Id").Value))), _
                Row.Cells("Date_Debut").Value, Row.Cells("Date_Fin").Value}
            For Each Valeur As String In GrilleDeLigne(Row, "Grille_")
                Valeurs.Add(Valeur)
            Next
            Commandes.Add(Valeurs.ToArray)
        Next
        If ExecuteTransaction(Commandes) Then
            grdAutorisationHote.ModeEdit = ControlsLook.ModeEdit.Consultation
            ModeControlAcces(False)
            SelectListeAutorisationHote()
        Else
            BoutonsAutorisationHote.Cancel = True
        End If
    End Sub

    Private Sub BoutonsAutorisationHote_AnnulerClick() Handles BoutonsAutorisationHote.AnnulerClick
        grdAutorisationHote.ModeEdit = ControlsLook.ModeEdit.Consultation
        ModeControlAcces(False)
        SelectListeAutorisationHote()
    End Sub

    Private Sub cmdAutorisationTout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAutorisationTout.Click
        SelectLecteur(C_Tout, GrilleHote)
    End Sub

    Private Sub cmdAutorisationAucun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAutorisationAucun.Click
        SelectLecteur(C_Aucun, GrilleHote)
    End Sub

    Private Sub cmdAutorisationReprise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAutorisationReprise.Click
        RepriseGrille(GrilleHote)
    End Sub

    Private Sub cmdAutorisationImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAutorisationImprimer.Click
        Dim sSql As String = "SELECT Lecteur_Lib, Hote_EleNom, Hote_ElePre, HoteLecteur_Debut AS Date_Debut, HoteLecteur_Fin AS Date_Fin "
        sSql &= "FROM ACC_HoteLecteur "
        sSql &= " INNER JOIN TSF_Hote ON ACC_HoteLecteur.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= " INNER JOIN ACC_Lecteur ON ACC_HoteLecteur.Lecteur_Id = ACC_Lecteur.Lecteur_Id "
        sSql &= "WHERE (@p0 = -1 OR ACC_HoteLecteur.Lecteur_Id = @p0) "
        sSql &= "ORDER BY Lecteur_Lib, Hote_EleNom, Hote_ElePre "
        Imprimer(Selection(sSql, If(cboAutorisationLecteur.Value Is Nothing, -1, CInt(cboAutorisationLecteur.Value))), Edition.Acces.AutorisationLecteur, "AUTORISATIONS DES HOTES AUX LECTEURS")
    End Sub

#End Region

#Region " Droits des groupes "

    Private Sub ChargeTabPageGroupe()
        Autorisation.AccesTab(Droit.Acces_Configuration, tabAcces.Tabs("Groupe"))
        BoutonsGroupe.AccesBoutons(Droit.Acces_Configuration)
        BoutonsGroupe.ModeEdit = ControlsLook.ModeEdit.Consultation
        grdGroupe.ModeEdit = ControlsLook.ModeEdit.Consultation
        ListTarifGroupe = Liste.ListeTarif(Appli.Acces)
        ListTarifGroupe.ValueListItems.Add(Nothing, " ")
        VELRELIA.Global.Controls.RempliCombo("SELECT Groupe_Id, Groupe_Lib FROM TSF_Groupe ORDER BY Groupe_Lib ", cboGroupe, "Groupe_Id", "Groupe_Lib")
        SelectListeGroupeLecteur()
    End Sub

    Private Sub cboGroupe_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboGroupe.RowSelected
        SelectListeGroupeLecteur()
    End Sub

    ''' <summary>
    ''' Tous les lecteurs actifs, cochés et avec leurs grilles quand le groupe choisi y a droit.
    ''' </summary>
    Private Sub SelectListeGroupeLecteur()
        Dim Groupe_Id As Integer = If(cboGroupe.Value Is Nothing, -1, CInt(cboGroupe.Value))
        Dim sSql As String = "SELECT ACC_Lecteur.Lecteur_Id, (GL.Lecteur_Id IS NOT NULL) AS Select_Lecteur, Lecteur_Lib, GL.Tarif_Id, "
        sSql &= " GL.GroupeLecteur_Debut AS Date_Debut, GL.GroupeLecteur_Fin AS Date_Fin, "
        For Each Jour As String In Jours
            sSql &= "COALESCE(GL.GroupeLecteur_Grille_" & Jour & ", Lecteur_Grille_" & Jour & ") AS Grille_" & Jour & ", "
        Next
        sSql &= " COALESCE(GL.GroupeLecteur_Modifie, False) AS GroupeLecteur_Modifie "
        sSql &= "FROM ACC_Lecteur LEFT JOIN ACC_GroupeLecteur GL ON GL.Lecteur_Id = ACC_Lecteur.Lecteur_Id AND GL.Groupe_Id = @p0 "
        sSql &= "WHERE Lecteur_Actif = True ORDER BY Select_Lecteur DESC, Lecteur_Lib "
        Dim ds As DataSet = Selection(sSql, Groupe_Id)
        If ds Is Nothing Then Exit Sub
        grdGroupe.BeginUpdate()
        grdGroupe.RempliGrid(ds, True, False, False, False)
        With grdGroupe.Bands(0)
            .Columns("Lecteur_Id").Hidden = True
            .Columns("GroupeLecteur_Modifie").Hidden = True
            .Columns("Tarif_Id").ValueList = ListTarifGroupe
        End With
        MasqueGrilles(grdGroupe, "Grille_")
        grdGroupe.EndUpdate()
        Me.ActiveGroupeRow = Nothing
        If grdGroupe.Rows.Count > 0 Then grdGroupe.ActiveRow = grdGroupe.Rows(0)
    End Sub

    Private Sub grdGroupe_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGroupe.AfterRowActivate
        If grdGroupe.ActiveRow Is Nothing Then Exit Sub
        If grdGroupe.ModeEdit <> ControlsLook.ModeEdit.Consultation AndAlso Not Me.ActiveGroupeRow Is Nothing Then
            GrilleVersLigne(Me.ActiveGroupeRow, "Grille_", GrilleGroupe.Valeur)
        End If
        Me.ActiveGroupeRow = grdGroupe.ActiveRow
        GrilleGroupe.Valeur = GrilleDeLigne(grdGroupe.ActiveRow, "Grille_")
    End Sub

    ' La ligne dont GrilleGroupe montre la grille : en saisie, sa grille lui revient quand on en change.
    Private ActiveGroupeRow As UltraGridRow

    Private Sub grdGroupe_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdGroupe.BeforeCellActivate
        If grdGroupe.ModeEdit = ControlsLook.ModeEdit.Consultation Then
            e.Cancel = True
        ElseIf e.Cell.Column.Key = "Lecteur_Lib" Then
            e.Cancel = True
        ElseIf e.Cell.Column.Key <> "Select_Lecteur" AndAlso Not CBool(e.Cell.Row.Cells("Select_Lecteur").Value) Then
            ' Tarif et dates ne se saisissent que sur un lecteur coché.
            e.Cancel = True
        End If
    End Sub

    Private Sub grdGroupe_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdGroupe.CellChange
        If e.Cell.Column.Key.ToUpper = "SELECT_LECTEUR" AndAlso e.Cell.Text = "False" Then
            e.Cell.Row.Cells("Tarif_Id").Value = DBNull.Value
        End If
        grdGroupe.UpdateData()
    End Sub

    Private Sub BoutonsGroupe_ModifierClick() Handles BoutonsGroupe.ModifierClick
        If cboGroupe.Value Is Nothing Then
            BoutonsGroupe.Cancel = True
            Exit Sub
        End If
        grdGroupe.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlAcces(True)
    End Sub

    ''' <summary>
    ''' Les droits du groupe sont remplacés en bloc par les lecteurs cochés.
    ''' </summary>
    Private Sub BoutonsGroupe_ValiderClick() Handles BoutonsGroupe.ValiderClick
        If Me.ActiveGroupeRow IsNot Nothing Then GrilleVersLigne(Me.ActiveGroupeRow, "Grille_", GrilleGroupe.Valeur)
        grdGroupe.UpdateData()
        Dim Groupe_Id As Integer = CInt(cboGroupe.Value)
        Dim sSql As String = "INSERT INTO ACC_GroupeLecteur (Groupe_Id, Lecteur_Id, Tarif_Id, GroupeLecteur_Debut, GroupeLecteur_Fin, GroupeLecteur_Modifie"
        For Each Jour As String In Jours
            sSql &= ", GroupeLecteur_Grille_" & Jour
        Next
        sSql &= ") VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)"
        Dim Commandes As New List(Of Object())
        Commandes.Add(New Object() {"DELETE FROM ACC_GroupeLecteur WHERE Groupe_Id = @p0", Groupe_Id})
        For Each Row As UltraGridRow In grdGroupe.Rows
            If Not CBool(Row.Cells("Select_Lecteur").Value) Then Continue For
            Dim Valeurs As New List(Of Object) From {sSql, Groupe_Id, CInt(Row.Cells("Lecteur_Id").Value), _
                If(IsDBNull(Row.Cells("Tarif_Id").Value) OrElse Row.Cells("Tarif_Id").Text.Trim = "", DBNull.Value, CObj(CInt(Row.Cells("Tarif_Id").Value))), _
                Row.Cells("Date_Debut").Value, Row.Cells("Date_Fin").Value, CBool(Row.Cells("GroupeLecteur_Modifie").Value) OrElse Row.DataChanged}
            For Each Valeur As String In GrilleDeLigne(Row, "Grille_")
                Valeurs.Add(Valeur)
            Next
            Commandes.Add(Valeurs.ToArray)
        Next
        If ExecuteTransaction(Commandes) Then
            grdGroupe.ModeEdit = ControlsLook.ModeEdit.Consultation
            ModeControlAcces(False)
            SelectListeGroupeLecteur()
            ResetTab()
        Else
            BoutonsGroupe.Cancel = True
        End If
    End Sub

    Private Sub BoutonsGroupe_AnnulerClick() Handles BoutonsGroupe.AnnulerClick
        grdGroupe.ModeEdit = ControlsLook.ModeEdit.Consultation
        ModeControlAcces(False)
        SelectListeGroupeLecteur()
    End Sub

    Private Sub cmdGroupeTout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGroupeTout.Click
        SelectLecteur(C_Tout, GrilleGroupe)
    End Sub

    Private Sub cmdGroupeAucun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGroupeAucun.Click
        SelectLecteur(C_Aucun, GrilleGroupe)
    End Sub

    Private Sub cmdGroupeReprise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGroupeReprise.Click
        RepriseGrille(GrilleGroupe)
    End Sub

    ''' <summary>
    ''' Les groupes se configurent dans la fenêtre des groupes du programme principal.
    ''' </summary>
    Private Sub cmdGroupeConfigGroupe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGroupeConfigGroupe.Click
        If Variables.fMain IsNot Nothing Then Variables.fMain.Groupe()
        ResetTab()
    End Sub

    Private Sub cmdGroupeImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGroupeImprimer.Click
        Dim sSql As String = "SELECT Groupe_Lib, Lecteur_Lib, GroupeLecteur_Debut AS Date_Debut, GroupeLecteur_Fin AS Date_Fin "
        sSql &= "FROM ACC_GroupeLecteur "
        sSql &= " INNER JOIN TSF_Groupe ON ACC_GroupeLecteur.Groupe_Id = TSF_Groupe.Groupe_Id "
        sSql &= " INNER JOIN ACC_Lecteur ON ACC_GroupeLecteur.Lecteur_Id = ACC_Lecteur.Lecteur_Id "
        sSql &= "WHERE (@p0 = -1 OR ACC_GroupeLecteur.Groupe_Id = @p0) "
        sSql &= "ORDER BY Groupe_Lib, Lecteur_Lib "
        Imprimer(Selection(sSql, If(cboGroupe.Value Is Nothing, -1, CInt(cboGroupe.Value))), Edition.Acces.LecteurLieAuGroupe, "LECTEURS LIES AUX GROUPES")
    End Sub

#End Region

#Region " Grilles types "

    Private Sub ChargeTabPageGrilleType()
        Autorisation.AccesTab(Droit.Acces_Configuration, tabAcces.Tabs("GrilleType"))
        BoutonsGrilleType.AccesBoutons(Droit.Acces_Configuration)
        BoutonsGrilleType.ModeEdit = ControlsLook.ModeEdit.Consultation
        grdGrilleType.ModeEdit = ControlsLook.ModeEdit.Consultation
        SelectListeGrilleType()
    End Sub

    Private Sub SelectListeGrilleType()
        Dim ds As DataSet = Selection("SELECT * FROM ACC_GrilleType ORDER BY GrilleType_Lib")
        If ds Is Nothing Then Exit Sub
        grdGrilleType.BeginUpdate()
        grdGrilleType.RempliGrid(ds, True, False, False, False)
        grdGrilleType.Bands(0).Columns("GrilleType_Id").Hidden = True
        MasqueGrilles(grdGrilleType, "GrilleType_Grille_")
        grdGrilleType.EndUpdate()
        ActiveGrilleTypeRow = Nothing
        SelectLecteur(C_Aucun, GrilleType)
        If grdGrilleType.Rows.Count > 0 Then grdGrilleType.ActiveRow = grdGrilleType.Rows(0)
    End Sub

    ' La ligne dont GrilleType montre la grille : en saisie, sa grille lui revient quand on en change.
    Private ActiveGrilleTypeRow As UltraGridRow

    Private Sub grdGrilleType_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrilleType.AfterRowActivate
        If grdGrilleType.ActiveRow Is Nothing Then Exit Sub
        If grdGrilleType.ModeEdit <> ControlsLook.ModeEdit.Consultation AndAlso ActiveGrilleTypeRow IsNot Nothing Then GrilleVersLigne(ActiveGrilleTypeRow, "GrilleType_Grille_", GrilleType.Valeur)
        ActiveGrilleTypeRow = grdGrilleType.ActiveRow
        GrilleType.Valeur = GrilleDeLigne(ActiveGrilleTypeRow, "GrilleType_Grille_")
    End Sub

    Private Sub BoutonsGrilleType_AjouterClick() Handles BoutonsGrilleType.AjouterClick
        grdGrilleType.ModeEdit = ControlsLook.ModeEdit.Ajout
        ModeControlAcces(True)
        If ActiveGrilleTypeRow IsNot Nothing Then GrilleVersLigne(ActiveGrilleTypeRow, "GrilleType_Grille_", GrilleType.Valeur)
        ActiveGrilleTypeRow = grdGrilleType.Bands(0).AddNew()
        GrilleVersLigne(ActiveGrilleTypeRow, "GrilleType_Grille_", New String() {C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun, C_Aucun})
        GrilleType.Valeur = GrilleDeLigne(ActiveGrilleTypeRow, "GrilleType_Grille_")
        grdGrilleType.PerformAction(UltraGridAction.ExitEditMode, False, False)
        grdGrilleType.CellFocus(grdGrilleType.Rows.Count - 1, "GrilleType_Lib")
    End Sub

    Private Sub BoutonsGrilleType_ModifierClick() Handles BoutonsGrilleType.ModifierClick
        If grdGrilleType.ActiveRow Is Nothing Then
            BoutonsGrilleType.Cancel = True
            Exit Sub
        End If
        grdGrilleType.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlAcces(True)
        grdGrilleType.PerformAction(UltraGridAction.ExitEditMode, False, False)
    End Sub

    Private Sub BoutonsGrilleType_SupprimerClick() Handles BoutonsGrilleType.SupprimerClick
        If grdGrilleType.ActiveRow Is Nothing Then Exit Sub
        If MessageBox.Show("Supprimer la grille type " & grdGrilleType.ActiveRow.Cells("GrilleType_Lib").Text & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim Commandes As New List(Of Object())
        Commandes.Add(New Object() {"DELETE FROM ACC_GrilleType WHERE GrilleType_Id = @p0", CInt(grdGrilleType.ActiveRow.Cells("GrilleType_Id").Value)})
        If ExecuteTransaction(Commandes) Then SelectListeGrilleType()
    End Sub

    Private Sub BoutonsGrilleType_ValiderClick() Handles BoutonsGrilleType.ValiderClick
        If ActiveGrilleTypeRow IsNot Nothing Then GrilleVersLigne(ActiveGrilleTypeRow, "GrilleType_Grille_", GrilleType.Valeur)
        grdGrilleType.UpdateData()
        Dim Commandes As New List(Of Object())
        For Each Row As UltraGridRow In grdGrilleType.Rows
            Dim Nouveau As Boolean = IsDBNull(Row.Cells("GrilleType_Id").Value) OrElse Row.Cells("GrilleType_Id").Value Is Nothing
            If Not Nouveau AndAlso Not Row.DataChanged Then Continue For
            If Row.Cells("GrilleType_Lib").Text.Trim = "" Then
                grdGrilleType.CellFocus(Row.Index, "GrilleType_Lib")
                BoutonsGrilleType.Cancel = True
                Exit Sub
            End If
            Dim Valeurs As New List(Of Object)
            If Nouveau Then
                Valeurs.Add("INSERT INTO ACC_GrilleType (GrilleType_Lib, GrilleType_Grille_Lun, GrilleType_Grille_Mar, GrilleType_Grille_Mer, GrilleType_Grille_Jeu, GrilleType_Grille_Ven, GrilleType_Grille_Sam, GrilleType_Grille_Dim, GrilleType_Id) " & _
                            "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)")
            Else
                Valeurs.Add("UPDATE ACC_GrilleType SET GrilleType_Lib = @p0, GrilleType_Grille_Lun = @p1, GrilleType_Grille_Mar = @p2, GrilleType_Grille_Mer = @p3, GrilleType_Grille_Jeu = @p4, " & _
                            "GrilleType_Grille_Ven = @p5, GrilleType_Grille_Sam = @p6, GrilleType_Grille_Dim = @p7 WHERE GrilleType_Id = @p8")
            End If
            Valeurs.Add(Row.Cells("GrilleType_Lib").Text.Trim)
            Valeurs.AddRange(GrilleDeLigne(Row, "GrilleType_Grille_"))
            Valeurs.Add(If(Nouveau, VELRELIA.Global.Data.GetNextIdTable("ACC_GrilleType"), CInt(Row.Cells("GrilleType_Id").Value)))
            Commandes.Add(Valeurs.ToArray)
        Next
        If ExecuteTransaction(Commandes) Then
            grdGrilleType.ModeEdit = ControlsLook.ModeEdit.Consultation
            ModeControlAcces(False)
            SelectListeGrilleType()
        Else
            BoutonsGrilleType.Cancel = True
        End If
    End Sub

    Private Sub BoutonsGrilleType_AnnulerClick() Handles BoutonsGrilleType.AnnulerClick
        grdGrilleType.ModeEdit = ControlsLook.ModeEdit.Consultation
        ModeControlAcces(False)
        SelectListeGrilleType()
    End Sub

#End Region

#Region " Regroupements "

    Private Sub ChargeTabPageRegroupement()
        Autorisation.AccesTab(Droit.Acces_Configuration, tabAcces.Tabs("Regroupement"))
        BoutonsRegroupement.AccesBoutons(Droit.Acces_Configuration)
        BoutonsRegroupement.ModeEdit = ControlsLook.ModeEdit.Consultation
        grdRegroupement.ModeEdit = ControlsLook.ModeEdit.Consultation
        SelectListeRegroupement()
    End Sub

    Private Sub SelectListeRegroupement()
        Dim ds As DataSet = Selection("SELECT Regroupement_Id, Regroupement_Lib, Regroupement_PresentMax, Regroupement_ActionPresentMax, Regroupement_NbPresent, Regroupement_Adr_Pic FROM ACC_Regroupement ORDER BY Regroupement_Lib")
        If ds Is Nothing Then Exit Sub
        grdRegroupement.BeginUpdate()
        grdRegroupement.RempliGrid(ds, True, False, False, False)
        grdRegroupement.Bands(0).Columns("Regroupement_Id").Hidden = True
        Dim ListAction As New ValueList
        For Each Action As ActionPresentMax In [Enum].GetValues(GetType(ActionPresentMax))
            ListAction.ValueListItems.Add(CShort(Action), Action.ToString)
        Next
        grdRegroupement.Bands(0).Columns("Regroupement_ActionPresentMax").ValueList = ListAction
        grdRegroupement.EndUpdate()
    End Sub

    Private Sub grdRegroupement_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdRegroupement.BeforeCellActivate
        If grdRegroupement.ModeEdit = ControlsLook.ModeEdit.Consultation OrElse e.Cell.Column.Key = "Regroupement_NbPresent" Then
            ' Le nombre de présents est tenu par les passages.
            e.Cancel = True
        ElseIf grdRegroupement.ModeEdit = ControlsLook.ModeEdit.Ajout AndAlso e.Cell.Row IsNot grdRegroupement.Rows(grdRegroupement.Rows.Count - 1) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub grdRegroupement_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRegroupement.CellChange
        ' Sans maximum de présents, pas d'action quand il est atteint.
        If e.Cell.Column.Key.ToUpper = "REGROUPEMENT_PRESENTMAX" AndAlso e.Cell.Text.Trim = "" Then
            e.Cell.Row.Cells("Regroupement_ActionPresentMax").Value = DBNull.Value
        End If
        grdRegroupement.UpdateData()
    End Sub

    Private Sub BoutonsRegroupement_AjouterClick() Handles BoutonsRegroupement.AjouterClick
        grdRegroupement.ModeEdit = ControlsLook.ModeEdit.Ajout
        ModeControlAcces(True)
        Dim Row As UltraGridRow = grdRegroupement.Bands(0).AddNew()
        Row.Cells("Regroupement_NbPresent").Value = 0
        grdRegroupement.PerformAction(UltraGridAction.ExitEditMode, False, False)
        grdRegroupement.CellFocus(grdRegroupement.Rows.Count - 1, "Regroupement_Lib")
    End Sub

    Private Sub BoutonsRegroupement_ModifierClick() Handles BoutonsRegroupement.ModifierClick
        If grdRegroupement.Rows.Count = 0 Then
            BoutonsRegroupement.Cancel = True
            Exit Sub
        End If
        grdRegroupement.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlAcces(True)
        grdRegroupement.PerformAction(UltraGridAction.ExitEditMode, False, False)
    End Sub

    Private Sub BoutonsRegroupement_SupprimerClick() Handles BoutonsRegroupement.SupprimerClick
        If grdRegroupement.ActiveRow Is Nothing Then Exit Sub
        If MessageBox.Show("Supprimer le regroupement " & grdRegroupement.ActiveRow.Cells("Regroupement_Lib").Text & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim Id As Integer = CInt(grdRegroupement.ActiveRow.Cells("Regroupement_Id").Value)
        Dim Commandes As New List(Of Object())
        Commandes.Add(New Object() {"DELETE FROM ACC_RegroupementLecteur WHERE Regroupement_Id = @p0", Id})
        Commandes.Add(New Object() {"DELETE FROM ACC_Regroupement WHERE Regroupement_Id = @p0", Id})
        If ExecuteTransaction(Commandes) Then
            SelectListeRegroupement()
            ResetTab()
        End If
    End Sub

    Private Sub BoutonsRegroupement_ValiderClick() Handles BoutonsRegroupement.ValiderClick
        grdRegroupement.UpdateData()
        Dim Commandes As New List(Of Object())
        For Each Row As UltraGridRow In grdRegroupement.Rows
            Dim Nouveau As Boolean = IsDBNull(Row.Cells("Regroupement_Id").Value) OrElse Row.Cells("Regroupement_Id").Value Is Nothing
            If Not Nouveau AndAlso Not Row.DataChanged Then Continue For
            If Row.Cells("Regroupement_Lib").Text.Trim = "" Then
                grdRegroupement.CellFocus(Row.Index, "Regroupement_Lib")
                BoutonsRegroupement.Cancel = True
                Exit Sub
            End If
            Dim Valeurs As Object() = {Nothing, Row.Cells("Regroupement_Lib").Text.Trim, _
                If(Row.Cells("Regroupement_PresentMax").Text.Trim = "", DBNull.Value, CObj(CInt(Row.Cells("Regroupement_PresentMax").Value))), _
                If(IsDBNull(Row.Cells("Regroupement_ActionPresentMax").Value) OrElse Row.Cells("Regroupement_ActionPresentMax").Text.Trim = "", DBNull.Value, CObj(CShort(Row.Cells("Regroupement_ActionPresentMax").Value))), _
                If(Row.Cells("Regroupement_Adr_Pic").Text.Trim = "", DBNull.Value, CObj(CShort(Row.Cells("Regroupement_Adr_Pic").Value))), _
                If(Nouveau, VELRELIA.Global.Data.GetNextIdTable("ACC_Regroupement"), CInt(Row.Cells("Regroupement_Id").Value))}
            If Nouveau Then
                Valeurs(0) = "INSERT INTO ACC_Regroupement (Regroupement_Lib, Regroupement_PresentMax, Regroupement_ActionPresentMax, Regroupement_Adr_Pic, Regroupement_NbPresent, Regroupement_Id) " & _
                             "VALUES (@p0, @p1, @p2, @p3, 0, @p4)"
            Else
                Valeurs(0) = "UPDATE ACC_Regroupement SET Regroupement_Lib = @p0, Regroupement_PresentMax = @p1, Regroupement_ActionPresentMax = @p2, Regroupement_Adr_Pic = @p3 WHERE Regroupement_Id = @p4"
            End If
            Commandes.Add(Valeurs)
        Next
        If ExecuteTransaction(Commandes) Then
            grdRegroupement.ModeEdit = ControlsLook.ModeEdit.Consultation
            ModeControlAcces(False)
            SelectListeRegroupement()
            ResetTab()
        Else
            BoutonsRegroupement.Cancel = True
        End If
    End Sub

    Private Sub BoutonsRegroupement_AnnulerClick() Handles BoutonsRegroupement.AnnulerClick
        grdRegroupement.ModeEdit = ControlsLook.ModeEdit.Consultation
        ModeControlAcces(False)
        SelectListeRegroupement()
    End Sub

#End Region

End Class
