Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmJet
    Inherits FormTS

#Region "Enumerations"
    ' Usage du quota qui porte le prix de vente d'une carte (Appli Compta, Quota_Qte = 1)
    Private Enum CodeQuota
        Vente = Usage.Tous
    End Enum
#End Region

#Region "Onglets"
    Private Sub ChargeTabJet()
        ' L'onglet est marqué chargé avant le chargement : le resélectionner ne le recharge pas.
        tabJet.SelectedTab.Tag = True

        Select Case tabJet.SelectedTab.Key
            Case "Fiche"
                ChargeTabPageFiche()
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Edition"
                ChargeTabPageEdition()
            Case "Configuration"
                ChargeTabPageConfiguration()
            Case "Kiosk"
                ChargeTabPageKiosk()
        End Select

        ModeControlJet(False)
    End Sub

    Private Sub ChargeTabPageFiche()
        Autorisation.AccesTab(Droit.JetHistorique, tabJet.Tabs("Fiche"))
        BoutonsFicheCJ.AccesBoutons(Droit.CJ_Modifier)

        cboFicheFiltreEtab.InitTous()
        cboFicheFiltreEtab.ConfigCommune = CBool(ListParametre("ConfigCJCommun").Parametre_Valeur)
        cboFicheEtab.Init()
        RempliCombo(Liste.ListeAppli(Appli.Self & "," & Appli.Cafeteria & "," & Appli.Photocopie), cboAppli)
        RempliCombo(Liste.ListeAppli(Appli.Self & "," & Appli.Cafeteria & "," & Appli.Photocopie), cboAppliCarteActive)
        SelectFicheJetDistrib()
        SelectTarifCJ()

        SelectListeCJ(_Jet_Id)
    End Sub

    Private Sub ChargeTabPageEdition()
        Autorisation.AccesTab(Droit.JetHistorique, tabJet.Tabs("Edition"))
        tsPeriodeEdition.InitPeriode(1)
        cboEditionEtab.InitTous()
        InitGridEdition()
    End Sub

    ''' <summary>
    ''' Réinitialisation des Tabs : les autres onglets se rechargent à leur prochaine sélection.
    ''' </summary>
    Private Sub ResetTab()
        For Each Onglet As UltraTab In tabJet.Tabs
            Onglet.Tag = False
        Next
        tabJet.SelectedTab.Tag = True
    End Sub

    Private Sub ModeControlJet(ByVal Saisie As Boolean)
        For Each itab As UltraTab In tabJet.Tabs
            itab.Enabled = itab.Selected OrElse Not Saisie
        Next
        If tabJet.SelectedTab IsNot Nothing AndAlso tabJet.SelectedTab.Key = "Fiche" Then
            ModeControlFiche(Saisie)
        End If
        ModeSaisie = Saisie
    End Sub
#End Region

#Region "Fiche Carte Jet"
    ''' <summary>
    ''' L'utilisateur d'une configuration commune des cartes doit avoir accès à tous les établissements.
    ''' </summary>
    Private Function IsDroitsUtilisateurAutoriseCJ() As Boolean
        If Autorisation.HasAccessAllEtab() Then Return True
        MessageBox.Show("Les cartes jetables sont communes à tous les établissements." & vbCrLf & "Votre profil est limité à certains établissements.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function

    ''' <summary>
    ''' La vente de la carte en cours n'est modifiable que dans une période non validée.
    ''' </summary>
    Private Function IsModifiableEncaiss() As Boolean
        If Not IsVendue OrElse Journal.IsModifiable(CDate(txtVendu.Text), CInt(cboFicheEtab.Value)) Then Return True
        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxEcritureValide"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function

    ''' <summary>
    ''' Compte de classe 4 des cartes jetables de l'application, pour l'établissement de la fiche.
    ''' </summary>
    Private Function GetCompteId(ByVal Appli_Id As Appli) As Integer
        Dim ds As New DataSet
        Dim sSQL As String = "SELECT TSC_Compte.Compte_Id FROM TSC_Compte "
        sSQL &= " INNER JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        sSQL &= " WHERE Compte_Cpt_Affect LIKE '4%' AND CptAffect_Application = @p0 AND Etab_Id = @p1"
        If Not BDD.ExecuteSelectParam(sSQL, "Compte", ds, CInt(Data.GetCompteAffect(Appli_Id, TypeHote.Jetable)), CInt(IIf(cboFicheEtab.Value Is Nothing, 0, cboFicheEtab.Value))) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        If ds.Tables(0).Rows.Count = 0 Then Return -1
        Return CInt(ds.Tables(0).Rows(0)("Compte_Id"))
    End Function

    Private Sub AfficheFrmCompte()
        Dim f As New VELRELIA.TSCompta.frmCompte
        f.ChargeFeuille()
    End Sub

    ''' <summary>
    ''' Montant à encaisser : prix du tarif x quantité, pour chaque carte de la plage en activation.
    ''' </summary>
    Private Sub CalculMontantDebit()
        If cboTarifCJ.ActiveRow Is Nothing OrElse txtQuantite.Value Is Nothing OrElse IsDBNull(txtQuantite.Value) Then Exit Sub
        Dim nbCartes As Integer = 1
        If CurrentOperation = TypeOperation.VendreEtActiver AndAlso Not IsDBNull(txtCarteDebut.Value) AndAlso Not IsDBNull(txtCarteFin.Value) _
          AndAlso txtCarteDebut.Value IsNot Nothing AndAlso txtCarteFin.Value IsNot Nothing Then
            nbCartes = Math.Max(0, CInt(txtCarteFin.Value) - CInt(txtCarteDebut.Value) + 1)
        End If
        ctrlEncaissement.Mnt_Credit = AmountToInteger(cboTarifCJ.ActiveRow.Cells("Prix_Montant").Value) * CInt(txtQuantite.Value) * nbCartes
    End Sub

    ''' <summary>
    ''' Le prix affiché passe en rouge quand le prix de la carte diffère du tarif choisi ; la carte
    ''' brûlée ou purgée est grisée.
    ''' </summary>
    Private Sub ChangeColor()
        If cboTarifCJ.ActiveRow IsNot Nothing AndAlso _Tarif_Mnt <> AmountToInteger(cboTarifCJ.ActiveRow.Cells("Prix_Montant").Value) Then
            lblPrix_Montant.ForeColor = Color.Red
        Else
            lblPrix_Montant.ForeColor = Color.Black
        End If
        txtCarte.ForeColor = IIf(IsBrulee OrElse IsPurgee, Color.Gray, Color.Black)
    End Sub

    Private Sub ClearMessage()
        tmrCloseMsg.Stop()
        pnlMsgAucunEnreg.Visible = False
    End Sub

    ''' <summary>
    ''' Liste des Jet_Id cochés dans la grille des cartes, séparés par des virgules.
    ''' </summary>
    Private Function GetSelectionCartes() As String
        Dim lst As String = String.Empty
        grdCarte.UpdateData()
        For Each row As UltraGridRow In grdCarte.Rows
            If CBool(row.Cells("Selection").Value) Then lst &= row.Cells("Jet_Id").Value.ToString & ","
        Next
        Return lst
    End Function

    Private Function DeleteFicheCJ(ByVal selection As String) As Boolean
        For Each sId As String In selection.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            If Not CarteJetable.DeleteCJ(CInt(sId), True) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next
        _Jet_Id = 0
        Return True
    End Function

    ''' <summary>
    ''' Annule la vente de la carte en cours : toutes les écritures de la pièce d'encaissement.
    ''' </summary>
    Private Sub DeleteVente()
        If Not BDD.ExecuteCommandParam("DELETE FROM TSC_JournalEncaiss WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece = @p0); DELETE FROM TSC_Journal WHERE Journal_Piece = @p0", ctrlEncaissement.JournalPiece) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        SelectListeCJ(_Jet_Id)
    End Sub

    ''' <summary>
    ''' Consomme la carte en cours : un passage au prix de la carte, à la date choisie.
    ''' </summary>
    Private Sub ConsommerCJ(ByVal DateConso As Date)
        Dim ds As New DataSet
        Dim sSQL As String = "SELECT NextValeur('Journal_Id') AS Journal_Id, NextValeur('Journal_Num_Serie') AS Num_Serie, NextValeur('JournalResto_Id') AS JournalResto_Id"
        If Not BDD.ExecuteSelect(sSQL, "Id", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim r As DataRow = ds.Tables(0).Rows(0)
        sSQL = "INSERT INTO TSC_Journal (Journal_Id, Hote_Id, Jet_Id, Journal_Usage, Journal_Mnt_Credit, Journal_Mnt_Debit, Journal_Acte, Journal_Date_Heure, Journal_Date_Heure_Action, Journal_Num_Serie, Journal_Passage_Ok, Journal_User, Journal_Lib_Tarif)"
        sSQL &= " VALUES (@p0, NULL, @p1, @p2, 0, @p3, @p4, now(), @p5, @p6, true, @p7, @p8);"
        sSQL &= " INSERT INTO TSC_JournalResto (JournalResto_Id, Journal_Id, JournalResto_Borne, JournalResto_Lib_Tarif, JournalResto_Mnt_Tarif) VALUES (@p9, @p0, 0, @p8, @p3)"
        If Not BDD.ExecuteCommandParam(sSQL, CLng(r("Journal_Id")), _Jet_Id, CInt(cboUsage.Value), _Tarif_Mnt, CInt(Acte.Self), DateConso, CLng(r("Num_Serie")), _
                                       Variables.User_Nom, CStr(cboTarifCJ.Text), CLng(r("JournalResto_Id"))) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        SelectListeCJ(_Jet_Id)
    End Sub

    Private Sub DeleteSelfPassage(ByVal ugr As UltraGridRow)
        Journal.DeletePassage(ugr.Cells("Journal_Num_Serie").Text)
        SelectListeCJ(_Jet_Id)
    End Sub

    Private Sub BrulerCJ()
        If Not BDD.ExecuteCommandParam("UPDATE TSF_Jet SET Jet_Brule = now() WHERE Jet_Id = @p0", _Jet_Id) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        SelectListeCJ(_Jet_Id)
    End Sub
#End Region

#Region "Impressions"
    ''' <summary>
    ''' Reçu de la vente de la carte en cours.
    ''' </summary>
    Private Function EditionReçuEncaissement(ByVal numRecu As Integer) As DataSet
        Return Journal.EditionReçuEncaissement(ctrlEncaissement.JournalId, ctrlEncaissement.JournalPiece, -1, Journal.TypeEncaiss.CJ)
    End Function

    Private Sub EncaissImpression()
        Dim ds As DataSet = EditionReçuEncaissement(0)
        PrintEtatTraitement(ds, 20041, "Reçu")
    End Sub

    ''' <summary>
    ''' Facture des cartes vendues : une ligne par carte, le texte du ticket et l'établissement.
    ''' </summary>
    Private Function EditionFacture(ByVal lstJetId As String, ByRef sFacture As String, ByRef nEtabId As Integer) As DataSet
        Dim ds As New DataSet
        Dim sSQL As String = "SELECT TSF_Jet.Jet_Id, Jet_Cj, Jet_Utilisateur, TSF_JetDistrib.Etab_Id, Journal_Piece, Journal_Mnt_Debit, Journal_Date_Heure_Action"
        sSQL &= " FROM TSF_Jet INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSQL &= " INNER JOIN TSC_Journal ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id AND TSC_Journal.Journal_Mnt_Debit > 0"
        sSQL &= " INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
        sSQL &= " WHERE TSF_Jet.Jet_Id IN (" & lstJetId.TrimEnd(","c) & ") ORDER BY Jet_Cj"
        If Not BDD.ExecuteSelect(sSQL, "Facture", ds) OrElse ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Dim total As Integer = 0
        sFacture = "Facture" & vbCrLf
        For Each r As DataRow In ds.Tables(0).Rows
            total += CInt(r("Journal_Mnt_Debit"))
            sFacture &= "Carte " & r("Jet_Cj").ToString & " en " & AmountToDecimal(CInt(r("Journal_Mnt_Debit"))).ToString("0.00") & vbCrLf
        Next
        sFacture &= "Total " & AmountToDecimal(total).ToString("0.00") & " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol()
        nEtabId = CInt(ds.Tables(0).Rows(0)("Etab_Id"))
        Return ds
    End Function

    Private Sub ImpressionFacture(ByVal param As Object)
        Dim sFacture As String = String.Empty
        Dim nEtabId As Integer = 1
        Dim ds As DataSet = EditionFacture(CStr(CType(param, Object())(0)), sFacture, nEtabId)
        PrintEtatTraitement(ds, VELRELIA.Edition.TS_Compta.JetFacture, "Facture")
    End Sub

    Private Sub PrintEtatTraitement(ByVal ds As DataSet, ByVal numEtat As Integer, ByVal titre As String)
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            StopAnnulation()
            Dim filePath As String = Variables.EditionDir & "\" & numEtat & ".xml"
            If System.IO.File.Exists(filePath) Then System.IO.File.Delete(filePath)
            ds.WriteXml(filePath, XmlWriteMode.WriteSchema)
            Dim cri As New VELRELIA.Crystal.frmCrystal
            cri.PrintEtat(numEtat, CInt(cboFicheEtab.Value), titre)
            StopTraitement()
            cri.ShowDialog()
            cri.Dispose()
        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Tri"
    ''' <summary>
    ''' Sens du tri en SQL. OrdreTri porte aussi des noms d'une autre version pour les mêmes valeurs
    ''' (Ascendant, Croissant...) : son ToString peut rendre l'un d'eux au lieu de ASC ou DESC.
    ''' </summary>
    Private Function SensTri() As String
        Return IIf(cboTri.Ordre = OrdreTri.DESC, "DESC", "ASC")
    End Function
#End Region

#Region "Historique et Edition"
    Private Sub InitGridHisto()
        grdHistoCJ.Clear()
    End Sub

    ''' <summary>
    ''' Actes listés dans l'historique : passages au self, et à la cafétéria ou en photocopie si cochés.
    ''' </summary>
    Private Function GetListActeSelect() As String
        Dim lst As String = CInt(Acte.Self).ToString
        If chkHistoCafet.Visible AndAlso chkHistoCafet.Checked Then lst &= "," & CInt(Acte.Cafeteria)
        If chkHistoPhotocopie.Visible AndAlso chkHistoPhotocopie.Checked Then lst &= "," & CInt(Acte.Photocopie)
        Return lst
    End Function

    Private Sub SelectEditionCJ()
        If optEditionCJ.Value = "consomme" Then
            If chkEditionVendu.Checked AndAlso Not chkEditionNonVendu.Checked Then
                EditionCJConsommeVendu()
            ElseIf chkEditionNonVendu.Checked AndAlso Not chkEditionVendu.Checked Then
                EditionCJConsommeNonVendu()
            Else
                EditionCJConsomme()
            End If
        Else
            Dim ds As DataSet = EditionCartesJetables_HS()
            If ds Is Nothing Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            grdEditionCJ.DataSource = ds.Tables(0)
        End If
        ModifGridEditionCJ()
    End Sub
#End Region

#Region "Evènements"
    Private Sub optCarteAttribution_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCarteAttribution.ValueChanged
        ' 1 : liste saisie, 2 : plage de numéros
        txtSerieAttribution.Enabled = optCarteAttribution.CheckedIndex = 1
        txtBorne1.Enabled = optCarteAttribution.CheckedIndex = 2
        txtBorne2.Enabled = optCarteAttribution.CheckedIndex = 2
    End Sub

    Private Sub cmdKioskVente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKioskVente.Click
        If grdJetKiosk.Selected.Rows.Count = 0 OrElse grdJetKiosk.Selected.Rows.Count <> grdJetDispo.Selected.Rows.Count Then
            MessageBox.Show("Sélectionnez autant de cartes disponibles que de ventes au Kiosk.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        InsertVenteKiosk()
    End Sub

    Private Sub cmdKioskPurge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKioskPurge.Click
        If grdJetKiosk.Selected.Rows.Count = 0 Then Exit Sub
        If MessageBox.Show("Supprimer les ventes au Kiosk sélectionnées ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            DeleteVenteKiosk()
        End If
    End Sub

    Private Sub cmdKioskSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKioskSelectAll.Click
        For Each row As UltraGridRow In grdJetKiosk.Rows
            row.Selected = True
        Next
    End Sub
#End Region

End Class
