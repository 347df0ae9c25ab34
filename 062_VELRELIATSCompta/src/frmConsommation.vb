' Builds a host accounting screen with three views chosen by optEdition: per-host balances or
' remainders (Solde), account movements over a period (Mouvement) and consumption totals over a
' period (Consommation). Changing any parameter calls InitGridHote, which empties grdHote and
' shows cmdAppliquer again. cmdAppliquer runs the matching Select* loader through StartTraitement
' with the grid progress bar. Each loader queries the database, binds the DataSet to grdHote, then
' a ModifGrid* routine formats the columns, fills the computed cells row by row and writes the
' total to txtTotal. TraitementAnnule is polled throughout; on cancel, AnnulationSelectSolde
' resets the grid. Printing exports the grid data to an XML file named after the report code and
' opens the report form.
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global

Public Class frmConsommation
    Inherits Forms.FormTS

    ''' <summary>
    ''' Column captions and the Nb labels are read with keys of the form "&lt;form
    ''' name&gt;.&lt;column key&gt;", so a new or renamed query column needs a matching entry here.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Message texts keyed by form name, for example "&lt;form name&gt;.MsgBoxAucuneDonnee" when a
    ''' printout has no rows.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Host mode labels keyed by TypeHote value; the same strings are written into the SQL CASE
    ''' expressions and compared against in CalculSoldes when guest rows are pruned, so both uses
    ''' depend on this one lookup.
    ''' </summary>
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
    Public cStopWatch As New Stopwatch

    ''' <summary>
    ''' Codes carried by the cboFiltreSolde rows: Tous applies no amount filter, Compris is the only
    ''' range (two boxes, both bounds inclusive), every other value compares against the first box
    ''' alone.
    ''' </summary>
    Private Enum FiltreSolde
        Tous = 0
        Egal = 1
        Superieur = 2
        SuperieurEgal = 3
        Inferieur = 4
        InferieurEgal = 5
        Different = 6
        Compris = 7
    End Enum

    ''' <summary>
    ''' Chooses the column the amount filter targets (Solde_Num for Solde, Reste_Num for Reliquat);
    ''' only Reliquat, in the Solde view, enables the adjustment notice printout.
    ''' </summary>
    Private Enum SoldeReliquat
        Solde = 0
        Reliquat = 1
    End Enum

#Region " Code généré par le Concepteur Windows Form "

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region " Gestion des controles "
    ''' <summary>
    ''' A change of host filter makes the displayed result stale, so the grid is cleared and the
    ''' user has to press Appliquer again.
    ''' </summary>
    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        InitGridHote()
    End Sub

    ''' <summary>
    ''' Switching view clears the grid and retitles the total, e.g. "Mouvement" gives "Total des
    ''' Mouvements".
    ''' </summary>
    Private Sub optEdition_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEdition.ValueChanged
        InitGridHote()
        ' The adjustment notice needs visible rows, the Solde view and Reliquat mode together.
        cmdImprimerAvisRegul.Enabled = _
            (grdHote.Rows.VisibleRowCount > 0 AndAlso _
             optEdition.Value = "Solde" AndAlso _
             CInt(cboSoldeReliquat.Value) = SoldeReliquat.Reliquat)
        lblTitreTotal.Text = "Total des " & optEdition.Value & "s"
    End Sub

    ''' <summary>
    ''' Not wired with Handles: SelectListeFiltreSolde attaches it only after selecting the first
    ''' row, so loading the combo does not trigger a query. With rows already loaded, only the grid
    ''' filter is rebuilt; balances are not recomputed.
    ''' </summary>
    Private Sub cboFiltreSolde_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        If grdHote.Rows.Count > 0 Then SelectSolde()
        ModeControl()
    End Sub

    ''' <summary>
    ''' Attached the same late way as the filter combo; switching Solde/Reliquat only moves the
    ''' filter to the other numeric column on rows already computed.
    ''' </summary>
    Private Sub cboSoldeReliquat_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        If grdHote.Rows.Count > 0 Then SelectSolde()
        ModeControl()
    End Sub

    ''' <summary>
    ''' Both amount boxes share this handler; each value change rebuilds the filter on existing rows
    ''' without requerying.
    ''' </summary>
    Private Sub txtFiltreSolde1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFiltreSolde1.ValueChanged, txtFiltreSolde2.ValueChanged
        If grdHote.Rows.Count > 0 Then SelectSolde()
    End Sub

    ''' <summary>
    ''' The application decides which tariffs, accounts and counters the Solde query uses, so
    ''' computed balances are dropped.
    ''' </summary>
    Private Sub cboAppli_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAppli.ValueChanged
        InitGridHote()
    End Sub

    ''' <summary>
    ''' The movement period feeds the journal date bounds of SelectMouvement; the grid is cleared
    ''' whatever the current view.
    ''' </summary>
    Private Sub periodeMouvement_ValueChanged() Handles periodeMouvement.ValueChanged
        InitGridHote()
    End Sub

    ''' <summary>
    ''' Selecting an account, including the first-row selection done by SelectListeCompte at load,
    ''' clears the grid.
    ''' </summary>
    Private Sub cboCompte_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCompte.RowSelected
        InitGridHote()
    End Sub

    ''' <summary>
    ''' The consumption period feeds the journal date bounds of SelectConsommation.
    ''' </summary>
    Private Sub periodeConsommation_ValueChanged() Handles periodeConsommation.ValueChanged
        InitGridHote()
    End Sub

    ''' <summary>
    ''' The consumption application decides which journal act SelectConsommation sums.
    ''' </summary>
    Private Sub cboAppliConso_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAppliConso.ValueChanged
        InitGridHote()
    End Sub

#End Region

#Region " Gestion des grids "
    ''' <summary>
    ''' Dispatches on the view name to its loader; the strings must match the optEdition values
    ''' exactly or no loader runs while the buttons below still change.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        Select Case optEdition.Value
            Case "Solde"
                StartTraitement(AddressOf SelectSolde, grdHote.ProgressBar)
            Case "Mouvement"
                StartTraitement(AddressOf SelectMouvement, grdHote.ProgressBar)
            Case "Consommation"
                StartTraitement(AddressOf SelectConsommation, grdHote.ProgressBar)
        End Select

        ' Stays hidden until a parameter change calls InitGridHote again.
        cmdAppliquer.Visible = False
        cmdImprimer.Enabled = True
        ' Unlike ModeControl and optEdition_ValueChanged, this does not check the visible row
        ' count.
        cmdImprimerAvisRegul.Enabled = _
            (optEdition.Value = "Solde" AndAlso _
             CInt(cboSoldeReliquat.Value) = SoldeReliquat.Reliquat)
    End Sub

#End Region

#Region " Gestion des edtions "
    ''' <summary>
    ''' Builds the data, report code and subtitle for the current view, exports the data as XML with
    ''' schema to "&lt;EditionDir&gt;\&lt;code&gt;.xml", then shows the report form modally with the
    ''' subtitle, the host filter text and the extra parameters in hstEtat.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim dstEtat As DataSet
        Dim hstEtat As Hashtable
        Dim nCodeEtat As Integer
        Dim sRepCsr As String = Variables.EditionDir & "\"
        dstEtat = Nothing
        Dim sLib As String = ""

        hstEtat = New Hashtable
        ' Passed to every report so it can know whether the UseStagiaire parameter is on.
        hstEtat.Add("bUseStagiaire", CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur))
        Select Case optEdition.Value
            Case "Solde"
                ' Only the rows still visible after the amount filter, in the grid's sort order
                ' (see EditionSolde).
                dstEtat = EditionSolde()
                nCodeEtat = Etat.Consommation.Solde
                ' Subtitle example: Reliquat with Compris 10 and 20 gives "<mode text> <filter
                ' text in lower case> 10 et 20", then a new line with "Application <app>"; with
                ' Tous only the mode text and the application line remain.
                sLib = cboSoldeReliquat.Text & " "
                If cboFiltreSolde.Value <> frmConsommation.FiltreSolde.Tous Then
                    sLib &= cboFiltreSolde.Text.ToLower
                    If txtFiltreSolde1.Visible = True Then sLib &= " " & txtFiltreSolde1.Value.ToString
                    If txtFiltreSolde2.Visible = True Then sLib &= " et " & txtFiltreSolde2.Value.ToString
                End If
                sLib &= vbCrLf & "Application " & cboAppli.Text
                ' Label for the Nb column, using the same resource keys as the header captions
                ' CalculSoldes sets; any other application gets the fixed "Déjeuner".
                Select Case cboAppli.Value
                    Case Appli.TSTarif
                        hstEtat.Add("sLibelleNb", rmLibelle.GetString(Me.Name & _
                                "." & "nb_point"))
                    Case Appli.TSPhoto
                        hstEtat.Add("sLibelleNb", rmLibelle.GetString(Me.Name & _
                                "." & "nb_photocopie"))
                    Case Else
                        hstEtat.Add("sLibelleNb", "Déjeuner")
                End Select
            Case "Mouvement"
                dstEtat = grdHote.TrierDataSetSimpleCommeLaGrille("Hote_Id")
                nCodeEtat = Etat.Consommation.Mouvement
                sLib = "Mouvements sur le compte" & vbCrLf & _
                       cboCompte.Text & vbCrLf
                ' Comparing short date strings ignores the time part, so a one-day period prints
                ' "Journée du" and any longer one prints a from/to range.
                If periodeMouvement.DateDebut.ToShortDateString = periodeMouvement.DateFin.ToShortDateString Then
                    sLib &= vbCrLf & "Journée du " & DateTime.DateTime.ToShortDateString(periodeMouvement.DateDebut, True)
                Else
                    sLib &= vbCrLf & "Période du " & periodeMouvement.DateDebut.ToShortDateString() & _
                      " au " & periodeMouvement.DateFin.ToShortDateString
                End If
            Case "Consommation"
                dstEtat = grdHote.TrierDataSetSimpleCommeLaGrille("Hote_Id")
                nCodeEtat = Etat.Consommation.Consommation
                ' The consumption subtitle separates its two parts with a tab instead of a new
                ' line.
                sLib = "Consommations " & vbTab & "Application " & cboAppliConso.Text
                If periodeConsommation.DateDebut.ToShortDateString = periodeConsommation.DateFin.ToShortDateString Then
                    sLib &= vbCrLf & "Journée du " & DateTime.DateTime.ToShortDateString(periodeConsommation.DateDebut, True)
                Else
                    sLib &= vbCrLf & "Période du " & periodeConsommation.DateDebut.ToShortDateString() & _
                      " au " & periodeConsommation.DateFin.ToShortDateString
                End If
        End Select

        ' One export file per report code, so successive prints of the same report reuse the same
        ' path.
        sRepCsr &= nCodeEtat.ToString & ".xml"

        ' The Nothing test comes first so Tables(0) is never read on a missing DataSet.
        If dstEtat Is Nothing OrElse dstEtat.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & _
                                 ".MsgBoxAucuneDonnee"), Application.ProductName, _
                             MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' Any earlier export is removed before writing; WriteSchema keeps the column types
                ' with the data.
                If System.IO.File.Exists(sRepCsr) Then System.IO.File.Delete(sRepCsr)
                dstEtat.WriteXml(sRepCsr, XmlWriteMode.WriteSchema)
                Dim frmCrystal As New Crystal.frmCrystal
                ' The viewer form is disposed right after its modal display; any failure in export
                ' or printing is reported in a message box and the cursor is still restored.
                frmCrystal.PrintEtat(nCodeEtat, Etat.Format.SansEntete, sLib, filterHote.WhereValueToText, hstEtat)
                frmCrystal.ShowDialog()
                frmCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        ' Restauration du curseur
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Same export and display sequence as cmdImprimer_Click, using the AvisRegule report code, the
    ''' Solde data and only a subtitle, with no host filter text or extra parameters.
    ''' </summary>
    Private Sub cmdImprimerAvisRegul_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerAvisRegul.Click
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim dstEtat As DataSet
        Dim hstEtat As Hashtable
        Dim nCodeEtat As Integer
        Dim sRepCsr As String = Variables.EditionDir & "\"
        dstEtat = Nothing
        Dim sLib As String = ""

        hstEtat = New Hashtable
        ' Same visible, sorted rows as the Solde printout.
        dstEtat = EditionSolde()
        nCodeEtat = Etat.Consommation.AvisRegule
        sLib = "Régularisation du compte " & cboAppli.Text

        sRepCsr &= nCodeEtat.ToString & ".xml"

        If dstEtat Is Nothing OrElse dstEtat.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & _
                                 ".MsgBoxAucuneDonnee"), Application.ProductName, _
                             MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If System.IO.File.Exists(sRepCsr) Then System.IO.File.Delete(sRepCsr)
                dstEtat.WriteXml(sRepCsr, XmlWriteMode.WriteSchema)
                Dim frmCrystal As New Crystal.frmCrystal
                frmCrystal.PrintEtat(nCodeEtat, Etat.Format.SansEntete, sLib)
                frmCrystal.ShowDialog()
                frmCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        ' Restauration du curseur
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

#End Region

#Region " Chargement de la feuille "

    ''' <summary>
    ''' Shows the amount boxes the chosen filter needs: none for Tous, both plus the "et" label for
    ''' Compris, only the first for the others.
    ''' </summary>
    Private Sub ModeControl()
        ' Réinitialisation des contrôles
        If cboFiltreSolde.Value = FiltreSolde.Tous Then
            txtFiltreSolde1.Visible = False
            lblTitreFiltreSolde2.Visible = False
            txtFiltreSolde2.Visible = False
        ElseIf cboFiltreSolde.Value = FiltreSolde.Compris Then
            txtFiltreSolde1.Visible = True
            lblTitreFiltreSolde2.Visible = True
            txtFiltreSolde2.Visible = True
        Else
            txtFiltreSolde1.Visible = True
            lblTitreFiltreSolde2.Visible = False
            txtFiltreSolde2.Visible = False
        End If

        ' Recomputed here because RowSelected on both Solde combos ends with ModeControl.
        cmdImprimerAvisRegul.Enabled = _
            (grdHote.Rows.VisibleRowCount > 0 AndAlso _
             optEdition.Value = "Solde" AndAlso _
             CInt(cboSoldeReliquat.Value) = SoldeReliquat.Reliquat)
    End Sub

    ''' <summary>
    ''' Returns a new DataSet with one table holding, for each row currently visible in grdHote, the
    ''' first row with the same Hote_Id from the bound table, then reorders it like the grid when
    ''' the grid has a sorted column.
    ''' </summary>
    Private Function EditionSolde() As DataSet
        ' Préparation des datasets et datatables
        Dim dstFinal As New DataSet
        Dim dtbRapport As DataTable
        Dim dtbCompta As DataTable
        Dim nHoteId As Integer
        Dim drwHote() As DataRow
        Dim sTri As String = ""
        Dim sSens As String = ""

        ' Clone copies only the structure; the grid's own table stays bound to grdHote, and a
        ' DataTable can belong to only one DataSet, so the export table must be a separate one.
        dtbCompta = CType(grdHote.DataSource, DataSet).Tables(0).Clone
        dtbRapport = CType(grdHote.DataSource, DataSet).Tables(0)

        Dim i As Integer
        ' Visible rows exclude those hidden by FiltreHote, so the export follows the on-screen
        ' filter.
        For i = 0 To grdHote.Rows.VisibleRowCount - 1 Step 1
            nHoteId = CInt(grdHote.Rows.GetRowAtVisibleIndex(i).Cells("Hote_Id").Value)
            drwHote = dtbRapport.Select("Hote_Id = " & nHoteId.ToString)
            ' A Hote_Id with no match is skipped; with duplicates only the first match is
            ' imported.
            If drwHote.Length > 0 Then dtbCompta.ImportRow(drwHote(0))
        Next

        ' Only the first sorted column is reproduced; its direction becomes "ASC" or "DESC".
        If grdHote.Bands(0).SortedColumns.Count > 0 Then
            If grdHote.Bands(0).SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                sSens = "DESC"
            Else
                sSens = "ASC"
            End If
            ' Display columns are mapped to the numeric ones so amounts sort as numbers, not text,
            ' with name and first name as tie breakers. Example: grid sorted descending on Solde
            ' gives "Solde_Num DESC ,Hote_Elenom, Hote_Elepre"; any unlisted column sorts by name
            ' in the grid direction.
            Select Case grdHote.Bands(0).SortedColumns(0).Key.ToLower()
                Case "hote_carte"
                    sTri = "Hote_Carte " & sSens & " ,Hote_Elenom, Hote_Elepre"
                Case "regime_lib"
                    sTri = "Regime_Lib " & sSens & " ,Hote_Elenom, Hote_Elepre"
                Case "hote_mode"
                    sTri = "Hote_Mode " & sSens & " ,Hote_Elenom, Hote_Elepre"
                Case "division_divcod"
                    sTri = "Division_Divcod " & sSens & " ,Hote_Elenom, Hote_Elepre"
                Case "tarif_num_tarif"
                    sTri = "Tarif_Num_Tarif " & sSens & " ,Hote_Elenom, Hote_Elepre"
                Case "solde"
                    sTri = "Solde_Num " & sSens & " ,Hote_Elenom, Hote_Elepre"
                Case "reste"
                    sTri = "Reste_Num " & sSens & " ,Hote_Elenom, Hote_Elepre"
                Case "nb"
                    sTri = "Nb " & sSens & " ,Hote_Elenom, Hote_Elepre"
                Case Else
                    sTri = "Hote_Elenom " & sSens & " ,Hote_Elepre"
            End Select
            ' Récupération des hôtes sélectionnés dans la grille
            drwHote = dtbCompta.Select("", sTri)
            ' Rows are imported in sorted order into a fresh clone because Select returns the rows
            ' in order without changing the table itself.
            Dim _dtbCompta As DataTable = dtbCompta.Clone
            For i = 0 To drwHote.Length - 1 Step 1
                _dtbCompta.ImportRow(drwHote(i))
            Next
            dstFinal.Tables.Add(_dtbCompta)
        Else
            ' Without a sorted column, the order is that of the visible grid rows.
            dstFinal.Tables.Add(dtbCompta)
        End If

        Return dstFinal

    End Function

    ''' <summary>
    ''' Adds conditions to the column filter of the chosen numeric column, only in the Solde view
    ''' and when a filter other than Tous is chosen; SelectSolde clears all filters first, so
    ''' conditions never pile up.
    ''' </summary>
    Private Sub FiltreHote()
        Dim filtre As Infragistics.Win.UltraWinGrid.ColumnFilter = Nothing
        Try
            If optEdition.Value = "Solde" AndAlso _
                   cboFiltreSolde.Value <> FiltreSolde.Tous Then
                ' Filtre de la grille
                Select Case CInt(cboSoldeReliquat.Value)
                    Case SoldeReliquat.Solde
                        ' For Solde mode, Solde_Num is preferred and Solde_Apres is used when the
                        ' grid has that column instead.
                        If grdHote.Bands(0).Columns.Exists("Solde_Num") Then
                            filtre = grdHote.Bands(0).ColumnFilters("Solde_Num")
                        ElseIf grdHote.Bands(0).Columns.Exists("Solde_Apres") Then
                            filtre = grdHote.Bands(0).ColumnFilters("Solde_Apres")
                        End If
                    Case SoldeReliquat.Reliquat
                        If grdHote.Bands(0).Columns.Exists("Reste_Num") Then _
                            filtre = grdHote.Bands(0).ColumnFilters("Reste_Num")
                End Select

                ' No matching column means no filtering at all.
                If filtre Is Nothing Then Exit Sub

                ' Typed amounts are scaled by 100 to the integer scale of the *_Num columns, e.g.
                ' 12.5 becomes 1250; an empty box counts as 0.
                Dim valeur1 As Integer = SiDbNull(txtFiltreSolde1.Value, RetourDbNull.Zero) * 100
                Dim valeur2 As Integer
                ' The second bound is read only when its box is shown, which ModeControl does for
                ' Compris alone; otherwise it stays 0 and is not used.
                If txtFiltreSolde2.Visible = True Then
                    valeur2 = SiDbNull(txtFiltreSolde2.Value, RetourDbNull.Zero) * 100
                End If

                Select Case CInt(cboFiltreSolde.Value)
                    Case FiltreSolde.Egal
                        filtre.FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, valeur1)
                    Case FiltreSolde.Superieur
                        filtre.FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThan, valeur1)
                    Case FiltreSolde.SuperieurEgal
                        filtre.FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThanOrEqualTo, valeur1)
                    Case FiltreSolde.Inferieur
                        filtre.FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThan, valeur1)
                    Case FiltreSolde.InferieurEgal
                        filtre.FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThanOrEqualTo, valeur1)
                    Case FiltreSolde.Different
                        filtre.FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.NotEquals, valeur1)
                    ' Range as two conditions on the same column, e.g. 5 and 10 keep values from
                    ' 500 to 1000 inclusive.
                    Case FiltreSolde.Compris
                        filtre.FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThanOrEqualTo, valeur1)
                        filtre.FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThanOrEqualTo, valeur2)
                End Select
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills both application combos from Variables.ListAppliTarif: cboAppliConso gets every entry,
    ''' cboAppli gets the same list without TSSelf, and each combo starts on its first item when it
    ''' has one.
    ''' </summary>
    Private Sub SelectListeAppli()
        Dim lstItemAppli As New Infragistics.Win.ValueList ' List_Appli_Tarif
        Dim ResMngAppli As New Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(Ressources.Ressources).Assembly)

        ' Vidage des combos
        cboAppli.Items.Clear()
        cboAppliConso.Items.Clear()

        ' Liste reduite des applications
        lstItemAppli = Variables.ListAppliTarif.Clone

        ' Affectation des sources aux combos
        VELRELIA.Global.Controls.RempliCombo(lstItemAppli.Clone, cboAppliConso)
        ' Filled before TSSelf is removed below, so the consumption combo keeps it.
        If cboAppliConso.Items.Count > 0 Then cboAppliConso.SelectedIndex = 0

        ' Affectation des sources aux combos pour la grille
        If lstItemAppli.FindByDataValue(Appli.TSSelf) IsNot Nothing Then _
            lstItemAppli.ValueListItems.Remove(lstItemAppli.FindByDataValue(Appli.TSSelf))
        ' TSSelf is removed only from the list handed to cboAppli, since the Solde view has no
        ' account query branch for it.
        VELRELIA.Global.Controls.RempliCombo(lstItemAppli.Clone, cboAppli)
        If cboAppli.Items.Count > 0 Then cboAppli.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Loads the accounts whose number starts with "4" and that are linked to at least one
    ''' establishment from Autorisation.GetListEtab, labelled "&lt;label&gt; - &lt;number&gt;" and
    ''' ordered by number.
    ''' </summary>
    Public Sub SelectListeCompte()
        ' Contruction de la requete pour la liste des comptes
        Dim sSQL As String
        sSQL = "SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib "
        sSQL &= "FROM TSC_Compte "
        sSQL &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        sSQL &= "  AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sSQL &= "              FROM TSC_CompteEtab "
        sSQL &= "              WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        sSQL &= "                AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sSQL &= "             ) "
        sSQL &= "ORDER BY Compte_Cpt_Affect "

        ' Initialisation du combo
        VELRELIA.Global.Controls.RempliCombo(sSQL, cboCompte, "Compte_Id", "Compte_Lib")
        ' Selecting the first row raises cboCompte_RowSelected, which clears the grid.
        If cboCompte.Rows.Count > 0 Then cboCompte.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Loads the host list only when the grid is empty, so changing the amount filter on loaded
    ''' rows just reapplies FiltreHote. Cancellation is checked after each step and resets the grid
    ''' through AnnulationSelectSolde; the normal path ends the update batch and calls
    ''' StopTraitement.
    ''' </summary>
    Private Sub SelectSolde()
        grdHote.BeginUpdate()

        ' Supression des filtres de la grille
        If grdHote.Bands(0).Columns.Count > 0 Then grdHote.Bands(0).ColumnFilters.ClearAllFilters()

        ' Reconstitution de la liste des hôtes si elle n'est pas produite
        If grdHote.Rows.Count = 0 Then SelectListeHote()
        ' SelectListeHote can stop early on cancel or database error, hence this check before
        ' filtering.
        If TraitementAnnule Then
            AnnulationSelectSolde()
            Exit Sub
        End If

        ' Filtre de la grille
        FiltreHote()
        If TraitementAnnule Then
            AnnulationSelectSolde()
            Exit Sub
        End If

        ' Fin de la selection
        grdHote.EndUpdate()
        StopTraitement()
    End Sub

    ''' <summary>
    ''' Resets to the "parameters changed" state: empty grid, Appliquer visible, both print buttons
    ''' disabled and no total.
    ''' </summary>
    Private Sub InitGridHote()
        grdHote.BeginUpdate()

        ' Vidange de la grille
        grdHote.Clear()

        grdHote.EndUpdate()

        ' Gestion des boutons
        cmdAppliquer.Visible = True
        cmdImprimer.Enabled = False
        cmdImprimerAvisRegul.Enabled = False

        ' Vidage du libellé total
        txtTotal.Text = ""
    End Sub

    ''' <summary>
    ''' Queries the hosts for the Solde view, binds them to grdHote and hands over to
    ''' ModifGridHoteSolde, which computes balances per row.
    ''' </summary>
    Private Sub SelectListeHote()
        Dim SQL As String
        Dim dstHote As DataSet


        ' Primo, une requete pour recuperer les hotes
        SQL = "SELECT DISTINCT Hote.Hote_Id, Hote_EleNom, Hote_ElePre, " & _
                    " HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erelcom, HoteInfos_Erecld," & _
                    "	TSF_Division.Division_Divcod, " & _
                    "	TSF_Regime.Regime_Lib, " & _
                    "	CASE Hote_Mode "
        ' Host modes are turned into display labels inside the query from rmMode, so the Hote_Mode
        ' column holds text and CalculSoldes must compare it with the same labels.
        SQL &= "		WHEN " & TypeHote.Defaut & " THEN '" & rmMode.GetString(TypeHote.Defaut) & "' "
        SQL &= "		WHEN " & TypeHote.Invite & " THEN '" & rmMode.GetString(TypeHote.Invite) & "' "
        SQL &= "		WHEN " & TypeHote.Invite_BD & " THEN '" & rmMode.GetString(TypeHote.Invite_BD) & "' "
        SQL &= "	END AS Hote_Mode, "
        ' Solde, Solde_Num, Nb, Reste and Reste_Num are empty or zero placeholders typed by the
        ' casts so the grid has cells for CalculSoldes to fill.
        SQL &= "	Hote_Carte, Hote_Elecom, Hote.Etab_Id, " & _
                    " TSC_Tarif.Tarif_Num_Tarif, " & _
                    " ''::varchar AS Solde, 0::Integer AS Solde_Num, " & _
                    " 0::Integer AS Nb, ''::varchar AS Reste, 0::Integer AS Reste_Num, " & _
                    " (SELECT  TSC_CptAffect.Compte_id " & _
                    " FROM TSC_CptAffect" & _
                    "   INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id "
        ' The Compte_Id subquery picks the account assigned in the host's establishment to the
        ' chosen application, for the kind of host given by Hote_Elecom, with a number starting
        ' with "4".
        SQL &= " WHERE ("
        SQL &= "   CASE Hote.Hote_Elecom "
        Select Case cboAppli.Value
            Case Appli.TSCantine
                SQL &= " WHEN " & TypeHote.Defaut & " THEN CptAffect_Application = " & CompteApplication.HoteCantine
                SQL &= " WHEN " & TypeHote.Invite & " THEN CptAffect_Application = " & CompteApplication.InviteCantine
                SQL &= " WHEN " & TypeHote.Invite_BD & " THEN CptAffect_Application = " & CompteApplication.InviteBDCantine
            Case Appli.TSPhoto
                SQL &= " WHEN " & TypeHote.Defaut & " THEN CptAffect_Application = " & CompteApplication.HotePhoto
                SQL &= " WHEN " & TypeHote.Invite & " THEN CptAffect_Application = " & CompteApplication.InvitePhoto
                SQL &= " WHEN " & TypeHote.Invite_BD & " THEN CptAffect_Application = " & CompteApplication.InviteBDPhoto
            Case Appli.TSTarif
                SQL &= " WHEN " & TypeHote.Defaut & " THEN CptAffect_Application = " & CompteApplication.HotesTarifs
                SQL &= " WHEN " & TypeHote.Invite & " THEN CptAffect_Application = " & CompteApplication.InvitesTarifs
                SQL &= " WHEN " & TypeHote.Invite_BD & " THEN CptAffect_Application = " & CompteApplication.InvitesBDTarifs
        End Select
        SQL &= " END  ) "
        SQL &= " AND Compte_Cpt_Affect LIKE '4%' "
        SQL &= " AND TSC_CptAffect.Etab_Id = Hote.Etab_id ) As Compte_Id "
        SQL &= "FROM TSF_Hote As Hote"
        SQL &= "	LEFT JOIN TSF_Regime ON Hote.Regime_Id = TSF_Regime.Regime_Id " & _
                "	LEFT JOIN TSF_Division ON Hote.Division_Id = TSF_Division.Division_Id " & _
                "	INNER JOIN TSF_HoteInfos ON Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id " & _
                "	LEFT JOIN TSC_HoteTarif ON Hote.Hote_Id = TSC_HoteTarif.Hote_Id" & _
                "	LEFT JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
        ' Keeps hosts with a tariff for the chosen application; for the canteen, guests are kept
        ' even without one, and CalculSoldes later drops those with a zero balance.
        SQL &= "WHERE (TSC_Tarif.Appli_Id = " & cboAppli.Value
        ' Si tous les comptes sont concernés
        If cboAppli.Value = Appli.TSCantine Then _
            SQL &= " OR Hote.Hote_Mode = " & TypeHote.Invite
        SQL &= " ) "

        ' Without a saved host filter: no deleted, hidden or blocked hosts, Invite_BD hosts only
        ' when UseStagiaire is on, hosts of outgoing divisions only when bVisuDivisionSortante is
        ' set, and only authorised establishments.
        If filterHote.Checked = False Then
            SQL &= "AND Hote_Supprime = False "
            SQL &= "AND Hote_Cache = False "
            SQL &= "AND Hote_Fiche_Bloque = False "
            If CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) = False Then
                SQL &= "AND Hote_Elecom <> " & TypeHote.Invite_BD & " "
            End If
            If CBool(Variables.ConfigTS.Value("bVisuDivisionSortante", False)) = False Then
                SQL &= "AND ((Hote.Division_Id IS NOT Null "
                SQL &= "	AND TSF_Division.Division_Sortante = False) "
                SQL &= "	OR Hote.Division_Id IS Null) "
            End If
            SQL &= "	AND Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            ' The saved filter is written against TSF_Hote, but this query aliases the table as
            ' Hote, so its Hote_Id clause is renamed to the alias.
            Dim sWhereValue As String = filterHote.WhereValue
            sWhereValue = sWhereValue.Replace("AND TSF_Hote.Hote_Id IN (", _
                "AND Hote.Hote_Id IN (")
            SQL &= sWhereValue & " "
        End If

        SQL &= "ORDER BY Hote_EleNom, Hote_ElePre "
        dstHote = New DataSet
        ' On a database error the grid stays empty and the caller goes on with filtering and
        ' StopTraitement.
        If Variables.BDD.ExecuteSelect(SQL, "Liste", dstHote) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Cancellation during the query skips binding, leaving the grid empty for SelectSolde to
        ' reset.
        If TraitementAnnule Then
            Exit Sub
        End If

        ' Affectation du dataset a la grille
        grdHote.DataSource = dstHote
        ' ModifGridHoteSolde needs the band columns that only exist after DataBind.
        grdHote.DataBind()

        ' Modification de la grille avec le datset reçu
        ModifGridHoteSolde()
    End Sub

    ''' <summary>
    ''' Builds the filter combo from FiltreSolde, one row per value in value order with its numeric
    ''' code and a label read from the FiltreSolde resources by that code, so row 0 is Tous.
    ''' </summary>
    Public Sub SelectListeFiltreSolde()
        Dim nCritere As Integer
        Dim lstCritere As New ArrayList
        Dim ResMngCritere As New Resources.ResourceManager("VELRELIA.Ressources.FiltreSolde", GetType(Ressources.Ressources).Assembly)

        For Each nCritere In [Enum].GetValues(GetType(frmConsommation.FiltreSolde))
            Dim objCritere As New Item
            objCritere.Code = CStr(nCritere)
            objCritere.Libelle = CStr(ResMngCritere.GetObject(CStr(nCritere)))
            lstCritere.Add(objCritere)
        Next
        VELRELIA.Global.Controls.RempliCombo(lstCritere, cboFiltreSolde)
        cboFiltreSolde.Rows(0).Selected = True
        ' Attached after row 0 is selected so the initial selection does not run SelectSolde or
        ' ModeControl.
        AddHandler cboFiltreSolde.RowSelected, AddressOf cboFiltreSolde_RowSelected
    End Sub

    ''' <summary>
    ''' Builds the Solde/Reliquat combo from SoldeReliquat; labels are the enum member names, codes
    ''' are their numbers.
    ''' </summary>
    Public Sub SelectListeSoldeReliquat()
        Dim nCritere As Integer
        Dim lstCritere As New ArrayList
        Dim ResMngCritere As New Resources.ResourceManager("VELRELIA.Ressources.SoldeReliquat", GetType(Ressources.Ressources).Assembly)

        For Each nCritere In [Enum].GetValues(GetType(frmConsommation.SoldeReliquat))
            Dim objCritere As New Item
            objCritere.Code = CStr(nCritere)
            objCritere.Libelle = [Enum].GetName(GetType(frmConsommation.SoldeReliquat), nCritere)
            lstCritere.Add(objCritere)
        Next
        VELRELIA.Global.Controls.RempliCombo(lstCritere, cboSoldeReliquat)
        cboSoldeReliquat.Rows(0).Selected = True
        ' Same late wiring as the filter combo, for the same reason.
        AddHandler cboSoldeReliquat.RowSelected, AddressOf cboSoldeReliquat_RowSelected
    End Sub

    ''' <summary>
    ''' Sets captions from rmLibelle, hides technical columns, right-aligns numbers, shows the
    ''' progress bar, then computes balances.
    ''' </summary>
    Private Sub ModifGridHoteSolde()
        ' Modification des colonnes de la grille
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        band = grdHote.Bands(0)
        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each column In band.Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
        Next

        ' These columns are still used by CalculSoldes, FiltreHote and EditionSolde, so they are
        ' hidden rather than removed.
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("Etab_Id").Hidden = True
        band.Columns("Solde_Num").Hidden = True
        band.Columns("Reste_Num").Hidden = True
        band.Columns("HoteInfos_Erenom").Hidden = True
        band.Columns("HoteInfos_Erepre").Hidden = True
        band.Columns("HoteInfos_Ereadr1").Hidden = True
        band.Columns("HoteInfos_Ereadr2").Hidden = True
        band.Columns("HoteInfos_Erelcom").Hidden = True
        band.Columns("HoteInfos_Erecld").Hidden = True
        band.Columns("Compte_Id").Hidden = True

        band.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Nb").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Reste").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Tarif_Num_Tarif").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Row selectors are turned off for the grid.
        grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        ' Barre de progression
        grdHote.ProgressBar.Visible = True
        ' The progress bar is made visible here, and CalculSoldes hides it when done.
        CalculSoldes()
    End Sub

    ''' <summary>
    ''' For each row, fills Solde and Solde_Num from GetSoldeCompte, then Nb and Reste/Reste_Num
    ''' from the counter call for the chosen application, while summing Solde_Num into the total.
    ''' Afterwards, for the canteen, guests with a zero balance are removed, and pending cell edits
    ''' are committed with UpdateData.
    ''' </summary>
    Private Sub CalculSoldes()
        ' Declaration
        Dim nOldPercent As Decimal
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(0)
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim nSommeSoldes As Integer = 0
        Dim nCompteId As Integer
        Dim nSoldeNum As Integer
        Dim nResteNum As Integer
        Dim i As Integer

        ' Initiallaisation
        nOldPercent = 0

        ' Calcul des soldes
        For Each row In grdHote.Rows
            ' An application outside these three branches leaves the placeholder cells as loaded.
            Select Case cboAppli.Value
                Case Appli.TSCantine
                    ' Recuperation des soldes et des nb de déjeuners
                    nCompteId = CInt(row.Cells("Compte_Id").Value)
                    ' Balance of the host on the account found by the query subquery.
                    nSoldeNum = GetSoldeCompte(nCompteId, CInt(row.Cells("Hote_Id").Value))
                    row.Cells("Solde").Value = AmountToDecimal(nSoldeNum)
                    row.Cells("Solde_Num").Value = nSoldeNum
                    ' The current balance is passed in, and nResteNum, as left by this call, is
                    ' what goes to Reste.
                    row.Cells("Nb").Value = GetNbRepas(CInt(row.Cells("Hote_Id").Value), _
                                                       CType(row.Cells("Hote_Elecom").Value, TypeHote), _
                                                       Appli.TSCantine, Usage.Consommation, 1, _
                                                       nResteNum, nSoldeNum)

                    ' Reste shows the formatted amount and Reste_Num keeps the integer used by the
                    ' Reliquat filter and by sorting.
                    row.Cells("Reste").Value = AmountToDecimal(nResteNum)
                    row.Cells("Reste_Num").Value = nResteNum

                Case Appli.TSPhoto
                    nCompteId = CInt(row.Cells("Compte_Id").Value)
                    nSoldeNum = GetSoldeCompte(nCompteId, CInt(row.Cells("Hote_Id").Value))
                    row.Cells("Solde").Value = AmountToDecimal(nSoldeNum)
                    row.Cells("Solde_Num").Value = nSoldeNum
                    ' The Nb header is reset on every row; for the canteen it keeps the caption
                    ' set in ModifGridHoteSolde.
                    band.Columns("Nb").Header.Caption = rmLibelle.GetString(Me.Name & _
                        ".nb_photocopie")
                    row.Cells("Nb").Value = GetNbPhotocop(CInt(row.Cells("Hote_Id").Value), _
                                                          CType(row.Cells("Hote_Elecom").Value, TypeHote), _
                                                          Usage.Photocop, 1, nResteNum, nSoldeNum)

                    row.Cells("Reste").Value = AmountToDecimal(nResteNum)
                    row.Cells("Reste_Num").Value = nResteNum


                Case Appli.TSTarif
                    ' Récuperation des soldes et des nb de forfaits
                    nCompteId = CInt(row.Cells("Compte_Id").Value)
                    nSoldeNum = GetSoldeCompte(nCompteId, CInt(row.Cells("Hote_Id").Value))
                    row.Cells("Solde").Value = AmountToDecimal(nSoldeNum)
                    row.Cells("Solde_Num").Value = nSoldeNum

                    ' Reset for each row, so a host whose call leaves it unchanged shows a
                    ' remainder of 0.
                    Dim nCreditValide As Integer = 0
                    band.Columns("Nb").Header.Caption = rmLibelle.GetString(Me.Name & _
                        ".nb_point")
                    row.Cells("Nb").Value = GetNbRepas(CInt(row.Cells("Hote_Id").Value), _
                                                        CType(row.Cells("Hote_Elecom").Value, TypeHote), _
                                                       Appli.TSTarif, Usage.Consommation, 1, _
                                                       nCreditValide, nSoldeNum)
                    row.Cells("Reste").Value = AmountToDecimal(nCreditValide)
                    row.Cells("Reste_Num").Value = nCreditValide
            End Select

            ' Solde_Num holds the raw integer, so the total is formatted once at the end.
            If IsNumeric(row.Cells("Solde_Num").Value) Then
                nSommeSoldes += row.Cells("Solde_Num").Value
            End If

            If TraitementAnnule Then Exit For
            ' Each row adds 100 / row count, e.g. 8 rows add 12.5 each: label "12.5%", position
            ' CInt(12.5) = 12, then 25, 37.5 shown as 38.
            nOldPercent += (100 / grdHote.Rows.Count)
            grdHote.ProgressBar.Position = CInt(nOldPercent)
            grdHote.ProgressBar.LabelMessage = nOldPercent.ToString("0.0") & "%"
        Next

        If Not TraitementAnnule Then
            ' Reached only without cancellation; guests came in through the canteen OR clause of
            ' the query.
            If cboAppli.Value = Appli.TSCantine Then
                ' Suppression des lignes des hotes non concernés
                For i = grdHote.Rows.Count - 1 To 0 Step -1
                    ' Walks backwards so deleting a row does not shift the rows still to check;
                    ' Delete(False) skips the confirmation prompt, and the total is unchanged
                    ' since these rows hold 0.
                    If grdHote.Rows(i).Cells("Hote_Mode").Value = rmMode.GetString(TypeHote.Invite) AndAlso _
                        IsNumeric(grdHote.Rows(i).Cells("Solde_Num").Value) AndAlso _
                        grdHote.Rows(i).Cells("Solde_Num").Value = 0 Then
                        ' Suppression des invités non concernés (solde=0) 
                        grdHote.Rows(i).Delete(False)
                    End If
                Next
            End If
            ' Set only when the loop ran to the end.
            txtTotal.Text = AmountToDecimal(nSommeSoldes)
        End If

        grdHote.ProgressBar.Visible = False

        ' Writes the computed cell values back to the bound DataSet, which EditionSolde reads.
        grdHote.UpdateData()
    End Sub

    ''' <summary>
    ''' Sums credits and debits from the journal of the selected account over the movement period
    ''' per host, binds the result, then ModifGridHoteMouvement adds opening and closing balances.
    ''' Print is enabled only after a completed load.
    ''' </summary>
    Private Sub SelectMouvement()
        Dim SQL As String
        Dim dstMouvement As DataSet

        ' Primo, une requete pour recuperer les hotes et
        ' leur mouvements durant la periode
        SQL = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, " & _
             "	TSF_Division.Division_Divcod, " & _
             "	TSF_Regime.Regime_Lib, " & _
             "	CASE TSF_Hote.Hote_Mode "
        SQL &= "		WHEN " & TypeHote.Defaut & " THEN '" & rmMode.GetString(TypeHote.Defaut) & "' "
        SQL &= "		WHEN " & TypeHote.Invite & " THEN '" & rmMode.GetString(TypeHote.Invite) & "' "
        SQL &= "		WHEN " & TypeHote.Invite_BD & " THEN '" & rmMode.GetString(TypeHote.Invite_BD) & "' "
        SQL &= "	END AS Hote_Mode, "
        SQL &= "	TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom, TSF_Hote.Etab_Id, " & _
            "	''::varchar AS Solde_Avant, SUM(Journal_Mnt_Credit)::varchar AS Credit, SUM(Journal_Mnt_Debit)::varchar AS Debit, ''::varchar AS Solde_Apres "
        SQL &= "FROM TSC_Journal "
        SQL &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id " & _
            "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id " & _
            "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' Only journal lines of the account chosen in cboCompte.
        SQL &= "WHERE TSC_Journal.Compte_Id = " & cboCompte.Value & " "

        ' Half-open range: from the start date up to midnight of the day after the end date, so
        ' every time on the end day is included.
        SQL &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(periodeMouvement.DateDebut.ToShortDateString) & " "
        SQL &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(periodeMouvement.DateFin.AddDays(1).ToShortDateString) & " "
        If filterHote.Checked = False Then
            SQL &= "AND TSF_Hote.Hote_Supprime = False "
            SQL &= "AND TSF_Hote.Hote_Cache = False "
            SQL &= "AND TSF_Hote.Hote_Fiche_Bloque = False "
            If CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) = False Then
                SQL &= "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Invite_BD & " "
            End If
            If CBool(Variables.ConfigTS.Value("bVisuDivisionSortante", False)) = False Then
                SQL &= "AND ((TSF_Hote.Division_Id IS NOT Null "
                SQL &= "	AND TSF_Division.Division_Sortante = False) "
                SQL &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
            SQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            ' The saved filter is used unchanged here because this query names TSF_Hote without an
            ' alias.
            SQL &= filterHote.WhereValue & " "
        End If

        ' Grouping per host makes the SUM columns the totals of that host over the period.
        SQL &= "GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, " & _
             "	TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, Hote_Mode, " & _
             "	TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom, TSF_Hote.Etab_Id "

        SQL &= " ORDER BY Hote_EleNom, Hote_ElePre "
        dstMouvement = New DataSet
        If Variables.BDD.ExecuteSelect(SQL, "Liste", dstMouvement) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Cancellation is checked before binding and again after formatting; each time the
            ' grid is reset and StopTraitement is not reached.
            If TraitementAnnule Then
                AnnulationSelectSolde()
                Exit Sub
            End If

            grdHote.BeginUpdate()

            ' Affectation du dataset a la grille
            grdHote.DataSource = dstMouvement
            grdHote.DataBind()

            ' Modification de la grille avec le datset reçu
            ModifGridHoteMouvement()

            If TraitementAnnule Then
                AnnulationSelectSolde()
                Exit Sub
            End If

            grdHote.EndUpdate()

            ' Gestion des boutons
            cmdImprimer.Enabled = True
        End If

        StopTraitement()
    End Sub

    ''' <summary>
    ''' Captions the columns with two header lines, then for each row computes the closing balance
    ''' from the opening balance at the period start plus credits minus debits, formatting every
    ''' amount cell, and sums credits minus debits into the total.
    ''' </summary>
    Private Sub ModifGridHoteMouvement()
        ' Modification des colonnes de la grille
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(0)
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn

        ' Two header lines give room for the period date added under each balance caption below.
        band.ColHeaderLines = 2
        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        For Each column In band.Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
        Next
        ' Affectation en dur des libellés des colonnes Solde Avant et Solde Après
        band.Columns("solde_avant").Header.Caption = String.Format("{0}{1}{2}", rmLibelle.GetString(Me.Name & _
            ".solde_avant"), vbCrLf, periodeMouvement.DateDebut.ToString("d"))
        band.Columns("solde_apres").Header.Caption = String.Format("{0}{1}{2}", rmLibelle.GetString(Me.Name & _
            ".solde_apres"), vbCrLf, periodeMouvement.DateFin.ToString("d"))

        ' Only identifiers and technical columns are hidden; all amounts stay visible.
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("Etab_Id").Hidden = True
        band.Columns("Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Solde_Avant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Solde_Apres").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        ' Barre de pourcentage
        grdHote.ProgressBar.Visible = True

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim nOldPercent As Decimal
        Dim nSolde As Integer


        ' Solde initiale
        Dim nTotalSolde As Integer = 0

        ' Initiallaisation
        nOldPercent = 0

        ' No row is added or removed here, so the percentage steps stay constant.
        For Each row In grdHote.Rows
            ' Balance of the selected account for this host as of the period start date.
            nSolde = GetSoldeCompte(CInt(cboCompte.Value), CInt(row.Cells("Hote_Id").Value), _
                                     CDate(periodeMouvement.DateDebut.ToString))
            row.Cells("Solde_Avant").Value = AmountToDecimal(nSolde)

            ' Debit and credit arrive as text from the query; the raw value is added to the
            ' running figures before the cell is replaced by its formatted amount. Example:
            ' opening 5000, debit 1200, credit 3000 give a closing 6800.
            If IsNumeric(row.Cells("Debit").Value) Then
                nSolde -= row.Cells("Debit").Value
                nTotalSolde -= row.Cells("Debit").Value
                row.Cells("Debit").Value = AmountToDecimal(row.Cells("Debit").Value)
            End If
            If IsNumeric(row.Cells("Credit").Value) Then
                nSolde += row.Cells("Credit").Value
                nTotalSolde += row.Cells("Credit").Value
                row.Cells("Credit").Value = AmountToDecimal(row.Cells("Credit").Value)
            End If
            ' An empty Debit or Credit leaves the balance unchanged, so closing equals opening.
            row.Cells("Solde_Apres").Value = AmountToDecimal(nSolde)

            ' Leaves at once on cancel; SelectMouvement then resets the grid and hides the bar.
            If TraitementAnnule Then
                Exit Sub
            End If
            nOldPercent += (100 / grdHote.Rows.Count)
            grdHote.ProgressBar.Position = CInt(nOldPercent)
            grdHote.ProgressBar.LabelMessage = nOldPercent.ToString("0.0") & "%"
        Next

        ' The total is the net movement of all hosts (credits minus debits), not the sum of
        ' closing balances.
        txtTotal.Text = AmountToDecimal(nTotalSolde)

        grdHote.ProgressBar.Visible = False

        grdHote.UpdateData()
    End Sub

    ''' <summary>
    ''' Sums journal debits per host for the act of the chosen consumption application over the
    ''' period, binds the result and lets ModifGridHoteConsommation format it and apply the host
    ''' filter. Any error during that formatting leaves an unbound, empty grid.
    ''' </summary>
    Private Sub SelectConsommation()
        Dim SQL As String
        Dim dstConsommation As DataSet

        ' Primo, une requete pour recuperer les hotes et leur consommations durant la periode
        SQL = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, " & _
             "	TSF_Division.Division_Divcod, " & _
             "	TSF_Regime.Regime_Lib, " & _
             "	CASE TSF_Hote.Hote_Mode "
        SQL &= "		WHEN " & TypeHote.Defaut & " THEN '" & rmMode.GetString(TypeHote.Defaut) & "' "
        SQL &= "		WHEN " & TypeHote.Invite & " THEN '" & rmMode.GetString(TypeHote.Invite) & "' "
        SQL &= "		WHEN " & TypeHote.Invite_BD & " THEN '" & rmMode.GetString(TypeHote.Invite_BD) & "' "
        SQL &= "	END AS Hote_Mode, "
        SQL &= "	TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom, TSF_Hote.Etab_Id, " & _
               "	SUM(Journal_Mnt_Debit)::varchar AS Consommation "
        SQL &= "FROM TSC_Journal "
        SQL &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id " & _
            "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id " & _
            "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' Data.GetActe turns the chosen application into the journal act to select.
        SQL &= "WHERE TSC_Journal.Journal_Acte = " & Data.GetActe(cboAppliConso.Value) & " "

        SQL &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(periodeConsommation.DateDebut.ToShortDateString) & " "
        SQL &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(periodeConsommation.DateFin.AddDays(1).ToShortDateString) & " "
        ' Lines without a debit are left out so every group sums at least one amount.
        SQL &= "   AND TSC_Journal.Journal_Mnt_Debit IS NOT NULL "

        ' No deleted, hidden or division conditions here; the saved host filter is applied
        ' afterwards on the loaded rows.
        If CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) = False Then
            SQL &= "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Invite_BD & " "
        End If
        SQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        SQL &= "GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, " & _
             "	TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, Hote_Mode, " & _
             "	TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom, TSF_Hote.Etab_Id "

        SQL &= " ORDER BY Hote_EleNom, Hote_ElePre "
        dstConsommation = New DataSet
        If Variables.BDD.ExecuteSelect(SQL, "Liste", dstConsommation) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If TraitementAnnule Then
                AnnulationSelectSolde()
                Exit Sub
            End If

            grdHote.BeginUpdate()

            ' Affectation du dataset a la grille
            grdHote.DataSource = dstConsommation
            grdHote.DataBind()

            ' Modification de la grille avec le datset reçu
            Try
                ' The exception thrown on a filter query failure lands here and empties the grid.
                ModifGridHoteConsommation()
            Catch ex As Exception
                grdHote.DataSource = Nothing
                grdHote.DataBind()
            End Try

            If TraitementAnnule Then
                AnnulationSelectSolde()
                Exit Sub
            End If

            grdHote.EndUpdate()

            ' Gestion des boutons
            cmdImprimer.Enabled = True
        End If

        StopTraitement()
    End Sub

    ''' <summary>
    ''' Captions and aligns the columns; when the host filter is on, runs its subquery and deletes
    ''' rows of hosts outside it; sums the remaining consumptions into the total, formatting each
    ''' amount.
    ''' </summary>
    Private Sub ModifGridHoteConsommation()
        ' Modification des colonnes de la grille
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(0)
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        For Each column In band.Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
        Next
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("Etab_Id").Hidden = True
        band.Columns("Consommation").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        ' Barre de pourcentage
        grdHote.ProgressBar.Visible = True

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim nOldPercent As Decimal

        Dim nRows As Integer
        Dim nBoucleRow As Integer = 0
        Dim sHotesDuFiltre As String = ""


        ' Récuperation du total
        Dim nTotalConso As Integer = 0

        ' Initiallaisation de la barre de progression
        nOldPercent = 0

        ' Suppression des non concernés par le filtre
        nRows = grdHote.Rows.Count
        ' The subquery is taken from the saved clause starting at "SELECT", with surrounding
        ' parentheses trimmed, and must return a Hote_Id column.
        If filterHote.Checked Then
            ' Récupération des hôtes du filtre
            Dim _dstHotesFiltre As DataSet = New DataSet
            ' On failure the message is shown and the exception makes SelectConsommation clear the
            ' grid.
            If Variables.BDD.ExecuteSelect(filterHote.WhereValue.Substring(filterHote.WhereValue.IndexOf("SELECT")).Trim.TrimEnd(")"c).TrimStart("("c), _
            "HotesDuFiltre", _
            _dstHotesFiltre) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                                      MessageBoxButtons.OK, MessageBoxIcon.Error)
                Throw New Exception
            Else
                For Each drHote As DataRow In _dstHotesFiltre.Tables("HotesDuFiltre").Rows
                    ' Each id is wrapped in asterisks so matching is exact: "*12*" is not found in
                    ' "*112*".
                    sHotesDuFiltre &= "*" & drHote.Item("Hote_Id") & "*"
                Next
            End If
        End If
        ' Calcule du total des consommations= addition des consommmations
        For nBoucleRow = nRows - 1 To 0 Step -1
            ' Walks backwards because rows outside the filter are deleted during the loop.
            row = grdHote.Rows(nBoucleRow)
            ' With the filter off, every row is kept and summed.
            If Not filterHote.Checked OrElse sHotesDuFiltre.Contains("*" & row.Cells("Hote_Id").Value & "*") Then
                If IsNumeric(row.Cells("Consommation").Value) Then
                    nTotalConso += row.Cells("Consommation").Value 'total global
                    row.Cells("Consommation").Value = AmountToDecimal(row.Cells("Consommation").Value)
                End If
            Else
                ' Deleted rows are not summed, so the total covers only hosts of the filter.
                grdHote.Rows(nBoucleRow).Delete(False)
            End If
            ' Incrémentation de la barre de progression
            If TraitementAnnule Then Exit Sub

            ' Uses the row count taken before any deletion, so the bar still ends at 100%.
            nOldPercent += (100 / nRows)
            grdHote.ProgressBar.Position = CInt(nOldPercent)
            grdHote.ProgressBar.LabelMessage = nOldPercent.ToString("0.0") & "%"
        Next

        txtTotal.Text = AmountToDecimal(nTotalConso)

        grdHote.ProgressBar.Visible = False

        grdHote.UpdateData()
    End Sub

    ''' <summary>
    ''' Shared cancel path of all three views: clears the grid, restores the buttons and hides the
    ''' progress bar left on by the formatting routines.
    ''' </summary>
    Private Sub AnnulationSelectSolde()
        InitGridHote()
        grdHote.ProgressBar.Visible = False
    End Sub

    ''' <summary>
    ''' The form stays hidden while the combos and periods are filled, and both print buttons start
    ''' disabled.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        'Initialisation
        Me.Visible = False
        cmdImprimer.Enabled = False
        cmdImprimerAvisRegul.Enabled = False

        ' Fills the application combos before the periods and accounts are set up.
        SelectListeAppli()

        ' Both periods start on the current month.
        periodeMouvement.InitPeriode(ControlsLook.TS_Periode.InitDate.MoisCourant)
        periodeConsommation.InitPeriode(ControlsLook.TS_Periode.InitDate.MoisCourant)
        SelectListeCompte()
        ' The two Solde combos are filled last, and each attaches its RowSelected handler only
        ' after selecting its first row.
        SelectListeFiltreSolde()
        SelectListeSoldeReliquat()

        ' The host filter is saved in a file under FilterDir named after the Consommation menu
        ' entry.
        filterHote.Fichier = Variables.FilterDir & "\" & TSCompta_Menu.Consommation
        Me.Visible = True
        Me.Focus()
    End Sub


#End Region

End Class
