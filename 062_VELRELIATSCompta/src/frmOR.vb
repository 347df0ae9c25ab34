' Produces receipt orders for an establishment. The Edition tab sums the journal credits of the
' open months per host and tariff, prints a draft, and runs the definitive monthly closure, which
' numbers and prints the orders. The Historique tab lists past orders, shows their detail,
' reprints duplicates and deletes closures. Each tab's Tag marks it as loaded, and ResetTab clears
' these flags so the other tab reloads when it is next shown. The datesBFM map is refreshed by
' SelectListeMois and ChargeTabPageHistorique, and the delete path reads it. The edition grid must
' be filled by Apply before the print and closure buttons are enabled.
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Passe
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Shared
Imports VELRELIA.Crystal
Imports VELRELIA.Global.Data
Imports VELRELIA.Global.Journal
Imports System.Text
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion.Convert

Public Class frmOR
    Inherits FormTS

    ''' <summary>
    ''' Set True by the AnnuleTraitement event and set back to False just before a closure is
    ''' started.
    ''' </summary>
    Public resetTraitement As Boolean

    Dim rmMessage As ResourceManager = New ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Global.VELRELIA.Ressources.Ressources).Assembly)
    Dim rmTypeHote As ResourceManager = New ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Global.VELRELIA.Ressources.Ressources).Assembly)
    Dim rmLibelle As ResourceManager = New ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Global.VELRELIA.Ressources.Ressources).Assembly)
    Private sEtabRib_Num_Tresor As String
    ''' <summary>
    ''' Declared WithEvents so SaveRTF reaches fEditeurRTF_SaveRTF. The instance is replaced on each
    ''' tab load and each SelectVisaOR, preloaded with the stored visa of the establishment.
    ''' </summary>
    Private WithEvents fEditeurRTF As frmEditeurRTF
    ''' <summary>
    ''' Last closure date keyed by Etab_Id, as the lookups with Etab_Id cells show. Indexing it with
    ''' an establishment that has no entry throws, so it must be refreshed before a delete.
    ''' </summary>
    Private datesBFM As Dictionary(Of Integer, Date)

    ''' <summary>
    ''' Chooses the report header, the data source and the visa text used by ImprimeOR.
    ''' </summary>
    Private Enum EditionOr
        Brouillard
        Definitive
        Duplicata
    End Enum

#Region " Evènements liés à la feuille "

    ''' <summary>
    ''' Raised when the running closure is cancelled.
    ''' </summary>
    Private Sub frmOR_AnnuleTraitement() Handles Me.AnnuleTraitement
        resetTraitement = True
    End Sub
    Private Sub frmOR_Ferme() Handles Me.Ferme
        Me.Close()
    End Sub

    ''' <summary>
    ''' The edition grid is cleared first, so the print and closure buttons start disabled until
    ''' Apply is clicked.
    ''' </summary>
    Private Sub frmOR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitGridEditionOR()
        AddHandler tabOR.SelectedTabChanged, AddressOf tabOR_SelectedTabChanged
        AddHandler cboEtab.RowSelected, AddressOf cboEtab_RowSelected
        AddHandler cboMois.ValueChanged, AddressOf cboMois_ValueChanged
    End Sub

    Private Sub tabOR_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' Loads a tab only when its Tag is not yet True. A tab that is already loaded keeps its
        ' data until ResetTab or Actualiser.
        If tabOR.SelectedTab.Tag Is Nothing Or tabOR.SelectedTab.Tag = False Then
            ChargeTabOR()
        End If
    End Sub

    Private Sub dtFin_ValueChanged()
        InitGridEditionOR()
    End Sub

    ''' <summary>
    ''' A new establishment invalidates the grid, rebuilds its own list of open months and resets
    ''' the earliest selectable day to the first of the current month.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        If cboEtab.SelectedRow IsNot Nothing Then
            InitGridEditionOR()
            SelectListeMois()
            tsPeriode.DateMin = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0)
        End If
    End Sub

    Private Sub cboMois_ValueChanged(sender As Object, e As EventArgs)
        ' The period picker appears only for the current month, where a sub-range of days can be
        ' shown. Its visibility also blocks the definitive closure in cmdAppliquer_Click.
        tsPeriode.Visible = CDate(cboMois.Value).Month = Date.Today.Month _
                            AndAlso CDate(cboMois.Value).Year = Date.Today.Year

        InitGridEditionOR()
    End Sub

#End Region

#Region " Boutons "

    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' Loads the grid, then hides Apply until the grid is cleared again. Printing requires at
        ' least one row, and the closure requires read-write rights on a month other than the
        ' current one.
        SelectEditionOR()
        cmdAppliquer.Visible = False
        cmdImprimer.Enabled = grdEditionOR.DataSource IsNot Nothing AndAlso CType(grdEditionOR.DataSource, DataTable).Rows.Count > 0

        cmdEditionDefinitive.Enabled = Autorisation.TypeAcces(Droit.Journal_Ordre_De_Recettes) = TypeAcces.ReadWrite _
                                       AndAlso Not tsPeriode.Visible
    End Sub

    ''' <summary>
    ''' Any clearing of the grid, whatever the filter change, brings Apply back so the data must be
    ''' reloaded.
    ''' </summary>
    Private Sub grdEditionOR_Cleared() Handles grdEditionOR.Cleared
        cmdAppliquer.Visible = True
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ImprimeOR(EditionOr.Brouillard)
    End Sub

    Private Sub cmdEditionDefinitive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionDefinitive.Click
        ' Month items are stored newest first (index 0 is the current month), so walking from the
        ' last index down to the selected one lists every open month, oldest first. Example: 4
        ' items with index 1 selected gives indexes 3, 2 and 1, so 3 months are closed, each using
        ' its own order number.
        Dim listDateMois As New List(Of Date)

        For i = cboMois.Items.Count - 1 To cboMois.SelectedIndex Step -1
            listDateMois.Add(CDate(cboMois.Items(i).DataValue))
        Next

        ' The number range starting at the spinner value must be free for that many months; the
        ' user may accept a proposed replacement number.
        If Not IsNumOrNormal(listDateMois.Count) Then Exit Sub
        If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxValidOR").Replace("[MOIS]", cboMois.Text), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub
        Dim params As New Journal.DetailCloture(listDateMois, CInt(cboEtab.Value), Me, "")
        params.NumOr = CInt(spnNumOR.Value())
        ' A refusal with an empty Error is silent.
        If Not Journal.IsCloturePossible(params) Then
            If params.Error.Length > 0 Then
                MessageBox.Show(params.Error, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        End If

        resetTraitement = False
        ' Runs Journal.Cloture with the main progress bar, with params carrying the months, the
        ' establishment and the first order number.
        StartTraitement(AddressOf Journal.Cloture, params, fMain.ProgressBar)

        If TraitementAnnule OrElse params.Error.Length <> 0 Then
            ' On cancel or error, waits for the worker thread to end, pumping UI messages, so that
            ' params.Error is final before it is shown.
            While FormStopTraitement.ThreadAppele.IsAlive
                Application.DoEvents()
            End While
            If params.Error.Length > 0 Then
                MessageBox.Show(params.Error, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        End If

        ' Printing must come before SelectListeMois, because EditionDefinitiveOR reads the month
        ' list as it was before the closure. The lists are then rebuilt, so the closed months
        ' disappear.
        ImprimeOR(EditionOr.Definitive)
        ResetTab()
        SelectListeMois()
        InitGridEditionOR()
    End Sub

    Private Sub cmdEditerRTFVisa_Click(sender As Object, e As EventArgs) Handles cmdEditerRTFVisa.Click
        fEditeurRTF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saves the edited visa for the establishment selected in cboEtab.
    ''' </summary>
    Private Sub fEditeurRTF_SaveRTF(textRTF As String) Handles fEditeurRTF.SaveRTF
        Dim sSQL = "UPDATE TSC_EtabCompta "
        sSQL &= " SET EtabCompta_Visa_Or = " & ToTxtBDD(textRTF)
        sSQL &= " WHERE Etab_Id = " & cboEtab.Value

        If Not BDD.ExecuteUpdate(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub grdORHisto_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdHistoOR.AfterSelectChange
        ' Reuses the edition query, keyed by the selected order's id instead of by dates, to fill
        ' the detail grid.
        If grdHistoOR.Selected.Rows.Count > 0 Then SelectEditionOR(grdHistoDetailOR, CStr(grdHistoOR.Selected.Rows(0).Cells("Or_Id").Value))
    End Sub

    Private Sub BoutonsHistorique_SupprimerClick() Handles BoutonsHistorique.SupprimerClick
        ' Needs a selected row and a positive Passe.Hyper.IsHyperOk. Otherwise the same "select an
        ' order" message is shown.
        If grdHistoOR.Selected.Rows.Count > 0 AndAlso Passe.Hyper.IsHyperOk Then
            Dim dateBfm = datesBFM(CInt(grdHistoOR.Selected.Rows(0).Cells("Etab_Id").Value))

            Dim sMsg As String = rmMessage.GetString(Name & ".MsgBoxSupprOR1")
            sMsg = sMsg.Replace("[MOIS]", CDate(grdHistoOR.Selected.Rows(0).Cells("Or_Date").Value).ToString("MMMM yyyy"))
            ' An order older than the last closure means that DeleteOR also removes every later
            ' closure, so the message adds a second warning spanning from that month to today.
            If CDate(grdHistoOR.Selected.Rows(0).Cells("Or_Date").Value) < dateBfm Then
                sMsg &= vbCrLf & vbCrLf
                sMsg &= rmMessage.GetString(Name & ".MsgBoxSupprOR2")
                sMsg = sMsg.Replace("[DE]", CDate(grdHistoOR.Selected.Rows(0).Cells("Or_Date").Value).ToString("MMMM yyyy"))
                sMsg = sMsg.Replace("[A]", "aujourd'hui")
            End If
            ' The establishment column is visible only when several establishments are configured
            ' (see ModifGridHistoOR). In that case the message states that only this establishment
            ' is affected.
            If Not grdHistoOR.Bands(0).Columns("Etab_Nom").Hidden Then
                sMsg &= vbCrLf & vbCrLf & "Seuls les ordres de recette de l'établissement "
                sMsg &= "'" & grdHistoOR.Selected.Rows(0).Cells("Etab_Nom").Text & "' seront supprimés." & vbCrLf
            End If

            If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub

            ' After deleting, clears the edition grid, marks the other tab stale and reloads the
            ' history.
            DeleteOR()
            InitGridEditionOR()
            ResetTab()
            SelectHistoOR()
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectOR"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cmdDuplicata_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDuplicata.Click
        If grdHistoOR.Selected.Rows.Count > 0 Then
            ImprimeOR(EditionOr.Duplicata)
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectOR"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region "Contrôles "

    ''' <summary>
    ''' With Saisie True, every tab except the selected one is disabled. Called here only with
    ''' False, which enables them all.
    ''' </summary>
    Private Sub ModeControlOR(ByVal Saisie As Boolean)
        Dim t As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each t In tabOR.Tabs
            If t.Selected Then
                t.Enabled = True
            Else
                t.Enabled = Not Saisie
            End If
        Next t

        Select Case tabOR.SelectedTab.Key
            Case "Edition"
            Case "Historique"
        End Select

    End Sub

    Private Sub ChargeTabOR()
        ' The Tag is set before loading, so a tab change raised while loading does not load the
        ' tab a second time.
        tabOR.SelectedTab.Tag = True
        Select Case tabOR.SelectedTab.Key
            Case "Edition"
                ChargeTabPageEdition()
            Case "Historique"
                ChargeTabPageHistorique()
        End Select
        ModeControlOR(False)
    End Sub

    ''' <summary>
    ''' Marks every tab as stale except the current one, which keeps its data and is reloaded only
    ''' on the next change of tab.
    ''' </summary>
    Private Sub ResetTab()
        Dim t As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each t In tabOR.Tabs
            t.Tag = False
        Next
        tabOR.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Applies the access rights, then initialises the period, the establishment combo, the month
    ''' list, the printer list and the visa/number in that order. SelectListeMois and SelectVisaOR
    ''' read cboEtab.Value, so the combo must be initialised first.
    ''' </summary>
    Private Sub ChargeTabPageEdition()
        Autorisation.AccesTab(Droit.Journal_Ordre_De_Recettes, tabOR.Tabs("Edition"))
        cmdEditerRTFVisa.AccesBoutons(Droit.Journal_Editer_RTF_Visa_OR)
        Autorisation.AccesControl(Droit.Journal_Editer_RTF_Visa_OR, spnNumOR)
        cmdEditionDefinitive.AccesBoutons(Droit.Journal_Ordre_De_Recettes)

        fEditeurRTF = New frmEditeurRTF

        tsPeriode.InitPeriode(ControlsLook.TS_Periode.InitDate.JourMois)
        cboEtab.Init()
        SelectListeMois()
        SelectPrinter.Charger()
        SelectVisaOR()
        AddHandler tsPeriode.ValueChanged, AddressOf dtFin_ValueChanged
    End Sub

#End Region

#Region " Edition OR "

    ''' <summary>
    ''' Two modes. With an empty listOrId, it reads the journal pieces still to close between the
    ''' dates for the selected establishment, with Or_Num 0 and the month of dateDebut as Or_Date.
    ''' Otherwise it reads the lines already attached to the given order ids, with their number and
    ''' date, and the dates are ignored. Lines are then labelled with their class 4 and class 7
    ''' accounts. On any error it shows a message and returns Nothing.
    ''' </summary>
    Private Function GetDataSetOR(ByVal dateDebut As Date, ByVal dateFin As Date, listOrId As String) As DataSet
        Dim ds As New DataSet
        Dim sSQL As String
        ' 1 January of the current year, used only to produce month names: AddMonths(i - 1) with i
        ' = 3 gives the March name in the current culture.
        Dim today = New Date(Date.Today.Year, 1, 1, 0, 0, 0)

        Try
            sSQL = "SELECT H1.Hote_Id, "
            sSQL &= "   '' As Compte4, '' As Compte7,"
            sSQL &= "   (Hote_Elenom || ' ' || Hote_Elepre) As NomPrenom,"

            sSQL &= "   CASE "
            ' Lines whose action code equals this constant are labelled Majoration instead of
            ' number and tariff label.
            sSQL &= "      WHEN Journal_Acte = " & CStr(1014) & " THEN 'Majoration'"
            sSQL &= "      ELSE (Journal_Num_Tarif || ' - ' || Journal_lib_Tarif)"
            sSQL &= " END As Tarif,"

            ' Amounts are stored in hundredths: a sum of 12345 is shown as 123 with 45 hundredths,
            ' formatted by the database as text.
            sSQL &= "   To_Char(FLOAT4(SUM(J1.Journal_Mnt_Credit)) / 100, '999990D99') AS Credit ,"
            ' Keeps every distinct account id of the group as a comma list, which the loop below
            ' resolves into the Compte4 and Compte7 labels.
            sSQL &= "   COALESCE(GROUP_CONCAT(DISTINCT CAST(J1.Compte_Id AS Text)), '') AS Compte, "
            If listOrId.Length = 0 Then
                sSQL &= " '" & dateDebut.ToString("MMMM yyyy") & "' As Or_Date,"
                sSQL &= " 0 As Or_Num"
                sSQL &= " FROM TSC_Journal AS J1"
                sSQL &= "   INNER JOIN TSF_Hote AS H1 ON J1.Hote_Id = H1.Hote_Id"
                sSQL &= " WHERE Journal_Piece IN "
                sSQL &= " ("
                sSQL &= Journal.GetRequetePieceToCloture(dateDebut, dateFin, CInt(cboEtab.Value))
                sSQL &= " )"
            Else
                ' Builds the month name in SQL, for example '03' becomes the localised March name
                ' followed by the order's year.
                sSQL &= " CASE to_char(OR_Date, 'MM')"
                For i = 1 To 12
                    sSQL &= " WHEN '" & i.ToString("00") & "' THEN '" & today.AddMonths(i - 1).ToString("MMMM") & " ' || to_char(OR_Date, 'YYYY')"
                Next
                sSQL &= " END As Or_Date,"
                sSQL &= " Or_Num"
                sSQL &= " FROM TSC_Journal AS J1"
                sSQL &= "   INNER JOIN TSF_Hote AS H1 ON J1.Hote_Id = H1.Hote_Id"
                sSQL &= "   INNER JOIN TSC_Or ON J1.Or_Id = TSC_Or.Or_Id"
                sSQL &= " WHERE J1.Or_Id In (" & listOrId & ")"
            End If
            ' Applies to both modes: rows carrying an Aide_Id are excluded.
            sSQL &= " AND Aide_Id Is Null"
            ' One line per host, tariff and order, so the same host appears once per tariff in
            ' each order.
            sSQL &= " GROUP BY Tarif, NomPrenom, H1.Hote_Id, Or_Num, Or_Date"
            sSQL &= "   ORDER BY Or_Num, Compte, NomPrenom, Tarif"

            If Not BDD.ExecuteSelect(sSQL, "OrdreRecette", ds) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Lookup of the accounts whose code starts with 4 or 7, used only to label the lines
            ' and removed afterwards.
            sSQL = " SELECT Compte_Id, (Compte_Cpt_Affect || ' - ' || Compte_Lib) As CompteLib, Compte_Cpt_Affect "
            sSQL &= " FROM TSC_Compte"
            sSQL &= " WHERE (Compte_Cpt_Affect like '7%' OR Compte_Cpt_Affect like '4%')"

            If Not BDD.ExecuteSelect(sSQL, "Compte", ds) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            Dim rowOR As DataRow = Nothing
            Dim rowFind() As DataRow
            ' Every id in Compte must belong to a class 4 or class 7 account. Any other id has no
            ' lookup row, so rowFind(0) throws and the whole call ends in the Catch. When several
            ' ids of one class exist, the last one wins.
            For i = ds.Tables("OrdreRecette").Rows.Count - 1 To 0 Step -1
                rowOR = ds.Tables("OrdreRecette").Rows(i)
                Dim comptes() As String = rowOR("Compte").ToString.Split(","c)
                For Each c As String In comptes
                    Dim idcompte As Integer = CInt(c)
                    rowFind = ds.Tables("Compte").Select("Compte_Id = " & idcompte)
                    If rowFind(0)("Compte_Cpt_Affect").ToString.StartsWith("7") Then
                        rowOR("Compte7") = rowFind(0)("CompteLib")
                    End If
                    If rowFind(0)("Compte_Cpt_Affect").ToString.StartsWith("4") Then
                        rowOR("Compte4") = rowFind(0)("CompteLib")
                    End If
                Next
            Next
            ' Leaves only OrdreRecette, the table that is bound to the grid and later written to
            ' the report XML.
            ds.Tables.Remove("Compte")
        Catch ex As Exception
            MessageBox.Show("Erreur lors du regroupement des données." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

        Return ds
    End Function

    Private Sub SelectEditionOR()
        SelectEditionOR(grdEditionOR, "")
    End Sub

    ''' <summary>
    ''' Computes the date range, then binds the result to the given grid. It is used for the edition
    ''' grid with no ids and for the history detail grid with one order id.
    ''' </summary>
    Private Sub SelectEditionOR(grd As TS_Grid, listOrId As String)
        Dim date1, date2 As Date
        Dim dattmp As Date = CDate(cboMois.Value)
        Dim nbJours As Integer = Date.DaysInMonth(dattmp.Year, dattmp.Month)
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        ' For the current month, the picker's range is used with its end day pushed to 23:59:59.
        ' Otherwise the whole selected month is used: for a 30-day month, day 1 at 00:00:00
        ' through day 30 at 23:59:59.
        If tsPeriode.Visible Then
            date1 = tsPeriode.DateDebut
            date2 = New Date(tsPeriode.DateFin.Year, tsPeriode.DateFin.Month, tsPeriode.DateFin.Day, 23, 59, 59)
        Else
            date1 = New Date(dattmp.Year, dattmp.Month, 1, 0, 0, 0)
            date2 = New Date(dattmp.Year, dattmp.Month, nbJours, 23, 59, 59)
        End If

        Dim ds = GetDataSetOR(date1, date2, listOrId)
        ' On failure the grid keeps its previous contents.
        If ds IsNot Nothing Then
            grd.BeginUpdate()
            grd.DataSource = ds.Tables("OrdreRecette")
            grd.DataBind()

            ModifGridEditionOR(grd)
            grd.EndUpdate()
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Lists the open months, newest first, from the current month back to the month just after the
    ''' last closure. With no closure, it goes back to the month of the oldest journal entry with an
    ''' account for this establishment.
    ''' </summary>
    Private Sub SelectListeMois()
        Dim maxMois As Integer
        Dim sSQL As String
        Dim tmpSelect As New DataSet

        cboMois.Items.Clear()

        datesBFM = GetLastDateBFM()
        Dim lastDateBfmEtablissement As Date
        If datesBFM.Count > 0 AndAlso datesBFM.ContainsKey(CInt(cboEtab.Value)) Then
            lastDateBfmEtablissement = datesBFM(CInt(cboEtab.Value))
        End If

        If lastDateBfmEtablissement <> Date.MinValue Then
            ' DateDiff counts month boundaries. A closure three months back gives 3 - 1 = 2, so
            ' items 0 to 2 cover the current month and the two before it, which are the months
            ' after the closure.
            maxMois = CInt(DateDiff(DateInterval.Month, lastDateBfmEtablissement, Now()) - 1)
        Else
            sSQL = "SELECT MIN(Journal_Date_Heure_Action) "
            sSQL &= " FROM TSC_Journal "
            sSQL &= "   LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            sSQL &= " WHERE Compte_Id Is Not Null "
            sSQL &= "   AND TSF_Hote.Etab_Id = " & cboEtab.Value
            sSQL &= "   AND TSC_Journal.Hote_Id Is Not Null"
            If Not BDD.ExecuteSelect(sSQL, "Date", tmpSelect) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim db_Min_date As Date = CDate(SiDbNull(tmpSelect.Tables(0).Rows(0).Item(0), RetourDbNull.DateMin))
            If db_Min_date <> Date.MinValue Then
                ' No minus one here, so the oldest journal month is included. With no entry at
                ' all, only the current month is listed.
                maxMois = CInt(DateDiff(DateInterval.Month, db_Min_date, Now()))
            Else
                maxMois = 0
            End If
        End If
        For i As Integer = 0 To maxMois
            ' The value is today moved back i months; callers use only its year and month.
            cboMois.Items.Add(Date.Today.AddMonths(-i), Date.Today.AddMonths(-i).ToString("MMMM yyyy"))
        Next
        cboMois.Value = cboMois.Items(0).DataValue

        tsPeriode.DateMin = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0)
        ' The visa and the next order number depend on the establishment and are reloaded with the
        ' list.
        SelectVisaOR()

    End Sub

    ''' <summary>
    ''' Captions come from resource keys of the form form name, dot, column key, so every column
    ''' needs an entry. The technical columns are hidden. Used for both the edition grid and the
    ''' history detail grid.
    ''' </summary>
    Private Sub ModifGridEditionOR(grd As TS_Grid)
        Dim band As UltraGridBand = grd.Bands(0)
        For Each c As UltraGridColumn In band.Columns
            c.Header.Caption = rmLibelle.GetString(Name & "." & c.Key)
        Next

        ' Propriétés
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Or_Num").Hidden = True
        band.Columns("Or_Date").Hidden = True
        band.Columns("Compte").Hidden = True
        band.Columns("Compte4").Width = 160
        band.Columns("Compte7").Width = 160
        band.Columns("NomPrenom").Width = 240
        band.Columns("Tarif").Width = 240
        band.Columns("Credit").CellAppearance.TextHAlign = HAlign.Right

        grd.Pyjama()
        grd.AutoFitStyle = AutoFitStyle.ExtendLastColumn
    End Sub

    Private Sub SelectVisaOR()
        Dim tmpSelect As New DataSet
        Dim Sql As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        Sql = "SELECT EtabCompta_Visa_Or, EtabCompta_Num_Or "
        Sql &= " FROM TSC_EtabCompta "
        ' A single establishment is read only when one is selected and numbering is not shared.
        ' Otherwise all authorised establishments are read, and Rows(0) takes the one with the
        ' lowest Etab_Id, whose visa and counter then apply.
        If cboEtab.Value <> 0 AndAlso
          Not CType(ListParametre("ConfigNumBeFqeCommun").Parametre_Valeur, Boolean) Then
            Sql &= " WHERE Etab_Id = " & cboEtab.Value
        Else
            Sql &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        Sql &= " ORDER BY Etab_Id "

        If Not BDD.ExecuteSelect(Sql, "VisaOR", tmpSelect) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            fEditeurRTF = New frmEditeurRTF(CStr(SiDbNull(tmpSelect.Tables("VisaOR").Rows(0)("EtabCompta_Visa_Or"), RetourDbNull.ChaineVide)))
            ' The number starts at 1 when none is stored.
            spnNumOR.Value = IIf(IsDBNull(tmpSelect.Tables("VisaOR").Rows(0)("EtabCompta_Num_Or")), 1, tmpSelect.Tables("VisaOR").Rows(0)("EtabCompta_Num_Or"))
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' COALESCE turns a missing visa into an empty string, so CStr never receives DBNull. A
    ''' database error is raised as an exception.
    ''' </summary>
    Private Function GetVisaOr() As String
        Dim tmpSelect As New DataSet
        Dim Sql As String

        Sql = "SELECT COALESCE(EtabCompta_Visa_Or, '') As Visa_Or"
        Sql &= " FROM TSC_EtabCompta"
        Sql &= " WHERE Etab_Id = " & cboEtab.Value

        If Not BDD.ExecuteSelect(Sql, "Visa", tmpSelect) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Return CStr(tmpSelect.Tables(0).Rows(0).Item(0))
    End Function

    ''' <summary>
    ''' Both print actions stay disabled until Apply reloads data for the current filters.
    ''' </summary>
    Private Sub InitGridEditionOR()
        grdEditionOR.Clear()
        cmdImprimer.Enabled = False
        cmdEditionDefinitive.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs after a closure and gathers the orders dated from the last day of the oldest listed
    ''' month to the last day of the selected month, both at midnight, for the selected
    ''' establishment. It returns their lines through GetDataSetOR, or Nothing on error or when no
    ''' order matches.
    ''' </summary>
    Private Function EditionDefinitiveOR() As DataSet
        Dim ds As New DataSet
        Dim sSQL As String
        Dim dat1, dat2, dattmp As Date
        Dim nbJours As Integer

        dattmp = CDate(cboMois.Value)
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'Date de fin de la première clôture
        dattmp = CDate(cboMois.Items(cboMois.Items.Count - 1).DataValue)
        nbJours = Date.DaysInMonth(dattmp.Year, dattmp.Month)
        dat1 = New Date(dattmp.Year, dattmp.Month, nbJours, 0, 0, 0)

        'Date de fin de la dernière clôture
        dattmp = CDate(cboMois.Items(cboMois.SelectedIndex).DataValue)
        nbJours = Date.DaysInMonth(dattmp.Year, dattmp.Month)
        dat2 = New Date(dattmp.Year, dattmp.Month, nbJours, 0, 0, 0)

        sSQL = " SELECT Group_Concat(CAST(Or_Id AS Text)) "
        sSQL &= " FROM TSC_Or"
        sSQL &= " WHERE Or_Date >= Date(" & ToDateBDD(CStr(dat1)) & ")"
        sSQL &= " AND Or_Date <= Date(" & ToDateBDD(CStr(dat2)) & ")"
        sSQL &= " AND Etab_Id = " & cboEtab.Value

        If Not BDD.ExecuteSelect(sSQL, "Compte", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        ElseIf ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0).Item(0) <> "" Then
            Return GetDataSetOR(Nothing, Nothing, CStr(ds.Tables(0).Rows(0).Item(0)))
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the report XML for the chosen mode, then opens the order report on the selected
    ''' printer. The previous file is deleted first so that an empty result cannot print stale data.
    ''' </summary>
    Private Sub ImprimeOR(edition As EditionOr)
        Dim dsEdition As DataSet = Nothing
        Dim Parametres As New Hashtable
        Dim entete As String = "ORDRE DE RECETTE"
        Dim idEtab As Integer = CInt(cboEtab.Value)
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'Supprime le XML
        Dim SourceXML As String = EditionDir & "\" & CStr(Etat.Ordre_De_Recettes) & ".xml"
        Try
            If System.IO.File.Exists(SourceXML) Then
                System.IO.File.Delete(SourceXML)
            End If

            Select Case edition
                Case EditionOr.Brouillard
                    entete &= vbNewLine & "BROUILLARD"
                    If tsPeriode.Visible Then
                        ' Only the day numbers are compared: days 3 to 12 give "du 3 au 12"
                        ' followed by month and year, while a single day shows one full date.
                        If tsPeriode.DateDebut.Day = tsPeriode.DateFin.Day Then
                            entete &= vbNewLine & String.Format("du {0}", tsPeriode.DateFin.ToString("dd MMMM yyyy"))
                        Else
                            entete &= vbNewLine & String.Format("du {0} au {1}", tsPeriode.DateDebut.Day, tsPeriode.DateFin.ToString("dd MMMM yyyy"))
                        End If
                    Else
                        entete &= vbNewLine & cboMois.Text
                    End If
                    ' Récupère les données
                    dsEdition = New DataSet
                    ' A draft prints a copy of what the edition grid currently shows, so it
                    ' depends on the last Apply.
                    dsEdition.Tables.Add(CType(grdEditionOR.DataSource, DataTable).Copy)
                    dsEdition.Tables(0).TableName = "OrdreRecette"
                    Parametres.Add("sVisa", "")
                Case EditionOr.Definitive
                    ' Récupère les données
                    dsEdition = EditionDefinitiveOR()
                    ' A definitive order carries the visa currently held by the editor, while a
                    ' duplicate carries the visa stored with the order and uses the order's own
                    ' establishment.
                    Parametres.Add("sVisa", fEditeurRTF.TextRTF)
                Case EditionOr.Duplicata
                    entete &= vbNewLine & "DUPLICATA"
                    dsEdition = New DataSet
                    dsEdition.Tables.Add(CType(grdHistoDetailOR.DataSource, DataTable).Copy)
                    dsEdition.Tables(0).TableName = "OrdreRecette"
                    Parametres.Add("sVisa", grdHistoOR.Selected.Rows(0).Cells("Or_Visa").Text)
                    idEtab = CInt(grdHistoOR.Selected.Rows(0).Cells("Etab_Id").Text)
            End Select

            Parametres.Add("sVisa_html", "")

            ' With no rows, a message is shown and the report is skipped; the jump still restores
            ' the cursor.
            If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GoTo fin
            Else
                dsEdition.WriteXml(SourceXML, XmlWriteMode.WriteSchema)
            End If

            ' Edite le XML
            Dim Edit As New frmCrystal(SelectPrinter.Text)

            ' The report reads the XML written above, with the header in upper case.
            Edit.PrintEtat(CInt(Etat.Ordre_De_Recettes), idEtab, entete.ToUpper(), Parametres)
            Edit.ShowDialog(Me)
        Catch Exception As Exception
            MessageBox.Show(Exception.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region " Historique OR "

    ''' <summary>
    ''' Refreshes datesBFM because a delete on this tab reads it.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        BoutonsHistorique.AccesBoutons(Droit.Journal_Ordre_De_Recettes)
        datesBFM = GetLastDateBFM()
        SelectHistoOR()
    End Sub

    ''' <summary>
    ''' Lists the orders of the authorised establishments, newest first, with Or_Date as DD/MM/YY
    ''' text. The detail grid is emptied because no row is selected after a reload.
    ''' </summary>
    Private Sub SelectHistoOR()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        Dim Sql As String = "SELECT Or_Id,"
        Sql &= " TO_CHAR(Or_Date, 'DD/MM/YY') AS Or_Date, Or_Num, Or_Visa, "
        Sql &= vbTab & "TSF_Etab.Etab_Nom, Or_User, TSC_Or.Etab_Id, Bfm_Id"
        Sql &= " FROM TSC_Or "
        Sql &= vbTab & "INNER JOIN TSF_Etab ON TSC_Or.Etab_Id = TSF_Etab.Etab_Id "
        ' Being an inner join, the establishment filter in the ON clause has the same effect as a
        ' WHERE filter.
        Sql &= " AND TSC_Or.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Sql &= " ORDER BY TSC_Or.Or_Date DESC;"

        grdHistoOR.BeginUpdate()

        grdHistoOR.RempliGrid(Sql, True, False, False, False)
        ModifGridHistoOR()
        grdHistoOR.EndUpdate()
        grdHistoDetailOR.Clear()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ModifGridHistoOR()
        Dim band As UltraGridBand = grdHistoOR.Bands(0)
        For Each c As UltraGridColumn In band.Columns
            c.Header.Caption = rmLibelle.GetString(Name & "." & c.Key)
        Next

        ' Propriétés
        band.Columns("Or_Date").CellActivation = Activation.NoEdit
        band.Columns("Or_Date").Width = 70
        band.Columns("Etab_Nom").Width = 250
        band.Columns("Or_Num").Width = 100

        band.Columns("Or_Id").Hidden = True
        band.Columns("Etab_Id").Hidden = True
        band.Columns("Bfm_Id").Hidden = True
        band.Columns("Or_Visa").Hidden = True
        ' Hiding this column for a single establishment also removes the establishment sentence
        ' from the delete confirmation.
        band.Columns("Etab_Nom").Hidden = ListEtabConfig.Count = 1

        band.Columns("Or_Num").CellAppearance.TextHAlign = HAlign.Right

        grdHistoOR.AutoFitStyle = AutoFitStyle.ExtendLastColumn
    End Sub

    ''' <summary>
    ''' Deletes every closure of the row's establishment that has orders dated from the selected
    ''' order's date up to its last closure date. With three consecutive closed months, selecting
    ''' the first month's order deletes all three.
    ''' </summary>
    Private Sub DeleteOR()
        Dim sSQL As String
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        Dim dateBfm = datesBFM(CInt(grdHistoOR.Selected.Rows(0).Cells("Etab_Id").Value))

        Dim listBfm As New List(Of String)
        Dim oTable As New DataSet
        sSQL = "SELECT Group_Concat(DISTINCT CAST(Bfm_Id AS Text)) As ListBfmId"
        sSQL &= " FROM TSC_Or "
        sSQL &= " WHERE Etab_Id = " & grdHistoOR.Selected.Rows(0).Cells("Etab_Id").Value
        ' The cell holds the DD/MM/YY text produced by SelectHistoOR, which is converted for the
        ' query through ToDateBDD.
        sSQL &= " AND Or_Date >= " & ToDateBDD(CStr(grdHistoOR.Selected.Rows(0).Cells("Or_Date").Value))
        sSQL &= " AND Or_Date <= " & ToDateBDD(CStr(dateBfm))

        If Not BDD.ExecuteSelect(sSQL, "or", oTable) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        Else
            If oTable.Tables(0).Rows.Count = 0 OrElse oTable.Tables(0).Rows(0).Item(0).ToString = "" Then
                MessageBox.Show("Aucune clôture à supprimer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If

            ' Empty entries are dropped so that each id reaching DeleteCloture converts to an
            ' integer.
            Dim tabBfm() As String = oTable.Tables(0).Rows(0).Item(0).ToString.Split(New Char() {","c}, System.StringSplitOptions.RemoveEmptyEntries)
            listBfm.AddRange(tabBfm)
        End If

        Try
            DeleteCloture(listBfm)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End Try

        ' Reached only on success; both failure paths jump past it.
        ResetTab()

fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region " Outils "

    ''' <summary>
    ''' Checks that the numbers from the spinner value up to that value plus nbMois minus one are
    ''' unused in the numbering scope: the establishment alone, or all authorised establishments
    ''' when numbering is shared. If any is taken, it proposes the highest existing number plus one
    ''' and writes it to the spinner when accepted. Example: spinner 10 and 3 months check 10 to 12;
    ''' if 11 exists and the highest is 15, 16 is proposed.
    ''' </summary>
    Private Function IsNumOrNormal(nbMois As Integer) As Boolean
        Dim oTable As New DataSet
        Dim sSQL As String
        sSQL = "  SELECT Or_Num "
        sSQL &= " FROM TSC_Or "
        If cboEtab.Value <> 0 AndAlso
          Not CType(ListParametre("ConfigNumBeFqeCommun").Parametre_Valeur, Boolean) Then
            sSQL &= " WHERE Etab_Id = " & cboEtab.Value
        Else
            sSQL &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        sSQL &= " AND Or_Num >= " & spnNumOR.Value
        sSQL &= " AND Or_Num < " & spnNumOR.Value + nbMois

        If Not BDD.ExecuteSelect(sSQL, "NumOR", oTable) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' No matching number means the range is free.
        If oTable.Tables.Count = 0 OrElse oTable.Tables("NumOR").Rows.Count = 0 Then
            Return True
        End If

        'Récupération du prochain numéro
        sSQL = "  SELECT COALESCE(MAX(OR_Num),0) as ProchainNumOR "
        sSQL &= " FROM TSC_Or "
        If cboEtab.Value <> 0 AndAlso
          Not CType(ListParametre("ConfigNumBeFqeCommun").Parametre_Valeur, Boolean) Then
            sSQL &= " WHERE Etab_Id = " & cboEtab.Value
        Else
            sSQL &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If

        If Not BDD.ExecuteSelect(sSQL, "ProchainNumOR", oTable) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim sMsg As String = rmMessage.GetString(Name & ".MsgBoxValidNumOR")
        If oTable.Tables.Count > 0 AndAlso oTable.Tables("ProchainNumOR").Rows.Count > 0 Then
            Dim max As Integer = oTable.Tables("ProchainNumOR").Rows(0).Item(0) + 1

            sMsg = sMsg.Replace("[NUM_UTILISE]", "(" & spnNumOR.Value & IIf(nbMois > 1, " à " & spnNumOR.Value + nbMois - 1, "") & ")")
            sMsg = sMsg.Replace("[NUM]", max.ToString())
            If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                spnNumOR.Value = max
                Return True
            End If
        End If

        ' Reached when the user declines the proposed number.
        Return False
    End Function

    ' Ordre de recette 2010
    Private Sub ImprimeDuplicata_OBSOLETE()
        Dim ds As DataSet
        Dim Entete As String = "ORDRE DE RECETTE"
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'Supprime le XML
        Dim SourceXML As String = EditionDir & "\" & CStr(Etat.Ordre_De_Recettes) & ".xml"
        Try
            If System.IO.File.Exists(SourceXML) Then
                System.IO.File.Delete(SourceXML)
            End If

            ' Récupère les données
            ds = New DataSet
            ds.Tables.Add(CType(grdHistoDetailOR.DataSource, DataTable).Copy)
            ds.Tables(0).TableName = "OrdreRecette"
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GoTo fin
            End If

            Entete &= vbNewLine & "DUPLICATA".ToUpper()
            ds.WriteXml(SourceXML, XmlWriteMode.WriteSchema)
        Catch Exception As Exception
            MessageBox.Show(Exception.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Dim Param As New Hashtable
        Param.Add("sVisa", grdHistoOR.Selected.Rows(0).Cells("Or_Visa").Text)

        ' Edite le XML
        Dim Edit As New frmCrystal(SelectPrinter.Text)
        Edit.PrintEtat(CInt(Etat.Ordre_De_Recettes), CInt(grdHistoOR.Selected.Rows(0).Cells("Etab_Id").Value), Entete, Param)
        Edit.ShowDialog(Me)

fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region " Interface "

    ''' <summary>
    ''' Reloads the current tab regardless of its Tag.
    ''' </summary>
    Public Overrides Sub Actualiser()
        ChargeTabOR()
    End Sub

    ''' <summary>
    ''' The Edition Tag is set before selecting that tab, so the tab-changed handler skips it and
    ''' ChargeTabOR loads it exactly once while the form is hidden.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False
        tabOR.Tabs("Edition").Tag = True
        tabOR.Tabs("Edition").Selected = True
        ChargeTabOR()
        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

    ''' <summary>
    ''' Supprime les clôtures de mois données (TSC_Bfm) dans une transaction : leurs ordres de
    ''' recettes, les soldes de fin de mois qu'elles ont écrits dans TSC_HoteCompte, et le lien des
    ''' écritures du journal. Lève une exception en cas d'échec, rien n'étant alors supprimé.
    ''' </summary>
    Private Sub DeleteCloture(ByVal listBfm As List(Of String))
        Dim ds As New DataSet
        ' A failure here throws before the Try, so there is no transaction to roll back.
        If Not BDD.Open() OrElse Not BDD.BeginTransaction(False) Then Throw New Exception(BDD.ErrorMessage)
        Try
            For Each sBfm As String In listBfm
                Dim Bfm_Id As Integer = CInt(sBfm)
                ds.Clear()
                If Not BDD.ExecuteSelectParam("SELECT Etab_Id, Bfm_Date FROM TSC_Bfm WHERE Bfm_Id = @p0", "Bfm", ds, Bfm_Id) Then Throw New Exception(BDD.ErrorMessage)
                ' An id with no closure row is skipped.
                If ds.Tables("Bfm").Rows.Count = 0 Then Continue For
                Dim Etab_Id As Integer = CInt(ds.Tables("Bfm").Rows(0)("Etab_Id"))
                Dim Bfm_Date As Date = CDate(ds.Tables("Bfm").Rows(0)("Bfm_Date"))

                ' Journal entries are unlinked before their order and closure rows are deleted, so
                ' no entry is left pointing at a removed row. The balances removed are those for
                ' the closure date, for all hosts of the establishment.
                If Not BDD.ExecuteCommandParam("DELETE FROM TSC_HoteCompte WHERE HoteCompte_Date = @p0 AND Hote_Id IN (SELECT Hote_Id FROM TSF_Hote WHERE Etab_Id = @p1)", Bfm_Date, Etab_Id) _
                   OrElse Not BDD.ExecuteCommandParam("UPDATE TSC_Journal SET Bfm_Id = Null, Or_Id = Null WHERE Bfm_Id = @p0", Bfm_Id) _
                   OrElse Not BDD.ExecuteCommandParam("DELETE FROM TSC_Or WHERE Bfm_Id = @p0", Bfm_Id) _
                   OrElse Not BDD.ExecuteCommandParam("DELETE FROM TSC_Bfm WHERE Bfm_Id = @p0", Bfm_Id) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
                Evenement.SetEvenSoft(Acte.Cloture, "Suppression de la clôture de " & Bfm_Date.ToString("MMMM yyyy"))
            Next
            If Not BDD.CommitTransaction(False) Then Throw New Exception(BDD.ErrorMessage)
            BDD.Close()
        Catch
            ' Rolls back everything deleted so far, then rethrows so that DeleteOR shows the
            ' message.
            BDD.ExecuteCommand("ROLLBACK", False)
            BDD.Close()
            Throw
        End Try
    End Sub

End Class
