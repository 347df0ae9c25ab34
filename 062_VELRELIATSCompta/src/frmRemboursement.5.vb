' Deletes past refund entries from the accounting journal, prints refund lists and receipts
' through the report viewer, and prepares the bank-transfer tab. Deletion runs inside one database
' transaction. Only after the commit does it send the removed piece numbers to the remote service,
' and only when that module and its credentials are set. Printing writes the data set to an XML
' file in the edition folder named after the report number, then asks frmCrystal to render that
' same number. The transfer grid and the selection builder share one convention: a row with
' Compte_Id -1 is the per-host total carrying bank details, and the other rows break that total
' down by account.
Imports System.Windows.Forms
Imports VELRELIA.Configuration
Imports VELRELIA.Conversion
Imports VELRELIA.Crystal
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.GestionDonnees
Imports VELRELIA.Environnement
Imports VELRELIA.Database
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.ControlsLook
Imports System.IO
Imports VELRELIA.ClientWinSock
Imports System.Windows


Partial Public Class frmRemboursement
    Inherits VELRELIA.Forms.FormTS

#Region "Remboursement Histo"

#Region "able"

    ''' <summary>
    ''' Deletes every journal line of each piece selected in grdHoteHisto. For each piece the
    ''' payment total is read before the delete, because afterwards nothing is left to sum. That
    ''' total feeds the event written to the host's record. Any database error shows its message and
    ''' leaves the method at once, so later pieces are not processed.
    ''' </summary>
    Private Sub DeleteHistoRemb()
        ' Collects the piece numbers deleted locally so the same set can be sent to the remote
        ' service after the commit.
        Dim lstPieces As New List(Of Integer)

        Cursor.Current = Curseur(Curseurs.AttenteSQL)
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Default)
            Exit Sub
        End If
        ' The selects and deletes below all run in this one transaction, so the pieces are
        ' committed together at the end of the loop.
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Default)
            Exit Sub
        End If

        Dim Select_Data As String
        Dim ds As DataSet

        'Suppression des remboursements
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each row In Me.grdHoteHisto.Selected.Rows

            ds = New DataSet
            ' Sums only the payment-act debit lines of the piece, grouped by host; only the first
            ' result row is used for the event below.
            Select_Data = "  SELECT Hote_Id, SUM(Journal_Mnt_Debit) AS TotalRmb "
            Select_Data &= " FROM TSC_Journal "

            Select_Data &= " WHERE Journal_Acte = " & Acte.ActPaiement
            Select_Data &= "   AND Journal_Piece = " & row.Cells("Journal_Piece").Value

            Select_Data &= " GROUP BY Hote_Id "

            If Not BDD.ExecuteSelect(Select_Data, "Hote", ds, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Default)
                Exit Sub
            End If

            ' The delete is not limited to the payment act: every journal line carrying this piece
            ' number is removed.
            Select_Data = "DELETE "
            Select_Data &= "FROM TSC_Journal "
            Select_Data &= "WHERE Journal_Piece = " & row.Cells("Journal_Piece").Value

            If Not BDD.ExecuteDelete(Select_Data, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Default)
                Exit Sub
            End If

            'Evenement
            Dim sEven As String
            ' When the piece has no payment lines, no event is written, but the piece is still
            ' listed for the remote service.
            If ds.Tables(0).Rows.Count > 0 Then
                sEven = "Suppression d'un remboursement de " & Convert.AmountToDecimal(ds.Tables(0).Rows(0).Item("TotalRmb"))
                SetEvenFiche(ds.Tables(0).Rows(0).Item("Hote_Id"), Acte.ActPaiement, sEven)
            End If

            lstPieces.Add(row.Cells("Journal_Piece").Value)
        Next row

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Default)
            Exit Sub
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Default)
            Exit Sub
        End If

        ' The remote call runs after the local commit and close, so a remote failure only shows a
        ' message and the local deletion stays.
        Try
            ' Sync happens only when something was deleted, the ESPACE_NUM module is active, the
            ' establishment has both a login and a password, and IsPcClient accepts the proxy. The
            ' establishment comes from cboEtabHisto, not from the deleted rows.
            If lstPieces.Count > 0 AndAlso
               ListAppli(MODCOD.ESPACE_NUM).IsActivate AndAlso
               ListEtabConfig(Me.cboEtabHisto.Value).EtabEspaceNum_Login <> "" AndAlso
               ListEtabConfig(Me.cboEtabHisto.Value).EtabEspaceNum_Pwd <> "" AndAlso
               IsPcClient(Proxy) Then

                Dim clientRemote As New Remote(ConfigGeneral.Nom_PC_Serveur)
                If clientRemote.SupprimerHistoriqueEncaissement(lstPieces,
                                                          ListEtabConfig(Me.cboEtabHisto.Value).EtabEspaceNum_Login,
                                                          ListEtabConfig(Me.cboEtabHisto.Value).EtabEspaceNum_Pwd,
                                                          Proxy, Me.cboEtabHisto.Value) = False Then
                    ' Turns a False result into an exception so refusals and thrown errors reach
                    ' the same message box.
                    Throw New Exception(clientRemote.ErrorMessage)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Modification des remboursements sur l'espace numérique." & vbNewLine &
                            ex.Message,
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Reloads the list so the deleted pieces disappear from the grid.
        SelectListeRemboursement()
        Cursor.Current = Curseur(Curseurs.Default)
    End Sub

    ''' <summary>
    ''' Returns False at the first selected row that belongs to an FQE (Fqe_Id set) or to a month
    ''' closure (Bfm_Id set), after focusing its piece cell with the reason. Returns True when no
    ''' row blocks, including an empty selection. DeleteHistoRemb does not repeat these checks
    ''' itself.
    ''' </summary>
    Private Function IsSupprimableHistoRemb() As Boolean

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each row In Me.grdHoteHisto.Selected.Rows
            '--> Controle 1 : le remboursement ne doit pas faire partie d'un FQE.
            If Not IsDBNull(row.Cells("Fqe_Id").Value) Then
                Me.grdHoteHisto.CellFocus(row.Cells("Journal_Piece"), "Ce remboursement ne peut être supprimé car il fait partie d'une FQE")
                IsSupprimableHistoRemb = False
                Exit Function
            End If
            '--> Controle 2 : le remboursement ne doit pas faire partie d'une cloture.
            If Not IsDBNull(row.Cells("Bfm_Id").Value) Then
                Me.grdHoteHisto.CellFocus(row.Cells("Journal_Piece"), "Ce remboursement ne peut être supprimé car il fait partie d'une clôture de mois")
                IsSupprimableHistoRemb = False
                Exit Function
            End If
        Next row
        IsSupprimableHistoRemb = True

    End Function

#End Region

#Region "Edition"

    ''' <summary>
    ''' Shows the refund list report for a data set built by the caller. The value 2012 is both the
    ''' XML file name and the report number given to PrintEtat, so the two stay equal. Nothing or an
    ''' empty first table shows the no-data message instead.
    ''' </summary>
    Private Sub EditionRemboursementHisto(ByVal dsEdition As DataSet, ByVal Titre As String, ByVal EtabId As Integer)
        Cursor.Current = Curseur(Curseurs.AttenteSQL)

        Dim etat As frmCrystal
        Dim CheminFichier As String = EditionDir & "\"
        Dim FichierXML As Integer = 2012

        CheminFichier &= FichierXML.ToString & ".xml"

        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Renamed before writing, so the XML always carries the table name Table1 whatever the
            ' query called it.
            dsEdition.Tables(0).TableName = "Table1"

            Try
                ' A file left by a previous print is removed first so the report reads only this
                ' data; an I/O error here is reported by the Catch.
                If File.Exists(CheminFichier) Then File.Delete(CheminFichier)
                dsEdition.WriteXml(CheminFichier, XmlWriteMode.WriteSchema)

                etat = New frmCrystal
                etat.PrintEtat(FichierXML, EtabId, Titre)
                ' The viewer is modal; the form is disposed once the user closes it.
                etat.ShowDialog()
                etat.Dispose()

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Cursor.Current = Curseur(Curseurs.Default)
    End Sub

    ''' <summary>
    ''' Prints receipts for the pieces in lstPieces, using 20121 as both file name and report
    ''' number. It passes sLibelle to the report as the named parameter sLibelle. Unlike
    ''' EditionRemboursementHisto, the table is not renamed and the title argument is an empty
    ''' string.
    ''' </summary>
    Private Sub EditionRemboursementHistoRecu(ByVal lstPieces As String, ByVal sLibelle As String, ByVal EtabId As Integer)
        Cursor.Current = Curseur(Curseurs.AttenteSQL)

        Dim ds As DataSet
        Dim etat As frmCrystal
        Dim CheminFichier As String = EditionDir & "\"
        Dim FichierXML As Integer = 20121

        CheminFichier &= FichierXML.ToString & ".xml"

        '--> Récupération des données
        ds = EditionReçuRemboursement(lstPieces)

        ' Nothing comes back from EditionReçuRemboursement on a query error or a cancelled run,
        ' and both cases end on the no-data message.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim Parametre As New Hashtable
            Parametre.Add("sLibelle", sLibelle)
            Try
                If File.Exists(CheminFichier) Then File.Delete(CheminFichier)
                ds.WriteXml(CheminFichier, XmlWriteMode.WriteSchema)

                etat = New frmCrystal
                etat.PrintEtat(FichierXML, EtabId, "", Parametre)
                etat.ShowDialog()
                etat.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Cursor.Current = Curseur(Curseurs.Default)
    End Sub

    ''' <summary>
    ''' Builds the receipt data: one row per host, account label and action timestamp, with the
    ''' credit lines of the listed pieces summed. lstPieces is pasted into IN (...), so it is a
    ''' comma-separated list of piece numbers; for example '12,15' gives IN (12,15). After showing
    ''' the error on a failed select, or when TraitementAnnule is set, it returns Nothing.
    ''' </summary>
    Public Function EditionReçuRemboursement(ByVal lstPieces As String) As DataSet
        Dim Select_data As String = String.Empty
        Dim ds As New DataSet

        Select_data = " SELECT "
        Select_data &= " TSF_Etab.Etab_Nom, "
        Select_data &= " TSF_EtabInfos.EtabInfos_Adr1, TSF_EtabInfos.EtabInfos_Adr2, "
        Select_data &= " TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, "
        Select_data &= " TSF_EtabInfos.EtabInfos_Tel, TSF_EtabInfos.EtabInfos_Fax, "
        Select_data &= " TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, "
        Select_data &= " TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        Select_data &= " TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, "
        Select_data &= " TSF_HoteInfos.HoteInfos_Ereadr1, TSF_HoteInfos.HoteInfos_Ereadr2, "
        Select_data &= " TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom, "
        ' Amounts are stored in hundredths: a summed 2550 becomes 25.5.
        Select_data &= " FLOAT4(Sum(Journal_Mnt_Credit))/100 AS Journal_Mnt_Credit, "
        Select_data &= " Compte_Lib, "
        Select_data &= " Journal_Date_Heure_Action "
        Select_data &= " FROM TSC_Journal "
        Select_data &= "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        Select_data &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        Select_data &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        Select_data &= "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        Select_data &= "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        ' Division and regime are left joins, so hosts without them still get a receipt with those
        ' fields null; the inner joins drop hosts lacking infos or establishment.
        Select_data &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Select_data &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        Select_data &= " WHERE	Journal_Piece IN (" & lstPieces & ")"
        ' Only credit lines count; debit-only lines of the same pieces appear neither in the sums
        ' nor as rows.
        Select_data &= "   AND Journal_Mnt_Credit IS NOT NULL "
        Select_data &= " GROUP BY TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, TSF_Division.Division_DivCod, Regime_Lib, "
        Select_data &= "   HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        Select_data &= "   Etab_Nom, EtabInfos_Adr1, EtabInfos_Adr2, EtabInfos_Cp, EtabInfos_Ville, EtabInfos_Tel, EtabInfos_Fax, "
        Select_data &= "   Compte_Lib, Journal_Date_Heure_Action "
        Select_data &= " ORDER BY Hote_Elenom, Hote_Elepre "

        If Not BDD.ExecuteSelect(Select_data, "Recu", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If TraitementAnnule Then
            Return Nothing
        End If

        Return ds
    End Function

#End Region

#End Region

#Region "DiskTG"

    ''' <summary>
    ''' Applies the refund access right to the DiskTG tab and its delete, regenerate and validate
    ''' buttons, fills the establishment combo, and shows the payment act label in txtDetailAttente.
    ''' </summary>
    Private Sub ChargeTabPageDiskTG()
        AccesTab(Droit.Remboursement, tabRemboursement.Tabs("DiskTG"))

        Me.BoutonsSupprimerDiskTG.AccesBoutons(Droit.Remboursement)
        Me.cmdRegenererDiskTG.AccesBoutons(Droit.Remboursement)
        Me.cmdValiderDiskTG.AccesBoutons(Droit.Remboursement)

        Me.cboEtabDiskTG.Init()

        Me.txtDetailAttente.Text = Me.rmActe.GetString(Acte.ActPaiement)
    End Sub

    ''' <summary>
    ''' Loads the pending transfers of the chosen establishment into a two-band grid. Band 0 holds
    ''' the per-host total rows (Compte_Id -1) with bank details, and band 1 holds the per-account
    ''' rows, linked on Hote_Id. Both queries keep only rows with no caution, no debt and
    ''' DiskTG_Prelevement false. Does nothing while no establishment is chosen.
    ''' </summary>
    Private Sub SelectListeDiskTG()
        Dim ds As New DataSet
        Dim Select_Data As String = String.Empty

        If Me.cboEtabDiskTG.Value Is Nothing Then Exit Sub

        Cursor.Current = Curseur(Curseurs.AttenteSQL)


        '==========================================================================================================
        '------------------------------Remplissage du DataSet avec les remboursements du jour----------------------
        '==========================================================================================================
        Select_Data = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, "
        Select_Data &= "	HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        Select_Data &= "	HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Code_Paiement, HoteRib_Titulaire, EtabPayeur_Lib, "
        ' The amount is stored in hundredths and formatted as text with two decimals, e.g. 1250
        ' shows as 12.50 and 5 as 0.05.
        Select_Data &= "	TO_CHAR(FLOAT4(DiskTG_Mnt) / 100, '999990D99') AS DiskTG_Mnt, DiskTG_Date, Division_Divcod, Regime_Lib "
        Select_Data &= "FROM TSC_DiskTG "
        Select_Data &= "	LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        Select_Data &= "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        Select_Data &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Select_Data &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "

        ' Filtering on TSF_Hote.Etab_Id drops DiskTG rows with no matching host, despite the left
        ' join.
        Select_Data &= "WHERE TSF_Hote.Etab_Id = " & Me.cboEtabDiskTG.Value & " "

        Select_Data &= "	AND TSC_DiskTG.Caution_Id IS Null "
        Select_Data &= "	AND TSC_DiskTG.Creance_Id IS Null "
        Select_Data &= " AND TSC_DiskTG.DiskTG_Prelevement = False "
        Select_Data &= "	AND TSC_DiskTG.Compte_Id = -1 "

        Select_Data &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        If Not BDD.ExecuteSelect(Select_Data, "Hote", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Default)
            Exit Sub
        End If

        '==========================================================================================================
        '------------------------Remplissage du DataSet avec les remboursements par Compte---------------------
        '==========================================================================================================

        Select_Data = "SELECT DISTINCT TSF_Hote.Hote_Id, TSC_DiskTG.Compte_Id, "
        Select_Data &= "	(TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib, "
        Select_Data &= "	TO_CHAR(FLOAT4(DiskTG_Mnt) / 100, '999990D99') AS DiskTG_Mnt "
        Select_Data &= "FROM TSC_DiskTG "
        Select_Data &= "	INNER JOIN TSC_Compte ON TSC_DiskTG.Compte_Id = TSC_Compte.Compte_Id "
        Select_Data &= "	LEFT JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        Select_Data &= "	LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        Select_Data &= "WHERE TSF_Hote.Etab_Id = " & Me.cboEtabDiskTG.Value & " "
        Select_Data &= "	AND TSC_DiskTG.Caution_Id IS Null "
        Select_Data &= "	AND TSC_DiskTG.Creance_Id IS Null "
        Select_Data &= " AND TSC_DiskTG.DiskTG_Prelevement = False "
        Select_Data &= "	AND TSC_DiskTG.Compte_Id <> -1"

        If Not BDD.ExecuteSelect(Select_Data, "Compte", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Default)
            Exit Sub
        End If

        ' Makes Compte rows children of the Hote row with the same Hote_Id. With default
        ' constraints, Relations.Add throws if a Hote_Id repeats in Hote or a Compte row has no
        ' parent. Each listed host therefore needs exactly one total row.
        Dim relA As New System.Data.DataRelation("relA", ds.Tables("Hote").Columns("Hote_Id"), ds.Tables("Compte").Columns("Hote_Id"))
        ds.Relations.Add(relA)

        '--> Charge la grille
        Me.grdDiskTG.BeginUpdate()
        Me.grdDiskTG.DataSource = ds
        Me.grdDiskTG.DataBind()

        ' Removes any grid sort so rows appear in the order the queries returned them.
        Me.grdDiskTG.Bands(0).SortedColumns.Clear()
        Me.grdDiskTG.Bands(1).SortedColumns.Clear()

        ' Formatting runs between BeginUpdate and EndUpdate so captions and hidden columns are in
        ' place before the grid repaints.
        ModifGridDiskTG()
        Me.grdDiskTG.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Default)
    End Sub

    ''' <summary>
    ''' Formats the grid bound by SelectListeDiskTG; every column key used here must exist in those
    ''' queries. Captions are read from rmLibelle under the form's Name, a dot and the column key.
    ''' </summary>
    Private Sub ModifGridDiskTG()
        Dim cBand0 As UltraGridBand = Me.grdDiskTG.Bands(0)
        Dim cBand1 As UltraGridBand = Me.grdDiskTG.Bands(1)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        '--> Libelles des colonnes
        For Each col In cBand0.Columns
            col.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & col.Key)
        Next
        For Each col In cBand1.Columns
            col.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        cBand0.Columns.Item("Hote_Id").Hidden = True
        cBand0.Columns.Item("HoteInfos_Erenom").Hidden = True
        cBand0.Columns.Item("HoteInfos_Erepre").Hidden = True
        cBand0.Columns.Item("HoteInfos_Ereadr1").Hidden = True
        cBand0.Columns.Item("HoteInfos_Ereadr2").Hidden = True
        cBand0.Columns.Item("HoteInfos_Erecld").Hidden = True
        cBand0.Columns.Item("HoteInfos_Erelcom").Hidden = True
        cBand0.Columns.Item("Division_Divcod").Hidden = True
        cBand0.Columns.Item("Regime_Lib").Hidden = True
        cBand0.Columns.Item("HoteRib_Code_Paiement").Hidden = True
        cBand0.Columns.Item("DiskTG_Date").Hidden = True

        cBand1.Columns.Item("Hote_Id").Hidden = True
        cBand1.Columns.Item("Compte_Id").Hidden = True

        cBand0.Columns("DiskTG_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        cBand1.Columns("DiskTG_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Me.grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Me.grdDiskTG.AllowColSizing = AllowColSizing.Synchronized
        ' Extended selection lets the user pick several rows at once.
        Me.grdDiskTG.SelectTypeRow = SelectType.Extended
        Me.grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        Me.grdDiskTG.UpdateData()

        ' The date panel shows the DiskTG_Date of the first row only, and is hidden when the grid
        ' is empty.
        If Me.grdDiskTG.Rows.Count > 0 Then
            Me.pnlDiskTGDateComp.Visible = True
            Me.lblDiskTGDateComp.Text = Me.grdDiskTG.Rows(0).Cells("DiskTG_Date").Value.ToString
        Else
            Me.pnlDiskTGDateComp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds _diskTG.DataHote from the ticked, visible hosts of grdHote. Each visible child row
    ''' becomes an account row with its amount and prior balance. One total row with Compte_Id -1 is
    ''' then added, carrying the sum and the host's bank, division and regime data. For example,
    ''' visible children of 1500 and 2500 give two account rows and a total of 4000; a filtered-out
    ''' child counts in neither.
    ''' </summary>
    Private Sub InitHotesSelectionnes()
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowSelect As DataRow

        ' Cleared first so repeated calls do not pile up rows from an earlier selection.
        Me._diskTG.DataHote.Rows.Clear()
        For Each Row In Me.grdHote.Rows
            If Row.Cells("Select").Value And Not Row.IsFilteredOut Then
                ' Mnt restarts at 0 for each host; a host whose children are all filtered out
                ' still gets a total row of 0.
                Dim Mnt As Integer = 0
                Dim rowHote As UltraGridRow = Nothing
                For Each rowHote In Row.ChildBands(0).Rows
                    If Not rowHote.IsFilteredOut Then
                        rowSelect = Me._diskTG.DataHote.NewRow
                        rowSelect("Hote_Id") = rowHote.Cells("Hote_Id").Value
                        rowSelect("Compte_Id") = rowHote.Cells("Compte_Id").Value
                        rowSelect("Caution_Id") = DBNull.Value
                        rowSelect("DiskTG_Mnt") = rowHote.Cells("Mnt_A_Rembourser_Num").Value
                        rowSelect("DiskTG_Solde_Avant") = rowHote.Cells("Solde_Num").Value
                        Me._diskTG.DataHote.Rows.Add(rowSelect)

                        Mnt += rowHote.Cells("Mnt_A_Rembourser_Num").Value
                    End If
                Next

                rowSelect = Me._diskTG.DataHote.NewRow
                rowSelect("Hote_Id") = Row.Cells("Hote_Id").Value
                ' -1 marks the total row, the same marker SelectListeDiskTG uses to split hosts
                ' from accounts.
                rowSelect("Compte_Id") = -1
                rowSelect("Caution_Id") = DBNull.Value
                rowSelect("DiskTG_Mnt") = Mnt
                rowSelect("HoteRib_Rib") = Row.Cells("HoteRib_Rib").Value
                rowSelect("HoteRib_Iban") = Row.Cells("HoteRib_Iban").Value
                rowSelect("HoteRib_Bic") = Row.Cells("HoteRib_Bic").Value
                rowSelect("HoteRib_Titulaire") = Row.Cells("HoteRib_Titulaire").Value
                rowSelect("EtabPayeur_Lib") = Row.Cells("EtabPayeur_Lib").Value
                ' The total row takes the host's own Solde_Num, not a sum of the children's
                ' balances.
                rowSelect("DiskTG_Solde_Avant") = Row.Cells("Solde_Num").Value
                rowSelect("Division_Divcod") = Row.Cells("Division_Divcod").Value
                rowSelect("Regime_Lib") = Row.Cells("Regime_Lib").Value
                rowSelect("Hote_NomPrenom") = Row.Cells("Hote_Elenom").Value & " " & Row.Cells("Hote_Elepre").Value
                rowSelect("HoteRib_Code_Paiement") = Row.Cells("HoteRib_Code_Paiement").Value
                'Sepa
                rowSelect("DiskTG_Sepa_SDD_Frst") = False
                rowSelect("DiskTG_Sepa_NumReglement") = DBNull.Value
                rowSelect("DiskTG_Sepa_Jour") = DBNull.Value
                rowSelect("DiskTG_Sepa_NumDuJour") = DBNull.Value

                ' The total row is added after the host's account rows.
                Me._diskTG.DataHote.Rows.Add(rowSelect)
            End If
        Next
    End Sub

#End Region

End Class
