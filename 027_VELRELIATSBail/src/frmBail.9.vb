' Lists deposit refund journal entries for a period and manages the DiskTG tab, where pending
' deposit refund transfers appear as host rows with bank details and child rows per bail, and the
' transfer file can be regenerated. Lookups build SQL strings from the form's combos and filter
' grids, run them through the shared BDD object and bind the results to Infragistics grids. Each
' layout method runs between BeginUpdate and EndUpdate. The form-level _diskTG object is created
' on demand by AfficheConfig, AfficheEdit or ChargeFeuille. The listing, regeneration and
' pending-transfer warning all work through _diskTG.
#Region "Imports"
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Database
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSCompta
Imports VELRELIA.Edition
Imports VELRELIA.Config

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
#End Region

Partial Public Class frmBail
    Inherits FormTS

#Region "Controles"
#End Region

#Region "Declaration des ressources"
#End Region

#Region "Déclarations"
#End Region

#Region "Méthodes privées"
    ''' <summary>
    ''' Pairs each journal line J1 on an account starting with 4 with every line J2 of the same
    ''' piece on an account starting with 5. The result is one grid row per pair. Only act 1003
    ''' lines that carry a Caution_Id, for hosts of the selected establishment, are kept.
    ''' </summary>
    Private Sub SelectListeRemboursement()
        Dim sSQL As String
        Dim nLig As Integer

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)
        sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elecom, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, "
        sSQL &= "   J1.Journal_Date_Heure_Action As Journal_Date_Heure, "
        ' Account captions are built as label, hyphen, affect code. For example, label Caution
        ' with code 4191 gives "Caution - 4191".
        sSQL &= "  (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib,"
        sSQL &= "  (C2.Compte_Lib || ' - ' || C2.Compte_Cpt_Affect) AS Compte_Lib_CP, "
        ' The debit is cast to varchar, so the grid receives it as text rather than as a number.
        sSQL &= "  CAST(J1.Journal_Mnt_Debit AS varchar) As Journal_Mnt_Debit, J1.Journal_Piece, J1.Caution_Id, J1.Fqe_Id, J1.Bfm_Id, J1.Journal_Detail "
        sSQL &= "FROM (TSC_Journal AS J1 "
        sSQL &= "		INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id) "
        sSQL &= "	INNER JOIN( "
        sSQL &= "		TSC_Journal AS J2 "
        sSQL &= "			INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id) "
        ' The join is only on Journal_Piece, so a piece with two lines on accounts starting with 5
        ' yields two rows for the same J1 line.
        sSQL &= "		ON J1.Journal_Piece = J2.Journal_Piece "
        sSQL &= "	INNER JOIN TSF_Hote ON J1.Hote_Id = TSF_Hote.Hote_Id "
        sSQL &= "WHERE C1.Compte_Cpt_Affect LIKE '4%' "
        sSQL &= "	AND C2.Compte_Cpt_Affect LIKE '5%' "
        sSQL &= "	AND J1.Journal_Acte = " & 1003 & " "
        sSQL &= "	AND TSF_Hote.Etab_Id = " & cboEtabHisto.Value & " "
        sSQL &= "	AND J1.Caution_Id IS NOT Null "
        ' The period is half-open: the start is inclusive and the bound is DateFin plus one day,
        ' exclusive. If DateFin is the 15th at midnight, the bound is the 16th, so actions at any
        ' time on the 15th are kept.
        sSQL &= "   AND J1.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
        sSQL &= "   AND J1.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
        ' Valeur is inserted directly as the IN list of ids. An empty value applies no filter.
        ' This filter targets J2, the counterpart line, while the account filter below targets J1.
        If grdModePaiement.Valeur <> "" Then
            sSQL &= "	AND J2.Compte_Id IN (" & grdModePaiement.Valeur & ") "
        End If
        If grdCompteHisto.Valeur <> "" Then
            sSQL &= "	AND J1.Compte_Id IN (" & grdCompteHisto.Valeur & ") "
        End If

        ' RempliGrid and the column layout both run inside one BeginUpdate/EndUpdate pair, so the
        ' grid redraws only once.
        grdHoteHisto.BeginUpdate()
        nLig = grdHoteHisto.RempliGrid(sSQL, True, False, False, False)
        ModifGridRemboursement()
        grdHoteHisto.EndUpdate()
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Applies the Bail_DiskTG right to the tab, the delete buttons and both action buttons, then
    ''' initialises the establishment combo.
    ''' </summary>
    Private Sub ChargeTabPageDiskTG()
        'Onglet DiskTG
        VELRELIA.[Global].Autorisation.AccesTab(VELRELIA.[Global].Droit.Bail_DiskTG, tabBail.Tabs.Item("DiskTG"))
        BoutonsSupprimerDiskTG.AccesBoutons(VELRELIA.[Global].Droit.Bail_DiskTG)
        VELRELIA.[Global].Autorisation.AccesControl(VELRELIA.[Global].Droit.Bail_DiskTG, cmdRegenererDiskTG)
        VELRELIA.[Global].Autorisation.AccesControl(VELRELIA.[Global].Droit.Bail_DiskTG, cmdValiderDiskTG)
        cboEtabDiskTG.Init()

        ' The waiting detail text is the act 1003 label taken from rmActe, followed by " Caution".
        txtDetailAttente.Text = rmActe.GetString(CStr(1003)) & " Caution"
    End Sub

    ''' <summary>
    ''' Does nothing while the form is hidden. The caller must have created _diskTG first.
    ''' </summary>
    Private Sub PrevenirSiVirementEnAttente()
        If [Visible] Then
            ' The establishment comes from cboEtab, the main combo, not from cboEtabDiskTG.
            _diskTG.Etab_Id = cboEtab.Value
            If _diskTG.HasVirementEnAttente Then
                MessageBox.Show( _
                    "Attention, des remboursements sont en attente de validation." & ControlChars.NewLine & _
                        "Les élèves concernés ne seront pas affichés dans ce tableau" & ControlChars.NewLine & _
                        "tant que ces remboursements n'auront pas été validés.", _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills one DataSet from two queries on non-debit DiskTG rows that carry a Caution_Id. Rows
    ''' with Compte_Id = -1 become host header rows, with payment details and amount. The other rows
    ''' become per-bail caution rows. A relation on Hote_Id nests the caution rows under their host.
    ''' </summary>
    Private Sub SelectListeDiskTG()
        Dim sSQL As String
        Dim ds As DataSet = New DataSet
        Dim relA As DataRelation
        Dim sCodePaiement As String = String.Empty

        ' With no establishment selected, the method returns before the cursor changes, and the
        ' grid keeps its previous content.
        If cboEtabDiskTG.Value Is Nothing Then
            Return
        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, "
        sSQL &= "	HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        sSQL &= "	HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Code_Paiement, HoteRib_Titulaire, EtabPayeur_Lib, "
        ' Amounts are stored in hundredths and returned as formatted text. For example, 12550
        ' becomes 125.50, written with the database's locale decimal mark.
        sSQL &= "	TO_CHAR(FLOAT4(DiskTG_Mnt) / 100, '9990D99') AS DiskTG_Mnt, DiskTG_Date, Division_Divcod, Regime_Lib "
        sSQL &= "FROM TSC_DiskTG "
        sSQL &= "	LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        sSQL &= "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' TSF_Hote is LEFT JOINed, but filtering on its Etab_Id drops any DiskTG row that has no
        ' matching host.
        sSQL &= "WHERE TSF_Hote.Etab_Id = " & cboEtabDiskTG.Value & " "
        sSQL &= "	AND TSC_DiskTG.Caution_Id IS NOT Null "
        sSQL &= "	AND TSC_DiskTG.Compte_Id = -1 "
        sSQL &= " AND TSC_DiskTG.DiskTG_Prelevement = False "

        ' If either query fails, the error is shown and the grid is not rebound. The cursor is
        ' still reset at the end.
        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "Hote", ds) Then
            MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            sSQL = "SELECT DISTINCT TSF_Hote.Hote_Id, TSC_DiskTG.Compte_Id, TSC_DiskTG.Caution_Id, "
            sSQL &= "	BAI_Bail.Bail_Lib, TO_CHAR(FLOAT4(DiskTG_Mnt) / 100, '9990D99') AS DiskTG_Mnt , TO_CHAR(FLOAT4(DiskTG_Mnt_Degradation) / 100, '9990D99') AS DiskTG_Mnt_Degradation "
            sSQL &= "FROM TSC_DiskTG "
            sSQL &= "	LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
            ' The inner join requires the bail link to match on both the host and the caution, so
            ' caution rows without a bail are excluded.
            sSQL &= "	INNER JOIN BAI_HoteBail ON (TSF_Hote.Hote_Id = BAI_HoteBail.Hote_Id "
            sSQL &= "		AND TSC_DiskTG.Caution_Id = BAI_HoteBail.Caution_Id)"
            sSQL &= "	INNER JOIN BAI_Bail ON BAI_HoteBail.Bail_Id = BAI_Bail.Bail_Id "
            sSQL &= "WHERE TSF_Hote.Etab_Id = " & cboEtabDiskTG.Value & " "
            sSQL &= "	AND TSC_DiskTG.Caution_Id IS NOT Null "
            sSQL &= "	AND TSC_DiskTG.Compte_Id <> -1"
            sSQL &= " AND TSC_DiskTG.DiskTG_Prelevement = False "

            If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "Caution", ds) Then
                MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Adding the relation also creates a unique constraint on Hote.Hote_Id and a
                ' foreign key on Caution.Hote_Id. A duplicated host row, or a caution row whose
                ' host has no header row, makes Add throw.
                relA = New DataRelation("relA", _
                    ds.Tables("Hote").Columns("Hote_Id"), _
                    ds.Tables("Caution").Columns("Hote_Id"))
                ds.Relations.Add(relA)

                grdDiskTG.BeginUpdate()

                grdDiskTG.DataSource = ds
                grdDiskTG.DataBind()
                'Permet de ne pas shunter le tri utilisateur lors de l'ajout d'une nouvelle paie
                grdDiskTG.Bands(0).SortedColumns.Clear()
                grdDiskTG.Bands(1).SortedColumns.Clear()

                ModifGridDiskTG()
                grdDiskTG.EndUpdate()

                ' _diskTG may still be Nothing if this runs before one of the public entry points
                ' has created it.
                If Not _diskTG Is Nothing Then
                    PrevenirSiVirementEnAttente()
                End If
            End If
        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur( _
                VELRELIA.Affichage.Affichage.Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Each header caption is looked up in rmLibelle under the form's Name, a dot, and the column
    ''' key, for both bands.
    ''' </summary>
    Private Sub ModifGridDiskTG()
        Dim bandHote As UltraWinGrid.UltraGridBand = grdDiskTG.Bands(0)
        Dim bandCaution As UltraWinGrid.UltraGridBand = grdDiskTG.Bands(1)
        Dim col As UltraWinGrid.UltraGridColumn
        Dim colEnumHote As UltraWinGrid.ColumnEnumerator
        colEnumHote = bandHote.Columns.GetEnumerator

        Do While colEnumHote.MoveNext()
            col = DirectCast(colEnumHote.Current, UltraWinGrid.UltraGridColumn)
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Loop

        Dim colEnumCaution As UltraWinGrid.ColumnEnumerator
        colEnumCaution = bandCaution.Columns.GetEnumerator

        Do While colEnumCaution.MoveNext()
            col = DirectCast(colEnumCaution.Current, UltraWinGrid.UltraGridColumn)
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Loop

        ' Hidden columns stay in the data. DiskTG_Date is hidden here but read below for the
        ' label.
        bandHote.Columns("Hote_Id").Hidden = True
        bandHote.Columns("HoteInfos_Erenom").Hidden = True
        bandHote.Columns("HoteInfos_Erepre").Hidden = True
        bandHote.Columns("HoteInfos_Ereadr1").Hidden = True
        bandHote.Columns("HoteInfos_Ereadr2").Hidden = True
        bandHote.Columns("HoteInfos_Erecld").Hidden = True
        bandHote.Columns("HoteInfos_Erelcom").Hidden = True
        bandHote.Columns("Division_Divcod").Hidden = True
        bandHote.Columns("Regime_Lib").Hidden = True
        bandHote.Columns("HoteRib_Code_Paiement").Hidden = True
        bandHote.Columns("DiskTG_Date").Hidden = True
        bandCaution.Columns("Hote_Id").Hidden = True
        bandCaution.Columns("Compte_Id").Hidden = True
        bandCaution.Columns("Caution_Id").Hidden = True
        bandHote.Columns("DiskTG_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandCaution.Columns("DiskTG_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandCaution.Columns("DiskTG_Mnt_Degradation").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        grdDiskTG.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        ' Commits any pending cell edit to the bound DataSet before the rows are read.
        grdDiskTG.UpdateData()

        ' The compensation date shown comes from the first top-level row only. The panel is hidden
        ' when no host row exists.
        If grdDiskTG.Rows.Count > 0 Then
            pnlDiskTGDateComp.Visible = True
            lblDiskTGDateComp.Text = grdDiskTG.Rows(0).Cells("DiskTG_Date").Value.ToString()
        Else
            pnlDiskTGDateComp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the dialog is confirmed and regeneration succeeds. Cancelling or a
    ''' failed regeneration returns False without printing. It requires _diskTG to exist.
    ''' </summary>
    Private Function RegenererDiskTG() As Boolean
        Dim frm As TSCompta.frmDiskTGInfo = New frmDiskTGInfo
        ' The dialog's compensation date defaults to tomorrow, for example the 11th when run on
        ' the 10th.
        frm.DateCompensation = Date.Now.AddDays(1)
        frm.Etab_Id = CInt(cboEtabDiskTG.Value)
        frm.TypeDisk = TSCompta.DiskTG.TypeDiskTG.Remboursement
        If frm.ShowDialog = DialogResult.OK Then
            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)
            ' Every dialog setting is copied into _diskTG before RegenererDiskTG runs, because the
            ' regeneration reads these properties.
            _diskTG.Etab_Id = cboEtabDiskTG.Value
            _diskTG.EtabDisk_Id = frm.EtabDisk_Id
            _diskTG.DateCompens = frm.DateCompensation
            _diskTG.DateSeance = frm.DateSeance
            _diskTG.FormatDisk = frm.FormatDisk
            _diskTG.MessageReleveBancaire = frm.MessageReleveBancaire
            _diskTG.Reference2 = frm.Reference2
            _diskTG.CompresserZip = frm.CompresserZip

            If _diskTG.RegenererDiskTG() = True Then
                ' The alphabetical list and the bordereau are optional. EditionDiskTG runs on
                ' every successful regeneration.
                If frm.EditionAlphabetique Then
                    _diskTG.EditionListe(False)
                End If
                If frm.EditionBordereau Then
                    _diskTG.EditionBordereau()
                End If
                _diskTG.EditionDiskTG()
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the id of an account starting with 4 that TSC_CptAffect links to application 60 and
    ''' the given establishment. It returns -1 after a query error, with a message shown, or when no
    ''' row matches. With several matches and no ORDER BY, the first row the database returns is
    ''' used.
    ''' </summary>
    Private Function GetCompteId(ByVal _Etab_Id As Integer) As Integer
        Dim sSQL As String = String.Empty
        Dim ds As DataSet = New DataSet

        sSQL = "SELECT TSC_Compte.Compte_Id "
        sSQL &= "FROM TSC_Compte "
        sSQL &= "	INNER JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        sSQL &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        sSQL &= "	AND CptAffect_Application = " & 60 & " "
        sSQL &= "	AND Etab_Id = " & _Etab_Id & " "
        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "Compte", ds) Then
            MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        If ds.Tables("Compte").Rows.Count > 0 Then
            ' Tables(0) is the Compte table, the only one filled in this DataSet.
            Return CInt(ds.Tables(0).Rows(0).Item("Compte_Id"))
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Same lookup as GetCompteId, for accounts starting with 7, with the same -1 results on error
    ''' or no match.
    ''' </summary>
    Private Function GetCompteDegradationId(ByVal _Etab_Id As Integer) As Integer
        Dim sSQL As String = String.Empty
        Dim ds As DataSet = New DataSet

        sSQL = "SELECT TSC_Compte.Compte_Id "
        sSQL &= "FROM TSC_Compte "
        sSQL &= "	INNER JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        sSQL &= "WHERE Compte_Cpt_Affect LIKE '7%' "
        sSQL &= "	AND CptAffect_Application = " & 60 & " "
        sSQL &= "	AND Etab_Id = " & _Etab_Id & " "
        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "Compte", ds) Then
            MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        If ds.Tables("Compte").Rows.Count > 0 Then
            Return CInt(ds.Tables(0).Rows(0).Item("Compte_Id"))
        End If
        Return -1
    End Function
#End Region

#Region "Méthodes publiques"
    ''' <summary>
    ''' Creates the refund-type _diskTG if needed before switching tabs, so code run by the tab
    ''' change can use it.
    ''' </summary>
    Public Overloads Sub AfficheConfig()
        If _diskTG Is Nothing Then
            _diskTG = New DiskTG(DiskTG.TypeDiskTG.Remboursement)
        End If

        tabBail.SelectedTab = tabBail.Tabs("Configuration")
    End Sub

    ''' <summary>
    ''' Same on-demand creation as AfficheConfig, then selects the Edition tab.
    ''' </summary>
    Public Overloads Sub AfficheEdit()
        If _diskTG Is Nothing Then
            _diskTG = New DiskTG(DiskTG.TypeDiskTG.Remboursement)
        End If

        tabBail.SelectedTab = tabBail.Tabs("Edition")

    End Sub

    ''' <summary>
    ''' Loads while the form is hidden, then shows it. The form is made visible before the warning
    ''' is called, because PrevenirSiVirementEnAttente does nothing while the form is hidden.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        Me.Visible = False

        'Onglet Edition
        tabBail.Tabs("Edition").Tag = True
        tabBail.Tabs("Edition").Selected = True

        'Onglet Bail
        ChargeTabBail()

        ResetTab()

        'Onglet DiskTG
        If _diskTG Is Nothing Then
            _diskTG = New DiskTG(DiskTG.TypeDiskTG.Remboursement)
        End If

        Me.Visible = True
        Me.Focus()

        PrevenirSiVirementEnAttente()

    End Sub
#End Region

End Class
