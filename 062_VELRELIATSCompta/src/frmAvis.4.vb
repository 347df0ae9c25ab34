Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global

Partial Public Class frmAvis
    Inherits VELRELIA.Forms.FormTS

#Region " Chargement "

    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        tsPeriode.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Mois)
        ' Chaque avis garde ses filtres dans son propre fichier
        filterAvisSituation.Fichier = Variables.FilterDir & "\" & NumEdtListeSituation
        filterAvisAbsentsRepas.Fichier = Variables.FilterDir & "\" & NumEdtAvisAbsentRepas
        filterAvisOubliCarte.Fichier = Variables.FilterDir & "\" & NumEdtNonRepriseCarte
        ' Comptes de tiers (classe 4) pour la situation
        grdCompteSituation.Charger("SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib FROM TSC_Compte WHERE Compte_Cpt_Affect LIKE '4%' ORDER BY Compte_Lib", Me.Name, rmLibelle)
        EditionUsage.Init()
        cboImprimante.Charger()

        Me.optEdition.Value = "AvisSituation"
        optEdition_ValueChanged(Me, EventArgs.Empty)

        Me.Visible = True
        Me.Focus()
    End Sub

    Private Sub frmAvis_Ferme() Handles MyBase.Ferme
        Me.Close()
    End Sub

#End Region

#Region " Listes "

    ''' <summary>
    ''' Hôtes absents au self sur la période (Resto.GetAbsentsRepas, comme l'édition des absents),
    ''' gardés quand ils comptent au moins le nombre de jours d'absence demandé.
    ''' </summary>
    Private Sub SelectListeAvisAbsentsRepas()
        Dim DS As DataSet = [Global].Resto.GetAbsentsRepas(tsPeriode.DateDebut, tsPeriode.DateFin, [Global].Appli.Restaurant, Me.EditionUsage.Valeur, _
            filterAvisAbsentsRepas.WhereValue, [Global].Tri.Date_, "ASC", Not chkAbsRepasInclureOpp.Checked, chkAbsRepasExclurePltStdCafeteria.Checked, _
            chkAbsRepasExclureForfaitModuleJourArgent.Checked, 0, False)
        If DS Is Nothing OrElse TraitementAnnule Then Exit Sub

        Dim dt As DataTable = DS.Tables(0)
        Dim NbJours As Integer = CInt(cptJourAbsenceNonConsecutif.Value)
        If NbJours > 1 Then
            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                If dt.Select("Hote_Id = " & dt.Rows(i)("Hote_Id")).Length < NbJours Then dt.Rows.RemoveAt(i)
            Next
        End If
        If Not dt.Columns.Contains("select") Then
            dt.Columns.Add("select", GetType(Boolean)).SetOrdinal(0)
            For Each row As DataRow In dt.Rows
                row("select") = True
            Next
        End If

        grdAvis.DataSource = DS
        ModifGridAvis()
    End Sub

    ''' <summary>
    ''' Hôtes ayant oublié leur carte au moins updNbOubliCarte fois sur la période (anomalie
    ''' 8192 du lecteur de carte), avec l'adresse du responsable pour l'avis.
    ''' </summary>
    Private Sub SelectListeAvisOublisCartes()
        Dim DS As New DataSet
        Const nAnomalie As Long = 8192
        Dim Requete As String = "SELECT True::Boolean As select, TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, "
        Requete &= " TSF_Hote.Hote_Carte, Regime_Lib, Count(TSC_Journal.Journal_Id) AS NbOubli, "
        Requete &= " TSF_HoteInfos.HoteInfos_EreNom, TSF_HoteInfos.HoteInfos_ErePre, TSF_HoteInfos.HoteInfos_EreAdr1, "
        Requete &= " TSF_HoteInfos.HoteInfos_EreAdr2, TSF_HoteInfos.HoteInfos_EreCld, TSF_HoteInfos.HoteInfos_ErelCom "
        Requete &= " FROM TSC_Journal "
        Requete &= "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        Requete &= "   LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        Requete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Requete &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        Requete &= " WHERE TSC_Journal.Journal_Acte = " & CInt(Acte.LecteurCarte)
        Requete &= "   AND TSC_Journal.Journal_Date_Heure_Action >= @p0 AND TSC_Journal.Journal_Date_Heure_Action < @p1 "
        Requete &= "   AND (TSC_Journal.Journal_Anomalie & " & CStr(nAnomalie) & " = " & CStr(nAnomalie) & ") "
        If EditionUsage.Valeur.Length > 0 Then Requete &= " AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        If filterAvisOubliCarte.WhereValue.Length <> 0 Then
            Requete &= filterAvisOubliCarte.WhereValue
        Else
            Requete &= " AND Hote_Supprime = False AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        Requete &= " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, Regime_Lib, "
        Requete &= "   HoteInfos_EreNom, HoteInfos_ErePre, HoteInfos_EreAdr1, HoteInfos_EreAdr2, HoteInfos_EreCld, HoteInfos_ErelCom "
        Requete &= " HAVING Count(TSC_Journal.Journal_Id) >= @p2 "
        Requete &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        If Not Variables.BDD.ExecuteSelectParam(Requete, "OubliCarte", DS, tsPeriode.DateDebut.Date, tsPeriode.DateFin.Date.AddDays(1), CInt(updNbOubliCarte.Value)) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If TraitementAnnule Then Exit Sub

        grdAvis.DataSource = DS
        ModifGridAvis()
    End Sub

    ''' <summary>
    ''' Mise en forme de la situation : une ligne par hôte, ses lignes de consommation et
    ''' d'encaissement en dessous ; seuls les montants formatés restent visibles.
    ''' </summary>
    Private Sub ModifGridAvisSituation()
        ModifGridAvis()
        For Each oBand As UltraGridBand In grdAvis.Bands
            For Each oColumn As UltraGridColumn In oBand.Columns
                Select Case oColumn.Key.ToLower
                    Case "debit", "credit", "solde_avant", "solde_apres", "journal_acte", "journal_usage", "nbcolonnesavis", _
                         "hasdetailencaiss", "hasdetailarticleavendre", "etab_nom", "etabinfos_adr1", "etabinfos_adr2", "etabinfos_cp", "etabinfos_ville"
                        oColumn.Hidden = True
                End Select
                If oColumn.Key.ToLower.StartsWith("hoteinfos_") Then oColumn.Hidden = True
            Next
        Next
    End Sub

    ''' <summary>Libellés, colonnes cachées et alignement communs aux trois avis.</summary>
    Private Sub ModifGridAvis()
        grdAvis.UpdateData()
        For Each oBand As UltraGridBand In grdAvis.Bands
            For Each oColumn As UltraGridColumn In oBand.Columns
                Dim Libelle As String = rmLibelle.GetString(Me.Name & "." & oColumn.Key)
                If Not String.IsNullOrEmpty(Libelle) Then oColumn.Header.Caption = Libelle
                If oColumn.Key.ToLower = "hote_id" Then oColumn.Hidden = True
                If oColumn.Key.ToLower.EndsWith("_mnt") OrElse oColumn.Key.ToLower = "nboubli" Then oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            Next
        Next
        If grdAvis.Bands.Count > 0 AndAlso grdAvis.Bands(0).Columns.Exists("select") Then grdAvis.SetSelectColonne("select")
    End Sub

#End Region

#Region " Impression "

    ''' <summary>
    ''' Imprime l'avis choisi pour les hôtes cochés : les lignes cochées (et leurs lignes liées)
    ''' sont écrites dans EditionDir\numéro.xml, le texte de l'avis est le modèle RTF du même
    ''' numéro.
    ''' </summary>
    Private Sub EditionImpression()
        Dim NumEdition As Integer
        Dim Titre As String
        Dim Criteres As String
        Select Case Me.optEdition.Value.ToString.ToLower
            Case "AvisSituation".ToLower
                NumEdition = NumEdtListeSituation : Titre = "AVIS DE SITUATION DE COMPTE" : Criteres = filterAvisSituation.WhereValueToText()
            Case "AvisAbsentRepas".ToLower
                NumEdition = NumEdtAvisAbsentRepas : Titre = "AVIS D'ABSENCE AU REPAS" : Criteres = filterAvisAbsentsRepas.WhereValueToText()
            Case Else
                NumEdition = NumEdtNonRepriseCarte : Titre = "AVIS D'OUBLI DE CARTE" : Criteres = filterAvisOubliCarte.WhereValueToText()
        End Select

        Dim DS As DataSet = CType(grdAvis.DataSource, DataSet)
        If DS Is Nothing Then StopTraitement() : Exit Sub
        DS = DS.Copy()
        ' Seuls les hôtes cochés sont imprimés ; les lignes liées suivent leur hôte
        Dim dtHote As DataTable = DS.Tables(0)
        Dim Retenus As New List(Of String)
        For i As Integer = dtHote.Rows.Count - 1 To 0 Step -1
            If dtHote.Columns.Contains("select") AndAlso Not CBool(dtHote.Rows(i)("select")) Then
                dtHote.Rows.RemoveAt(i)
            Else
                Retenus.Add(dtHote.Rows(i)("Hote_Id").ToString)
            End If
        Next
        For Each dt As DataTable In DS.Tables
            If dt IsNot dtHote AndAlso dt.Columns.Contains("Hote_Id") Then
                For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                    If Not Retenus.Contains(dt.Rows(i)("Hote_Id").ToString) Then dt.Rows.RemoveAt(i)
                Next
            End If
        Next
        If TraitementAnnule Then Exit Sub
        If dtHote.Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            StopAnnulation()
            Dim FichierXML As String = EditionDir & "\" & NumEdition & ".xml"
            If System.IO.File.Exists(FichierXML) Then System.IO.File.Delete(FichierXML)
            DS.WriteXml(FichierXML, XmlWriteMode.WriteSchema)
            Dim Param As New Hashtable
            Param.Add("Content_Rtf", New VELRELIA.IO.FileRW(EditionDir & "\" & NumEdition & ".rtf").ReadText())
            Dim frm As New VELRELIA.Crystal.frmCrystal(cboImprimante.PrinterName)
            frm.PrintEtat(NumEdition, 1, Titre, Criteres, Param)
            StopTraitement()
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
