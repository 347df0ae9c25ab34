Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports VELRELIA.Affichage

Partial Public Class frmEncaiss
    Inherits VELRELIA.Forms.FormTS

#Region " Historique par débit "

    ''' <summary>
    ''' Filtre commun aux deux requêtes de l'historique par débit : période, établissement,
    ''' moyen de paiement, provenance, et la part directe / carte jetable comme dans la vue par
    ''' crédit. Les dates et l'établissement sont passés en @p0, @p1, @p2.
    ''' </summary>
    Private Function WhereEncaissHistoParDebit() As String
        Dim strSql As String = " WHERE TSC_Journal.Journal_Date_Heure_Action >= @p0 "
        strSql &= "   AND TSC_Journal.Journal_Date_Heure_Action < @p1 "
        strSql &= "   AND TSC_Journal.Journal_Mnt_Debit Is Not Null "
        strSql &= "   AND TSC_Journal.Caution_Id IS Null "
        strSql &= "   AND " & IIf(_TypeEncaissement = Journal.TypeEncaiss.Creances, "", "NOT") & " EXISTS"
        strSql &= " (SELECT 1 FROM TSC_Journal AS J2"
        strSql &= " INNER JOIN TSC_JournalCreance AS JC ON J2.Journal_Id = JC.Journal_Id "
        strSql &= " WHERE TSC_Journal.Journal_Piece = J2.Journal_Piece) "
        strSql &= GetProvenance()
        If cboEtabEncaissHisto.Value <> 0 Then
            strSql &= " AND COALESCE(TSF_Hote.Etab_Id, TSF_JetDistrib.Etab_Id) = @p2 "
        Else
            strSql &= " AND COALESCE(TSF_Hote.Etab_Id, TSF_JetDistrib.Etab_Id) IN (" & Autorisation.GetListEtab & ") "
        End If
        If grdModePaiement.Valeur <> "" Then
            strSql &= " AND TSC_MoyPaiement.MoyPaiement_Id IN (" & grdModePaiement.Valeur & ")"
        End If
        ' Les comptes choisis sont ceux des lignes de crédit de la pièce
        If grdCompte.Valeur <> "" Then
            strSql &= " AND EXISTS (SELECT 1 FROM TSC_Journal AS J3 WHERE J3.Journal_Piece = TSC_Journal.Journal_Piece AND J3.Compte_Id IN (" & grdCompte.Valeur & ")) "
        End If

        ' Part directe (hôtes) et part carte jetable, selon les mêmes règles que la vue par crédit
        Dim Direct As String = "", CJ As String = ""
        If selEleCom.Valeur <> "" OrElse chkCJ.Checked = False OrElse _TypeEncaissement = Journal.TypeEncaiss.Creances Then
            Direct = "(TSC_Journal.Hote_Id IS NOT Null"
            If selEleCom.Valeur <> "" Then Direct &= " AND TSF_Hote.Hote_EleCom IN (" & selEleCom.Valeur & ")"
            If filterHote.Checked Then Direct &= " " & filterHote.WhereValue
            Direct &= ")"
        End If
        If _TypeEncaissement <> Journal.TypeEncaiss.Creances AndAlso (chkCJ.Checked OrElse selEleCom.Valeur = "") Then
            CJ = "(TSC_Journal.Jet_Id IS NOT Null)"
        End If
        If Direct <> "" AndAlso CJ <> "" Then
            strSql &= " AND (" & Direct & " OR " & CJ & ") "
        Else
            strSql &= " AND " & Direct & CJ & " "
        End If
        Return strSql
    End Function

    ''' <summary>
    ''' Une ligne par débit (le paiement), avec en dessous les lignes créditées de la même pièce
    ''' pour le même hôte ou la même carte (colonne Relation).
    ''' </summary>
    Private Sub SelectEncaissHistoParDebit()
        Dim dsEncaissement As New DataSet
        Dim strSql As String
        Dim Debut As Date = tsPeriode.DateDebut.Date
        Dim Fin As Date = tsPeriode.DateFin.Date.AddDays(1)
        Dim Etab As Integer = CInt(cboEtabEncaissHisto.Value)

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        strSql = " SELECT TSC_Journal.Journal_Id, TSC_Journal.Hote_Id, TSC_Journal.Jet_Id, TSF_Hote.Hote_Elecom, "
        strSql &= "   (TSC_Journal.Journal_Piece || '_' || COALESCE(TSC_Journal.Hote_Id, -TSC_Journal.Jet_Id))::varchar AS Relation, "
        strSql &= "   TSC_Journal.Journal_Date_Heure_Action AS Jour, "
        strSql &= "   COALESCE(TSF_Hote.Hote_Elenom, 'CJ n°' || TSF_Jet.Jet_Cj)::varchar AS Hote_Elenom, COALESCE(TSF_Hote.Hote_Elepre, '')::varchar AS Hote_Elepre, TSF_Division.Division_Divcod, "
        strSql &= "   TSC_Journal.Journal_Mnt_Debit AS Journal_Mnt_Debit_Num, "
        strSql &= "   CAST(To_Char(Float8(TSC_Journal.Journal_Mnt_Debit)/100, '999990D99') AS varchar) AS Journal_Mnt_Debit, "
        strSql &= "   (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, TSC_Journal.Journal_Piece, "
        strSql &= "   TSC_JournalEncaiss.JournalEncaiss_Tireur, TSC_JournalEncaiss.JournalEncaiss_Num_Chq, "
        strSql &= "   TSC_JournalEncaiss.Be_Id, TSC_BE.Be_Num, TSC_Journal.Fqe_Id, TSC_FQE.Fqe_Num, TSC_Journal.Bfm_Id, "
        strSql &= "   TSC_JournalEncaiss.Appli_Id, TSC_JournalEncaiss.JournalEncaiss_Borne, ''::varchar AS Appli_Borne, "
        strSql &= "   ((SELECT COUNT(J.Journal_Id) FROM TSC_Journal AS J INNER JOIN TSC_JournalEncaiss AS JE ON J.Journal_Id = JE.Journal_Id WHERE J.Journal_Piece = TSC_Journal.Journal_Piece) > 1)::boolean AS MultiEncaisseurs "
        strSql &= " FROM TSC_Journal "
        strSql &= "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        strSql &= "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        strSql &= "   INNER JOIN TSC_MoyPaiement ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        strSql &= "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strSql &= "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        strSql &= "   LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        strSql &= "   LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
        strSql &= "   LEFT JOIN TSC_FQE ON TSC_FQE.Fqe_Id = TSC_Journal.Fqe_Id "
        strSql &= "   LEFT JOIN TSC_BE ON TSC_BE.Be_Id = TSC_JournalEncaiss.Be_Id "
        strSql &= WhereEncaissHistoParDebit()
        strSql &= " ORDER BY Jour " & IIf(triHistoEncaiss.DataValue = VELRELIA.Global.Tri.TR_DateDECROISSANT, "DESC", "") & ", Journal_Piece, Hote_Elenom, Hote_Elepre "

        If Not BDD.ExecuteSelectParam(strSql, "DateEncaiss", dsEncaissement, Debut, Fin, Etab) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Les lignes créditées des pièces listées
        strSql = " SELECT TSC_Journal.Journal_Id, TSC_Journal.Journal_Piece, TSC_Journal.Hote_Id, TSC_Journal.Jet_Id, "
        strSql &= "   (TSC_Journal.Journal_Piece || '_' || COALESCE(TSC_Journal.Hote_Id, -TSC_Journal.Jet_Id))::varchar AS Relation, "
        If _TypeEncaissement = Journal.TypeEncaiss.Creances Then
            strSql &= " TSC_JournalCreance.Creance_Id, ELRETRA_Creance.Creance_Lib, "
        End If
        strSql &= "   (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib_Credit, "
        strSql &= "   CAST(To_Char(Float8(TSC_Journal.Journal_Solde_Avant)/100, '999990D99') AS varchar) AS Journal_Solde_Avant, "
        strSql &= "   TSC_Journal.Journal_Mnt_Credit AS Journal_Mnt_Credit_Num, "
        strSql &= "   CAST(To_Char(Float8(TSC_Journal.Journal_Mnt_Credit)/100, '999990D99') AS varchar) AS Journal_Mnt_Credit, "
        strSql &= "   CAST(To_Char(Float8(COALESCE(TSC_Journal.Journal_Solde_Avant, 0) + TSC_Journal.Journal_Mnt_Credit)/100, '999990D99') AS varchar) AS Journal_Solde_Apres, "
        strSql &= "   TSC_Journal.Fqe_Id, TSC_FQE.Fqe_Num, TSC_Journal.Bfm_Id "
        strSql &= " FROM TSC_Journal "
        If _TypeEncaissement = Journal.TypeEncaiss.Creances Then
            strSql &= " INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
            strSql &= " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
        End If
        strSql &= "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        strSql &= "   LEFT JOIN TSC_FQE ON TSC_FQE.Fqe_Id = TSC_Journal.Fqe_Id "
        strSql &= " WHERE TSC_Journal.Journal_Acte = " & Acte.CREDIT
        strSql &= "   AND TSC_Journal.Journal_Mnt_Credit Is Not Null "
        strSql &= "   AND TSC_Journal.Journal_Piece IN (SELECT TSC_Journal.Journal_Piece FROM TSC_Journal "
        strSql &= "        INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        strSql &= "        INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        strSql &= "        INNER JOIN TSC_MoyPaiement ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        strSql &= "        LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strSql &= "        LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        strSql &= "        LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
        strSql &= WhereEncaissHistoParDebit() & ") "
        strSql &= " ORDER BY TSC_Journal.Journal_Piece, Compte_Lib_Credit "

        If Not BDD.ExecuteSelectParam(strSql, "Credit", dsEncaissement, Debut, Fin, Etab) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        dsEncaissement.Relations.Add("Relation", dsEncaissement.Tables("DateEncaiss").Columns("Relation"), dsEncaissement.Tables("Credit").Columns("Relation"), False)

        grdEncaissHisto.BeginUpdate()
        grdEncaissHisto.DataSource = dsEncaissement
        grdEncaissHisto.DataBind()
        ModifGridEncaissHistoParDebit()
        grdEncaissHisto.EndUpdate()
        cmdImprimerHisto.Enabled = grdEncaissHisto.Rows.Count > 0

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Standard)
    End Sub

#End Region

#Region " Historique par crédit "

    ''' <summary>
    ''' Mise en forme de la vue par crédit : lignes d'encaissement (DateEncaiss), totaux par compte
    ''' crédité (TotalEncaiss) et tarifs Service Fixe (Tarif).
    ''' </summary>
    Private Sub ModifGridEncaissHistoParCredit()
        For Each oBand As UltraGridBand In grdEncaissHisto.Bands
            For Each oColumn As UltraGridColumn In oBand.Columns
                oColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & oColumn.Key)
                ' Les identifiants et les montants bruts ne servent qu'aux calculs
                If oColumn.Key.EndsWith("_Id") OrElse oColumn.Key.EndsWith("_Num") OrElse oColumn.Key.EndsWith("_Debit") _
                   OrElse oColumn.Key = "MultiEncaisseurs" OrElse oColumn.Key = "JournalEncaiss_Borne" OrElse oColumn.Key = "Hote_EleCom" Then
                    oColumn.Hidden = True
                End If
                If oColumn.Key = "Journal_Mnt_Credit" OrElse oColumn.Key = "Journal_Piece" OrElse oColumn.Key.StartsWith("Fqe_Num") OrElse oColumn.Key = "Be_Num" OrElse oColumn.Key = "Prix_Montant" Then
                    oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                End If
            Next
        Next
        If grdEncaissHisto.Bands.Count = 0 Then Exit Sub
        Dim BandEncaiss As UltraGridBand = grdEncaissHisto.Bands(0)
        BandEncaiss.Columns("Journal_Id").Hidden = True
        BandEncaiss.Columns("Jour").MaskInput = "dd/mm/yy hh:mm:ss"
        grdEncaissHisto.Pyjama(BandEncaiss, "Journal_Piece")

        ' Total crédité et libellé de provenance de chaque ligne
        Dim iCredit As Integer = 0
        For Each row As UltraGridRow In grdEncaissHisto.Rows
            iCredit += CInt(row.Cells("Journal_Mnt_Credit_Num").Value)
            If CBool(row.Cells("MultiEncaisseurs").Value) Then
                row.Cells("Journal_Piece").Appearance.BackColor = Color.Cyan
                row.Cells("Journal_Piece").ToolTipText = "Attention, cette pièce comptable représente un même encaissement réparti entre plusieurs personnes"
            End If
            If String.IsNullOrEmpty(row.Cells("Appli_Id").Text) Then
                row.Cells("Appli_Borne").Value = rmLibelle.GetString(Me.Name & ".appli_ts")
            Else
                Try
                    row.Cells("Appli_Borne").Value = Variables.ListAppli(CInt(row.Cells("Appli_Id").Value)).Appli_Lib
                Catch ex As Exception
                End Try
            End If
        Next
        Me.txtTotalCredit.Text = Conversion.Convert.AmountToDecimal(iCredit)
        grdEncaissHisto.UpdateData()
    End Sub

    ''' <summary>Impression de l'historique affiché (par débit ou par crédit), lancée en traitement.</summary>
    Private Sub EncaissImpressionHisto()
        Dim idEtat As Integer = IIf(CStr(optHistoAffichage.Value) = "ParCredit", Edition.TS_Compta.Encaissement, Edition.TS_Compta.EncaissementParDebit)
        Dim strFichierXml As String = Variables.EditionDir & "\" & idEtat.ToString & ".xml"
        Dim dsEtat As DataSet = TryCast(grdEncaissHisto.DataSource, DataSet)
        Dim Titre As String = "HISTORIQUE DES ENCAISSEMENTS" & ControlChars.CrLf & " Du " & tsPeriode.DateDebut.ToShortDateString & " Au " & tsPeriode.DateFin.ToShortDateString

        If TraitementAnnule Then Exit Sub
        If dsEtat Is Nothing OrElse dsEtat.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            StopAnnulation()
            If System.IO.File.Exists(strFichierXml) Then System.IO.File.Delete(strFichierXml)
            dsEtat.WriteXml(strFichierXml, XmlWriteMode.WriteSchema)
            Dim frmCrystal As New VELRELIA.Crystal.frmCrystal(cboImprimanteHisto.PrinterName)
            frmCrystal.PrintEtat(idEtat, CInt(cboEtabEncaissHisto.Value), Titre)
            StopTraitement()
            frmCrystal.ShowDialog()
            frmCrystal.Dispose()
        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Une pièce n'est supprimable que si aucune de ses lignes n'est dans une FQE, une clôture de
    ''' mois ou un bordereau d'encaissement (BE).
    ''' </summary>
    Private Function IsSupprimableEncaissHisto(ByVal ListePieces As String) As Boolean
        Dim ds As New DataSet
        Dim Pieces() As Integer = Array.ConvertAll(ListePieces.Split(","c), Function(p) CInt(p))
        Dim strSql As String = " SELECT TSC_Journal.Journal_Piece, TSC_Journal.Fqe_Id, TSC_Journal.Bfm_Id, TSC_JournalEncaiss.Be_Id "
        strSql &= " FROM TSC_Journal LEFT JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        strSql &= " WHERE TSC_Journal.Journal_Piece = ANY(@p0) "
        strSql &= "   AND (TSC_Journal.Fqe_Id IS NOT Null OR TSC_Journal.Bfm_Id IS NOT Null OR TSC_JournalEncaiss.Be_Id IS NOT Null) "
        If Not BDD.ExecuteSelectParam(strSql, "Piece", ds, Pieces) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If ds.Tables("Piece").Rows.Count = 0 Then Return True

        Dim row As DataRow = ds.Tables("Piece").Rows(0)
        Dim Raison As String
        If Not IsDBNull(row("Bfm_Id")) Then
            Raison = "elle fait partie d'une clôture de mois"
        ElseIf Not IsDBNull(row("Fqe_Id")) Then
            Raison = "elle fait partie d'une FQE"
        Else
            Raison = "elle fait partie d'un bordereau d'encaissement"
        End If
        MessageBox.Show("La pièce n°" & row("Journal_Piece").ToString & " ne peut être supprimée car " & Raison & ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
    End Function

    ''' <summary>
    ''' Provenances des paiements (application et borne de TSC_JournalEncaiss) ; les espèces
    ''' saisies au poste TS n'ont pas d'application.
    ''' </summary>
    Private Sub SelectListeProvenance()
        Dim strSql As String = " SELECT DISTINCT TSC_JournalEncaiss.Appli_Id, TSF_Appli.Appli_Lib, TSF_Borne.Borne_Lib, TSC_JournalEncaiss.JournalEncaiss_Borne AS Borne "
        strSql &= " FROM TSC_JournalEncaiss "
        strSql &= "   LEFT JOIN TSF_Appli ON TSF_Appli.Appli_Id = TSC_JournalEncaiss.Appli_Id "
        strSql &= "   LEFT JOIN TSF_Borne ON TSF_Borne.Appli_Id = TSC_JournalEncaiss.Appli_Id AND TSF_Borne.Borne_Num = TSC_JournalEncaiss.JournalEncaiss_Borne "
        strSql &= " ORDER BY TSF_Appli.Appli_Lib, TSF_Borne.Borne_Lib "
        grdProvenance.Charger(strSql, Me.Name, rmLibelle)
        If grdProvenance.Bands.Count = 0 Then Exit Sub
        For Each row As UltraGridRow In grdProvenance.Rows
            If IsDBNull(row.Cells("Appli_Id").Value) Then row.Cells("Appli_Lib").Value = rmLibelle.GetString(Me.Name & ".appli_ts")
        Next
        ModifGridProvenance()
    End Sub

#End Region

#Region " Statistiques "

    Private Sub ChargeTabStat()
        cboEtabEncaissStat.InitTous()
        dtPeriodeStat.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Mois)
        grdModePaiementStat.Charger(VELRELIA.ControlsLook.TS_SelectGrid.TypeGrille.grpCompteEncaissPaiement)
        cboImprimanteStat.Charger()
        ' Le graphique reste vide tant qu'on n'a pas appliqué
        grdModePaiementStat_SelectChange()
    End Sub

    ''' <summary>
    ''' Total encaissé par moyen de paiement sur la période (Column1 : moyen de paiement, Column2 :
    ''' montant, Column3 : nombre d'encaissements), affiché dans chartStat.
    ''' </summary>
    Private Sub SelectStat()
        Dim ds As New DataSet
        Dim strSql As String = " SELECT TSC_MoyPaiement.MoyPaiement_Lib AS Column1, "
        strSql &= "   (SUM(TSC_Journal.Journal_Mnt_Debit) / 100)::integer AS Column2, COUNT(TSC_Journal.Journal_Id)::integer AS Column3 "
        strSql &= " FROM TSC_Journal "
        strSql &= "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        strSql &= "   INNER JOIN TSC_MoyPaiement ON TSC_MoyPaiement.Compte_Id = TSC_Journal.Compte_Id "
        strSql &= "   LEFT JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        strSql &= "   LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
        strSql &= "   LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
        strSql &= " WHERE TSC_Journal.Journal_Date_Heure_Action >= @p0 AND TSC_Journal.Journal_Date_Heure_Action < @p1 "
        strSql &= "   AND TSC_Journal.Journal_Mnt_Debit Is Not Null AND TSC_Journal.Caution_Id IS Null "
        If cboEtabEncaissStat.Value <> 0 Then
            strSql &= " AND COALESCE(TSF_Hote.Etab_Id, TSF_JetDistrib.Etab_Id) = @p2 "
        Else
            strSql &= " AND COALESCE(TSF_Hote.Etab_Id, TSF_JetDistrib.Etab_Id) IN (" & Autorisation.GetListEtab & ") "
        End If
        If grdModePaiementStat.Valeur <> "" Then strSql &= " AND TSC_MoyPaiement.MoyPaiement_Id IN (" & grdModePaiementStat.Valeur & ")"
        strSql &= " GROUP BY TSC_MoyPaiement.MoyPaiement_Lib ORDER BY TSC_MoyPaiement.MoyPaiement_Lib "

        If Not BDD.ExecuteSelectParam(strSql, "Table1", ds, dtPeriodeStat.DateDebut.Date, dtPeriodeStat.DateFin.Date.AddDays(1), CInt(cboEtabEncaissStat.Value)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim AvecDonnees As Boolean = ds.Tables("Table1").Rows.Count > 0
        chartStat.DataSource = IIf(AvecDonnees, ds.Tables("Table1"), Nothing)
        chartStat.Visible = AvecDonnees
        lblAucuneDonneeStat.Visible = Not AvecDonnees
        cmdImprimerStat.Enabled = AvecDonnees
    End Sub

#End Region

#Region " Impayés "

    Private Sub ChargeTabImpaye()
        cboEtabImpaye.InitTous()
        ' Par défaut seuls les impayés en cours sont listés
        chkImpayeAfficherNonAcquittes.Checked = True
        SelectListeImpaye()
    End Sub

    ''' <summary>
    ''' Impayés (TSC_Impaye) avec la ligne de paiement de leur pièce ; les cases choisissent les
    ''' impayés en cours et/ou acquittés.
    ''' </summary>
    Private Sub SelectListeImpaye()
        Dim ds As New DataSet
        grdImpaye.Clear()
        If Not chkImpayeAfficherAcquittes.Checked AndAlso Not chkImpayeAfficherNonAcquittes.Checked Then Exit Sub

        Dim strSql As String = " SELECT TSC_Impaye.Impaye_Id, TSC_Impaye.Journal_Piece, TSC_Journal.Journal_Acte, "
        strSql &= "   TSC_Impaye.Impaye_Date_Heure, TSC_Impaye.Impaye_Acquitte, TSC_Journal.Journal_Date_Heure_Action AS Journal_Date_Heure, "
        strSql &= "   COALESCE(TSF_Hote.Hote_Elenom, 'CJ n°' || TSF_Jet.Jet_Cj)::varchar AS Hote_Elenom, TSF_Hote.Hote_Elepre, "
        strSql &= "   (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, "
        strSql &= "   CAST(To_Char(Float8(TSC_Journal.Journal_Mnt_Debit)/100, '999990D99') AS varchar) AS Journal_Mnt_Debit, "
        strSql &= "   TSC_JournalEncaiss.JournalEncaiss_Tireur, TSC_JournalEncaiss.JournalEncaiss_Num_Chq "
        strSql &= " FROM TSC_Impaye "
        strSql &= "   INNER JOIN TSC_Journal ON TSC_Journal.Journal_Piece = TSC_Impaye.Journal_Piece "
        strSql &= "   INNER JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        strSql &= "   INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_Journal.Compte_Id "
        strSql &= "   LEFT JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        strSql &= "   LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
        strSql &= "   LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
        If cboEtabImpaye.Value <> 0 Then
            strSql &= " WHERE COALESCE(TSF_Hote.Etab_Id, TSF_JetDistrib.Etab_Id) = @p0 "
        Else
            strSql &= " WHERE COALESCE(TSF_Hote.Etab_Id, TSF_JetDistrib.Etab_Id) IN (" & Autorisation.GetListEtab & ") "
        End If
        If Not chkImpayeAfficherAcquittes.Checked Then strSql &= " AND TSC_Impaye.Impaye_Acquitte IS Null "
        If Not chkImpayeAfficherNonAcquittes.Checked Then strSql &= " AND TSC_Impaye.Impaye_Acquitte IS NOT Null "
        strSql &= " ORDER BY TSC_Impaye.Impaye_Date_Heure DESC, TSC_Impaye.Journal_Piece "

        If Not BDD.ExecuteSelectParam(strSql, "Impaye", ds, CInt(cboEtabImpaye.Value)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        grdImpaye.BeginUpdate()
        grdImpaye.DataSource = ds
        grdImpaye.DataBind()
        For Each oColumn As UltraGridColumn In grdImpaye.Bands(0).Columns
            oColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & oColumn.Key)
        Next
        grdImpaye.Bands(0).Columns("Impaye_Id").Hidden = True
        grdImpaye.Bands(0).Columns("Journal_Acte").Hidden = True
        grdImpaye.Bands(0).Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdImpaye.EndUpdate()
    End Sub

#End Region

End Class
