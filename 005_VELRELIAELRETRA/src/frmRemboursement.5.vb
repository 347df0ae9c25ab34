' Handles two tabs of the refund form: the refund history, where selected pieces can be deleted or
' printed, and the DiskTG tab, which lists pending transfers per host. Deleting history pieces
' runs in one database transaction: it reads the linked claims, deletes the journal rows piece by
' piece, logs an event per host, rebalances each claim, and only then commits and reloads the
' list. Both print routines write a DataSet with its schema to "<edition id>.xml" in EditionDir
' and then call frmCrystal.PrintEtat with that same id. The DiskTG grid and InitHotesSelectionnes
' share one convention: a row with Compte_Id -1 is the host summary, and any other Compte_Id is a
' per-account detail.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports System.Windows.Forms
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.DataClass
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports System.Resources
Imports System.IO
Imports VELRELIA.Config
Imports System.Drawing
Imports VELRELIA.Message
Imports VELRELIA.Ressources
Imports VELRELIA.TSCompta
Imports VELRELIA.Crystal
Imports Iocomp.Instrumentation
Imports VELRELIA.TSEtiquette

Partial Public Class frmRemboursement
    Inherits VELRELIA.Forms.FormTS


#Region " Variables Membres "

#End Region


#Region " Onglet PRINCIPAL "

#Region " Onglet PRINCIPAL - HISTORIQUE REMB "

    ''' <summary>
    ''' Deletes every refund piece selected in grdHoteHisto. All statements pass False to BDD and
    ''' run inside the transaction opened below, so a commit happens only when every delete, event
    ''' and claim rebalance has succeeded.
    ''' </summary>
    Private Sub DeleteHistoRemb()

        Dim dsRes As New DataSet
        Dim strReq As String
        Dim strPieces As String = String.Empty
        Dim strAction As String
        Dim grdRow As UltraGridRow
        Dim dsHote As DataSet

        Cursor.Current = Curseur(Curseurs.Sablier)
        If BDD.Open() = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Fleche)
            Return
        End If
        If BDD.BeginTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Fleche)
            Exit Sub
        End If

        ' Builds the comma-separated piece list for the IN clause. For example, selected pieces 12
        ' and 15 give "12, 15".
        For Each grdRow In grdHoteHisto.Selected.Rows
            If strPieces.Length > 0 Then
                strPieces = strPieces & ", "
            End If
            strPieces = strPieces & grdRow.Cells("Journal_Piece").Value
        Next

        ' The linked claims are read before any journal row is deleted, because this join goes
        ' through TSC_Journal and would find nothing afterwards. DISTINCT makes each claim appear
        ' once even when several pieces touch it.
        strReq = "  SELECT DISTINCT Creance_Id "
        strReq += " FROM TSC_JournalCreance "
        strReq += "   INNER JOIN TSC_Journal ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        strReq = strReq & " WHERE Journal_Acte = " & Acte.RemboursComptoir
        strReq = strReq & "   AND Journal_Piece IN (" & strPieces & ")"

        If BDD.ExecuteSelect(strReq, "Creances", dsRes, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The host and total debit are read per piece before its deletion, so that the event text
        ' can still state the refunded amount.
        For Each grdRow In grdHoteHisto.Selected.Rows
            dsHote = New DataSet
            strReq = "  SELECT Hote_Id, SUM(Journal_Mnt_Debit) AS TotalRmb "
            strReq += " FROM TSC_Journal "
            strReq = strReq & " WHERE Journal_Acte = " & Acte.RemboursComptoir
            strReq = strReq & "   AND Journal_Piece = " & grdRow.Cells("Journal_Piece").Value
            strReq += " GROUP BY Hote_Id "
            If BDD.ExecuteSelect(strReq, "Hote", dsHote, False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Fleche)
                Exit Sub
            End If

            ' This delete filters only on Journal_Piece, so it removes every journal row of the
            ' piece, whatever its act.
            strReq = "DELETE "
            strReq += "FROM TSC_Journal "
            strReq = strReq & "WHERE Journal_Piece = " & grdRow.Cells("Journal_Piece").Value
            If BDD.ExecuteDelete(strReq, False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Fleche)
                Exit Sub
            End If

            ' Only the first host row of the grouped result is used to write the event; a piece
            ' with no debit rows logs nothing.
            If dsHote.Tables(0).Rows.Count > 0 Then
                strAction = "Suppression d'un remboursement excédent ELRETRA de " & Convert.AmountToDecimal(dsHote.Tables(0).Rows(0)("TotalRmb"))
                SetEvenFiche(CLng(dsHote.Tables(0).Rows(0)("Hote_Id")), Acte.RemboursComptoir, strAction)
            End If
        Next
        ' Each collected claim is rebalanced after all its pieces are gone. The first failure
        ' leaves the routine before the commit.
        If dsRes.Tables(0).Rows.Count > 0 Then
            Dim dtRow As DataRow
            For Each dtRow In dsRes.Tables(0).Rows
                If ReequilibrerCreance(CInt(dtRow("Creance_Id"))) = False Then
                    Cursor.Current = Curseur(Curseurs.Fleche)
                    Exit Sub
                End If
            Next
        End If

        ' The list is reloaded only when both the commit and the close succeed; otherwise the BDD
        ' error message is shown.
        If BDD.CommitTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If BDD.Close() = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                SelectListeRemboursement()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Returns False at the first selected row that belongs to an FQE (Fqe_Id set) or to a month
    ''' closing (Bfm_Id set), and focuses that row's piece cell with the reason. The FQE check comes
    ''' first. An empty selection returns True.
    ''' </summary>
    Private Function IsSupprimableHistoRemb() As Boolean
        Dim grdRow As UltraGridRow

        For Each grdRow In grdHoteHisto.Selected.Rows
            If IsDBNull(grdRow.Cells("Fqe_Id").Value) = False Then
                grdHoteHisto.CellFocus(grdRow.Cells("Journal_Piece"), "Ce remboursement ne peut être supprimé car il fait partie d'une FQE")
                Return False
            End If
            If IsDBNull(grdRow.Cells("Bfm_Id").Value) = False Then
                grdHoteHisto.CellFocus(grdRow.Cells("Journal_Piece"), "Ce remboursement ne peut être supprimé car il fait partie d'une clôture de mois")
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Prints the history with edition 1106, whose data file is EditionDir\1106.xml. A null or
    ''' empty DataSet shows the no-data message instead of opening the viewer.
    ''' </summary>
    Private Sub EditionRemboursementHisto(ByVal dsEdition As DataSet, ByVal Titre As String)
        Dim strFile As String
        Dim oFrmCrystal As frmCrystal
        Dim idEdition As Integer

        Cursor.Current = Curseur(Curseurs.Sablier)

        strFile = EditionDir & "\"
        idEdition = 1106
        strFile = strFile & idEdition.ToString & ".xml"
        If (dsEdition Is Nothing) OrElse (dsEdition.Tables(0).Rows.Count = 0) Then
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' The first table is renamed so the written XML always carries the table name Table1,
            ' whatever name the caller gave it.
            dsEdition.Tables(0).TableName = "Table1"
            Try
                ' Any earlier file for this edition is removed before WriteXml. The viewer is
                ' shown modally and disposed once it closes. Any exception here, including file
                ' errors, is reported in a message box.
                If File.Exists(strFile) Then File.Delete(strFile)
                Call dsEdition.WriteXml(strFile, XmlWriteMode.WriteSchema)
                oFrmCrystal = New frmCrystal
                oFrmCrystal.PrintEtat(idEdition, 1, Titre)
                oFrmCrystal.ShowDialog()
                oFrmCrystal.Dispose()
            Catch ex As Exception
                msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Prints the refund receipt with edition 20121 from the rows returned by
    ''' EditionReçuRemboursement for lstPieces. sLibelle reaches the report as the extra parameter
    ''' "sLibelle", and EtabId is passed in place of the constant 1 used by the history print.
    ''' </summary>
    Private Sub EditionRemboursementHistoRecu(ByVal lstPieces As String, ByVal sLibelle As String, ByVal EtabId As Integer)
        Dim strFile As String
        Dim oFrmCrystal As frmCrystal
        Dim dsEditionRecu As DataSet = Nothing
        Dim oListParamsAddi As Hashtable
        Dim iIDEdi As Integer

        Cursor.Current = Curseur(Curseurs.Sablier)

        strFile = EditionDir & "\"
        iIDEdi = 20121
        strFile = strFile & iIDEdi.ToString & ".xml"
        dsEditionRecu = EditionReçuRemboursement(lstPieces)
        If (dsEditionRecu Is Nothing) OrElse (dsEditionRecu.Tables(0).Rows.Count = 0) Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            oListParamsAddi = New Hashtable()
            oListParamsAddi.Add("sLibelle", sLibelle)

            Try
                If File.Exists(strFile) Then File.Delete(strFile)
                dsEditionRecu.WriteXml(strFile, XmlWriteMode.WriteSchema)
                oFrmCrystal = New frmCrystal
                oFrmCrystal.PrintEtat(iIDEdi, EtabId, "", oListParamsAddi)
                oFrmCrystal.ShowDialog()
                oFrmCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Edition du reçu d'un remboursement
    ''' </summary>
    Public Function EditionReçuRemboursement(ByVal lstPieces As String) As DataSet
        ' Sums the credited amounts of the given pieces per host, account label and action time,
        ' along with the host, parent and establishment details. lstPieces must be a
        ' comma-separated list ready for an IN clause. Returns Nothing if the query fails or
        ' TraitementAnnule is set.
        Dim strReq As String = String.Empty
        Dim ds As New DataSet

        strReq = " SELECT "
        strReq += " TSF_Etab.Etab_Nom, "
        strReq += " TSF_EtabInfos.EtabInfos_Adr1, TSF_EtabInfos.EtabInfos_Adr2, "
        strReq += " TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, "
        strReq += " TSF_EtabInfos.EtabInfos_Tel, TSF_EtabInfos.EtabInfos_Fax, "
        strReq += " TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, "
        strReq += " TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        strReq += " TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, "
        strReq += " TSF_HoteInfos.HoteInfos_Ereadr1, TSF_HoteInfos.HoteInfos_Ereadr2, "
        strReq += " TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom, "
        ' Amounts are stored in hundredths, so the sum is divided by 100 as a float. For example,
        ' credits of 1000 and 250 give 12.5.
        strReq += " FLOAT4(Sum(Journal_Mnt_Credit))/100 AS Journal_Mnt_Credit, "
        strReq += " Compte_Lib, "
        strReq += " Journal_Date_Heure_Action "
        strReq += " FROM TSC_Journal "
        strReq += "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        strReq += "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strReq += "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        strReq += "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        strReq += "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        ' Division and regime are left-joined, so a host without them still appears, with nulls in
        ' those columns.
        strReq += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strReq += "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strReq = strReq & " WHERE	Journal_Piece IN (" & lstPieces & ")"
        strReq += "   AND Journal_Mnt_Credit IS NOT NULL "
        strReq += " GROUP BY TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, TSF_Division.Division_DivCod, Regime_Lib, "
        strReq += "   HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        strReq += "   Etab_Nom, EtabInfos_Adr1, EtabInfos_Adr2, EtabInfos_Cp, EtabInfos_Ville, EtabInfos_Tel, EtabInfos_Fax, "
        strReq += "   Compte_Lib, Journal_Date_Heure_Action "
        strReq += " ORDER BY Hote_Elenom, Hote_Elepre "
        If BDD.ExecuteSelect(strReq, "Recu", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        If TraitementAnnule Then Return Nothing
        Return ds
    End Function

#End Region

#Region " Onglet PRINCIPAL - TAB DiskTG "

    ''' <summary>
    ''' Applies the V_DiskTG right to the tab, its delete buttons and the regenerate and validate
    ''' buttons, then fills the establishment combo.
    ''' </summary>
    Private Sub ChargeTabPageDiskTG()

        'Droits d'accès
        Autorisation.AccesTab(Droit.V_DiskTG, tabRemboursement.Tabs("DiskTG"))
        BoutonsSupprimerDiskTG.AccesBoutons(Droit.V_DiskTG)
        Autorisation.AccesControl(Droit.V_DiskTG, cmdRegenererDiskTG)
        Autorisation.AccesControl(Droit.V_DiskTG, cmdValiderDiskTG)

        'Combobox Etablissement
        cboEtabDiskTG.Init()

        ' The pending-detail text is the label of the counter refund act with "Excédent ELRETRA"
        ' appended.
        txtDetailAttente.Text = rmActe.GetString(Acte.RemboursComptoir) & " Excédent ELRETRA"
    End Sub

    ''' <summary>
    ''' Loads the DiskTG grid for the establishment chosen in cboEtabDiskTG and does nothing while
    ''' none is chosen. Both queries keep only rows that have a claim and an advance type and have
    ''' DiskTG_Prelevement set to False. They differ on Compte_Id: -1 gives the host rows, and any
    ''' other value gives the account rows.
    ''' </summary>
    Private Sub SelectListeDiskTG()
        Dim Relation As DataRelation
        Dim ds As New DataSet
        Dim strReq As String
        Dim strFrom As String = String.Empty

        If cboEtabDiskTG.Value Is Nothing Then Exit Sub

        Cursor.Current = Curseur(Curseurs.Sablier)

        'Hôte
        strReq = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, "
        strReq += "	HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        strReq += "	HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Code_Paiement, HoteRib_Titulaire, EtabPayeur_Lib, "
        ' The amount in hundredths is divided by 100 and returned as text with two decimals. For
        ' example, 1250 shows as 12 and 50 separated by the decimal mark that the D format element
        ' yields.
        strReq += "	TO_CHAR(FLOAT4(DiskTG_Mnt) / 100, '999990D99') AS DiskTG_Mnt, DiskTG_Date, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib "
        strReq += "FROM TSC_DiskTG "
        strReq += "	INNER JOIN ELRETRA_Creance ON TSC_DiskTG.Creance_Id = ELRETRA_Creance.Creance_Id "
        strReq += "	LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        strReq += "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        strReq += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strReq += "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strReq = strReq & "WHERE ELRETRA_Creance.Etab_Id = " & cboEtabDiskTG.Value & " "
        strReq += "	AND TSC_DiskTG.Creance_Id IS NOT Null "
        strReq += "	AND TSC_DiskTG.TypeAvance_Id IS NOT Null "
        strReq += " AND TSC_DiskTG.DiskTG_Prelevement = False "
        strReq += "	AND TSC_DiskTG.Compte_Id = -1 "
        strReq += " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
        If BDD.ExecuteSelect(strReq, "Hote", ds) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The account rows carry only Hote_Id to tie them to their host. DISTINCT collapses
            ' identical claim, advance type and amount lines for the same host and account.
            strReq = "SELECT DISTINCT ELRETRA_Creance.Hote_Id, TSC_DiskTG.Compte_Id, "
            strReq += "	ELRETRA_Creance.Creance_Lib, ELRETRA_TypeAvance.TypeAvance_Lib, "
            strReq += "	TO_CHAR(FLOAT4(DiskTG_Mnt) / 100, '999990D99') AS DiskTG_Mnt "
            strReq += "FROM TSC_DiskTG "
            strReq += "	INNER JOIN ELRETRA_Creance ON TSC_DiskTG.Creance_Id = ELRETRA_Creance.Creance_Id "
            strReq += "	INNER JOIN ELRETRA_TypeAvance ON TSC_DiskTG.TypeAvance_Id = ELRETRA_TypeAvance.TypeAvance_Id "
            strReq = strReq & "WHERE ELRETRA_Creance.Etab_Id = " & cboEtabDiskTG.Value & " "
            strReq += "	AND TSC_DiskTG.Creance_Id IS NOT Null "
            strReq += "	AND TSC_DiskTG.TypeAvance_Id IS NOT Null "
            strReq += " AND TSC_DiskTG.DiskTG_Prelevement = False "
            strReq += "	AND TSC_DiskTG.Compte_Id <> -1"
            If BDD.ExecuteSelect(strReq, "Compte", ds) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' relA makes each host's account rows its children, so the grid shows them as band
                ' 1 under band 0. ModifGridDiskTG relies on that two-band layout.
                Relation = New DataRelation("relA", ds.Tables("Hote").Columns("Hote_Id"), ds.Tables("Compte").Columns("Hote_Id"))
                ds.Relations.Add(Relation)

                ' Painting is suspended while the grid is rebound and reconfigured. Sorted columns
                ' are cleared so rows keep the query's name order.
                grdDiskTG.BeginUpdate()
                grdDiskTG.DataSource = ds
                grdDiskTG.DataBind()
                grdDiskTG.Bands(0).SortedColumns.Clear()
                grdDiskTG.Bands(1).SortedColumns.Clear()
                ModifGridDiskTG()
                grdDiskTG.EndUpdate()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Sets the DiskTG grid captions from rmLibelle with the key "&lt;form name&gt;.&lt;column
    ''' key&gt;". It hides ids, parent and address details, division, regime, payment code and date,
    ''' and right-aligns both amount columns.
    ''' </summary>
    Private Sub ModifGridDiskTG()
        Dim grdColHote, grdColCompte As UltraGridBand
        Dim grdCol As UltraGridColumn

        grdColHote = grdDiskTG.Bands(0)
        grdColCompte = grdDiskTG.Bands(1)

        For Each grdCol In grdColHote.Columns
            grdCol.Header.Caption = rmLibelle.GetString(Me.Name & "." & grdCol.Key)
        Next
        For Each grdCol In grdColCompte.Columns
            grdCol.Header.Caption = rmLibelle.GetString(Me.Name & "." & grdCol.Key)
        Next

        With grdColHote
            .Columns("Hote_Id").Hidden = True
            .Columns("HoteInfos_Erenom").Hidden = True
            .Columns("HoteInfos_Erepre").Hidden = True
            .Columns("HoteInfos_Ereadr1").Hidden = True
            .Columns("HoteInfos_Ereadr2").Hidden = True
            .Columns("HoteInfos_Erecld").Hidden = True
            .Columns("HoteInfos_Erelcom").Hidden = True
            .Columns("Division_Divcod").Hidden = True
            .Columns("Regime_Lib").Hidden = True
            .Columns("HoteRib_Code_Paiement").Hidden = True
            .Columns("DiskTG_Date").Hidden = True
        End With
        With grdColCompte
            .Columns("Hote_Id").Hidden = True
            .Columns("Compte_Id").Hidden = True
        End With

        grdColHote.Columns("DiskTG_Mnt").CellAppearance.TextHAlign = HAlign.Right
        grdColCompte.Columns("DiskTG_Mnt").CellAppearance.TextHAlign = HAlign.Right

        ' Row selectors end up shown, and extended selection lets several rows be picked at once.
        grdDiskTG.RowSelectors = DefaultableBoolean.False
        grdDiskTG.AllowColSizing = AllowColSizing.Free
        grdDiskTG.SelectTypeRow = SelectType.Extended
        grdDiskTG.RowSelectors = DefaultableBoolean.True


        grdDiskTG.UpdateData()

        ' The date shown comes from the first host row only. The panel is hidden when the grid has
        ' no rows.
        If grdDiskTG.Rows.Count > 0 Then
            pnlDiskTGDateComp.Visible = True
            lblDiskTGDateComp.Text = grdDiskTG.Rows(0).Cells("DiskTG_Date").Value.ToString
        Else
            pnlDiskTGDateComp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds _diskTG.DataHote from grdHote. Each checked host that is not filtered out gets one
    ''' detail row for each visible child with a positive amount to refund, followed by one summary
    ''' row holding their total. For example, children of 30, 0 and 20 give two detail rows and a
    ''' summary row of 50.
    ''' </summary>
    Private Sub InitHotesSelectionnes()
        Dim row As UltraGridRow
        Dim rowTG As UltraGridRow
        Dim dr As DataRow
        Dim mntHote As Integer

        'Vider
        Me._diskTG.DataHote.Rows.Clear()

        For Each row In grdHote.Rows
            ' Hosts that are checked but filtered out, and the children of a host that are
            ' filtered out, are skipped entirely.
            If row.Cells("Select").Value And Not row.IsFilteredOut Then
                mntHote = 0

                rowTG = Nothing
                For Each rowTG In row.ChildBands(0).Rows
                    If Not rowTG.IsFilteredOut Then
                        ' Detail rows take the claim from the parent host row and the account,
                        ' advance type, amount and prior balance from the child. The account's
                        ' balance goes into DiskTG_Solde_Avant.
                        If rowTG.Cells("Mnt_A_Rembourser_Num").Value > 0 Then
                            dr = Me._diskTG.DataHote.NewRow
                            dr("Hote_Id") = rowTG.Cells("Hote_Id").Value
                            dr("Compte_Id") = rowTG.Cells("Compte_Id").Value
                            dr("Caution_Id") = DBNull.Value
                            dr("Creance_Id") = row.Cells("Creance_Id").Value
                            dr("TypeAvance_Id") = rowTG.Cells("TypeAvance_Id").Value
                            dr("DiskTG_Mnt") = rowTG.Cells("Mnt_A_Rembourser_Num").Value
                            dr("DiskTG_Solde_Avant") = rowTG.Cells("Solde_Num").Value
                            Me._diskTG.DataHote.Rows.Add(dr)
                            mntHote += rowTG.Cells("Mnt_A_Rembourser_Num").Value
                        End If
                    End If
                Next
                ' A summary row is added only when at least one child had a positive amount, so a
                ' host with nothing to refund leaves no row at all.
                If mntHote > 0 Then
                    dr = Me._diskTG.DataHote.NewRow
                    dr("Hote_Id") = row.Cells("Hote_Id").Value
                    ' Compte_Id and TypeAvance_Id of -1 mark the host summary row. This is the
                    ' same marker SelectListeDiskTG uses to tell host rows from account rows.
                    dr("Compte_Id") = -1
                    dr("Caution_Id") = DBNull.Value
                    dr("Creance_Id") = row.Cells("Creance_Id").Value
                    dr("TypeAvance_Id") = -1
                    dr("DiskTG_Mnt") = mntHote
                    dr("HoteRib_Rib") = row.Cells("HoteRib_Rib").Value
                    dr("HoteRib_Iban") = row.Cells("HoteRib_Iban").Value
                    dr("HoteRib_Bic") = row.Cells("HoteRib_Bic").Value
                    dr("HoteRib_Titulaire") = row.Cells("HoteRib_Titulaire").Value
                    dr("EtabPayeur_Lib") = row.Cells("EtabPayeur_Lib").Value
                    dr("DiskTG_Solde_Avant") = row.Cells("Solde_Num").Value
                    dr("Division_Divcod") = row.Cells("Division_Divcod").Value
                    dr("Regime_Lib") = row.Cells("Regime_Lib").Value
                    ' The summary row carries the host's bank details, payer, division and regime,
                    ' and "name first-name" for display. The SEPA first-debit flag starts as
                    ' False, and the SEPA numbering fields start empty.
                    dr("Hote_NomPrenom") = row.Cells("Hote_Elenom").Value & " " & row.Cells("Hote_Elepre").Value
                    dr("HoteRib_Code_Paiement") = row.Cells("HoteRib_Code_Paiement").Value
                    dr("DiskTG_Sepa_SDD_Frst") = False
                    dr("DiskTG_Sepa_NumReglement") = DBNull.Value
                    dr("DiskTG_Sepa_Jour") = DBNull.Value
                    dr("DiskTG_Sepa_NumDuJour") = DBNull.Value
                    Me._diskTG.DataHote.Rows.Add(dr)
                End If
            End If
        Next

    End Sub

#End Region

#End Region

End Class
