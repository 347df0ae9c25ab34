' Sets up the kiosk transaction grid, deletes the selected transactions, and loads the tab holding
' the terminal combo, the grdMonnayeur grid of per-terminal float amounts and the grdMonnayeur
' cash-collection grid with its total. chkCB and chkMonnayeur control which column groups of
' grdTransaction are shown. Amounts are stored as integers in hundredths and are shown divided by
' 100, either in SQL or through Conversion.Convert.AmountToDecimal. SelectMonnayeurCaisse reads
' cboMonnayeurBorne and dtPeriodeCaisse, so ChargeTabPageMonnayeur fills both controls before it
' runs the queries. It detaches their change handlers while doing so, so that filling the controls
' does not start reloads.
Imports VELRELIA
Imports VELRELIA.Global
Imports System.Globalization.CultureInfo
Imports VELRELIA.TSCompta.FormMDI

Partial Public Class frmKiosk
    Inherits VELRELIA.Forms.FormTS

#Region "Declarations"

    ''' <summary>
    ''' Runs after grdTransaction has rows bound to it. It sets captions, formats, visibility,
    ''' widths and column groups, and computes the total still to be returned from the hidden
    ''' integer column.
    ''' </summary>
    Private Sub ModifGridTransaction()

        Dim bndTransaction As Infragistics.Win.UltraWinGrid.UltraGridBand = grdTransaction.Bands(0)
        Dim colTransaction As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim rowTransaction As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim grpTransaction As Infragistics.Win.UltraWinGrid.UltraGridGroup
        Dim grpCB As Infragistics.Win.UltraWinGrid.UltraGridGroup
        Dim grpMonnayeur As Infragistics.Win.UltraWinGrid.UltraGridGroup
        Dim iTotal As Integer

        ' Entete des colonnes
        For Each colTransaction In bndTransaction.Columns
            ' The resource key is the form name plus the column key, so each column needs a
            ' matching entry in rmLibelle.
            colTransaction.Header.Caption = rmLibelle.GetString(Me.Name & "." & colTransaction.Key)
        Next

        ' Two header lines, a multiline detail cell and AutoFree row sizing together let long
        ' Transaction_Detail text wrap and make the row taller.
        bndTransaction.ColHeaderLines = 2
        bndTransaction.Columns("Transaction_Detail").CellMultiLine = Infragistics.Win.DefaultableBoolean.True

        grdTransaction.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree

        bndTransaction.Columns("Transaction_MontantARendre").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndTransaction.Columns("Transaction_MontantARendre").CellAppearance.ForeColor = Color.Red

        ' Cache les colonnes non affichées
        bndTransaction.Columns("Transaction_Id").Hidden = True
        bndTransaction.Columns("Transaction_Ok").Hidden = True
        bndTransaction.Columns("Transaction_MontantARendre_Int").Hidden = True
        bndTransaction.Columns("Transaction_Montant_Int").Hidden = True
        ' CB columns are hidden only when chkCB is unchecked and chkMonnayeur is checked.
        ' Monnayeur columns, below, are hidden only when chkCB is checked and chkMonnayeur is
        ' unchecked. With both boxes unchecked or both checked, every one of these columns stays
        ' visible.
        bndTransaction.Columns("Transaction_CBNumTransaction").Hidden = Not (chkCB.Checked Or Not chkMonnayeur.Checked)
        bndTransaction.Columns("Transaction_CBNumRemise").Hidden = Not (chkCB.Checked Or Not chkMonnayeur.Checked)
        bndTransaction.Columns("Transaction_CBNumAutorisation").Hidden = Not (chkCB.Checked Or Not chkMonnayeur.Checked)
        bndTransaction.Columns("Transaction_MonnayeurMntInsere").Hidden = Not (Not chkCB.Checked Or chkMonnayeur.Checked)
        bndTransaction.Columns("Transaction_MonnayeurMntRendu").Hidden = Not (Not chkCB.Checked Or chkMonnayeur.Checked)

        ' Affichage des montants format decimal standard 123456 -> 1234.56
        bndTransaction.Columns("Transaction_Montant").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        bndTransaction.Columns("Transaction_MontantARendre").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        bndTransaction.Columns("Transaction_MonnayeurMntInsere").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        bndTransaction.Columns("Transaction_MonnayeurMntRendu").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double

        bndTransaction.Columns("Transaction_Date_Heure").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateTime
        ' The date column shows its editor button only on the active cell, and a click selects the
        ' whole row instead of entering edit mode.
        bndTransaction.Columns("Transaction_Date_Heure").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        bndTransaction.Columns("Transaction_Date_Heure").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        bndTransaction.Columns("Transaction_Borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bndTransaction.Columns("Transaction_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bndTransaction.Columns("Transaction_MontantARendre").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bndTransaction.Columns("Transaction_MonnayeurMntInsere").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bndTransaction.Columns("Transaction_MonnayeurMntRendu").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        bndTransaction.Columns("Transaction_Ok_Image").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
        bndTransaction.Columns("Transaction_Ok_Image").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
        ' The image renderer makes the cell display the image inserted for each row in the loop
        ' below, rather than a text value.
        bndTransaction.Columns("Transaction_Ok_Image").Editor = New Infragistics.Win.EmbeddableImageRenderer

        ' The total sums the hidden integer column, and a DBNull counts as 0. For example, values
        ' 150, DBNull and 250 give 400, which AmountToDecimal then turns into the decimal text
        ' shown.
        iTotal = 0
        For Each rowTransaction In grdTransaction.Rows
            ' Transaction_Ok decides the icon: ok2.gif when true, annuler.gif otherwise. Each icon
            ' is loaded from embedded resources once per row.
            If CType(rowTransaction.Cells("Transaction_Ok").Value, Boolean) Then
                grdTransaction.InsertCellImage(rowTransaction.Cells("Transaction_Ok_Image"), _
                    Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                grdTransaction.InsertCellImage(rowTransaction.Cells("Transaction_Ok_Image"), _
                    Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler.gif"))
            End If
            ' The tooltip gives the terminal label that Variables.ListLibBorne holds for Appli.K
            ' and this terminal number.
            rowTransaction.Cells("Transaction_Borne").ToolTipText = Variables.ListLibBorne.GetLibBorne(Appli.K, CInt(rowTransaction.Cells("Transaction_Borne").Value), LibBorne.TypeAffichage.NomBorne)
            iTotal = iTotal + Conversion.Convert.SiDbNull(rowTransaction.Cells("Transaction_MontantARendre_Int").Value, Conversion.Convert.RetourDbNull.Zero)
        Next
        txtTotalARendre.Text() = Conversion.Convert.AmountToDecimal(iTotal)

        ' Largeur des colonnes (Automatique)
        bndTransaction.Columns("Transaction_IP_Kiosk").Width = 95
        bndTransaction.Columns("Transaction_Borne").Width = 50
        bndTransaction.Columns("Transaction_Date_Heure").Width = 90
        bndTransaction.Columns("MoyenPaiement").Width = 85
        bndTransaction.Columns("TypeTransaction").Width = 80
        bndTransaction.Columns("Transaction_Montant").Width = 60
        bndTransaction.Columns("Transaction_Ok_Image").Width = 61
        bndTransaction.Columns("Transaction_MontantARendre").Width = 60
        bndTransaction.Columns("Hote_NomPrenom").Width = 160
        bndTransaction.Columns("Jet_Cj").Width = 50
        bndTransaction.Columns("Transaction_Detail").Width = 190
        bndTransaction.Columns("Transaction_CBNumTransaction").Width = 75
        bndTransaction.Columns("Transaction_CBNumRemise").Width = 75
        bndTransaction.Columns("Transaction_CBNumAutorisation").Width = 75
        bndTransaction.Columns("Transaction_MonnayeurMntInsere").Width = 60
        bndTransaction.Columns("Transaction_MonnayeurMntRendu").Width = 60

        ' Creation des groupes de colonnes : "Transaction", "CB", "Monnayeur"

        If bndTransaction.Groups.Count = 0 Then
            grpTransaction = bndTransaction.Groups.Add("grpTransaction", rmLibelle.GetString(Me.Name & ".groupe_transaction"))
            grpCB = bndTransaction.Groups.Add("grpCB", rmLibelle.GetString(Me.Name & ".groupe_cb"))
            grpMonnayeur = bndTransaction.Groups.Add("grpMonnayeur", rmLibelle.GetString(Me.Name & ".groupe_monnayeur"))

            grpTransaction.Columns.Add(bndTransaction.Columns("Transaction_IP_Kiosk"))
            grpTransaction.Columns.Add(bndTransaction.Columns("Transaction_Borne"))
            grpTransaction.Columns.Add(bndTransaction.Columns("Transaction_Date_Heure"))
            grpTransaction.Columns.Add(bndTransaction.Columns("MoyenPaiement"))
            grpTransaction.Columns.Add(bndTransaction.Columns("TypeTransaction"))
            grpTransaction.Columns.Add(bndTransaction.Columns("Transaction_Montant"))
            ' Transaction_Ok is hidden but is still placed in the group, alongside its visible
            ' image column.
            grpTransaction.Columns.Add(bndTransaction.Columns("Transaction_Ok"))
            grpTransaction.Columns.Add(bndTransaction.Columns("Transaction_Ok_Image"))
            grpTransaction.Columns.Add(bndTransaction.Columns("Transaction_MontantARendre"))
            grpTransaction.Columns.Add(bndTransaction.Columns("Hote_NomPrenom"))
            grpTransaction.Columns.Add(bndTransaction.Columns("Jet_Cj"))
            grpTransaction.Columns.Add(bndTransaction.Columns("Transaction_Detail"))

            grpCB.Columns.Add(bndTransaction.Columns("Transaction_CBNumTransaction"))
            grpCB.Columns.Add(bndTransaction.Columns("Transaction_CBNumRemise"))
            grpCB.Columns.Add(bndTransaction.Columns("Transaction_CBNumAutorisation"))

            grpMonnayeur.Columns.Add(bndTransaction.Columns("Transaction_MonnayeurMntInsere"))
            grpMonnayeur.Columns.Add(bndTransaction.Columns("Transaction_MonnayeurMntRendu"))
        End If

        ' Group visibility uses the same conditions as the column visibility above, so a group
        ' header hides together with its columns.
        bndTransaction.Groups("grpCB").Hidden = Not (chkCB.Checked Or Not chkMonnayeur.Checked)
        bndTransaction.Groups("grpMonnayeur").Hidden = Not (Not chkCB.Checked Or chkMonnayeur.Checked)

        ' Each column header in the CB and Monnayeur groups copies its group's header colour,
        ' which marks those columns as belonging to that group.
        bndTransaction.Groups("grpCB").Header.Appearance.BackColor = Color.LightGray
        For Each colTransaction In bndTransaction.Groups("grpCB").Columns
            colTransaction.Header.Appearance.BackColor = bndTransaction.Groups("grpCB").Header.Appearance.BackColor
        Next
        bndTransaction.Groups("grpMonnayeur").Header.Appearance.BackColor = Color.LightBlue
        For Each colTransaction In bndTransaction.Groups("grpMonnayeur").Columns
            colTransaction.Header.Appearance.BackColor = bndTransaction.Groups("grpMonnayeur").Header.Appearance.BackColor
        Next

        grdTransaction.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        bndTransaction.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        grdTransaction.UpdateData()
        grdTransaction.Pyjama()
    End Sub

    ''' <summary>
    ''' Deletes the KSK_Transaction rows whose ids GetListeTransactionsSelectionnees returns, then
    ''' reloads the list. An empty selection skips the DELETE but still reloads.
    ''' </summary>
    Private Sub DeleteTransaction()

        Dim listeTransactions As String
        Dim req As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Timer)
        listeTransactions = GetListeTransactionsSelectionnees()

        If listeTransactions.Length > 0 Then
            req = "  DELETE FROM KSK_Transaction"
            ' The returned string is inserted as-is inside IN (...), so it must be a
            ' comma-separated list of ids.
            req = req & " WHERE Transaction_Id IN (" & listeTransactions & ")"
            ' On failure the method shows the database error, restores the cursor and returns
            ' without reloading, so the grid keeps its current rows.
            If Not Variables.BDD.ExecuteDelete(req) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                Exit Sub
            End If
        End If
        SelectListeTransaction()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Loads this tab. Both change handlers are removed first so that resetting the period and
    ''' refilling the combo do not each trigger a query. The two grids are then loaded once,
    ''' explicitly, and the handlers are attached again.
    ''' </summary>
    Private Sub ChargeTabPageMonnayeur()
        Dim bornes As Generic.Dictionary(Of Integer, String)
        Dim itemBorne As Item
        Dim numBorne As Integer
        Dim libelleBorne As String

        RemoveHandler dtPeriodeCaisse.ValueChanged, AddressOf dtPeriodeCaisse_ValueChanged
        dtPeriodeCaisse.InitPeriode(ControlsLook.TS_Periode.InitDate.Jour)

        RemoveHandler cboMonnayeurBorne.SelectedValueChanged, AddressOf cboMonnayeurBorne_SelectedValueChanged
        cboMonnayeurBorne.Items.Clear()
        Dim objLibBorne As New LibBorne
        bornes = objLibBorne.GetBornes(Appli.K)
        ' The "Toutes" entry has code 0, which SelectMonnayeurCaisse treats as no terminal filter.
        itemBorne = New Item(CStr(0), "Toutes")
        cboMonnayeurBorne.Items.Add(itemBorne)
        For Each numBorne In bornes.Keys
            libelleBorne = CStr(bornes.Item(numBorne).Trim())
            ' The label is "number - label" when the trimmed label is not empty, for example 3 and
            ' "Hall" give "3 - Hall". Otherwise it is just "3".
            cboMonnayeurBorne.Items.Add(New Item(CStr(numBorne), CType(IIf(libelleBorne = "", numBorne.ToString(), numBorne.ToString() & " - " & bornes(numBorne)), String)))
        Next
        cboMonnayeurBorne.DisplayMember = "Libelle"
        cboMonnayeurBorne.ValueMember = "Code"
        cboMonnayeurBorne.DropDownStyle = ComboBoxStyle.DropDownList
        ' Sorting uses the display text, so the order is by string: "10 - ..." comes before "2 -
        ' ...".
        cboMonnayeurBorne.Sorted = True
        ' Selecting the "Toutes" object itself means the first load has no terminal filter.
        cboMonnayeurBorne.SelectedItem = itemBorne

        ' Grid Monnayeur
        SelectMonnayeur()
        ' Grid MonnayeurCaisse
        SelectMonnayeurCaisse()

        AddHandler cboMonnayeurBorne.SelectedValueChanged, AddressOf cboMonnayeurBorne_SelectedValueChanged
        AddHandler dtPeriodeCaisse.ValueChanged, AddressOf dtPeriodeCaisse_ValueChanged

    End Sub

    ''' <summary>
    ''' Loads one row per TSF_Borne terminal of Appli.K into grdMonnayeur. ModifGridMonnayeur
    ''' formats the grid only when there are rows. An empty result shows instructions and unbinds
    ''' the grid, and a query error shows the database message.
    ''' </summary>
    Private Sub SelectMonnayeur()
        Dim data As New DataSet
        Dim req As String
        Dim wMsg As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Timer)

        req = "  SELECT Borne_Id, Borne_Num, Borne_Lib"
        ' Float8 makes the division by 100 non-integer: 12345 becomes 123.45, where D in the
        ' format is the session's decimal separator. The raw integer is also returned as
        ' FondCaisse_Int.
        req = req & "  ,To_Char(Float8(Monnayeur_FondCaisse) / 100, '9990D99') As Monnayeur_FondCaisse, Monnayeur_FondCaisse As FondCaisse_Int "
        req = req & " FROM TSF_Borne "
        req = req & " WHERE Appli_Id = " & Appli.K
        req = req & " ORDER BY Borne_Num "

        If Not Variables.BDD.ExecuteSelect(req, "Monnayeur", data) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf data.Tables(0).Rows.Count > 0 Then
            grdMonnayeur.BeginUpdate()
            grdMonnayeur.DataSource = data
            ModifGridMonnayeur()
            grdMonnayeur.EndUpdate()
        Else
            wMsg = "Aucune configuration monnayeur pour le Kiosk valide." & vbCrLf & vbCrLf
            wMsg = wMsg & "Pour afficher l'état du monnayeur, vous devez :" & vbCrLf
            wMsg = wMsg & "   - Configurer au moins 1 borne Kiosk dans l'onglet 'Configuration' de cette feuille" & vbCrLf
            wMsg = wMsg & "   - Remplir le monnayeur sur l'interface du Kiosk"
            MessageBox.Show(wMsg, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            grdMonnayeur.DataSource = Nothing
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Runs two queries into the same DataSet: table "Monnayeur" holds the collection rows and
    ''' table "Total" their sum. The grid is bound, and txtTotalEspece updated, only when both
    ''' queries succeed.
    ''' </summary>
    Private Sub SelectMonnayeurCaisse()
        Dim data As New DataSet
        Dim req As String
        Dim borneSelect As Integer
        Dim critereBorne As String = ""

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Timer)

        req = " SELECT TSF_Borne.Borne_Id, Borne_Num, Borne_Lib, "
        req = req & " MonnayeurCaisse_DateHeure, "
        req = req & " To_Char(Float8(Monnayeur_FondCaisse) / 100, '9990D99') As Monnayeur_FondCaisse, Monnayeur_FondCaisse As FondCaisse_Int, "
        req = req & " To_Char(Float8(MonnayeurCaisse_MntFondCaisse) / 100, '9990D99') As MonnayeurCaisse_MntFondCaisse, MonnayeurCaisse_MntFondCaisse As FondCaisse2_Int, "
        req = req & " To_Char(Float8(MonnayeurCaisse_MntPiece) / 100, '9990D99') As MonnayeurCaisse_MntPiece, MonnayeurCaisse_MntPiece As MntPiece_Int, "
        req = req & " To_Char(Float8(MonnayeurCaisse_MntBac) / 100, '9990D99') As MonnayeurCaisse_MntBac, MonnayeurCaisse_MntBac As MntBac_Int, "
        req = req & " To_Char(Float8(MonnayeurCaisse_MntBillet) / 100, '9990D99') As MonnayeurCaisse_MntBillet, MonnayeurCaisse_MntBillet As MntBillet_Int, "
        ' The amount taken is coins plus notes plus the Bac amount, for example 500 + 2000 + 150 =
        ' 2650, shown as 26.50.
        req = req & " To_Char(Float8((MonnayeurCaisse_MntPiece + MonnayeurCaisse_MntBillet + MonnayeurCaisse_MntBac)) / 100, '9990D99') As MonnayeurCaisse_MntPreleve"
        req = req & " FROM TSF_Borne "
        ' The RIGHT JOIN keeps collection rows whose Borne_Id has no TSF_Borne row. Those rows
        ' have NULL Appli_Id and Borne_Num, which is why the filters also accept Is NULL.
        req = req & "   RIGHT JOIN KSK_MonnayeurCaisse ON TSF_Borne.Borne_Id = KSK_MonnayeurCaisse.Borne_Id"
        req = req & " WHERE (Appli_Id = " & Appli.K & " OR Appli_Id Is NULL)"
        ' The range is half-open: from DateDebut up to the start of the day after DateFin. This
        ' includes all of the last day, whatever time is stored.
        req = req & "   AND MonnayeurCaisse_DateHeure >= " & Conversion.Convert.ToDateBDD(dtPeriodeCaisse.DateDebut.ToString)
        req = req & "   AND MonnayeurCaisse_DateHeure < " & Conversion.Convert.ToDateBDD(dtPeriodeCaisse.DateFin.AddDays(1).ToString)
        ' BORNE
        If Not IsNothing(cboMonnayeurBorne.SelectedItem) Then
            ' Item.Code is held as a string and parsed here. 0 is the "Toutes" entry, so no filter
            ' is added for it.
            borneSelect = CInt(CType(cboMonnayeurBorne.SelectedItem, Item).Code)
            If borneSelect > 0 Then
                ' Borne selectionnee
                critereBorne = " AND (Borne_Num = " & borneSelect.ToString & " OR Borne_Num Is NULL)"
            End If
        End If
        ' critereBorne is kept in a variable so the total query below uses exactly the same
        ' terminal filter as the grid rows.
        req = req & critereBorne
        req = req & " ORDER BY Borne_Num ASC, MonnayeurCaisse_DateHeure DESC"

        If Not Variables.BDD.ExecuteSelect(req, "Monnayeur", data) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Same FROM and WHERE as the grid query, summed in integer hundredths, so the total
            ' matches the rows shown.
            req = " SELECT Sum(MonnayeurCaisse_MntPiece + MonnayeurCaisse_MntBillet + MonnayeurCaisse_MntBac) As TotalEspece"
            req = req & " FROM TSF_Borne "
            req = req & "   RIGHT JOIN KSK_MonnayeurCaisse ON TSF_Borne.Borne_Id = KSK_MonnayeurCaisse.Borne_Id"
            req = req & " WHERE (Appli_Id = " & Appli.K & " OR Appli_Id Is NULL)"
            req = req & "   AND MonnayeurCaisse_DateHeure >= " & Conversion.Convert.ToDateBDD(dtPeriodeCaisse.DateDebut.ToString)
            req = req & "   AND MonnayeurCaisse_DateHeure < " & Conversion.Convert.ToDateBDD(dtPeriodeCaisse.DateFin.AddDays(1).ToString)
            req = req & critereBorne

            If Not Variables.BDD.ExecuteSelect(req, "Total", data) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                grdMonnayeurCaisse.BeginUpdate()
                grdMonnayeurCaisse.DataSource = data
                ModifGridMonnayeurCaisse()
                ' With no matching rows the Sum is NULL. The empty Catch keeps any conversion
                ' failure from interrupting the update, and txtTotalEspece then keeps its previous
                ' text.
                Try
                    txtTotalEspece.Text = Conversion.Convert.AmountToDecimal(data.Tables("Total").Rows(0)(0))
                Catch
                End Try
                grdMonnayeurCaisse.EndUpdate()
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

#End Region

End Class
