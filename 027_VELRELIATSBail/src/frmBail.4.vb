' Lease screen logic spread across tabs for refund history, pending transfers (DiskTG), printed
' editions and configuration of BAI_Bail rows and billing articles. Each tab is loaded on demand
' by ChargeTabBail, which marks the selected tab's Tag as True. ResetTab clears that flag on the
' other tabs after any change that affects shared data, so those tabs are flagged as needing a
' reload. Configuration loads the door value list before the lease grid because the grid's
' Porte_Id column uses it. All writes build SQL text and run it through Variables.BDD, then reload
' the affected grid from the database.
Imports VELRELIA.Forms.FormTS
Imports VELRELIA.TSCompta
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime

Imports System.IO
Imports System.Collections
Imports System.Resources
Imports System.Resources.ResourceManager

Imports VELRELIA.Edition
Imports VELRELIA.Crystal

Partial Public Class frmBail
    Inherits VELRELIA.Forms.FormTS


#Region " Variables "

#End Region

#Region " WC Form "

#End Region

#Region " Onglet Historique "

    ''' <summary>
    ''' Choosing an establishment passes its id to both history grids. It then builds a
    ''' payment-method query and reloads both grids before rebuilding the history grid. For example,
    ''' value 5 adds "AND TSC_CompteEtab.Etab_Id = 5", while value 0 restricts to the establishments
    ''' listed by Autorisation.GetListEtab.
    ''' </summary>
    Private Sub cboEtabHisto_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabHisto.RowSelected

        ' Set before the Charger calls below. grdCompteHisto.Charger receives only a grid type, so
        ' this property is the only establishment given to that grid here.
        grdModePaiement.Etab = CType(cboEtabHisto.Value, Integer)
        grdCompteHisto.Etab = CType(cboEtabHisto.Value, Integer)

        Dim sSQL As String

        sSQL = "  SELECT Compte_Id, MoyPaiement_Lib "
        sSQL = sSQL & " FROM TSC_MoyPaiement "
        ' EXISTS keeps a payment method when its Compte_Id has at least one matching
        ' TSC_CompteEtab row. A method linked to several matching establishments therefore still
        ' appears only once.
        sSQL = sSQL & " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sSQL = sSQL & "               FROM TSC_CompteEtab "
        sSQL = sSQL & "               WHERE TSC_CompteEtab.Compte_Id = TSC_MoyPaiement.Compte_Id "
        If cboEtabHisto.Value <> 0 Then
            sSQL &= "               AND TSC_CompteEtab.Etab_Id = " & cboEtabHisto.Value
        Else
            sSQL = sSQL & "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        sSQL = sSQL & "           ) "
        sSQL &= " ORDER BY MoyPaiement_Lib"

        grdModePaiement.Charger(sSQL, "frmRemboursement", rmLibelle)
        grdCompteHisto.Charger(ControlsLook.TS_SelectGrid.TypeGrille.COMPTEETAB)

        InitGridHistorique()

    End Sub

    ''' <summary>
    ''' Each history filter (period, payment methods, accounts) rebuilds the history grid through
    ''' the same InitGridHistorique call, so they stay consistent.
    ''' </summary>
    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGridHistorique()
    End Sub

    Private Sub grdModePaiement_SelectChange() Handles grdModePaiement.SelectChange
        InitGridHistorique()
    End Sub

    Private Sub grdCompteHisto_SelectChange() Handles grdCompteHisto.SelectChange
        InitGridHistorique()
    End Sub

    ''' <summary>
    ''' Clearing the host history grid shows the Apply button again. The click handler hides it once
    ''' SelectListeRemboursement has reloaded the list.
    ''' </summary>
    Private Sub grdHoteHisto_Cleared() Handles grdHoteHisto.Cleared
        cmdAppliquerHistorique.Visible = True
    End Sub

    Private Sub cmdAppliquerHistorique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerHistorique.Click
        SelectListeRemboursement()
        cmdAppliquerHistorique.Visible = False
    End Sub

    ''' <summary>
    ''' Deletion requires a selection, then IsSupprimableHistoRemb, then a Yes answer. Only then
    ''' does DeleteHistoRemb run, followed by ResetTab so the other tabs are flagged for reload.
    ''' </summary>
    Private Sub BoutonsSupprimerRemb_SupprimerClick() Handles BoutonsSupprimerRemb.SupprimerClick

        ' Controle si une ligne est selectionnée
        If grdHoteHisto.Selected.Rows.Count > 0 Then
            If IsSupprimableHistoRemb() Then
                Dim strMessage As String
                ' One row names the host from Hote_Elenom and Hote_Elepre. Several rows replace
                ' the [NBREMB] placeholder with the count, so 3 selected rows insert "3".
                If (grdHoteHisto.Selected.Rows.Count = 1) Then
                    strMessage = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1HistoRemb")
                    strMessage &= grdHoteHisto.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                    strMessage &= grdHoteHisto.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
                Else
                    strMessage = rmMessage.GetString(Me.Name & ".MsgBoxSupprNHistoRemb").Replace("[NBREMB]", grdHoteHisto.Selected.Rows.Count.ToString)
                End If

                strMessage &= ControlChars.CrLf & ControlChars.CrLf & rmMessage.GetString(Me.Name & ".MsgBoxSupprHistoRemb")

                If MessageBox.Show(strMessage, Application.ProductName, _
                  MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    DeleteHistoRemb()
                    ResetTab()
                End If
            Else
                ' This message key uses the fixed "frmRemboursement" prefix instead of Me.Name,
                ' unlike the other messages in this handler.
                MessageBox.Show(rmMessage.GetString("frmRemboursement.MsgBoxNonSupprHistoRemb"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHistoRemb"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

#End Region

#Region " Onglets Disk TG "

    Private Sub cboEtabDiskTG_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabDiskTG.RowSelected
        SelectListeDiskTG()
    End Sub

    ''' <summary>
    ''' Validation runs only when the grid has rows and the user confirms. Establishment,
    ''' compensation date and journal detail are set on _diskTG before ValideVirementEnAttente is
    ''' called.
    ''' </summary>
    Private Sub cmdValiderDiskTG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValiderDiskTG.Click

        If (grdDiskTG.Rows.Count > 0) Then
            If (MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxValideRemb"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then

                _diskTG.Etab_Id = CInt(cboEtabDiskTG.Value)
                ' CType of label text to Date throws InvalidCastException if the label does not
                ' hold a date parseable under the current culture.
                _diskTG.DateCompens = CType(lblDiskTGDateComp.Text, Date)
                _diskTG.Journal_Detail = txtDetailAttente.Text

                _diskTG.ValideVirementEnAttente()

                ' After validation the list is reloaded and ResetTab flags the other tabs, since
                ' their data may now differ.
                SelectListeDiskTG()
                ResetTab()
            End If
        End If

    End Sub

    Private Sub BoutonsSupprimerDiskTG_SupprimerClick() Handles BoutonsSupprimerDiskTG.SupprimerClick

        If (grdDiskTG.Rows.Count > 0) Then
            If (MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprRembEnAttente"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then

                ' Only Etab_Id is set before deleting, so the delete acts on whatever
                ' establishment the combo currently shows.
                _diskTG.Etab_Id = CInt(cboEtabDiskTG.Value)
                _diskTG.DeleteVirementEnAttente(True)

                SelectListeDiskTG()
                ResetTab()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Regeneration refreshes the list only when RegenererDiskTG returns True. Unlike validate and
    ''' delete, it does not call ResetTab, so other tabs keep their loaded state.
    ''' </summary>
    Private Sub cmdRegenererDiskTG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegenererDiskTG.Click

        If (grdDiskTG.Rows.Count > 0) Then
            If (MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxRegenererDiskTG"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then

                If (RegenererDiskTG()) Then
                    SelectListeDiskTG()
                End If
            End If
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Marks the selected tab as loaded, then dispatches on its Key. An unknown key loads nothing
    ''' but still sets Tag to True and calls ModeControlBail(False).
    ''' </summary>
    Private Sub ChargeTabBail()

        tabBail.SelectedTab.Tag = True

        Select Case tabBail.SelectedTab.Key

            Case "Edition"
                ChargeTabPageEdition()

            Case "Configuration"
                ChargeTabPageConfiguration()

            Case "Affectations"
                ChargeTabPageAffectation()

            Case "Remboursements"
                ChargeTabPageRemboursement()

            Case "Historique"
                ChargeTabPageHistorique()

            Case "DiskTG"
                ChargeTabPageDiskTG()

        End Select

        ModeControlBail(False)

    End Sub

    ''' <summary>
    ''' Clears every tab's flag, then re-marks the current one, so only the other tabs are flagged
    ''' as needing a reload.
    ''' </summary>
    Private Sub ResetTab()

        For Each objTab As Infragistics.Win.UltraWinTabControl.UltraTab In tabBail.Tabs
            objTab.Tag = False
        Next

        tabBail.SelectedTab.Tag = True

    End Sub

#Region " Onglets Edition "

    ''' <summary>
    ''' Checks access rights, sets the default period, fills the printer combo, then restores the
    ''' tab's saved selections from the edition XML file under Variables.EditionDir.
    ''' </summary>
    Private Sub ChargeTabPageEdition()

        ' Controle des droits d'accès au tab
        Autorisation.AccesTab(Droit.Edition, tabBail.Tabs("Edition"))

        tsPeriodeEdition.InitPeriode(TS_Periode.InitDate.JOUR_M1)
        cboEditionImprimante.Charger()

        ' Création de la classe xml pour lire le select
        Dim EditXml As New VELRELIA.Edition.XMLEdit(Variables.EditionDir & "\" & 1400)
        ' Lecture du XML
        EditXml.ReadSelect(tabPageEdition)
    End Sub

    ''' <summary>
    ''' Saves the current selections back to the edition XML first. Then, unless TraitementAnnule is
    ''' set, it writes the data set to EditionDir with schema and opens frmCrystal to print it.
    ''' </summary>
    Private Sub EditionImpression()

        Dim strTitre As String = Variables.EditionDir & "\"
        Dim EditXml As New XMLEdit(Variables.EditionDir & "\" & 1400)
        EditXml.WriteSelect(tabPageEdition, False)

        Dim ds As DataSet = Nothing
        Dim strSousTitre As String = String.Empty
        Dim tri As ControlsLook.TS_ComboTri = Nothing
        Dim selection As String = String.Empty
        Dim blnPaysage As Boolean = False
        Dim arrParam As New Hashtable()
        Dim NumEdition As Integer

        If (TraitementAnnule) Then
            Exit Sub
        End If

        strTitre = strTitre & NumEdition.ToString & ".xml"

        'Vérification que le DataSet n'est pas vide
        If (ds Is Nothing) OrElse (ds.Tables(0).Rows.Count = 0) Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The subtitle line is added only in landscape mode. Dates are compared as short-date
        ' strings, so times are ignored: equal dates give a "Journée du" line, otherwise a
        ' "Période du ... au ..." line.
        If blnPaysage Then
            If tsPeriodeEdition.DateDebut.ToShortDateString = tsPeriodeEdition.DateFin.ToShortDateString Then
                strSousTitre &= ControlChars.CrLf & "Journée du " & DateTime.DateTime.ToShortDateString(tsPeriodeEdition.DateDebut, True)
            Else
                strSousTitre &= ControlChars.CrLf & "Période du " & tsPeriodeEdition.DateDebut.ToShortDateString & " au " & tsPeriodeEdition.DateFin.ToShortDateString
            End If
        End If

        Try
            StopAnnulation()
            ' The existing file is deleted before WriteXml so the report reads only the newly
            ' written data.
            If File.Exists(strTitre) Then
                File.Delete(strTitre)
            End If

            ds.WriteXml(strTitre, XmlWriteMode.WriteSchema)

            Dim frmD As New frmCrystal(cboEditionImprimante.PrinterName)

            ' With no sort combo or no sort value, the PrintEtat overload without a Tri argument
            ' is used.
            If tri Is Nothing OrElse tri.DataValue Is Nothing Then
                frmD.PrintEtat(NumEdition, 1, strSousTitre, selection, arrParam)
            Else
                frmD.PrintEtat(NumEdition, 1, strSousTitre, selection, CType(tri.DataValue, Tri), arrParam)
            End If
            ' Processing state ends before the modal preview opens. The Catch branch ends it too,
            ' so a failure does not leave processing active.
            StopTraitement()
            frmD.ShowDialog()
            frmD.Dispose()

        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region " Onglets Configuration "

    ''' <summary>
    ''' Sets access rights and resets both button bars and grids to ModeEdit.Aucun. SelectListePorte
    ''' must run before SelectListeBail because ModifGridBail assigns ListPorte to the Porte_Id
    ''' column.
    ''' </summary>
    Private Sub ChargeTabPageConfiguration()

        ' Controle des droits d'accès au tab
        Autorisation.AccesTab(Droit.BailConfig, tabBail.Tabs("Configuration"))

        BoutonsBail.AccesBoutons(Droit.BailConfig)
        BoutonsArticle.AccesBoutons(Droit.BailConfig)

        BoutonsBail.ModeEdit = ModeEdit.Aucun
        grdBail.ModeEdit = ModeEdit.Aucun

        BoutonsArticle.ModeEdit = ModeEdit.Aucun
        grdArticle.ModeEdit = ModeEdit.Aucun

        SelectListePorte()
        SelectListeBail()
        SelectListeTva()
        SelectListeArticle()

    End Sub

    ''' <summary>
    ''' BeginUpdate and EndUpdate wrap both the fill and ModifGridBail, so the columns are
    ''' configured before the grid redraws.
    ''' </summary>
    Private Sub SelectListeBail()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim strRequete As String

        strRequete = "SELECT Bail_Id, Bail_Lib, Bail_Usage, Bail_Capacite, Bail_Numero, Porte_Id "
        strRequete = strRequete & "FROM BAI_Bail "
        strRequete = strRequete & "ORDER BY Bail_Lib "

        grdBail.BeginUpdate()
        grdBail.RempliGrid(strRequete, True, False, False, False)
        ModifGridBail()
        grdBail.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)

    End Sub

    Private Sub ModifGridBail()

        Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand
        b = grdBail.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        For Each col In b.Columns
            ' Header captions come from rmLibelle under "<form name>.<column key>", for example
            ' frmBail.Bail_Lib.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        With b
            .Columns("Bail_Id").Hidden = True
            ' The door column is visible only when the GestionClient application is active.
            .Columns("Porte_Id").Hidden = Not Variables.ListAppli(CInt(Appli.GestionClient)).IsActivate()
            .Columns("Bail_Usage").ValueList = Liste.ListeUsage(Appli.Bail)
            .Columns("Bail_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Bail_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("Porte_Id").ValueList = ListPorte
            .Columns("Porte_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Porte_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            ' Text lengths are capped at 30 and 15 characters. The "nnn" mask limits capacity
            ' input to three digits, i.e. 0 to 999.
            .Columns("Bail_Lib").MaxLength = 30
            .Columns("Bail_Numero").MaxLength = 15
            .Columns("Bail_Capacite").MaskInput = "nnn"
        End With

        grdBail.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

    End Sub

    ''' <summary>
    ''' The new lease is taken from the grid's last row, and its id comes from NextId('BAI_Bail')
    ''' inside the SQL. Text values pass through Convert.ToTxtBDD, numbers are appended as they are,
    ''' and a DBNull door is written as Null. On success the grid is reloaded from the database.
    ''' </summary>
    Private Sub InsertBail()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdBail.Rows(grdBail.Rows.Count - 1)

        Dim sSQL As String

        sSQL = "INSERT INTO BAI_Bail "
        sSQL = sSQL & vbTab & "(Bail_Id, Bail_Lib, Bail_Usage, Bail_Capacite, Bail_Numero, Porte_Id) "
        sSQL = sSQL & "VALUES ("
        sSQL = sSQL & "NextId('BAI_Bail'), "
        sSQL = sSQL & Convert.ToTxtBDD(row.Cells("Bail_Lib").Value) & ", "
        sSQL = sSQL & row.Cells("Bail_Usage").Value & ", "
        sSQL = sSQL & row.Cells("Bail_Capacite").Value & ", "
        sSQL = sSQL & Convert.ToTxtBDD(row.Cells("Bail_Numero").Value) & ", "
        If IsDBNull(row.Cells("Porte_Id").Value) Then
            sSQL = sSQL + "Null "
        Else
            sSQL = sSQL & row.Cells("Porte_Id").Value & " "
        End If
        sSQL = sSQL & ")"

        If Not Variables.BDD.ExecuteInsert(sSQL) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeBail()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)

    End Sub

    ''' <summary>
    ''' Opens the connection and starts a transaction, then issues one UPDATE per row whose
    ''' DataChanged is True. On the first failed update it shows the error and exits before
    ''' CommitTransaction and Close. The grid reloads only when both commit and close succeed.
    ''' </summary>
    Private Sub UpdateBail()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If Not Variables.BDD.BeginTransaction(False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                Dim sSQL As String

                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdBail.Rows

                    If row.DataChanged = True Then

                        sSQL = "UPDATE BAI_Bail "
                        sSQL = sSQL & "SET "
                        sSQL = sSQL & vbTab & "Bail_Lib = " & Convert.ToTxtBDD(row.Cells("Bail_Lib").Value) & ", "
                        sSQL = sSQL & vbTab & "Bail_Usage = " & row.Cells("Bail_Usage").Value & ", "
                        sSQL = sSQL & vbTab & "Bail_Capacite = " & row.Cells("Bail_Capacite").Value & ", "
                        sSQL = sSQL & vbTab & "Bail_Numero = " & Convert.ToTxtBDD(row.Cells("Bail_Numero").Value) & ", "
                        If IsDBNull(row.Cells("Porte_Id").Value) Then
                            sSQL = sSQL + vbTab & "Porte_Id = Null "
                        Else
                            sSQL = sSQL & vbTab & "Porte_Id = " & row.Cells("Porte_Id").Value & " "
                        End If
                        ' The key is taken from the cell's display Text, not its Value.
                        sSQL = sSQL + "WHERE Bail_Id = " + row.Cells("Bail_Id").Text + " "

                        If Not Variables.BDD.ExecuteUpdate(sSQL, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)
                            Exit Sub
                        End If

                    End If

                Next

                If Not Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    If Not Variables.BDD.Close Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        SelectListeBail()
                    End If
                End If

            End If

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)

    End Sub

    ''' <summary>
    ''' Deletes the first selected lease. Callers must ensure a row is selected, or Selected.Rows(0)
    ''' throws.
    ''' </summary>
    Private Sub DeleteBail()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim sSQL As String

        sSQL = "DELETE "
        sSQL = sSQL & "FROM BAI_Bail "
        sSQL = sSQL & "WHERE Bail_Id = " & grdBail.Selected.Rows(0).Cells("Bail_Id").Text & " "

        If Not Variables.BDD.ExecuteDelete(sSQL) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeBail()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)

    End Sub

    ''' <summary>
    ''' Scans rows in order and focuses the first empty Bail_Lib or Bail_Capacite cell, where
    ''' whitespace-only counts as empty. Within a row, Bail_Lib is checked before Bail_Capacite.
    ''' </summary>
    Private Function IsSaisieValideBail() As Boolean

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdBail.Rows
            If row.Cells("Bail_Lib").Text.Trim.Equals(String.Empty) Then
                grdBail.CellFocus(row.Index, "Bail_Lib")
                Return False
            End If
            If row.Cells("Bail_Capacite").Text.Trim.Equals(String.Empty) Then
                grdBail.CellFocus(row.Index, "Bail_Capacite")
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Counts Bai_HoteBail rows for the selected lease. A failed query shows the error and returns
    ''' 0, the same result as a lease with no hosts.
    ''' </summary>
    Private Function GetHotesAffecte() As Integer

        Dim DtsHotes As New DataSet
        Dim sSQL As String

        sSQL = "SELECT Count(Hote_Id) "
        sSQL = sSQL + "   FROM Bai_HoteBail "
        sSQL &= " WHERE Bail_Id = " & grdBail.Selected.Rows(0).Cells("Bail_Id").Value
        If Not Variables.BDD.ExecuteSelect(sSQL, "Bail", DtsHotes) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Else
            ' Item(0) is an Object and is converted implicitly to the Integer return type.
            Return DtsHotes.Tables(0).Rows(0).Item(0)
        End If

    End Function

    ''' <summary>
    ''' Builds ListPorte, mapping Porte_Id to Porte_Lib, for the lease grid's door drop-down.
    ''' </summary>
    Private Sub SelectListePorte()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim requete As String

        requete = "SELECT Porte_Id, Porte_Lib "
        requete = requete & "FROM GCL_Porte "
        requete = requete & "ORDER BY Porte_Lib "

        ListPorte = VELRELIA.Global.Controls.RempliValueList(requete, "Porte_Id", "Porte_Lib")

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)

    End Sub


    ''' <summary>
    ''' Amounts are divided by 100 in SQL for display, so a stored 1250 shows as 12.5. Modify and
    ''' delete buttons are enabled only when at least one article row exists.
    ''' </summary>
    Private Sub SelectListeArticle()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim strRequete As String

        strRequete = "SELECT ArticleFacture_Id, Tva_Id, ArticleFacture_Designation, ArticleFacture_Reference, FLOAT4(ArticleFacture_Mnt) / 100 AS ArticleFacture_Mnt "
        strRequete = strRequete & "FROM BAI_ArticleFacture "
        strRequete = strRequete & "ORDER BY ArticleFacture_Designation "

        grdArticle.BeginUpdate()
        grdArticle.RempliGrid(strRequete, True, False, False, False)
        ModifGridArticle()
        grdArticle.EndUpdate()

        If grdArticle.Rows.Count = 0 Then
            BoutonsArticle.Modification = False
            BoutonsArticle.Suppression = False
        Else
            BoutonsArticle.Modification = True
            BoutonsArticle.Suppression = True
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)

    End Sub

#End Region

End Class
